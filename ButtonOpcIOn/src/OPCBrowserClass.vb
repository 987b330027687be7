''' <summary>
''' Wraps one OPCBrowser. Each call catches its own error, shows it in a message box and returns
''' False, 0 or a fallback value instead of raising. Until SetBrowserObject is called the reference
''' is Nothing, so every method lands in its error handler.
''' </summary>
Friend Class OPCBrowserClass
	
	Private OPCBrowserObject As OPCAutomation.OPCBrowser
	
	'**********************************************************************
    ' Return OPC Browser object to a public name for global use.  Any object may use
    'the browse functions of this class.
    '**********************************************************************
    Public Function SetBrowserObject(ByVal OPCBrowseObj As OPCAutomation.OPCBrowser) As Object
        OPCBrowserObject = OPCBrowseObj
	End Function
	
	
	'Retrieves the namespace organization type.
	Public Function GetBrowserOrganization(ByRef Organization As Integer) As Object
		
		On Error GoTo ErrorHandler
		
		' Organization is written only on success; after an error it keeps the caller's value.
		Organization = OPCBrowserObject.Organization
		
		GetBrowserOrganization = True
		Exit Function
		
ErrorHandler: 
		
		DisplayOPC_COM_ErrorValue("GetBrowserOrganization", Err.Number)
		GetBrowserOrganization = False
		
	End Function
	
	'Navigates to the top of the address space.
	Public Function MoveToRoot() As Object
		
		On Error GoTo ErrorHandler
		
		OPCBrowserObject.MoveToRoot()
		
		MoveToRoot = True
		Exit Function
		
ErrorHandler: 
		DisplayOPC_COM_ErrorValue("MoveToRoot", Err.Number)
		MoveToRoot = False
		
	End Function
	
	'Navigates down one branch and fills the browse list box with
	'either the names of the immediate children of this branch.
	Public Function MoveDown(ByVal Branch As String) As Object
		
		On Error GoTo ErrorHandler
		
		OPCBrowserObject.MoveDown(Branch)
		
		MoveDown = True
		Exit Function
		
ErrorHandler: 
		DisplayOPC_COM_ErrorValue("MoveDown", Err.Number)
		MoveDown = False
		
	End Function
	
	'Navigates up one branch and fills the browse list box with either
	'the branches or leaves of the current branch position.
	Public Function MoveUp() As Object
		
		On Error GoTo ErrorHandler
		
		OPCBrowserObject.MoveUp()
		
		MoveUp = True
		Exit Function
		
ErrorHandler: 
		DisplayOPC_COM_ErrorValue("MoveUp", Err.Number)
		MoveUp = False
		
	End Function
	
	'Returns the number of items (leaves or branches)
	Public Function GetItemCount() As Object
		
		On Error GoTo ErrorHandler
		
		' A failure also returns 0, which looks the same as a branch with no items.
		GetItemCount = OPCBrowserObject.Count
		
		Exit Function
		
ErrorHandler: 
		DisplayOPC_COM_ErrorValue("GetItemCount", Err.Number)
		GetItemCount = 0
		
	End Function
	
	'Fills the browser list box with branches.
	Public Function ShowBranches() As Object
		
		On Error GoTo ErrorHandler
		
		OPCBrowserObject.ShowBranches()
		
		ShowBranches = True
		Exit Function
		
ErrorHandler: 
		DisplayOPC_COM_ErrorValue("ShowBranches", Err.Number)
		ShowBranches = False
		
	End Function
	
	'Fills the browser list box with leaves.
	Public Function ShowLeafs(Optional ByVal Mode As Object = Nothing) As Object
		
		On Error GoTo ErrorHandler
		
		' Mode is passed through unchanged, and is Nothing when the caller omits it.
		OPCBrowserObject.ShowLeafs(Mode)
		
		ShowLeafs = True
		Exit Function
		
ErrorHandler: 
		DisplayOPC_COM_ErrorValue("ShowLeafs", Err.Number)
		ShowLeafs = False
		
	End Function
	
	'Returns either the fully qualified name of the leaf or branch
	'specified by the given item position or the partial name of the leaf
	'or branch at the item position relative to the current branch position (browse list box).
	Public Function GetItemName(ByRef ItemName As String, ByVal ItemSpecifier As Object) As Object
		
		On Error GoTo ErrorHandler
		
		' ItemName keeps its old value when this call fails.
		ItemName = OPCBrowserObject.Item(ItemSpecifier)
		
		GetItemName = True
		Exit Function
		
ErrorHandler: 
		DisplayOPC_COM_ErrorValue("GetItemName", Err.Number)
		GetItemName = False
		
	End Function
	
	'Defines a pattern-matching filter string that can be used to
	'restrict which leaves are displayed in the list box. The filter string consists
	'of one or multiple patterns separated by semicolons.
	Public Function SetFilter(ByVal Filter_Renamed As String) As Object
		
		On Error GoTo ErrorHandler
		
		OPCBrowserObject.Filter = Filter_Renamed
		
		SetFilter = True
		Exit Function
		
ErrorHandler: 
		DisplayOPC_COM_ErrorValue("SetFilter", Err.Number)
		SetFilter = False
		
	End Function
	
	'Determines which data types a leaf can support to be
	'included in the browser list box.
	Public Function SetDataTypeFilter(ByVal DataType As Short) As Object
		
		On Error GoTo ErrorHandler
		
		OPCBrowserObject.DataType = DataType
		
		SetDataTypeFilter = True
		Exit Function
		
ErrorHandler: 
		DisplayOPC_COM_ErrorValue("SetDataTypeFilter", Err.Number)
		SetDataTypeFilter = False
		
	End Function
	
	'Determines what access rights a leaf can have
	'to be included in the browser list box.
	Public Function SetAccessFilter(ByVal Access As Integer) As Object
		
		On Error GoTo ErrorHandler
		
		OPCBrowserObject.AccessRights = Access
		
		SetAccessFilter = True
		Exit Function
		
ErrorHandler: 
		DisplayOPC_COM_ErrorValue("SetAccessFilter", Err.Number)
		SetAccessFilter = False
		
	End Function
	
	'Returns the fully qualified ItemID for the given partial name.
	Public Function GetItemID(ByVal Leaf As String) As Object
		
		On Error GoTo ErrorHandler
		
		' Unlike the other methods, this returns the ID itself, so callers test the value, not
		' True or False.
		GetItemID = OPCBrowserObject.GetItemID(Leaf)
		
		Exit Function
		
ErrorHandler: 
		DisplayOPC_COM_ErrorValue("GetItemID", Err.Number)
		GetItemID = ""
		
	End Function
	
	''' <summary>
	''' Both parameters are ByRef but are only read here.
	''' </summary>
	Public Sub DisplayOPC_COM_ErrorValue(ByRef OPC_Function As String, ByRef ErrorCode As Integer)
		
		Dim ErrorMessage As Object
		
		' The code is shown in decimal and hex; for example, -1 shows as "-1" and "0xFFFFFFFF".
		ErrorMessage = MsgBox("The OPC function '" & OPC_Function & "' has returned an error of " & Str(ErrorCode) & " or Hex 0x" & Hex(ErrorCode), MsgBoxStyle.OkOnly, "OPC Function Error")
		
	End Sub
End Class
