''' <summary>
''' Wraps one OPC Automation server connection for the rest of the program: it connects to a named
''' server, reads its status, time and version properties into ByRef arguments, and creates and
''' removes the server's groups. Every public call traps COM errors, shows them in a message box
''' through DisplayOPC_COM_ErrorValue and returns a boxed True or False. ConnectOPCServer must run
''' before any default-group or group call, because it is the only place ServerGroups is filled.
''' Each group exists twice, once in the server's own collection and once as an OPCGroupClass
''' wrapper in OPCServerGroups, and AddOPCGroup and RemoveOPCGroup keep the two in step. A server
''' shutdown notice is passed on as ServerShuttingDown, carrying the stored server key.
''' </summary>
Friend Class OPCServerClass
	
	Private WithEvents OPCServerObj As OPCAutomation.OPCServer
	Private OPCServerName As String
	Private OPCServerKey As String
	''' <summary>
	''' The server's own group collection. It stays Nothing until a connect succeeds, so the group
	''' methods fail into their handlers before that.
	''' </summary>
	Private ServerGroups As OPCAutomation.OPCGroups
	''' <summary>
	''' Holds the OPCGroupClass wrappers, keyed by the GroupKey strings built in AddOPCGroup.
	''' </summary>
	Private OPCServerGroups As Collection = New Collection
	Private OPCServerIndex As Short
	
	Public Event ServerShuttingDown(ByVal ServerKey As String)
	
	
	Public Sub GetOPCServerList(ByRef ServerList As Object, Optional ByVal NodeName As Object = Nothing)
		On Error GoTo GetOPCServerListError
		
		' If the call fails, ServerList is left as the caller passed it.
		ServerList = OPCServerObj.GetOPCServers(NodeName)
		
		Exit Sub
		
GetOPCServerListError: 
		DisplayOPC_COM_ErrorValue("Get OPC Server List", Err.Number)
		
	End Sub
	
	Public Function ConnectOPCServer(ByRef ServerName As String, ByRef ServerKey As String, ByRef ServerIndex As Short, Optional ByVal NodeName As Object = Nothing) As Object
		On Error GoTo ConnectOPCServerError
		
		' The name, index and key are stored before Connect, so they keep the new values even when
		' the connection fails.
		OPCServerName = ServerName
		OPCServerIndex = ServerIndex
		OPCServerKey = ServerKey
		
		OPCServerObj.Connect(OPCServerName, NodeName)
		
		ServerGroups = OPCServerObj.OPCGroups
		
		' Sets the defaults for groups made later: active, an update rate of 100 and a deadband of
		' 0.
		SetDefaultGroupIsActive(True)
		SetDefaultGroupUpdateRate(100)
		SetDefaultGroupDeadBand(0)
		
		ConnectOPCServer = True
		Exit Function
		
ConnectOPCServerError: 
		ConnectOPCServer = False
		DisplayOPC_COM_ErrorValue("Connect", Err.Number)
	End Function
	
	Public Function DisconnectOPCServer() As Object
		On Error GoTo DisconnectOPCServerError

		OPCServerObj.Disconnect()
		DisconnectOPCServer = True
		Exit Function
		
DisconnectOPCServerError: 
		DisconnectOPCServer = False
		DisplayOPC_COM_ErrorValue("Disconnect", Err.Number)
	End Function
	
	Public Function GetOPCServerKey() As Object
		GetOPCServerKey = OPCServerKey
	End Function
	
	Public Function GetOPCServerGroupCollection() As Object
		GetOPCServerGroupCollection = OPCServerGroups
	End Function
	
	Public Function GetOPCServerIndex() As Object
		GetOPCServerIndex = OPCServerIndex
	End Function
	
	Public Function GetServerName(ByRef ServerName As String) As Object
		ServerName = OPCServerName
		GetServerName = True
		
	End Function
	
	Public Function GetStartTime(ByRef StartTime As Date) As Object
		On Error GoTo GetStartTimeError
		
		StartTime = OPCServerObj.StartTime
		GetStartTime = True
		Exit Function
		
GetStartTimeError: 
		DisplayOPC_COM_ErrorValue("StartTime", Err.Number)
		GetStartTime = False
	End Function
	
	Public Function GetCurrentTime(ByRef CurrentTime As Date) As Object
		On Error GoTo GetCurrentTimeError
		
		CurrentTime = OPCServerObj.CurrentTime
		GetCurrentTime = True
		Exit Function
		
GetCurrentTimeError: 
		DisplayOPC_COM_ErrorValue("CurrentTime", Err.Number)
		GetCurrentTime = False
	End Function
	
	Public Function GetLastUpdateTime(ByRef LastUpdateTime As Date) As Object
		On Error GoTo GetLastUpdateTimeError
		
		LastUpdateTime = OPCServerObj.LastUpdateTime
		GetLastUpdateTime = True
		Exit Function
		
GetLastUpdateTimeError: 
		DisplayOPC_COM_ErrorValue("LastUpdate", Err.Number)
		GetLastUpdateTime = False
	End Function
	
	Public Function GetMajorVersion(ByRef MajorVersion As Short) As Object
		On Error GoTo GetMajorVersionError
		
		MajorVersion = OPCServerObj.MajorVersion
		GetMajorVersion = True
		Exit Function
		
GetMajorVersionError: 
		DisplayOPC_COM_ErrorValue("MajorVersion", Err.Number)
		GetMajorVersion = False
	End Function
	
	Public Function GetMinorVersion(ByRef MinorVersion As Short) As Object
		On Error GoTo GetMinorVersionError
		
		MinorVersion = OPCServerObj.MinorVersion
		GetMinorVersion = True
		Exit Function
		
GetMinorVersionError: 
		DisplayOPC_COM_ErrorValue("MinorVersion", Err.Number)
		GetMinorVersion = False
	End Function
	
	Public Function GetBuildNumber(ByRef BuildNumber As Short) As Object
		On Error GoTo GetBuildNumberError
		
		BuildNumber = OPCServerObj.BuildNumber
		GetBuildNumber = True
		Exit Function
		
GetBuildNumberError: 
		DisplayOPC_COM_ErrorValue("BuildNumber", Err.Number)
		GetBuildNumber = False
	End Function
	
	Public Function GetVendorInfo(ByRef VendorInfo As String) As Object
		On Error GoTo GetVendorInfoError
		
		VendorInfo = OPCServerObj.VendorInfo
		GetVendorInfo = True
		
		Exit Function
		
GetVendorInfoError: 
		DisplayOPC_COM_ErrorValue("VendorInfo", Err.Number)
		GetVendorInfo = False
	End Function
	
	Public Function GetServerState(ByRef ServerState As Integer) As Object
		On Error GoTo GetServerStateError
		
		ServerState = OPCServerObj.ServerState
		GetServerState = True
		Exit Function
		
GetServerStateError: 
		DisplayOPC_COM_ErrorValue("ServerState", Err.Number)
		GetServerState = False
	End Function
	
	Public Function GetServerBrowseObject(ByRef OPCBrowserObject As OPCBrowserClass) As Object
		On Error GoTo GetServerBrowseObjectError

        Dim Browser As OPCAutomation.OPCBrowser
		
		Browser = OPCServerObj.CreateBrowser
		
		' Still returns True when no browser is created, so the caller must test OPCBrowserObject
		' for Nothing.
		If Not Browser Is Nothing Then 
			OPCBrowserObject = New OPCBrowserClass
			OPCBrowserObject.SetBrowserObject(Browser)
		Else 
			OPCBrowserObject = Nothing
		End If
		
		GetServerBrowseObject = True
        Exit Function
		
GetServerBrowseObjectError: 
		DisplayOPC_COM_ErrorValue("Browser Object", Err.Number)
		GetServerBrowseObject = False
	End Function
	
	Public Function SetDefaultGroupIsActive(ByVal State As Boolean) As Object
		On Error GoTo SetDefaultGroupIsActiveError
		
		ServerGroups.DefaultGroupIsActive = State
		SetDefaultGroupIsActive = True
		Exit Function
		
SetDefaultGroupIsActiveError: 
		DisplayOPC_COM_ErrorValue("DefaultGroupIsActive", Err.Number)
		SetDefaultGroupIsActive = False
	End Function
	
	Public Function SetDefaultGroupUpdateRate(ByVal Rate_Renamed As Integer) As Object
		On Error GoTo SetDefaultGroupUpdateRateError
		
		ServerGroups.DefaultGroupUpdateRate = Rate_Renamed
		SetDefaultGroupUpdateRate = True
		Exit Function
		
SetDefaultGroupUpdateRateError: 
		DisplayOPC_COM_ErrorValue("SetDefaultGroupUpdateRate", Err.Number)
		SetDefaultGroupUpdateRate = False
	End Function
	
	Public Function SetDefaultGroupDeadBand(ByVal DeadBand As Single) As Object
		On Error GoTo SetDefaultGroupDeadBandError
		
		ServerGroups.DefaultGroupDeadband = DeadBand
		SetDefaultGroupDeadBand = True
		Exit Function
		
SetDefaultGroupDeadBandError: 
		DisplayOPC_COM_ErrorValue("SetDefaultGroupDeadBand", Err.Number)
		SetDefaultGroupDeadBand = False
	End Function
	
	Public Function GetDefaultGroupIsActive(ByRef State As Boolean) As Object
		On Error GoTo GetDefaultGroupIsActiveError
		
		State = ServerGroups.DefaultGroupIsActive
		GetDefaultGroupIsActive = True
		Exit Function
		
GetDefaultGroupIsActiveError: 
		DisplayOPC_COM_ErrorValue("GetDefaultGroupIsActive", Err.Number)
		GetDefaultGroupIsActive = False
	End Function
	
	Public Function GetDefaultGroupUpdateRate(ByRef Rate_Renamed As Integer) As Object
		On Error GoTo GetDefaultGroupUpdateRateError
		
		Rate_Renamed = ServerGroups.DefaultGroupUpdateRate
		GetDefaultGroupUpdateRate = True
		Exit Function
		
GetDefaultGroupUpdateRateError: 
		DisplayOPC_COM_ErrorValue("GetDefaultGroupUpdateRate", Err.Number)
		GetDefaultGroupUpdateRate = False
	End Function
	
	Public Function GetDefaultGroupDeadBand(ByRef DeadBand As Single) As Object
		On Error GoTo GetDefaultGroupDeadBandError
		
		DeadBand = ServerGroups.DefaultGroupDeadband
		GetDefaultGroupDeadBand = True
		Exit Function
		
GetDefaultGroupDeadBandError: 
		DisplayOPC_COM_ErrorValue("GetDefaultGroupDeadBand", Err.Number)
		GetDefaultGroupDeadBand = False
	End Function
	
	Public Function AddOPCGroup(ByRef GroupName As String, ByRef UpdateRate As Integer, ByRef DeadBand As Single, ByRef ActiveState As Boolean, ByRef GroupKey As String) As Object
		On Error GoTo AddOPCGroupError
		Dim GroupNumber As Short
		Dim Group As OPCGroupClass
        Dim OPCGroup As OPCAutomation.OPCGroup

		'Create the COM OPC Group
		
		Group = New OPCGroupClass
		
		' The server defaults are set before Add so the new group picks up these settings. They
		' also stay as the defaults for later groups.
		SetDefaultGroupIsActive(ActiveState)
		SetDefaultGroupUpdateRate(UpdateRate)
		SetDefaultGroupDeadBand(DeadBand)
		
		' If Add fails, control goes to the handler before any key is made or anything is stored
		' locally.
		OPCGroup = ServerGroups.Add(GroupName)
		
		' An empty name lets the server choose one. The key is used only if the server's name is
		' empty too.
		If GroupName = "" Then 
			GroupName = OPCGroup.Name
		End If
		GroupNumber = FindNextGroupNumber
        ' Str puts a leading space before positive numbers, so group 3 on server index 2 gets the
        ' key "Group 3 2". FindNextGroupNumber builds keys the same way to probe for them.
        GroupKey = "Group" & Str(GroupNumber) & Str(OPCServerIndex)
        If GroupName = "" Then
            GroupName = GroupKey
        End If
		'Create a new OPCGroup Class
		Group.SetOPCGroup(OPCGroup, GroupName, GroupKey, GroupNumber)
		
		With OPCServerGroups
			' Collection.Add raises an error on a duplicate key, which makes the function return
			' False.
			.Add(Group, GroupKey)
		End With
		
		AddOPCGroup = True
		
		Exit Function
AddOPCGroupError: 
		DisplayOPC_COM_ErrorValue("Add Group", Err.Number)
		AddOPCGroup = False
	End Function
	
	''' <summary>
	''' Finds the lowest group number with no key in OPCServerGroups, by looking up "Group n idx"
	''' for n from 1 to Count. A missing key makes Item raise an error, and the handler returns
	''' Count, which already holds that n. With keys 1, 2 and 3 all present, the loop finishes and
	''' Index is 4. With keys 1 and 3 (Count 2), the lookup for 2 fails and 2 is returned.
	''' </summary>
	Private Function FindNextGroupNumber() As Object
		On Error GoTo FindNextGroupNumberError
		Dim Count As Short
		Dim Index As Short
		Dim Group As Object
		
		Count = 1
		
		With OPCServerGroups
			For Index = 1 To .Count
				Count = Index
				Group = .Item("Group" & Str(Index) & Str(OPCServerIndex))
			Next Index
			
			' After a full loop, Index is one past Count. An empty collection skips the loop and
			' gives 1.
			If .Count Then
				FindNextGroupNumber = Index
			Else
				FindNextGroupNumber = 1
			End If
			
		End With
		
		Exit Function
		
FindNextGroupNumberError: 
		FindNextGroupNumber = Count
		
	End Function
	
	''' <summary>
	''' The wrapper is found by key first, because the server collection is addressed by the group's
	''' name. An unknown key raises an error in Item, and nothing is removed.
	''' </summary>
	Public Function RemoveOPCGroup(ByRef GroupKey As String) As Object
		On Error GoTo RemoveOPCGroupError
		Dim GroupName As String
		Dim Group As OPCGroupClass
		
		Group = OPCServerGroups.Item(GroupKey)
		GroupName = Group.GetGroupName
		
		' The server group is removed before the local entry. If the server call fails, the
		' wrapper stays in OPCServerGroups.
		ServerGroups.Remove(GroupName)
		OPCServerGroups.Remove(GroupKey)

		RemoveOPCGroup = True
		Exit Function
		
RemoveOPCGroupError: 
		DisplayOPC_COM_ErrorValue("Remove Group", Err.Number)
		RemoveOPCGroup = False
	End Function
	
	''' <summary>
	''' Reason is not passed on. Listeners get only the key given at connect time.
	''' </summary>
	Private Sub OPCServerObj_ServerShutDown(ByVal Reason As String) Handles OPCServerObj.ServerShutDown
		
		RaiseEvent ServerShuttingDown(OPCServerKey)
		
	End Sub
	
	Private Sub Class_Initialize_Renamed()
		' The COM server object is made at construction, so GetOPCServerList and ConnectOPCServer
		' can be called on a new instance.
		OPCServerObj = New OPCAutomation.OPCServer
	End Sub
	
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	
	''' <summary>
	''' Clears the server's groups first, then empties the local collection.
	''' </summary>
	Private Sub Class_Terminate_Renamed()
		Dim GroupIndex As Short
		Dim NumberOfGroups As Short
		
		' ServerGroups is Nothing if no connection was ever made, so it is tested before use.
		If Not ServerGroups Is Nothing Then
            If ServerGroups.Count <> 0 Then
                ServerGroups.RemoveAll()
            End If
		End If
		
		If OPCServerGroups.Count Then
			NumberOfGroups = OPCServerGroups.Count
			For GroupIndex = 1 To OPCServerGroups.Count
				With OPCServerGroups
					' Removes by position from the last item down, so the positions still to be
					' removed stay valid as the collection shrinks.
					.Remove(NumberOfGroups)
					NumberOfGroups = NumberOfGroups - 1
				End With
			Next GroupIndex
		End If
		
		OPCServerGroups = Nothing
		
	End Sub

	Public Sub DisplayOPC_COM_ErrorValue(ByRef OPC_Function As String, ByRef ErrorCode As Integer)
		Dim Message As String
		
		' The code is shown in decimal and in hex. For example, 255 appears as " 255" and "0xFF".
		Message = "The OPC function '" & OPC_Function & "' has returned an error of " & Str(ErrorCode) & " or Hex 0x" & Hex(ErrorCode)
		
		MsgBox(Message, MsgBoxStyle.OkOnly, "OPC Function Error")
		
	End Sub
End Class
