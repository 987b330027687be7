' Holds one OPC Automation item together with a cached copy of its value, quality and timestamp,
' which the owning group's DataChange handler refreshes through UpdateOPCItemData. Getters that
' take Mode read the live item object when Mode is 1 and the cache for any other value. On a COM
' error each getter shows a message box and returns Nothing, because the function value was never
' set.
Option Strict Off
Option Explicit On
Imports OPCAutomation
Imports VB = Microsoft.VisualBasic
Friend Class OPCItemClass
   Private OPCItemObj As OPCAutomation.OPCItem
   Private OPCItemID As String
   Private ItemValue As Object
   Private ItemQuality As Integer
   Private ItemTimeStamp As Date
   Private ItemDataType As Short
   Private ItemIndex As Integer

   ''' <summary>
   ''' ItemIndex is the same number the group uses as client handle and collection key; this must be
   ''' called before any member that touches OPCItemObj.
   ''' </summary>
   Public Sub SetOPCItem(ByRef OPCItemObject As OPCAutomation.OPCItem, ByRef OPCItem_IDval As String, ByVal OPCItemIndex As Integer, ByVal ItmDataType As Short)
      OPCItemObj = OPCItemObject
      OPCItemID = OPCItem_IDval
      ItemIndex = OPCItemIndex
      ItemDataType = ItmDataType
   End Sub

   Public Sub UpdateOPCItemData(ByVal ItmVal As Object, ByVal ItmQuality As Integer, ByVal ItmTime As Date)
      ItemValue = ItmVal
      ItemQuality = ItmQuality
      ItemTimeStamp = ItmTime
   End Sub

   Function GetItemID()
      GetItemID = OPCItemID
   End Function

   ''' <summary>
   ''' Returns the stored number boxed as Object.
   ''' </summary>
   Function GetItemIndex() As Object
      GetItemIndex = CObj(ItemIndex)
   End Function

   Function GetItemValue(ByVal Mode As Short) As Object
      On Error GoTo GetItemValue_ERROR

      If Mode = 1 Then   'DEVICE read
         GetItemValue = OPCItemObj.Value
      Else
         GetItemValue = ItemValue
      End If

      Exit Function

GetItemValue_ERROR:
      DisplayOPC_COM_ErrorValue("GetItemValue", Err.Number)
   End Function

   Function GetItemQuality(ByVal Mode As Short) As Object
      On Error GoTo GetItemQuality_ERROR

      If Mode = 1 Then   'DEVICE read
         GetItemQuality = OPCItemObj.Quality
      Else
         GetItemQuality = ItemQuality
      End If

      Exit Function

GetItemQuality_ERROR:
      DisplayOPC_COM_ErrorValue("GetItemQuality", Err.Number)
   End Function

   ''' <summary>
   ''' Changes only the cache; Mode 1 quality reads still go to the server item.
   ''' </summary>
   Function SetItemQuality(ByVal Quality As Integer)
      ItemQuality = Quality
      Exit Function
   End Function


   Function GetItemTimeStamp(ByVal Mode As Short) As Object
      On Error GoTo GetItemTimeStamp_ERROR

      If Mode = 1 Then   'DEVICE read
         GetItemTimeStamp = OPCItemObj.TimeStamp
      Else
         GetItemTimeStamp = ItemTimeStamp
      End If

      Exit Function

GetItemTimeStamp_ERROR:
      DisplayOPC_COM_ErrorValue("GetItemTimeStamp", Err.Number)
   End Function

   Function GetItemDataType(ByVal Mode As Short) As Object
      On Error GoTo GetItemDataType_ERROR

      If Mode = 1 Then   'DEVICE read
         GetItemDataType = OPCItemObj.RequestedDataType
      Else
         GetItemDataType = ItemDataType
      End If

      Exit Function

GetItemDataType_ERROR:
      DisplayOPC_COM_ErrorValue("GetItemDataType", Err.Number)
   End Function

   Function GetItemCanonicalType() As Object
      On Error GoTo GetItemCDataType_ERROR

      GetItemCanonicalType = OPCItemObj.CanonicalDataType

      Exit Function

GetItemCDataType_ERROR:
      DisplayOPC_COM_ErrorValue("GetItemCanonicalType", Err.Number)
   End Function

   ''' <summary>
   ''' The group passes this server-assigned handle when it removes or writes the item.
   ''' </summary>
   Function GetItemServerHandle() As Object
      On Error GoTo GetItemServerHandle_ERROR

      GetItemServerHandle = OPCItemObj.ServerHandle

      Exit Function

GetItemServerHandle_ERROR:
      DisplayOPC_COM_ErrorValue("GetItemServerHandle", Err.Number)
   End Function

   Function GetItemActiveState() As Object

      On Error GoTo GetItemActiveState_ERROR

      GetItemActiveState = OPCItemObj.IsActive

      Exit Function

GetItemActiveState_ERROR:
      DisplayOPC_COM_ErrorValue("GetItemActiveState", Err.Number)
   End Function
   ''' <summary>
   ''' Failure is reported only through the message box, because no return value is set.
   ''' </summary>
   Function SetItemActiveState(ByVal ActiveState As Boolean)
      On Error GoTo SetItemActiveState_ERROR

      OPCItemObj.IsActive = ActiveState

      Exit Function

SetItemActiveState_ERROR:
      DisplayOPC_COM_ErrorValue("SetItemActiveState", Err.Number)
   End Function

   Sub DisplayOPC_COM_ErrorValue(ByRef OPC_Function As String, ByRef ErrorCode As Integer)
      Dim Message, Msg_title As String
      Dim Reply

      Message = "The OPC function '" & OPC_Function & "' has returned an error of " _
         & VB.Str(ErrorCode) & " or Hex 0x" & VB.Hex(ErrorCode)
      Msg_title = "OPC Function Error"
      Reply = MsgBox(Message, 0, Msg_title)

   End Sub
End Class
