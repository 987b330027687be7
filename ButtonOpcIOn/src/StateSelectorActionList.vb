' Supplies designer smart-tag actions for an OPCButtonIOn. The constructor casts the component and
' caches the designer action UI service. DoResetMap clears the control's Map property through its
' property descriptor. GetSortedActionItems builds the panel's item list, which holds only an
' Appearance header.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.ComponentModel.Design

Public Class StateSelectorActionList
	Inherits DesignerActionList

	Private m_StateSelector As OPCButtonIOn
	Private m_DesignerService As DesignerActionUIService = Nothing


	Public Sub New(ByVal component As IComponent)
		MyBase.New(component)
		' Throws InvalidCastException if the component is not an OPCButtonIOn.
		m_StateSelector = CType(component, OPCButtonIOn)
		m_DesignerService = CType(GetService(GetType(DesignerActionUIService)), DesignerActionUIService)
	End Sub


	'---------------------------------------------
	' This region includes methods provided for the IDE's designer service.
	'---------------------------------------------
	Public Sub DoResetMap()
		Me.SetControlProperty("Map", Nothing)
	End Sub

	Public Sub DoSelectAll()
	End Sub

	Public Sub DoDeselectAll()
	End Sub

	Public Sub DoToggleAll()
	End Sub

	Private Sub SetControlProperty(ByVal property_name As String, ByVal value As Object)
		' The value is set through the property descriptor so the designer can track it. An
		' unknown name makes the lookup yield Nothing, so SetValue then fails.
		TypeDescriptor.GetProperties(m_StateSelector) _
		  (property_name).SetValue(m_StateSelector, value)
	End Sub 'SetControlProperty

	'------------------------------------------
	' This method provided for the IDE's designer service
	'------------------------------------------
	Public Overrides Function GetSortedActionItems() As DesignerActionItemCollection
		Dim coll As New DesignerActionItemCollection
		coll.Add(New DesignerActionHeaderItem("Appearance"))

		Return coll
	End Function
End Class
