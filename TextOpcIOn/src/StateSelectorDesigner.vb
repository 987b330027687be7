' Supplies a control designer that offers a StateSelectorActionList for the designed component as
' its designer action list.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design

Public Class StateSelectorDesigner
  Inherits ControlDesigner

  Private m_Lists As DesignerActionListCollection

  Overrides ReadOnly Property ActionLists() _
      As DesignerActionListCollection
    Get
      ' The collection is built on the first request and cached, so later requests get the same
      ' instance.
      If m_Lists Is Nothing Then
        m_Lists = New DesignerActionListCollection
        m_Lists.Add( _
            New StateSelectorActionList(Me.Component))
      End If
      Return m_Lists
    End Get
  End Property


End Class
