Imports System.Windows.Forms.Design
Imports System.ComponentModel

Public Class StateSelectorEditor
	Inherits WindowsFormsComponentEditor

	'This is the general designer tabbed property pages directly invoked from the toolbox
	' For obvious reasons all states here required in one form.

	' The UILINK from designer has been removed. You get here only from the ComponentEditor if the control does
	' not have only one single visible property.

	Protected Overrides Function GetComponentEditorPages() As Type()
		' Dim res(0) makes a one-element array, so the editor shows the single page ppBasicsN.
		Dim res(0) As Type
		res(0) = GetType(ppBasicsN)
		Return res
	End Function

	''' <summary>
	''' Index into the page array; it must stay within its bounds.
	''' </summary>
	Protected Overrides Function GetInitialComponentEditorPageIndex() As Integer
		Return 0
	End Function
End Class
