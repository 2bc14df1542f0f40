Partial Class frmInsertIsolatedExit
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInsertIsolatedExit))
        Me.YPos = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.XPos = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SignalID = New System.Windows.Forms.TextBox
        Me.CancelBut = New System.Windows.Forms.Button
        Me.DeleteButton = New System.Windows.Forms.Button
        Me.CreateUpdateButton = New System.Windows.Forms.Button
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.DefaultAspect = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.SuspendLayout()
        '
        'YPos
        '
        Me.YPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YPos.Location = New System.Drawing.Point(376, 32)
        Me.YPos.Name = "YPos"
        Me.YPos.Size = New System.Drawing.Size(32, 16)
        Me.YPos.TabIndex = 67
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(352, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 16)
        Me.Label7.TabIndex = 66
        Me.Label7.Text = "Y : "
        '
        'XPos
        '
        Me.XPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XPos.Location = New System.Drawing.Point(304, 32)
        Me.XPos.Name = "XPos"
        Me.XPos.Size = New System.Drawing.Size(40, 16)
        Me.XPos.TabIndex = 65
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(280, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 16)
        Me.Label5.TabIndex = 64
        Me.Label5.Text = "X : "
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 71
        Me.Label1.Text = "Signal ID"
        '
        'SignalID
        '
        Me.SignalID.Location = New System.Drawing.Point(96, 88)
        Me.SignalID.MaxLength = 20
        Me.SignalID.Name = "SignalID"
        Me.SignalID.Size = New System.Drawing.Size(144, 20)
        Me.SignalID.TabIndex = 68
        Me.SignalID.Text = ""
        '
        'CancelBut
        '
        Me.CancelBut.Location = New System.Drawing.Point(280, 128)
        Me.CancelBut.Name = "CancelBut"
        Me.CancelBut.Size = New System.Drawing.Size(88, 32)
        Me.CancelBut.TabIndex = 75
        Me.CancelBut.Text = "Cancel"
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(168, 128)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(96, 32)
        Me.DeleteButton.TabIndex = 74
        Me.DeleteButton.Text = "Delete"
        '
        'CreateUpdateButton
        '
        Me.CreateUpdateButton.Location = New System.Drawing.Point(48, 128)
        Me.CreateUpdateButton.Name = "CreateUpdateButton"
        Me.CreateUpdateButton.Size = New System.Drawing.Size(104, 32)
        Me.CreateUpdateButton.TabIndex = 73
        Me.CreateUpdateButton.Text = "Create / Update"
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(112, 56)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton4.TabIndex = 82
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(80, 56)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton3.TabIndex = 81
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(48, 56)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton2.TabIndex = 80
        '
        'RadioButton1
        '
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(16, 56)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton1.TabIndex = 79
        Me.RadioButton1.TabStop = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Bitmap)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 32)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(240, 16)
        Me.PictureBox1.TabIndex = 78
        Me.PictureBox1.TabStop = False
        '
        'DefaultAspect
        '
        Me.DefaultAspect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DefaultAspect.Items.AddRange(New Object() {"Red", "Yellow", "Double Yellow", "Green"})
        Me.DefaultAspect.Location = New System.Drawing.Point(280, 88)
        Me.DefaultAspect.Name = "DefaultAspect"
        Me.DefaultAspect.Size = New System.Drawing.Size(128, 21)
        Me.DefaultAspect.TabIndex = 88
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(280, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 24)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "Default Aspect"
        '
        'RadioButton8
        '
        Me.RadioButton8.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton8.Location = New System.Drawing.Point(240, 56)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton8.TabIndex = 93
        '
        'RadioButton7
        '
        Me.RadioButton7.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton7.Location = New System.Drawing.Point(208, 56)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton7.TabIndex = 92
        '
        'RadioButton6
        '
        Me.RadioButton6.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton6.Location = New System.Drawing.Point(176, 56)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton6.TabIndex = 91
        '
        'RadioButton5
        '
        Me.RadioButton5.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton5.Location = New System.Drawing.Point(144, 56)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(16, 16)
        Me.RadioButton5.TabIndex = 90
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 64)
        Me.GroupBox1.TabIndex = 94
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Symbol"
        '
        'frmInsertIsolatedExit
        '
        Me.AcceptButton = Me.CreateUpdateButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(416, 182)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label4, Me.DefaultAspect, Me.RadioButton4, Me.RadioButton3, Me.RadioButton2, Me.RadioButton1, Me.CancelBut, Me.DeleteButton, Me.CreateUpdateButton, Me.Label1, Me.SignalID, Me.YPos, Me.Label7, Me.XPos, Me.Label5, Me.PictureBox1, Me.RadioButton5, Me.RadioButton6, Me.RadioButton7, Me.RadioButton8, Me.GroupBox1})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmInsertIsolatedExit"
        Me.Text = "Isolated Exit"
        Me.ResumeLayout(False)

    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents YPos As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents XPos As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CancelBut As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents CreateUpdateButton As System.Windows.Forms.Button
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents SignalID As System.Windows.Forms.TextBox
    Friend WithEvents DefaultAspect As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
#End Region
End Class
