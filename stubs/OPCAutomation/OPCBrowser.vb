' Stand-in for the OPC DA automation library and the OPC server behind it: the address space browser.
''' <summary>
''' Browses a server's tags as a tree whose branches and leaves come from the dotted item IDs.
''' </summary>
Public Class OPCBrowser
    Private ReadOnly m_ItemIDs() As String
    Private ReadOnly m_Position As New List(Of String)
    Private m_Listed As New List(Of String)

    Public Property Organization As Integer = 1
    Public Property Filter As String = ""
    Public Property DataType As Short
    Public Property AccessRights As Integer

    Friend Sub New(ByVal ItemIDs() As String)
        m_ItemIDs = ItemIDs
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return m_Listed.Count
        End Get
    End Property

    ''' <summary>
    ''' The name at a position from 1 in the list that ShowBranches or ShowLeafs made last.
    ''' </summary>
    Public Function Item(ByVal ItemSpecifier As Object) As String
        Dim Index As Integer = CInt(ItemSpecifier)
        If Index < 1 OrElse Index > m_Listed.Count Then Throw OPCError.Raise(OPCError.E_FAIL)
        Return m_Listed(Index - 1)
    End Function

    Public Sub MoveToRoot()
        m_Position.Clear()
    End Sub

    Public Sub MoveDown(ByVal Branch As String)
        If Not Children(True).Contains(Branch) Then Throw OPCError.Raise(OPCError.E_FAIL)
        m_Position.Add(Branch)
    End Sub

    Public Sub MoveUp()
        If m_Position.Count > 0 Then m_Position.RemoveAt(m_Position.Count - 1)
    End Sub

    Public Sub ShowBranches()
        m_Listed = Children(True)
    End Sub

    Public Sub ShowLeafs(Optional ByVal Flat As Object = Nothing)
        m_Listed = Children(False)
    End Sub

    Public Function GetItemID(ByVal Leaf As String) As String
        Return String.Join(".", m_Position.Concat(New String() {Leaf}).ToArray())
    End Function

    ''' <summary>
    ''' The distinct names one level below the position: branches, or leaves matching Filter.
    ''' </summary>
    Private Function Children(ByVal Branches As Boolean) As List(Of String)
        Dim Names As New List(Of String)
        For Each ID As String In m_ItemIDs
            Dim Parts() As String = ID.Split("."c)
            If Parts.Length <= m_Position.Count Then Continue For
            If Not Parts.Take(m_Position.Count).SequenceEqual(m_Position) Then Continue For
            Dim IsBranch As Boolean = Parts.Length > m_Position.Count + 1
            Dim Name As String = Parts(m_Position.Count)
            If IsBranch <> Branches OrElse Names.Contains(Name) Then Continue For
            If Branches OrElse Filter = "" OrElse Name Like Filter Then Names.Add(Name)
        Next
        Return Names
    End Function
End Class

''' <summary>
''' A list of item IDs; declared by the callers, with no member that they call.
''' </summary>
Public Class OPCItemIDs
End Class
