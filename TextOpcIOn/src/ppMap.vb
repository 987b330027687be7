' Defines a component editor page that edits the Font of a CtOPCTextIOn through a font dialog.
' LoadComponent opens the dialog as soon as the page loads, starting from the control's current
' font. Clicking the status label opens the dialog again. Each accepted dialog writes the font
' straight to the control, shows "(map)" in the label and marks the page dirty. LoadComponent must
' run before any label click, because the click handler uses the control reference it stores.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Windows.Forms.Design
Imports System.ComponentModel



<ToolboxItem(False)> _
Public Class ppMap
    Inherits ComponentEditorPage
    ''' <summary>
    ''' Assigned only in LoadComponent and read again by the label click handler.
    ''' </summary>
    Private m_StateSelector As CtOPCTextIOn

    Private lblMap As Label
    Private WithEvents lblMapLoaded As Label
    Private WithEvents txtOPCserver As TextBox
    ''' <summary>
    ''' The same dialog serves both openings, so a reopened dialog starts from the font it last
    ''' held.
    ''' </summary>
    Private dlgSelectMap As FontDialog

#Region "Initialize components"

    Public Sub New()
        Me.lblMap = New System.Windows.Forms.Label()
        Me.lblMapLoaded = New System.Windows.Forms.Label()
        Me.txtOPCserver = New System.Windows.Forms.TextBox()
        Me.dlgSelectMap = New System.Windows.Forms.FontDialog()
        Me.SuspendLayout()
        '
        'lblMap
        '
        Me.lblMap.AutoSize = True
        Me.lblMap.Location = New System.Drawing.Point(8, 8)
        Me.lblMap.Name = "lblMap"
        Me.lblMap.Size = New System.Drawing.Size(31, 13)
        Me.lblMap.TabIndex = 0
        Me.lblMap.Text = "Map:"
        '
        'lblMapLoaded
        '
        Me.lblMapLoaded.BackColor = System.Drawing.Color.White
        Me.lblMapLoaded.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMapLoaded.Location = New System.Drawing.Point(128, 8)
        Me.lblMapLoaded.Name = "lblMapLoaded"
        Me.lblMapLoaded.Size = New System.Drawing.Size(88, 16)
        Me.lblMapLoaded.TabIndex = 3
        Me.lblMapLoaded.Text = ""
        '
        'txtOPCserver
        '
        Me.txtOPCserver.BackColor = System.Drawing.Color.White
        Me.txtOPCserver.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOPCserver.Location = New System.Drawing.Point(128, 128)
        Me.txtOPCserver.Name = "txtOPCserver"
        Me.txtOPCserver.Size = New System.Drawing.Size(88, 16)
        Me.txtOPCserver.TabIndex = 3
        Me.txtOPCserver.Text = ""
        '
        'ppMap
        '
        Me.Controls.Add(Me.lblMap)
        Me.Controls.Add(Me.lblMapLoaded)
        Me.Controls.Add(Me.txtOPCserver)
        Me.Name = "ppMap"
        Me.Text = "Font"
        Me.Size = New System.Drawing.Size(600, 400)
    End Sub 'New

#End Region

    Protected Overrides Sub LoadComponent()
        ' DirectCast throws InvalidCastException if the edited component is not a CtOPCTextIOn.
        m_StateSelector = DirectCast(Me.Component, CtOPCTextIOn)
        dlgSelectMap.Font = m_StateSelector.Font
        ' If the dialog is cancelled, the control's font, the label and the dirty flag are all
        ' left as they were.
        If dlgSelectMap.ShowDialog() = DialogResult.OK Then
            lblMapLoaded.Text = "(map)"
            m_StateSelector.Font = dlgSelectMap.Font
            Me.SetDirty()
        End If
    End Sub 'LoadComponent

    ''' <summary>
    ''' Nothing is written here, because the font is applied to the control the moment a dialog is
    ''' accepted.
    ''' </summary>
    Protected Overrides Sub SaveComponent()

    End Sub

    Private Sub lblMapLoaded_Click(sender As [Object], e As EventArgs) Handles lblMapLoaded.Click
        If dlgSelectMap.ShowDialog() = DialogResult.OK Then
            lblMapLoaded.Text = "(map)"
            m_StateSelector.Font = dlgSelectMap.Font
            Me.SetDirty()
        End If
    End Sub
End Class
