<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ppMap2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtCaption = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SelectItems1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtCaption
        '
        Me.txtCaption.Location = New System.Drawing.Point(77, 218)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(137, 20)
        Me.txtCaption.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(49, 315)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 77)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Set OPC server." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter TagName" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter Out values to send to tag"
        '
        'SelectItems1
        '
        Me.SelectItems1.Location = New System.Drawing.Point(274, 191)
        Me.SelectItems1.Name = "SelectItems1"
        Me.SelectItems1.Size = New System.Drawing.Size(91, 37)
        Me.SelectItems1.TabIndex = 17
        Me.SelectItems1.Text = "States Settings"
        Me.SelectItems1.UseVisualStyleBackColor = True
        '
        'ppMap2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(638, 419)
        Me.Controls.Add(Me.SelectItems1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCaption)
        Me.Name = "ppMap2"
        Me.Text = "s"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCaption As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SelectItems1 As System.Windows.Forms.Button

End Class
