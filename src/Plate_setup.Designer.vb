Partial Public Class Plate_setup
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Plate_setup))
        Me.btnA1 = New System.Windows.Forms.Button
        Me.btnA2 = New System.Windows.Forms.Button
        Me.btnA3 = New System.Windows.Forms.Button
        Me.btnA4 = New System.Windows.Forms.Button
        Me.btnA5 = New System.Windows.Forms.Button
        Me.btnA6 = New System.Windows.Forms.Button
        Me.btnA7 = New System.Windows.Forms.Button
        Me.btnA8 = New System.Windows.Forms.Button
        Me.btnA9 = New System.Windows.Forms.Button
        Me.btnA10 = New System.Windows.Forms.Button
        Me.btnA11 = New System.Windows.Forms.Button
        Me.btnA12 = New System.Windows.Forms.Button
        Me.btnB1 = New System.Windows.Forms.Button
        Me.btnB2 = New System.Windows.Forms.Button
        Me.btnB3 = New System.Windows.Forms.Button
        Me.btnB4 = New System.Windows.Forms.Button
        Me.btnB5 = New System.Windows.Forms.Button
        Me.btnB6 = New System.Windows.Forms.Button
        Me.btnB7 = New System.Windows.Forms.Button
        Me.btnB8 = New System.Windows.Forms.Button
        Me.btnB9 = New System.Windows.Forms.Button
        Me.btnB10 = New System.Windows.Forms.Button
        Me.btnB11 = New System.Windows.Forms.Button
        Me.btnB12 = New System.Windows.Forms.Button
        Me.btnC1 = New System.Windows.Forms.Button
        Me.btnC2 = New System.Windows.Forms.Button
        Me.btnC3 = New System.Windows.Forms.Button
        Me.btnC4 = New System.Windows.Forms.Button
        Me.btnC5 = New System.Windows.Forms.Button
        Me.btnC12 = New System.Windows.Forms.Button
        Me.btnC11 = New System.Windows.Forms.Button
        Me.btnE12 = New System.Windows.Forms.Button
        Me.btnE11 = New System.Windows.Forms.Button
        Me.btnE10 = New System.Windows.Forms.Button
        Me.btnE9 = New System.Windows.Forms.Button
        Me.btnE8 = New System.Windows.Forms.Button
        Me.btnE7 = New System.Windows.Forms.Button
        Me.btnE6 = New System.Windows.Forms.Button
        Me.btnE5 = New System.Windows.Forms.Button
        Me.btnE4 = New System.Windows.Forms.Button
        Me.btnE3 = New System.Windows.Forms.Button
        Me.btnE2 = New System.Windows.Forms.Button
        Me.btnE1 = New System.Windows.Forms.Button
        Me.btnD12 = New System.Windows.Forms.Button
        Me.btnD11 = New System.Windows.Forms.Button
        Me.btnD10 = New System.Windows.Forms.Button
        Me.btnD9 = New System.Windows.Forms.Button
        Me.btnD8 = New System.Windows.Forms.Button
        Me.btnD7 = New System.Windows.Forms.Button
        Me.btnD6 = New System.Windows.Forms.Button
        Me.btnD5 = New System.Windows.Forms.Button
        Me.btnD4 = New System.Windows.Forms.Button
        Me.btnD3 = New System.Windows.Forms.Button
        Me.btnD2 = New System.Windows.Forms.Button
        Me.btnD1 = New System.Windows.Forms.Button
        Me.btnC10 = New System.Windows.Forms.Button
        Me.btnC9 = New System.Windows.Forms.Button
        Me.btnC8 = New System.Windows.Forms.Button
        Me.btnC7 = New System.Windows.Forms.Button
        Me.btnC6 = New System.Windows.Forms.Button
        Me.btnF10 = New System.Windows.Forms.Button
        Me.btnF9 = New System.Windows.Forms.Button
        Me.btnF8 = New System.Windows.Forms.Button
        Me.btnF7 = New System.Windows.Forms.Button
        Me.btnF6 = New System.Windows.Forms.Button
        Me.btnF12 = New System.Windows.Forms.Button
        Me.btnF11 = New System.Windows.Forms.Button
        Me.btnH12 = New System.Windows.Forms.Button
        Me.btnH11 = New System.Windows.Forms.Button
        Me.btnH10 = New System.Windows.Forms.Button
        Me.btnH9 = New System.Windows.Forms.Button
        Me.btnH8 = New System.Windows.Forms.Button
        Me.btnH7 = New System.Windows.Forms.Button
        Me.btnH6 = New System.Windows.Forms.Button
        Me.btnH5 = New System.Windows.Forms.Button
        Me.btnH4 = New System.Windows.Forms.Button
        Me.btnH3 = New System.Windows.Forms.Button
        Me.btnH2 = New System.Windows.Forms.Button
        Me.btnH1 = New System.Windows.Forms.Button
        Me.btnG12 = New System.Windows.Forms.Button
        Me.btnG11 = New System.Windows.Forms.Button
        Me.btnG10 = New System.Windows.Forms.Button
        Me.btnG9 = New System.Windows.Forms.Button
        Me.btnG8 = New System.Windows.Forms.Button
        Me.btnG7 = New System.Windows.Forms.Button
        Me.btnG6 = New System.Windows.Forms.Button
        Me.btnG5 = New System.Windows.Forms.Button
        Me.btnG4 = New System.Windows.Forms.Button
        Me.btnG3 = New System.Windows.Forms.Button
        Me.btnG2 = New System.Windows.Forms.Button
        Me.btnG1 = New System.Windows.Forms.Button
        Me.btnF5 = New System.Windows.Forms.Button
        Me.btnF4 = New System.Windows.Forms.Button
        Me.btnF3 = New System.Windows.Forms.Button
        Me.btnF2 = New System.Windows.Forms.Button
        Me.btnF1 = New System.Windows.Forms.Button
        Me.cd = New System.Windows.Forms.ColorDialog
        Me.gbPlate = New System.Windows.Forms.GroupBox
        Me.gbSets = New System.Windows.Forms.GroupBox
        Me.chkSS6 = New System.Windows.Forms.CheckBox
        Me.chkSS4 = New System.Windows.Forms.CheckBox
        Me.chkSS2 = New System.Windows.Forms.CheckBox
        Me.chkSS5 = New System.Windows.Forms.CheckBox
        Me.chkSS3 = New System.Windows.Forms.CheckBox
        Me.chkSS1 = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.chkana6 = New System.Windows.Forms.CheckBox
        Me.chkana5 = New System.Windows.Forms.CheckBox
        Me.chkana4 = New System.Windows.Forms.CheckBox
        Me.chkana3 = New System.Windows.Forms.CheckBox
        Me.chkana2 = New System.Windows.Forms.CheckBox
        Me.chkana1 = New System.Windows.Forms.CheckBox
        Me.txtYCutOff = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txttempCutOff = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtX = New System.Windows.Forms.TextBox
        Me.txtY = New System.Windows.Forms.TextBox
        Me.lblX = New System.Windows.Forms.Label
        Me.lblY = New System.Windows.Forms.Label
        Me.chkControl = New System.Windows.Forms.CheckBox
        Me.chkBlank = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnColour = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.cboSets = New System.Windows.Forms.ComboBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.ttpPlate = New System.Windows.Forms.ToolTip(Me.components)
        Me.gbSets.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnA1
        '
        Me.btnA1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnA1.Location = New System.Drawing.Point(16, 24)
        Me.btnA1.Name = "btnA1"
        Me.btnA1.Size = New System.Drawing.Size(32, 24)
        Me.btnA1.TabIndex = 0
        Me.btnA1.Tag = "1"
        Me.btnA1.Text = "A1"
        '
        'btnA2
        '
        Me.btnA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnA2.Location = New System.Drawing.Point(56, 24)
        Me.btnA2.Name = "btnA2"
        Me.btnA2.Size = New System.Drawing.Size(32, 24)
        Me.btnA2.TabIndex = 1
        Me.btnA2.Tag = "9"
        Me.btnA2.Text = "A2"
        '
        'btnA3
        '
        Me.btnA3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnA3.Location = New System.Drawing.Point(96, 24)
        Me.btnA3.Name = "btnA3"
        Me.btnA3.Size = New System.Drawing.Size(32, 24)
        Me.btnA3.TabIndex = 2
        Me.btnA3.Tag = "17"
        Me.btnA3.Text = "A3"
        '
        'btnA4
        '
        Me.btnA4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnA4.Location = New System.Drawing.Point(136, 24)
        Me.btnA4.Name = "btnA4"
        Me.btnA4.Size = New System.Drawing.Size(32, 24)
        Me.btnA4.TabIndex = 3
        Me.btnA4.Tag = "25"
        Me.btnA4.Text = "A4"
        '
        'btnA5
        '
        Me.btnA5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnA5.Location = New System.Drawing.Point(176, 24)
        Me.btnA5.Name = "btnA5"
        Me.btnA5.Size = New System.Drawing.Size(32, 24)
        Me.btnA5.TabIndex = 4
        Me.btnA5.Tag = "33"
        Me.btnA5.Text = "A5"
        '
        'btnA6
        '
        Me.btnA6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnA6.Location = New System.Drawing.Point(216, 24)
        Me.btnA6.Name = "btnA6"
        Me.btnA6.Size = New System.Drawing.Size(32, 24)
        Me.btnA6.TabIndex = 5
        Me.btnA6.Tag = "41"
        Me.btnA6.Text = "A6"
        '
        'btnA7
        '
        Me.btnA7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnA7.Location = New System.Drawing.Point(256, 24)
        Me.btnA7.Name = "btnA7"
        Me.btnA7.Size = New System.Drawing.Size(32, 24)
        Me.btnA7.TabIndex = 6
        Me.btnA7.Tag = "49"
        Me.btnA7.Text = "A7"
        '
        'btnA8
        '
        Me.btnA8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnA8.Location = New System.Drawing.Point(296, 24)
        Me.btnA8.Name = "btnA8"
        Me.btnA8.Size = New System.Drawing.Size(32, 24)
        Me.btnA8.TabIndex = 7
        Me.btnA8.Tag = "57"
        Me.btnA8.Text = "A8"
        '
        'btnA9
        '
        Me.btnA9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnA9.Location = New System.Drawing.Point(336, 24)
        Me.btnA9.Name = "btnA9"
        Me.btnA9.Size = New System.Drawing.Size(32, 24)
        Me.btnA9.TabIndex = 8
        Me.btnA9.Tag = "65"
        Me.btnA9.Text = "A9"
        '
        'btnA10
        '
        Me.btnA10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnA10.Location = New System.Drawing.Point(376, 24)
        Me.btnA10.Name = "btnA10"
        Me.btnA10.Size = New System.Drawing.Size(32, 24)
        Me.btnA10.TabIndex = 9
        Me.btnA10.Tag = "73"
        Me.btnA10.Text = "A10"
        '
        'btnA11
        '
        Me.btnA11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnA11.Location = New System.Drawing.Point(416, 24)
        Me.btnA11.Name = "btnA11"
        Me.btnA11.Size = New System.Drawing.Size(32, 24)
        Me.btnA11.TabIndex = 10
        Me.btnA11.Tag = "81"
        Me.btnA11.Text = "A11"
        '
        'btnA12
        '
        Me.btnA12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnA12.Location = New System.Drawing.Point(456, 24)
        Me.btnA12.Name = "btnA12"
        Me.btnA12.Size = New System.Drawing.Size(32, 24)
        Me.btnA12.TabIndex = 11
        Me.btnA12.Tag = "89"
        Me.btnA12.Text = "A12"
        '
        'btnB1
        '
        Me.btnB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnB1.Location = New System.Drawing.Point(16, 56)
        Me.btnB1.Name = "btnB1"
        Me.btnB1.Size = New System.Drawing.Size(32, 24)
        Me.btnB1.TabIndex = 12
        Me.btnB1.Tag = "2"
        Me.btnB1.Text = "B1"
        '
        'btnB2
        '
        Me.btnB2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnB2.Location = New System.Drawing.Point(56, 56)
        Me.btnB2.Name = "btnB2"
        Me.btnB2.Size = New System.Drawing.Size(32, 24)
        Me.btnB2.TabIndex = 13
        Me.btnB2.Tag = "10"
        Me.btnB2.Text = "B2"
        '
        'btnB3
        '
        Me.btnB3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnB3.Location = New System.Drawing.Point(96, 56)
        Me.btnB3.Name = "btnB3"
        Me.btnB3.Size = New System.Drawing.Size(32, 24)
        Me.btnB3.TabIndex = 14
        Me.btnB3.Tag = "18"
        Me.btnB3.Text = "B3"
        '
        'btnB4
        '
        Me.btnB4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnB4.Location = New System.Drawing.Point(136, 56)
        Me.btnB4.Name = "btnB4"
        Me.btnB4.Size = New System.Drawing.Size(32, 24)
        Me.btnB4.TabIndex = 15
        Me.btnB4.Tag = "26"
        Me.btnB4.Text = "B4"
        '
        'btnB5
        '
        Me.btnB5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnB5.Location = New System.Drawing.Point(176, 56)
        Me.btnB5.Name = "btnB5"
        Me.btnB5.Size = New System.Drawing.Size(32, 24)
        Me.btnB5.TabIndex = 16
        Me.btnB5.Tag = "34"
        Me.btnB5.Text = "B5"
        '
        'btnB6
        '
        Me.btnB6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnB6.Location = New System.Drawing.Point(216, 56)
        Me.btnB6.Name = "btnB6"
        Me.btnB6.Size = New System.Drawing.Size(32, 24)
        Me.btnB6.TabIndex = 17
        Me.btnB6.Tag = "42"
        Me.btnB6.Text = "B6"
        '
        'btnB7
        '
        Me.btnB7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnB7.Location = New System.Drawing.Point(256, 56)
        Me.btnB7.Name = "btnB7"
        Me.btnB7.Size = New System.Drawing.Size(32, 24)
        Me.btnB7.TabIndex = 18
        Me.btnB7.Tag = "50"
        Me.btnB7.Text = "B7"
        '
        'btnB8
        '
        Me.btnB8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnB8.Location = New System.Drawing.Point(296, 56)
        Me.btnB8.Name = "btnB8"
        Me.btnB8.Size = New System.Drawing.Size(32, 24)
        Me.btnB8.TabIndex = 19
        Me.btnB8.Tag = "58"
        Me.btnB8.Text = "B8"
        '
        'btnB9
        '
        Me.btnB9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnB9.Location = New System.Drawing.Point(336, 56)
        Me.btnB9.Name = "btnB9"
        Me.btnB9.Size = New System.Drawing.Size(32, 24)
        Me.btnB9.TabIndex = 20
        Me.btnB9.Tag = "66"
        Me.btnB9.Text = "B9"
        '
        'btnB10
        '
        Me.btnB10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnB10.Location = New System.Drawing.Point(376, 56)
        Me.btnB10.Name = "btnB10"
        Me.btnB10.Size = New System.Drawing.Size(32, 24)
        Me.btnB10.TabIndex = 21
        Me.btnB10.Tag = "74"
        Me.btnB10.Text = "B10"
        '
        'btnB11
        '
        Me.btnB11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnB11.Location = New System.Drawing.Point(416, 56)
        Me.btnB11.Name = "btnB11"
        Me.btnB11.Size = New System.Drawing.Size(32, 24)
        Me.btnB11.TabIndex = 22
        Me.btnB11.Tag = "82"
        Me.btnB11.Text = "B11"
        '
        'btnB12
        '
        Me.btnB12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnB12.Location = New System.Drawing.Point(456, 56)
        Me.btnB12.Name = "btnB12"
        Me.btnB12.Size = New System.Drawing.Size(32, 24)
        Me.btnB12.TabIndex = 23
        Me.btnB12.Tag = "90"
        Me.btnB12.Text = "B12"
        '
        'btnC1
        '
        Me.btnC1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnC1.Location = New System.Drawing.Point(16, 88)
        Me.btnC1.Name = "btnC1"
        Me.btnC1.Size = New System.Drawing.Size(32, 24)
        Me.btnC1.TabIndex = 24
        Me.btnC1.Tag = "3"
        Me.btnC1.Text = "C1"
        '
        'btnC2
        '
        Me.btnC2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnC2.Location = New System.Drawing.Point(56, 88)
        Me.btnC2.Name = "btnC2"
        Me.btnC2.Size = New System.Drawing.Size(32, 24)
        Me.btnC2.TabIndex = 25
        Me.btnC2.Tag = "11"
        Me.btnC2.Text = "C2"
        '
        'btnC3
        '
        Me.btnC3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnC3.Location = New System.Drawing.Point(96, 88)
        Me.btnC3.Name = "btnC3"
        Me.btnC3.Size = New System.Drawing.Size(32, 24)
        Me.btnC3.TabIndex = 26
        Me.btnC3.Tag = "19"
        Me.btnC3.Text = "C3"
        '
        'btnC4
        '
        Me.btnC4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnC4.Location = New System.Drawing.Point(136, 88)
        Me.btnC4.Name = "btnC4"
        Me.btnC4.Size = New System.Drawing.Size(32, 24)
        Me.btnC4.TabIndex = 27
        Me.btnC4.Tag = "27"
        Me.btnC4.Text = "C4"
        '
        'btnC5
        '
        Me.btnC5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnC5.Location = New System.Drawing.Point(176, 88)
        Me.btnC5.Name = "btnC5"
        Me.btnC5.Size = New System.Drawing.Size(32, 24)
        Me.btnC5.TabIndex = 28
        Me.btnC5.Tag = "35"
        Me.btnC5.Text = "C5"
        '
        'btnC12
        '
        Me.btnC12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnC12.Location = New System.Drawing.Point(456, 88)
        Me.btnC12.Name = "btnC12"
        Me.btnC12.Size = New System.Drawing.Size(32, 24)
        Me.btnC12.TabIndex = 35
        Me.btnC12.Tag = "91"
        Me.btnC12.Text = "C12"
        '
        'btnC11
        '
        Me.btnC11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnC11.Location = New System.Drawing.Point(416, 88)
        Me.btnC11.Name = "btnC11"
        Me.btnC11.Size = New System.Drawing.Size(32, 24)
        Me.btnC11.TabIndex = 34
        Me.btnC11.Tag = "83"
        Me.btnC11.Text = "C11"
        '
        'btnE12
        '
        Me.btnE12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnE12.Location = New System.Drawing.Point(456, 152)
        Me.btnE12.Name = "btnE12"
        Me.btnE12.Size = New System.Drawing.Size(32, 24)
        Me.btnE12.TabIndex = 59
        Me.btnE12.Tag = "93"
        Me.btnE12.Text = "E12"
        '
        'btnE11
        '
        Me.btnE11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnE11.Location = New System.Drawing.Point(416, 152)
        Me.btnE11.Name = "btnE11"
        Me.btnE11.Size = New System.Drawing.Size(32, 24)
        Me.btnE11.TabIndex = 58
        Me.btnE11.Tag = "85"
        Me.btnE11.Text = "E11"
        '
        'btnE10
        '
        Me.btnE10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnE10.Location = New System.Drawing.Point(376, 152)
        Me.btnE10.Name = "btnE10"
        Me.btnE10.Size = New System.Drawing.Size(32, 24)
        Me.btnE10.TabIndex = 57
        Me.btnE10.Tag = "77"
        Me.btnE10.Text = "E10"
        '
        'btnE9
        '
        Me.btnE9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnE9.Location = New System.Drawing.Point(336, 152)
        Me.btnE9.Name = "btnE9"
        Me.btnE9.Size = New System.Drawing.Size(32, 24)
        Me.btnE9.TabIndex = 56
        Me.btnE9.Tag = "69"
        Me.btnE9.Text = "E9"
        '
        'btnE8
        '
        Me.btnE8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnE8.Location = New System.Drawing.Point(296, 152)
        Me.btnE8.Name = "btnE8"
        Me.btnE8.Size = New System.Drawing.Size(32, 24)
        Me.btnE8.TabIndex = 55
        Me.btnE8.Tag = "61"
        Me.btnE8.Text = "E8"
        '
        'btnE7
        '
        Me.btnE7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnE7.Location = New System.Drawing.Point(256, 152)
        Me.btnE7.Name = "btnE7"
        Me.btnE7.Size = New System.Drawing.Size(32, 24)
        Me.btnE7.TabIndex = 54
        Me.btnE7.Tag = "53"
        Me.btnE7.Text = "E7"
        '
        'btnE6
        '
        Me.btnE6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnE6.Location = New System.Drawing.Point(216, 152)
        Me.btnE6.Name = "btnE6"
        Me.btnE6.Size = New System.Drawing.Size(32, 24)
        Me.btnE6.TabIndex = 53
        Me.btnE6.Tag = "45"
        Me.btnE6.Text = "E6"
        '
        'btnE5
        '
        Me.btnE5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnE5.Location = New System.Drawing.Point(176, 152)
        Me.btnE5.Name = "btnE5"
        Me.btnE5.Size = New System.Drawing.Size(32, 24)
        Me.btnE5.TabIndex = 52
        Me.btnE5.Tag = "37"
        Me.btnE5.Text = "E5"
        '
        'btnE4
        '
        Me.btnE4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnE4.Location = New System.Drawing.Point(136, 152)
        Me.btnE4.Name = "btnE4"
        Me.btnE4.Size = New System.Drawing.Size(32, 24)
        Me.btnE4.TabIndex = 51
        Me.btnE4.Tag = "29"
        Me.btnE4.Text = "E4"
        '
        'btnE3
        '
        Me.btnE3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnE3.Location = New System.Drawing.Point(96, 152)
        Me.btnE3.Name = "btnE3"
        Me.btnE3.Size = New System.Drawing.Size(32, 24)
        Me.btnE3.TabIndex = 50
        Me.btnE3.Tag = "21"
        Me.btnE3.Text = "E3"
        '
        'btnE2
        '
        Me.btnE2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnE2.Location = New System.Drawing.Point(56, 152)
        Me.btnE2.Name = "btnE2"
        Me.btnE2.Size = New System.Drawing.Size(32, 24)
        Me.btnE2.TabIndex = 49
        Me.btnE2.Tag = "13"
        Me.btnE2.Text = "E2"
        '
        'btnE1
        '
        Me.btnE1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnE1.Location = New System.Drawing.Point(16, 152)
        Me.btnE1.Name = "btnE1"
        Me.btnE1.Size = New System.Drawing.Size(32, 24)
        Me.btnE1.TabIndex = 48
        Me.btnE1.Tag = "5"
        Me.btnE1.Text = "E1"
        '
        'btnD12
        '
        Me.btnD12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD12.Location = New System.Drawing.Point(456, 120)
        Me.btnD12.Name = "btnD12"
        Me.btnD12.Size = New System.Drawing.Size(32, 24)
        Me.btnD12.TabIndex = 47
        Me.btnD12.Tag = "92"
        Me.btnD12.Text = "D12"
        '
        'btnD11
        '
        Me.btnD11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD11.Location = New System.Drawing.Point(416, 120)
        Me.btnD11.Name = "btnD11"
        Me.btnD11.Size = New System.Drawing.Size(32, 24)
        Me.btnD11.TabIndex = 46
        Me.btnD11.Tag = "84"
        Me.btnD11.Text = "D11"
        '
        'btnD10
        '
        Me.btnD10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD10.Location = New System.Drawing.Point(376, 120)
        Me.btnD10.Name = "btnD10"
        Me.btnD10.Size = New System.Drawing.Size(32, 24)
        Me.btnD10.TabIndex = 45
        Me.btnD10.Tag = "76"
        Me.btnD10.Text = "D10"
        '
        'btnD9
        '
        Me.btnD9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD9.Location = New System.Drawing.Point(336, 120)
        Me.btnD9.Name = "btnD9"
        Me.btnD9.Size = New System.Drawing.Size(32, 24)
        Me.btnD9.TabIndex = 44
        Me.btnD9.Tag = "68"
        Me.btnD9.Text = "D9"
        '
        'btnD8
        '
        Me.btnD8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD8.Location = New System.Drawing.Point(296, 120)
        Me.btnD8.Name = "btnD8"
        Me.btnD8.Size = New System.Drawing.Size(32, 24)
        Me.btnD8.TabIndex = 43
        Me.btnD8.Tag = "60"
        Me.btnD8.Text = "D8"
        '
        'btnD7
        '
        Me.btnD7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD7.Location = New System.Drawing.Point(256, 120)
        Me.btnD7.Name = "btnD7"
        Me.btnD7.Size = New System.Drawing.Size(32, 24)
        Me.btnD7.TabIndex = 42
        Me.btnD7.Tag = "52"
        Me.btnD7.Text = "D7"
        '
        'btnD6
        '
        Me.btnD6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD6.Location = New System.Drawing.Point(216, 120)
        Me.btnD6.Name = "btnD6"
        Me.btnD6.Size = New System.Drawing.Size(32, 24)
        Me.btnD6.TabIndex = 41
        Me.btnD6.Tag = "44"
        Me.btnD6.Text = "D6"
        '
        'btnD5
        '
        Me.btnD5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD5.Location = New System.Drawing.Point(176, 120)
        Me.btnD5.Name = "btnD5"
        Me.btnD5.Size = New System.Drawing.Size(32, 24)
        Me.btnD5.TabIndex = 40
        Me.btnD5.Tag = "36"
        Me.btnD5.Text = "D5"
        '
        'btnD4
        '
        Me.btnD4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD4.Location = New System.Drawing.Point(136, 120)
        Me.btnD4.Name = "btnD4"
        Me.btnD4.Size = New System.Drawing.Size(32, 24)
        Me.btnD4.TabIndex = 39
        Me.btnD4.Tag = "28"
        Me.btnD4.Text = "D4"
        '
        'btnD3
        '
        Me.btnD3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD3.Location = New System.Drawing.Point(96, 120)
        Me.btnD3.Name = "btnD3"
        Me.btnD3.Size = New System.Drawing.Size(32, 24)
        Me.btnD3.TabIndex = 38
        Me.btnD3.Tag = "20"
        Me.btnD3.Text = "D3"
        '
        'btnD2
        '
        Me.btnD2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD2.Location = New System.Drawing.Point(56, 120)
        Me.btnD2.Name = "btnD2"
        Me.btnD2.Size = New System.Drawing.Size(32, 24)
        Me.btnD2.TabIndex = 37
        Me.btnD2.Tag = "12"
        Me.btnD2.Text = "D2"
        '
        'btnD1
        '
        Me.btnD1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnD1.Location = New System.Drawing.Point(16, 120)
        Me.btnD1.Name = "btnD1"
        Me.btnD1.Size = New System.Drawing.Size(32, 24)
        Me.btnD1.TabIndex = 36
        Me.btnD1.Tag = "4"
        Me.btnD1.Text = "D1"
        '
        'btnC10
        '
        Me.btnC10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnC10.Location = New System.Drawing.Point(376, 88)
        Me.btnC10.Name = "btnC10"
        Me.btnC10.Size = New System.Drawing.Size(32, 24)
        Me.btnC10.TabIndex = 33
        Me.btnC10.Tag = "75"
        Me.btnC10.Text = "C10"
        '
        'btnC9
        '
        Me.btnC9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnC9.Location = New System.Drawing.Point(336, 88)
        Me.btnC9.Name = "btnC9"
        Me.btnC9.Size = New System.Drawing.Size(32, 24)
        Me.btnC9.TabIndex = 32
        Me.btnC9.Tag = "67"
        Me.btnC9.Text = "C9"
        '
        'btnC8
        '
        Me.btnC8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnC8.Location = New System.Drawing.Point(296, 88)
        Me.btnC8.Name = "btnC8"
        Me.btnC8.Size = New System.Drawing.Size(32, 24)
        Me.btnC8.TabIndex = 31
        Me.btnC8.Tag = "59"
        Me.btnC8.Text = "C8"
        '
        'btnC7
        '
        Me.btnC7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnC7.Location = New System.Drawing.Point(256, 88)
        Me.btnC7.Name = "btnC7"
        Me.btnC7.Size = New System.Drawing.Size(32, 24)
        Me.btnC7.TabIndex = 30
        Me.btnC7.Tag = "51"
        Me.btnC7.Text = "C7"
        '
        'btnC6
        '
        Me.btnC6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnC6.Location = New System.Drawing.Point(216, 88)
        Me.btnC6.Name = "btnC6"
        Me.btnC6.Size = New System.Drawing.Size(32, 24)
        Me.btnC6.TabIndex = 29
        Me.btnC6.Tag = "43"
        Me.btnC6.Text = "C6"
        '
        'btnF10
        '
        Me.btnF10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF10.Location = New System.Drawing.Point(376, 184)
        Me.btnF10.Name = "btnF10"
        Me.btnF10.Size = New System.Drawing.Size(32, 24)
        Me.btnF10.TabIndex = 69
        Me.btnF10.Tag = "78"
        Me.btnF10.Text = "F10"
        '
        'btnF9
        '
        Me.btnF9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF9.Location = New System.Drawing.Point(336, 184)
        Me.btnF9.Name = "btnF9"
        Me.btnF9.Size = New System.Drawing.Size(32, 24)
        Me.btnF9.TabIndex = 68
        Me.btnF9.Tag = "70"
        Me.btnF9.Text = "F9"
        '
        'btnF8
        '
        Me.btnF8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF8.Location = New System.Drawing.Point(296, 184)
        Me.btnF8.Name = "btnF8"
        Me.btnF8.Size = New System.Drawing.Size(32, 24)
        Me.btnF8.TabIndex = 67
        Me.btnF8.Tag = "62"
        Me.btnF8.Text = "F8"
        '
        'btnF7
        '
        Me.btnF7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF7.Location = New System.Drawing.Point(256, 184)
        Me.btnF7.Name = "btnF7"
        Me.btnF7.Size = New System.Drawing.Size(32, 24)
        Me.btnF7.TabIndex = 66
        Me.btnF7.Tag = "54"
        Me.btnF7.Text = "F7"
        '
        'btnF6
        '
        Me.btnF6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF6.Location = New System.Drawing.Point(216, 184)
        Me.btnF6.Name = "btnF6"
        Me.btnF6.Size = New System.Drawing.Size(32, 24)
        Me.btnF6.TabIndex = 65
        Me.btnF6.Tag = "46"
        Me.btnF6.Text = "F6"
        '
        'btnF12
        '
        Me.btnF12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF12.Location = New System.Drawing.Point(456, 184)
        Me.btnF12.Name = "btnF12"
        Me.btnF12.Size = New System.Drawing.Size(32, 24)
        Me.btnF12.TabIndex = 71
        Me.btnF12.Tag = "94"
        Me.btnF12.Text = "F12"
        '
        'btnF11
        '
        Me.btnF11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF11.Location = New System.Drawing.Point(416, 184)
        Me.btnF11.Name = "btnF11"
        Me.btnF11.Size = New System.Drawing.Size(32, 24)
        Me.btnF11.TabIndex = 70
        Me.btnF11.Tag = "86"
        Me.btnF11.Text = "F11"
        '
        'btnH12
        '
        Me.btnH12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnH12.Location = New System.Drawing.Point(456, 248)
        Me.btnH12.Name = "btnH12"
        Me.btnH12.Size = New System.Drawing.Size(32, 24)
        Me.btnH12.TabIndex = 95
        Me.btnH12.Tag = "96"
        Me.btnH12.Text = "H12"
        '
        'btnH11
        '
        Me.btnH11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnH11.Location = New System.Drawing.Point(416, 248)
        Me.btnH11.Name = "btnH11"
        Me.btnH11.Size = New System.Drawing.Size(32, 24)
        Me.btnH11.TabIndex = 94
        Me.btnH11.Tag = "88"
        Me.btnH11.Text = "H11"
        '
        'btnH10
        '
        Me.btnH10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnH10.Location = New System.Drawing.Point(376, 248)
        Me.btnH10.Name = "btnH10"
        Me.btnH10.Size = New System.Drawing.Size(32, 24)
        Me.btnH10.TabIndex = 93
        Me.btnH10.Tag = "80"
        Me.btnH10.Text = "H10"
        '
        'btnH9
        '
        Me.btnH9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnH9.Location = New System.Drawing.Point(336, 248)
        Me.btnH9.Name = "btnH9"
        Me.btnH9.Size = New System.Drawing.Size(32, 24)
        Me.btnH9.TabIndex = 92
        Me.btnH9.Tag = "72"
        Me.btnH9.Text = "H9"
        '
        'btnH8
        '
        Me.btnH8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnH8.Location = New System.Drawing.Point(296, 248)
        Me.btnH8.Name = "btnH8"
        Me.btnH8.Size = New System.Drawing.Size(32, 24)
        Me.btnH8.TabIndex = 91
        Me.btnH8.Tag = "64"
        Me.btnH8.Text = "H8"
        '
        'btnH7
        '
        Me.btnH7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnH7.Location = New System.Drawing.Point(256, 248)
        Me.btnH7.Name = "btnH7"
        Me.btnH7.Size = New System.Drawing.Size(32, 24)
        Me.btnH7.TabIndex = 90
        Me.btnH7.Tag = "56"
        Me.btnH7.Text = "H7"
        '
        'btnH6
        '
        Me.btnH6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnH6.Location = New System.Drawing.Point(216, 248)
        Me.btnH6.Name = "btnH6"
        Me.btnH6.Size = New System.Drawing.Size(32, 24)
        Me.btnH6.TabIndex = 89
        Me.btnH6.Tag = "48"
        Me.btnH6.Text = "H6"
        '
        'btnH5
        '
        Me.btnH5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnH5.Location = New System.Drawing.Point(176, 248)
        Me.btnH5.Name = "btnH5"
        Me.btnH5.Size = New System.Drawing.Size(32, 24)
        Me.btnH5.TabIndex = 88
        Me.btnH5.Tag = "40"
        Me.btnH5.Text = "H5"
        '
        'btnH4
        '
        Me.btnH4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnH4.Location = New System.Drawing.Point(136, 248)
        Me.btnH4.Name = "btnH4"
        Me.btnH4.Size = New System.Drawing.Size(32, 24)
        Me.btnH4.TabIndex = 87
        Me.btnH4.Tag = "32"
        Me.btnH4.Text = "H4"
        '
        'btnH3
        '
        Me.btnH3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnH3.Location = New System.Drawing.Point(96, 248)
        Me.btnH3.Name = "btnH3"
        Me.btnH3.Size = New System.Drawing.Size(32, 24)
        Me.btnH3.TabIndex = 86
        Me.btnH3.Tag = "24"
        Me.btnH3.Text = "H3"
        '
        'btnH2
        '
        Me.btnH2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnH2.Location = New System.Drawing.Point(56, 248)
        Me.btnH2.Name = "btnH2"
        Me.btnH2.Size = New System.Drawing.Size(32, 24)
        Me.btnH2.TabIndex = 85
        Me.btnH2.Tag = "16"
        Me.btnH2.Text = "H2"
        '
        'btnH1
        '
        Me.btnH1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnH1.Location = New System.Drawing.Point(16, 248)
        Me.btnH1.Name = "btnH1"
        Me.btnH1.Size = New System.Drawing.Size(32, 24)
        Me.btnH1.TabIndex = 84
        Me.btnH1.Tag = "8"
        Me.btnH1.Text = "H1"
        '
        'btnG12
        '
        Me.btnG12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnG12.Location = New System.Drawing.Point(456, 216)
        Me.btnG12.Name = "btnG12"
        Me.btnG12.Size = New System.Drawing.Size(32, 24)
        Me.btnG12.TabIndex = 83
        Me.btnG12.Tag = "95"
        Me.btnG12.Text = "G12"
        '
        'btnG11
        '
        Me.btnG11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnG11.Location = New System.Drawing.Point(416, 216)
        Me.btnG11.Name = "btnG11"
        Me.btnG11.Size = New System.Drawing.Size(32, 24)
        Me.btnG11.TabIndex = 82
        Me.btnG11.Tag = "87"
        Me.btnG11.Text = "G11"
        '
        'btnG10
        '
        Me.btnG10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnG10.Location = New System.Drawing.Point(376, 216)
        Me.btnG10.Name = "btnG10"
        Me.btnG10.Size = New System.Drawing.Size(32, 24)
        Me.btnG10.TabIndex = 81
        Me.btnG10.Tag = "79"
        Me.btnG10.Text = "G10"
        '
        'btnG9
        '
        Me.btnG9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnG9.Location = New System.Drawing.Point(336, 216)
        Me.btnG9.Name = "btnG9"
        Me.btnG9.Size = New System.Drawing.Size(32, 24)
        Me.btnG9.TabIndex = 80
        Me.btnG9.Tag = "71"
        Me.btnG9.Text = "G9"
        '
        'btnG8
        '
        Me.btnG8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnG8.Location = New System.Drawing.Point(296, 216)
        Me.btnG8.Name = "btnG8"
        Me.btnG8.Size = New System.Drawing.Size(32, 24)
        Me.btnG8.TabIndex = 79
        Me.btnG8.Tag = "63"
        Me.btnG8.Text = "G8"
        '
        'btnG7
        '
        Me.btnG7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnG7.Location = New System.Drawing.Point(256, 216)
        Me.btnG7.Name = "btnG7"
        Me.btnG7.Size = New System.Drawing.Size(32, 24)
        Me.btnG7.TabIndex = 78
        Me.btnG7.Tag = "55"
        Me.btnG7.Text = "G7"
        '
        'btnG6
        '
        Me.btnG6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnG6.Location = New System.Drawing.Point(216, 216)
        Me.btnG6.Name = "btnG6"
        Me.btnG6.Size = New System.Drawing.Size(32, 24)
        Me.btnG6.TabIndex = 77
        Me.btnG6.Tag = "47"
        Me.btnG6.Text = "G6"
        '
        'btnG5
        '
        Me.btnG5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnG5.Location = New System.Drawing.Point(176, 216)
        Me.btnG5.Name = "btnG5"
        Me.btnG5.Size = New System.Drawing.Size(32, 24)
        Me.btnG5.TabIndex = 76
        Me.btnG5.Tag = "39"
        Me.btnG5.Text = "G5"
        '
        'btnG4
        '
        Me.btnG4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnG4.Location = New System.Drawing.Point(136, 216)
        Me.btnG4.Name = "btnG4"
        Me.btnG4.Size = New System.Drawing.Size(32, 24)
        Me.btnG4.TabIndex = 75
        Me.btnG4.Tag = "31"
        Me.btnG4.Text = "G4"
        '
        'btnG3
        '
        Me.btnG3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnG3.Location = New System.Drawing.Point(96, 216)
        Me.btnG3.Name = "btnG3"
        Me.btnG3.Size = New System.Drawing.Size(32, 24)
        Me.btnG3.TabIndex = 74
        Me.btnG3.Tag = "23"
        Me.btnG3.Text = "G3"
        '
        'btnG2
        '
        Me.btnG2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnG2.Location = New System.Drawing.Point(56, 216)
        Me.btnG2.Name = "btnG2"
        Me.btnG2.Size = New System.Drawing.Size(32, 24)
        Me.btnG2.TabIndex = 73
        Me.btnG2.Tag = "15"
        Me.btnG2.Text = "G2"
        '
        'btnG1
        '
        Me.btnG1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnG1.Location = New System.Drawing.Point(16, 216)
        Me.btnG1.Name = "btnG1"
        Me.btnG1.Size = New System.Drawing.Size(32, 24)
        Me.btnG1.TabIndex = 72
        Me.btnG1.Tag = "7"
        Me.btnG1.Text = "G1"
        '
        'btnF5
        '
        Me.btnF5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF5.Location = New System.Drawing.Point(176, 184)
        Me.btnF5.Name = "btnF5"
        Me.btnF5.Size = New System.Drawing.Size(32, 24)
        Me.btnF5.TabIndex = 64
        Me.btnF5.Tag = "38"
        Me.btnF5.Text = "F5"
        '
        'btnF4
        '
        Me.btnF4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF4.Location = New System.Drawing.Point(136, 184)
        Me.btnF4.Name = "btnF4"
        Me.btnF4.Size = New System.Drawing.Size(32, 24)
        Me.btnF4.TabIndex = 63
        Me.btnF4.Tag = "30"
        Me.btnF4.Text = "F4"
        '
        'btnF3
        '
        Me.btnF3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF3.Location = New System.Drawing.Point(96, 184)
        Me.btnF3.Name = "btnF3"
        Me.btnF3.Size = New System.Drawing.Size(32, 24)
        Me.btnF3.TabIndex = 62
        Me.btnF3.Tag = "22"
        Me.btnF3.Text = "F3"
        '
        'btnF2
        '
        Me.btnF2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF2.Location = New System.Drawing.Point(56, 184)
        Me.btnF2.Name = "btnF2"
        Me.btnF2.Size = New System.Drawing.Size(32, 24)
        Me.btnF2.TabIndex = 61
        Me.btnF2.Tag = "14"
        Me.btnF2.Text = "F2"
        '
        'btnF1
        '
        Me.btnF1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF1.Location = New System.Drawing.Point(16, 184)
        Me.btnF1.Name = "btnF1"
        Me.btnF1.Size = New System.Drawing.Size(32, 24)
        Me.btnF1.TabIndex = 60
        Me.btnF1.Tag = "6"
        Me.btnF1.Text = "F1"
        '
        'cd
        '
        Me.cd.AllowFullOpen = False
        '
        'gbPlate
        '
        Me.gbPlate.Location = New System.Drawing.Point(8, 8)
        Me.gbPlate.Name = "gbPlate"
        Me.gbPlate.Size = New System.Drawing.Size(488, 272)
        Me.gbPlate.TabIndex = 99
        Me.gbPlate.TabStop = False
        Me.gbPlate.Text = "Plate view"
        '
        'gbSets
        '
        Me.gbSets.Controls.Add(Me.chkSS6)
        Me.gbSets.Controls.Add(Me.chkSS4)
        Me.gbSets.Controls.Add(Me.chkSS2)
        Me.gbSets.Controls.Add(Me.chkSS5)
        Me.gbSets.Controls.Add(Me.chkSS3)
        Me.gbSets.Controls.Add(Me.chkSS1)
        Me.gbSets.Controls.Add(Me.Label6)
        Me.gbSets.Controls.Add(Me.chkana6)
        Me.gbSets.Controls.Add(Me.chkana5)
        Me.gbSets.Controls.Add(Me.chkana4)
        Me.gbSets.Controls.Add(Me.chkana3)
        Me.gbSets.Controls.Add(Me.chkana2)
        Me.gbSets.Controls.Add(Me.chkana1)
        Me.gbSets.Controls.Add(Me.txtYCutOff)
        Me.gbSets.Controls.Add(Me.Label5)
        Me.gbSets.Controls.Add(Me.txttempCutOff)
        Me.gbSets.Controls.Add(Me.Label4)
        Me.gbSets.Controls.Add(Me.txtX)
        Me.gbSets.Controls.Add(Me.txtY)
        Me.gbSets.Controls.Add(Me.lblX)
        Me.gbSets.Controls.Add(Me.lblY)
        Me.gbSets.Controls.Add(Me.chkControl)
        Me.gbSets.Controls.Add(Me.chkBlank)
        Me.gbSets.Controls.Add(Me.Label3)
        Me.gbSets.Controls.Add(Me.btnColour)
        Me.gbSets.Controls.Add(Me.Label2)
        Me.gbSets.Controls.Add(Me.Label1)
        Me.gbSets.Controls.Add(Me.txtName)
        Me.gbSets.Controls.Add(Me.cboSets)
        Me.gbSets.Location = New System.Drawing.Point(8, 288)
        Me.gbSets.Name = "gbSets"
        Me.gbSets.Size = New System.Drawing.Size(488, 240)
        Me.gbSets.TabIndex = 101
        Me.gbSets.TabStop = False
        Me.gbSets.Text = "Data sets"
        '
        'chkSS6
        '
        Me.chkSS6.Location = New System.Drawing.Point(88, 142)
        Me.chkSS6.Name = "chkSS6"
        Me.chkSS6.Size = New System.Drawing.Size(112, 18)
        Me.chkSS6.TabIndex = 130
        Me.chkSS6.Text = "Shoulder"
        '
        'chkSS4
        '
        Me.chkSS4.Location = New System.Drawing.Point(216, 142)
        Me.chkSS4.Name = "chkSS4"
        Me.chkSS4.Size = New System.Drawing.Size(120, 18)
        Me.chkSS4.TabIndex = 129
        Me.chkSS4.Text = "Shoulder"
        '
        'chkSS2
        '
        Me.chkSS2.Location = New System.Drawing.Point(352, 142)
        Me.chkSS2.Name = "chkSS2"
        Me.chkSS2.Size = New System.Drawing.Size(120, 18)
        Me.chkSS2.TabIndex = 128
        Me.chkSS2.Text = "Shoulder"
        '
        'chkSS5
        '
        Me.chkSS5.Location = New System.Drawing.Point(88, 190)
        Me.chkSS5.Name = "chkSS5"
        Me.chkSS5.Size = New System.Drawing.Size(112, 18)
        Me.chkSS5.TabIndex = 127
        Me.chkSS5.Text = "Shoulder"
        '
        'chkSS3
        '
        Me.chkSS3.Location = New System.Drawing.Point(216, 190)
        Me.chkSS3.Name = "chkSS3"
        Me.chkSS3.Size = New System.Drawing.Size(120, 18)
        Me.chkSS3.TabIndex = 126
        Me.chkSS3.Text = "Shoulder"
        '
        'chkSS1
        '
        Me.chkSS1.Location = New System.Drawing.Point(352, 190)
        Me.chkSS1.Name = "chkSS1"
        Me.chkSS1.Size = New System.Drawing.Size(120, 18)
        Me.chkSS1.TabIndex = 125
        Me.chkSS1.Text = "Shoulder"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 136)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 32)
        Me.Label6.TabIndex = 124
        Me.Label6.Text = "Analyse these points"
        '
        'chkana6
        '
        Me.chkana6.Location = New System.Drawing.Point(88, 166)
        Me.chkana6.Name = "chkana6"
        Me.chkana6.Size = New System.Drawing.Size(112, 18)
        Me.chkana6.TabIndex = 123
        Me.chkana6.Text = "Primary peak"
        '
        'chkana5
        '
        Me.chkana5.Location = New System.Drawing.Point(88, 214)
        Me.chkana5.Name = "chkana5"
        Me.chkana5.Size = New System.Drawing.Size(112, 18)
        Me.chkana5.TabIndex = 122
        Me.chkana5.Text = "Primary trough"
        '
        'chkana4
        '
        Me.chkana4.Location = New System.Drawing.Point(216, 166)
        Me.chkana4.Name = "chkana4"
        Me.chkana4.Size = New System.Drawing.Size(120, 18)
        Me.chkana4.TabIndex = 121
        Me.chkana4.Text = "Secondary peak"
        '
        'chkana3
        '
        Me.chkana3.Location = New System.Drawing.Point(216, 214)
        Me.chkana3.Name = "chkana3"
        Me.chkana3.Size = New System.Drawing.Size(120, 18)
        Me.chkana3.TabIndex = 120
        Me.chkana3.Text = "Secondary trough"
        '
        'chkana2
        '
        Me.chkana2.Location = New System.Drawing.Point(352, 166)
        Me.chkana2.Name = "chkana2"
        Me.chkana2.Size = New System.Drawing.Size(120, 18)
        Me.chkana2.TabIndex = 119
        Me.chkana2.Text = "Tertiary peak"
        '
        'chkana1
        '
        Me.chkana1.Location = New System.Drawing.Point(352, 212)
        Me.chkana1.Name = "chkana1"
        Me.chkana1.Size = New System.Drawing.Size(120, 18)
        Me.chkana1.TabIndex = 118
        Me.chkana1.Text = "Tertiary trough"
        '
        'txtYCutOff
        '
        Me.txtYCutOff.Location = New System.Drawing.Point(248, 104)
        Me.txtYCutOff.MaxLength = 3
        Me.txtYCutOff.Name = "txtYCutOff"
        Me.txtYCutOff.Size = New System.Drawing.Size(40, 20)
        Me.txtYCutOff.TabIndex = 117
        Me.txtYCutOff.Text = "1"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(296, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 24)
        Me.Label5.TabIndex = 116
        Me.Label5.Text = "Cut off point for troughs"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txttempCutOff
        '
        Me.txttempCutOff.Location = New System.Drawing.Point(16, 104)
        Me.txttempCutOff.MaxLength = 4
        Me.txttempCutOff.Name = "txttempCutOff"
        Me.txttempCutOff.Size = New System.Drawing.Size(40, 20)
        Me.txttempCutOff.TabIndex = 115
        Me.txttempCutOff.Text = "50"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(64, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 24)
        Me.Label4.TabIndex = 114
        Me.Label4.Text = "Ignore melting data below this temperature"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtX
        '
        Me.txtX.Enabled = False
        Me.txtX.Location = New System.Drawing.Point(112, 72)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(40, 20)
        Me.txtX.TabIndex = 113
        '
        'txtY
        '
        Me.txtY.Enabled = False
        Me.txtY.Location = New System.Drawing.Point(248, 72)
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(40, 20)
        Me.txtY.TabIndex = 112
        '
        'lblX
        '
        Me.lblX.Enabled = False
        Me.lblX.Location = New System.Drawing.Point(16, 72)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(88, 16)
        Me.lblX.TabIndex = 110
        Me.lblX.Text = "X deviation"
        Me.lblX.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblY
        '
        Me.lblY.Enabled = False
        Me.lblY.Location = New System.Drawing.Point(168, 72)
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(72, 16)
        Me.lblY.TabIndex = 109
        Me.lblY.Text = "Y deviation"
        Me.lblY.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkControl
        '
        Me.chkControl.Location = New System.Drawing.Point(384, 72)
        Me.chkControl.Name = "chkControl"
        Me.chkControl.Size = New System.Drawing.Size(96, 24)
        Me.chkControl.TabIndex = 108
        Me.chkControl.Text = "Set control"
        '
        'chkBlank
        '
        Me.chkBlank.Location = New System.Drawing.Point(384, 40)
        Me.chkBlank.Name = "chkBlank"
        Me.chkBlank.Size = New System.Drawing.Size(96, 24)
        Me.chkBlank.TabIndex = 107
        Me.chkBlank.Text = "Set blank"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(288, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 106
        Me.Label3.Text = "Set colour"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnColour
        '
        Me.btnColour.Location = New System.Drawing.Point(296, 40)
        Me.btnColour.Name = "btnColour"
        Me.btnColour.Size = New System.Drawing.Size(72, 24)
        Me.btnColour.TabIndex = 105
        Me.btnColour.Text = "Select"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(112, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 16)
        Me.Label2.TabIndex = 104
        Me.Label2.Text = "Set name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 103
        Me.Label1.Text = "Set"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(112, 40)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(176, 20)
        Me.txtName.TabIndex = 102
        '
        'cboSets
        '
        Me.cboSets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSets.Location = New System.Drawing.Point(16, 40)
        Me.cboSets.Name = "cboSets"
        Me.cboSets.Size = New System.Drawing.Size(88, 21)
        Me.cboSets.TabIndex = 101
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(368, 536)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(56, 24)
        Me.btnCancel.TabIndex = 102
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnOK.Location = New System.Drawing.Point(432, 536)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(56, 24)
        Me.btnOK.TabIndex = 103
        Me.btnOK.Text = "OK"
        '
        'Plate_setup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(504, 576)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.gbSets)
        Me.Controls.Add(Me.btnF10)
        Me.Controls.Add(Me.btnF9)
        Me.Controls.Add(Me.btnF8)
        Me.Controls.Add(Me.btnF7)
        Me.Controls.Add(Me.btnF6)
        Me.Controls.Add(Me.btnF12)
        Me.Controls.Add(Me.btnF11)
        Me.Controls.Add(Me.btnH12)
        Me.Controls.Add(Me.btnH11)
        Me.Controls.Add(Me.btnH10)
        Me.Controls.Add(Me.btnH9)
        Me.Controls.Add(Me.btnH8)
        Me.Controls.Add(Me.btnH7)
        Me.Controls.Add(Me.btnH6)
        Me.Controls.Add(Me.btnH5)
        Me.Controls.Add(Me.btnH4)
        Me.Controls.Add(Me.btnH3)
        Me.Controls.Add(Me.btnH2)
        Me.Controls.Add(Me.btnH1)
        Me.Controls.Add(Me.btnG12)
        Me.Controls.Add(Me.btnG11)
        Me.Controls.Add(Me.btnG10)
        Me.Controls.Add(Me.btnG9)
        Me.Controls.Add(Me.btnG8)
        Me.Controls.Add(Me.btnG7)
        Me.Controls.Add(Me.btnG6)
        Me.Controls.Add(Me.btnG5)
        Me.Controls.Add(Me.btnG4)
        Me.Controls.Add(Me.btnG3)
        Me.Controls.Add(Me.btnG2)
        Me.Controls.Add(Me.btnG1)
        Me.Controls.Add(Me.btnF5)
        Me.Controls.Add(Me.btnF4)
        Me.Controls.Add(Me.btnF3)
        Me.Controls.Add(Me.btnF2)
        Me.Controls.Add(Me.btnF1)
        Me.Controls.Add(Me.btnC10)
        Me.Controls.Add(Me.btnC9)
        Me.Controls.Add(Me.btnC8)
        Me.Controls.Add(Me.btnC7)
        Me.Controls.Add(Me.btnC6)
        Me.Controls.Add(Me.btnC12)
        Me.Controls.Add(Me.btnC11)
        Me.Controls.Add(Me.btnE12)
        Me.Controls.Add(Me.btnE11)
        Me.Controls.Add(Me.btnE10)
        Me.Controls.Add(Me.btnE9)
        Me.Controls.Add(Me.btnE8)
        Me.Controls.Add(Me.btnE7)
        Me.Controls.Add(Me.btnE6)
        Me.Controls.Add(Me.btnE5)
        Me.Controls.Add(Me.btnE4)
        Me.Controls.Add(Me.btnE3)
        Me.Controls.Add(Me.btnE2)
        Me.Controls.Add(Me.btnE1)
        Me.Controls.Add(Me.btnD12)
        Me.Controls.Add(Me.btnD11)
        Me.Controls.Add(Me.btnD10)
        Me.Controls.Add(Me.btnD9)
        Me.Controls.Add(Me.btnD8)
        Me.Controls.Add(Me.btnD7)
        Me.Controls.Add(Me.btnD6)
        Me.Controls.Add(Me.btnD5)
        Me.Controls.Add(Me.btnD4)
        Me.Controls.Add(Me.btnD3)
        Me.Controls.Add(Me.btnD2)
        Me.Controls.Add(Me.btnD1)
        Me.Controls.Add(Me.btnC5)
        Me.Controls.Add(Me.btnC4)
        Me.Controls.Add(Me.btnC3)
        Me.Controls.Add(Me.btnC2)
        Me.Controls.Add(Me.btnC1)
        Me.Controls.Add(Me.btnB12)
        Me.Controls.Add(Me.btnB11)
        Me.Controls.Add(Me.btnB10)
        Me.Controls.Add(Me.btnB9)
        Me.Controls.Add(Me.btnB8)
        Me.Controls.Add(Me.btnB7)
        Me.Controls.Add(Me.btnB6)
        Me.Controls.Add(Me.btnB5)
        Me.Controls.Add(Me.btnB4)
        Me.Controls.Add(Me.btnB3)
        Me.Controls.Add(Me.btnB2)
        Me.Controls.Add(Me.btnB1)
        Me.Controls.Add(Me.btnA12)
        Me.Controls.Add(Me.btnA11)
        Me.Controls.Add(Me.btnA10)
        Me.Controls.Add(Me.btnA9)
        Me.Controls.Add(Me.btnA8)
        Me.Controls.Add(Me.btnA7)
        Me.Controls.Add(Me.btnA6)
        Me.Controls.Add(Me.btnA5)
        Me.Controls.Add(Me.btnA4)
        Me.Controls.Add(Me.btnA3)
        Me.Controls.Add(Me.btnA2)
        Me.Controls.Add(Me.btnA1)
        Me.Controls.Add(Me.gbPlate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Plate_setup"
        Me.Opacity = 0.01
        Me.Text = "Plate setup"
        Me.gbSets.ResumeLayout(False)
        Me.gbSets.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
