Imports OPCAutomation
Friend Class ppBasics3
    Inherits System.Windows.Forms.Form

    Dim dlgSelectServer As ConnectDlg
    Dim dlgSelectItem3 As AddItem3

    Dim AnOPCServerBrowser As OPCBrowser
    Dim Server As OPCServer
    Dim flgFilledFromBrowser As Boolean

    Friend m_StateSelector As OPCButtonIOn

    Private Sub ppBasics3_Activated(ByVal sender As Object, _
                  ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' m_StateSelector must be assigned before the form loads. Otherwise these reads throw a
    ''' NullReferenceException.
    ''' </summary>
    Private Sub ppBasics3_Load(ByVal sender As Object, _
                  ByVal e As System.EventArgs) Handles MyBase.Load
        dlgSelectServer = New ConnectDlg
        dlgSelectItem3 = New AddItem3
        ' following code executed when the form is loaded 
        tbOPCServer.Text = m_StateSelector.OPCServer
        txtOutValuePressed.Text = m_StateSelector.OutValuePressed
        txtOutValueReleased.Text = m_StateSelector.OutValueReleased


    End Sub

    Private Sub SaveProps()
    End Sub

    Private Sub BrowseServers_Click(ByVal sender As System.Object, _
                   ByVal e As System.EventArgs) Handles BrowseServers.Click
        ' Only a server that the dialog connected to with OK replaces the one in the text box.
        If dlgSelectServer.ShowDialog() = Windows.Forms.DialogResult.OK Then
            tbOPCServer.Text = dlgSelectServer.fServerName
        End If
    End Sub

    Private Sub cmbOPCTag_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOPCTag.DropDown
        If (flgFilledFromBrowser = False) Then
            Call FillTagsFromServerBrowser()
        End If
    End Sub
#Region "Tags from server"
    Private Sub FillTagsFromServerBrowser()
        Server = New OPCServer
        ' This connects to whatever is in the text box now, not the saved
        ' m_StateSelector.OPCServer. A server that cannot be reached is reported.
        Try
            Server.Connect(tbOPCServer.Text, "")
        Catch ex As System.Runtime.InteropServices.COMException
            MsgBox(Server.GetErrorString(ex.ErrorCode), MsgBoxStyle.OkOnly, "OPC Server")
            Exit Sub
        End Try

        Try
            'Create a browser object
            AnOPCServerBrowser = Nothing
            AnOPCServerBrowser = Server.CreateBrowser
            AnOPCServerBrowser.MoveToRoot()

            'Recurse through the dataset, listing the tags afresh from index 1
            Module1.TagCountPub = 0
            Me.cmbOPCTag.Items.Clear()
            Call Browser("root")
        Finally
            Server.Disconnect()
        End Try

        Dim i As Long
        For i = 1 To TagCountPub
            Me.cmbOPCTag.Items.Add(TagNamesArrPub2(i))
        Next
        ' The flag is set only after a full fill. If Connect or browsing fails, the next
        ' drop-down tries again, and so does one after the server text changes.
        flgFilledFromBrowser = True
    End Sub

    Private Sub Browser(ByRef bNodeName As String)
        Dim bFlatNodename As String
        Dim bBranch As String
        Dim ConstructedItemID As String
        Dim lorg As Long
        Dim lFilter As String


        lorg = AnOPCServerBrowser.Organization
        lFilter = AnOPCServerBrowser.Filter

        ' Leaves directly at the root sit under no branch and are listed by their own name.
        If bNodeName = "root" Then
            Call AnOPCServerBrowser.ShowLeafs()
            For i As Integer = 1 To AnOPCServerBrowser.Count
                Module1.TagCountPub = Module1.TagCountPub + 1
                If Module1.TagCountPub > UBound(Module1.TagNamesArrPub2) Then ReDim Preserve Module1.TagNamesArrPub2(2 * Module1.TagCountPub)
                Module1.TagNamesArrPub2(Module1.TagCountPub) = AnOPCServerBrowser.Item(i)
            Next
        End If

        Call AnOPCServerBrowser.ShowBranches()



        Dim branchCount As Integer = AnOPCServerBrowser.Count

        ' ShowBranches is called again on each pass because ShowLeafs below replaces the browser's
        ' list, so Item(i) must be read from a fresh branch list. The count was captured once
        ' before the loop.
        For i As Integer = 1 To branchCount
            Call AnOPCServerBrowser.ShowBranches()
            bFlatNodename = AnOPCServerBrowser.Item(i)
            bBranch = AnOPCServerBrowser.Item(i)
            AnOPCServerBrowser.MoveDown(AnOPCServerBrowser.Item(i))


            AnOPCServerBrowser.ShowLeafs()

            Dim leafCount As Integer = AnOPCServerBrowser.Count
            For ii As Integer = 1 To leafCount
                bFlatNodename = AnOPCServerBrowser.Item(ii)
                ConstructedItemID = ""


                ' Leaves directly under the _System and _Hints branches are not added to the tag
                ' list.
                If bBranch <> "_System" And bBranch <> "_Hints" Then
                    If bNodeName <> "root" Then
                        ' The ID is the parent's full path, the branch and the leaf. For example,
                        ' "Line1", "Motor" and "Speed" give "Line1.Motor.Speed". At the root it is
                        ' just "Motor.Speed".
                        ConstructedItemID = bNodeName + "." + bBranch + "." + bFlatNodename
                    Else
                        ConstructedItemID = bBranch + "." + bFlatNodename
                    End If
                    ' The count is raised before storing, so names occupy indexes 1 to
                    ' TagCountPub, matching the loop in FillTagsFromServerBrowser.
                    Module1.TagCountPub = Module1.TagCountPub + 1
                    If Module1.TagCountPub > UBound(Module1.TagNamesArrPub2) Then ReDim Preserve Module1.TagNamesArrPub2(2 * Module1.TagCountPub)
                    Module1.TagNamesArrPub2(Module1.TagCountPub) = ConstructedItemID
                End If
            Next

            Call AnOPCServerBrowser.ShowBranches()

            Dim brCount As Integer = AnOPCServerBrowser.Count


            If brCount > 0 Then
                Call Browser(If(bNodeName <> "root", bNodeName + "." + bBranch, bBranch))
            Else

            End If
            ' This undoes the MoveDown above. Without it, the next sibling branch would be looked
            ' up under the wrong node.
            Call AnOPCServerBrowser.MoveUp()

        Next

    End Sub
#End Region

    Private Sub SelectItems1_Click(ByVal sender As System.Object, _
                   ByVal e As System.EventArgs) Handles SelectItems1.Click
        dlgSelectItem3.ItemID.Text = cmbOPCTag.Text
        ' The item dialog gets the server in tbOPCServer, saved or not.
        dlgSelectItem3.lclOPCserver = tbOPCServer.Text
        If dlgSelectItem3.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The combo text is replaced only when the dialog returns OK.
            cmbOPCTag.Text = dlgSelectItem3.ItemID.Text
        Else

        End If
    End Sub

    Friend Sub getIngredientsFromDataset(ByVal dsIngredients As DataSet)
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub SelectItems2_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs)
        dlgSelectItem3.ItemID.Text = Me.cmbOPCTag.Text
        dlgSelectItem3.lclOPCserver = tbOPCServer.Text
        If dlgSelectItem3.ShowDialog() = Windows.Forms.DialogResult.OK Then


        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub cmbOPCTag_SelectedIndexChanged(ByVal sender As Object, _
                      ByVal e As System.EventArgs) Handles cmbOPCTag.SelectedIndexChanged

    End Sub
    Private Sub cmbOPCTag2_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        If (flgFilledFromBrowser = False) Then
            Call FillTagsFromServerBrowser()
        End If
    End Sub

    Private Sub cmbStateTriggerType_SelectedIndexChanged(ByVal sender As System.Object, _
                     ByVal e As System.EventArgs)


    End Sub

    Private Sub txtOutValuePressed_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutValuePressed.TextChanged

    End Sub

    Private Sub txtOutValueReleased_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutValueReleased.TextChanged

    End Sub

    Private Sub txtIOScanRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIOScanRate.TextChanged

    End Sub

    Private Sub cmbStateTriggerType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbStateTriggerType_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub chkDisplayReurnedValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub chkToggleButEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkToggleButEnable.CheckedChanged

    End Sub

    Private Sub chkImageStatesEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub tbOPCServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOPCServer.TextChanged
        ' A new server has its own tags listed at the next drop-down.
        flgFilledFromBrowser = False
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub
End Class
