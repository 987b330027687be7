<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKeyPad2a
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents cmdBS As System.Windows.Forms.Button
    Public WithEvents cmdClear As System.Windows.Forms.Button
    Public WithEvents cmdDecimal As System.Windows.Forms.Button
    Public WithEvents txtValue As System.Windows.Forms.TextBox
    Public WithEvents _cmdButton_9 As System.Windows.Forms.Button
    Public WithEvents _cmdButton_8 As System.Windows.Forms.Button
    Public WithEvents _cmdButton_7 As System.Windows.Forms.Button
    Public WithEvents _cmdButton_6 As System.Windows.Forms.Button
    Public WithEvents _cmdButton_5 As System.Windows.Forms.Button
    Public WithEvents _cmdButton_4 As System.Windows.Forms.Button
    Public WithEvents _cmdButton_3 As System.Windows.Forms.Button
    Public WithEvents _cmdButton_2 As System.Windows.Forms.Button
    Public WithEvents _cmdButton_1 As System.Windows.Forms.Button
    Public WithEvents _cmdButton_0 As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdBS = New System.Windows.Forms.Button()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.cmdDecimal = New System.Windows.Forms.Button()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me._cmdButton_9 = New System.Windows.Forms.Button()
        Me._cmdButton_8 = New System.Windows.Forms.Button()
        Me._cmdButton_7 = New System.Windows.Forms.Button()
        Me._cmdButton_6 = New System.Windows.Forms.Button()
        Me._cmdButton_5 = New System.Windows.Forms.Button()
        Me._cmdButton_4 = New System.Windows.Forms.Button()
        Me._cmdButton_3 = New System.Windows.Forms.Button()
        Me._cmdButton_2 = New System.Windows.Forms.Button()
        Me._cmdButton_1 = New System.Windows.Forms.Button()
        Me._cmdButton_0 = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.PlusMinus = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tbField = New System.Windows.Forms.Label()
        Me.lblLowLimit = New System.Windows.Forms.Label()
        Me.lblHiLimit = New System.Windows.Forms.Label()
        Me.lblCurrentValue = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblNewValue = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdBS
        '
        Me.cmdBS.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBS.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBS.Location = New System.Drawing.Point(229, 328)
        Me.cmdBS.Name = "cmdBS"
        Me.cmdBS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBS.Size = New System.Drawing.Size(66, 59)
        Me.cmdBS.TabIndex = 15
        Me.cmdBS.Text = "<- BS"
        Me.cmdBS.UseVisualStyleBackColor = False
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClear.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClear.Location = New System.Drawing.Point(298, 328)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClear.Size = New System.Drawing.Size(66, 59)
        Me.cmdClear.TabIndex = 5
        Me.cmdClear.Text = "Clear"
        Me.cmdClear.UseVisualStyleBackColor = False
        '
        'cmdDecimal
        '
        Me.cmdDecimal.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDecimal.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDecimal.Font = New System.Drawing.Font("Arial", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDecimal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDecimal.Location = New System.Drawing.Point(148, 391)
        Me.cmdDecimal.Name = "cmdDecimal"
        Me.cmdDecimal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDecimal.Size = New System.Drawing.Size(66, 59)
        Me.cmdDecimal.TabIndex = 4
        Me.cmdDecimal.Text = "."
        Me.cmdDecimal.UseVisualStyleBackColor = False
        '
        'txtValue
        '
        Me.txtValue.AcceptsReturn = True
        Me.txtValue.BackColor = System.Drawing.SystemColors.Window
        Me.txtValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtValue.Font = New System.Drawing.Font("Arial", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtValue.Location = New System.Drawing.Point(99, 130)
        Me.txtValue.MaxLength = 0
        Me.txtValue.Name = "txtValue"
        Me.txtValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtValue.Size = New System.Drawing.Size(244, 48)
        Me.txtValue.TabIndex = 0
        Me.txtValue.Text = "0.0"
        Me.txtValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_cmdButton_9
        '
        Me._cmdButton_9.BackColor = System.Drawing.SystemColors.Control
        Me._cmdButton_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdButton_9.Font = New System.Drawing.Font("Arial", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdButton_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdButton_9.Location = New System.Drawing.Point(148, 204)
        Me._cmdButton_9.Name = "_cmdButton_9"
        Me._cmdButton_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdButton_9.Size = New System.Drawing.Size(66, 59)
        Me._cmdButton_9.TabIndex = 14
        Me._cmdButton_9.Text = "9"
        Me._cmdButton_9.UseVisualStyleBackColor = False
        '
        '_cmdButton_8
        '
        Me._cmdButton_8.BackColor = System.Drawing.SystemColors.Control
        Me._cmdButton_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdButton_8.Font = New System.Drawing.Font("Arial", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdButton_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdButton_8.Location = New System.Drawing.Point(76, 204)
        Me._cmdButton_8.Name = "_cmdButton_8"
        Me._cmdButton_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdButton_8.Size = New System.Drawing.Size(66, 59)
        Me._cmdButton_8.TabIndex = 13
        Me._cmdButton_8.Text = "8"
        Me._cmdButton_8.UseVisualStyleBackColor = False
        '
        '_cmdButton_7
        '
        Me._cmdButton_7.BackColor = System.Drawing.SystemColors.Control
        Me._cmdButton_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdButton_7.Font = New System.Drawing.Font("Arial", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdButton_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdButton_7.Location = New System.Drawing.Point(3, 204)
        Me._cmdButton_7.Name = "_cmdButton_7"
        Me._cmdButton_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdButton_7.Size = New System.Drawing.Size(66, 59)
        Me._cmdButton_7.TabIndex = 12
        Me._cmdButton_7.Text = "7"
        Me._cmdButton_7.UseVisualStyleBackColor = False
        '
        '_cmdButton_6
        '
        Me._cmdButton_6.BackColor = System.Drawing.SystemColors.Control
        Me._cmdButton_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdButton_6.Font = New System.Drawing.Font("Arial", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdButton_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdButton_6.Location = New System.Drawing.Point(148, 266)
        Me._cmdButton_6.Name = "_cmdButton_6"
        Me._cmdButton_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdButton_6.Size = New System.Drawing.Size(66, 59)
        Me._cmdButton_6.TabIndex = 11
        Me._cmdButton_6.Text = "6"
        Me._cmdButton_6.UseVisualStyleBackColor = False
        '
        '_cmdButton_5
        '
        Me._cmdButton_5.BackColor = System.Drawing.SystemColors.Control
        Me._cmdButton_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdButton_5.Font = New System.Drawing.Font("Arial", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdButton_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdButton_5.Location = New System.Drawing.Point(76, 266)
        Me._cmdButton_5.Name = "_cmdButton_5"
        Me._cmdButton_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdButton_5.Size = New System.Drawing.Size(66, 59)
        Me._cmdButton_5.TabIndex = 10
        Me._cmdButton_5.Text = "5"
        Me._cmdButton_5.UseVisualStyleBackColor = False
        '
        '_cmdButton_4
        '
        Me._cmdButton_4.BackColor = System.Drawing.SystemColors.Control
        Me._cmdButton_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdButton_4.Font = New System.Drawing.Font("Arial", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdButton_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdButton_4.Location = New System.Drawing.Point(3, 266)
        Me._cmdButton_4.Name = "_cmdButton_4"
        Me._cmdButton_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdButton_4.Size = New System.Drawing.Size(66, 59)
        Me._cmdButton_4.TabIndex = 9
        Me._cmdButton_4.Text = "4"
        Me._cmdButton_4.UseVisualStyleBackColor = False
        '
        '_cmdButton_3
        '
        Me._cmdButton_3.BackColor = System.Drawing.SystemColors.Control
        Me._cmdButton_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdButton_3.Font = New System.Drawing.Font("Arial", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdButton_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdButton_3.Location = New System.Drawing.Point(148, 328)
        Me._cmdButton_3.Name = "_cmdButton_3"
        Me._cmdButton_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdButton_3.Size = New System.Drawing.Size(66, 59)
        Me._cmdButton_3.TabIndex = 8
        Me._cmdButton_3.Text = "3"
        Me._cmdButton_3.UseVisualStyleBackColor = False
        '
        '_cmdButton_2
        '
        Me._cmdButton_2.BackColor = System.Drawing.SystemColors.Control
        Me._cmdButton_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdButton_2.Font = New System.Drawing.Font("Arial", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdButton_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdButton_2.Location = New System.Drawing.Point(76, 328)
        Me._cmdButton_2.Name = "_cmdButton_2"
        Me._cmdButton_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdButton_2.Size = New System.Drawing.Size(66, 59)
        Me._cmdButton_2.TabIndex = 7
        Me._cmdButton_2.Text = "2"
        Me._cmdButton_2.UseVisualStyleBackColor = False
        '
        '_cmdButton_1
        '
        Me._cmdButton_1.BackColor = System.Drawing.SystemColors.Control
        Me._cmdButton_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdButton_1.Font = New System.Drawing.Font("Arial", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdButton_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdButton_1.Location = New System.Drawing.Point(3, 328)
        Me._cmdButton_1.Name = "_cmdButton_1"
        Me._cmdButton_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdButton_1.Size = New System.Drawing.Size(66, 59)
        Me._cmdButton_1.TabIndex = 6
        Me._cmdButton_1.Text = "1"
        Me._cmdButton_1.UseVisualStyleBackColor = False
        '
        '_cmdButton_0
        '
        Me._cmdButton_0.BackColor = System.Drawing.SystemColors.Control
        Me._cmdButton_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdButton_0.Font = New System.Drawing.Font("Arial", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdButton_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdButton_0.Location = New System.Drawing.Point(76, 391)
        Me._cmdButton_0.Name = "_cmdButton_0"
        Me._cmdButton_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdButton_0.Size = New System.Drawing.Size(66, 59)
        Me._cmdButton_0.TabIndex = 3
        Me._cmdButton_0.Text = "0"
        Me._cmdButton_0.UseVisualStyleBackColor = False
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Green
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Location = New System.Drawing.Point(229, 391)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(207, 59)
        Me.cmdOk.TabIndex = 1
        Me.cmdOk.Text = "Enter"
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(370, 328)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(66, 59)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Exit"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'PlusMinus
        '
        Me.PlusMinus.BackColor = System.Drawing.SystemColors.Control
        Me.PlusMinus.Cursor = System.Windows.Forms.Cursors.Default
        Me.PlusMinus.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlusMinus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PlusMinus.Location = New System.Drawing.Point(4, 391)
        Me.PlusMinus.Name = "PlusMinus"
        Me.PlusMinus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PlusMinus.Size = New System.Drawing.Size(66, 59)
        Me.PlusMinus.TabIndex = 17
        Me.PlusMinus.Text = "+ / -"
        Me.PlusMinus.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Location = New System.Drawing.Point(229, 266)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(66, 59)
        Me.Button2.TabIndex = 20
        Me.Button2.Text = "-10.0"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button3.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button3.Location = New System.Drawing.Point(298, 266)
        Me.Button3.Name = "Button3"
        Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button3.Size = New System.Drawing.Size(66, 59)
        Me.Button3.TabIndex = 19
        Me.Button3.Text = "-1.0"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.SystemColors.Control
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button4.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button4.Location = New System.Drawing.Point(370, 266)
        Me.Button4.Name = "Button4"
        Me.Button4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button4.Size = New System.Drawing.Size(66, 59)
        Me.Button4.TabIndex = 18
        Me.Button4.Text = "-0.1"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.SystemColors.Control
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button5.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button5.Location = New System.Drawing.Point(229, 204)
        Me.Button5.Name = "Button5"
        Me.Button5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button5.Size = New System.Drawing.Size(66, 59)
        Me.Button5.TabIndex = 23
        Me.Button5.Text = "+10.0"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.SystemColors.Control
        Me.Button6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button6.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button6.Location = New System.Drawing.Point(298, 204)
        Me.Button6.Name = "Button6"
        Me.Button6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button6.Size = New System.Drawing.Size(66, 59)
        Me.Button6.TabIndex = 22
        Me.Button6.Text = "+1.0"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.SystemColors.Control
        Me.Button7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button7.Font = New System.Drawing.Font("Arial", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button7.Location = New System.Drawing.Point(370, 204)
        Me.Button7.Name = "Button7"
        Me.Button7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button7.Size = New System.Drawing.Size(66, 59)
        Me.Button7.TabIndex = 21
        Me.Button7.Text = "+0.1"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.tbField)
        Me.Panel1.Controls.Add(Me.lblLowLimit)
        Me.Panel1.Controls.Add(Me.lblHiLimit)
        Me.Panel1.Controls.Add(Me.lblCurrentValue)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblNewValue)
        Me.Panel1.Controls.Add(Me.txtValue)
        Me.Panel1.Location = New System.Drawing.Point(3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(433, 194)
        Me.Panel1.TabIndex = 24
        '
        'tbField
        '
        Me.tbField.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbField.Location = New System.Drawing.Point(73, 11)
        Me.tbField.Name = "tbField"
        Me.tbField.Size = New System.Drawing.Size(344, 23)
        Me.tbField.TabIndex = 25
        '
        'lblLowLimit
        '
        Me.lblLowLimit.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLowLimit.Location = New System.Drawing.Point(140, 38)
        Me.lblLowLimit.Name = "lblLowLimit"
        Me.lblLowLimit.Size = New System.Drawing.Size(120, 23)
        Me.lblLowLimit.TabIndex = 24
        '
        'lblHiLimit
        '
        Me.lblHiLimit.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHiLimit.Location = New System.Drawing.Point(141, 68)
        Me.lblHiLimit.Name = "lblHiLimit"
        Me.lblHiLimit.Size = New System.Drawing.Size(120, 23)
        Me.lblHiLimit.TabIndex = 23
        '
        'lblCurrentValue
        '
        Me.lblCurrentValue.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentValue.Location = New System.Drawing.Point(136, 99)
        Me.lblCurrentValue.Name = "lblCurrentValue"
        Me.lblCurrentValue.Size = New System.Drawing.Size(120, 23)
        Me.lblCurrentValue.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(36, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 23)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Low Limit:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(18, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 23)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Tag:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(34, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 23)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "High Limit:"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 99)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 23)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Current Value:"
        '
        'lblNewValue
        '
        Me.lblNewValue.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewValue.Location = New System.Drawing.Point(3, 141)
        Me.lblNewValue.Name = "lblNewValue"
        Me.lblNewValue.Size = New System.Drawing.Size(98, 23)
        Me.lblNewValue.TabIndex = 17
        Me.lblNewValue.Text = "New Value: "
        '
        'frmKeyPad2a
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(441, 463)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.PlusMinus)
        Me.Controls.Add(Me.cmdBS)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.cmdDecimal)
        Me.Controls.Add(Me._cmdButton_9)
        Me.Controls.Add(Me._cmdButton_8)
        Me.Controls.Add(Me._cmdButton_7)
        Me.Controls.Add(Me._cmdButton_6)
        Me.Controls.Add(Me._cmdButton_5)
        Me.Controls.Add(Me._cmdButton_4)
        Me.Controls.Add(Me._cmdButton_3)
        Me.Controls.Add(Me._cmdButton_2)
        Me.Controls.Add(Me._cmdButton_1)
        Me.Controls.Add(Me._cmdButton_0)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(243, 27)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKeyPad2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KeyPad"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
    Public WithEvents PlusMinus As System.Windows.Forms.Button
    Public WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents Button3 As System.Windows.Forms.Button
    Public WithEvents Button4 As System.Windows.Forms.Button
    Public WithEvents Button5 As System.Windows.Forms.Button
    Public WithEvents Button6 As System.Windows.Forms.Button
    Public WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblNewValue As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbField As System.Windows.Forms.Label
    Friend WithEvents lblLowLimit As System.Windows.Forms.Label
    Friend WithEvents lblHiLimit As System.Windows.Forms.Label
    Friend WithEvents lblCurrentValue As System.Windows.Forms.Label

End Class
