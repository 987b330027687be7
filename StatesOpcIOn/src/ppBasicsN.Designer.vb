Partial Class ppBasicsN
    Inherits System.Windows.Forms.Design.ComponentEditorPage

    Friend WithEvents SelectItems1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tbOPCServer As System.Windows.Forms.TextBox
    Friend WithEvents BrowseServers As System.Windows.Forms.Button
    Friend WithEvents txtOutValueReleased As System.Windows.Forms.TextBox
    Friend WithEvents chkToggleButEnable As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbOPCTag As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbOPCTag2 As System.Windows.Forms.ComboBox
    Friend WithEvents SelectItems2 As System.Windows.Forms.Button
    Friend WithEvents chkDisplayReurnedValue As System.Windows.Forms.CheckBox
    Friend WithEvents cmbStateTriggerType As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkImageStatesEnable As System.Windows.Forms.CheckBox
    Friend WithEvents txtIOScanRate As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtOutValuePressed As System.Windows.Forms.TextBox
    Friend WithEvents dgvStates As System.Windows.Forms.DataGridView
    Friend WithEvents Statedg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TriggerVal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Textdg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BackColordg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextColordg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Fontdg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Imagedg As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Blinkdg As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Animatedg As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog

    Private Sub InitializeComponent()
        Me.SelectItems1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tbOPCServer = New System.Windows.Forms.TextBox()
        Me.BrowseServers = New System.Windows.Forms.Button()
        Me.txtOutValueReleased = New System.Windows.Forms.TextBox()
        Me.chkToggleButEnable = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmbOPCTag = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmbOPCTag2 = New System.Windows.Forms.ComboBox()
        Me.SelectItems2 = New System.Windows.Forms.Button()
        Me.chkDisplayReurnedValue = New System.Windows.Forms.CheckBox()
        Me.cmbStateTriggerType = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkImageStatesEnable = New System.Windows.Forms.CheckBox()
        Me.txtIOScanRate = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtOutValuePressed = New System.Windows.Forms.TextBox()
        Me.dgvStates = New System.Windows.Forms.DataGridView()
        Me.Statedg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TriggerVal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Textdg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BackColordg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TextColordg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fontdg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Imagedg = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Blinkdg = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Animatedg = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgvStates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SelectItems1
        '
        Me.SelectItems1.Location = New System.Drawing.Point(2, 15)
        Me.SelectItems1.Name = "SelectItems1"
        Me.SelectItems1.Size = New System.Drawing.Size(146, 23)
        Me.SelectItems1.TabIndex = 3
        Me.SelectItems1.Text = "Browse/Select OPC Tag"
        Me.SelectItems1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbOPCServer)
        Me.GroupBox1.Controls.Add(Me.BrowseServers)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(297, 70)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "OPC Server"
        '
        'tbOPCServer
        '
        Me.tbOPCServer.Location = New System.Drawing.Point(5, 41)
        Me.tbOPCServer.Name = "tbOPCServer"
        Me.tbOPCServer.Size = New System.Drawing.Size(280, 20)
        Me.tbOPCServer.TabIndex = 8
        '
        'BrowseServers
        '
        Me.BrowseServers.Location = New System.Drawing.Point(5, 15)
        Me.BrowseServers.Name = "BrowseServers"
        Me.BrowseServers.Size = New System.Drawing.Size(149, 23)
        Me.BrowseServers.TabIndex = 7
        Me.BrowseServers.Text = "Browse/Select OPC server"
        Me.BrowseServers.UseVisualStyleBackColor = True
        '
        'txtOutValueReleased
        '
        Me.txtOutValueReleased.Location = New System.Drawing.Point(9, 95)
        Me.txtOutValueReleased.Name = "txtOutValueReleased"
        Me.txtOutValueReleased.Size = New System.Drawing.Size(137, 20)
        Me.txtOutValueReleased.TabIndex = 11
        '
        'chkToggleButEnable
        '
        Me.chkToggleButEnable.AutoSize = True
        Me.chkToggleButEnable.Location = New System.Drawing.Point(369, 197)
        Me.chkToggleButEnable.Name = "chkToggleButEnable"
        Me.chkToggleButEnable.Size = New System.Drawing.Size(129, 17)
        Me.chkToggleButEnable.TabIndex = 14
        Me.chkToggleButEnable.Text = "Toggle Button Enable"
        Me.chkToggleButEnable.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Maroon
        Me.Label1.Location = New System.Drawing.Point(522, 179)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 57)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Set OPC server." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter TagNames In and Out" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter Out valu" & _
            "es to send to tag" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set Display States"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Out Value Pressed"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Out Value Released"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmbOPCTag)
        Me.GroupBox2.Controls.Add(Me.SelectItems1)
        Me.GroupBox2.Location = New System.Drawing.Point(311, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(372, 70)
        Me.GroupBox2.TabIndex = 22
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "OPC Tag Button Out"
        '
        'cmbOPCTag
        '
        Me.cmbOPCTag.FormattingEnabled = True
        Me.cmbOPCTag.Location = New System.Drawing.Point(2, 43)
        Me.cmbOPCTag.Name = "cmbOPCTag"
        Me.cmbOPCTag.Size = New System.Drawing.Size(371, 21)
        Me.cmbOPCTag.TabIndex = 3
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmbOPCTag2)
        Me.GroupBox3.Controls.Add(Me.SelectItems2)
        Me.GroupBox3.Location = New System.Drawing.Point(312, 78)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(372, 70)
        Me.GroupBox3.TabIndex = 23
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "OPC Tag States In"
        '
        'cmbOPCTag2
        '
        Me.cmbOPCTag2.FormattingEnabled = True
        Me.cmbOPCTag2.Location = New System.Drawing.Point(2, 43)
        Me.cmbOPCTag2.Name = "cmbOPCTag2"
        Me.cmbOPCTag2.Size = New System.Drawing.Size(371, 21)
        Me.cmbOPCTag2.TabIndex = 3
        '
        'SelectItems2
        '
        Me.SelectItems2.Location = New System.Drawing.Point(2, 15)
        Me.SelectItems2.Name = "SelectItems2"
        Me.SelectItems2.Size = New System.Drawing.Size(146, 23)
        Me.SelectItems2.TabIndex = 3
        Me.SelectItems2.Text = "Browse/Select OPC Tag"
        Me.SelectItems2.UseVisualStyleBackColor = True
        '
        'chkDisplayReurnedValue
        '
        Me.chkDisplayReurnedValue.AutoSize = True
        Me.chkDisplayReurnedValue.Location = New System.Drawing.Point(369, 170)
        Me.chkDisplayReurnedValue.Name = "chkDisplayReurnedValue"
        Me.chkDisplayReurnedValue.Size = New System.Drawing.Size(137, 17)
        Me.chkDisplayReurnedValue.TabIndex = 24
        Me.chkDisplayReurnedValue.Text = "Display Returned Value"
        Me.chkDisplayReurnedValue.UseVisualStyleBackColor = True
        '
        'cmbStateTriggerType
        '
        Me.cmbStateTriggerType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStateTriggerType.FormattingEnabled = True
        Me.cmbStateTriggerType.Items.AddRange(New Object() {"BooleanType", "Bit_In_WordType", "ValueType", "RangeType"})
        Me.cmbStateTriggerType.Location = New System.Drawing.Point(190, 184)
        Me.cmbStateTriggerType.Name = "cmbStateTriggerType"
        Me.cmbStateTriggerType.Size = New System.Drawing.Size(112, 21)
        Me.cmbStateTriggerType.TabIndex = 25
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(188, 169)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 13)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "StateTriggerType"
        '
        'chkImageStatesEnable
        '
        Me.chkImageStatesEnable.AutoSize = True
        Me.chkImageStatesEnable.Location = New System.Drawing.Point(369, 225)
        Me.chkImageStatesEnable.Name = "chkImageStatesEnable"
        Me.chkImageStatesEnable.Size = New System.Drawing.Size(118, 17)
        Me.chkImageStatesEnable.TabIndex = 27
        Me.chkImageStatesEnable.Text = "ImageStatesEnable"
        Me.chkImageStatesEnable.UseVisualStyleBackColor = True
        '
        'txtIOScanRate
        '
        Me.txtIOScanRate.Location = New System.Drawing.Point(188, 122)
        Me.txtIOScanRate.Name = "txtIOScanRate"
        Me.txtIOScanRate.Size = New System.Drawing.Size(73, 20)
        Me.txtIOScanRate.TabIndex = 28
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(188, 102)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 13)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "IOScanRateMilliSec"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtOutValuePressed)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.txtOutValueReleased)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 89)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(166, 138)
        Me.GroupBox4.TabIndex = 30
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Button OutVaules"
        '
        'txtOutValuePressed
        '
        Me.txtOutValuePressed.Location = New System.Drawing.Point(8, 46)
        Me.txtOutValuePressed.Name = "txtOutValuePressed"
        Me.txtOutValuePressed.Size = New System.Drawing.Size(137, 20)
        Me.txtOutValuePressed.TabIndex = 11
        '
        'dgvStates
        '
        Me.dgvStates.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvStates.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Statedg, Me.TriggerVal, Me.Textdg, Me.BackColordg, Me.TextColordg, Me.Fontdg, Me.Imagedg, Me.Blinkdg, Me.Animatedg})
        Me.dgvStates.Location = New System.Drawing.Point(42, 259)
        Me.dgvStates.Name = "dgvStates"
        Me.dgvStates.Size = New System.Drawing.Size(605, 178)
        Me.dgvStates.TabIndex = 31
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
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Maroon
        Me.Label2.Location = New System.Drawing.Point(41, 446)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(261, 40)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "When OPCTagStatesIn = State Trigger value then the control will display the set p" & _
            "roperties"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ppBasicsN
        '
        Me.ClientSize = New System.Drawing.Size(692, 483)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dgvStates)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtIOScanRate)
        Me.Controls.Add(Me.chkImageStatesEnable)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbStateTriggerType)
        Me.Controls.Add(Me.chkDisplayReurnedValue)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkToggleButEnable)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ppBasics3"
        Me.Text = "ppBasics2"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.dgvStates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
