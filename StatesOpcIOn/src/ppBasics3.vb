' Settings dialog for an OPCStatesIOn. Load copies its four state definitions and its OPC settings
' into a grid and controls. Button3 writes them all back and closes with OK, while Button2 closes
' with Cancel and writes nothing. m_StateSelector must be assigned before the form loads, because
' Load reads it directly. Tag names for both tag combos come from one walk of the OPC server's
' address space, which collects them in the shared TagCountPub and TagNamesArrPub2 and copies them
' into both lists. Clicking a grid cell opens a color, font or image picker for that state's row.
Imports OPCAutomation

Friend Class ppBasics3
    Inherits System.Windows.Forms.Form
    Friend f As New cStates1

#Region "Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub

#End Region

    ''' <summary>
    ''' Both dialogs are created once in Load and reused on each click, so they keep their last
    ''' contents between openings.
    ''' </summary>
    Private dlgSelectServer As ConnectDlg
    Private dlgSelectItem3 As AddItem3
    ''' <summary>
    ''' Set by FillTagsFromServerBrowser and moved up and down the server's tree by Browser. It is
    ''' only usable while Server is connected.
    ''' </summary>
    Dim AnOPCServerBrowser As OPCBrowser
    Dim Server As OPCServer
    ''' <summary>
    ''' True only after a complete tag fill. A failed connect or a failed walk leaves it False, so
    ''' the next drop-down of either tag combo tries again.
    ''' </summary>
    Dim flgFilledFromBrowser As Boolean
    ''' <summary>
    ''' The caller must set this before the form is shown. Load reads from it and Button3 writes
    ''' into it, so edits reach the caller's object only through the OK path.
    ''' </summary>
    Public m_StateSelector As OPCStatesIOn
    Private Sub ppBasics3_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub ppBasics3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Selection is limited to one cell at a time. The pickers in dgvStates_CellClick clear
        ' that cell's highlight after a choice so its chosen color shows.
        With dgvStates
            .Name = "States Settings"
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False

            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
        End With
        'Add 4 states
        Dim Cntr As Int16 = 0
        ' The test runs after the body, so Cntr takes 0, 1, 2 and 3 and the grid gets exactly four
        ' rows. Str puts a leading space before a positive number, so row 0 is labelled "State  1"
        ' with two spaces. The font column's text is a sample that the cell draws in that row's
        ' font.
        Do
            dgvStates.Rows.Add()
            dgvStates.Rows.Item(Cntr).Cells("statedg").Value = "State " & Str(Cntr + 1)
            dgvStates.Rows.Item(Cntr).Cells("fontdg").Value = "Statefont " & Str(Cntr + 1)
            Cntr = Cntr + 1
        Loop Until Cntr > 3
        'Set state from internal format
        dgvStates.Rows.Item(0).Cells("TriggerVal").Value = Me.m_StateSelector._States1.trigger1
        dgvStates.Rows.Item(0).Cells("Textdg").Value = Me.m_StateSelector._States1.text1
        dgvStates.Rows.Item(0).Cells("TextColordg").Style.BackColor = Me.m_StateSelector._States1.TextColor1
        dgvStates.Rows.Item(0).Cells("BackColordg").Style.BackColor = Me.m_StateSelector._States1.BackColor1
        dgvStates.Rows.Item(0).Cells("Fontdg").Style.Font = Me.m_StateSelector._States1.Font1
        dgvStates.Rows.Item(0).Cells("Imagedg").Value = Me.m_StateSelector._States1.Image1

        dgvStates.Rows.Item(1).Cells("TriggerVal").Value = Me.m_StateSelector._States1.trigger2
        dgvStates.Rows.Item(1).Cells("Textdg").Value = Me.m_StateSelector._States1.text2
        dgvStates.Rows.Item(1).Cells("TextColordg").Style.BackColor = Me.m_StateSelector._States1.TextColor2
        dgvStates.Rows.Item(1).Cells("BackColordg").Style.BackColor = Me.m_StateSelector._States1.BackColor2
        dgvStates.Rows.Item(1).Cells("Fontdg").Style.Font = Me.m_StateSelector._States1.Font2
        dgvStates.Rows.Item(1).Cells("Imagedg").Value = Me.m_StateSelector._States1.Image2

        dgvStates.Rows.Item(2).Cells("TriggerVal").Value = Me.m_StateSelector._States1.trigger3
        dgvStates.Rows.Item(2).Cells("Textdg").Value = Me.m_StateSelector._States1.text3
        dgvStates.Rows.Item(2).Cells("TextColordg").Style.BackColor = Me.m_StateSelector._States1.TextColor3
        dgvStates.Rows.Item(2).Cells("BackColordg").Style.BackColor = Me.m_StateSelector._States1.BackColor3
        dgvStates.Rows.Item(2).Cells("Fontdg").Style.Font = Me.m_StateSelector._States1.Font3
        dgvStates.Rows.Item(2).Cells("Imagedg").Value = Me.m_StateSelector._States1.Image3

        dgvStates.Rows.Item(3).Cells("TriggerVal").Value = Me.m_StateSelector._States1.trigger4
        dgvStates.Rows.Item(3).Cells("Textdg").Value = Me.m_StateSelector._States1.text4
        dgvStates.Rows.Item(3).Cells("TextColordg").Style.BackColor = Me.m_StateSelector._States1.TextColor4
        dgvStates.Rows.Item(3).Cells("BackColordg").Style.BackColor = Me.m_StateSelector._States1.BackColor4
        dgvStates.Rows.Item(3).Cells("Fontdg").Style.Font = Me.m_StateSelector._States1.Font4
        dgvStates.Rows.Item(3).Cells("Imagedg").Value = Me.m_StateSelector._States1.Image4

        dlgSelectServer = New ConnectDlg
        dlgSelectItem3 = New AddItem3

        tbOPCServer.Text = Me.m_StateSelector.OPCServer
        cmbOPCTag.Text = Me.m_StateSelector.OPCTagButtonOut
        cmbOPCTag2.Text = Me.m_StateSelector.OPCTagStatesIn
        txtOutValuePressed.Text = Me.m_StateSelector.OutValuePressed
        txtOutValueReleased.Text = Me.m_StateSelector.OutValueReleased
        chkToggleButEnable.Checked = Me.m_StateSelector.ToggleButEnable
        chkDisplayReurnedValue.Checked = Me.m_StateSelector.DisplayReturnedValue
        chkImageStatesEnable.Checked = Me.m_StateSelector.ImageStatesEnable
        txtIOScanRate.Text = Me.m_StateSelector.IOScanRateMilliSec
        cmbStateTriggerType.Text = Me.m_StateSelector.StateTriggerType

        ' Stored trigger types start at 1 and combo indexes start at 0: type 1 selects the first
        ' item, and Button3 adds 1 back when saving.
        cmbStateTriggerType.SelectedIndex = Me.m_StateSelector.StateTriggerType - 1
    End Sub
    Private Sub SaveProps()

    End Sub

    Private Sub BrowseServers_Click(sender As System.Object, e As System.EventArgs) Handles BrowseServers.Click
        ' Only a server that the dialog connected to with OK replaces the one in the text box.
        If dlgSelectServer.ShowDialog() = Windows.Forms.DialogResult.OK Then
            tbOPCServer.Text = dlgSelectServer.fServerName
        End If
    End Sub

    Private Sub cmbOPCTag_DropDown(sender As Object, e As EventArgs) Handles cmbOPCTag.DropDown
        ' The browse runs once per server named in the text box and fills both tag lists at the
        ' same time.
        If flgFilledFromBrowser = False Then
            FillTagsFromServerBrowser()
        End If
    End Sub
    ''' <summary>
    ''' Connects to the server named in the text box, then collects tag names depth-first through
    ''' Browser. A server that cannot be reached is reported.
    ''' </summary>
    Private Sub FillTagsFromServerBrowser()
        ' Each fill uses a new server object. On a failed connect, GetErrorString turns the COM
        ' error code into a message, and Exit Sub leaves the combos and flgFilledFromBrowser
        ' unchanged.
        Server = New OPCServer
        Try
            Server.Connect(tbOPCServer.Text, "")
        Catch ex As System.Runtime.InteropServices.COMException
            MsgBox(Server.GetErrorString(ex.ErrorCode), MsgBoxStyle.OkOnly, "OPC Server")
            Exit Sub
        End Try
        ' Finally disconnects even if the walk throws. Such an exception then leaves this method
        ' before the combos are cleared, so flgFilledFromBrowser also stays False.
        Try
            '*********Get the server browser object********************
            AnOPCServerBrowser = Nothing
            AnOPCServerBrowser = Server.CreateBrowser
            AnOPCServerBrowser.MoveToRoot()
            ' Counting restarts at zero, so a second fill overwrites the shared array from slot 1
            ' instead of appending to the previous server's names.
            TagCountPub = 0
            Browser("root")
        Finally
            Server.Disconnect()
        End Try
        ' Add all tags to the combo, in place of any listed before.
        cmbOPCTag.Items.Clear()
        cmbOPCTag2.Items.Clear()
        Dim CntrPub As Long
        ' Slot 0 is never written, so the copy runs from 1 to TagCountPub. If no tags were found,
        ' the loop does not run and both combos stay empty.
        For CntrPub = 1 To TagCountPub
            cmbOPCTag.Items.Add(TagNamesArrPub2(CntrPub))
            cmbOPCTag2.Items.Add(TagNamesArrPub2(CntrPub))
        Next
        flgFilledFromBrowser = True
    End Sub
    ''' <summary>
    ''' Recursive walk of the server's address space. A tag is named parent.branch.leaf, or
    ''' branch.leaf at the root, where parent is the full path. For example, leaf "Speed" under
    ''' branch "Motor" under "Line1" gives "Line1.Motor.Speed". A leaf at the root keeps its name.
    ''' </summary>
    Private Sub Browser(ByRef bNodeName As String)
        Dim vItemIDs() As String
        Dim i As Integer
        Dim CurrentPos As Integer
        Dim tempstr As String
        Dim tempName As String
        Dim count As Integer
        Dim tmpTagName As String
        Dim lOrganization As Long
        Dim lFilter As String
        lOrganization = AnOPCServerBrowser.Organization
        lFilter = AnOPCServerBrowser.Filter
        ReDim vItemIDs(0 To 2)
        ' Leaves at the current position are listed here only when the node name is "root", which
        ' the first call passes. Deeper leaves are listed in the branch loop below.
        If bNodeName = "root" Then
            AnOPCServerBrowser.ShowLeafs()
            For i = 1 To AnOPCServerBrowser.Count
                TagCountPub = TagCountPub + 1
                ' The array grows before a write past its end. With an upper bound of 10, the 11th
                ' tag resizes it to 0..22 and keeps the existing names. Doubling keeps the number
                ' of resizes small.
                If TagCountPub > UBound(TagNamesArrPub2) Then ReDim Preserve TagNamesArrPub2(2 * TagCountPub)
                TagNamesArrPub2(TagCountPub) = AnOPCServerBrowser.Item(i)
            Next
        End If
        AnOPCServerBrowser.ShowBranches()
        ' The branch count is taken once, before the loop. ShowLeafs and the recursive call below
        ' replace the browser's current list, which would change Count partway through the loop.
        Dim c As Integer = AnOPCServerBrowser.Count
        '*********Loop through each branch*************************************
        For i = 1 To c
            ' ShowBranches runs again on each pass because the previous pass left a leaf list, or
            ' a deeper level's list, current. Item(i) reads from whichever list was shown last.
            AnOPCServerBrowser.ShowBranches()
            tempstr = AnOPCServerBrowser.Item(i)
            tempName = AnOPCServerBrowser.Item(i)
            ' MoveDown pairs with the MoveUp at the end of the pass, so every pass returns to this
            ' level before it reads the next branch.
            AnOPCServerBrowser.MoveDown(AnOPCServerBrowser.Item(i))
            '***List items in each branch***************
            AnOPCServerBrowser.ShowLeafs()
            count = AnOPCServerBrowser.Count
            ' Each leaf of the branch just entered becomes one tag. Its name is built from
            ' tempName, the branch, and tempstr, the leaf.
            For CurrentPos = 1 To count
                tempstr = AnOPCServerBrowser.Item(CurrentPos)
                tmpTagName = ""
                '************Add tag to combo*******************************************************
                If tempName <> "_System" And tempName <> "_Hints" Then
                    If bNodeName <> "root" Then
                        tmpTagName = bNodeName & "." & tempName & "." & tempstr
                    Else
                        tmpTagName = tempName & "." & tempstr
                    End If
                    TagCountPub = TagCountPub + 1
                    If TagCountPub > UBound(TagNamesArrPub2) Then ReDim Preserve TagNamesArrPub2(2 * TagCountPub)
                    TagNamesArrPub2(TagCountPub) = tmpTagName
                End If
            Next
            AnOPCServerBrowser.ShowBranches()
            count = AnOPCServerBrowser.Count
            ' Recursion happens only when the entered branch has sub-branches. The dotted path
            ' passed down, for example "Line1" then "Line1.Motor", becomes the prefix for the next
            ' level's leaf names.
            If count > 0 Then
                Call Browser(If(bNodeName <> "root", bNodeName & "." & tempName, tempName))
            Else
            End If
            AnOPCServerBrowser.MoveUp()
        Next

    End Sub


    ''' <summary>
    ''' Pre-fills the picker with the current tag. On Cancel, the saved tag is restored and any
    ''' typed text is dropped. The server passed is the text box's, saved or not.
    ''' </summary>
    Private Sub SelectItems1_Click(sender As Object, e As EventArgs) Handles SelectItems1.Click
        dlgSelectItem3.ItemID.Text = cmbOPCTag.Text
        dlgSelectItem3.lclOPCserver = tbOPCServer.Text
        If dlgSelectItem3.ShowDialog() = Windows.Forms.DialogResult.OK Then
            cmbOPCTag.Text = dlgSelectItem3.ItemID.Text
        Else
            cmbOPCTag.Text = Me.m_StateSelector.OPCTagButtonOut
        End If
    End Sub
    Friend Sub getIngredientsFromDataset(dsIngredients As System.Data.DataSet)
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        'Close the form without having saved the settings.

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Works like SelectItems1_Click, but for the second tag combo. Cancel restores the saved
    ''' OPCTagStatesIn.
    ''' </summary>
    Private Sub SelectItems2_Click(sender As Object, e As EventArgs) Handles SelectItems2.Click
        dlgSelectItem3.ItemID.Text = cmbOPCTag2.Text
        dlgSelectItem3.lclOPCserver = tbOPCServer.Text
        If dlgSelectItem3.ShowDialog() = Windows.Forms.DialogResult.OK Then
            cmbOPCTag2.Text = dlgSelectItem3.ItemID.Text
        Else
            cmbOPCTag2.Text = Me.m_StateSelector.OPCTagStatesIn
        End If
    End Sub
    ''' <summary>
    ''' A header click gives a row index of -1. Rows(-1) then throws in the cases below, and the
    ''' empty Catch ignores it, as it does an image file that fails to load.
    ''' </summary>
    Private Sub dgvStates_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvStates.CellClick
        Dim rowCntr As Integer = e.RowIndex
        Dim colCntr As Integer = e.ColumnIndex
        Dim ImagePath As String
        Try
            ' Cases are chosen by column index, but each one writes to its cell by column name.
            ' These numbers must therefore match the grid's column order.
            Select Case colCntr
                Case 3
                    ' The dialog is preset with the cell's own color and its result is not
                    ' checked. On Cancel the preset comes back, so the cell keeps its color.
                    ColorDialog1.Color = dgvStates.Rows(rowCntr).Cells.Item("BackColordg").Style.BackColor
                    ColorDialog1.ShowDialog()
                    dgvStates.Rows(rowCntr).Cells.Item("BackColordg").Style.BackColor = ColorDialog1.Color
                    dgvStates.Rows(rowCntr).Cells.Item("BackColordg").Selected = False
                Case 4
                    ColorDialog1.Color = dgvStates.Rows(rowCntr).Cells.Item("TextColordg").Style.BackColor
                    ColorDialog1.ShowDialog()
                    dgvStates.Rows(rowCntr).Cells.Item("TextColordg").Style.BackColor = ColorDialog1.Color
                    dgvStates.Rows(rowCntr).Cells.Item("TextColordg").Selected = False
                Case 5
                    ' The font dialog starts from the row's current font. As with the colors, the
                    ' dialog's font is written back whatever button closes it.
                    FontDialog1.Font = dgvStates.Rows(rowCntr).Cells.Item("fontdg").Style.Font
                    FontDialog1.ShowDialog()
                    dgvStates.Rows(rowCntr).Cells.Item("fontdg").Style.Font = FontDialog1.Font
                    dgvStates.Rows(rowCntr).Cells.Item("fontdg").Selected = False
                Case 6
                    OpenFileDialog1.InitialDirectory = "c:\"
                    OpenFileDialog1.Filter = "Image Files (JPEG,GIF,BMP,PNG,ICO)|*.jpg;*.jpeg;*.gif;*.bmp;*.png;*ico"
                    OpenFileDialog1.Multiselect = False
                    OpenFileDialog1.RestoreDirectory = True
                    OpenFileDialog1.Title = "Select a Image File"
                    ' Only OK replaces the image. Cancel leaves the cell's current value in place.
                    If (OpenFileDialog1.ShowDialog() = DialogResult.OK) Then
                        ImagePath = OpenFileDialog1.FileName
                        ' If the file cannot be loaded as an image, the exception lands in the
                        ' Catch and the cell keeps its old image. The cell takes a copy, so the
                        ' file is not held open.
                        Using Source As New Bitmap(ImagePath)
                            dgvStates.Rows(rowCntr).Cells.Item("imagedg").Value = New Bitmap(Source)
                        End Using
                    End If
            End Select
        Catch ex As Exception

        End Try

    End Sub
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        'Save the settings and close form


        m_StateSelector._States1.trigger1 = dgvStates.Rows.Item(0).Cells("TriggerVal").Value
        m_StateSelector._States1.text1 = dgvStates.Rows.Item(0).Cells("Textdg").Value
        m_StateSelector._States1.TextColor1 = dgvStates.Rows.Item(0).Cells("TextColordg").Style.BackColor
        m_StateSelector._States1.BackColor1 = dgvStates.Rows.Item(0).Cells("BackColordg").Style.BackColor
        m_StateSelector._States1.Font1 = dgvStates.Rows.Item(0).Cells("Fontdg").Style.Font
        m_StateSelector._States1.Image1 = dgvStates.Rows.Item(0).Cells("Imagedg").Value

        m_StateSelector._States1.trigger2 = dgvStates.Rows.Item(1).Cells("TriggerVal").Value
        m_StateSelector._States1.text2 = dgvStates.Rows.Item(1).Cells("Textdg").Value
        m_StateSelector._States1.TextColor2 = dgvStates.Rows.Item(1).Cells("TextColordg").Style.BackColor
        m_StateSelector._States1.BackColor2 = dgvStates.Rows.Item(1).Cells("BackColordg").Style.BackColor
        m_StateSelector._States1.Font2 = dgvStates.Rows.Item(1).Cells("Fontdg").Style.Font
        m_StateSelector._States1.Image2 = dgvStates.Rows.Item(1).Cells("Imagedg").Value

        m_StateSelector._States1.trigger3 = dgvStates.Rows.Item(2).Cells("TriggerVal").Value
        m_StateSelector._States1.text3 = dgvStates.Rows.Item(2).Cells("Textdg").Value
        m_StateSelector._States1.TextColor3 = dgvStates.Rows.Item(2).Cells("TextColordg").Style.BackColor
        m_StateSelector._States1.BackColor3 = dgvStates.Rows.Item(2).Cells("BackColordg").Style.BackColor
        m_StateSelector._States1.Font3 = dgvStates.Rows.Item(2).Cells("Fontdg").Style.Font
        m_StateSelector._States1.Image3 = dgvStates.Rows.Item(2).Cells("Imagedg").Value

        m_StateSelector._States1.trigger4 = dgvStates.Rows.Item(3).Cells("TriggerVal").Value
        m_StateSelector._States1.text4 = dgvStates.Rows.Item(3).Cells("Textdg").Value
        m_StateSelector._States1.TextColor4 = dgvStates.Rows.Item(3).Cells("TextColordg").Style.BackColor
        m_StateSelector._States1.BackColor4 = dgvStates.Rows.Item(3).Cells("BackColordg").Style.BackColor
        m_StateSelector._States1.Font4 = dgvStates.Rows.Item(3).Cells("Fontdg").Style.Font
        m_StateSelector._States1.Image4 = dgvStates.Rows.Item(3).Cells("Imagedg").Value

        ' The server and tag texts are saved as typed, whether or not they were checked against
        ' the server or picked from a list.
        Me.m_StateSelector.OPCServer = tbOPCServer.Text
        Me.m_StateSelector.OPCTagButtonOut = cmbOPCTag.Text
        Me.m_StateSelector.OPCTagStatesIn = cmbOPCTag2.Text
        Me.m_StateSelector.OutValuePressed = txtOutValuePressed.Text
        Me.m_StateSelector.OutValueReleased = txtOutValueReleased.Text
        Me.m_StateSelector.ToggleButEnable = chkToggleButEnable.Checked
        Me.m_StateSelector.DisplayReturnedValue = chkDisplayReurnedValue.Checked
        Me.m_StateSelector.ImageStatesEnable = chkImageStatesEnable.Checked
        Me.m_StateSelector.IOScanRateMilliSec = txtIOScanRate.Text
        ' SelectedIndex is -1 when nothing is selected, which stores 0. Otherwise item index 0
        ' stores 1, the inverse of Load's minus 1.
        Me.m_StateSelector.StateTriggerType = cmbStateTriggerType.SelectedIndex + 1
        ' Called only after every setting is written, so anything it triggers sees the complete
        ' new set.
        m_StateSelector.Invalidate()
        ' The caller of ShowDialog gets OK here and Cancel from Button2, and only on OK has
        ' m_StateSelector been updated.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmbOPCTag_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbOPCTag.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Shares the flag and the fill with cmbOPCTag_DropDown, so whichever combo is opened first
    ''' fills both.
    ''' </summary>
    Private Sub cmbOPCTag2_DropDown(sender As Object, e As EventArgs) Handles cmbOPCTag2.DropDown
        If flgFilledFromBrowser = False Then
            FillTagsFromServerBrowser()
        End If
    End Sub

    Private Sub cmbStateTriggerType_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtOutValuePressed_TextChanged(sender As Object, e As EventArgs) Handles txtOutValuePressed.TextChanged

    End Sub

    Private Sub txtOutValueReleased_TextChanged(sender As Object, e As EventArgs) Handles txtOutValueReleased.TextChanged

    End Sub

    Private Sub txtIOScanRate_TextChanged(sender As Object, e As EventArgs) Handles txtIOScanRate.TextChanged

    End Sub

    Private Sub cmbStateTriggerType_DropDown(sender As Object, e As EventArgs) Handles cmbStateTriggerType.DropDown

    End Sub

    Private Sub cmbStateTriggerType_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles cmbStateTriggerType.SelectedIndexChanged

    End Sub

    Private Sub chkDisplayReurnedValue_CheckedChanged(sender As Object, e As EventArgs) Handles chkDisplayReurnedValue.CheckedChanged

    End Sub

    Private Sub chkToggleButEnable_CheckedChanged(sender As Object, e As EventArgs) Handles chkToggleButEnable.CheckedChanged

    End Sub

    Private Sub chkImageStatesEnable_CheckedChanged(sender As Object, e As EventArgs) Handles chkImageStatesEnable.CheckedChanged

    End Sub

    ''' <summary>
    ''' Any edit to the server text, even a single keystroke, clears the flag.
    ''' </summary>
    Private Sub tbOPCServer_TextChanged(sender As Object, e As EventArgs) Handles tbOPCServer.TextChanged
        ' A new server has its own tags listed at the next drop-down.
        flgFilledFromBrowser = False
    End Sub

    Private Sub dgvStates_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvStates.CellContentClick

    End Sub
End Class
