Partial Class frmRPCConfiguration
    Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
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

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents num_SRI4 As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents num_FTC As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents num_SRO4 As TextBox
    Friend WithEvents num_DPR As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents num_QPR As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents OK As Button
    Friend WithEvents Cancel As Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRPCConfiguration))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.num_FTC = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.num_SRI4 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.num_QPR = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.num_DPR = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.num_SRO4 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label3, Me.num_FTC, Me.Label2, Me.num_SRI4})
        Me.GroupBox1.Location = New System.Drawing.Point(40, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(136, 144)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "INPUT Modules"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "FTC"
        '
        'num_FTC
        '
        Me.num_FTC.Location = New System.Drawing.Point(72, 72)
        Me.num_FTC.MaxLength = 2
        Me.num_FTC.Name = "num_FTC"
        Me.num_FTC.Size = New System.Drawing.Size(40, 20)
        Me.num_FTC.TabIndex = 2
        Me.num_FTC.Text = "0"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "SRI4"
        '
        'num_SRI4
        '
        Me.num_SRI4.Location = New System.Drawing.Point(72, 32)
        Me.num_SRI4.MaxLength = 2
        Me.num_SRI4.Name = "num_SRI4"
        Me.num_SRI4.Size = New System.Drawing.Size(40, 20)
        Me.num_SRI4.TabIndex = 1
        Me.num_SRI4.Text = "0"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.num_QPR, Me.Label6, Me.num_DPR, Me.Label5, Me.num_SRO4, Me.Label4})
        Me.GroupBox2.Location = New System.Drawing.Point(208, 80)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(136, 144)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "OUTPUT Modules"
        '
        'num_QPR
        '
        Me.num_QPR.Location = New System.Drawing.Point(72, 112)
        Me.num_QPR.MaxLength = 2
        Me.num_QPR.Name = "num_QPR"
        Me.num_QPR.Size = New System.Drawing.Size(40, 20)
        Me.num_QPR.TabIndex = 5
        Me.num_QPR.Text = "0"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 16)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "QPR"
        '
        'num_DPR
        '
        Me.num_DPR.Location = New System.Drawing.Point(72, 72)
        Me.num_DPR.MaxLength = 2
        Me.num_DPR.Name = "num_DPR"
        Me.num_DPR.Size = New System.Drawing.Size(40, 20)
        Me.num_DPR.TabIndex = 4
        Me.num_DPR.Text = "0"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 16)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "DPR"
        '
        'num_SRO4
        '
        Me.num_SRO4.Location = New System.Drawing.Point(72, 32)
        Me.num_SRO4.MaxLength = 2
        Me.num_SRO4.Name = "num_SRO4"
        Me.num_SRO4.Size = New System.Drawing.Size(40, 20)
        Me.num_SRO4.TabIndex = 3
        Me.num_SRO4.Text = "0"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "SRO4"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(80, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "RPC Module Configuration"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(40, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(312, 32)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Please Enter the number of each type of RPC Module you have in your RPC Stack"
        '
        'OK
        '
        Me.OK.Location = New System.Drawing.Point(96, 240)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(80, 32)
        Me.OK.TabIndex = 6
        Me.OK.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Location = New System.Drawing.Point(208, 240)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(88, 32)
        Me.Cancel.TabIndex = 7
        Me.Cancel.Text = "Cancel"
        '
        'frmRPCConfiguration
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(376, 286)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Cancel, Me.OK, Me.Label7, Me.Label1, Me.GroupBox2, Me.GroupBox1})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRPCConfiguration"
        Me.ShowInTaskbar = False
        Me.Text = "RPC Configuration"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
