<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInsertPoint
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents YPos As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents XPos As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RPCBitRef As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents InvertNR As System.Windows.Forms.CheckBox
    Friend WithEvents TkSection As System.Windows.Forms.TextBox
    Friend WithEvents TkSectionAssn As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents WorksWith As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PointAssn As System.Windows.Forms.CheckBox
    Friend WithEvents CancelBut As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents CreateUpdateButton As System.Windows.Forms.Button
    Friend WithEvents PointID As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents MiscTrue As System.Windows.Forms.TextBox
    Friend WithEvents MiscFalse As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents PRef1 As System.Windows.Forms.TextBox
    Friend WithEvents PPosRef1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PPosRef2 As System.Windows.Forms.TextBox
    Friend WithEvents PRef2 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInsertPoint))
        Me.YPos = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.XPos = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PRef1 = New System.Windows.Forms.TextBox
        Me.RPCBitRef = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.InvertNR = New System.Windows.Forms.CheckBox
        Me.TkSection = New System.Windows.Forms.TextBox
        Me.TkSectionAssn = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.WorksWith = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.PPosRef1 = New System.Windows.Forms.TextBox
        Me.PointID = New System.Windows.Forms.TextBox
        Me.PointAssn = New System.Windows.Forms.CheckBox
        Me.CancelBut = New System.Windows.Forms.Button
        Me.DeleteButton = New System.Windows.Forms.Button
        Me.CreateUpdateButton = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.MiscFalse = New System.Windows.Forms.TextBox
        Me.MiscTrue = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.PPosRef2 = New System.Windows.Forms.TextBox
        Me.PRef2 = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'YPos
        '
        Me.YPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YPos.Location = New System.Drawing.Point(472, 232)
        Me.YPos.Name = "YPos"
        Me.YPos.Size = New System.Drawing.Size(32, 16)
        Me.YPos.TabIndex = 38
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(448, 232)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 16)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "Y : "
        '
        'XPos
        '
        Me.XPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XPos.Location = New System.Drawing.Point(392, 232)
        Me.XPos.Name = "XPos"
        Me.XPos.Size = New System.Drawing.Size(40, 16)
        Me.XPos.TabIndex = 36
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(368, 232)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 16)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "X : "
        '
        'RadioButton8
        '
        Me.RadioButton8.Location = New System.Drawing.Point(240, 56)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton8.TabIndex = 8
        Me.RadioButton8.TabStop = True
        '
        'RadioButton7
        '
        Me.RadioButton7.Location = New System.Drawing.Point(208, 56)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton7.TabIndex = 7
        Me.RadioButton7.TabStop = True
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(176, 56)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton6.TabIndex = 6
        Me.RadioButton6.TabStop = True
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(144, 56)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton5.TabIndex = 5
        Me.RadioButton5.TabStop = True
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(112, 56)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton4.TabIndex = 4
        Me.RadioButton4.TabStop = True
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(80, 56)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton3.TabIndex = 3
        Me.RadioButton3.TabStop = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(48, 56)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton2.TabIndex = 2
        Me.RadioButton2.TabStop = True
        '
        'RadioButton1
        '
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(16, 56)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton1.TabIndex = 1
        Me.RadioButton1.TabStop = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Bitmap)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 32)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(240, 16)
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 72)
        Me.GroupBox1.TabIndex = 34
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Symbol"
        '
        'PRef1
        '
        Me.PRef1.Location = New System.Drawing.Point(440, 136)
        Me.PRef1.MaxLength = 20
        Me.PRef1.Name = "PRef1"
        Me.PRef1.Size = New System.Drawing.Size(56, 20)
        Me.PRef1.TabIndex = 13
        Me.PRef1.Text = ""
        '
        'RPCBitRef
        '
        Me.RPCBitRef.Location = New System.Drawing.Point(400, 80)
        Me.RPCBitRef.MaxLength = 3
        Me.RPCBitRef.Name = "RPCBitRef"
        Me.RPCBitRef.Size = New System.Drawing.Size(48, 20)
        Me.RPCBitRef.TabIndex = 11
        Me.RPCBitRef.Text = "-1"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(344, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 16)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Point ID"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(344, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "RPC Bit"
        '
        'InvertNR
        '
        Me.InvertNR.Location = New System.Drawing.Point(472, 72)
        Me.InvertNR.Name = "InvertNR"
        Me.InvertNR.Size = New System.Drawing.Size(56, 32)
        Me.InvertNR.TabIndex = 12
        Me.InvertNR.Text = "Swap N/R"
        '
        'TkSection
        '
        Me.TkSection.Location = New System.Drawing.Point(160, 88)
        Me.TkSection.MaxLength = 20
        Me.TkSection.Name = "TkSection"
        Me.TkSection.Size = New System.Drawing.Size(152, 20)
        Me.TkSection.TabIndex = 17
        Me.TkSection.Text = ""
        '
        'TkSectionAssn
        '
        Me.TkSectionAssn.Location = New System.Drawing.Point(24, 88)
        Me.TkSectionAssn.Name = "TkSectionAssn"
        Me.TkSectionAssn.Size = New System.Drawing.Size(136, 24)
        Me.TkSectionAssn.TabIndex = 16
        Me.TkSectionAssn.Text = "Part of Track Section?"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(344, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 32)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "Works With"
        '
        'WorksWith
        '
        Me.WorksWith.Location = New System.Drawing.Point(400, 48)
        Me.WorksWith.MaxLength = 20
        Me.WorksWith.Name = "WorksWith"
        Me.WorksWith.Size = New System.Drawing.Size(120, 20)
        Me.WorksWith.TabIndex = 10
        Me.WorksWith.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(344, 136)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 23)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "Points Assn Ref 1"
        '
        'PPosRef1
        '
        Me.PPosRef1.Location = New System.Drawing.Point(504, 136)
        Me.PPosRef1.MaxLength = 1
        Me.PPosRef1.Name = "PPosRef1"
        Me.PPosRef1.Size = New System.Drawing.Size(16, 20)
        Me.PPosRef1.TabIndex = 14
        Me.PPosRef1.Text = "N"
        '
        'PointID
        '
        Me.PointID.Location = New System.Drawing.Point(400, 16)
        Me.PointID.MaxLength = 20
        Me.PointID.Name = "PointID"
        Me.PointID.Size = New System.Drawing.Size(120, 20)
        Me.PointID.TabIndex = 9
        Me.PointID.Text = ""
        '
        'PointAssn
        '
        Me.PointAssn.Location = New System.Drawing.Point(368, 184)
        Me.PointAssn.Name = "PointAssn"
        Me.PointAssn.Size = New System.Drawing.Size(144, 24)
        Me.PointAssn.TabIndex = 15
        Me.PointAssn.Text = "Point Leg Association?"
        '
        'CancelBut
        '
        Me.CancelBut.Location = New System.Drawing.Point(240, 224)
        Me.CancelBut.Name = "CancelBut"
        Me.CancelBut.Size = New System.Drawing.Size(88, 32)
        Me.CancelBut.TabIndex = 20
        Me.CancelBut.Text = "Cancel"
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(128, 224)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(96, 32)
        Me.DeleteButton.TabIndex = 19
        Me.DeleteButton.Text = "Delete"
        '
        'CreateUpdateButton
        '
        Me.CreateUpdateButton.Location = New System.Drawing.Point(8, 224)
        Me.CreateUpdateButton.Name = "CreateUpdateButton"
        Me.CreateUpdateButton.Size = New System.Drawing.Size(104, 32)
        Me.CreateUpdateButton.TabIndex = 18
        Me.CreateUpdateButton.Text = "Create / Update"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.MiscFalse, Me.MiscTrue, Me.Label8, Me.Label11, Me.Label9, Me.Label10})
        Me.GroupBox2.Location = New System.Drawing.Point(8, 120)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(320, 96)
        Me.GroupBox2.TabIndex = 52
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Interlocking Data"
        '
        'MiscFalse
        '
        Me.MiscFalse.Location = New System.Drawing.Point(208, 56)
        Me.MiscFalse.MaxLength = 20
        Me.MiscFalse.Name = "MiscFalse"
        Me.MiscFalse.Size = New System.Drawing.Size(96, 20)
        Me.MiscFalse.TabIndex = 2
        Me.MiscFalse.Text = ""
        '
        'MiscTrue
        '
        Me.MiscTrue.Location = New System.Drawing.Point(208, 24)
        Me.MiscTrue.MaxLength = 20
        Me.MiscTrue.Name = "MiscTrue"
        Me.MiscTrue.Size = New System.Drawing.Size(96, 20)
        Me.MiscTrue.TabIndex = 1
        Me.MiscTrue.Text = ""
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(8, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(136, 40)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Enter References if required as additional interlocking Conditions"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(160, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 16)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "AND"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(144, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 23)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Misc True"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(144, 56)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 23)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Misc False"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(344, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 23)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "Points Assn Ref 2"
        '
        'PPosRef2
        '
        Me.PPosRef2.Location = New System.Drawing.Point(504, 160)
        Me.PPosRef2.MaxLength = 1
        Me.PPosRef2.Name = "PPosRef2"
        Me.PPosRef2.Size = New System.Drawing.Size(16, 20)
        Me.PPosRef2.TabIndex = 54
        Me.PPosRef2.Text = "N"
        '
        'PRef2
        '
        Me.PRef2.Location = New System.Drawing.Point(440, 160)
        Me.PRef2.MaxLength = 20
        Me.PRef2.Name = "PRef2"
        Me.PRef2.Size = New System.Drawing.Size(56, 20)
        Me.PRef2.TabIndex = 53
        Me.PRef2.Text = ""
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(336, 120)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(192, 96)
        Me.GroupBox3.TabIndex = 56
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Route Animation"
        '
        'frmInsertPoint
        '
        Me.AcceptButton = Me.CreateUpdateButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(536, 262)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label4, Me.PPosRef2, Me.PRef2, Me.GroupBox2, Me.CancelBut, Me.DeleteButton, Me.CreateUpdateButton, Me.PointAssn, Me.Label6, Me.PPosRef1, Me.PointID, Me.Label3, Me.WorksWith, Me.TkSection, Me.TkSectionAssn, Me.InvertNR, Me.Label2, Me.Label1, Me.RPCBitRef, Me.PRef1, Me.YPos, Me.Label7, Me.XPos, Me.Label5, Me.RadioButton8, Me.RadioButton7, Me.RadioButton6, Me.RadioButton5, Me.RadioButton4, Me.RadioButton3, Me.RadioButton2, Me.RadioButton1, Me.PictureBox1, Me.GroupBox1, Me.GroupBox3})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmInsertPoint"
        Me.Text = "Point Element"
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
