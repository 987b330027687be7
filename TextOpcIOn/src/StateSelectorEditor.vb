Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports System.ComponentModel.Design.Serialization

Public Class StateSelectorActionList
    Inherits DesignerActionList
    Private m_StateSelector As CtOPCTextIOn
    Private m_DesignerService As DesignerActionUIService = Nothing

    ''' <summary>
    ''' The component must be a CtOPCTextIOn, or the cast below throws InvalidCastException.
    ''' </summary>
    Public Sub New(ByVal component As System.ComponentModel.IComponent)

        MyBase.New(component)

        ' save a reference to the Control we'll be wrapping up
        m_StateSelector = CType(component, CtOPCTextIOn)

        ' save a reference to the designer action service
        m_DesignerService = CType(GetService( _
         GetType(System.ComponentModel.Design.DesignerActionUIService)),  _
         DesignerActionUIService)

    End Sub

    ' define properties and methods of the control
    ' that we would like to make available through the helper

    Public Sub DoResetMap()
        SetControlProperty("Map", Nothing)
    End Sub

    Public Sub DoSelectAll()

    End Sub

    Public Sub DoDeselectAll()

    End Sub

    Public Sub DoToggleAll()

    End Sub

    ' get and set the properties of the control we're wrapping
    Private Sub SetControlProperty(ByVal property_name As String, ByVal value As Object)

        ' Setting through the property descriptor rather than the field lets the designer see
        ' the change. If the control has no property with this name, the lookup yields Nothing
        ' and this line throws.
        TypeDescriptor.GetProperties(m_StateSelector)(property_name).SetValue(m_StateSelector, value)

    End Sub

    ' implement the GetSortedActionItems() method
    Public Overrides Function GetSortedActionItems() As DesignerActionItemCollection

        Dim items As New DesignerActionItemCollection()

        ' add the header

        items.Add(New DesignerActionHeaderItem("Appearance"))

        Return items

    End Function


End Class


Public Class StateSelectorEditor
    Inherits WindowsFormsComponentEditor
    Protected Overrides Function GetComponentEditorPages() As Type()
        ' In VB, pg(0) declares an upper bound of 0, so the array has exactly one slot.
        Dim pg(0) As Type

        pg(0) = GetType(ppBasics)

        Return pg
    End Function

    Protected Overrides Function GetInitialComponentEditorPageIndex() As Integer

        ' This must stay a valid index into the array from GetComponentEditorPages, so 0 opens
        ' ppBasics.
        Return 0


    End Function

End Class
