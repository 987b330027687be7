Partial Class ppBasics
    Inherits System.Windows.Forms.Design.ComponentEditorPage

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents cmbOPCTag As System.Windows.Forms.ComboBox
    Friend WithEvents SelectItems1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tbOPCServer As System.Windows.Forms.TextBox
    Friend WithEvents BrowseServers As System.Windows.Forms.Button
    Private WithEvents picBorderColor As PictureBox
    Private WithEvents picSelectedColor As PictureBox
    Private WithEvents picDeselectedColor As PictureBox
    Private WithEvents btnlineStyle As Button
    Private lblBorderColor As Label
    Private lblSelectedColor As Label
    Private lblDeselectedColor As Label
    Private lblLineStyle As Label

End Class
