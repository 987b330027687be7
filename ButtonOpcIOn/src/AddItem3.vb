''' <summary>
''' Tag picker: lists the tag IDs of the server named in lclOPCserver through its OPC browser and
''' leaves the one picked, or typed, in ItemID.
''' </summary>
Friend Class AddItem3
    Public lclOPCserver As String

    Private Sub AddItem3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        TagList.Items.Clear()
        Dim Server As New OPCAutomation.OPCServer
        Try
            Server.Connect(lclOPCserver)
        Catch ex As System.Runtime.InteropServices.COMException
            MsgBox(Server.GetErrorString(ex.ErrorCode), MsgBoxStyle.OkOnly, "OPC Server")
            Exit Sub
        End Try
        Try
            Dim Browser As OPCAutomation.OPCBrowser = Server.CreateBrowser()
            Browser.MoveToRoot()
            ListTags(Browser)
        Finally
            Server.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the full IDs of the leaves at the browser's position, then of each branch below it.
    ''' </summary>
    Private Sub ListTags(ByVal Browser As OPCAutomation.OPCBrowser)
        Dim i As Integer
        Browser.ShowLeafs()
        For i = 1 To Browser.Count
            TagList.Items.Add(Browser.GetItemID(Browser.Item(i)))
        Next
        Browser.ShowBranches()
        Dim Branches As New List(Of String)
        For i = 1 To Browser.Count
            Branches.Add(Browser.Item(i))
        Next
        For Each Branch As String In Branches
            Browser.MoveDown(Branch)
            ListTags(Browser)
            Browser.MoveUp()
        Next
    End Sub

    Private Sub TagList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TagList.SelectedIndexChanged
        If TagList.SelectedIndex >= 0 Then ItemID.Text = TagList.Text
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
