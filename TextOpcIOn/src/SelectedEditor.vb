Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Windows.Forms.Design

''' <summary>
''' Edits a string property through a modal ConnectDlg: the incoming value seeds its fServerName,
''' and the name it holds after closing becomes the returned value.
''' </summary>
Class SelectedEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As [Object]) As [Object]
        Dim service As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)

        ' Without the editor service no dialog can be shown, so the value comes back unchanged.
        If service Is Nothing Then
            Return value
        End If
        Dim dlg As New ConnectDlg()

        dlg.fServerName = CStr(value)
        ' The dialog result is not checked. Whatever fServerName holds after the dialog closes is
        ' returned.
        dlg.ShowDialog()
        value = dlg.fServerName
        dlg.Dispose()
        ' Raised on every path that showed the dialog, even when the name did not change.
        context.OnComponentChanged()

        Return value

    End Function
End Class
