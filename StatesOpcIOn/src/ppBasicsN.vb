Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design

''' <summary>
''' Editor page for an OPCStatesIOn control. LoadComponent copies the control's settings into the
''' page, and SaveComponent copies them back when the page is applied.
''' </summary>
Friend Class ppBasicsN

	'declare vars for holding the states
	'cStates is a class that contains the properties
	' of the "states of the control"
	Friend f As New cStates1
	Private dlgSelectServer As ConnectDlg
	Private dlgSelectItem3 As AddItem3
	Private AnOPCServerBrowser As OPCAutomation.OPCBrowser
	Private Server As OPCAutomation.OPCServer
	Private flgFilledFromBrowser As Boolean

	Private lblBorderColor As Label
	Private lblSelectedColor As Label
	Private lblDeselectedColor As Label
	Private lblLineStyle As Label
	Private dlgSelectColor As ColorDialog
	Private dlgSelectItem4 As ppBasics3
	Friend m_StateSelector As OPCStatesIOn
	Private dlgppBasics2 As Form

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Protected Overrides Sub LoadComponent()
		' Component is the control being edited. Every field below is read from it and written
		' back to it.
		m_StateSelector = Component
		Dim cnt As Short
		'load the data grid
		With dgvStates

			.Name = "States Settings"
			.AutoSizeRowsMode = Windows.Forms.DataGridViewAutoSizeRowsMode.None
			.ColumnHeadersBorderStyle = Windows.Forms.DataGridViewHeaderBorderStyle.Single
			.CellBorderStyle = Windows.Forms.DataGridViewCellBorderStyle.Single
			.GridColor = Color.Black
			.RowHeadersVisible = False
			.SelectionMode = Windows.Forms.DataGridViewSelectionMode.CellSelect
			.MultiSelect = False
		End With
		'now load the states
		For cnt = 0 To 3
			' Grid row n holds the state properties with suffix n+1, so row 0 maps to trigger1
			' through Image1.
			dgvStates.Rows.Add()
			' Str puts a leading space before a positive number, so row 0 reads "State  1" with
			' two spaces.
			dgvStates.Rows(cnt).Cells("statedg").Value = "State " & Str(cnt + 1)
			dgvStates.Rows(cnt).Cells("fontdg").Value = "Statefont " & Str(cnt + 1)
		Next
		'now set the values for the first row
        dgvStates.Rows(0).Cells("TriggerVal").Value = m_StateSelector._States1.trigger1
        dgvStates.Rows(0).Cells("Textdg").Value = m_StateSelector._States1.text1
		' Colours and fonts are kept in the cell Style, not in Value, and SaveComponent reads them
		' back from the same place.
		dgvStates.Rows(0).Cells("TextColordg").Style.BackColor = m_StateSelector._States1.TextColor1
        dgvStates.Rows(0).Cells("BackColordg").Style.BackColor = m_StateSelector._States1.BackColor1
        dgvStates.Rows(0).Cells("Fontdg").Style.Font = m_StateSelector._States1.Font1
		dgvStates.Rows(0).Cells("Imagedg").Value = m_StateSelector._States1.Image1

		'now set the values for the second row
        dgvStates.Rows(1).Cells("TriggerVal").Value = m_StateSelector._States1.trigger2
        dgvStates.Rows(1).Cells("Textdg").Value = m_StateSelector._States1.text2
        dgvStates.Rows(1).Cells("TextColordg").Style.BackColor = m_StateSelector._States1.TextColor2
        dgvStates.Rows(1).Cells("BackColordg").Style.BackColor = m_StateSelector._States1.BackColor2
        dgvStates.Rows(1).Cells("Fontdg").Style.Font = m_StateSelector._States1.Font2
		dgvStates.Rows(1).Cells("Imagedg").Value = m_StateSelector._States1.Image2

		'now set the values for the third row
        dgvStates.Rows(2).Cells("TriggerVal").Value = m_StateSelector._States1.trigger3
        dgvStates.Rows(2).Cells("Textdg").Value = m_StateSelector._States1.text3
        dgvStates.Rows(2).Cells("TextColordg").Style.BackColor = m_StateSelector._States1.TextColor3
        dgvStates.Rows(2).Cells("BackColordg").Style.BackColor = m_StateSelector._States1.BackColor3
        dgvStates.Rows(2).Cells("Fontdg").Style.Font = m_StateSelector._States1.Font3
		dgvStates.Rows(2).Cells("Imagedg").Value = m_StateSelector._States1.Image3

		'now set the values for the fourth row
        dgvStates.Rows(3).Cells("TriggerVal").Value = m_StateSelector._States1.trigger4
        dgvStates.Rows(3).Cells("Textdg").Value = m_StateSelector._States1.text4
        dgvStates.Rows(3).Cells("TextColordg").Style.BackColor = m_StateSelector._States1.TextColor4
        dgvStates.Rows(3).Cells("BackColordg").Style.BackColor = m_StateSelector._States1.BackColor4
        dgvStates.Rows(3).Cells("Fontdg").Style.Font = m_StateSelector._States1.Font4
        dgvStates.Rows(3).Cells("Imagedg").Value = m_StateSelector._States1.Image4


		' The dialogs are created on each load and reused by the browse buttons for the life of
		' the page.
		dlgSelectServer = New ConnectDlg()
		dlgSelectItem3 = New AddItem3()

		tbOPCServer.Text = m_StateSelector.OPCServer
		cmbOPCTag.Text = m_StateSelector.OPCTagButtonOut
		cmbOPCTag2.Text = m_StateSelector.OPCTagStatesIn
		txtOutValuePressed.Text = m_StateSelector.OutValuePressed
		txtOutValueReleased.Text = m_StateSelector.OutValueReleased
		chkToggleButEnable.Checked = m_StateSelector.ToggleButEnable
		chkDisplayReurnedValue.Checked = m_StateSelector.DisplayReturnedValue
		chkImageStatesEnable.Checked = m_StateSelector.ImageStatesEnable
		txtIOScanRate.Text = m_StateSelector.IOScanRateMilliSec
		cmbStateTriggerType.Text = m_StateSelector.StateTriggerType
		' StateTriggerType is 1-based and the list is 0-based in the order BooleanType,
		' Bit_In_WordType, ValueType, RangeType, so 3 selects ValueType. A stored 0 clears the
		' selection, and a value above 4 throws. This line overrides the Text set just above.
		cmbStateTriggerType.SelectedIndex = m_StateSelector.StateTriggerType - 1


	End Sub

	''' <summary>
	''' Only this method writes to the control. An empty grid cell is passed on as Nothing.
	''' </summary>
	Protected Overrides Sub SaveComponent()
		'first get the current values from the dg

        m_StateSelector._States1.trigger1 = dgvStates.Rows(0).Cells("TriggerVal").Value
        m_StateSelector._States1.text1 = dgvStates.Rows(0).Cells("Textdg").Value
        m_StateSelector._States1.TextColor1 = dgvStates.Rows(0).Cells("TextColordg").Style.BackColor
        m_StateSelector._States1.BackColor1 = dgvStates.Rows(0).Cells("BackColordg").Style.BackColor
        m_StateSelector._States1.Font1 = dgvStates.Rows(0).Cells("Fontdg").Style.Font
        m_StateSelector._States1.Image1 = dgvStates.Rows(0).Cells("Imagedg").Value

        m_StateSelector._States1.trigger2 = dgvStates.Rows(1).Cells("TriggerVal").Value
        m_StateSelector._States1.text2 = dgvStates.Rows(1).Cells("Textdg").Value
        m_StateSelector._States1.TextColor2 = dgvStates.Rows(1).Cells("TextColordg").Style.BackColor
        m_StateSelector._States1.BackColor2 = dgvStates.Rows(1).Cells("BackColordg").Style.BackColor
        m_StateSelector._States1.Font2 = dgvStates.Rows(1).Cells("Fontdg").Style.Font
        m_StateSelector._States1.Image2 = dgvStates.Rows(1).Cells("Imagedg").Value

        m_StateSelector._States1.trigger3 = dgvStates.Rows(2).Cells("TriggerVal").Value
        m_StateSelector._States1.text3 = dgvStates.Rows(2).Cells("Textdg").Value
        m_StateSelector._States1.TextColor3 = dgvStates.Rows(2).Cells("TextColordg").Style.BackColor
        m_StateSelector._States1.BackColor3 = dgvStates.Rows(2).Cells("BackColordg").Style.BackColor
        m_StateSelector._States1.Font3 = dgvStates.Rows(2).Cells("Fontdg").Style.Font
        m_StateSelector._States1.Image3 = dgvStates.Rows(2).Cells("Imagedg").Value

        m_StateSelector._States1.trigger4 = dgvStates.Rows(3).Cells("TriggerVal").Value
        m_StateSelector._States1.text4 = dgvStates.Rows(3).Cells("Textdg").Value
        m_StateSelector._States1.TextColor4 = dgvStates.Rows(3).Cells("TextColordg").Style.BackColor
        m_StateSelector._States1.BackColor4 = dgvStates.Rows(3).Cells("BackColordg").Style.BackColor
        m_StateSelector._States1.Font4 = dgvStates.Rows(3).Cells("Fontdg").Style.Font
        m_StateSelector._States1.Image4 = dgvStates.Rows(3).Cells("Imagedg").Value

		m_StateSelector.OPCServer = tbOPCServer.Text
		m_StateSelector.OPCTagButtonOut = cmbOPCTag.Text
		m_StateSelector.OPCTagStatesIn = cmbOPCTag2.Text
		m_StateSelector.OutValuePressed = txtOutValuePressed.Text
		m_StateSelector.OutValueReleased = txtOutValueReleased.Text
		m_StateSelector.ToggleButEnable = chkToggleButEnable.Checked
		m_StateSelector.DisplayReturnedValue = chkDisplayReurnedValue.Checked
		m_StateSelector.ImageStatesEnable = chkImageStatesEnable.Checked
		m_StateSelector.IOScanRateMilliSec = txtIOScanRate.Text
		' Writes back with the same +1 shift as the load, so index 2 becomes 3. With no selection,
		' -1 is saved as 0.
		m_StateSelector.StateTriggerType = cmbStateTriggerType.SelectedIndex + 1

	End Sub


	Private Sub dgvStates_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvStates.CellClick
		Dim rw As Integer = e.RowIndex
		Dim col As Integer = e.ColumnIndex
		Try
			'now determine which column is clicked and set the correspinding value
			Select Case col
				' These case numbers are column positions from the designer's column order: 0
				' State, 1 TriggerVal, 2 Textdg, 3 BackColordg, 4 TextColordg, 5 Fontdg, 6
				' Imagedg. Reordering the columns changes which cell each case edits.
				Case 3
					'this is the backcolor
					'set the color dialog value
					ColorDialog1.Color = dgvStates.Rows(rw).Cells("BackColordg").Style.BackColor
					ColorDialog1.ShowDialog()
					dgvStates.Rows(rw).Cells("BackColordg").Style.BackColor = ColorDialog1.Color
					' Deselecting the cell lets the chosen colour show instead of the selection
					' highlight.
					dgvStates.Rows(rw).Cells("BackColordg").Selected = False

				Case 4
					ColorDialog1.Color = dgvStates.Rows(rw).Cells("TextColordg").Style.BackColor
					ColorDialog1.ShowDialog()
					dgvStates.Rows(rw).Cells("TextColordg").Style.BackColor = ColorDialog1.Color
					dgvStates.Rows(rw).Cells("TextColordg").Selected = False
				Case 5
					FontDialog1.Font = dgvStates.Rows(rw).Cells("fontdg").Style.Font
					FontDialog1.ShowDialog()
					dgvStates.Rows(rw).Cells("fontdg").Style.Font = FontDialog1.Font
					dgvStates.Rows(rw).Cells("fontdg").Selected = False
				Case 6
					OpenFileDialog1.InitialDirectory = "c:\"
					OpenFileDialog1.Filter = "Image Files (JPEG,GIF,BMP,PNG,ICO)|*.jpg;*.jpeg;*.gif;*.bmp;*.png;*ico"
					OpenFileDialog1.Multiselect = False
					OpenFileDialog1.RestoreDirectory = True
					OpenFileDialog1.Title = "Select a Image File"
					Dim dlgResult As DialogResult = OpenFileDialog1.ShowDialog()
					If dlgResult = DialogResult.OK Then
						Dim ImagePath As String = OpenFileDialog1.FileName
						' The cell takes a copy, so the file is not held open.
						Using Source As New Bitmap(ImagePath)
							dgvStates.Rows(rw).Cells("imagedg").Value = New Bitmap(Source)
						End Using
					End If

			End Select

			'if the component value has changed then set fDirty
			'so that the property page tells its client that the value has changed
			SetDirty()
		Catch
			' A header click gives row -1 and fails on Rows(rw), and so does a file Bitmap cannot
			' read. Both land here and leave the page undirtied.
			Exit Sub
		End Try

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


	Private Sub cmbOPCTag_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOPCTag.DropDown
		If flgFilledFromBrowser = False Then
			FillTagsFromServerBrowser()
		End If
		' Opening the list marks the page dirty even when no tag is picked, so apply then writes
		' every setting back.
		SetDirty()

	End Sub

	Private Sub cmbOPCTag2_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOPCTag2.DropDown
		If flgFilledFromBrowser = False Then
			FillTagsFromServerBrowser()
		End If
		SetDirty()

	End Sub

	Private Sub FillTagsFromServerBrowser()
		Dim i As Long

		Server = New OPCAutomation.OPCServer
		' Connects with the server in tbOPCServer, so a server picked on this page is browsed
		' before it is saved. A server that cannot be reached is reported.
		Try
			Server.Connect(tbOPCServer.Text, "")
		Catch ex As System.Runtime.InteropServices.COMException
			MsgBox(Server.GetErrorString(ex.ErrorCode), MsgBoxStyle.OkOnly, "OPC Server")
			Exit Sub
		End Try
		Try
			AnOPCServerBrowser = Nothing
			AnOPCServerBrowser = Server.CreateBrowser
			'fills comboboxes with tags using OPCServerBrowser
			AnOPCServerBrowser.MoveToRoot()
			TagCountPub = 0
			Browser("root")
		Finally
			Server.Disconnect()
		End Try
		' TagCountPub is incremented before each store, so the names sit at indexes 1 through
		' TagCountPub; they replace any listed before.
		cmbOPCTag.Items.Clear()
		cmbOPCTag2.Items.Clear()
		For i = 1 To TagCountPub
			cmbOPCTag.Items.Add(TagNamesArrPub2(i))
			cmbOPCTag2.Items.Add(TagNamesArrPub2(i))
		Next i
		' The tag list is filled once per server named in tbOPCServer, and both combo boxes share
		' it. Later drop-downs skip the server.
		flgFilledFromBrowser = True

	End Sub

	Private Sub Browser(ByRef bNodeName As String)
		Dim CurrentPos As String
		Dim Name As String

		Dim Counter As Integer
		Dim CounterS As Integer
		Dim Count2 As Integer
		Dim Count As Integer
		Dim SpecFilter As String
		Dim BrowsingType As Long

		'Elements can be organized in CurrentPos Folder (hierarchical view) or
		'Simply as Flat List of Items. Below we do recursively for hierarchycal type of browsing
		'keep the values included in the current position, we will need it later
		BrowsingType = AnOPCServerBrowser.Organization
		SpecFilter = AnOPCServerBrowser.Filter
		' Leaves directly at the root sit under no branch and are listed by their own name.
		If bNodeName = "root" Then
			AnOPCServerBrowser.ShowLeafs()
			For Counter = 1 To AnOPCServerBrowser.Count
				TagCountPub = TagCountPub + 1
				If TagCountPub > UBound(TagNamesArrPub2) Then ReDim Preserve TagNamesArrPub2(2 * TagCountPub)
				TagNamesArrPub2(TagCountPub) = AnOPCServerBrowser.Item(Counter)
			Next Counter
		End If
		AnOPCServerBrowser.ShowBranches()
		Count = AnOPCServerBrowser.Count
		For Counter = 1 To Count
			' Showing leaves and the recursive call both replace the browser's list, so the
			' branches are listed again before Item(Counter) is read.
			AnOPCServerBrowser.ShowBranches()
			CurrentPos = AnOPCServerBrowser.Item(Counter)
			Name = AnOPCServerBrowser.Item(Counter)
			AnOPCServerBrowser.MoveDown(AnOPCServerBrowser.Item(Counter))
			AnOPCServerBrowser.ShowLeafs()
			Count2 = AnOPCServerBrowser.Count
			'You will find here tags which contain a fullItemID and name
			For CounterS = 1 To Count2
				CurrentPos = AnOPCServerBrowser.Item(CounterS)
				Dim ItemName As String = ""
				' Leaves under the "_System" and "_Hints" branches are not added.
				If Name <> "_System" And Name <> "_Hints" Then
					' The prefix is the parent's full path passed in. For branches A, B, C and
					' leaf X this gives "A.X" under A, "A.B.X" under B and "A.B.C.X" under C.
					If bNodeName <> "root" Then
						ItemName = bNodeName & "." & Name & "." & CurrentPos
					Else
						ItemName = Name & "." & CurrentPos
					End If
					TagCountPub = TagCountPub + 1
					If TagCountPub > UBound(TagNamesArrPub2) Then ReDim Preserve TagNamesArrPub2(2 * TagCountPub)
					TagNamesArrPub2(TagCountPub) = ItemName

				End If
			Next CounterS

			'Now, continue scan for sub-layers in CurrentPos branch
			AnOPCServerBrowser.ShowBranches()
			CounterS = AnOPCServerBrowser.Count
			If CounterS > 0 Then
				' Recursion happens only when the current branch has sub-branches, so depth
				' follows the server tree.
				Browser(If(bNodeName <> "root", bNodeName & "." & Name, Name))
			Else
			End If
			' Returns to the parent so the next Item(Counter) is taken from the same branch list
			' as this one.
			AnOPCServerBrowser.MoveUp()
		Next Counter
	End Sub


	Private Sub SelectItems1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectItems1.Click
		dlgSelectItem3.ItemID.Text = cmbOPCTag.Text
		dlgSelectItem3.lclOPCserver = tbOPCServer.Text

		Dim dlgResult As DialogResult = dlgSelectItem3.ShowDialog()
		If dlgResult = System.Windows.Forms.DialogResult.OK Then
			cmbOPCTag.Text = dlgSelectItem3.ItemID.Text
			SetDirty()
		Else
			' Cancel restores the saved tag, not the text that was in the box before the dialog
			' opened.
			cmbOPCTag.Text = m_StateSelector.OPCTagButtonOut
		End If


	End Sub


	Private Sub SelectItems2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectItems2.Click
		dlgSelectItem3.ItemID.Text = cmbOPCTag2.Text
		dlgSelectItem3.lclOPCserver = tbOPCServer.Text
		Dim dlgResult As DialogResult = dlgSelectItem3.ShowDialog()
		If dlgResult = System.Windows.Forms.DialogResult.OK Then
			cmbOPCTag2.Text = dlgSelectItem3.ItemID.Text
			SetDirty()
		Else
			' Cancel restores the saved tag, not the text that was in the box before the dialog
			' opened.
			cmbOPCTag2.Text = m_StateSelector.OPCTagStatesIn
		End If
	End Sub

	Private Sub txtOutValuePressed_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutValuePressed.TextChanged
		'If the component value has changed then set fDirty
		'so that the property page tells its client that the value has changed
		SetDirty()

	End Sub

	Private Sub txtOutValueReleased_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutValueReleased.TextChanged
		'If the component value has changed then set fDirty
		'so that the property page tells its client that the value has changed
		SetDirty()

	End Sub

	Private Sub txtIOScanRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIOScanRate.TextChanged
		'If the component value has changed then set fDirty
		'so that the property page tells its client that the value has changed
		SetDirty()

	End Sub

	''' <summary>
	''' Dirty is set on opening the list, since no change event for this box is handled.
	''' </summary>
	Private Sub cmbStateTriggerType_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbStateTriggerType.DropDown
		'If the component value has changed then set fDirty
		'so that the property page tells its client that the value has changed
		SetDirty()

	End Sub

	Private Sub chkDisplayReurnedValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisplayReurnedValue.CheckedChanged
		'If the component value has changed then set fDirty
		'so that the property page tells its client that the value has changed
		SetDirty()
	End Sub

	Private Sub chkToggleButEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkToggleButEnable.CheckedChanged
		'If the component value has changed then set fDirty
		'so that the property page tells its client that the value has changed
		SetDirty()

	End Sub


	Private Sub chkImageStatesEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImageStatesEnable.CheckedChanged
		'If the component value has changed then set fDirty
		'so that the property page tells its client that the value has changed
		SetDirty()

	End Sub

	Private Sub tbOPCServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOPCServer.TextChanged
		'If the component value has changed then set fDirty
		'so that the property page tells its client that the value has changed
		flgFilledFromBrowser = False
		SetDirty()

	End Sub

	''' <summary>
	''' Focusing the box alone marks the page dirty.
	''' </summary>
	Private Sub cmbOPCTag_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOPCTag.Enter
		'If the component value has changed then set fDirty
		'so that the property page tells its client that the value has changed
		SetDirty()

	End Sub

	Private Sub cmbOPCTag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOPCTag.SelectedIndexChanged
		'If the component value has changed then set fDirty
		'so that the property page tells its client that the value has changed
		SetDirty()

	End Sub

	Private Sub cmbOPCTag2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOPCTag2.Enter
		'If the component value has changed then set fDirty
		'so that the property page tells its client that the value has changed
		SetDirty()

	End Sub

	Private Sub cmbOPCTag2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOPCTag2.SelectedIndexChanged
		'If the component value has changed then set fDirty
		'so that the property page tells its client that the value has changed
		SetDirty()

	End Sub

End Class
