' A numeric keypad dialog that collects one value from the user and checks it against limits.
' Before showing the form, the caller sets Field, txtpValue, pInputMin and pInputMax, and Load
' copies them into labels. The digit and decimal buttons route through frmKeyPadr, which edits
' InputString_Renamed at the caret and writes it back to txtValue. That write fires
' txtValue_TextChanged, which trims input that is not numeric and resyncs InputString_Renamed.
' After the form closes, the caller reads keypadvalue if OK accepted the entry, or InputCanceled
' if Cancel was pressed.
Option Strict Off
Option Explicit On
Public Class frmKeyPad2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The entry text that frmKeyPadr edits. txtValue_TextChanged copies txtValue.Text back into it
    ''' after every change, so each insert works on what the box currently shows.
    ''' </summary>
    Private InputString_Renamed As String
    ''' <summary>
    ''' The result, written only by cmdOK_Click after the range check passes. Cancel and a refused
    ''' entry leave it unchanged.
    ''' </summary>
    Public keypadvalue As Double

    ''' <summary>
    ''' Field, txtpValue and the two limits are inputs set by the caller before the form is shown.
    ''' txtpValue is also the starting point for the step buttons when the entry is not numeric.
    ''' </summary>
    Public Field As String
    Public txtpValue As String
    ''' <summary>
    ''' Load resets this to False each time the form opens. Only Cancel sets it to True, so the
    ''' caller should read it after the form closes.
    ''' </summary>
    Public InputCanceled As Boolean


    Public pInputMax As Single
    ''' <summary>
    ''' True while the sign button has put a leading "-" on the entry. Clear and Load reset it.
    ''' </summary>
    Dim MinusState As Boolean = False
    Public pInputMin As Single

    ''' <summary>
    ''' Removes the last character whatever the caret position is, then puts the caret at the end.
    ''' For example, "123" becomes "12" with the caret at 2.
    ''' </summary>
    Private Sub cmdBS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBS.Click
        Dim TextLen As Short
        TextLen = Len(txtValue.Text)

        If TextLen > 0 Then
            txtValue.Text = Strings.Left(txtValue.Text, TextLen - 1)
            txtValue.SelectionStart = TextLen - 1
        End If
    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        InputCanceled = True
        Close()

    End Sub
    Private Sub cmdClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClear.Click
        txtValue.Text = ""
        MinusState = False
    End Sub
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click


        Dim InputMax As Single
        Dim InputMin As Single
        InputMax = pInputMax
        InputMin = pInputMin

        ' Both limits are inclusive: with limits 0 and 100, "100" is accepted and "100.5" is
        ' refused. The entry is compared as a Single, like the limits, so a limit such as 0.1
        ' accepts "0.1". On refusal the form stays open and keypadvalue is left as it was.
        If (txtValue.Text = "") Or (CSng(Val(txtValue.Text)) < InputMin) Or (CSng(Val(txtValue.Text)) > InputMax) Then
            MsgBox("Enter a Value Between " & InputMin & " and " & InputMax)
        Else
            keypadvalue = CDbl(txtValue.Text)

            Close()

        End If
    End Sub
    Private Sub frmKeyPad2_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
    End Sub
    ''' <summary>
    ''' Inserts a keypad character at the caret and replaces any selection. For example, with
    ''' "1234", caret at 2 and selection length 1, the prefix is "12" and the remainder is Mid from
    ''' 4, which is "4". The result is "1274" with the caret at 3.
    ''' </summary>
    Private Sub frmKeyPadr(ByVal KeyChar As String)
        Dim vbKeyBack As Object
        Dim KeyInput As Short
        Dim AsciiChar As String
        Dim vbKeyEscape As Object
        Dim TempString As String
        Dim TempStart As Object
        Dim DisplayString As Object


        KeyInput = Asc(KeyChar)
        AsciiChar = Chr(KeyInput)
        If ((AsciiChar >= "0") And (AsciiChar <= "9")) Or (AsciiChar = ".") Then
            ' SelectionStart is used as a condition, so only a caret at 0 gives an empty prefix.
            If txtValue.SelectionStart Then
                TempString = Strings.Left(InputString_Renamed, txtValue.SelectionStart)
            Else
                TempString = ""
            End If
            TempStart = txtValue.SelectionStart
            InputString_Renamed = TempString & AsciiChar & Mid(InputString_Renamed, txtValue.SelectionStart + txtValue.SelectionLength + 1)
            If DisplayString Then
                txtValue.Text = New String("*", Len(InputString_Renamed))
            Else
                txtValue.Text = InputString_Renamed
            End If
            ' The Text assignment above has already raised TextChanged, which may have dropped the
            ' last character. The caret is then placed just after the inserted one.
            txtValue.SelectionStart = TempStart + 1
            txtValue.Focus()
            KeyInput = 0
            Exit Sub
        End If

        ' This branch deletes the character before the caret together with any selection. For
        ' example, "1274" with the caret at 3 becomes "12" & "4", which is "124", and the caret
        ' moves to 2.
        If KeyInput = vbKeyBack Then
            If txtValue.SelectionStart > 1 Then
                TempString = Strings.Left(InputString_Renamed, txtValue.SelectionStart - 1)
            Else
                TempString = ""
            End If
            TempStart = txtValue.SelectionStart
            InputString_Renamed = TempString & Mid(InputString_Renamed, txtValue.SelectionStart + txtValue.SelectionLength + 1)
            If DisplayString Then
                txtValue.Text = New String("*", Len(InputString_Renamed))
            Else
                txtValue.Text = InputString_Renamed
            End If
            If TempStart > 1 Then
                txtValue.SelectionStart = TempStart - 1
            End If
            txtValue.Focus()
            KeyInput = 0
            Exit Sub
        Else
            ' Enter and Escape are ignored quietly. Any other character only beeps.
            If KeyInput = vbCr Or KeyInput = vbKeyEscape Then
                KeyInput = 0
                Exit Sub
            Else
                Beep()
                KeyInput = 0
                Exit Sub
            End If
        End If

    End Sub
    ''' <summary>
    ''' When the text is not numeric, the last character is dropped. That is not always the
    ''' character just typed. Trimming sets Text again, so this handler runs again until the text is
    ''' numeric or empty. For example, "1.2." becomes "1.2".
    ''' </summary>
    Private Sub txtValue_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtValue.TextChanged
        Dim TextLen As Short
        If Not IsNumeric(txtValue.Text) Then
            TextLen = Len(txtValue.Text)
            If TextLen > 0 Then
                txtValue.Text = Strings.Left(txtValue.Text, TextLen - 1)
                txtValue.SelectionStart = TextLen - 1
            End If
        End If
        InputString_Renamed = txtValue.Text

    End Sub
    ''' <summary>
    ''' Runs on each showing. The entry starts empty while the current value and the limits are
    ''' shown in labels.
    ''' </summary>
    Private Sub frmKeyPad2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InputCanceled = False
        txtValue.SelectionStart = Len(txtValue.Text)
        txtValue.SelectionLength = Len(txtValue.Text)
        tbField.Text = Field

        txtValue.Text = ""
        lblCurrentValue.Text = txtpValue
        lblLowLimit.Text = pInputMin
        lblHiLimit.Text = pInputMax
        MinusState = False

    End Sub

    Private Sub _cmdButton_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmdButton_0.Click

    End Sub

    Private Sub _cmdButton_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmdButton_1.Click

    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' The step handlers add or subtract 10, 1 or 0.1. When the entry is not numeric, for example
    ''' when it is empty, they start from txtpValue. So an empty entry with txtpValue "50" gives
    ''' "60" here. The result passes through TextChanged like any other edit.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsNumeric(txtValue.Text) Then
            txtValue.Text = CDbl(txtValue.Text) + 10
        Else
            txtValue.Text = CDbl(txtpValue) + 10
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsNumeric(txtValue.Text) Then
            txtValue.Text = CDbl(txtValue.Text) - 10
        Else
            txtValue.Text = CDbl(txtpValue) - 10
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsNumeric(txtValue.Text) Then
            txtValue.Text = CDbl(txtValue.Text) + 1
        Else
            txtValue.Text = CDbl(txtpValue) + 1
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsNumeric(txtValue.Text) Then
            txtValue.Text = CDbl(txtValue.Text) - 1
        Else
            txtValue.Text = CDbl(txtpValue) - 1
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsNumeric(txtValue.Text) Then
            txtValue.Text = CDbl(txtValue.Text) + 0.1
        Else
            txtValue.Text = CDbl(txtpValue) + 0.1
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsNumeric(txtValue.Text) Then
            txtValue.Text = CDbl(txtValue.Text) - 0.1
        Else
            txtValue.Text = CDbl(txtpValue) - 0.1
        End If
    End Sub

    ''' <summary>
    ''' Toggles the sign. For example, "12" becomes "-12" with MinusState True, and pressing again
    ''' gives "12". The caret is moved to the end in both cases.
    ''' </summary>
    Private Sub PlusMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlusMinus.Click
        Dim TextLen As Integer
        If MinusState = True Then
            MinusState = False
            TextLen = Len(txtValue.Text)
            If Strings.Left(txtValue.Text, 1) = "-" Then
                txtValue.Text = Strings.Right(txtValue.Text, TextLen - 1)
            End If
        Else
            txtValue.Text = "-" & txtValue.Text
            ' A lone "-" is trimmed at once by txtValue_TextChanged, so the state follows the text.
            MinusState = (Strings.Left(txtValue.Text, 1) = "-")
        End If
        TextLen = Len(txtValue.Text)
        txtValue.SelectionStart = TextLen


    End Sub

    ''' <summary>
    ''' One handler for all ten digit buttons. It passes the button's caption to frmKeyPadr. sender
    ''' is an Object, so .text is resolved at run time under Option Strict Off.
    ''' </summary>
    Private Sub _cmdButton_7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmdButton_7.Click, _cmdButton_6.Click, _cmdButton_3.Click, _cmdButton_4.Click, _cmdButton_5.Click, _cmdButton_8.Click, _cmdButton_9.Click, _cmdButton_2.Click, _cmdButton_1.Click, _cmdButton_0.Click
        frmKeyPadr(sender.text())
    End Sub

    ''' <summary>
    ''' Sends the decimal button's caption through the same insert path as the digits. A second "."
    ''' makes the text non-numeric, so TextChanged trims the last character.
    ''' </summary>
    Private Sub cmdDecimal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDecimal.Click
        frmKeyPadr(sender.text)
    End Sub

    
End Class
