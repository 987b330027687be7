Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

''' <summary>
''' Modal property-grid editor for the server name; it shows ConnectDlg and returns what fServerName
''' holds when the dialog closes.
''' </summary>
Class SelectedEditor
	Inherits UITypeEditor

	' Provides the UI with which we set an editor modally.
	' It obtains the editorservice by way of an implementation of UITypeEditor

	Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
		' Modal puts an ellipsis button in the grid, and clicking it runs EditValue.
		Return UITypeEditorEditStyle.Modal
	End Function

	Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
		Dim WindowsFormsService As IWindowsFormsEditorService

		' Get a WindowsFormsEditorService object. 
		WindowsFormsService = provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService))

		' No editor service means no design host, so the value is kept as it is.
		If WindowsFormsService Is Nothing Then
			Return value
		End If

		Dim fBox As New ConnectDlg

		' Transfer whatever data we can pick up to it,  we may consider reading it here,
		' but I am taking the design strategy that this should come in the form of properties
		' of the control, when present. We may opt to examine the control via a DesignTime object for 
		' other information - typically the control name and its public properties - a preset OPCserver(s)
		' for example, to pre-populate this form, all depending on the control state at the time. If you
		' click Configure on the control in the first place, you already have all of this at the design 
		' time control. I contend there is value in being able to examine the prior settings -perhaps changing an 
		' attribute to a Lock in the control so it can no longer be edited would for an example remove such a setting from
		' the design time control. Its up to you.

		fBox.fServerName = value

		' Send our UI form object to the screen
		fBox.ShowDialog()

		' retained edits are through the object.

		Dim retvalue As String = fBox.fServerName
		fBox.Dispose()

		' This command forces Update By verb from the IDE tHat really only applies to
		' a property we have just edited with a modern keystring value. So -  far so good...
		context.OnComponentChanged()

		' The dialog result is not checked, so OK and cancel both return fServerName as the dialog
		' leaves it.
		Return retvalue

	End Function

End Class
