' Stand-in for the OPC DA automation library and the OPC server behind it: the server object.
''' <summary>
''' A connection to one simulated OPC server of this node.
''' </summary>
Public Class OPCServer
    Private m_Groups As OPCGroups
    Private m_ServerName As String
    Private ReadOnly m_StartTime As Date = Now

    Public Event ServerShutDown(ByVal Reason As String)

    ''' <summary>
    ''' An unknown name raises a COMException whose HRESULT GetErrorString explains.
    ''' </summary>
    Public Sub Connect(ByVal ProgID As String, Optional ByVal Node As Object = Nothing)
        If Not SimulatedDevice.HasServer(ProgID) Then Throw OPCError.Raise(OPCError.REGDB_E_CLASSNOTREG)
        If m_Groups IsNot Nothing Then m_Groups.RemoveAll()
        m_ServerName = ProgID
        m_Groups = New OPCGroups(ProgID)
    End Sub

    Public Sub Disconnect()
        If m_Groups Is Nothing Then Throw OPCError.Raise(OPCError.E_FAIL)
        m_Groups.RemoveAll()
        m_Groups = Nothing
        m_ServerName = Nothing
    End Sub

    ''' <summary>
    ''' The server names of the node, in an array whose first index is 1.
    ''' </summary>
    Public Function GetOPCServers(Optional ByVal Node As Object = Nothing) As Object
        Dim Names() As String = SimulatedDevice.ServerNames()
        Dim Result As Array = Array.CreateInstance(GetType(String), New Integer() {Names.Length}, New Integer() {1})
        For I As Integer = 0 To Names.Length - 1
            Result.SetValue(Names(I), I + 1)
        Next
        Return Result
    End Function

    Public ReadOnly Property OPCGroups() As OPCGroups
        Get
            If m_Groups Is Nothing Then Throw OPCError.Raise(OPCError.E_FAIL)
            Return m_Groups
        End Get
    End Property

    Public Function CreateBrowser() As OPCBrowser
        If m_ServerName Is Nothing Then Throw OPCError.Raise(OPCError.E_FAIL)
        Return New OPCBrowser(SimulatedDevice.ItemIDs(m_ServerName))
    End Function

    Public Function GetErrorString(ByVal ErrorCode As Integer) As String
        Return OPCError.Describe(ErrorCode)
    End Function

    Public ReadOnly Property StartTime() As Date
        Get
            Return m_StartTime
        End Get
    End Property

    Public ReadOnly Property CurrentTime() As Date
        Get
            Return Now
        End Get
    End Property

    Public ReadOnly Property LastUpdateTime() As Date
        Get
            Return Now
        End Get
    End Property

    Public ReadOnly Property MajorVersion() As Short
        Get
            Return 2
        End Get
    End Property

    Public ReadOnly Property MinorVersion() As Short
        Get
            Return 5
        End Get
    End Property

    Public ReadOnly Property BuildNumber() As Short
        Get
            Return 1
        End Get
    End Property

    Public ReadOnly Property VendorInfo() As String
        Get
            Return "Stand-in OPC DA server"
        End Get
    End Property

    ''' <summary>
    ''' 1 (OPCRunning) while connected, 6 (OPCDisconnected) otherwise.
    ''' </summary>
    Public ReadOnly Property ServerState() As Integer
        Get
            Return If(m_ServerName Is Nothing, 6, 1)
        End Get
    End Property
End Class

''' <summary>
''' The creatable class behind OPCServer.
''' </summary>
Public Class OPCServerClass
    Inherits OPCServer
End Class
