Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports System.ComponentModel
Imports System.Drawing.Design

Public Class StateSelectorDesigner
	Inherits ControlDesigner

	' This is the main design time controller wrapper for the current inherited class.
	Private m_Lists As DesignerActionListCollection

	Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
		Get
			' Built once and cached, so every request gets the same action list.
			If m_Lists Is Nothing Then
				m_Lists = New DesignerActionListCollection
				m_Lists.Add(New StateSelectorActionList(Component))
			End If
			Return m_Lists
		End Get
	End Property
End Class
