' Stand-in for the OPC DA automation library and the OPC server behind it: groups.
''' <summary>
''' The groups of one server connection, with the defaults that Add gives a new group.
''' </summary>
Public Class OPCGroups
    Private ReadOnly m_ServerName As String
    Private ReadOnly m_Groups As New List(Of OPCGroup)
    Private m_NextName As Integer

    Public DefaultGroupIsActive As Boolean = True
    Public DefaultGroupUpdateRate As Integer = 1000
    Public DefaultGroupDeadband As Single = 0

    Friend Sub New(ByVal ServerName As String)
        m_ServerName = ServerName
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return m_Groups.Count
        End Get
    End Property

    Public Function Add(Optional ByVal Name As Object = Nothing) As OPCGroup
        Dim GroupName As String = If(Name Is Nothing OrElse CStr(Name) = "", "Group" & CStr(m_NextName + 1), CStr(Name))
        m_NextName += 1
        Dim NewGroup As New OPCGroup(m_ServerName, GroupName, DefaultGroupIsActive, DefaultGroupUpdateRate, DefaultGroupDeadband)
        m_Groups.Add(NewGroup)
        Return NewGroup
    End Function

    ''' <summary>
    ''' Removes a group given by name or by its server handle.
    ''' </summary>
    Public Sub Remove(ByVal ServerHandle As Object)
        Dim Found As OPCGroup = m_Groups.Find(Function(G) G.Name = CStr(ServerHandle) OrElse (IsNumeric(ServerHandle) AndAlso G.ServerHandle = CInt(ServerHandle)))
        If Found Is Nothing Then Throw OPCError.Raise(OPCError.OPC_E_INVALIDHANDLE)
        Found.Close()
        m_Groups.Remove(Found)
    End Sub

    Public Sub RemoveAll()
        For Each G As OPCGroup In m_Groups
            G.Close()
        Next
        m_Groups.Clear()
    End Sub
End Class

''' <summary>
''' One group of items. While active and subscribed it raises DataChange, on the thread that
''' created it, at its UpdateRate, for the items whose value or quality changed since its last
''' report.
''' </summary>
Public Class OPCGroup
    Private Shared NextHandle As Integer
    Private WithEvents UpdateTimer As New Windows.Forms.Timer
    Private m_UpdateRate As Integer
    Private m_PendingRefresh As Integer?

    Public Name As String
    Public IsActive As Boolean
    Public IsSubscribed As Boolean
    Public DeadBand As Single
    Public ReadOnly ServerHandle As Integer
    Public ReadOnly OPCItems As OPCItems

    Public Event DataChange(ByVal TransactionID As Integer, ByVal NumItems As Integer, ByRef ClientHandles As Array, ByRef ItemValues As Array, ByRef Qualities As Array, ByRef TimeStamps As Array)
    Public Event AsyncWriteComplete(ByVal TransactionID As Integer, ByVal NumItems As Integer, ByRef ClientHandles As Array, ByRef Errors As Array)

    Friend Sub New(ByVal ServerName As String, ByVal GroupName As String, ByVal Active As Boolean, ByVal Rate As Integer, ByVal Deadband As Single)
        NextHandle += 1
        ServerHandle = NextHandle
        Name = GroupName
        IsActive = Active
        DeadBand = Deadband
        OPCItems = New OPCItems(ServerName)
        UpdateRate = Rate
        UpdateTimer.Start()
    End Sub

    Public Property UpdateRate() As Integer
        Get
            Return m_UpdateRate
        End Get
        Set(ByVal Value As Integer)
            m_UpdateRate = Math.Max(Value, 10)
            UpdateTimer.Interval = m_UpdateRate
        End Set
    End Property

    Friend Sub Close()
        IsSubscribed = False
        UpdateTimer.Dispose()
    End Sub

    ''' <summary>
    ''' Reads each item from the device into its cached value. Values, Errors, Qualities and
    ''' TimeStamps come back indexed from 1.
    ''' </summary>
    Public Sub SyncRead(ByVal Source As Short, ByVal NumItems As Integer, ByRef ServerHandles As Array, ByRef Values As Array, ByRef Errors As Array, Optional ByRef Qualities As Object = Nothing, Optional ByRef TimeStamps As Object = Nothing)
        Dim ValueArr(NumItems) As Object, ErrorArr(NumItems) As Integer, QualityArr(NumItems) As Integer, TimeArr(NumItems) As Date
        For I As Integer = 1 To NumItems
            Dim Item As OPCItem = OPCItems.ByHandle(CInt(ServerHandles(I)))
            If Item Is Nothing Then
                ErrorArr(I) = OPCError.OPC_E_INVALIDHANDLE
            Else
                ' The Source argument is ignored here: the item always takes the device's current
                ' value, whereas the automation library, given the cache as source, returns the
                ' server's cached value.
                Item.Read(Source)
                ValueArr(I) = Item.Value : QualityArr(I) = Item.Quality : TimeArr(I) = Item.TimeStamp
            End If
        Next
        Values = ValueArr : Errors = ErrorArr : Qualities = QualityArr : TimeStamps = TimeArr
    End Sub

    Public Sub SyncWrite(ByVal NumItems As Integer, ByRef ServerHandles As Array, ByRef Values As Array, ByRef Errors As Array)
        Errors = WriteItems(NumItems, ServerHandles, Values)
    End Sub

    ''' <summary>
    ''' Writes the items, then reports the outcome through AsyncWriteComplete.
    ''' </summary>
    Public Sub AsyncWrite(ByVal NumItems As Integer, ByRef ServerHandles As Array, ByRef Values As Array, ByRef Errors As Array, ByVal TransactionID As Integer, ByRef CancelID As Integer)
        Dim ItemErrors() As Integer = WriteItems(NumItems, ServerHandles, Values)
        Errors = ItemErrors
        Dim ClientHandles(NumItems) As Integer
        For I As Integer = 1 To NumItems
            Dim Item As OPCItem = OPCItems.ByHandle(CInt(ServerHandles(I)))
            If Item IsNot Nothing Then ClientHandles(I) = Item.ClientHandle
        Next
        CancelID = TransactionID
        ' AsyncWriteComplete is raised here, before AsyncWrite returns and on the caller's own
        ' thread; the automation library returns at once and raises the event later, when the
        ' server reports that the write is done.
        RaiseEvent AsyncWriteComplete(TransactionID, NumItems, ClientHandles, ItemErrors)
    End Sub

    ''' <summary>
    ''' Asks for a DataChange report of all the group's items at the next update.
    ''' </summary>
    Public Sub AsyncRefresh(ByVal Source As Short, ByVal TransactionID As Integer, ByRef CancelID As Integer)
        If Not IsActive Then Throw OPCError.Raise(OPCError.E_FAIL)
        m_PendingRefresh = TransactionID
        CancelID = TransactionID
    End Sub

    Private Function WriteItems(ByVal NumItems As Integer, ByVal ServerHandles As Array, ByVal Values As Array) As Integer()
        Dim ErrorArr(NumItems) As Integer
        For I As Integer = 1 To NumItems
            Dim Item As OPCItem = OPCItems.ByHandle(CInt(ServerHandles(I)))
            If Item Is Nothing Then
                ErrorArr(I) = OPCError.OPC_E_INVALIDHANDLE
                Continue For
            End If
            Try
                Item.Write(Values(I))
            Catch ex As Runtime.InteropServices.COMException
                ErrorArr(I) = ex.ErrorCode
            End Try
        Next
        Return ErrorArr
    End Function

    Private Sub UpdateTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles UpdateTimer.Tick
        If Not IsActive Then Exit Sub
        Dim Refresh As Boolean = m_PendingRefresh.HasValue
        If Not (IsSubscribed OrElse Refresh) Then Exit Sub
        Dim TransactionID As Integer = If(Refresh, m_PendingRefresh.Value, 0)
        m_PendingRefresh = Nothing
        Dim Changed As List(Of OPCItem) = OPCItems.TakeChanged(Refresh)
        If Changed.Count = 0 Then Exit Sub
        Dim ClientHandles As Array = OneBased(GetType(Integer), Changed.Count)
        Dim ItemValues As Array = OneBased(GetType(Object), Changed.Count)
        Dim Qualities As Array = OneBased(GetType(Integer), Changed.Count)
        Dim TimeStamps As Array = OneBased(GetType(Date), Changed.Count)
        For I As Integer = 1 To Changed.Count
            Dim Item As OPCItem = Changed(I - 1)
            ClientHandles.SetValue(Item.ClientHandle, I)
            ItemValues.SetValue(Item.Value, I)
            Qualities.SetValue(Item.Quality, I)
            TimeStamps.SetValue(Item.TimeStamp, I)
        Next
        RaiseEvent DataChange(TransactionID, Changed.Count, ClientHandles, ItemValues, Qualities, TimeStamps)
    End Sub

    Private Shared Function OneBased(ByVal ElementType As Type, ByVal Count As Integer) As Array
        Return Array.CreateInstance(ElementType, New Integer() {Count}, New Integer() {1})
    End Function
End Class
