' Stand-in for the OPC DA automation library and the OPC server behind it: items.
''' <summary>
''' The items of one group. Arrays passed in and out are read and filled from index 1.
''' </summary>
Public Class OPCItems
    Private Shared NextHandle As Integer
    Private ReadOnly m_ServerName As String
    Private ReadOnly m_Items As New List(Of OPCItem)

    Public DefaultRequestedDataType As Short
    Public DefaultIsActive As Boolean = True

    Friend Sub New(ByVal ServerName As String)
        m_ServerName = ServerName
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return m_Items.Count
        End Get
    End Property

    ''' <summary>
    ''' The item at a position from 1.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal ItemSpecifier As Object) As OPCItem
        Get
            Dim Index As Integer = CInt(ItemSpecifier)
            If Index < 1 OrElse Index > m_Items.Count Then Throw OPCError.Raise(OPCError.OPC_E_INVALIDHANDLE)
            Return m_Items(Index - 1)
        End Get
    End Property

    Public Function GetOPCItem(ByVal ServerHandle As Integer) As OPCItem
        Dim Found As OPCItem = ByHandle(ServerHandle)
        If Found Is Nothing Then Throw OPCError.Raise(OPCError.OPC_E_INVALIDHANDLE)
        Return Found
    End Function

    ''' <summary>
    ''' Adds one item; an item ID the server does not hold raises OPC_E_UNKNOWNITEMID.
    ''' </summary>
    Public Function AddItem(ByVal ItemID As String, ByVal ClientHandle As Integer) As OPCItem
        Dim Code As Integer = Check(ItemID)
        If Code <> 0 Then Throw OPCError.Raise(Code)
        NextHandle += 1
        Dim NewItem As New OPCItem(SimulatedDevice.FindTag(m_ServerName, ItemID), ClientHandle, NextHandle, DefaultRequestedDataType, DefaultIsActive)
        m_Items.Add(NewItem)
        Return NewItem
    End Function

    Public Sub AddItems(ByVal NumItems As Integer, ByRef ItemIDs As Array, ByRef ClientHandles As Array, ByRef ServerHandles As Array, ByRef Errors As Array, Optional ByVal RequestedDataTypes As Object = Nothing, Optional ByVal AccessPaths As Object = Nothing)
        Dim HandleArr(NumItems) As Integer, ErrorArr(NumItems) As Integer
        For I As Integer = 1 To NumItems
            Try
                HandleArr(I) = AddItem(CStr(ItemIDs(I)), CInt(ClientHandles(I))).ServerHandle
            Catch ex As Runtime.InteropServices.COMException
                ErrorArr(I) = ex.ErrorCode
            End Try
        Next
        ServerHandles = HandleArr : Errors = ErrorArr
    End Sub

    Public Sub Validate(ByVal NumItems As Integer, ByRef ItemIDs As Array, ByRef Errors As Array, Optional ByVal RequestedDataTypes As Object = Nothing, Optional ByVal AccessPaths As Object = Nothing)
        Dim ErrorArr(NumItems) As Integer
        For I As Integer = 1 To NumItems
            ErrorArr(I) = Check(CStr(ItemIDs(I)))
        Next
        Errors = ErrorArr
    End Sub

    Public Sub Remove(ByVal NumItems As Integer, ByRef ServerHandles As Array, ByRef Errors As Array)
        Dim ErrorArr(NumItems) As Integer
        For I As Integer = 1 To NumItems
            Dim Found As OPCItem = ByHandle(CInt(ServerHandles(I)))
            If Found Is Nothing Then ErrorArr(I) = OPCError.OPC_E_INVALIDHANDLE Else m_Items.Remove(Found)
        Next
        Errors = ErrorArr
    End Sub

    Friend Function ByHandle(ByVal ServerHandle As Integer) As OPCItem
        Return m_Items.Find(Function(I) I.ServerHandle = ServerHandle)
    End Function

    ''' <summary>
    ''' The active items whose value or quality changed since the last report, or all active items
    ''' for a refresh; each is marked as reported.
    ''' </summary>
    Friend Function TakeChanged(ByVal All As Boolean) As List(Of OPCItem)
        Dim Changed As New List(Of OPCItem)
        For Each I As OPCItem In m_Items
            If I.IsActive AndAlso (I.Poll() OrElse All) Then Changed.Add(I)
        Next
        Return Changed
    End Function

    Private Function Check(ByVal ItemID As String) As Integer
        If ItemID Is Nothing OrElse ItemID.Trim() = "" Then Return OPCError.OPC_E_INVALIDITEMID
        If SimulatedDevice.FindTag(m_ServerName, ItemID) Is Nothing Then Return OPCError.OPC_E_UNKNOWNITEMID
        Return 0
    End Function
End Class

''' <summary>
''' One tag as a group sees it: Value, Quality and TimeStamp are the ones last read or reported.
''' </summary>
Public Class OPCItem
    Private ReadOnly m_Tag As SimulatedDevice.Tag
    Private m_Reported As Boolean
    Private m_Value As Object
    Private m_Quality As Integer
    Private m_TimeStamp As Date

    Public ReadOnly ClientHandle As Integer
    Public ReadOnly ServerHandle As Integer
    Public RequestedDataType As Short
    Public IsActive As Boolean

    Friend Sub New(ByVal DeviceTag As SimulatedDevice.Tag, ByVal Client As Integer, ByVal Handle As Integer, ByVal DataType As Short, ByVal Active As Boolean)
        m_Tag = DeviceTag
        ClientHandle = Client
        ServerHandle = Handle
        RequestedDataType = DataType
        IsActive = Active
        Read(2)
    End Sub

    Public ReadOnly Property Value() As Object
        Get
            Return m_Value
        End Get
    End Property

    Public ReadOnly Property Quality() As Integer
        Get
            Return m_Quality
        End Get
    End Property

    Public ReadOnly Property TimeStamp() As Date
        Get
            Return m_TimeStamp
        End Get
    End Property

    ''' <summary>
    ''' The VARIANT type of the tag: 2 Int16, 3 Int32, 5 Double, 8 String, 11 Boolean.
    ''' </summary>
    Public ReadOnly Property CanonicalDataType() As Short
        Get
            Select Case Type.GetTypeCode(m_Tag.DataType)
                Case TypeCode.Int16 : Return 2
                Case TypeCode.Int32 : Return 3
                Case TypeCode.Double : Return 5
                Case TypeCode.Boolean : Return 11
            End Select
            Return 8
        End Get
    End Property

    Public Sub Read(ByVal Source As Short, Optional ByRef Value As Object = Nothing, Optional ByRef Quality As Object = Nothing, Optional ByRef TimeStamp As Object = Nothing)
        m_Value = m_Tag.Value : m_Quality = m_Tag.Quality : m_TimeStamp = m_Tag.TimeStamp
        Value = m_Value : Quality = m_Quality : TimeStamp = m_TimeStamp
    End Sub

    ''' <summary>
    ''' Writes to the device, turning the value into the tag's type.
    ''' </summary>
    Public Sub Write(ByVal Value As Object)
        SimulatedDevice.Store(m_Tag, Value, SimulatedDevice.OPC_QUALITY_GOOD)
    End Sub

    ''' <summary>
    ''' Takes the device's value into the cache; True when it changed since the last report.
    ''' </summary>
    Friend Function Poll() As Boolean
        Dim Changed As Boolean = Not m_Reported OrElse Not Equals(m_Tag.Value, m_Value) OrElse m_Tag.Quality <> m_Quality
        Read(2)
        m_Reported = True
        Return Changed
    End Function
End Class
