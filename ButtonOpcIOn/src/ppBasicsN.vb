Imports Microsoft.VisualBasic.ControlChars
Imports System.Drawing.Drawing2D
Imports VB = Microsoft.VisualBasic
Imports OPCAutomation
Partial Class ppBasicsN
    'This property page is modal and is invoked by selecting

    'Component Editor from the Options menu of the Component Designer.

    Inherits System.Windows.Forms.Design.ComponentEditorPage

    Private flgFilledFromBrowser As Boolean
    ''' <summary>
    ''' Set in LoadComponent. SaveComponent and the tag browse read it, so they rely on
    ''' LoadComponent having run.
    ''' </summary>
    Dim m_StateSelector As OPCButtonIOn

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer

        InitializeComponent()

        ' These dialogs are created once and reused, so they keep their state between clicks.
        dlgSelectServer = New ConnectDlg
        dlgSelectItem3 = New AddItem3

        'Add any initialization after the InitializeComponent() call.
        Me.Name = "ppBasics"
        Me.Text = "Basics"
        ' These are set after InitializeComponent, so they replace the designer's name, text and
        ' client size.
        Me.Size = New System.Drawing.Size(697, 400)

    End Sub

    'A call to LoadComponent() must be made if the UITypeEditor makes

    'the call to EditValue() on the component

    Protected Overrides Sub LoadComponent()
        'Add code to initialize the property page

        m_StateSelector = CType(Me.Component, OPCButtonIOn)

        ' Each control loaded here is written back in SaveComponent. Keep both lists in step.
        tbOPCServer.Text = m_StateSelector.OPCServer
        cmbOPCTag.Text = m_StateSelector.OutAddress
        txtCaption.Text = m_StateSelector.Caption
        txtOutValuePressed.Text = m_StateSelector.OutValuePressed
        txtOutValueReleased.Text = m_StateSelector.OutValueReleased
        txtToggleONCaption.Text = m_StateSelector.ioONCaption
        txtToggleOFFCaption.Text = m_StateSelector.ioOFFCaption
        chkToggleButEnable.Checked = m_StateSelector.ToggleButEnable
        txtIOScanRate.Text = CStr(m_StateSelector.IOScanRateMilliSec)

        PictureBox1.Image = m_StateSelector.ImageONstate
        PictureBox2.Image = m_StateSelector.ImageOFFstate
        chkToggleImageEnable.Checked = m_StateSelector.ImageStatesEnable
    End Sub

    'This method is called when the Component Editor's Apply or OK buttons

    'are clicked.

    Protected Overrides Sub SaveComponent()

        'Add code to update the component

        m_StateSelector.OPCServer = tbOPCServer.Text
        m_StateSelector.OutAddress = cmbOPCTag.Text
        m_StateSelector.Caption = txtCaption.Text
        m_StateSelector.OutValuePressed = txtOutValuePressed.Text
        m_StateSelector.OutValueReleased = txtOutValueReleased.Text
        m_StateSelector.ioONCaption = txtToggleONCaption.Text
        m_StateSelector.ioOFFCaption = txtToggleOFFCaption.Text
        m_StateSelector.ToggleButEnable = chkToggleButEnable.Checked
        ' Empty or non-numeric text keeps the scan rate as it was.
        If IsNumeric(txtIOScanRate.Text) Then m_StateSelector.IOScanRateMilliSec = CInt(txtIOScanRate.Text)

        m_StateSelector.ImageONstate = PictureBox1.Image
        m_StateSelector.ImageOFFstate = PictureBox2.Image
        m_StateSelector.ImageStatesEnable = chkToggleImageEnable.Checked

    End Sub
    Dim dlgSelectColor As New ColorDialog
    Dim dlgSelectServer As ConnectDlg
    Dim dlgSelectItem3 As AddItem3
    Dim dlgppBasics2 As Form

    Private Sub picBorderColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBorderColor.Click
        If (dlgSelectColor.ShowDialog() = DialogResult.OK) Then
            picBorderColor.BackColor = dlgSelectColor.Color
            SetDirty()
        End If
    End Sub

    Private Sub picSelectedColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picSelectedColor.Click
        If (dlgSelectColor.ShowDialog() = DialogResult.OK) Then
            picSelectedColor.BackColor = dlgSelectColor.Color
            SetDirty()
        End If
    End Sub

    Private Sub picDeselectedColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picDeselectedColor.Click
        If (dlgSelectColor.ShowDialog() = DialogResult.OK) Then
            picDeselectedColor.BackColor = dlgSelectColor.Color
            SetDirty()
        End If
    End Sub


    Private Sub BrowseServers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseServers.Click
        ' Only a server that the dialog connected to with OK replaces the one in the box.
        If dlgSelectServer.ShowDialog() = DialogResult.OK Then
            tbOPCServer.Text = dlgSelectServer.fServerName
            SetDirty()
        End If
    End Sub

    Private Sub cmbOPCTag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOPCTag.Click
    End Sub
    ''' <summary>
    ''' The page is marked dirty on the first drop-down even if no tag is then picked.
    ''' </summary>
    Private Sub cmbOPCTag_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOPCTag.DropDown
        If flgFilledFromBrowser = False Then
            FillTagsFromServerBrowser()
            SetDirty()
        End If
    End Sub
    Dim Server As OPCServer
    Dim AnOPCServerBrowser As OPCBrowser

    Private Sub FillTagsFromServerBrowser()
        Dim lCount As Long
        Server = New OPCAutomation.OPCServerClass()
        ' This connects to the server in tbOPCServer, so a newly chosen server is browsed before
        ' Apply or OK. A server that cannot be reached is reported.
        Try
            Server.Connect(tbOPCServer.Text, "")
        Catch ex As System.Runtime.InteropServices.COMException
            MsgBox(Server.GetErrorString(ex.ErrorCode), MsgBoxStyle.OkOnly, "OPC Server")
            Exit Sub
        End Try
        Try
            AnOPCServerBrowser = Nothing
            AnOPCServerBrowser = Server.CreateBrowser()
            AnOPCServerBrowser.MoveToRoot()
            ' Browser increments TagCountPub before storing, so names sit at indexes 1 to TagCountPub
            ' of a list built afresh.
            TagCountPub = 0
            cmbOPCTag.Items.Clear()
            Browser("root")
        Finally
            Server.Disconnect()
        End Try
        For lCount = 1 To TagCountPub
            cmbOPCTag.Items.Add(TagNamesArrPub2(CInt(lCount)))
        Next lCount
        ' Later drop-downs skip the browse until the server in tbOPCServer changes.
        flgFilledFromBrowser = True
    End Sub

    ''' <summary>
    ''' Walks the server tree depth first. Each branch gives its leaf names, then the walk descends
    ''' if the branch has sub-branches. A name is prefixed with the full path of its parent: root
    ''' branch Line1 with leaf Start gives "Line1.Start", and its branch Motor with leaf Run gives
    ''' "Line1.Motor.Run". Leaves at the root are listed by their own name.
    ''' </summary>
    Private Sub Browser(ByRef bNodeName As String)
        Dim branch As String
        Dim lCount As Integer
        Dim lCount2 As Integer
        Dim leaf() As String
        Dim leafName As String
        Dim lType As Long
        Dim Filter As String
        Dim fullname As String
        lType = AnOPCServerBrowser.Organization
        Filter = AnOPCServerBrowser.Filter
        ReDim leaf(2)
        If bNodeName = "root" Then
            AnOPCServerBrowser.ShowLeafs()
            For lCount = 1 To AnOPCServerBrowser.Count
                TagCountPub = TagCountPub + 1
                If TagCountPub > UBound(TagNamesArrPub2) Then ReDim Preserve TagNamesArrPub2(2 * TagCountPub)
                TagNamesArrPub2(TagCountPub) = AnOPCServerBrowser.Item(lCount)
            Next lCount
        End If
        AnOPCServerBrowser.ShowBranches()
        Dim lCount1 As Integer
        lCount1 = AnOPCServerBrowser.Count
        For lCount = 1 To lCount1
            ' ShowLeafs and the recursive call replace the browser's list, so the branch list is
            ' reloaded before Item(lCount) is read.
            AnOPCServerBrowser.ShowBranches()
            leafName = AnOPCServerBrowser.Item(lCount)
            branch = AnOPCServerBrowser.Item(lCount)
            ' Every MoveDown is paired with the MoveUp at the end of this loop, so the next
            ' sibling is read from the parent level.
            AnOPCServerBrowser.MoveDown(AnOPCServerBrowser.Item(lCount))
            AnOPCServerBrowser.ShowLeafs()
            Dim lCount3 As Integer
            lCount3 = AnOPCServerBrowser.Count
            For lCount2 = 1 To lCount3
                leafName = AnOPCServerBrowser.Item(lCount2)
                fullname = ""

                ' Leaves under these two branches are not collected, but their sub-branches are
                ' still walked below.
                If branch <> "_System" And branch <> "_Hints" Then
                    If bNodeName <> "root" Then
                        fullname = bNodeName & "." & branch & "." & leafName
                    Else
                        fullname = branch & "." & leafName
                    End If
                    TagCountPub = TagCountPub + 1
                    If TagCountPub > UBound(TagNamesArrPub2) Then ReDim Preserve TagNamesArrPub2(2 * TagCountPub)
                    TagNamesArrPub2(TagCountPub) = fullname
                End If
            Next lCount2
            AnOPCServerBrowser.ShowBranches()
            Dim lCount5 As Integer
            lCount5 = AnOPCServerBrowser.Count
            ' Recursion happens only when the current branch has sub-branches.
            If lCount5 > 0 Then
                Browser(If(bNodeName <> "root", bNodeName & "." & branch, branch))
            Else
            End If
            AnOPCServerBrowser.MoveUp()
        Next lCount
    End Sub

    Private Sub SelectItems1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectItems1.Click
        dlgSelectItem3.ItemID.Text = cmbOPCTag.Text
        dlgSelectItem3.lclOPCserver = tbOPCServer.Text
        If dlgSelectItem3.ShowDialog = Windows.Forms.DialogResult.OK Then
            cmbOPCTag.Text = dlgSelectItem3.ItemID.Text
            SetDirty()
        Else
            ' On cancel, the combo goes back to the stored address, and text typed since the last
            ' apply is lost.
            cmbOPCTag.Text = m_StateSelector.OutAddress
        End If
    End Sub

    Private Sub txtCaption_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCaption.TextChanged
        SetDirty()
    End Sub

    Private Sub tbOPCTag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOPCTag.TextChanged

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

    Private Sub chkToggleButEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkToggleButEnable.CheckedChanged
        SetDirty()
    End Sub

    Private Sub txtIOScanRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIOScanRate.TextChanged
        SetDirty()
    End Sub

    Private Sub cmbOPCTag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOPCTag.SelectedIndexChanged
        SetDirty()
    End Sub

    Private Sub tbOPCServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOPCServer.TextChanged
        flgFilledFromBrowser = False
        SetDirty()
    End Sub

    Private Sub cmbOPCTag_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOPCTag.Enter
        SetDirty()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

        OpenFileDialog1 = New OpenFileDialog
        OpenFileDialog1.Filter = "Image Files (JPEG,GIF,BMP,PNG,ICO)|*.jpg;*.jpeg;*.gif;*.bmp;*.png;*ico"
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.Title = "Select a Image File"

        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            Dim fullname As String
            fullname = OpenFileDialog1.FileName  'Return full path with file name

            ' A copy of the file's image, so the file is not held open.
            Dim m_Image As System.Drawing.Bitmap
            Using Source As New System.Drawing.Bitmap(fullname)
                m_Image = New System.Drawing.Bitmap(Source)
            End Using
            PictureBox1.Image = m_Image
            SetDirty()
        End If
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        OpenFileDialog1 = New OpenFileDialog
        OpenFileDialog1.Filter = "Image Files (JPEG,GIF,BMP,PNG,ICO)|*.jpg;*.jpeg;*.gif;*.bmp;*.png;*ico"
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.Title = "Select a Image File"

        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            Dim fullname As String
            fullname = OpenFileDialog1.FileName  'Return full path with file name

            ' A copy of the file's image, so the file is not held open.
            Dim m_Image2 As System.Drawing.Bitmap
            Using Source As New System.Drawing.Bitmap(fullname)
                m_Image2 = New System.Drawing.Bitmap(Source)
            End Using
            PictureBox2.Image = m_Image2
            SetDirty()
        End If
    End Sub

    Private Sub chkToggleImageEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkToggleImageEnable.CheckedChanged
        SetDirty()
    End Sub
End Class
