' Provides a modal property editor that lets the user pick an item ID for a CtOPCTextIOn control
' through an AddItem3 dialog. The dialog starts from the current value and the control's
' OPCServer.
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports System.Windows.Forms
Imports System

Public Class PropItemEditor
    Inherits UITypeEditor
    Private m_StateSelector As CtOPCTextIOn

    ' Indicate that we display a modal UI. 
    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    ' Display the modal UI. 
    Public Overrides Function EditValue(context As ITypeDescriptorContext, _
    provider As IServiceProvider, ByVal value As Object) As Object
        ' Get the editor service. 
        Dim edSvc As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)

        ' With no editor service available, the incoming value is returned unchanged and no dialog
        ' opens.
        If edSvc Is Nothing Then Return value

        ' Display the UI and get the selection.
        Dim m_StateSelector As CtOPCTextIOn = DirectCast(context.Instance, CtOPCTextIOn)
        Dim sTagName As String = ""

        Dim frm As New AddItem3()
        frm.ItemID.Text = CType(value, String)

        frm.lclOPCserver = m_StateSelector.OPCServer
        ' On OK the dialog's item text becomes the result. On any other result the control's
        ' current OPCioTagName is returned, not the value passed in.
        If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            sTagName = frm.ItemID.Text
        Else
            sTagName = m_StateSelector.OPCioTagName

        End If
        ' The change notification is raised whether the dialog was accepted or cancelled.
        context.OnComponentChanged()
        frm.Dispose()

        Return sTagName
    End Function
End Class
