''' <summary>
''' Dialog that lists the OPC servers on the node typed in Nodename, connects to the name in Text1
''' on OK, and leaves that name in fServerName for the caller.
''' </summary>
Friend Class ConnectDlg
	Inherits System.Windows.Forms.Form
	
	Dim Server As OPCAutomation.OPCServer
	Public fServerName As String


	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Me.Close()
	End Sub
	
	'UPGRADE_WARNING: Event Command2.Click has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
	Private Sub Command2_Click()
		Server.Disconnect()
	End Sub
	
	'UPGRADE_WARNING: Event ConnectDlg.Activate has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
	Private Sub ConnectDlg_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
		' Shown fires once each time the dialog opens, so a name typed into Text1 is not reset
		' when the form regains focus.
		Call FillServers()
	End Sub
	
	'UPGRADE_WARNING: Event ConnectDlg.Load has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub ConnectDlg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Server must exist before Shown runs FillServers, which is why it is created in Load.
		Server = New OPCAutomation.OPCServerClass
	End Sub
	
	Private Sub ConnectDlg_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		Call ExitAx()
	End Sub
	
	Private Sub Refresh_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Refresh_Renamed.Click
		Call FillServers()
	End Sub
	
	Private Sub FillServers()
		
		Dim I As Object
		Dim SI As Short
		Dim Servers As Object
		Dim DefaultName As Object
		
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		ServerList.Items.Clear()
		
		'look up the last used defualt OPC server
		DefaultName = GetSetting("CT Modbus OPC Server", "VBClient", "Server", "")
		Text1.Text = DefaultName
		
		Servers = Server.GetOPCServers(Nodename.Text)
		SI = 0
		
		' The bounds come from the returned array itself, so its base does not have to be known
		' here.
		For I = LBound(CType(Servers, System.Array)) To UBound(CType(Servers, System.Array))
			ServerList.Items.Add(Servers(I))
			If Servers(I) = DefaultName Then
				' This turns the array index into a zero-based ListBox row when the array starts
				' at 1, e.g. a match at index 3 selects row 2.
				SI = (I - 1)
			End If
		Next I
		
		' When no name matches, SI stays 0 and the first row is selected.
		ServerList.SetSelected(SI, True)
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	Private Sub Connect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Connect.Click
		On Error GoTo Connect_Click_Error
		
		fServerName = Text1.Text
		
		'UPGRADE_WARNING: Server.Connect has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		Server.Connect(Text1.Text, Nodename.Text)
        
        ' False overwrites the file each time, and the relative path resolves against the current
        ' directory.
        My.Computer.FileSystem.WriteAllText("OPCserverDefaults.txt", fServerName, False)
        ' FillServers preselects this default the next time.
        SaveSetting("CT Modbus OPC Server", "VBClient", "Server", fServerName)


		Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
		Exit Sub
		
Connect_Click_Error: 
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
        ' DialogResult is not set on this path, so the caller never sees OK after a failed
        ' connect.
        MsgBox(Server.GetErrorString(Err.Number))
		Me.Close()
	End Sub
	
	Private Sub ServerList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ServerList.SelectedIndexChanged
		Text1.Text = ServerList.Text
	End Sub
	
	Private Sub ExitAx()
		
		' ExitAx sets Server to Nothing, so a second call stops here.
		If Server Is Nothing Then Exit Sub
		' 6 is OPCDisconnected: after Cancel, or a failed Connect, there is nothing to close.
		If Server.ServerState = 6 Then Exit Sub

		' close down if active
		Server.OPCGroups.RemoveAll()
		
		'UPGRADE_WARNING: Couldn't resolve default property of object Server.Disconnect. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Server.Disconnect()
		
		' Must Set to nothing to clear reference
		Server = Nothing
	End Sub
End Class
