<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInsertTrack
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PointAssn As System.Windows.Forms.CheckBox
    Friend WithEvents TkSectionAssn As System.Windows.Forms.CheckBox
    Friend WithEvents TkSection As System.Windows.Forms.TextBox
    Friend WithEvents CreateUpdateButton As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents XPos As System.Windows.Forms.Label
    Friend WithEvents YPos As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents CancelBut As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PPosRef1 As System.Windows.Forms.TextBox
    Friend WithEvents PRef1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PPosRef2 As System.Windows.Forms.TextBox
    Friend WithEvents PRef2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PPosRef3 As System.Windows.Forms.TextBox
    Friend WithEvents PRef3 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInsertTrack))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.RadioButton9 = New System.Windows.Forms.RadioButton
        Me.RadioButton10 = New System.Windows.Forms.RadioButton
        Me.RadioButton11 = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PointAssn = New System.Windows.Forms.CheckBox
        Me.TkSectionAssn = New System.Windows.Forms.CheckBox
        Me.TkSection = New System.Windows.Forms.TextBox
        Me.CreateUpdateButton = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.XPos = New System.Windows.Forms.Label
        Me.YPos = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.DeleteButton = New System.Windows.Forms.Button
        Me.CancelBut = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.PPosRef1 = New System.Windows.Forms.TextBox
        Me.PRef1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PPosRef2 = New System.Windows.Forms.TextBox
        Me.PRef2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.PPosRef3 = New System.Windows.Forms.TextBox
        Me.PRef3 = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Bitmap)
        Me.PictureBox1.Location = New System.Drawing.Point(24, 48)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(336, 16)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'RadioButton1
        '
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(24, 72)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton1.TabIndex = 2
        Me.RadioButton1.TabStop = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(56, 72)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton2.TabIndex = 3
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(88, 72)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton3.TabIndex = 4
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(120, 72)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton4.TabIndex = 5
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(152, 72)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton5.TabIndex = 6
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(184, 72)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton6.TabIndex = 7
        '
        'RadioButton7
        '
        Me.RadioButton7.Location = New System.Drawing.Point(216, 72)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton7.TabIndex = 8
        '
        'RadioButton8
        '
        Me.RadioButton8.Location = New System.Drawing.Point(248, 72)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton8.TabIndex = 9
        '
        'RadioButton9
        '
        Me.RadioButton9.Location = New System.Drawing.Point(280, 72)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton9.TabIndex = 10
        '
        'RadioButton10
        '
        Me.RadioButton10.Location = New System.Drawing.Point(312, 72)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton10.TabIndex = 11
        '
        'RadioButton11
        '
        Me.RadioButton11.Location = New System.Drawing.Point(344, 72)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton11.TabIndex = 12
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Location = New System.Drawing.Point(16, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(352, 72)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Symbol"
        '
        'PointAssn
        '
        Me.PointAssn.Location = New System.Drawing.Point(424, 152)
        Me.PointAssn.Name = "PointAssn"
        Me.PointAssn.Size = New System.Drawing.Size(144, 24)
        Me.PointAssn.TabIndex = 14
        Me.PointAssn.Text = "Point Leg Association?"
        '
        'TkSectionAssn
        '
        Me.TkSectionAssn.Location = New System.Drawing.Point(48, 144)
        Me.TkSectionAssn.Name = "TkSectionAssn"
        Me.TkSectionAssn.Size = New System.Drawing.Size(136, 32)
        Me.TkSectionAssn.TabIndex = 15
        Me.TkSectionAssn.Text = "Part of Track Section?"
        '
        'TkSection
        '
        Me.TkSection.Location = New System.Drawing.Point(200, 152)
        Me.TkSection.MaxLength = 20
        Me.TkSection.Name = "TkSection"
        Me.TkSection.Size = New System.Drawing.Size(152, 20)
        Me.TkSection.TabIndex = 16
        Me.TkSection.Text = ""
        '
        'CreateUpdateButton
        '
        Me.CreateUpdateButton.Location = New System.Drawing.Point(32, 200)
        Me.CreateUpdateButton.Name = "CreateUpdateButton"
        Me.CreateUpdateButton.Size = New System.Drawing.Size(104, 32)
        Me.CreateUpdateButton.TabIndex = 17
        Me.CreateUpdateButton.Text = "Create / Update"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(136, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 16)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "X : "
        '
        'XPos
        '
        Me.XPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XPos.Location = New System.Drawing.Point(160, 112)
        Me.XPos.Name = "XPos"
        Me.XPos.Size = New System.Drawing.Size(40, 16)
        Me.XPos.TabIndex = 19
        '
        'YPos
        '
        Me.YPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YPos.Location = New System.Drawing.Point(240, 112)
        Me.YPos.Name = "YPos"
        Me.YPos.Size = New System.Drawing.Size(32, 16)
        Me.YPos.TabIndex = 21
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(216, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 16)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Y : "
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(152, 200)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(96, 32)
        Me.DeleteButton.TabIndex = 22
        Me.DeleteButton.Text = "Delete"
        '
        'CancelBut
        '
        Me.CancelBut.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBut.Location = New System.Drawing.Point(264, 200)
        Me.CancelBut.Name = "CancelBut"
        Me.CancelBut.Size = New System.Drawing.Size(88, 32)
        Me.CancelBut.TabIndex = 23
        Me.CancelBut.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(408, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 23)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Points Ref 1"
        '
        'PPosRef1
        '
        Me.PPosRef1.Location = New System.Drawing.Point(552, 56)
        Me.PPosRef1.MaxLength = 1
        Me.PPosRef1.Name = "PPosRef1"
        Me.PPosRef1.Size = New System.Drawing.Size(16, 20)
        Me.PPosRef1.TabIndex = 25
        Me.PPosRef1.Text = "N"
        '
        'PRef1
        '
        Me.PRef1.Location = New System.Drawing.Point(488, 56)
        Me.PRef1.MaxLength = 20
        Me.PRef1.Name = "PRef1"
        Me.PRef1.Size = New System.Drawing.Size(56, 20)
        Me.PRef1.TabIndex = 24
        Me.PRef1.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(408, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 23)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Points Ref 2"
        '
        'PPosRef2
        '
        Me.PPosRef2.Location = New System.Drawing.Point(552, 88)
        Me.PPosRef2.MaxLength = 1
        Me.PPosRef2.Name = "PPosRef2"
        Me.PPosRef2.Size = New System.Drawing.Size(16, 20)
        Me.PPosRef2.TabIndex = 33
        Me.PPosRef2.Text = "N"
        '
        'PRef2
        '
        Me.PRef2.Location = New System.Drawing.Point(488, 88)
        Me.PRef2.MaxLength = 20
        Me.PRef2.Name = "PRef2"
        Me.PRef2.Size = New System.Drawing.Size(56, 20)
        Me.PRef2.TabIndex = 32
        Me.PRef2.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(408, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 23)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Points Ref 3"
        '
        'PPosRef3
        '
        Me.PPosRef3.Location = New System.Drawing.Point(552, 120)
        Me.PPosRef3.MaxLength = 1
        Me.PPosRef3.Name = "PPosRef3"
        Me.PPosRef3.Size = New System.Drawing.Size(16, 20)
        Me.PPosRef3.TabIndex = 36
        Me.PPosRef3.Text = "N"
        '
        'PRef3
        '
        Me.PRef3.Location = New System.Drawing.Point(488, 120)
        Me.PRef3.MaxLength = 20
        Me.PRef3.Name = "PRef3"
        Me.PRef3.Size = New System.Drawing.Size(56, 20)
        Me.PRef3.TabIndex = 35
        Me.PRef3.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(400, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(184, 160)
        Me.GroupBox2.TabIndex = 38
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Route Animation"
        '
        'frmInsertTrack
        '
        Me.AcceptButton = Me.CreateUpdateButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.CancelBut
        Me.ClientSize = New System.Drawing.Size(600, 238)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.PPosRef3, Me.PRef3, Me.Label3, Me.PPosRef2, Me.PRef2, Me.Label1, Me.PPosRef1, Me.PRef1, Me.CancelBut, Me.DeleteButton, Me.YPos, Me.Label7, Me.XPos, Me.Label5, Me.CreateUpdateButton, Me.TkSection, Me.TkSectionAssn, Me.PointAssn, Me.RadioButton11, Me.RadioButton10, Me.RadioButton9, Me.RadioButton8, Me.RadioButton7, Me.RadioButton6, Me.RadioButton5, Me.RadioButton4, Me.RadioButton3, Me.RadioButton2, Me.RadioButton1, Me.PictureBox1, Me.GroupBox1, Me.GroupBox2})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmInsertTrack"
        Me.ShowInTaskbar = False
        Me.Text = "Plain Track Element"
        Me.ResumeLayout(False)

    End Sub

End Class
