' Wraps one OPC Automation group together with a keyed Collection of OPCItemClass wrappers for the
' items added to it. SetOPCGroup must run first, because every other member works through the
' stored group object, and that call subscribes the group so that DataChange and
' AsyncWriteComplete events reach the handlers here. Items are added with their collection number
' as the client handle, so the handlers can find a wrapper from the handles the server sends back.
' Removal and writes pass the item's server handle instead. Most members trap COM errors, show
' them in a message box and return False rather than raising.
Option Strict Off
Option Explicit On

Imports OPCAutomation
Imports VB = Microsoft.VisualBasic
Friend Class OPCGroupClass
   Private OPCGroupName As String
   Private OPCGroupKey As String
   Private WithEvents OPCGroupObj As OPCAutomation.OPCGroup
   ''' <summary>
   ''' Keyed by Str of the item number, which carries a leading space (3 gives " 3"); the same
   ''' number is the item's client handle on the server.
   ''' </summary>
   Private OPCGroupItems As New Collection
   Private GroupIndex As Short

   ''' <summary>
   ''' Must be called before any other member; setting IsSubscribed turns on event delivery to the
   ''' DataChange and AsyncWriteComplete handlers below.
   ''' </summary>
   Sub SetOPCGroup(ByVal OPCGroupObject As OPCAutomation.OPCGroup, ByVal GroupName As String, ByVal GroupKey As String, ByVal GroupIndx As Short)
      OPCGroupObj = OPCGroupObject
      OPCGroupName = GroupName
      OPCGroupKey = GroupKey
      GroupIndex = GroupIndx
      OPCGroupObj.IsSubscribed = True
   End Sub

   Function GetGroupName()
      GetGroupName = OPCGroupName
   End Function

   Function GetGroupKey()
      GetGroupKey = OPCGroupKey
   End Function

   Function GetGroupIndex()
      GetGroupIndex = GroupIndex
   End Function

   Function GetOPCGroupItemsCollection()
      GetOPCGroupItemsCollection = OPCGroupItems
   End Function

   ''' <summary>
   ''' Any nonzero ActiveState becomes True through CBool; returns True on success, or False after
   ''' showing the COM error.
   ''' </summary>
   Function SetGroupActiveState(ByVal ActiveState As Short)
      On Error GoTo SetGroupActiveState_ERROR

      OPCGroupObj.IsActive = CBool(ActiveState)

      SetGroupActiveState = True
      Exit Function

SetGroupActiveState_ERROR: 
      DisplayOPC_COM_ErrorValue("Group Active State", Err.Number)
      SetGroupActiveState = False
   End Function

   Function GetGroupActiveState(ByRef ActiveState As Boolean)
      On Error GoTo GetGroupActiveState_ERROR

      ActiveState = OPCGroupObj.IsActive

      GetGroupActiveState = True
      Exit Function

GetGroupActiveState_ERROR: 
      DisplayOPC_COM_ErrorValue("Get Group Active State", Err.Number)
      GetGroupActiveState = False

   End Function

   ''' <summary>
   ''' This and the following Get/Set pairs act directly on the live group property, and each
   ''' reports failure by returning False rather than by an exception.
   ''' </summary>
   Function SetGroupDeadBand(ByVal DeadBand As Single)
      On Error GoTo SetGroupDeadBand_ERROR

      OPCGroupObj.DeadBand = DeadBand

      SetGroupDeadBand = True
      Exit Function

SetGroupDeadBand_ERROR: 
      DisplayOPC_COM_ErrorValue("Set Group Dead Band", Err.Number)
      SetGroupDeadBand = False
   End Function

   Function GetGroupDeadBand(ByRef DeadBand As Single)
      On Error GoTo GetGroupDeadBand_ERROR

      DeadBand = OPCGroupObj.DeadBand

      GetGroupDeadBand = True
      Exit Function

GetGroupDeadBand_ERROR: 
      DisplayOPC_COM_ErrorValue("Get Group Dead Band", Err.Number)
      GetGroupDeadBand = False
   End Function

   Function SetGroupUpdateRate(ByVal UpdateRate As Integer)
      On Error GoTo SetGroupUpdateRate_ERROR

      OPCGroupObj.UpdateRate = UpdateRate

      SetGroupUpdateRate = True
      Exit Function

SetGroupUpdateRate_ERROR: 
      DisplayOPC_COM_ErrorValue("Set Group Update Rate", Err.Number)
      SetGroupUpdateRate = False
   End Function

   Function GetGroupUpdateRate(ByRef UpdateRate As Integer)
      On Error GoTo GetGroupUpdateRate_ERROR

      UpdateRate = OPCGroupObj.UpdateRate

      GetGroupUpdateRate = True
      Exit Function

GetGroupUpdateRate_ERROR: 
      DisplayOPC_COM_ErrorValue("Get Group Update Rate", Err.Number)
      GetGroupUpdateRate = False
   End Function


   ''' <summary>
   ''' AddItem uses this requested type for new items, so it must be set before AddItem for that
   ''' item to get it.
   ''' </summary>
   Function SetOPCItemsDefaultDataType(ByVal DataType As Short)
      On Error GoTo SetOPCItemsDefaultDataType_ERROR

      OPCGroupObj.OPCItems.DefaultRequestedDataType = DataType

      SetOPCItemsDefaultDataType = True
      Exit Function

SetOPCItemsDefaultDataType_ERROR: 
      DisplayOPC_COM_ErrorValue("Set OPC Item Default Data Type", Err.Number)
      SetOPCItemsDefaultDataType = False
   End Function

   Function GetOPCItemsDefaultDataType(ByRef DataType As Short)
      On Error GoTo GetOPCItemsDefaultDataType_ERROR

      DataType = OPCGroupObj.OPCItems.DefaultRequestedDataType

      GetOPCItemsDefaultDataType = True
      Exit Function

GetOPCItemsDefaultDataType_ERROR: 
      DisplayOPC_COM_ErrorValue("Get OPC Item Default Data Type", Err.Number)
      GetOPCItemsDefaultDataType = False
   End Function

   Function SetOPCItemsDefaultActive(ByVal ActiveState As Short)
      On Error GoTo SetOPCItemsDefaultActive_ERROR

      OPCGroupObj.OPCItems.DefaultIsActive = CBool(ActiveState)

      SetOPCItemsDefaultActive = True
      Exit Function

SetOPCItemsDefaultActive_ERROR: 
      DisplayOPC_COM_ErrorValue("Set OPC Item Default Active State", Err.Number)
      SetOPCItemsDefaultActive = False
   End Function

   Function GetOPCItemsDefaultActive(ByRef ActiveState As Short)
      On Error GoTo GetOPCItemsDefaultActive_ERROR

      ' CBool yields True or False, which becomes -1 or 0 when stored into the Short.
      ActiveState = CBool(OPCGroupObj.OPCItems.DefaultIsActive)

      GetOPCItemsDefaultActive = True
      Exit Function

GetOPCItemsDefaultActive_ERROR: 
      DisplayOPC_COM_ErrorValue("Get OPC Item Default Active State", Err.Number)
      GetOPCItemsDefaultActive = False

   End Function

   ''' <summary>
   ''' Sets the item defaults, picks the next free number and adds the item with that number as its
   ''' client handle. On success ItemKey becomes "Item" plus Str of the number, so 3 gives "Item 3",
   ''' and the wrapper is stored under " 3".
   ''' </summary>
   Function AddOPCItem(ByVal OPCItemID As String, ByVal DataType As Short, ByVal ActiveState As Short, ByRef ItemKey As String)
      On Error GoTo AddOPCItem_ERROR
      Dim NextItemIndex As Short

      Dim NewOPCItemClass As New OPCItemClass
      Dim NewOPCItem As OPCAutomation.OPCItem
      Dim NewItemID As String

      ' Return values are ignored; a failure here has already shown its message, and AddItem still
      ' runs.
      Call SetOPCItemsDefaultActive(ActiveState)
      Call SetOPCItemsDefaultDataType(DataType)

      NewItemID = OPCItemID

      NextItemIndex = FindNextItemNumber()
      NewOPCItem = OPCGroupObj.OPCItems.AddItem(OPCItemID, NextItemIndex)

      If Not NewOPCItem Is Nothing Then
         Call NewOPCItemClass.SetOPCItem(NewOPCItem, NewItemID, NextItemIndex, DataType)
         ItemKey = "Item" & VB.Str(NextItemIndex)
         OPCGroupItems.Add(NewOPCItemClass, VB.Str(NextItemIndex))
      Else
         AddOPCItem = False
         Exit Function
      End If

      AddOPCItem = True
      Exit Function

AddOPCItem_ERROR: 
      DisplayOPC_COM_ErrorValue("Add Item", Err.Number)
      AddOPCItem = False
   End Function


   ''' <summary>
   ''' Takes the text from ItemKey's first space onward, so "Item 3" yields the collection key " 3",
   ''' then removes that item from the server by its server handle. The wrapper is dropped only when
   ''' the server reports 0 for it; otherwise the code goes to Error_Renamed and control falls
   ''' through to the message box, returning False.
   ''' </summary>
   Function RemoveOPCItem(ByRef ItemKey As String, ByRef Error_Renamed As Integer)
      On Error GoTo RemoveOPCItem_ERROR
      Dim TempOPCItemClass As OPCItemClass
      Dim Errors() As Integer
      ' The OPC arrays are read from index 1 here, so element 0 is left unused.
      Dim ClientHandles(1) As Integer
      Dim NumItems As Integer

      TempOPCItemClass = OPCGroupItems.Item(VB.Mid(ItemKey, VB.InStr(ItemKey, " ")))
      ClientHandles(1) = TempOPCItemClass.GetItemServerHandle()

      NumItems = 1
      OPCGroupObj.OPCItems.Remove(NumItems, ClientHandles, Errors)

      If Errors(1) = 0 Then
         OPCGroupItems.Remove(VB.Mid(ItemKey, VB.InStr(ItemKey, " ")))
         RemoveOPCItem = True
         Exit Function
      Else
         Error_Renamed = Errors(1)
      End If

RemoveOPCItem_ERROR: 
      DisplayOPC_COM_ErrorValue("Remove Item", Err.Number)
      RemoveOPCItem = False

   End Function

   Private Function FindNextItemNumber()
      On Error GoTo FindNextItemNumber_ERROR

      Dim ItemIndex As Short
      Dim LastItemClass As Object
      Dim I As Integer

      With OPCGroupItems
         ItemIndex = 1
         LastItemClass = .Item(1)
         For I = 1 To .Count
            ItemIndex = I
            LastItemClass = .Item(VB.Str(I))
         Next I

         If .Count <> 0 Then
            FindNextItemNumber = I
         Else
            FindNextItemNumber = 1
         End If

         Exit Function
      End With


FindNextItemNumber_ERROR: 
      FindNextItemNumber = ItemIndex

   End Function

   ''' <summary>
   ''' Asks the server whether the ID could be added with this type, without adding it; a nonzero
   ''' per-item code comes back in Error_Renamed along with False.
   ''' </summary>
   Function ValidateOPCItem(ByVal OPCItemID As String, ByVal DataType As Short, ByVal ActiveState As Short, ByRef Error_Renamed As Integer)
      On Error GoTo ValidateOPCItem_ERROR

      Dim NewItemIDs(1) As String
      Dim NewDataTypes(1) As Short
      Dim NewValidationErrors() As Integer
      Dim NumItems As Integer

      Call SetOPCItemsDefaultActive(ActiveState)
      Call SetOPCItemsDefaultDataType(DataType)

      NewItemIDs(1) = OPCItemID
      NewDataTypes(1) = DataType

      NumItems = 1
      OPCGroupObj.OPCItems.Validate(NumItems, NewItemIDs, NewValidationErrors, NewDataTypes)

      If NewValidationErrors(1) <> 0 Then
         Error_Renamed = NewValidationErrors(1)
         ValidateOPCItem = False
      Else
         ValidateOPCItem = True
      End If

      Exit Function

ValidateOPCItem_ERROR: 
      DisplayOPC_COM_ErrorValue("Validate Item", Err.Number)
      ValidateOPCItem = False

   End Function

   ''' <summary>
   ''' Sends one value under the fixed transaction ID 1 and returns once the request is issued;
   ''' completion arrives later through AsyncWriteComplete.
   ''' </summary>
   Function AsyncWriteOPCItem(ByRef ObjectToWrite As OPCItemClass, ByRef ValueToWrite As Object)
      On Error GoTo AsyncWriteOPCItem_ERROR

      Dim ClientHandles(1) As Integer
      Dim WriteValues(1) As Object
      Dim Errors() As Integer
      Dim CancelID As Integer
      Dim NumItems As Integer
      Dim TransactionID As Integer

      NumItems = 1
      ' The array holds the item's server handle, the same handle that RemoveOPCItem passes.
      ClientHandles(1) = ObjectToWrite.GetItemServerHandle
      TransactionID = 1
      WriteValues(1) = ValueToWrite

      OPCGroupObj.AsyncWrite(NumItems, ClientHandles, WriteValues, Errors, TransactionID, CancelID)

      AsyncWriteOPCItem = True
      Exit Function

AsyncWriteOPCItem_ERROR: 
      DisplayOPC_COM_ErrorValue("Write Item", Err.Number)
      AsyncWriteOPCItem = False

   End Function

   ''' <summary>
   ''' Shows the code in decimal and hex, so -1 appears as -1 and FFFFFFFF; style 0 gives a single
   ''' OK button and blocks until the box is closed.
   ''' </summary>
   Sub DisplayOPC_COM_ErrorValue(ByRef OPC_Function As String, ByRef ErrorCode As Integer)
      Dim Message, Msg_title As String
      Dim Reply

      Message = "The OPC function '" & OPC_Function & "' has returned an error of " & VB.Str(ErrorCode) & " or Hex 0x" & VB.Hex(ErrorCode)
      Msg_title = "OPC Function Error"
      Reply = MsgBox(Message, 0, Msg_title)

   End Sub

   Private Sub Class_Initialize_Renamed()
   End Sub
   Public Sub New()
      MyBase.New()
      Class_Initialize_Renamed()
   End Sub

   Private Sub Class_Terminate_Renamed()
   End Sub
   ''' <summary>
   ''' Each client handle is the number the item was added with, so Str of it matches the wrapper's
   ''' key, and the value, quality and timestamp are copied into that wrapper's cache. Resume Next
   ''' keeps one bad handle from stopping the rest of the batch.
   ''' </summary>
   Private Sub OPCGroupObj_DataChange(ByVal TransactionID As Integer, ByVal NumItems As Integer, ByRef ClientHandles As System.Array, ByRef ItemValues As System.Array, ByRef Qualities As System.Array, ByRef TimeStamps As System.Array) Handles OPCGroupObj.DataChange
      Dim ItemIndex As Short
      Dim ItemClient As OPCItemClass

      On Error Resume Next

      For ItemIndex = 1 To NumItems
         ItemClient = OPCGroupItems.Item(VB.Str(ClientHandles(ItemIndex)))
         If Not ItemClient Is Nothing Then
            Call ItemClient.UpdateOPCItemData(ItemValues(ItemIndex), Qualities(ItemIndex), TimeStamps(ItemIndex))
         End If
      Next ItemIndex

   End Sub

   ''' <summary>
   ''' A nonzero error code for an item sets its cached quality to 0; successful writes leave the
   ''' cache as it is until the next DataChange.
   ''' </summary>
   Private Sub OPCGroupObj_AsyncWriteComplete(ByVal TransactionID As Integer, ByVal NumItems As Integer, ByRef ClientHandles As System.Array, ByRef Errors As System.Array) Handles OPCGroupObj.AsyncWriteComplete
      Dim ItemIndex As Short
      Dim ItemClient As OPCItemClass

      For ItemIndex = 1 To NumItems
         ItemClient = OPCGroupItems.Item(VB.Str(ClientHandles(ItemIndex)))
         If Not ItemClient Is Nothing Then
            If Errors(ItemIndex) Then
               Call ItemClient.SetItemQuality(0)
            End If
         End If
      Next ItemIndex

   End Sub
End Class
