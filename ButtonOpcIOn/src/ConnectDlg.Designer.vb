<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ConnectDlg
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
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Nodename As System.Windows.Forms.TextBox
	Public WithEvents Refresh_Renamed As System.Windows.Forms.Button
	Public WithEvents Connect As System.Windows.Forms.Button
	Public WithEvents ServerList As System.Windows.Forms.ListBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Command1 = New System.Windows.Forms.Button
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.Nodename = New System.Windows.Forms.TextBox
		Me.Refresh_Renamed = New System.Windows.Forms.Button
		Me.Connect = New System.Windows.Forms.Button
		Me.ServerList = New System.Windows.Forms.ListBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Command1.BackColor = System.Drawing.SystemColors.Control
		Command1.Cursor = System.Windows.Forms.Cursors.Default
		Command1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Command1.Location = New System.Drawing.Point(68, 238)
		Command1.Name = "Command1"
		Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Command1.Size = New System.Drawing.Size(127, 25)
		Command1.TabIndex = 6
		Command1.Text = "Cancel"
		Command1.UseVisualStyleBackColor = False
		Text1.AcceptsReturn = True
		Text1.BackColor = System.Drawing.SystemColors.Window
		Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Text1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Text1.Location = New System.Drawing.Point(66, 176)
		Text1.MaxLength = 0
		Text1.Name = "Text1"
		Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Text1.Size = New System.Drawing.Size(127, 25)
		Text1.TabIndex = 5
		Text1.Text = "Prinolix.ModServer"
		Nodename.AcceptsReturn = True
		Nodename.BackColor = System.Drawing.SystemColors.Window
		Nodename.Cursor = System.Windows.Forms.Cursors.IBeam
		Nodename.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Nodename.ForeColor = System.Drawing.SystemColors.WindowText
		Nodename.Location = New System.Drawing.Point(8, 16)
		Nodename.MaxLength = 0
		Nodename.Name = "Nodename"
		Nodename.RightToLeft = System.Windows.Forms.RightToLeft.No
		Nodename.Size = New System.Drawing.Size(129, 25)
		Nodename.TabIndex = 0
		Refresh_Renamed.BackColor = System.Drawing.SystemColors.Control
		Refresh_Renamed.Cursor = System.Windows.Forms.Cursors.Default
		Refresh_Renamed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Refresh_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
		Refresh_Renamed.Location = New System.Drawing.Point(160, 18)
		Refresh_Renamed.Name = "Refresh_Renamed"
		Refresh_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Refresh_Renamed.Size = New System.Drawing.Size(81, 25)
		Refresh_Renamed.TabIndex = 1
		Refresh_Renamed.Text = "&Refresh List"
		Refresh_Renamed.UseVisualStyleBackColor = False
		Connect.BackColor = System.Drawing.SystemColors.Control
		Connect.Cursor = System.Windows.Forms.Cursors.Default
		Connect.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Connect.ForeColor = System.Drawing.SystemColors.ControlText
		Connect.Location = New System.Drawing.Point(68, 208)
		Connect.Name = "Connect"
		Connect.RightToLeft = System.Windows.Forms.RightToLeft.No
		Connect.Size = New System.Drawing.Size(127, 25)
		Connect.TabIndex = 4
		Connect.Text = "OK"
		Connect.UseVisualStyleBackColor = False
		ServerList.BackColor = System.Drawing.SystemColors.Window
		ServerList.Cursor = System.Windows.Forms.Cursors.Default
		ServerList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		ServerList.ForeColor = System.Drawing.SystemColors.WindowText
		ServerList.ItemHeight = 14
		ServerList.Location = New System.Drawing.Point(8, 56)
		ServerList.Name = "ServerList"
		ServerList.RightToLeft = System.Windows.Forms.RightToLeft.No
		ServerList.Size = New System.Drawing.Size(233, 102)
		ServerList.TabIndex = 2
		Label1.BackColor = System.Drawing.SystemColors.Control
		Label1.Cursor = System.Windows.Forms.Cursors.Default
		Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Label1.Location = New System.Drawing.Point(8, 0)
		Label1.Name = "Label1"
		Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Label1.Size = New System.Drawing.Size(113, 17)
		Label1.TabIndex = 3
		Label1.Text = "Node"
		Me.AcceptButton = Me.Connect
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(294, 268)
		Me.Controls.Add(Command1)
		Me.Controls.Add(Text1)
		Me.Controls.Add(Nodename)
		Me.Controls.Add(Refresh_Renamed)
		Me.Controls.Add(Connect)
		Me.Controls.Add(ServerList)
		Me.Controls.Add(Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Location = New System.Drawing.Point(15, 30)
		Me.Name = "ConnectDlg"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "OPC Servers"
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class
