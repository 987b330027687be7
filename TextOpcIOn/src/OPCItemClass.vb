' Wraps one OPCAutomation.OPCItem and keeps a cached copy of its value, quality and timestamp
' beside it. SetOPCItem binds the COM item and must run first, and UpdateOPCItemData refreshes the
' cache. Each getter that takes a Mode reads live from the COM item when Mode is 1 and returns the
' cached field for any other value. A failed COM read shows a message box, and the getter then
' returns Nothing because no result was assigned.
Option Strict Off
Option Explicit On 
Friend Class OPCItemClass
	Private OPCItemObj As OPCAutomation.OPCItem
	
	Private OPCItemID As String
	Private ItemValue As Object
	Private ItemQuality As Integer
	Private ItemTimeStamp As Date
	Private ItemDataType As Short
	Private ItemIndex As Integer

	''' <summary>
	''' Every Mode 1 read, and the canonical-type, server-handle and active-state calls, go through
	''' OPCItemObj. Until this runs they raise an error and land in the message box.
	''' </summary>
	Sub SetOPCItem(ByRef OPCItemObject As OPCAutomation.OPCItem, ByRef OPCItem_IDval As String, ByVal OPCItemIndex As Integer, ByVal ItmDataType As Short)
		OPCItemObj = OPCItemObject
		OPCItemID = OPCItem_IDval
		ItemIndex = OPCItemIndex
		ItemDataType = ItmDataType
	End Sub
	
	''' <summary>
	''' Only stores the arguments and never touches the COM item. Reads with a Mode other than 1
	''' return whatever was last passed here.
	''' </summary>
	Sub UpdateOPCItemData(ByVal ItmVal As Object, ByVal ItmQuality As Integer, ByVal ItmTime As Date)
		
		ItemValue = ItmVal
		ItemQuality = ItmQuality
		ItemTimeStamp = ItmTime
		
	End Sub
	
	Function GetItemID() As Object
		GetItemID = OPCItemID
	End Function
	
	Function GetItemIndex() As Object
		GetItemIndex = ItemIndex
	End Function
	
	''' <summary>
	''' Mode 1 asks the server item directly, while Mode 0 or 2 returns the value last stored by
	''' UpdateOPCItemData.
	''' </summary>
	Function GetItemValue(ByVal Mode As Short) As Object
		
		On Error GoTo ErrorFailure
		
		If Mode = 1 Then
			GetItemValue = OPCItemObj.Value
		Else
			GetItemValue = ItemValue
		End If
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("GetItemValue", Err.Number)
		
	End Function
	
	Function GetItemQuality(ByVal Mode As Short) As Object
		On Error GoTo ErrorFailure
		
		If Mode = 1 Then
			GetItemQuality = OPCItemObj.Quality
		Else
			GetItemQuality = ItemQuality
		End If
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("GetItemQuality", Err.Number)
		
	End Function
	
	''' <summary>
	''' Changes only the cached quality, so a Mode 1 read still reports the server's quality. The
	''' function never assigns a result, so callers get Nothing.
	''' </summary>
	Function SetItemQuality(ByVal Quality As Integer) As Object
		ItemQuality = Quality
	End Function
	
	Function GetItemTimeStamp(ByVal Mode As Short) As Object
		On Error GoTo ErrorFailure
		
		If Mode = 1 Then
			GetItemTimeStamp = OPCItemObj.TimeStamp
		Else
			GetItemTimeStamp = ItemTimeStamp
		End If
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("GetItemTimeStamp", Err.Number)
		
	End Function
	
	''' <summary>
	''' A Mode other than 1 returns the data type given to SetOPCItem rather than the one the item
	''' now requests.
	''' </summary>
	Function GetItemDataType(ByVal Mode As Short) As Object
		On Error GoTo ErrorFailure
		
		If Mode = 1 Then
			GetItemDataType = OPCItemObj.RequestedDataType
		Else
			GetItemDataType = ItemDataType
		End If
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("GetItemDataType", Err.Number)
		
	End Function
	
	Function GetItemCanonicalType() As Object
		On Error GoTo ErrorFailure
		
		GetItemCanonicalType = OPCItemObj.CanonicalDataType
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("GetItemCanonicalType", Err.Number)
		
	End Function
	
	Function GetItemServerHandle() As Object
		On Error GoTo ErrorFailure
		
		GetItemServerHandle = OPCItemObj.ServerHandle
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("GetItemServerHandle", Err.Number)
		
	End Function
	
	Function GetItemActiveState() As Object
		On Error GoTo ErrorFailure
		
		GetItemActiveState = OPCItemObj.IsActive
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("GetItemActiveState", Err.Number)
		
	End Function
	
	''' <summary>
	''' The result is never assigned, so callers get Nothing on both success and failure.
	''' </summary>
	Function SetItemActiveState(ByVal ActiveState As Boolean) As Object
		On Error GoTo ErrorFailure
		
		OPCItemObj.IsActive = ActiveState
		Exit Function
ErrorFailure: 
		DisplayOPC_COM_ErrorValue("SetItemActiveState", Err.Number)
		
	End Function
	
	''' <summary>
	''' Shows the code in decimal and hexadecimal. For error 13, Str gives " 13" with a leading
	''' space and Hex gives "D", so the text ends "error of  13 or Hex 0xD".
	''' </summary>
	Sub DisplayOPC_COM_ErrorValue(ByRef OPC_Function As String, ByRef ErrorCode As Integer)
		
		Dim TmpStr As String
		Dim Ret As Object
		TmpStr = "The OPC function '" & OPC_Function & "' has returned an error of " & Str((ErrorCode)) & " or Hex 0x" & Hex(ErrorCode)
		Ret = MsgBox(TmpStr, MsgBoxStyle.OkOnly, "OPC Function Error")
		
	End Sub
End Class
