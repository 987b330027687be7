' Provides a component-editor page for an OPCButtonIOn: it copies the button's OPC server, tag
' address, caption, pressed and released output values and toggle settings into controls, and
' writes them back on save. The constructor builds and places every control in code. LoadComponent
' must run before SaveComponent or the cancel path of the tag picker, because it sets
' m_StateSelector. Opening the tag drop-down connects to the server named in tbOPCServer, walks
' its address space recursively through a single OPCBrowser, collects dotted names into
' TagCountPub and TagNamesArrPub2, then copies them into the combo box. flgFilledFromBrowser
' caches that list until the server text changes, and every edit calls SetDirty.
Imports System.Windows.Forms.Design
Imports System.Drawing
Imports OPCAutomation
Imports System
Imports System.Windows.Forms
Imports System.Environment
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports Microsoft.VisualBasic

''' <summary>
''' A page inside a component editor; the editor hands it the component, calls LoadComponent to fill
''' the controls and SaveComponent to write them back.
''' </summary>
Friend Class ppBasics
    Inherits System.Windows.Forms.Design.ComponentEditorPage
    ''' <summary>
    ''' Set only after the tag list has been filled completely. The dropdown then stops rebuilding
    ''' it until the server in tbOPCServer changes.
    ''' </summary>
    Private flgFilledFromBrowser As Boolean
    ''' <summary>
    ''' The button being edited, assigned in LoadComponent; SaveComponent and the cancel branch of
    ''' SelectItems1_Click dereference it, so neither may run before a load.
    ''' </summary>
    Dim m_StateSelector As OPCButtonIOn
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents txtCaption As System.Windows.Forms.TextBox
    Friend WithEvents txtOutValuePressed As System.Windows.Forms.TextBox
    Friend WithEvents txtOutValueReleased As System.Windows.Forms.TextBox
    Friend WithEvents txtToggleONCaption As System.Windows.Forms.TextBox
    Friend WithEvents txtToggleOFFCaption As System.Windows.Forms.TextBox
    Friend WithEvents chkToggleButEnable As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents tbOPCTag As System.Windows.Forms.TextBox
    Friend WithEvents cmbOPCTag As System.Windows.Forms.ComboBox
    Friend WithEvents SelectItems1 As System.Windows.Forms.Button
    Friend WithEvents txtOPCitems As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tbOPCServer As System.Windows.Forms.TextBox
    Friend WithEvents BrowseServers As System.Windows.Forms.Button
    Private WithEvents picBorderColor As System.Windows.Forms.PictureBox
    Private WithEvents picSelectedColor As System.Windows.Forms.PictureBox
    Private WithEvents picDeselectedColor As System.Windows.Forms.PictureBox
    Private WithEvents btnlineStyle As System.Windows.Forms.Button
    Private lblBorderColor As System.Windows.Forms.Label
    Private lblSelectedColor As System.Windows.Forms.Label
    Private lblDeselectedColor As System.Windows.Forms.Label
    Private lblLineStyle As System.Windows.Forms.Label
    ''' <summary>
    ''' One dialog serves all three colour swatches, so each opening starts from whatever colour was
    ''' last chosen for any of them.
    ''' </summary>
    Private dlgSelectColor As New System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' The server and item pickers are created once in the constructor and reused, so values they
    ''' hold, such as fServerName, carry over between openings.
    ''' </summary>
    Private dlgSelectServer As ConnectDlg
    Private dlgSelectItem3 As AddItem3
    Private dlgppBasics2 As System.Windows.Forms.Form
    ''' <summary>
    ''' Kept in a field rather than passed as an argument, so every recursive Browser call moves the
    ''' same cursor through the server's address space.
    ''' </summary>
    Private AnOPCServerBrowser As OPCBrowser
    ''' <summary>
    ''' Replaced by a new server object on each tag fill and disconnected at the end of that fill.
    ''' </summary>
    Private Server As OPCServer
    ''' <summary>
    ''' Creates, sizes and places the controls in code, adds them to the page, then creates the two
    ''' picker dialogs.
    ''' </summary>
    Public Sub New()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.cmbOPCTag = New System.Windows.Forms.ComboBox
        Me.SelectItems1 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tbOPCServer = New System.Windows.Forms.TextBox
        Me.BrowseServers = New System.Windows.Forms.Button
        Me.txtCaption = New System.Windows.Forms.TextBox
        Me.txtOutValuePressed = New System.Windows.Forms.TextBox
        Me.txtOutValueReleased = New System.Windows.Forms.TextBox
        Me.txtToggleONCaption = New System.Windows.Forms.TextBox
        Me.txtToggleOFFCaption = New System.Windows.Forms.TextBox
        Me.chkToggleButEnable = New System.Windows.Forms.CheckBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        ' Layout is suspended while dozens of properties change and resumed once at the end, so
        ' the page is laid out a single time.
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbOPCTag
        '
        Me.cmbOPCTag.FormattingEnabled = True
        Me.cmbOPCTag.Location = New System.Drawing.Point(10, 137)
        Me.cmbOPCTag.Name = "cmbOPCTag"
        Me.cmbOPCTag.Size = New System.Drawing.Size(373, 21)
        Me.cmbOPCTag.TabIndex = 2
        '
        'SelectItems1
        '
        Me.SelectItems1.Location = New System.Drawing.Point(290, 98)
        Me.SelectItems1.Name = "SelectItems1"
        Me.SelectItems1.Size = New System.Drawing.Size(91, 37)
        Me.SelectItems1.TabIndex = 3
        Me.SelectItems1.Text = "Browse/Select OPC Tags"
        Me.SelectItems1.UseVisualStyleBackColor = True
        '
        'BrowseServers
        '
        Me.BrowseServers.Location = New System.Drawing.Point(5, 15)
        Me.BrowseServers.Name = "BrowseServers"
        Me.BrowseServers.Size = New System.Drawing.Size(93, 35)
        Me.BrowseServers.TabIndex = 7
        Me.BrowseServers.Text = "Browse/Select OPC server"
        Me.BrowseServers.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(559, 223)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox1.TabIndex = 38
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Location = New System.Drawing.Point(560, 288)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox2.TabIndex = 39
        Me.PictureBox2.TabStop = False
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
        Me.BrowseServers.Size = New System.Drawing.Size(93, 35)
        Me.BrowseServers.TabIndex = 7
        Me.BrowseServers.Text = "Browse/Select OPC server"
        Me.BrowseServers.UseVisualStyleBackColor = True
        '
        'txtCaption
        '
        Me.txtCaption.Location = New System.Drawing.Point(10, 199)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(137, 20)
        Me.txtCaption.TabIndex = 9
        '
        'txtOutValuePressed
        '
        Me.txtOutValuePressed.Location = New System.Drawing.Point(177, 199)
        Me.txtOutValuePressed.Name = "txtOutValuePressed"
        Me.txtOutValuePressed.Size = New System.Drawing.Size(137, 20)
        Me.txtOutValuePressed.TabIndex = 10
        '
        'txtOutValueReleased
        '
        Me.txtOutValueReleased.Location = New System.Drawing.Point(177, 252)
        Me.txtOutValueReleased.Name = "txtOutValueReleased"
        Me.txtOutValueReleased.Size = New System.Drawing.Size(137, 20)
        Me.txtOutValueReleased.TabIndex = 11
        '
        'txtToggleONCaption
        '
        Me.txtToggleONCaption.Location = New System.Drawing.Point(437, 181)
        Me.txtToggleONCaption.Name = "txtToggleONCaption"
        Me.txtToggleONCaption.Size = New System.Drawing.Size(137, 20)
        Me.txtToggleONCaption.TabIndex = 12
        '
        'txtToggleOFFCaption
        '
        Me.txtToggleOFFCaption.Location = New System.Drawing.Point(432, 247)
        Me.txtToggleOFFCaption.Name = "txtToggleOFFCaption"
        Me.txtToggleOFFCaption.Size = New System.Drawing.Size(137, 20)
        Me.txtToggleOFFCaption.TabIndex = 13
        '
        'chkToggleButEnable
        '
        Me.chkToggleButEnable.AutoSize = True
        Me.chkToggleButEnable.Location = New System.Drawing.Point(442, 125)
        Me.chkToggleButEnable.Name = "chkToggleButEnable"
        Me.chkToggleButEnable.Size = New System.Drawing.Size(129, 17)
        Me.chkToggleButEnable.TabIndex = 14
        Me.chkToggleButEnable.Text = "Toggle Button Enable"
        Me.chkToggleButEnable.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(22, 292)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 77)
        Me.Label1.TabIndex = 15
        ' ChrW(13) and ChrW(10) form a carriage-return and line-feed pair, so the label shows
        ' three separate instruction lines.
        Me.Label1.Text = "Set OPC server." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter TagName" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter Out values to send to tag"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 180)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Button Caption Text"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(177, 180)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Output Value Pressed"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(177, 232)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Output Value Released"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(431, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Toggle On Caption"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(433, 226)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Toggle Off Caption"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 119)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "OPC Tag"
        '
        'ppBasics2
        '
        Me.ClientSize = New System.Drawing.Size(619, 380)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkToggleButEnable)
        Me.Controls.Add(Me.txtToggleOFFCaption)
        Me.Controls.Add(Me.txtToggleONCaption)
        Me.Controls.Add(Me.txtOutValueReleased)
        Me.Controls.Add(Me.txtOutValuePressed)
        Me.Controls.Add(Me.txtCaption)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        ' BeginInit and EndInit bracket the picture boxes' setup as ISupportInitialize requires,
        ' and each BeginInit is matched by exactly one EndInit.
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.SelectItems1)
        Me.Controls.Add(Me.cmbOPCTag)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Name = "ppBasics2"
        Me.Text = "ppBasics2"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
        ' Created after the layout is resumed, so the dialogs' own setup is not part of the page's
        ' suspended layout pass.
        dlgSelectServer = New ConnectDlg
        dlgSelectItem3 = New AddItem3
        ' These assignments come last, so this Name, Text and Size override the ppBasics2 name,
        ' text and ClientSize set above.
        Me.Name = "ppBasics"
        Me.Text = "Basics"
        Me.Size = New System.Drawing.Size(600, 400)
    End Sub

    ''' <summary>
    ''' The cast throws if the editor was opened on a component of another type. ComponentEditorPage
    ''' ignores SetDirty while loading, so the TextChanged handlers fired here do not mark the page
    ''' changed.
    ''' </summary>
    Protected Overrides Sub LoadComponent()
        m_StateSelector = CType(Component, OPCButtonIOn)

        ' Setting this text fires tbOPCServer_TextChanged, which clears flgFilledFromBrowser, so
        ' each load forces a fresh tag list at the next drop-down.
        tbOPCServer.Text = m_StateSelector.OPCServer
        ' Only the combo's text is set; its item list stays empty until the drop-down is first
        ' opened.
        cmbOPCTag.Text = m_StateSelector.OutAddress
        txtCaption.Text = m_StateSelector.Caption
        txtOutValuePressed.Text = m_StateSelector.OutValuePressed
        txtOutValueReleased.Text = m_StateSelector.OutValueReleased
        txtToggleONCaption.Text = m_StateSelector.ioONCaption
        txtToggleOFFCaption.Text = m_StateSelector.ioOFFCaption
        chkToggleButEnable.Checked = m_StateSelector.ToggleButEnable
    End Sub

    ''' <summary>
    ''' Copies every control back to the button, so one Apply overwrites all eight properties,
    ''' including any that were not edited.
    ''' </summary>
    Protected Overrides Sub SaveComponent()
        m_StateSelector.OPCServer = tbOPCServer.Text
        m_StateSelector.OutAddress = cmbOPCTag.Text
        m_StateSelector.Caption = txtCaption.Text
        m_StateSelector.OutValuePressed = txtOutValuePressed.Text
        m_StateSelector.OutValueReleased = txtOutValueReleased.Text
        m_StateSelector.ioONCaption = txtToggleONCaption.Text
        m_StateSelector.ioOFFCaption = txtToggleOFFCaption.Text
        m_StateSelector.ToggleButEnable = chkToggleButEnable.Checked
    End Sub

    ''' <summary>
    ''' Only an OK result changes the swatch and marks the page changed; Cancel leaves the previous
    ''' BackColor in place.
    ''' </summary>
    Private Sub picBorderColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBorderColor.Click
        If dlgSelectColor.ShowDialog() = DialogResult.OK Then
            picBorderColor.BackColor = dlgSelectColor.Color
            SetDirty()
        End If
    End Sub

    Private Sub picSelectedColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picSelectedColor.Click
        If dlgSelectColor.ShowDialog() = DialogResult.OK Then
            picSelectedColor.BackColor = dlgSelectColor.Color
            SetDirty()
        End If
    End Sub

    Private Sub picDeselectedColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picDeselectedColor.Click
        If dlgSelectColor.ShowDialog() = DialogResult.OK Then
            picDeselectedColor.BackColor = dlgSelectColor.Color
            SetDirty()
        End If
    End Sub

    Private Sub BrowseServers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseServers.Click
        ' Only a server that the dialog connected to with OK replaces the one in the box.
        If dlgSelectServer.ShowDialog() = DialogResult.OK Then
            tbOPCServer.Text = dlgSelectServer.fServerName
            SetDirty()
        End If

    End Sub

    Private Sub cmbOPCTag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOPCTag.Click
    End Sub

    ''' <summary>
    ''' The list is rebuilt only while the flag is False, so repeated openings for the same server
    ''' reuse it without reconnecting.
    ''' </summary>
    Private Sub cmbOPCTag_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOPCTag.DropDown
        If Not flgFilledFromBrowser Then
            FillTagsFromServerBrowser()
            ' The page is marked changed after each rebuild, even when the tag text itself stays
            ' the same.
            SetDirty()
        End If
    End Sub

    ''' <summary>
    ''' Connects to the server in tbOPCServer, so a server picked on this page is browsed before it
    ''' is saved. A server that cannot be reached is reported and leaves the list as it was.
    ''' </summary>
    Private Sub FillTagsFromServerBrowser()

        ' A fresh server object is created on every fill, so a failed or finished connection is
        ' never reused.
        Server = New OPCAutomation.OPCServerClass
        Try
            Server.Connect(tbOPCServer.Text, "")
        Catch ex As System.Runtime.InteropServices.COMException
            ' The COM error code is turned into readable text by the same server object that
            ' failed to connect. Exiting here leaves flgFilledFromBrowser False, so the next
            ' drop-down tries again.
            MsgBox(Server.GetErrorString(ex.ErrorCode), MsgBoxStyle.OkOnly, "OPC Server")
            Exit Sub
        End Try
        ' Declared Long for the loop counter, then narrowed with CInt because array indices must
        ' be Integer.
        Dim ItemIDN As Long
        Try
            AnOPCServerBrowser = Nothing
            ' Any earlier browser is dropped first, so the walk always starts from a browser bound
            ' to the newly connected server.
            AnOPCServerBrowser = Server.CreateBrowser

            AnOPCServerBrowser.MoveToRoot()
            ' "root" is a marker meaning top level, so a real branch named "root" is treated the same
            ' way.
            ' The list is built afresh from index 1, because TagCountPub is incremented before each
            ' store.
            TagCountPub = 0
            cmbOPCTag.Items.Clear()
            Browser("root")
        Finally
            ' Disconnect runs even when browsing throws. In that case the exception propagates
            ' past the copy loop, so the combo stays cleared and the flag stays False.
            Server.Disconnect()
        End Try
        ' Copies entries 1 through TagCountPub in order. With a count of 3 the combo receives
        ' entries 1, 2 and 3; with a count of 0 the loop does not run, yet the empty list is still
        ' marked as filled.
        For ItemIDN = 1 To TagCountPub
            cmbOPCTag.Items.Add(TagNamesArrPub2(CInt(ItemIDN)))
        Next ItemIDN
        ' Set only after the copy completes, which is what lets an earlier failure cause a retry.
        flgFilledFromBrowser = True
    End Sub
    ''' <summary>
    ''' Walks one level of the address space below the browser's current position; bNodeName is
    ''' either the root marker or the dotted path of that position. The cursor is left where it was
    ''' found, because every MoveDown is matched by a MoveUp.
    ''' </summary>
    Private Sub Browser(ByRef bNodeName As String)
        Dim ItemIDN As Long = AnOPCServerBrowser.Organization
        Dim X As Integer
        Dim Count As Integer
        Dim ItemID As String
        Dim b As String
        ' Leaves directly at the root sit under no branch and are listed by their own name.
        If bNodeName = "root" Then
            ' Passing Missing.Value leaves the optional argument unspecified, so the browser uses
            ' its default for it.
            AnOPCServerBrowser.ShowLeafs(Missing.Value)
            For X = 1 To AnOPCServerBrowser.Count
                TagCountPub = TagCountPub + 1
                ' The array grows only once the count passes its upper bound, and then doubles.
                ' With upper bound 10, storing entry 11 resizes it to upper bound 22 and keeps the
                ' first ten names.
                If TagCountPub > UBound(TagNamesArrPub2) Then ReDim Preserve TagNamesArrPub2(2 * TagCountPub)
                TagNamesArrPub2(TagCountPub) = AnOPCServerBrowser.Item(X)
            Next X
        End If
        ' Count is taken from the branch list once, before the loop, so later listings inside the
        ' loop do not change how many branches are visited.
        AnOPCServerBrowser.ShowBranches()
        Count = AnOPCServerBrowser.Count
        For X = 1 To Count
            ' ShowLeafs and the recursive call replace the browser's current collection. Listing
            ' branches again makes Item(X) refer to the X-th branch rather than to a leaf.
            AnOPCServerBrowser.ShowBranches()
            ItemID = AnOPCServerBrowser.Item(X)
            b = AnOPCServerBrowser.Item(X)
            ' Descends into branch X; the matching MoveUp at the end of this iteration returns the
            ' cursor to this level.
            AnOPCServerBrowser.MoveDown(AnOPCServerBrowser.Item(X))
            ' The leaves one level below the starting branch; those at the root are listed above.
            AnOPCServerBrowser.ShowLeafs(Missing.Value)
            Dim Count2 As Integer = AnOPCServerBrowser.Count
            Dim Y As Integer
            For Y = 1 To Count2
                ItemID = AnOPCServerBrowser.Item(Y)
                Dim fullbname As String = ""
                ' Leaves under branches named _System or _Hints are skipped, yet their
                ' sub-branches are still visited below.
                If b = "_System" Or b = "_Hints" Then
                Else
                    ' bNodeName holds the full path of the parent branch. For example, leaf
                    ' "Speed" under root branch "Line1" gives "Line1.Speed". Leaf "Run" under
                    ' "Line1" then "Motor" gives "Line1.Motor.Run", and one level deeper
                    ' "Line1.Motor.Sub.Leaf".
                    If Not bNodeName = "root" Then
                        fullbname = bNodeName + "." + b + "." + ItemID
                    Else
                        fullbname = b + "." + ItemID
                    End If
                    TagCountPub = TagCountPub + 1
                    If TagCountPub > UBound(TagNamesArrPub2) Then ReDim Preserve TagNamesArrPub2(2 * TagCountPub)
                    TagNamesArrPub2(TagCountPub) = fullbname
                End If
            Next Y
            ' A listing of branches one level below b decides whether the walk needs to go deeper.
            AnOPCServerBrowser.ShowBranches()
            Dim NodeCount As Integer = AnOPCServerBrowser.Count
            If NodeCount > 0 Then
                ' The path down to b is passed on as the parent part of the names built one level
                ' deeper.
                Call Browser(If(Not bNodeName = "root", bNodeName + "." + b, b))
            Else
            End If
            ' The recursive call has already undone its own moves, so this single MoveUp brings
            ' the cursor back to the level whose branches are being counted.
            AnOPCServerBrowser.MoveUp()
        Next X

    End Sub

    ''' <summary>
    ''' The picker starts from the tag currently shown in the combo and from the server in the text
    ''' box.
    ''' </summary>
    Private Sub SelectItems1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectItems1.Click
        dlgSelectItem3.ItemID.Text = cmbOPCTag.Text
        ' The picker gets the server in tbOPCServer, saved or not.
        dlgSelectItem3.lclOPCserver = tbOPCServer.Text
        If dlgSelectItem3.ShowDialog() = DialogResult.OK Then
            ' On OK the picked item replaces the combo text, which also fires
            ' cmbOPCTag_TextChanged.
            cmbOPCTag.Text = dlgSelectItem3.ItemID.Text
            SetDirty()
        Else
            ' On cancel the combo is reset to the saved OutAddress, so any tag typed since the
            ' last load or apply is discarded.
            cmbOPCTag.Text = m_StateSelector.OutAddress
        End If
    End Sub

    ''' <summary>
    ''' Each edit marks the page changed so the editor asks for SaveComponent when changes are
    ''' applied.
    ''' </summary>
    Private Sub txtCaption_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCaption.TextChanged
        SetDirty()
    End Sub

    Private Sub tbOPCTag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOPCTag.TextChanged

    End Sub

    ''' <summary>
    ''' A new server also has its own tags listed at the next drop-down.
    ''' </summary>
    Private Sub tbOPCServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOPCServer.TextChanged
        ' Any change to the server text, typed or set by a dialog or a load, invalidates the
        ' cached tag list.
        flgFilledFromBrowser = False
        SetDirty()
    End Sub

    ''' <summary>
    ''' Fires for typing, for a drop-down selection and for text set by the picker, so all three
    ''' mark the page changed.
    ''' </summary>
    Private Sub cmbOPCTag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOPCTag.TextChanged
        SetDirty()
    End Sub

    Private Sub txtOutValueReleased_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutValueReleased.TextChanged
        SetDirty()
    End Sub

    Private Sub txtOutValuePressed_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutValuePressed.TextChanged
        SetDirty()
    End Sub

    Private Sub txtToggleONCaption_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtToggleONCaption.TextChanged
        SetDirty()
    End Sub

    Private Sub txtToggleOFFCaption_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtToggleOFFCaption.TextChanged
        SetDirty()
    End Sub

    ''' <summary>
    ''' A checkbox change is treated like a text edit, so toggling the box and toggling it back
    ''' still leaves the page marked changed.
    ''' </summary>
    Private Sub chkToggleButEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkToggleButEnable.CheckedChanged
        SetDirty()
    End Sub

End Class
