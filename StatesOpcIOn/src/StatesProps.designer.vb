<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StatesProps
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
        Me.dgvStates = New System.Windows.Forms.DataGridView
        Me.Statedg = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TriggerVal = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Textdg = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BackColordg = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TextColordg = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Fontdg = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Imagedg = New System.Windows.Forms.DataGridViewImageColumn
        Me.Blinkdg = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Animatedg = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.dgvStates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvStates
        '
        Me.dgvStates.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvStates.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Statedg, Me.TriggerVal, Me.Textdg, Me.BackColordg, Me.TextColordg, Me.Fontdg, Me.Imagedg, Me.Blinkdg, Me.Animatedg})
        Me.dgvStates.Location = New System.Drawing.Point(0, 48)
        Me.dgvStates.Name = "dgvStates"
        Me.dgvStates.Size = New System.Drawing.Size(605, 178)
        Me.dgvStates.TabIndex = 9
        '
        'Statedg
        '
        Me.Statedg.HeaderText = "State"
        Me.Statedg.Name = "Statedg"
        Me.Statedg.ReadOnly = True
        Me.Statedg.Width = 50
        '
        'TriggerVal
        '
        Me.TriggerVal.HeaderText = "Trigger Value"
        Me.TriggerVal.Name = "TriggerVal"
        Me.TriggerVal.Width = 80
        '
        'Textdg
        '
        Me.Textdg.HeaderText = "Text"
        Me.Textdg.Name = "Textdg"
        '
        'BackColordg
        '
        Me.BackColordg.HeaderText = "Back Color"
        Me.BackColordg.Name = "BackColordg"
        Me.BackColordg.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BackColordg.Width = 50
        '
        'TextColordg
        '
        Me.TextColordg.HeaderText = "Text Color"
        Me.TextColordg.Name = "TextColordg"
        Me.TextColordg.Width = 50
        '
        'Fontdg
        '
        Me.Fontdg.HeaderText = "Font"
        Me.Fontdg.Name = "Fontdg"
        Me.Fontdg.Width = 80
        '
        'Imagedg
        '
        Me.Imagedg.HeaderText = "Image"
        Me.Imagedg.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.Imagedg.Name = "Imagedg"
        Me.Imagedg.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Imagedg.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Imagedg.Width = 60
        '
        'Blinkdg
        '
        Me.Blinkdg.HeaderText = "Blink"
        Me.Blinkdg.Name = "Blinkdg"
        Me.Blinkdg.Visible = False
        Me.Blinkdg.Width = 35
        '
        'Animatedg
        '
        Me.Animatedg.HeaderText = "Animate"
        Me.Animatedg.Name = "Animatedg"
        Me.Animatedg.Visible = False
        Me.Animatedg.Width = 50
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(484, 237)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(56, 34)
        Me.Button2.TabIndex = 23
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(552, 238)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(56, 34)
        Me.Button1.TabIndex = 22
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(342, 16)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Select trigger value then set states properties  "
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.ForeColor = System.Drawing.Color.Maroon
        Me.Label2.Location = New System.Drawing.Point(6, 245)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(234, 38)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "When OPCTagStatesIn = State Trigger value then the control will display the set pr" & _
            "operties"
        '
        'StatesProps
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(657, 304)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.dgvStates)
        Me.Name = "StatesProps"
        Me.Text = "StatesProps"
        CType(Me.dgvStates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvStates As System.Windows.Forms.DataGridView
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Statedg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TriggerVal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Textdg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BackColordg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextColordg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Fontdg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Imagedg As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Blinkdg As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Animatedg As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
