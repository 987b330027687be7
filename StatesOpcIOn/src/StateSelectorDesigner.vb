' Smart-tag support for OPCStatesIOn at design time. StateSelectorDesigner builds one action list
' when ActionLists is first read and caches it for later reads. The list changes control
' properties by name through TypeDescriptor, and its panel holds only an "Appearance" header.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Public Class StateSelectorDesigner
    Inherits ControlDesigner

    Dim m_Lists As DesignerActionListCollection

    Public Overrides ReadOnly Property ActionLists() As System.ComponentModel.Design.DesignerActionListCollection
        Get
            ' Built once and cached, so every later read returns the same collection and the same
            ' action list instance.
            If m_Lists Is Nothing Then
                m_Lists = New DesignerActionListCollection
                m_Lists.Add(New StateSelectorActionList(Me.Component))
            End If
            Return m_Lists
        End Get

    End Property

End Class

Public Class StateSelectorActionList
    Inherits DesignerActionList

    Dim m_StateSelector As OPCStatesIOn
    Dim m_DesignerService As DesignerActionUIService = Nothing

    Public Sub New(ByVal component As IComponent)
        MyBase.New(component)
        ' The cast throws InvalidCastException if the designer is attached to a component that is
        ' not an OPCStatesIOn.
        m_StateSelector = CType(component, OPCStatesIOn)
        m_DesignerService = CType(GetService(GetType(DesignerActionUIService)), DesignerActionUIService)

    End Sub

    Public Sub DoResetMap()
        'Clear the map.
        SetControlProperty("Map", Nothing)

    End Sub

    Public Sub DoSelectAll()

    End Sub

    Public Sub DoDeselectAll()

    End Sub

    Public Sub DoToggleAll()

    End Sub

    Private Sub SetControlProperty(ByVal property_name As String, ByVal value As Object)
        ' Setting the value through the PropertyDescriptor, not by direct assignment, raises the
        ' designer's change notifications, so undo and serialization see the change. An unknown
        ' name makes Item return Nothing and this line throw NullReferenceException.
        TypeDescriptor.GetProperties(m_StateSelector).Item(property_name).SetValue(m_StateSelector, value)
    End Sub

    Public Overrides Function GetSortedActionItems() As System.ComponentModel.Design.DesignerActionItemCollection
        Dim items As New DesignerActionItemCollection()
        items.Add(New DesignerActionHeaderItem("Appearance"))
        Return items
    End Function


End Class
