<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OPCButtonIOn
	Inherits System.Windows.Forms.UserControl

	'UserControl1 overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        CleanUpControl()
        If Disposing Then

            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip

	'NOTE: The following procedure is required by the component model designer
	'It can be modified using the component model designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Command1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(2, -1)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(119, 59)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "Button1"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'OPCButtonIOn
        '
        Me.Controls.Add(Me.Command1)
        Me.Name = "OPCButtonIOn"
        Me.Size = New System.Drawing.Size(130, 72)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Command1 As System.Windows.Forms.Button
End Class
