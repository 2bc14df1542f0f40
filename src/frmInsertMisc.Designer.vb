<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmInsertMisc
#Region "Windows Form Designer generated code "

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInsertMisc))
		Me.RadioButton1 = New System.Windows.Forms.RadioButton
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.RadioButton5 = New System.Windows.Forms.RadioButton
		Me.RadioButton4 = New System.Windows.Forms.RadioButton
		Me.RadioButton3 = New System.Windows.Forms.RadioButton
		Me.RadioButton2 = New System.Windows.Forms.RadioButton
		Me.PictureBox2 = New System.Windows.Forms.PictureBox
		Me.RadioButton9 = New System.Windows.Forms.RadioButton
		Me.RadioButton8 = New System.Windows.Forms.RadioButton
		Me.RadioButton7 = New System.Windows.Forms.RadioButton
		Me.RadioButton6 = New System.Windows.Forms.RadioButton
		Me.PictureBox3 = New System.Windows.Forms.PictureBox
		Me.RadioButton11 = New System.Windows.Forms.RadioButton
		Me.RadioButton10 = New System.Windows.Forms.RadioButton
		Me.PictureBox4 = New System.Windows.Forms.PictureBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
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
		Me.GroupBox1.SuspendLayout()
		Me.SuspendLayout()
		'
		'RadioButton1
		'
		Me.RadioButton1.Checked = True
		Me.RadioButton1.Location = New System.Drawing.Point(80, 72)
		Me.RadioButton1.Name = "RadioButton1"
		Me.RadioButton1.Size = New System.Drawing.Size(16, 16)
		Me.RadioButton1.TabIndex = 1
		Me.RadioButton1.TabStop = True
		'
		'PictureBox1
		'
		Me.PictureBox1.BackColor = System.Drawing.Color.Black
		Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Bitmap)
		Me.PictureBox1.Location = New System.Drawing.Point(80, 48)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
		Me.PictureBox1.TabIndex = 88
		Me.PictureBox1.TabStop = False
		'
		'GroupBox1
		'
		Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
		Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label6})
		Me.GroupBox1.Location = New System.Drawing.Point(72, 32)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(144, 248)
		Me.GroupBox1.TabIndex = 0
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Symbol"
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(24, 208)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(136, 40)
		Me.Label6.TabIndex = 0
		Me.Label6.Text = "Displays as Control in Design and Test Modes"
		'
		'RadioButton5
		'
		Me.RadioButton5.Location = New System.Drawing.Point(176, 120)
		Me.RadioButton5.Name = "RadioButton5"
		Me.RadioButton5.Size = New System.Drawing.Size(16, 16)
		Me.RadioButton5.TabIndex = 5
		'
		'RadioButton4
		'
		Me.RadioButton4.Location = New System.Drawing.Point(144, 120)
		Me.RadioButton4.Name = "RadioButton4"
		Me.RadioButton4.Size = New System.Drawing.Size(16, 16)
		Me.RadioButton4.TabIndex = 4
		'
		'RadioButton3
		'
		Me.RadioButton3.Location = New System.Drawing.Point(112, 120)
		Me.RadioButton3.Name = "RadioButton3"
		Me.RadioButton3.Size = New System.Drawing.Size(16, 16)
		Me.RadioButton3.TabIndex = 3
		'
		'RadioButton2
		'
		Me.RadioButton2.Location = New System.Drawing.Point(80, 120)
		Me.RadioButton2.Name = "RadioButton2"
		Me.RadioButton2.Size = New System.Drawing.Size(16, 16)
		Me.RadioButton2.TabIndex = 2
		'
		'PictureBox2
		'
		Me.PictureBox2.BackColor = System.Drawing.Color.Black
		Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Bitmap)
		Me.PictureBox2.Location = New System.Drawing.Point(80, 96)
		Me.PictureBox2.Name = "PictureBox2"
		Me.PictureBox2.Size = New System.Drawing.Size(112, 16)
		Me.PictureBox2.TabIndex = 94
		Me.PictureBox2.TabStop = False
		'
		'RadioButton9
		'
		Me.RadioButton9.Location = New System.Drawing.Point(176, 168)
		Me.RadioButton9.Name = "RadioButton9"
		Me.RadioButton9.Size = New System.Drawing.Size(16, 16)
		Me.RadioButton9.TabIndex = 9
		'
		'RadioButton8
		'
		Me.RadioButton8.Location = New System.Drawing.Point(144, 168)
		Me.RadioButton8.Name = "RadioButton8"
		Me.RadioButton8.Size = New System.Drawing.Size(16, 16)
		Me.RadioButton8.TabIndex = 8
		'
		'RadioButton7
		'
		Me.RadioButton7.Location = New System.Drawing.Point(112, 168)
		Me.RadioButton7.Name = "RadioButton7"
		Me.RadioButton7.Size = New System.Drawing.Size(16, 16)
		Me.RadioButton7.TabIndex = 7
		'
		'RadioButton6
		'
		Me.RadioButton6.Location = New System.Drawing.Point(80, 168)
		Me.RadioButton6.Name = "RadioButton6"
		Me.RadioButton6.Size = New System.Drawing.Size(16, 16)
		Me.RadioButton6.TabIndex = 6
		'
		'PictureBox3
		'
		Me.PictureBox3.BackColor = System.Drawing.Color.Black
		Me.PictureBox3.BackgroundImage = CType(resources.GetObject("PictureBox3.BackgroundImage"), System.Drawing.Bitmap)
		Me.PictureBox3.Location = New System.Drawing.Point(80, 144)
		Me.PictureBox3.Name = "PictureBox3"
		Me.PictureBox3.Size = New System.Drawing.Size(112, 16)
		Me.PictureBox3.TabIndex = 99
		Me.PictureBox3.TabStop = False
		'
		'RadioButton11
		'
		Me.RadioButton11.Location = New System.Drawing.Point(80, 248)
		Me.RadioButton11.Name = "RadioButton11"
		Me.RadioButton11.Size = New System.Drawing.Size(16, 16)
		Me.RadioButton11.TabIndex = 11
		'
		'RadioButton10
		'
		Me.RadioButton10.Location = New System.Drawing.Point(80, 216)
		Me.RadioButton10.Name = "RadioButton10"
		Me.RadioButton10.Size = New System.Drawing.Size(16, 16)
		Me.RadioButton10.TabIndex = 10
		'
		'PictureBox4
		'
		Me.PictureBox4.BackColor = System.Drawing.Color.Black
		Me.PictureBox4.BackgroundImage = CType(resources.GetObject("PictureBox4.BackgroundImage"), System.Drawing.Bitmap)
		Me.PictureBox4.Location = New System.Drawing.Point(80, 192)
		Me.PictureBox4.Name = "PictureBox4"
		Me.PictureBox4.Size = New System.Drawing.Size(16, 16)
		Me.PictureBox4.TabIndex = 104
		Me.PictureBox4.TabStop = False
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(8, 56)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(48, 23)
		Me.Label1.TabIndex = 107
		Me.Label1.Text = "Switch"
		'
		'Label2
		'
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Location = New System.Drawing.Point(8, 104)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(56, 23)
		Me.Label2.TabIndex = 108
		Me.Label2.Text = "Control"
		'
		'Label3
		'
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(8, 152)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(56, 23)
		Me.Label3.TabIndex = 109
		Me.Label3.Text = "LED"
		'
		'Label4
		'
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(8, 200)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(64, 23)
		Me.Label4.TabIndex = 110
		Me.Label4.Text = "A Button"
		'
		'Label5
		'
		Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.Location = New System.Drawing.Point(8, 248)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(56, 23)
		Me.Label5.TabIndex = 111
		Me.Label5.Text = "Hidden"
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(0, 288)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(80, 16)
		Me.Label9.TabIndex = 119
		Me.Label9.Text = "RPC Address"
		'
		'RPCBitRef1
		'
		Me.RPCBitRef1.Location = New System.Drawing.Point(72, 288)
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
		Me.CancelBut.Location = New System.Drawing.Point(232, 240)
		Me.CancelBut.Name = "CancelBut"
		Me.CancelBut.Size = New System.Drawing.Size(88, 32)
		Me.CancelBut.TabIndex = 18
		Me.CancelBut.Text = "Cancel"
		'
		'DeleteButton
		'
		Me.DeleteButton.Location = New System.Drawing.Point(232, 176)
		Me.DeleteButton.Name = "DeleteButton"
		Me.DeleteButton.Size = New System.Drawing.Size(88, 32)
		Me.DeleteButton.TabIndex = 17
		Me.DeleteButton.Text = "Delete"
		'
		'CreateUpdateButton
		'
		Me.CreateUpdateButton.Location = New System.Drawing.Point(232, 112)
		Me.CreateUpdateButton.Name = "CreateUpdateButton"
		Me.CreateUpdateButton.Size = New System.Drawing.Size(88, 32)
		Me.CreateUpdateButton.TabIndex = 16
		Me.CreateUpdateButton.Text = "Create / Update"
		'
		'YPos
		'
		Me.YPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.YPos.Location = New System.Drawing.Point(248, 72)
		Me.YPos.Name = "YPos"
		Me.YPos.Size = New System.Drawing.Size(32, 16)
		Me.YPos.TabIndex = 125
		'
		'Label11
		'
		Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.Location = New System.Drawing.Point(224, 72)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(24, 16)
		Me.Label11.TabIndex = 124
		Me.Label11.Text = "Y : "
		'
		'XPos
		'
		Me.XPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.XPos.Location = New System.Drawing.Point(248, 40)
		Me.XPos.Name = "XPos"
		Me.XPos.Size = New System.Drawing.Size(40, 16)
		Me.XPos.TabIndex = 123
		'
		'Label12
		'
		Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.Location = New System.Drawing.Point(224, 40)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(24, 16)
		Me.Label12.TabIndex = 122
		Me.Label12.Text = "X : "
		'
		'frmInsertMisc
		'
		Me.AcceptButton = Me.CreateUpdateButton
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.CancelBut
		Me.ClientSize = New System.Drawing.Size(326, 316)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.RPCBitRef1, Me.YPos, Me.Label11, Me.XPos, Me.Label12, Me.CancelBut, Me.DeleteButton, Me.CreateUpdateButton, Me.Label10, Me.ID, Me.Label9, Me.Label5, Me.Label4, Me.Label3, Me.Label2, Me.Label1, Me.RadioButton11, Me.RadioButton10, Me.PictureBox4, Me.RadioButton9, Me.RadioButton8, Me.RadioButton7, Me.RadioButton6, Me.PictureBox3, Me.RadioButton5, Me.RadioButton4, Me.RadioButton3, Me.RadioButton2, Me.PictureBox2, Me.RadioButton1, Me.PictureBox1, Me.GroupBox1})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmInsertMisc"
		Me.ShowInTaskbar = False
		Me.Text = "Static Miscellaneous Device"
		Me.GroupBox1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
	Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
	Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
	Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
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
	Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
#End Region
End Class
