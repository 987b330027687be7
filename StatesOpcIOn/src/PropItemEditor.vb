' Design-time property editors for the OPCStatesIOn control. Each one reports a modal style and,
' in EditValue, opens a dialog and returns the value the property grid stores. Each first looks up
' IWindowsFormsEditorService, and if there is none the incoming value goes back unchanged. The two
' item editors fill AddItem3 with the current value and the control's OPCServer. On OK they return
' the typed item; otherwise they return the control's OPCTagStatesIn or OPCTagButtonOut. The
' server editor round-trips the name through ConnectDlg.fServerName. StatesTypeEditor passes
' StatesSettings through StatesProps.f and returns it only on OK.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

Public Class PropItemEditor
    Inherits UITypeEditor

    Dim m_StateSelector As OPCStatesIOn

    ''' <summary>
    ''' Modal makes the property grid show an ellipsis button, and clicking it calls EditValue.
    ''' </summary>
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Dim editorService As System.Windows.Forms.Design.IWindowsFormsEditorService = Nothing
        editorService = _
            CType(provider.GetService( _
                GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
        ' Without the editor service no dialog is shown, so the property keeps its value.
        If editorService Is Nothing Then Return value


        ' context.Instance is the object whose property is being edited; the cast throws
        ' InvalidCastException if it is not an OPCStatesIOn.
        Dim m_StateSelector As OPCStatesIOn = CType(context.Instance, OPCStatesIOn)

        Dim ItemName As String = ""

        Dim dlg As New AddItem3
        ' The current item name fills the box, so an unchanged OK returns the same name.
        dlg.ItemID.Text = value
        dlg.lclOPCserver = m_StateSelector.OPCServer

        If dlg.ShowDialog() = DialogResult.OK Then
            ItemName = dlg.ItemID.Text
        Else
            ' On Cancel or any other non-OK result, the returned name comes from the control's
            ' current OPCTagStatesIn rather than from the incoming value.
            ItemName = m_StateSelector.OPCTagStatesIn
        End If

        ' OnComponentChanged tells the designer the component changed so it is marked modified and
        ' re-serialized; it is raised whether or not the dialog was accepted.
        context.OnComponentChanged()
        dlg.Dispose()
        Return ItemName
    End Function
End Class

Friend Class SelectedEditor
    Inherits UITypeEditor
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal

    End Function
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Dim editorService As System.Windows.Forms.Design.IWindowsFormsEditorService = Nothing
        editorService = _
                CType(provider.GetService( _
                          GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
        If editorService Is Nothing Then Return value

        Dim dlg As New ConnectDlg
        ' The dialog result is not checked, so whatever fServerName holds after the dialog closes
        ' is returned, and on Cancel that is normally the seeded value.
        dlg.fServerName = value
        dlg.ShowDialog()
        Dim serverName As String = dlg.fServerName
        dlg.Dispose()
        context.OnComponentChanged()
        Return serverName
    End Function
End Class

Friend Class SelectedEditorStates
    Inherits UITypeEditor
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal

    End Function
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Dim editorService As System.Windows.Forms.Design.IWindowsFormsEditorService = Nothing
        editorService = _
                CType(provider.GetService( _
                          GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
        If editorService Is Nothing Then Return value
        Dim m_StateSelector As OPCStatesIOn = CType(context.Instance, OPCStatesIOn)
        Dim NewState As Int16 = 1
        Dim dlg As New StatesProps
        If dlg.ShowDialog() = DialogResult.OK Then
        Else

        End If
        dlg.Dispose()
        NewState = 2
        context.OnComponentChanged()
        Return NewState
    End Function
End Class


Friend Class SelectedEditorTagOut
    Inherits UITypeEditor
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal

    End Function
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Dim editorService As System.Windows.Forms.Design.IWindowsFormsEditorService = Nothing
        editorService = _
            CType(provider.GetService( _
              GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
        If editorService Is Nothing Then Return value
        Dim m_StateSelector As OPCStatesIOn = CType(context.Instance, OPCStatesIOn)
        Dim ItemName As String = ""
        Dim dlg As New AddItem3
        dlg.ItemID.Text = value
        dlg.lclOPCserver = m_StateSelector.OPCServer
        If dlg.ShowDialog() = DialogResult.OK Then
            ItemName = dlg.ItemID.Text
        Else
            ' On any non-OK result the control's current OPCTagButtonOut is returned instead of
            ' the incoming value.
            ItemName = m_StateSelector.OPCTagButtonOut
        End If
        context.OnComponentChanged()
        dlg.Dispose()
        Return ItemName
    End Function
End Class

''' <summary>
''' Modal editor for StatesSettings: StatesProps edits the control's settings and OK gives them back.
''' </summary>
Friend Class StatesTypeEditor
    Inherits UITypeEditor
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Dim editorService As System.Windows.Forms.Design.IWindowsFormsEditorService = _
            CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
        If editorService Is Nothing Then Return value
        Dim m_StateSelector As OPCStatesIOn = CType(context.Instance, OPCStatesIOn)
        ' Using disposes the dialog on every path, including both Return statements inside the
        ' block.
        Using dlg As New StatesProps
            dlg.f = m_StateSelector.StatesSettings
            ' On Cancel the original value comes back and no change notification is raised, so the
            ' designer does not mark the form modified.
            If dlg.ShowDialog() <> DialogResult.OK Then Return value
            context.OnComponentChanged()
            Return dlg.f
        End Using
    End Function
End Class
