Imports System.Reflection

''' <summary>
''' Drives Windows Forms from a test: pumps the message loop, answers modal dialogs and raises the
''' events that a user's mouse and keys raise.
''' </summary>
Friend Module Ui
    Public Const Server As String = "Kepware.KEPServerEX.V5"
    Public Const Tag As String = "IC6.Current.ActiveLayer"

    ''' <summary>
    ''' Pumps messages until the condition holds; False if it still fails after the time given.
    ''' </summary>
    Public Function WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Milliseconds As Integer = 5000) As Boolean
        Dim Clock As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            If Condition() Then Return True
            Threading.Thread.Sleep(10)
        Loop While Clock.ElapsedMilliseconds < Milliseconds
        Return False
    End Function

    Public Sub Pump(ByVal Milliseconds As Integer)
        WaitFor(Function() False, Milliseconds)
    End Sub

    ''' <summary>
    ''' Once a visible form that Pick chooses is open, Act runs on it (while a modal loop runs).
    ''' </summary>
    Public Function OnDialog(ByVal Pick As Func(Of Form, Boolean), ByVal Act As Action(Of Form)) As Timer
        Dim Watch As New Timer With {.Interval = 50}
        AddHandler Watch.Tick, Sub()
                                   For Each F As Form In Application.OpenForms
                                       If F.Visible AndAlso Pick(F) Then
                                           Watch.Stop()
                                           Act(F)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        Watch.Start()
        Return Watch
    End Function

    ''' <summary>
    ''' Answers the next message box with OK and gives back its text.
    ''' </summary>
    Public Function OnMessageBox() As Func(Of String)
        Dim Text As String = Nothing
        OnDialog(Function(F) F.GetType().Name = "MessageBoxForm", Sub(F)
                                                                    Text = CStr(Field(F, "msgbox_text"))
                                                                    CType(Field(F, "buttons"), Button())(0).PerformClick()
                                                                End Sub)
        Return Function() Text
    End Function

    ''' <summary>
    ''' Runs Show, which opens an about box, presses its OK and gives back the name it showed.
    ''' </summary>
    Public Function AboutBoxProduct(ByVal Show As Action) As String
        Dim Shown As String = Nothing
        Dim Watch As Timer = OnDialog(Function(F) F.Name = "dlgAbout", Sub(F)
                                                                     Shown = CType(Field(F, "_LabelProduct"), Label).Text
                                                                     CType(Field(F, "_OKButton"), Button).PerformClick()
                                                                 End Sub)
        Show()
        Watch.Stop()
        Return Shown
    End Function

    ''' <summary>
    ''' A control's non-public field, such as a form's or control's inner controls.
    ''' </summary>
    Public Function Field(ByVal Owner As Object, ByVal Name As String) As Object
        Dim T As Type = Owner.GetType()
        Do
            Dim Found As FieldInfo = T.GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If Found IsNot Nothing Then Return Found.GetValue(Owner)
            T = T.BaseType
        Loop
    End Function

    ''' <summary>
    ''' Raises a control event as Windows Forms does, through its protected On method.
    ''' </summary>
    Public Sub Raise(ByVal Target As Control, ByVal EventName As String, ByVal Args As EventArgs)
        Target.GetType().GetMethod("On" & EventName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Target, New Object() {Args})
    End Sub

    Public Sub MouseDown(ByVal Target As Control)
        Raise(Target, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    Public Sub MouseUp(ByVal Target As Control)
        Raise(Target, "MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    Public Sub Click(ByVal Target As Control)
        Raise(Target, "Click", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Shows a form holding the controls, as the program's own window does.
    ''' </summary>
    Public Function Host(ByVal ParamArray Controls() As Control) As Form
        Dim Window As New Form
        Window.Controls.AddRange(Controls)
        Window.Show()
        Return Window
    End Function

    Public Function DeviceValue() As Object
        Dim Probe As New OPCAutomation.OPCServer
        Probe.Connect(Server)
        Dim Value As Object = Probe.OPCGroups.Add().OPCItems.AddItem(Tag, 1).Value
        Probe.Disconnect()
        Return Value
    End Function
End Module
