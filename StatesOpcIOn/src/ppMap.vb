' Component editor page with a caption box, an instruction label and a "States Settings" button.
' LoadComponent caches the edited OPCStatesIOn. The button opens a StatesProps dialog held in a
' field, filled from the control's _States1, and marks the page dirty on OK. SaveComponent copies
' that dialog's f back into _States1, so the shared dialog links the button's edit to the save.
' LoadComponent must run before the button is clicked, or m_StateSelector is Nothing.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
<ToolboxItem(False)> _
Class ppMap
    Inherits ComponentEditorPage

    Dim m_StateSelector As OPCStatesIOn
    Private lblMap As System.Windows.Forms.Label
    Private WithEvents lblMapLoaded As System.Windows.Forms.Label
    Private WithEvents txtCaption As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SelectItems1 As System.Windows.Forms.Button
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Private dlgSelectMap As System.Windows.Forms.OpenFileDialog
    Private lblBorderColor As System.Windows.Forms.Label
    Private lblSelectedColor As System.Windows.Forms.Label
    Private lblDeselectedColor As System.Windows.Forms.Label
    Private lblLineStyle As System.Windows.Forms.Label
    ''' <summary>
    ''' Created once per page and reused, so f keeps the last edited settings across button clicks
    ''' until SaveComponent reads it.
    ''' </summary>
    Dim dlg As New StatesProps

    Public Sub New()
        txtCaption = New System.Windows.Forms.TextBox
        Label1 = New System.Windows.Forms.Label
        SelectItems1 = New System.Windows.Forms.Button
        ' SuspendLayout and ResumeLayout batch the control setup so layout runs once, and False
        ' skips forcing an immediate layout pass.
        SuspendLayout()
        '
        'txtCaption
        '
        txtCaption.Location = New System.Drawing.Point(77, 218)
        txtCaption.Name = "txtCaption"
        txtCaption.Size = New System.Drawing.Size(137, 20)
        txtCaption.TabIndex = 10
        '
        'Label1
        '
        Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Label1.Location = New System.Drawing.Point(49, 315)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(138, 77)
        Label1.TabIndex = 16
        ' ChrW(13) & ChrW(10) is a carriage return and line feed, which splits the label text into
        ' three lines.
        Label1.Text = "Set OPC server." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter TagName" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter Out values to send to tag"
        '
        'SelectItems1
        '
        SelectItems1.Location = New System.Drawing.Point(274, 191)
        SelectItems1.Name = "SelectItems1"
        SelectItems1.Size = New System.Drawing.Size(91, 37)
        SelectItems1.TabIndex = 17
        SelectItems1.Text = "States Settings"
        SelectItems1.UseVisualStyleBackColor = True
        '
        'ppMap
        '
        Controls.Add(SelectItems1)
        Controls.Add(Label1)
        Controls.Add(txtCaption)
        Name = "ppMap"
        Text = "States Settings"
        Size = New System.Drawing.Size(600, 400)
        ResumeLayout(False)

    End Sub
    Protected Overrides Sub LoadComponent()
        ' Called by the editor host when the page is bound; this cache is what the click handler
        ' and SaveComponent rely on.
        m_StateSelector = CType(Component, OPCStatesIOn)
    End Sub
    Protected Overrides Sub SaveComponent()
        ' The host calls this when the page is applied, and SetDirty in the button handler is what
        ' makes it apply.
        m_StateSelector._States1 = dlg.f
    End Sub
    Private Sub lblMapLoaded_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMapLoaded.Click
        If dlgSelectMap.ShowDialog() = DialogResult.OK Then
            lblMapLoaded.Text = "(map)"
            SetDirty()
        End If
    End Sub

    Private Sub SelectItems1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectItems1.Click
        Dim m_States As New cStates1

        ' The dialog opens on the control's current settings.
        dlg.f = m_StateSelector._States1
        If dlg.ShowDialog() = DialogResult.OK Then
            m_States = dlg.f
            ' SetDirty flags the page as changed, so the host's apply step calls SaveComponent.
            SetDirty()
        Else
            Return
        End If

    End Sub

End Class
