Imports System.Drawing.Design
Imports System.Drawing.Drawing2D
Imports System.Drawing
Friend Class ppBasics
    Inherits System.Windows.Forms.Design.ComponentEditorPage


    ' track whether the user has filled in tagnames from server browser yet
    Dim flgFilledFromBrowser As Boolean
    ' The component whose properties we are editing
    Private m_StateSelector As CtOPCTextIOn

    Dim dlgSelectColor As New ColorDialog
    Dim dlgSelectServer As ConnectDlg
    Dim dlgSelectItem3 As AddItem3
    Dim dlgppBasics2 As System.Windows.Forms.Form
    Dim AnOPCServerBrowser As OPCAutomation.OPCBrowser
    Dim Server As OPCAutomation.OPCServer

    Public Sub New()
        MyBase.New()

        'Create the controls and lay them out.
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.cmbOPCTag = New System.Windows.Forms.ComboBox
        Me.SelectItems1 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tbOPCServer = New System.Windows.Forms.TextBox
        Me.BrowseServers = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbOPCTag
        '
        Me.cmbOPCTag.FormattingEnabled = True
        Me.cmbOPCTag.Location = New System.Drawing.Point(4, 47)
        Me.cmbOPCTag.Name = "cmbOPCTag"
        Me.cmbOPCTag.Size = New System.Drawing.Size(332, 21)
        Me.cmbOPCTag.TabIndex = 2
        '
        'SelectItems1
        '
        Me.SelectItems1.Location = New System.Drawing.Point(187, 20)
        Me.SelectItems1.Name = "SelectItems1"
        Me.SelectItems1.Size = New System.Drawing.Size(148, 25)
        Me.SelectItems1.TabIndex = 3
        Me.SelectItems1.Text = "Browse/Select OPC Tags"
        Me.SelectItems1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbOPCServer)
        Me.GroupBox1.Controls.Add(Me.BrowseServers)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(297, 91)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "OPC Server"
        '
        'tbOPCServer
        '
        Me.tbOPCServer.Location = New System.Drawing.Point(5, 54)
        Me.tbOPCServer.Name = "tbOPCServer"
        Me.tbOPCServer.Size = New System.Drawing.Size(280, 20)
        Me.tbOPCServer.TabIndex = 8
        '
        'BrowseServers
        '
        Me.BrowseServers.Location = New System.Drawing.Point(5, 15)
        Me.BrowseServers.Name = "BrowseServers"
        Me.BrowseServers.Size = New System.Drawing.Size(150, 26)
        Me.BrowseServers.TabIndex = 7
        Me.BrowseServers.Text = "Browse/Select OPC server"
        Me.BrowseServers.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(22, 292)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 77)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Set OPC server." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set TagName" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "OPC Tag"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmbOPCTag)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.SelectItems1)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 113)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(341, 79)
        Me.GroupBox2.TabIndex = 22
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "OPC Tag"
        '
        'ppBasics2
        '
        Me.ClientSize = New System.Drawing.Size(609, 374)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ppBasics2"
        Me.Text = "ppBasics2"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

        ' These dialogs are created once and reused each time their buttons are clicked.
        dlgSelectServer = New ConnectDlg
        dlgSelectItem3 = New AddItem3

        ' These values overwrite the Name and Text set in the layout block above.
        Me.Name = "ppBasics"
        Me.Text = "Basics"
        Me.Size = New System.Drawing.Size(600, 400)
    End Sub

    Protected Overrides Sub LoadComponent()

        'Store off the component.
        Me.m_StateSelector = CType(Component, CtOPCTextIOn)
        'Set the UI values.
        tbOPCServer.Text = m_StateSelector.OPCServer
        cmbOPCTag.Text = m_StateSelector.OPCioTagName

    End Sub

    Protected Overrides Sub SaveComponent()

        'Set the component values.
        m_StateSelector.OPCServer = tbOPCServer.Text
        m_StateSelector.OPCioTagName = cmbOPCTag.Text

    End Sub

    Private Sub picBorderColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBorderColor.Click
        If dlgSelectColor.ShowDialog() = Windows.Forms.DialogResult.OK Then
            picBorderColor.BackColor = dlgSelectColor.Color
            SetDirty()
        End If
    End Sub

    Private Sub picSelectedColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picSelectedColor.Click
        If dlgSelectColor.ShowDialog() = Windows.Forms.DialogResult.OK Then
            picSelectedColor.BackColor = dlgSelectColor.Color
            SetDirty()
        End If
    End Sub

    Private Sub picDeselectedColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picDeselectedColor.Click
        If dlgSelectColor.ShowDialog() = Windows.Forms.DialogResult.OK Then
            picDeselectedColor.BackColor = dlgSelectColor.Color
            SetDirty()
        End If
    End Sub

    Private Sub BrowseServers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseServers.Click
        Dim lclServer As String
        ' On cancel, the component's stored server is put back, and it is still written to the
        ' settings and marked dirty.
        If dlgSelectServer.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lclServer = dlgSelectServer.fServerName

        Else
            lclServer = m_StateSelector.OPCServer
        End If
        tbOPCServer.Text = lclServer

        My.Settings.CommonOPCserver = lclServer

        SetDirty()
    End Sub

    Private Sub cmbOPCTag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOPCTag.Click

    End Sub

    ''' <summary>
    ''' A server typed or picked marks the page dirty and has its own tags listed at the next
    ''' drop-down.
    ''' </summary>
    Private Sub tbOPCServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOPCServer.TextChanged
        flgFilledFromBrowser = False
        SetDirty()
    End Sub

    Private Sub cmbOPCTag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOPCTag.TextChanged
        SetDirty()
    End Sub

    ''' <summary>
    ''' The list is filled only once per server, and only after a browse succeeds, so a failed browse
    ''' is retried on the next drop-down. SetDirty runs whether or not the fill succeeded.
    ''' </summary>
    Private Sub cmbOPCTag_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOPCTag.DropDown

        If flgFilledFromBrowser = False Then
            FillTagsFromServerBrowser()
            SetDirty()
        End If
    End Sub

    ' add the lil' darlin's to the droplist
    Private Sub FillTagsFromServerBrowser()
        ' Walks the whole tag tree of the server in tbOPCServer and lists each tag in the
        ' drop-down.
        Dim i As Long

        Server = New OPCAutomation.OPCServer

        ' This is tbOPCServer.Text, so a server just picked with BrowseServers is used before the
        ' page has been saved.
        If tbOPCServer.Text <> "" Then

            Try

                Server.Connect(tbOPCServer.Text, "")
                Try
                    AnOPCServerBrowser = Nothing
                    AnOPCServerBrowser = Server.CreateBrowser
                    AnOPCServerBrowser.MoveToRoot()

                    ' TagCountPub starts again, so the combo gets this server's entries, starting at
                    ' index 1, in place of any listed before.
                    TagCountPub = 0
                    Call Browser("root")
                Finally
                    Server.Disconnect()
                End Try
                Me.cmbOPCTag.Items.Clear()

                For i = 1 To TagCountPub
                    Me.cmbOPCTag.Items.Add(TagNamesArrPub2(i))

                Next

                flgFilledFromBrowser = True
            Catch ex As Exception
                MessageBox.Show("browse OPC server items failed with exception: " & ex.Message, _
                         "OPCInterface Exception", MessageBoxButtons.OK)
            End Try

        Else
            MsgBox("No OPC server selected, goto browse OPC servers and select one")

        End If


    End Sub
    ''' <summary>
    ''' Depth-first walk from the browser's current position. bNodeName is the parent branch's full
    ''' path, or the literal "root" at the top level.
    ''' </summary>
    Private Sub Browser(ByRef bNodeName As String)

        Dim i As Integer
        Dim CurrentBranch As String
        Dim ItemCount As Integer
        Dim CurrentLeaf As String
        Dim intLeafCount As Integer
        Dim TagName As String
        Dim X As Long

        ' Organization and Filter are read only for debug output.
        X = Me.AnOPCServerBrowser.Organization

        Debug.Print("Organization type = " & X & vbCrLf)
        TagName = Me.AnOPCServerBrowser.Filter
        Debug.Print("the filter is  =" & TagName & vbCrLf)

        ' Leaves directly at the root sit under no branch and are listed by their own name.
        If bNodeName = "root" Then
            AnOPCServerBrowser.ShowLeafs()
            For i = 1 To AnOPCServerBrowser.Count
                TagCountPub = TagCountPub + 1
                If TagCountPub > UBound(TagNamesArrPub2) Then ReDim Preserve TagNamesArrPub2(2 * TagCountPub)
                TagNamesArrPub2(TagCountPub) = AnOPCServerBrowser.Item(i)
            Next
        End If
        AnOPCServerBrowser.ShowBranches() 'Pick up branches in ROOT Dir
        ItemCount = AnOPCServerBrowser.Count 'Qty branches in ROOT Dir
        For i = 1 To ItemCount
            ' Re-list branches on every pass, because ShowLeafs and the recursion below replace
            ' the browser's list, and Item(i) must index this level's branches.
            AnOPCServerBrowser.ShowBranches() 'Pick up branches
            CurrentLeaf = AnOPCServerBrowser.Item(i)
            CurrentBranch = AnOPCServerBrowser.Item(i)

            ' Each MoveDown is paired with the MoveUp at the end of the loop. This keeps the
            ' browser back at this level for the next i.
            AnOPCServerBrowser.MoveDown(AnOPCServerBrowser.Item(i)) ' Going one layer deep
            ' Going in and then popping back out. Ultimately lands back at
            'root level
            AnOPCServerBrowser.ShowLeafs() 'Picking up ALL leaves of Current Dir (all true leaves
            'are flat items that are NOT directories themselves)
            intLeafCount = AnOPCServerBrowser.Count
            For j = 1 To intLeafCount
                CurrentLeaf = AnOPCServerBrowser.Item(j)
                TagName = ""

                'Ignore names starting with underscore, e.g. "_Hints" and "_System"

                'QNote that names leading with an underscore do not represent the
                'root of a directory of items accepted by the Server. Accordingly,
                'these items cannot be added to a group. They are the root of a
                'directory containing "administrative" items for the Server
                'and therefore some clients may not want to list them to users.

                If CurrentBranch <> "_System" And CurrentBranch <> "_Hints" Then
                    If bNodeName <> "root" Then
                        TagName = bNodeName & "." & CurrentBranch & "." & CurrentLeaf ' Construct full tag
                    Else
                        TagName = CurrentBranch & "." & CurrentLeaf ' Construct full tag

                    End If

                    TagCountPub = TagCountPub + 1
                    If TagCountPub > UBound(TagNamesArrPub2) Then ReDim Preserve TagNamesArrPub2(2 * TagCountPub)
                    TagNamesArrPub2(TagCountPub) = TagName

                End If

            Next

            AnOPCServerBrowser.ShowBranches() 'Pick up branches of the current Dir

            ' A non-zero count here means the current branch has sub-branches, so descend into
            ' them before MoveUp.
            intLeafCount = AnOPCServerBrowser.Count
            If intLeafCount > 0 Then
                'recurse
                Call Browser(If(bNodeName <> "root", bNodeName & "." & CurrentBranch, CurrentBranch))
            Else
            End If

            AnOPCServerBrowser.MoveUp()
        Next

    End Sub

    Private Sub SelectItems1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectItems1.Click

        ' The dialog starts from the tag text currently shown and the server in tbOPCServer.
        dlgSelectItem3.ItemID.Text = cmbOPCTag.Text
        dlgSelectItem3.lclOPCserver = tbOPCServer.Text

        If dlgSelectItem3.ShowDialog() = Windows.Forms.DialogResult.OK Then


            cmbOPCTag.Text = dlgSelectItem3.ItemID.Text
            SetDirty()
        Else

            ' On cancel, any text typed into the combo is replaced with the component's stored tag
            ' name.
            cmbOPCTag.Text = m_StateSelector.OPCioTagName

        End If

    End Sub

End Class
