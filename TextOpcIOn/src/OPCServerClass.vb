' Connects to one OPC server through OPCAutomation and passes its properties back through ByRef
' parameters, each call returning True or False. The constructor only creates the COM server
' object. ConnectOPCServer must run before any group call, because it fills ServerGroups, which
' the default-group setters and getters, AddOPCGroup and RemoveOPCGroup all use. AddOPCGroup adds
' a server group, wraps it in an OPCGroupClass and files the wrapper under a generated key, and
' RemoveOPCGroup undoes both steps. The server's shutdown notification is passed on as
' ServerShuttingDown, carrying this wrapper's key.
Option Strict Off
Option Explicit On

' OPC Server
''' <summary>
''' Wraps one OPCAutomation.OPCServer and keeps its own Collection of OPCGroupClass wrappers keyed
''' by group key. Public calls return True or False boxed as Object, and a failed server call also
''' shows a message box.
''' </summary>
Friend Class OPCServerClass
	
	''' <summary>
	''' WithEvents is required so that OPCServerObj_ServerShutDown receives the server's
	''' ServerShutDown event.
	''' </summary>
	Private WithEvents OPCServerObj As OPCAutomation.OPCServer
	
	Private OPCServerName As String
	Private OPCServerKey As String
	''' <summary>
	''' This is the server-side collection, addressed by group name.
	''' </summary>
	Private ServerGroups As OPCAutomation.OPCGroups
	''' <summary>
	''' Holds the OPCGroupClass wrappers under keys like "Group 1 0". It is kept in step with
	''' ServerGroups by AddOPCGroup and RemoveOPCGroup.
	''' </summary>
	Private OPCServerGroups As New Collection
	Private OPCServerIndex As Short
	
	Public Event ServerShuttingDown(ByVal ServerKey As String)
	
	Sub GetOPCServerList(ByRef ServerList As Object, Optional ByVal NodeName As Object = Nothing)
		On Error GoTo ErrorFailure
		' On error ServerList is left as it was, and only the message box reports the failure.
		ServerList = OPCServerObj.GetOPCServers(NodeName)
		Exit Sub
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("Get OPC Server List", Err.Number)
	End Sub
	
	''' <summary>
	''' Name, index and key are stored before Connect, so they stay set even when the connection
	''' fails. After connecting, the group defaults are set to active, update rate 100 and deadband
	''' 0.
	''' </summary>
	Function ConnectOPCServer(ByRef ServerName As String, ByRef ServerKey As String, ByRef ServerIndex As Short, Optional ByVal NodeName As Object = Nothing) As Object
		
		On Error GoTo ErrorFailure
		Dim Txt As String
		
		OPCServerName = ServerName
		OPCServerIndex = ServerIndex
		Txt = ServerKey
		OPCServerKey = Txt
		
		' The extra parentheses pass a copy of the name rather than the field itself.
		OPCServerObj.Connect((OPCServerName), NodeName)
		
		'Create a reference to the Groups collection (all added groups are
		'contained in this collection
		ServerGroups = OPCServerObj.OPCGroups
		' ServerGroups must already be assigned, because these setters read it. Their own failures
		' show a message but do not stop ConnectOPCServer from returning True.
		SetDefaultGroupIsActive((True))
		SetDefaultGroupUpdateRate((100))
		SetDefaultGroupDeadBand((0))
		
		ConnectOPCServer = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("Connect", Err.Number)
		ConnectOPCServer = False
		Exit Function
	End Function
	
	Function DisconnectOPCServer() As Object
		On Error GoTo ErrorFailure
		OPCServerObj.Disconnect()
		DisconnectOPCServer = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("Disconnect", Err.Number)
		DisconnectOPCServer = False
		Exit Function
	End Function
	
	Function GetOPCServerKey() As Object
		GetOPCServerKey = OPCServerKey
	End Function
	
	Function GetOPCServerGroupCollection() As Object
		GetOPCServerGroupCollection = OPCServerGroups
	End Function
	
	Function GetOPCServerIndex() As Object
		GetOPCServerIndex = OPCServerIndex
	End Function
	
	''' <summary>
	''' Cannot fail and always returns True.
	''' </summary>
	Function GetServerName(ByRef ServerName As String) As Object
		ServerName = OPCServerName
		GetServerName = True
	End Function
	
	Function GetStartTime(ByRef StartTime As Date) As Object
		On Error GoTo ErrorFailure
		StartTime = OPCServerObj.StartTime
		GetStartTime = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("StartTime", Err.Number)
		GetStartTime = False
		Exit Function
	End Function
	
	Function GetCurrentTime(ByRef CurrentTime As Date) As Object
		On Error GoTo ErrorFailure
		CurrentTime = OPCServerObj.CurrentTime
		GetCurrentTime = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("CurrentTime", Err.Number)
		GetCurrentTime = False
		Exit Function
	End Function
	
	Function GetLastUpdateTime(ByRef LastUpdateTime As Date) As Object
		On Error GoTo ErrorFailure
		LastUpdateTime = OPCServerObj.LastUpdateTime
		GetLastUpdateTime = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("LastUpdate", Err.Number)
		GetLastUpdateTime = False
		Exit Function
	End Function
	
	Function GetMajorVersion(ByRef MajorVersion As Short) As Object
		On Error GoTo ErrorFailure
		MajorVersion = OPCServerObj.MajorVersion
		GetMajorVersion = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("MajorVersion", Err.Number)
		GetMajorVersion = False
		Exit Function
	End Function
	
	Function GetMinorVersion(ByRef MinorVersion As Short) As Object
		On Error GoTo ErrorFailure
		MinorVersion = OPCServerObj.MinorVersion
		GetMinorVersion = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("MinorVersion", Err.Number)
		GetMinorVersion = False
		Exit Function
	End Function
	
	Function GetBuildNumber(ByRef BuildNumber As Short) As Object
		On Error GoTo ErrorFailure
		BuildNumber = OPCServerObj.BuildNumber
		GetBuildNumber = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("BuildNumber", Err.Number)
		GetBuildNumber = False
		Exit Function
	End Function
	
	Function GetVendorInfo(ByRef VendorInfo As String) As Object
		On Error GoTo ErrorFailure
		VendorInfo = OPCServerObj.VendorInfo
		GetVendorInfo = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("VendorInfo", Err.Number)
		GetVendorInfo = False
		Exit Function
	End Function
	
	Function GetServerState(ByRef ServerState As Integer) As Object
		On Error GoTo ErrorFailure
		ServerState = OPCServerObj.ServerState
		GetServerState = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("ServerState", Err.Number)
		GetServerState = False
		Exit Function
	End Function
	
	Function GetServerBrowseObject(ByRef OPCBrowserObject As OPCBrowserClass) As Object
		On Error GoTo ErrorFailure
		Dim Browser_Object As OPCAutomation.OPCBrowser
		' True is returned even when no browser is created. In that case OPCBrowserObject is set
		' to Nothing, so callers must check it.
		Browser_Object = OPCServerObj.CreateBrowser
		If Not Browser_Object Is Nothing Then
			OPCBrowserObject = New OPCBrowserClass
			OPCBrowserObject.SetBrowserObject((Browser_Object))
		Else
			OPCBrowserObject = Nothing
		End If
		GetServerBrowseObject = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("Browser Object", Err.Number)
		GetServerBrowseObject = False
		Exit Function
		
	End Function
	
	
	Function SetDefaultGroupIsActive(ByVal State As Boolean) As Object
		On Error GoTo ErrorFailure
		ServerGroups.DefaultGroupIsActive = State
		SetDefaultGroupIsActive = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("DefaultGroupIsActive", Err.Number)
		SetDefaultGroupIsActive = False
		Exit Function
	End Function
	
	Function SetDefaultGroupUpdateRate(ByVal Rate_Renamed As Integer) As Object
		On Error GoTo ErrorFailure
		ServerGroups.DefaultGroupUpdateRate = Rate_Renamed
		SetDefaultGroupUpdateRate = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("SetDefaultGroupUpdateRate", Err.Number)
		SetDefaultGroupUpdateRate = False
		Exit Function
	End Function
	
	Function SetDefaultGroupDeadBand(ByVal DeadBand As Single) As Object
		On Error GoTo ErrorFailure
		ServerGroups.DefaultGroupDeadband = DeadBand
		SetDefaultGroupDeadBand = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("SetDefaultGroupDeadBand", Err.Number)
		SetDefaultGroupDeadBand = False
		Exit Function
	End Function
	
	Function GetDefaultGroupIsActive(ByRef State As Boolean) As Object
		On Error GoTo ErrorFailure
		State = ServerGroups.DefaultGroupIsActive
		GetDefaultGroupIsActive = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("GetDefaultGroupIsActive", Err.Number)
		GetDefaultGroupIsActive = False
		Exit Function
	End Function
	
	Function GetDefaultGroupUpdateRate(ByRef Rate_Renamed As Integer) As Object
		On Error GoTo ErrorFailure
		Rate_Renamed = ServerGroups.DefaultGroupUpdateRate
		GetDefaultGroupUpdateRate = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("GetDefaultGroupUpdateRate", Err.Number)
		GetDefaultGroupUpdateRate = False
		Exit Function
	End Function
	
	Function GetDefaultGroupDeadBand(ByRef DeadBand As Single) As Object
		On Error GoTo ErrorFailure
		DeadBand = ServerGroups.DefaultGroupDeadband
		GetDefaultGroupDeadBand = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("GetDefaultGroupDeadBand", Err.Number)
		GetDefaultGroupDeadBand = False
		Exit Function
	End Function
	
	''' <summary>
	''' The requested settings are applied by changing the server-wide group defaults before Add, so
	''' they stay as the defaults for later groups too. GroupName and GroupKey are both written back
	''' to the caller.
	''' </summary>
	Function AddOPCGroup(ByRef GroupName As String, ByRef UpdateRate As Integer, ByRef DeadBand As Single, ByRef ActiveState As Boolean, ByRef GroupKey As String) As Object
		Dim OPC_Group_Renamed As OPCGroupClass
		On Error GoTo ErrorFailure
		OPC_Group_Renamed = New OPCGroupClass
		SetDefaultGroupIsActive((ActiveState))
		SetDefaultGroupUpdateRate((UpdateRate))
		SetDefaultGroupDeadBand((DeadBand))
		
		Dim ServerGroup_Renamed As OPCAutomation.OPCGroup
		ServerGroup_Renamed = ServerGroups.Add((GroupName))
		' With an empty name the server chooses one, and it is read back here.
		If GroupName = "" Then
			GroupName = ServerGroup_Renamed.Name
		End If
		Dim GroupNum As Short
		GroupNum = FindNextGroupNumber
		
		' Str puts a leading space before non-negative numbers, so group 2 on server index 1 gets
		' the key "Group 2 1".
		GroupKey = "Group" & Str((GroupNum)) & Str(OPCServerIndex)
		' This applies only if the name read back from the server was also empty.
		If GroupName = "" Then
			GroupName = GroupKey
		End If
		OPC_Group_Renamed.SetOPCGroup(ServerGroup_Renamed, GroupName, GroupKey, GroupNum)
		With OPCServerGroups
			' A key already in the collection makes Add raise an error, so the function shows a
			' message and returns False.
			.Add(OPC_Group_Renamed, GroupKey)
		End With
		AddOPCGroup = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("Add Group", Err.Number)
		AddOPCGroup = False
		Exit Function
		
	End Function
	
	
	''' <summary>
	''' Looks up keys for groups 1 to Count in order, and the first missing key raises an error.
	''' ErrorFailure then returns that missing number, which IX2 holds. With keys 1 and 3 present
	''' (Count 2), the lookup of 2 fails and 2 is returned. With keys 1 and 2, the loop finishes
	''' with IX at 3, so 3 is returned.
	''' </summary>
	Private Function FindNextGroupNumber() As Object
		
		On Error GoTo ErrorFailure
		Dim IX As Short
		Dim IX2 As Short
		Dim Dum As Object
		
		IX2 = 1
		With OPCServerGroups
			For IX = 1 To .Count
				IX2 = IX
				Dum = .Item("Group" & Str((IX)) & Str(OPCServerIndex))
			Next IX
			
			' When Count is 0 the loop never runs, so 1 is returned directly.
			If .Count <> 0 Then
				FindNextGroupNumber = IX
			Else
				FindNextGroupNumber = 1
			End If
		End With
		
		Exit Function
ErrorFailure: 
		FindNextGroupNumber = IX2
		
	End Function
	
	''' <summary>
	''' The wrapper is looked up first because the server collection removes groups by name, not by
	''' key. An unknown key raises an error and nothing is removed. If the server removal fails, the
	''' wrapper stays in OPCServerGroups.
	''' </summary>
	Function RemoveOPCGroup(ByRef GroupKey As String) As Object
		On Error GoTo ErrorFailure
		Dim OPCGroup_Renamed As OPCGroupClass
		Dim GroupName As String
		OPCGroup_Renamed = OPCServerGroups.Item(GroupKey)
		GroupName = OPCGroup_Renamed.GetGroupName
		ServerGroups.Remove((GroupName))
		OPCServerGroups.Remove(GroupKey)
		RemoveOPCGroup = True
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("Remove Group", Err.Number)
		RemoveOPCGroup = False
		Exit Function
		
	End Function
	
	''' <summary>
	''' Reason is discarded, and listeners receive only this server's key.
	''' </summary>
	Private Sub OPCServerObj_ServerShutDown(ByVal Reason As String) Handles OPCServerObj.ServerShutDown
		RaiseEvent ServerShuttingDown((OPCServerKey))
	End Sub
	
	''' <summary>
	''' Creates the COM server object without connecting, so ServerGroups stays Nothing until
	''' ConnectOPCServer runs.
	''' </summary>
	Private Sub Class_Initialize_Renamed()
		OPCServerObj = New OPCAutomation.OPCServer
	End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	
	''' <summary>
	''' Clears all server groups, then empties the wrappers from the highest index down. Counting
	''' down keeps every index valid while Count shrinks with each removal.
	''' </summary>
	Private Sub Class_Terminate_Renamed()
		Dim GroupIndex As Short
		Dim LoopCounter As Short
		If Not ServerGroups Is Nothing Then
			If ServerGroups.Count <> 0 Then
				Call ServerGroups.RemoveAll()
			End If
		End If
		If OPCServerGroups.Count <> 0 Then
			GroupIndex = OPCServerGroups.Count
			For LoopCounter = 1 To OPCServerGroups.Count
				With OPCServerGroups
					.Remove(GroupIndex)
					GroupIndex = GroupIndex - 1
				End With
			Next 
		End If
		OPCServerGroups = Nothing
	End Sub
	
	''' <summary>
	''' Builds and shows the same message text as OPCItemClass.DisplayOPC_COM_ErrorValue.
	''' </summary>
	Sub DisplayOPC_COM_ErrorValue(ByRef OPC_Function As String, ByRef ErrorCode As Integer)
		
		Dim TmpStr As String
		Dim Ret As Object
		TmpStr = "The OPC function '" & OPC_Function & "' has returned an error of " & Str((ErrorCode)) & " or Hex 0x" & Hex(ErrorCode)
		Ret = MsgBox(TmpStr, MsgBoxStyle.OkOnly, "OPC Function Error")
		
	End Sub
End Class
