Imports Xunit
Imports System.ComponentModel
Imports System.ComponentModel.Design

''' <summary>
''' The controls' design-time editors, run from the example that plays the designer's Properties
''' window.
''' </summary>
Public Class DesignTests
    ''' <summary>
    ''' Selects a control's property in the example's grid and presses its "..." button.
    ''' </summary>
    Private Shared Sub EditInHost(ByVal Window As DesignHost.HostForm, ByVal ControlIndex As Integer, ByVal Label As String)
        ' Selecting the control's index loads its properties into the grid. The selected item can
        ' sit inside a category, so the walk up reaches the root before any search by label.
        Window.ControlList.SelectedIndex = ControlIndex
        Dim Root As GridItem = Window.Grid.SelectedGridItem
        While Root.Parent IsNot Nothing
            Root = Root.Parent
        End While
        ' FindItem returns the first label match in depth-first order, or Nothing if no item at
        ' any depth has that label.
        Window.Grid.SelectedGridItem = FindItem(Root, Label)
        ' The grid's private view object is read by name, and its non-public DialogButtonClicked
        ' is invoked through reflection with the view as sender. This opens the property's editor
        ' the way the "..." button does.
        Dim View As Object = Field(Window.Grid, "property_grid_view")
        View.GetType().GetMethod("DialogButtonClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(View, New Object() {View, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Recursive depth-first search. Each child's label is checked before its descendants, and its
    ''' descendants before its later siblings, so a label that appears twice resolves to the first
    ''' one met in that order.
    ''' </summary>
    Private Shared Function FindItem(ByVal Parent As GridItem, ByVal Label As String) As GridItem
        For Each Child As GridItem In Parent.GridItems
            If Child.Label = Label Then Return Child
            Dim Found As GridItem = FindItem(Child, Label)
            If Found IsNot Nothing Then Return Found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Job 16: the OPCServer editor lists the node's servers in ConnectDlg, OK connects and saves
    ''' OPCserverDefaults.txt, and the chosen name lands in the property.
    ''' </summary>
    <Fact>
    Public Sub ServerEditorConnectsAndSavesTheChoice()
        Using Window As New DesignHost.HostForm
            Window.Show()
            Dim Listed As Integer
            ' The handler is registered before EditInHost because the dialog opens during that
            ' call and must be answered inside it. The asserts only run after the editor has
            ' returned.
            OnDialog(Function(F) TypeOf F Is ButtonOpcIOn.ConnectDlg, Sub(F)
                                                                         Dim Dialog As ButtonOpcIOn.ConnectDlg = F
                                                                         ' Refresh fills ServerList with the node's servers,
                                                                         ' two of them per the assert below. Index 1 then
                                                                         ' picks the second, "Simulation.Server.1", before
                                                                         ' Connect is clicked.
                                                                         Dialog.Refresh_Renamed.PerformClick()
                                                                         Listed = Dialog.ServerList.Items.Count
                                                                         Dialog.ServerList.SelectedIndex = 1
                                                                         Dialog.Connect.PerformClick()
                                                                     End Sub)
            ' Because parallelization is off for the assembly, tests share OPCserverDefaults.txt
            ' one after another. Deleting it in Finally keeps a later test, such as the button's
            ' connect on load, from reading this server.
            Try
                EditInHost(Window, 0, "OPCServer")
                Assert.Equal(2, Listed)
                ' Edited(0) is the button control, so the choice must have reached its OPCServer
                ' property as well as the file.
                Assert.Equal("Simulation.Server.1", CType(Window.Edited(0), ButtonOpcIOn.OPCButtonIOn).OPCServer)
                Assert.Equal("Simulation.Server.1", IO.File.ReadAllText("OPCserverDefaults.txt"))
            Finally
                IO.File.Delete("OPCserverDefaults.txt")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Job 17: each tag editor lists the server's tags in AddItem3 and gives back the one picked;
    ''' Cancel gives back the control's tag, and a server it cannot reach leaves the list empty
    ''' while a typed tag ID still comes back.
    ''' </summary>
    <Fact>
    Public Sub TagEditorsGiveBackThePickedTag()
        Using Window As New DesignHost.HostForm
            Window.Show()
            Dim Picked As New List(Of Integer)
            ' Pick works through the dialog's private fields. It records how many tags the list
            ' held, selects "IC6.Setup.Running" and presses OK.
            Dim Pick As Action(Of Form) = Sub(F)
                                              Dim List As ListBox = Field(F, "_TagList")
                                              Picked.Add(List.Items.Count)
                                              List.SelectedItem = "IC6.Setup.Running"
                                              CType(Field(F, "_OK_Button"), Button).PerformClick()
                                          End Sub
            ' Each control's OPCServer is set through its property descriptor, as the grid would
            ' set it, so every tag editor below browses the same server.
            For Each Edit As Object In Window.Edited
                TypeDescriptor.GetProperties(Edit)("OPCServer").SetValue(Edit, Server)
            Next
            ' Each pair is a control index and a tag property: the button's out tag, the states
            ' control's two tags and the text box's tag. Every one of their editors is run in
            ' turn.
            For Each Target As String() In {New String() {"0", "OutAddress"}, New String() {"1", "OPCTagStatesIn"}, New String() {"1", "OPCTagButtonOut"}, New String() {"2", "OPCioTagName"}}
                OnDialog(Function(F) F.GetType().Name = "AddItem3", Pick)
                EditInHost(Window, CInt(Target(0)), Target(1))
                Assert.Equal("IC6.Setup.Running", TypeDescriptor.GetProperties(Window.Edited(CInt(Target(0))))(Target(1)).GetValue(Window.Edited(CInt(Target(0)))))
            Next
            ' All four lists held six tags, the same count FillTagsFromServerBrowser gives for
            ' this server.
            Assert.Equal({6, 6, 6, 6}, Picked)

            Dim Button As ButtonOpcIOn.OPCButtonIOn = Window.Edited(0)
            ' Cancel is pressed after selecting index 0, so the property must keep the earlier
            ' pick. Selecting an item alone must not change it.
            OnDialog(Function(F) F.GetType().Name = "AddItem3", Sub(F)
                                                                   CType(F, ButtonOpcIOn.AddItem3).TagList.SelectedIndex = 0
                                                                   CType(F, ButtonOpcIOn.AddItem3).Cancel_Button.PerformClick()
                                                               End Sub)
            EditInHost(Window, 0, "OutAddress")
            Assert.Equal("IC6.Setup.Running", Button.OutAddress)

            ' The predicate also waits for the failure message to have been recorded. The dialog
            ' is therefore only answered after the unreachable server has been reported.
            Button.OPCServer = "No.Such.Server"
            Dim Failure As Func(Of String) = OnMessageBox()
            OnDialog(Function(F) F.GetType().Name = "AddItem3" AndAlso Failure() IsNot Nothing, Sub(F)
                                                                                                   Dim Dialog As ButtonOpcIOn.AddItem3 = F
                                                                                                   ' Zero tags are recorded here, yet the typed ID
                                                                                                   ' "Line2.Speed" is given back through OK.
                                                                                                   Picked.Add(Dialog.TagList.Items.Count)
                                                                                                   Dialog.ItemID.Text = "Line2.Speed"
                                                                                                   Dialog.OK_Button.PerformClick()
                                                                                               End Sub)
            EditInHost(Window, 0, "OutAddress")
            Assert.StartsWith("Class not registered", Failure())
            Assert.Equal(0, Picked.Last())
            Assert.Equal("Line2.Speed", Button.OutAddress)
        End Using
    End Sub

    ''' <summary>
    ''' Job 18: the StatesSettings editor shows the states in StatesProps, and OK keeps the edits.
    ''' </summary>
    <Fact>
    Public Sub StatesEditorKeepsTheEditsOnOK()
        Using Window As New DesignHost.HostForm
            Window.Show()
            Dim Shown As String = Nothing
            ' Rows(2) is read before any edit, so Shown holds the third state's text as loaded.
            ' Only row 0 is changed before Button1 keeps the edits.
            OnDialog(Function(F) TypeOf F Is StatesOpcIOn.StatesProps, Sub(F)
                                                                          Dim Dialog As StatesOpcIOn.StatesProps = F
                                                                          Shown = CStr(Dialog.dgvStates.Rows(2).Cells("Textdg").Value)
                                                                          Dialog.dgvStates.Rows(0).Cells("TriggerVal").Value = "5"
                                                                          Dialog.dgvStates.Rows(0).Cells("Textdg").Value = "Running"
                                                                          Dialog.Button1.PerformClick()
                                                                      End Sub)
            EditInHost(Window, 1, "StatesSettings")
            Dim Settings As StatesOpcIOn.cStates1 = CType(Window.Edited(1), StatesOpcIOn.OPCStatesIOn).StatesSettings
            Assert.Equal("State3", Shown)
            Assert.Equal("5", Settings.trigger1)
            Assert.Equal("Running", Settings.text1)
            ' text2 is still "State2", so rows that were not edited come through unchanged.
            Assert.Equal("State2", Settings.text2)
        End Using
    End Sub

    ''' <summary>
    ''' Job 19, through the settings dialogs that carry the pages' fields: a cancelled server browse
    ''' keeps the server, and one that cannot be reached is reported; the tag list names every tag,
    ''' at any depth and at the root, once each time a dialog fills it; OK saves a typed server.
    ''' </summary>
    <Fact>
    Public Sub SettingsDialogsListTheTagsAndSaveTheServer()
        ' m_StateSelector gives the dialog a control whose server it starts from. Clicking
        ' Command1 in ConnectDlg must leave tbOPCServer on that server.
        Using Dialog As New ButtonOpcIOn.ppBasics3 With {.m_StateSelector = New ButtonOpcIOn.OPCButtonIOn With {.OPCServer = Server}}
            Dialog.Show()
            OnDialog(Function(F) TypeOf F Is ButtonOpcIOn.ConnectDlg, Sub(F) CType(F, ButtonOpcIOn.ConnectDlg).Command1.PerformClick())
            Dialog.BrowseServers.PerformClick()
            Assert.Equal(Server, Dialog.tbOPCServer.Text)
            Dim Failure As Func(Of String) = OnMessageBox()
            ' Typing an unknown server and raising DropDown makes the tag fill try to connect,
            ' which must report "Class not registered".
            Dialog.tbOPCServer.Text = "No.Such.Server"
            Raise(Dialog.cmbOPCTag, "DropDown", EventArgs.Empty)
            Assert.StartsWith("Class not registered", Failure())
        End Using
        ' Two fresh dialogs fill the combo once each. Both hold exactly these four names: the root
        ' leaf bare, the nested tags by their full dotted names, with none doubled.
        For Each Round As Integer In {1, 2}
            Using Dialog As New ButtonOpcIOn.ppBasics3 With {.m_StateSelector = New ButtonOpcIOn.OPCButtonIOn With {.OPCServer = "Simulation.Server.1"}}
                Dialog.Show()
                Raise(Dialog.cmbOPCTag, "DropDown", EventArgs.Empty)
                Assert.Equal({"Heartbeat", "Random.Int4", "Bucket.Real8", "Plant.Line1.Motor.Speed"}, Dialog.cmbOPCTag.Items.Cast(Of String)())
            End Using
        Next

        Dim States As New StatesOpcIOn.OPCStatesIOn With {.OPCServer = Server}
        Using Dialog As New StatesOpcIOn.ppBasics3 With {.m_StateSelector = States}
            Dialog.Show()
            Dialog.tbOPCServer.Text = "Simulation.Server.1"
            ' Button3 saves the typed server. The assert runs after the dialog is disposed, so the
            ' name must have been written into the control itself.
            Dialog.Button3.PerformClick()
        End Using
        Assert.Equal("Simulation.Server.1", States.OPCServer)
    End Sub

    ''' <summary>
    ''' Job 20: each control's designer offers smart tags under an "Appearance" header.
    ''' </summary>
    <Fact>
    Public Sub SmartTagsShowAnAppearanceHeader()
        ' The design surface hosts a Form root. CreateComponent adds each control type to it, and
        ' GetDesigner returns the designer whose first action list is checked.
        Using Surface As New DesignSurface(GetType(Form))
            Dim DesignerHost As IDesignerHost = Surface.GetService(GetType(IDesignerHost))
            For Each Edited As Type In {GetType(ButtonOpcIOn.OPCButtonIOn), GetType(StatesOpcIOn.OPCStatesIOn), GetType(TextOpcIOn.CtOPCTextIOn)}
                Dim Designer As ComponentDesigner = DesignerHost.GetDesigner(DesignerHost.CreateComponent(Edited))
                ' The first sorted item of the first action list must be the "Appearance" header.
                ' Any item sorted ahead of it fails the type check.
                Dim Header As DesignerActionItem = Designer.ActionLists(0).GetSortedActionItems()(0)
                Assert.IsType(Of DesignerActionHeaderItem)(Header)
                Assert.Equal("Appearance", Header.DisplayName)
            Next
        End Using
    End Sub
End Class
