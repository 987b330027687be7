' Stand-in for the OPC DA automation library and the OPC server behind it: the device side.
' The servers and their tags come from OPCServers.txt beside this assembly; tag values are held
' per server name for the whole process, so every OPCServer connected to a name sees the same ones.
Imports System.IO
Imports System.Globalization

''' <summary>
''' The tags of the simulated servers. A test plays the device with SetTag.
''' </summary>
Public NotInheritable Class SimulatedDevice
    Friend Class Tag
        Public ItemID As String
        Public DataType As Type
        Public Value As Object
        Public Quality As Integer = OPC_QUALITY_GOOD
        Public TimeStamp As Date = Now
    End Class

    Friend Const OPC_QUALITY_GOOD As Integer = 192
    Private Shared ReadOnly Lock As New Object
    Private Shared Servers As Dictionary(Of String, Dictionary(Of String, Tag))

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Sets a tag's value and quality as the device reports them; the value keeps the tag's type.
    ''' </summary>
    Public Shared Sub SetTag(ByVal ServerName As String, ByVal ItemID As String, ByVal Value As Object, Optional ByVal Quality As Integer = OPC_QUALITY_GOOD)
        Dim T As Tag = FindTag(ServerName, ItemID)
        If T Is Nothing Then Throw New ArgumentException("Unknown tag " & ServerName & " " & ItemID)
        Store(T, Value, Quality)
    End Sub

    Friend Shared Function ServerNames() As String()
        SyncLock Lock
            Load()
            Return New List(Of String)(Servers.Keys).ToArray()
        End SyncLock
    End Function

    Friend Shared Function ItemIDs(ByVal ServerName As String) As String()
        SyncLock Lock
            Load()
            Return New List(Of String)(Servers(ServerName).Keys).ToArray()
        End SyncLock
    End Function

    Friend Shared Function HasServer(ByVal ServerName As String) As Boolean
        SyncLock Lock
            Load()
            Return ServerName IsNot Nothing AndAlso Servers.ContainsKey(ServerName)
        End SyncLock
    End Function

    Friend Shared Function FindTag(ByVal ServerName As String, ByVal ItemID As String) As Tag
        SyncLock Lock
            Load()
            Dim Tags As Dictionary(Of String, Tag) = Nothing
            Dim T As Tag = Nothing
            If ServerName IsNot Nothing AndAlso ItemID IsNot Nothing AndAlso Servers.TryGetValue(ServerName, Tags) Then Tags.TryGetValue(ItemID, T)
            Return T
        End SyncLock
    End Function

    ''' <summary>
    ''' Writes a value as a server does: turned into the tag's type, or OPC_E_BADTYPE.
    ''' </summary>
    Friend Shared Sub Store(ByVal T As Tag, ByVal Value As Object, ByVal Quality As Integer)
        Dim Converted As Object
        Try
            Converted = Convert.ChangeType(Value, T.DataType, CultureInfo.InvariantCulture)
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            Throw OPCError.Raise(OPCError.OPC_E_BADTYPE)
        End Try
        SyncLock Lock
            T.Value = Converted
            T.Quality = Quality
            T.TimeStamp = Now
        End SyncLock
    End Sub

    Private Shared Sub Load()
        If Servers IsNot Nothing Then Exit Sub
        Servers = New Dictionary(Of String, Dictionary(Of String, Tag))
        Dim DataFile As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(SimulatedDevice).Assembly.CodeBase).LocalPath), "OPCServers.txt")
        For Each Line As String In File.ReadAllLines(DataFile)
            If Line.Trim() = "" OrElse Line.StartsWith("#") Then Continue For
            Dim Fields() As String = Line.Split(ControlChars.Tab)
            If Not Servers.ContainsKey(Fields(0)) Then Servers.Add(Fields(0), New Dictionary(Of String, Tag))
            Dim T As New Tag With {.ItemID = Fields(1), .DataType = Type.GetType("System." & Fields(2), True)}
            T.Value = Convert.ChangeType(Fields(3), T.DataType, CultureInfo.InvariantCulture)
            Servers(Fields(0)).Add(T.ItemID, T)
        Next
    End Sub
End Class

''' <summary>
''' The OPC error codes this server gives, raised as COMException as the automation library does.
''' </summary>
Friend Module OPCError
    Public Const OPC_E_INVALIDHANDLE As Integer = &HC0040001
    Public Const OPC_E_BADTYPE As Integer = &HC0040004
    Public Const OPC_E_UNKNOWNITEMID As Integer = &HC0040007
    Public Const OPC_E_INVALIDITEMID As Integer = &HC0040008
    Public Const REGDB_E_CLASSNOTREG As Integer = &H80040154
    Public Const E_FAIL As Integer = &H80004005

    Public Function Describe(ByVal Code As Integer) As String
        Select Case Code
            Case OPC_E_INVALIDHANDLE : Return "The value of the handle is invalid."
            Case OPC_E_BADTYPE : Return "The server cannot convert the data between the requested data type and the canonical data type."
            Case OPC_E_UNKNOWNITEMID : Return "The item ID is not defined in the server address space."
            Case OPC_E_INVALIDITEMID : Return "The item ID does not conform to the server's syntax."
            Case REGDB_E_CLASSNOTREG : Return "Class not registered: no OPC server of that name is on this node."
            Case E_FAIL : Return "Unspecified error."
            Case 0 : Return "The operation succeeded."
        End Select
        Return "Unknown error 0x" & Hex(Code)
    End Function

    Public Function Raise(ByVal Code As Integer) As Runtime.InteropServices.COMException
        Return New Runtime.InteropServices.COMException(Describe(Code), Code)
    End Function
End Module
