<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ppBasics2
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
        Me.tbOPCTag = New System.Windows.Forms.TextBox()
        Me.cmbOPCTag = New System.Windows.Forms.ComboBox()
        Me.SelectItems1 = New System.Windows.Forms.Button()
        Me.txtOPCitems = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tbOPCServer = New System.Windows.Forms.TextBox()
        Me.BrowseServers = New System.Windows.Forms.Button()
        Me.txtCaption = New System.Windows.Forms.TextBox()
        Me.txtOutValuePressed = New System.Windows.Forms.TextBox()
        Me.txtOutValueReleased = New System.Windows.Forms.TextBox()
        Me.txtToggleONCaption = New System.Windows.Forms.TextBox()
        Me.txtToggleOFFCaption = New System.Windows.Forms.TextBox()
        Me.chkToggleButEnable = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbOPCTag
        '
        Me.tbOPCTag.Location = New System.Drawing.Point(239, 304)
        Me.tbOPCTag.Name = "tbOPCTag"
        Me.tbOPCTag.Size = New System.Drawing.Size(37, 20)
        Me.tbOPCTag.TabIndex = 1
        '
        'cmbOPCTag
        '
        Me.cmbOPCTag.FormattingEnabled = True
        Me.cmbOPCTag.Location = New System.Drawing.Point(10, 137)
        Me.cmbOPCTag.Name = "cmbOPCTag"
        Me.cmbOPCTag.Size = New System.Drawing.Size(373, 21)
        Me.cmbOPCTag.TabIndex = 2
        '
        'SelectItems1
        '
        Me.SelectItems1.Location = New System.Drawing.Point(228, 113)
        Me.SelectItems1.Name = "SelectItems1"
        Me.SelectItems1.Size = New System.Drawing.Size(153, 22)
        Me.SelectItems1.TabIndex = 3
        Me.SelectItems1.Text = "Browse/Select OPC Tags"
        Me.SelectItems1.UseVisualStyleBackColor = True
        '
        'txtOPCitems
        '
        Me.txtOPCitems.Location = New System.Drawing.Point(239, 329)
        Me.txtOPCitems.Name = "txtOPCitems"
        Me.txtOPCitems.Size = New System.Drawing.Size(42, 20)
        Me.txtOPCitems.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbOPCServer)
        Me.GroupBox1.Controls.Add(Me.BrowseServers)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(297, 91)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "OPC Server"
        '
        'tbOPCServer
        '
        Me.tbOPCServer.Location = New System.Drawing.Point(5, 42)
        Me.tbOPCServer.Name = "tbOPCServer"
        Me.tbOPCServer.Size = New System.Drawing.Size(280, 20)
        Me.tbOPCServer.TabIndex = 8
        '
        'BrowseServers
        '
        Me.BrowseServers.Location = New System.Drawing.Point(5, 15)
        Me.BrowseServers.Name = "BrowseServers"
        Me.BrowseServers.Size = New System.Drawing.Size(165, 25)
        Me.BrowseServers.TabIndex = 7
        Me.BrowseServers.Text = "Browse/Select OPC server"
        Me.BrowseServers.UseVisualStyleBackColor = True
        '
        'txtCaption
        '
        Me.txtCaption.Location = New System.Drawing.Point(10, 199)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(137, 20)
        Me.txtCaption.TabIndex = 9
        '
        'txtOutValuePressed
        '
        Me.txtOutValuePressed.Location = New System.Drawing.Point(177, 199)
        Me.txtOutValuePressed.Name = "txtOutValuePressed"
        Me.txtOutValuePressed.Size = New System.Drawing.Size(137, 20)
        Me.txtOutValuePressed.TabIndex = 10
        '
        'txtOutValueReleased
        '
        Me.txtOutValueReleased.Location = New System.Drawing.Point(177, 252)
        Me.txtOutValueReleased.Name = "txtOutValueReleased"
        Me.txtOutValueReleased.Size = New System.Drawing.Size(137, 20)
        Me.txtOutValueReleased.TabIndex = 11
        '
        'txtToggleONCaption
        '
        Me.txtToggleONCaption.Location = New System.Drawing.Point(437, 181)
        Me.txtToggleONCaption.Name = "txtToggleONCaption"
        Me.txtToggleONCaption.Size = New System.Drawing.Size(137, 20)
        Me.txtToggleONCaption.TabIndex = 12
        '
        'txtToggleOFFCaption
        '
        Me.txtToggleOFFCaption.Location = New System.Drawing.Point(432, 247)
        Me.txtToggleOFFCaption.Name = "txtToggleOFFCaption"
        Me.txtToggleOFFCaption.Size = New System.Drawing.Size(137, 20)
        Me.txtToggleOFFCaption.TabIndex = 13
        '
        'chkToggleButEnable
        '
        Me.chkToggleButEnable.AutoSize = True
        Me.chkToggleButEnable.Location = New System.Drawing.Point(442, 125)
        Me.chkToggleButEnable.Name = "chkToggleButEnable"
        Me.chkToggleButEnable.Size = New System.Drawing.Size(129, 17)
        Me.chkToggleButEnable.TabIndex = 14
        Me.chkToggleButEnable.Text = "Toggle Button Enable"
        Me.chkToggleButEnable.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(22, 292)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 77)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Set OPC server." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter TagName" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter Out values to s" & _
            "end to tag"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 180)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Button Caption Text"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(177, 180)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Output Value Pressed"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(177, 232)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Output Value Released"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(431, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Toggle On Caption"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(433, 226)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Toggle Off Caption"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 119)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "OPC Tag"
        '
        'ppBasics2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(619, 380)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkToggleButEnable)
        Me.Controls.Add(Me.txtToggleOFFCaption)
        Me.Controls.Add(Me.txtToggleONCaption)
        Me.Controls.Add(Me.txtOutValueReleased)
        Me.Controls.Add(Me.txtOutValuePressed)
        Me.Controls.Add(Me.txtCaption)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtOPCitems)
        Me.Controls.Add(Me.SelectItems1)
        Me.Controls.Add(Me.cmbOPCTag)
        Me.Controls.Add(Me.tbOPCTag)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ppBasics2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ppBasics2"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbOPCTag As System.Windows.Forms.TextBox
    Friend WithEvents cmbOPCTag As System.Windows.Forms.ComboBox
    Friend WithEvents SelectItems1 As System.Windows.Forms.Button
    Friend WithEvents txtOPCitems As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tbOPCServer As System.Windows.Forms.TextBox
    Friend WithEvents BrowseServers As System.Windows.Forms.Button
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
End Class
