' Provides a modal property-grid editor for an OPCButtonIOn item address. It opens an AddItem3
' dialog seeded with the current value and the control's OPCServer. On OK it returns the dialog's
' item ID, and otherwise it falls back to the control's OutAddress.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

Public Class PropItemEditor
	Inherits UITypeEditor

	' will provide data for modifying the ItemDisplayName of an OutItem
	Private m_StateSelector As OPCButtonIOn

	Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As _
																	UITypeEditorEditStyle
		Return UITypeEditorEditStyle.Modal
	End Function 'GetEditStyle

	Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, _
	  ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
		Dim WindowsFormsService As IWindowsFormsEditorService

		' Get a WindowsFormsEditorService object. 
		WindowsFormsService = provider.GetService( _
		  GetType(System.Windows.Forms.Design.IWindowsFormsEditorService))

		If WindowsFormsService Is Nothing Then
			' With no editor service available, no dialog is shown and the value stays unchanged.
			Return value
		End If

		Dim dstate As OPCButtonIOn = CType(context.Instance, OPCButtonIOn)
		Dim CurVal As String = ""
		Dim LoadDlg As New AddItem3

		' Feed the dialog the prior name
		LoadDlg.ItemID.Text = value

		LoadDlg.lclOPCserver = dstate.OPCServer

		If LoadDlg.ShowDialog() = DialogResult.OK Then
			CurVal = LoadDlg.ItemID.Text
		Else
			' Cancelling returns the control's OutAddress rather than the incoming value.
			CurVal = dstate.OutAddress
		End If

		' The designer is notified on both the OK and the cancel paths.
		context.OnComponentChanged()
		LoadDlg.Dispose()
		Return CurVal
	End Function 'EditValue
End Class 'PropItemEditor
