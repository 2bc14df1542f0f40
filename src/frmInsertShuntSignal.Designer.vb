<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmInsertShuntSignal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents YPos As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents XPos As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CancelBut As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents CreateUpdateButton As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Multiplexed As System.Windows.Forms.CheckBox
    Friend WithEvents RPCBitRef1 As System.Windows.Forms.TextBox
    Friend WithEvents SignalID As System.Windows.Forms.TextBox
    Friend WithEvents RPCBitRef2 As System.Windows.Forms.TextBox
    Friend WithEvents DefaultAspect As System.Windows.Forms.ComboBox
    Friend WithEvents MainSigAssn As System.Windows.Forms.CheckBox
    Friend WithEvents EditRouteListButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ILValidText As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInsertShuntSignal))
        Me.YPos = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.XPos = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Multiplexed = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.RPCBitRef1 = New System.Windows.Forms.TextBox
        Me.SignalID = New System.Windows.Forms.TextBox
        Me.CancelBut = New System.Windows.Forms.Button
        Me.DeleteButton = New System.Windows.Forms.Button
        Me.CreateUpdateButton = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.RPCBitRef2 = New System.Windows.Forms.TextBox
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.DefaultAspect = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.MainSigAssn = New System.Windows.Forms.CheckBox
        Me.EditRouteListButton = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ILValidText = New System.Windows.Forms.Label
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'YPos
        '
        Me.YPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YPos.Location = New System.Drawing.Point(104, 96)
        Me.YPos.Name = "YPos"
        Me.YPos.Size = New System.Drawing.Size(32, 16)
        Me.YPos.TabIndex = 67
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(80, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 16)
        Me.Label7.TabIndex = 66
        Me.Label7.Text = "Y : "
        '
        'XPos
        '
        Me.XPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XPos.Location = New System.Drawing.Point(32, 96)
        Me.XPos.Name = "XPos"
        Me.XPos.Size = New System.Drawing.Size(40, 16)
        Me.XPos.TabIndex = 65
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 16)
        Me.Label5.TabIndex = 64
        Me.Label5.Text = "X : "
        '
        'Multiplexed
        '
        Me.Multiplexed.Location = New System.Drawing.Point(296, 56)
        Me.Multiplexed.Name = "Multiplexed"
        Me.Multiplexed.Size = New System.Drawing.Size(88, 32)
        Me.Multiplexed.TabIndex = 72
        Me.Multiplexed.Text = "Multiplexed?"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(144, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 71
        Me.Label1.Text = "Signal ID"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(144, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 70
        Me.Label2.Text = "RPC Address 1"
        '
        'RPCBitRef1
        '
        Me.RPCBitRef1.Location = New System.Drawing.Point(232, 40)
        Me.RPCBitRef1.MaxLength = 3
        Me.RPCBitRef1.Name = "RPCBitRef1"
        Me.RPCBitRef1.Size = New System.Drawing.Size(48, 20)
        Me.RPCBitRef1.TabIndex = 69
        Me.RPCBitRef1.Text = "-1"
        '
        'SignalID
        '
        Me.SignalID.Location = New System.Drawing.Point(232, 16)
        Me.SignalID.MaxLength = 20
        Me.SignalID.Name = "SignalID"
        Me.SignalID.Size = New System.Drawing.Size(144, 20)
        Me.SignalID.TabIndex = 68
        Me.SignalID.Text = ""
        '
        'CancelBut
        '
        Me.CancelBut.Location = New System.Drawing.Point(320, 160)
        Me.CancelBut.Name = "CancelBut"
        Me.CancelBut.Size = New System.Drawing.Size(88, 32)
        Me.CancelBut.TabIndex = 75
        Me.CancelBut.Text = "Cancel"
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(208, 160)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(96, 32)
        Me.DeleteButton.TabIndex = 74
        Me.DeleteButton.Text = "Delete"
        '
        'CreateUpdateButton
        '
        Me.CreateUpdateButton.Location = New System.Drawing.Point(88, 160)
        Me.CreateUpdateButton.Name = "CreateUpdateButton"
        Me.CreateUpdateButton.Size = New System.Drawing.Size(104, 32)
        Me.CreateUpdateButton.TabIndex = 73
        Me.CreateUpdateButton.Text = "Create / Update"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(144, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 77
        Me.Label3.Text = "RPC Address 2"
        '
        'RPCBitRef2
        '
        Me.RPCBitRef2.Location = New System.Drawing.Point(232, 64)
        Me.RPCBitRef2.MaxLength = 3
        Me.RPCBitRef2.Name = "RPCBitRef2"
        Me.RPCBitRef2.Size = New System.Drawing.Size(48, 20)
        Me.RPCBitRef2.TabIndex = 76
        Me.RPCBitRef2.Text = "-1"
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
        Me.PictureBox1.Size = New System.Drawing.Size(112, 16)
        Me.PictureBox1.TabIndex = 78
        Me.PictureBox1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(128, 72)
        Me.GroupBox1.TabIndex = 87
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Symbol"
        '
        'DefaultAspect
        '
        Me.DefaultAspect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DefaultAspect.Items.AddRange(New Object() {"Stop", "Proceed"})
        Me.DefaultAspect.Location = New System.Drawing.Point(232, 96)
        Me.DefaultAspect.Name = "DefaultAspect"
        Me.DefaultAspect.Size = New System.Drawing.Size(144, 21)
        Me.DefaultAspect.TabIndex = 88
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(144, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 24)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "Default Aspect"
        '
        'MainSigAssn
        '
        Me.MainSigAssn.Location = New System.Drawing.Point(144, 128)
        Me.MainSigAssn.Name = "MainSigAssn"
        Me.MainSigAssn.Size = New System.Drawing.Size(264, 24)
        Me.MainSigAssn.TabIndex = 90
        Me.MainSigAssn.Text = "Use Red Aspect of Adjacent Main Signal?"
        '
        'EditRouteListButton
        '
        Me.EditRouteListButton.Location = New System.Drawing.Point(416, 80)
        Me.EditRouteListButton.Name = "EditRouteListButton"
        Me.EditRouteListButton.Size = New System.Drawing.Size(64, 32)
        Me.EditRouteListButton.TabIndex = 93
        Me.EditRouteListButton.Text = "Edit Route List"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.ILValidText})
        Me.GroupBox2.Location = New System.Drawing.Point(392, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(112, 112)
        Me.GroupBox2.TabIndex = 94
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Interlocking Data"
        '
        'ILValidText
        '
        Me.ILValidText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ILValidText.Location = New System.Drawing.Point(16, 16)
        Me.ILValidText.Name = "ILValidText"
        Me.ILValidText.Size = New System.Drawing.Size(80, 48)
        Me.ILValidText.TabIndex = 90
        Me.ILValidText.Text = "Route List is NOT Valid"
        '
        'frmInsertShuntSignal
        '
        Me.AcceptButton = Me.CreateUpdateButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(512, 198)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.EditRouteListButton, Me.GroupBox2, Me.MainSigAssn, Me.Label4, Me.DefaultAspect, Me.RadioButton4, Me.RadioButton3, Me.RadioButton2, Me.RadioButton1, Me.PictureBox1, Me.GroupBox1, Me.Label3, Me.RPCBitRef2, Me.CancelBut, Me.DeleteButton, Me.CreateUpdateButton, Me.Multiplexed, Me.Label1, Me.Label2, Me.RPCBitRef1, Me.SignalID, Me.YPos, Me.Label7, Me.XPos, Me.Label5})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmInsertShuntSignal"
        Me.Text = "Shunt Signal"
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
