<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim CStates14 As StatesOpcIOn.cStates1 = New StatesOpcIOn.cStates1()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RichTextBox4 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.OpcStatesIOn1 = New StatesOpcIOn.OPCStatesIOn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RichTextBox7 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.OpcButtonIOn1 = New ButtonOpcIOn.OPCButtonIOn()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RichTextBox6 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox3 = New System.Windows.Forms.RichTextBox()
        Me.CtOPCTextIOn1 = New TextOpcIOn.CtOPCTextIOn()
        Me.RichTextBox5 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox8 = New System.Windows.Forms.RichTextBox()
        Me.OpcButtonIOn10 = New ButtonOpcIOn.OPCButtonIOn()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RichTextBox4)
        Me.GroupBox1.Controls.Add(Me.RichTextBox1)
        Me.GroupBox1.Controls.Add(Me.OpcStatesIOn1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Maroon
        Me.GroupBox1.Location = New System.Drawing.Point(30, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(689, 96)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "OPC Tag Value States Display and Button out combination  control"
        '
        'RichTextBox4
        '
        Me.RichTextBox4.BackColor = System.Drawing.SystemColors.MenuBar
        Me.RichTextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox4.Location = New System.Drawing.Point(399, 28)
        Me.RichTextBox4.Name = "RichTextBox4"
        Me.RichTextBox4.Size = New System.Drawing.Size(257, 64)
        Me.RichTextBox4.TabIndex = 14
        Me.RichTextBox4.Text = "When OPCTagStatesIn= State trigger value then" & Global.Microsoft.VisualBasic.ChrW(10) & "the control will display the set text or im" & _
    "ages." & Global.Microsoft.VisualBasic.ChrW(10) & "When clicked the set vaules will be sent to the OPC tag"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(10, 23)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(191, 64)
        Me.RichTextBox1.TabIndex = 12
        Me.RichTextBox1.Text = "Set OPC server name" & Global.Microsoft.VisualBasic.ChrW(10) & "Enter TagNames In and Out" & Global.Microsoft.VisualBasic.ChrW(10) & "Enter Out values to send " & _
    "to Tag" & Global.Microsoft.VisualBasic.ChrW(10) & "Set Display states"
        '
        'OpcStatesIOn1
        '
        Me.OpcStatesIOn1.BackColor = System.Drawing.SystemColors.Control
        Me.OpcStatesIOn1.BorderColor = System.Drawing.SystemColors.Control
        Me.OpcStatesIOn1.Caption = ""
        Me.OpcStatesIOn1.CurrentState = CType(0, Short)
        Me.OpcStatesIOn1.DisplayReturnedValue = False
        Me.OpcStatesIOn1.FontStates = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Pixel)
        Me.OpcStatesIOn1.FormatStr = ""
        Me.OpcStatesIOn1.ImageStatesEnable = True
        Me.OpcStatesIOn1.IoOffset = 0R
        Me.OpcStatesIOn1.IOScale = 1R
        Me.OpcStatesIOn1.IOScanRateMilliSec = 250
        Me.OpcStatesIOn1.Location = New System.Drawing.Point(283, 28)
        Me.OpcStatesIOn1.Name = "OpcStatesIOn1"
        Me.OpcStatesIOn1.OPCServer = "Kepware.KEPServerEX.V5"
        Me.OpcStatesIOn1.OPCTagButtonOut = "IC6.Current.ActiveLayer"
        Me.OpcStatesIOn1.OPCTagStatesIn = "IC6.Current.ActiveLayer"
        Me.OpcStatesIOn1.OutValuePressed = "1"
        Me.OpcStatesIOn1.OutValueReleased = "0"
        Me.OpcStatesIOn1.Size = New System.Drawing.Size(75, 65)
        Me.OpcStatesIOn1.StateBitInvert = False
        Me.OpcStatesIOn1.StateErrorImage = CType(resources.GetObject("OpcStatesIOn1.StateErrorImage"), System.Drawing.Image)
        CStates14.BackColor1 = System.Drawing.Color.Empty
        CStates14.BackColor2 = System.Drawing.Color.Empty
        CStates14.BackColor3 = System.Drawing.Color.Empty
        CStates14.BackColor4 = System.Drawing.Color.Empty
        CStates14.Font1 = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Pixel)
        CStates14.Font2 = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Pixel)
        CStates14.Font3 = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Pixel)
        CStates14.Font4 = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Pixel)
        CStates14.Image1 = CType(resources.GetObject("CStates14.Image1"), System.Drawing.Image)
        CStates14.Image2 = CType(resources.GetObject("CStates14.Image2"), System.Drawing.Image)
        CStates14.Image3 = CType(resources.GetObject("CStates14.Image3"), System.Drawing.Image)
        CStates14.Image4 = CType(resources.GetObject("CStates14.Image4"), System.Drawing.Image)
        CStates14.text1 = "State1"
        CStates14.text2 = "State2"
        CStates14.text3 = "State3"
        CStates14.text4 = "State4"
        CStates14.TextColor1 = System.Drawing.Color.Empty
        CStates14.TextColor2 = System.Drawing.Color.Empty
        CStates14.TextColor3 = System.Drawing.Color.Empty
        CStates14.TextColor4 = System.Drawing.Color.Empty
        CStates14.trigger1 = "1"
        CStates14.trigger2 = "0"
        CStates14.trigger3 = "0"
        CStates14.trigger4 = "0"
        Me.OpcStatesIOn1.StatesSettings = CStates14
        Me.OpcStatesIOn1.StateTriggerType = StatesOpcIOn.OPCStatesIOn.EnBitState.ValueType
        Me.OpcStatesIOn1.TabIndex = 11
        Me.OpcStatesIOn1.ToggleButEnable = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RichTextBox7)
        Me.GroupBox2.Controls.Add(Me.RichTextBox2)
        Me.GroupBox2.Controls.Add(Me.OpcButtonIOn1)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Maroon
        Me.GroupBox2.Location = New System.Drawing.Point(31, 145)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(680, 91)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "OPC Button out"
        '
        'RichTextBox7
        '
        Me.RichTextBox7.BackColor = System.Drawing.SystemColors.MenuBar
        Me.RichTextBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox7.ForeColor = System.Drawing.SystemColors.InfoText
        Me.RichTextBox7.Location = New System.Drawing.Point(397, 25)
        Me.RichTextBox7.Name = "RichTextBox7"
        Me.RichTextBox7.Size = New System.Drawing.Size(257, 45)
        Me.RichTextBox7.TabIndex = 13
        Me.RichTextBox7.Text = "When run, click on button to send value to OPC server" & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'RichTextBox2
        '
        Me.RichTextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox2.Location = New System.Drawing.Point(11, 26)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.Size = New System.Drawing.Size(191, 64)
        Me.RichTextBox2.TabIndex = 10
        Me.RichTextBox2.Text = "Set OPC server" & Global.Microsoft.VisualBasic.ChrW(10) & "Enter TagName Out" & Global.Microsoft.VisualBasic.ChrW(10) & "Enter Out values to send to Tag" & Global.Microsoft.VisualBasic.ChrW(10) & "Set display states"
        '
        'OpcButtonIOn1
        '
        Me.OpcButtonIOn1.BackColor = System.Drawing.SystemColors.Control
        Me.OpcButtonIOn1.BackColorPressed = System.Drawing.Color.Empty
        Me.OpcButtonIOn1.BackColorReleased = System.Drawing.Color.Empty
        Me.OpcButtonIOn1.BorderColor = System.Drawing.SystemColors.Control
        Me.OpcButtonIOn1.ButtonBackColor = System.Drawing.SystemColors.Control
        Me.OpcButtonIOn1.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.OpcButtonIOn1.ButtonFont = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpcButtonIOn1.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.OpcButtonIOn1.Caption = "Button1"
        Me.OpcButtonIOn1.DataUpdateEnable = True
        Me.OpcButtonIOn1.image = CType(resources.GetObject("OpcButtonIOn1.image"), System.Drawing.Image)
        Me.OpcButtonIOn1.ImageOFFstate = CType(resources.GetObject("OpcButtonIOn1.ImageOFFstate"), System.Drawing.Image)
        Me.OpcButtonIOn1.ImageONstate = CType(resources.GetObject("OpcButtonIOn1.ImageONstate"), System.Drawing.Image)
        Me.OpcButtonIOn1.ImageStatesEnable = True
        Me.OpcButtonIOn1.ioOFFCaption = "OFF"
        Me.OpcButtonIOn1.ioONCaption = "ON"
        Me.OpcButtonIOn1.IOScanRateMilliSec = 250
        Me.OpcButtonIOn1.Location = New System.Drawing.Point(281, 23)
        Me.OpcButtonIOn1.Name = "OpcButtonIOn1"
        Me.OpcButtonIOn1.OPCServer = "Kepware.KEPServerEX.V5"
        Me.OpcButtonIOn1.OutAddress = "IC6.Current.ActiveLayer"
        Me.OpcButtonIOn1.OutValuePressed = "1"
        Me.OpcButtonIOn1.OutValueReleased = "0"
        Me.OpcButtonIOn1.Size = New System.Drawing.Size(70, 60)
        Me.OpcButtonIOn1.TabIndex = 9
        Me.OpcButtonIOn1.Textalign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OpcButtonIOn1.ToggleButEnable = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RichTextBox6)
        Me.GroupBox3.Controls.Add(Me.RichTextBox3)
        Me.GroupBox3.Controls.Add(Me.CtOPCTextIOn1)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Maroon
        Me.GroupBox3.Location = New System.Drawing.Point(32, 261)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(677, 92)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "OPC Text values read/write"
        '
        'RichTextBox6
        '
        Me.RichTextBox6.BackColor = System.Drawing.SystemColors.MenuBar
        Me.RichTextBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox6.ForeColor = System.Drawing.SystemColors.InfoText
        Me.RichTextBox6.Location = New System.Drawing.Point(392, 23)
        Me.RichTextBox6.Name = "RichTextBox6"
        Me.RichTextBox6.Size = New System.Drawing.Size(262, 59)
        Me.RichTextBox6.TabIndex = 12
        Me.RichTextBox6.Text = "When run, OPC tag value will be displayed." & Global.Microsoft.VisualBasic.ChrW(10) & "If textbox is clicked then a keyboard will pop up and entered value will be sent" & _
    " to tag" & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'RichTextBox3
        '
        Me.RichTextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox3.Location = New System.Drawing.Point(14, 22)
        Me.RichTextBox3.Name = "RichTextBox3"
        Me.RichTextBox3.Size = New System.Drawing.Size(191, 44)
        Me.RichTextBox3.TabIndex = 11
        Me.RichTextBox3.Text = "Set OPC server" & Global.Microsoft.VisualBasic.ChrW(10) & "Enter TagName "
        '
        'CtOPCTextIOn1
        '
        Me.CtOPCTextIOn1.BackColor = System.Drawing.SystemColors.Window
        Me.CtOPCTextIOn1.BackColorTextBox = System.Drawing.SystemColors.Window
        Me.CtOPCTextIOn1.BackStyle = CType(0, Short)
        Me.CtOPCTextIOn1.BorderColor = System.Drawing.SystemColors.Control
        Me.CtOPCTextIOn1.BorderStyle = CType(2, Short)
        Me.CtOPCTextIOn1.BorderWidth = CType(1, Short)
        Me.CtOPCTextIOn1.DataUpdateEnable = False
        Me.CtOPCTextIOn1.FontText = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtOPCTextIOn1.ForeColorText = System.Drawing.SystemColors.ControlText
        Me.CtOPCTextIOn1.FormatStr = Nothing
        Me.CtOPCTextIOn1.FormatStrLen = CType(0, Short)
        Me.CtOPCTextIOn1.FormatStrStartPos = CType(0, Short)
        Me.CtOPCTextIOn1.IoOffset = 0R
        Me.CtOPCTextIOn1.IOScale = 1R
        Me.CtOPCTextIOn1.IOScanRateMilliSec = 250
        Me.CtOPCTextIOn1.KeypadEnable = True
        Me.CtOPCTextIOn1.Location = New System.Drawing.Point(279, 37)
        Me.CtOPCTextIOn1.MaxRangeHigh = 99999!
        Me.CtOPCTextIOn1.MinRangeLow = 0!
        Me.CtOPCTextIOn1.Name = "CtOPCTextIOn1"
        Me.CtOPCTextIOn1.OPCenable = True
        Me.CtOPCTextIOn1.OPCioTagName = "IC6.Current.ActiveLayer"
        Me.CtOPCTextIOn1.OPCioTagNameOut = "IC6.Current.ActiveLayer"
        Me.CtOPCTextIOn1.OPCServer = "Kepware.KEPServerEX.V5"
        Me.CtOPCTextIOn1.PopUpText = Nothing
        Me.CtOPCTextIOn1.ReadOnlyIO = False
        Me.CtOPCTextIOn1.Size = New System.Drawing.Size(72, 32)
        Me.CtOPCTextIOn1.StringsAllowed = False
        Me.CtOPCTextIOn1.TabIndex = 10
        Me.CtOPCTextIOn1.TagDescription = Nothing
        Me.CtOPCTextIOn1.Textalign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CtOPCTextIOn1.UserFunc1 = ""
        Me.CtOPCTextIOn1.UserFunc2 = ""
        Me.CtOPCTextIOn1.UserFunc3 = ""
        '
        'RichTextBox5
        '
        Me.RichTextBox5.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.RichTextBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox5.Location = New System.Drawing.Point(39, 364)
        Me.RichTextBox5.Name = "RichTextBox5"
        Me.RichTextBox5.Size = New System.Drawing.Size(397, 40)
        Me.RichTextBox5.TabIndex = 14
        Me.RichTextBox5.Text = "Set properties from properties window for each control" & Global.Microsoft.VisualBasic.ChrW(10) & "or right click control for properties dial" & _
    "og box"
        '
        'RichTextBox8
        '
        Me.RichTextBox8.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.RichTextBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox8.Location = New System.Drawing.Point(452, 363)
        Me.RichTextBox8.Name = "RichTextBox8"
        Me.RichTextBox8.Size = New System.Drawing.Size(397, 40)
        Me.RichTextBox8.TabIndex = 15
        Me.RichTextBox8.Text = "The OPC client controls are dll's and in this sample reside in the app / Bin fold" & _
    "er" & Global.Microsoft.VisualBasic.ChrW(10) & "There is a reference set to each of the controls dll. "
        '
        'OpcButtonIOn10
        '
        Me.OpcButtonIOn10.BackColor = System.Drawing.Color.Transparent
        Me.OpcButtonIOn10.BackColorPressed = System.Drawing.Color.Lime
        Me.OpcButtonIOn10.BackColorReleased = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.OpcButtonIOn10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.OpcButtonIOn10.BorderColor = System.Drawing.Color.Transparent
        Me.OpcButtonIOn10.ButtonBackColor = System.Drawing.SystemColors.Control
        Me.OpcButtonIOn10.ButtonFlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.OpcButtonIOn10.ButtonFont = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpcButtonIOn10.ButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.OpcButtonIOn10.Caption = "Auto"
        Me.OpcButtonIOn10.DataUpdateEnable = True
        Me.OpcButtonIOn10.image = Nothing
        Me.OpcButtonIOn10.ImageOFFstate = Nothing
        Me.OpcButtonIOn10.ImageONstate = Nothing
        Me.OpcButtonIOn10.ImageStatesEnable = False
        Me.OpcButtonIOn10.ioOFFCaption = "Manual"
        Me.OpcButtonIOn10.ioONCaption = "Auto"
        Me.OpcButtonIOn10.IOScanRateMilliSec = 250
        Me.OpcButtonIOn10.Location = New System.Drawing.Point(277, 409)
        Me.OpcButtonIOn10.Name = "OpcButtonIOn10"
        Me.OpcButtonIOn10.OPCServer = "Kepware.KEPServerEX.V5"
        Me.OpcButtonIOn10.OutAddress = "IC6.Current.ActiveLayer"
        Me.OpcButtonIOn10.OutValuePressed = "1"
        Me.OpcButtonIOn10.OutValueReleased = "0"
        Me.OpcButtonIOn10.Size = New System.Drawing.Size(200, 122)
        Me.OpcButtonIOn10.TabIndex = 167
        Me.OpcButtonIOn10.Tag = "ChamberHeater_Mode_Auto"
        Me.OpcButtonIOn10.Textalign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OpcButtonIOn10.ToggleButEnable = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(889, 533)
        Me.Controls.Add(Me.OpcButtonIOn10)
        Me.Controls.Add(Me.RichTextBox8)
        Me.Controls.Add(Me.RichTextBox5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Form1"
        Me.Text = "OPC client controls demo application example"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RichTextBox4 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents OpcStatesIOn1 As StatesOpcIOn.OPCStatesIOn
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents OpcButtonIOn1 As ButtonOpcIOn.OPCButtonIOn
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RichTextBox3 As System.Windows.Forms.RichTextBox
    Friend WithEvents CtOPCTextIOn1 As TextOpcIOn.CtOPCTextIOn
    Friend WithEvents RichTextBox5 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox7 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox6 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox8 As System.Windows.Forms.RichTextBox
    Friend WithEvents OpcButtonIOn10 As ButtonOpcIOn.OPCButtonIOn

End Class
