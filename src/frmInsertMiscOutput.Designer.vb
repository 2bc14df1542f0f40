Partial Class frmInsertMiscOutput
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents RPCBitRef1 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ID As System.Windows.Forms.TextBox
    Friend WithEvents CancelBut As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents CreateUpdateButton As System.Windows.Forms.Button
    Friend WithEvents YPos As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents XPos As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents OrButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Line1DeviceType As System.Windows.Forms.ComboBox
    Friend WithEvents Line1DeviceID As System.Windows.Forms.TextBox
    Friend WithEvents Line1ActiveChk As System.Windows.Forms.CheckBox
    Friend WithEvents Line1Condition As System.Windows.Forms.ComboBox
    Friend WithEvents Line2Condition As System.Windows.Forms.ComboBox
    Friend WithEvents Line2ActiveChk As System.Windows.Forms.CheckBox
    Friend WithEvents Line2DeviceID As System.Windows.Forms.TextBox
    Friend WithEvents Line2DeviceType As System.Windows.Forms.ComboBox
    Friend WithEvents Line3Condition As System.Windows.Forms.ComboBox
    Friend WithEvents Line3ActiveChk As System.Windows.Forms.CheckBox
    Friend WithEvents Line3DeviceID As System.Windows.Forms.TextBox
    Friend WithEvents Line3DeviceType As System.Windows.Forms.ComboBox
    Friend WithEvents Line4Condition As System.Windows.Forms.ComboBox
    Friend WithEvents Line4ActiveChk As System.Windows.Forms.CheckBox
    Friend WithEvents Line4DeviceID As System.Windows.Forms.TextBox
    Friend WithEvents Line4DeviceType As System.Windows.Forms.ComboBox
    Friend WithEvents Line5Condition As System.Windows.Forms.ComboBox
    Friend WithEvents Line5ActiveChk As System.Windows.Forms.CheckBox
    Friend WithEvents Line5DeviceID As System.Windows.Forms.TextBox
    Friend WithEvents Line5DeviceType As System.Windows.Forms.ComboBox
    Friend WithEvents AndButton As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GreyLEDButton As System.Windows.Forms.RadioButton
    Friend WithEvents GreenLEDButton As System.Windows.Forms.RadioButton
    Friend WithEvents RedLEDButton As System.Windows.Forms.RadioButton
    Friend WithEvents YellowLEDButton As System.Windows.Forms.RadioButton
    Friend WithEvents HiddenButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInsertMiscOutput))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.GreyLEDButton = New System.Windows.Forms.RadioButton
        Me.GreenLEDButton = New System.Windows.Forms.RadioButton
        Me.RedLEDButton = New System.Windows.Forms.RadioButton
        Me.YellowLEDButton = New System.Windows.Forms.RadioButton
        Me.HiddenButton = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.RPCBitRef1 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.ID = New System.Windows.Forms.TextBox
        Me.CancelBut = New System.Windows.Forms.Button
        Me.DeleteButton = New System.Windows.Forms.Button
        Me.CreateUpdateButton = New System.Windows.Forms.Button
        Me.YPos = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.XPos = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.OrButton = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Line1DeviceType = New System.Windows.Forms.ComboBox
        Me.Line1DeviceID = New System.Windows.Forms.TextBox
        Me.Line1ActiveChk = New System.Windows.Forms.CheckBox
        Me.Line1Condition = New System.Windows.Forms.ComboBox
        Me.Line2Condition = New System.Windows.Forms.ComboBox
        Me.Line2ActiveChk = New System.Windows.Forms.CheckBox
        Me.Line2DeviceID = New System.Windows.Forms.TextBox
        Me.Line2DeviceType = New System.Windows.Forms.ComboBox
        Me.Line3Condition = New System.Windows.Forms.ComboBox
        Me.Line3ActiveChk = New System.Windows.Forms.CheckBox
        Me.Line3DeviceID = New System.Windows.Forms.TextBox
        Me.Line3DeviceType = New System.Windows.Forms.ComboBox
        Me.Line4Condition = New System.Windows.Forms.ComboBox
        Me.Line4ActiveChk = New System.Windows.Forms.CheckBox
        Me.Line4DeviceID = New System.Windows.Forms.TextBox
        Me.Line4DeviceType = New System.Windows.Forms.ComboBox
        Me.Line5Condition = New System.Windows.Forms.ComboBox
        Me.Line5ActiveChk = New System.Windows.Forms.CheckBox
        Me.Line5DeviceID = New System.Windows.Forms.TextBox
        Me.Line5DeviceType = New System.Windows.Forms.ComboBox
        Me.AndButton = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label6, Me.PictureBox3, Me.GreyLEDButton, Me.GreenLEDButton, Me.RedLEDButton, Me.YellowLEDButton, Me.HiddenButton})
        Me.GroupBox1.Location = New System.Drawing.Point(72, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(144, 96)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Symbol"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(24, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 40)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Displays as LED in Design and Test Modes"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Black
        Me.PictureBox3.BackgroundImage = CType(resources.GetObject("PictureBox3.BackgroundImage"), System.Drawing.Bitmap)
        Me.PictureBox3.Location = New System.Drawing.Point(8, 16)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(112, 16)
        Me.PictureBox3.TabIndex = 99
        Me.PictureBox3.TabStop = False
        '
        'GreyLEDButton
        '
        Me.GreyLEDButton.Checked = True
        Me.GreyLEDButton.Location = New System.Drawing.Point(8, 40)
        Me.GreyLEDButton.Name = "GreyLEDButton"
        Me.GreyLEDButton.Size = New System.Drawing.Size(16, 16)
        Me.GreyLEDButton.TabIndex = 6
        Me.GreyLEDButton.TabStop = True
        '
        'GreenLEDButton
        '
        Me.GreenLEDButton.Location = New System.Drawing.Point(40, 40)
        Me.GreenLEDButton.Name = "GreenLEDButton"
        Me.GreenLEDButton.Size = New System.Drawing.Size(16, 16)
        Me.GreenLEDButton.TabIndex = 7
        '
        'RedLEDButton
        '
        Me.RedLEDButton.Location = New System.Drawing.Point(72, 40)
        Me.RedLEDButton.Name = "RedLEDButton"
        Me.RedLEDButton.Size = New System.Drawing.Size(16, 16)
        Me.RedLEDButton.TabIndex = 8
        '
        'YellowLEDButton
        '
        Me.YellowLEDButton.Location = New System.Drawing.Point(104, 40)
        Me.YellowLEDButton.Name = "YellowLEDButton"
        Me.YellowLEDButton.Size = New System.Drawing.Size(16, 16)
        Me.YellowLEDButton.TabIndex = 9
        '
        'HiddenButton
        '
        Me.HiddenButton.Location = New System.Drawing.Point(8, 64)
        Me.HiddenButton.Name = "HiddenButton"
        Me.HiddenButton.Size = New System.Drawing.Size(16, 16)
        Me.HiddenButton.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 23)
        Me.Label3.TabIndex = 109
        Me.Label3.Text = "LED"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 23)
        Me.Label5.TabIndex = 111
        Me.Label5.Text = "Hidden"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 136)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(112, 16)
        Me.Label9.TabIndex = 119
        Me.Label9.Text = "RPC Output Address"
        '
        'RPCBitRef1
        '
        Me.RPCBitRef1.Location = New System.Drawing.Point(120, 136)
        Me.RPCBitRef1.MaxLength = 3
        Me.RPCBitRef1.Name = "RPCBitRef1"
        Me.RPCBitRef1.Size = New System.Drawing.Size(48, 20)
        Me.RPCBitRef1.TabIndex = 15
        Me.RPCBitRef1.Text = "-1"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.TabIndex = 121
        Me.Label10.Text = "Device ID"
        '
        'ID
        '
        Me.ID.Location = New System.Drawing.Point(72, 8)
        Me.ID.MaxLength = 20
        Me.ID.Name = "ID"
        Me.ID.Size = New System.Drawing.Size(144, 20)
        Me.ID.TabIndex = 12
        Me.ID.Text = ""
        '
        'CancelBut
        '
        Me.CancelBut.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBut.Location = New System.Drawing.Point(240, 136)
        Me.CancelBut.Name = "CancelBut"
        Me.CancelBut.Size = New System.Drawing.Size(88, 32)
        Me.CancelBut.TabIndex = 18
        Me.CancelBut.Text = "Cancel"
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(240, 88)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(88, 32)
        Me.DeleteButton.TabIndex = 17
        Me.DeleteButton.Text = "Delete"
        '
        'CreateUpdateButton
        '
        Me.CreateUpdateButton.Location = New System.Drawing.Point(240, 40)
        Me.CreateUpdateButton.Name = "CreateUpdateButton"
        Me.CreateUpdateButton.Size = New System.Drawing.Size(88, 32)
        Me.CreateUpdateButton.TabIndex = 16
        Me.CreateUpdateButton.Text = "Create / Update"
        '
        'YPos
        '
        Me.YPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YPos.Location = New System.Drawing.Point(312, 8)
        Me.YPos.Name = "YPos"
        Me.YPos.Size = New System.Drawing.Size(32, 16)
        Me.YPos.TabIndex = 125
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(288, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 16)
        Me.Label11.TabIndex = 124
        Me.Label11.Text = "Y : "
        '
        'XPos
        '
        Me.XPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XPos.Location = New System.Drawing.Point(248, 8)
        Me.XPos.Name = "XPos"
        Me.XPos.Size = New System.Drawing.Size(40, 16)
        Me.XPos.TabIndex = 123
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(224, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 16)
        Me.Label12.TabIndex = 122
        Me.Label12.Text = "X : "
        '
        'OrButton
        '
        Me.OrButton.Location = New System.Drawing.Point(112, 192)
        Me.OrButton.Name = "OrButton"
        Me.OrButton.Size = New System.Drawing.Size(40, 24)
        Me.OrButton.TabIndex = 127
        Me.OrButton.Text = "OR"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(160, 192)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 23)
        Me.Label1.TabIndex = 129
        Me.Label1.Text = "the following Conditions: -"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Line1DeviceType
        '
        Me.Line1DeviceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Line1DeviceType.Items.AddRange(New Object() {"", "2 Asp Signal", "3 Asp Signal", "4 Asp Signal", "Shunt Signal", "Route", "Point", "Track Section", "Misc Device"})
        Me.Line1DeviceType.Location = New System.Drawing.Point(40, 256)
        Me.Line1DeviceType.Name = "Line1DeviceType"
        Me.Line1DeviceType.Size = New System.Drawing.Size(96, 21)
        Me.Line1DeviceType.TabIndex = 130
        '
        'Line1DeviceID
        '
        Me.Line1DeviceID.Location = New System.Drawing.Point(144, 256)
        Me.Line1DeviceID.MaxLength = 20
        Me.Line1DeviceID.Name = "Line1DeviceID"
        Me.Line1DeviceID.Size = New System.Drawing.Size(88, 20)
        Me.Line1DeviceID.TabIndex = 131
        Me.Line1DeviceID.Text = ""
        '
        'Line1ActiveChk
        '
        Me.Line1ActiveChk.Location = New System.Drawing.Point(16, 256)
        Me.Line1ActiveChk.Name = "Line1ActiveChk"
        Me.Line1ActiveChk.Size = New System.Drawing.Size(16, 16)
        Me.Line1ActiveChk.TabIndex = 132
        '
        'Line1Condition
        '
        Me.Line1Condition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Line1Condition.Items.AddRange(New Object() {"", "Red", "Not Red", "Yellow", "Double Yellow", "Green", "Stop", "Proceed", "Set", "Not Set", "Tracks Clear", "Tracks Occupied", "Normal", "Reverse", "Occupied", "Clear", "True", "False"})
        Me.Line1Condition.Location = New System.Drawing.Point(240, 256)
        Me.Line1Condition.Name = "Line1Condition"
        Me.Line1Condition.Size = New System.Drawing.Size(96, 21)
        Me.Line1Condition.TabIndex = 133
        '
        'Line2Condition
        '
        Me.Line2Condition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Line2Condition.Items.AddRange(New Object() {"", "Red", "Not Red", "Yellow", "Double Yellow", "Green", "Stop", "Proceed", "Set", "Not Set", "Tracks Clear", "Tracks Occupied", "Normal", "Reverse", "Occupied", "Clear", "True", "False"})
        Me.Line2Condition.Location = New System.Drawing.Point(240, 280)
        Me.Line2Condition.Name = "Line2Condition"
        Me.Line2Condition.Size = New System.Drawing.Size(96, 21)
        Me.Line2Condition.TabIndex = 137
        '
        'Line2ActiveChk
        '
        Me.Line2ActiveChk.Location = New System.Drawing.Point(16, 280)
        Me.Line2ActiveChk.Name = "Line2ActiveChk"
        Me.Line2ActiveChk.Size = New System.Drawing.Size(16, 16)
        Me.Line2ActiveChk.TabIndex = 136
        '
        'Line2DeviceID
        '
        Me.Line2DeviceID.Location = New System.Drawing.Point(144, 280)
        Me.Line2DeviceID.MaxLength = 20
        Me.Line2DeviceID.Name = "Line2DeviceID"
        Me.Line2DeviceID.Size = New System.Drawing.Size(88, 20)
        Me.Line2DeviceID.TabIndex = 135
        Me.Line2DeviceID.Text = ""
        '
        'Line2DeviceType
        '
        Me.Line2DeviceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Line2DeviceType.Items.AddRange(New Object() {"", "2 Asp Signal", "3 Asp Signal", "4 Asp Signal", "Shunt Signal", "Route", "Point", "Track Section", "Misc Device"})
        Me.Line2DeviceType.Location = New System.Drawing.Point(40, 280)
        Me.Line2DeviceType.Name = "Line2DeviceType"
        Me.Line2DeviceType.Size = New System.Drawing.Size(96, 21)
        Me.Line2DeviceType.TabIndex = 134
        '
        'Line3Condition
        '
        Me.Line3Condition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Line3Condition.Items.AddRange(New Object() {"", "Red", "Not Red", "Yellow", "Double Yellow", "Green", "Stop", "Proceed", "Set", "Not Set", "Tracks Clear", "Tracks Occupied", "Normal", "Reverse", "Occupied", "Clear", "True", "False"})
        Me.Line3Condition.Location = New System.Drawing.Point(240, 304)
        Me.Line3Condition.Name = "Line3Condition"
        Me.Line3Condition.Size = New System.Drawing.Size(96, 21)
        Me.Line3Condition.TabIndex = 141
        '
        'Line3ActiveChk
        '
        Me.Line3ActiveChk.Location = New System.Drawing.Point(16, 304)
        Me.Line3ActiveChk.Name = "Line3ActiveChk"
        Me.Line3ActiveChk.Size = New System.Drawing.Size(16, 16)
        Me.Line3ActiveChk.TabIndex = 140
        '
        'Line3DeviceID
        '
        Me.Line3DeviceID.Location = New System.Drawing.Point(144, 304)
        Me.Line3DeviceID.MaxLength = 20
        Me.Line3DeviceID.Name = "Line3DeviceID"
        Me.Line3DeviceID.Size = New System.Drawing.Size(88, 20)
        Me.Line3DeviceID.TabIndex = 139
        Me.Line3DeviceID.Text = ""
        '
        'Line3DeviceType
        '
        Me.Line3DeviceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Line3DeviceType.Items.AddRange(New Object() {"", "2 Asp Signal", "3 Asp Signal", "4 Asp Signal", "Shunt Signal", "Route", "Point", "Track Section", "Misc Device"})
        Me.Line3DeviceType.Location = New System.Drawing.Point(40, 304)
        Me.Line3DeviceType.Name = "Line3DeviceType"
        Me.Line3DeviceType.Size = New System.Drawing.Size(96, 21)
        Me.Line3DeviceType.TabIndex = 138
        '
        'Line4Condition
        '
        Me.Line4Condition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Line4Condition.Items.AddRange(New Object() {"", "Red", "Not Red", "Yellow", "Double Yellow", "Green", "Stop", "Proceed", "Set", "Not Set", "Tracks Clear", "Tracks Occupied", "Normal", "Reverse", "Occupied", "Clear", "True", "False"})
        Me.Line4Condition.Location = New System.Drawing.Point(240, 328)
        Me.Line4Condition.Name = "Line4Condition"
        Me.Line4Condition.Size = New System.Drawing.Size(96, 21)
        Me.Line4Condition.TabIndex = 145
        '
        'Line4ActiveChk
        '
        Me.Line4ActiveChk.Location = New System.Drawing.Point(16, 328)
        Me.Line4ActiveChk.Name = "Line4ActiveChk"
        Me.Line4ActiveChk.Size = New System.Drawing.Size(16, 16)
        Me.Line4ActiveChk.TabIndex = 144
        '
        'Line4DeviceID
        '
        Me.Line4DeviceID.Location = New System.Drawing.Point(144, 328)
        Me.Line4DeviceID.MaxLength = 20
        Me.Line4DeviceID.Name = "Line4DeviceID"
        Me.Line4DeviceID.Size = New System.Drawing.Size(88, 20)
        Me.Line4DeviceID.TabIndex = 143
        Me.Line4DeviceID.Text = ""
        '
        'Line4DeviceType
        '
        Me.Line4DeviceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Line4DeviceType.Items.AddRange(New Object() {"", "2 Asp Signal", "3 Asp Signal", "4 Asp Signal", "Shunt Signal", "Route", "Point", "Track Section", "Misc Device"})
        Me.Line4DeviceType.Location = New System.Drawing.Point(40, 328)
        Me.Line4DeviceType.Name = "Line4DeviceType"
        Me.Line4DeviceType.Size = New System.Drawing.Size(96, 21)
        Me.Line4DeviceType.TabIndex = 142
        '
        'Line5Condition
        '
        Me.Line5Condition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Line5Condition.Items.AddRange(New Object() {"", "Red", "Not Red", "Yellow", "Double Yellow", "Green", "Stop", "Proceed", "Set", "Not Set", "Tracks Clear", "Tracks Occupied", "Normal", "Reverse", "Occupied", "Clear", "True", "False"})
        Me.Line5Condition.Location = New System.Drawing.Point(240, 352)
        Me.Line5Condition.Name = "Line5Condition"
        Me.Line5Condition.Size = New System.Drawing.Size(96, 21)
        Me.Line5Condition.TabIndex = 149
        '
        'Line5ActiveChk
        '
        Me.Line5ActiveChk.Location = New System.Drawing.Point(16, 352)
        Me.Line5ActiveChk.Name = "Line5ActiveChk"
        Me.Line5ActiveChk.Size = New System.Drawing.Size(16, 16)
        Me.Line5ActiveChk.TabIndex = 148
        '
        'Line5DeviceID
        '
        Me.Line5DeviceID.Location = New System.Drawing.Point(144, 352)
        Me.Line5DeviceID.MaxLength = 20
        Me.Line5DeviceID.Name = "Line5DeviceID"
        Me.Line5DeviceID.Size = New System.Drawing.Size(88, 20)
        Me.Line5DeviceID.TabIndex = 147
        Me.Line5DeviceID.Text = ""
        '
        'Line5DeviceType
        '
        Me.Line5DeviceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Line5DeviceType.Items.AddRange(New Object() {"", "2 Asp Signal", "3 Asp Signal", "4 Asp Signal", "Shunt Signal", "Route", "Point", "Track Section", "Misc Device"})
        Me.Line5DeviceType.Location = New System.Drawing.Point(40, 352)
        Me.Line5DeviceType.Name = "Line5DeviceType"
        Me.Line5DeviceType.Size = New System.Drawing.Size(96, 21)
        Me.Line5DeviceType.TabIndex = 146
        '
        'AndButton
        '
        Me.AndButton.Checked = True
        Me.AndButton.Location = New System.Drawing.Point(56, 192)
        Me.AndButton.Name = "AndButton"
        Me.AndButton.Size = New System.Drawing.Size(48, 24)
        Me.AndButton.TabIndex = 150
        Me.AndButton.TabStop = True
        Me.AndButton.Text = "AND"
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(0, 176)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(344, 208)
        Me.GroupBox2.TabIndex = 151
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 224)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 23)
        Me.Label2.TabIndex = 152
        Me.Label2.Text = "Condition Active"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(56, 224)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 23)
        Me.Label4.TabIndex = 153
        Me.Label4.Text = "Device Type"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(160, 224)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 23)
        Me.Label7.TabIndex = 154
        Me.Label7.Text = "Device ID"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(256, 224)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 23)
        Me.Label8.TabIndex = 155
        Me.Label8.Text = "Condition"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmInsertMiscOutput
        '
        Me.AcceptButton = Me.CreateUpdateButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.CancelBut
        Me.ClientSize = New System.Drawing.Size(342, 380)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label4, Me.Label2, Me.Label8, Me.Label7, Me.AndButton, Me.Line5Condition, Me.Line5ActiveChk, Me.Line5DeviceID, Me.Line5DeviceType, Me.Line4Condition, Me.Line4ActiveChk, Me.Line4DeviceID, Me.Line4DeviceType, Me.Line3Condition, Me.Line3ActiveChk, Me.Line3DeviceID, Me.Line3DeviceType, Me.Line2Condition, Me.Line2ActiveChk, Me.Line2DeviceID, Me.Line2DeviceType, Me.Line1Condition, Me.Line1ActiveChk, Me.Line1DeviceID, Me.Line1DeviceType, Me.Label1, Me.OrButton, Me.RPCBitRef1, Me.YPos, Me.Label11, Me.XPos, Me.Label12, Me.CancelBut, Me.DeleteButton, Me.CreateUpdateButton, Me.Label10, Me.ID, Me.Label9, Me.Label5, Me.Label3, Me.GroupBox1, Me.GroupBox2})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmInsertMiscOutput"
        Me.ShowInTaskbar = False
        Me.Text = "Calculated Misc Output"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
