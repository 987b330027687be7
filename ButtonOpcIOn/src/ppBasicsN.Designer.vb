<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ppBasicsN
    Inherits System.Windows.Forms.Design.ComponentEditorPage
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents chkToggleImageEnable As System.Windows.Forms.CheckBox
    Friend WithEvents txtIOScanRate As System.Windows.Forms.TextBox
    Friend WithEvents txtCaption As System.Windows.Forms.TextBox
    Friend WithEvents txtOutValuePressed As System.Windows.Forms.TextBox
    Friend WithEvents txtOutValueReleased As System.Windows.Forms.TextBox
    Friend WithEvents txtToggleONCaption As System.Windows.Forms.TextBox
    Friend WithEvents txtToggleOFFCaption As System.Windows.Forms.TextBox
    Friend WithEvents chkToggleButEnable As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents tbOPCTag As System.Windows.Forms.TextBox
    Friend WithEvents cmbOPCTag As System.Windows.Forms.ComboBox
    Friend WithEvents SelectItems1 As System.Windows.Forms.Button
    Friend WithEvents txtOPCitems As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents tbOPCServer As System.Windows.Forms.TextBox
    Friend WithEvents BrowseServers As System.Windows.Forms.Button
    Private WithEvents picBorderColor As System.Windows.Forms.PictureBox
    Private WithEvents picSelectedColor As System.Windows.Forms.PictureBox
    Private WithEvents picDeselectedColor As System.Windows.Forms.PictureBox
    Private WithEvents btnlineStyle As System.Windows.Forms.Button
#Region "Controls"
    Private lblBorderColor As Label
    Private lblSelectedColor As Label
    Private lblDeselectedColor As Label
    Private lblLineStyle As Label
#End Region

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.chkToggleImageEnable = New System.Windows.Forms.CheckBox()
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
        Me.txtIOScanRate = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtOutValuePressed = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtToggleOFFCaption = New System.Windows.Forms.TextBox()
        Me.txtToggleONCaption = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCaption = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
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
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(559, 223)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox1.TabIndex = 38
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Location = New System.Drawing.Point(560, 288)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox2.TabIndex = 39
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'chkToggleImageEnable
        '
        Me.chkToggleImageEnable.AutoSize = True
        Me.chkToggleImageEnable.Location = New System.Drawing.Point(502, 200)
        Me.chkToggleImageEnable.Name = "chkToggleImageEnable"
        Me.chkToggleImageEnable.Size = New System.Drawing.Size(129, 17)
        Me.chkToggleImageEnable.TabIndex = 40
        Me.chkToggleImageEnable.Text = "Toggle Image Enable"
        Me.chkToggleImageEnable.UseVisualStyleBackColor = True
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
        Me.chkToggleButEnable.Location = New System.Drawing.Point(460, 98)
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
        Me.Label1.Location = New System.Drawing.Point(17, 307)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 57)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Set OPC server." & vbCrLf & "Enter TagName" & vbCrLf & "Enter Out values to send to tag" & vbCrLf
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
        'txtIOScanRate
        '
        Me.txtIOScanRate.Location = New System.Drawing.Point(462, 147)
        Me.txtIOScanRate.Name = "txtIOScanRate"
        Me.txtIOScanRate.Size = New System.Drawing.Size(73, 20)
        Me.txtIOScanRate.TabIndex = 28
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(462, 127)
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
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.txtToggleOFFCaption)
        Me.GroupBox5.Controls.Add(Me.txtToggleONCaption)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.txtCaption)
        Me.GroupBox5.Location = New System.Drawing.Point(197, 92)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(166, 176)
        Me.GroupBox5.TabIndex = 37
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Captions"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(11, 132)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 13)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "Toggle Off Caption"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(11, 83)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 13)
        Me.Label9.TabIndex = 41
        Me.Label9.Text = "Toggle On Caption"
        '
        'txtToggleOFFCaption
        '
        Me.txtToggleOFFCaption.Location = New System.Drawing.Point(11, 153)
        Me.txtToggleOFFCaption.Name = "txtToggleOFFCaption"
        Me.txtToggleOFFCaption.Size = New System.Drawing.Size(137, 20)
        Me.txtToggleOFFCaption.TabIndex = 40
        '
        'txtToggleONCaption
        '
        Me.txtToggleONCaption.Location = New System.Drawing.Point(11, 104)
        Me.txtToggleONCaption.Name = "txtToggleONCaption"
        Me.txtToggleONCaption.Size = New System.Drawing.Size(137, 20)
        Me.txtToggleONCaption.TabIndex = 39
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 13)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Button Caption Text"
        '
        'txtCaption
        '
        Me.txtCaption.Location = New System.Drawing.Point(11, 47)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(137, 20)
        Me.txtCaption.TabIndex = 37
        '
        'ppBasicsN
        '
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Controls.Add(Me.chkToggleImageEnable)
        Me.ClientSize = New System.Drawing.Size(699, 390)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtIOScanRate)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkToggleButEnable)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ppBasics3"
        Me.Text = "ppBasics2"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
