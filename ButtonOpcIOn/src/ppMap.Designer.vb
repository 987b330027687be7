Partial Class ppMap
	Inherits System.Windows.Forms.Design.ComponentEditorPage
	Private m_StateSelector As OPCButtonIOn
	Private lblMap As System.Windows.Forms.Label
	Private WithEvents lblMapLoaded As System.Windows.Forms.Label
	Private WithEvents txtOPCserver As System.Windows.Forms.TextBox
	Private dlgSelectMap As System.Windows.Forms.OpenFileDialog

	Public Sub New()
		lblMap = New System.Windows.Forms.Label
		lblMapLoaded = New System.Windows.Forms.Label
		txtOPCserver = New System.Windows.Forms.TextBox
		dlgSelectMap = New System.Windows.Forms.OpenFileDialog
		Me.SuspendLayout()
		'
		'lblMap
		'
		lblMap.AutoSize = True
		lblMap.Location = New System.Drawing.Point(8, 8)
		lblMap.Name = "lblMap"
		lblMap.Size = New System.Drawing.Size(31, 13)
		lblMap.TabIndex = 0
		lblMap.Text = "Map:"
		'
		'lblMapLoaded
		'
		lblMapLoaded.BackColor = System.Drawing.Color.White
		lblMapLoaded.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		lblMapLoaded.Location = New System.Drawing.Point(128, 8)
		lblMapLoaded.Name = "lblMapLoaded"
		lblMapLoaded.Size = New System.Drawing.Size(88, 16)
		lblMapLoaded.TabIndex = 3
		lblMapLoaded.Text = ""
		'
		'txtOPCserver
		'
		txtOPCserver.BackColor = System.Drawing.Color.White
		txtOPCserver.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		txtOPCserver.Location = New System.Drawing.Point(128, 128)
		txtOPCserver.Name = "txtOPCserver"
		txtOPCserver.Size = New System.Drawing.Size(88, 16)
		txtOPCserver.TabIndex = 3
		txtOPCserver.Text = ""
		'
		'dlgSelectMap
		'
		dlgSelectMap.Filter = "Map Files|*.map|All Files|*.*"
		'
		'ppMap
		'
		Me.Controls.Add(lblMap)
		Me.Controls.Add(lblMapLoaded)
		Me.Controls.Add(txtOPCserver)
		Me.Name = "ppMap"
		Me.Text = "Map"
		Me.Size = New System.Drawing.Size(600, 400)
	End Sub

End Class
