Partial Class frmILSignal
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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

    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CancelBut As System.Windows.Forms.Button
    Friend WithEvents CheckButton As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents fILMiscTrue As System.Windows.Forms.TextBox
    Friend WithEvents fILMiscFalse As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ControlledRadio As System.Windows.Forms.RadioButton
    Friend WithEvents AutoRadio As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmILSignal))
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.AddButton = New System.Windows.Forms.Button
        Me.RemoveButton = New System.Windows.Forms.Button
        Me.OKButton = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.CancelBut = New System.Windows.Forms.Button
        Me.CheckButton = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.fILMiscTrue = New System.Windows.Forms.TextBox
        Me.fILMiscFalse = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ControlledRadio = New System.Windows.Forms.RadioButton
        Me.AutoRadio = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(8, 128)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(120, 82)
        Me.ListBox1.Sorted = True
        Me.ListBox1.TabIndex = 0
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(8, 104)
        Me.TextBox1.MaxLength = 20
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 20)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = ""
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(144, 104)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(64, 24)
        Me.AddButton.TabIndex = 2
        Me.AddButton.Text = "Add"
        '
        'RemoveButton
        '
        Me.RemoveButton.Location = New System.Drawing.Point(144, 136)
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.Size = New System.Drawing.Size(64, 24)
        Me.RemoveButton.TabIndex = 3
        Me.RemoveButton.Text = "Remove"
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(144, 280)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(64, 24)
        Me.OKButton.TabIndex = 4
        Me.OKButton.Text = "OK"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 48)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Signal 1 will Only Clear when one of the Following Routes is Set"
        '
        'CancelBut
        '
        Me.CancelBut.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBut.Location = New System.Drawing.Point(144, 312)
        Me.CancelBut.Name = "CancelBut"
        Me.CancelBut.Size = New System.Drawing.Size(64, 24)
        Me.CancelBut.TabIndex = 6
        Me.CancelBut.Text = "Cancel"
        '
        'CheckButton
        '
        Me.CheckButton.Location = New System.Drawing.Point(144, 208)
        Me.CheckButton.Name = "CheckButton"
        Me.CheckButton.Size = New System.Drawing.Size(64, 32)
        Me.CheckButton.TabIndex = 7
        Me.CheckButton.Text = "Check Data"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Routes"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 216)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 24)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Additional Aspect Conditions"
        '
        'fILMiscTrue
        '
        Me.fILMiscTrue.Location = New System.Drawing.Point(8, 272)
        Me.fILMiscTrue.MaxLength = 20
        Me.fILMiscTrue.Name = "fILMiscTrue"
        Me.fILMiscTrue.Size = New System.Drawing.Size(120, 20)
        Me.fILMiscTrue.TabIndex = 10
        Me.fILMiscTrue.Text = ""
        '
        'fILMiscFalse
        '
        Me.fILMiscFalse.Location = New System.Drawing.Point(8, 320)
        Me.fILMiscFalse.MaxLength = 20
        Me.fILMiscFalse.Name = "fILMiscFalse"
        Me.fILMiscFalse.Size = New System.Drawing.Size(120, 20)
        Me.fILMiscFalse.TabIndex = 11
        Me.fILMiscFalse.Text = ""
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 248)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 17)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Misc. True"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 296)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 17)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Misc. False"
        '
        'ControlledRadio
        '
        Me.ControlledRadio.Checked = True
        Me.ControlledRadio.Location = New System.Drawing.Point(16, 16)
        Me.ControlledRadio.Name = "ControlledRadio"
        Me.ControlledRadio.Size = New System.Drawing.Size(80, 16)
        Me.ControlledRadio.TabIndex = 14
        Me.ControlledRadio.TabStop = True
        Me.ControlledRadio.Text = "Controlled"
        '
        'AutoRadio
        '
        Me.AutoRadio.Location = New System.Drawing.Point(112, 16)
        Me.AutoRadio.Name = "AutoRadio"
        Me.AutoRadio.Size = New System.Drawing.Size(80, 16)
        Me.AutoRadio.TabIndex = 15
        Me.AutoRadio.Text = "Automatic"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.AutoRadio, Me.ControlledRadio})
        Me.GroupBox1.Location = New System.Drawing.Point(8, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 40)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Signal Type"
        '
        'frmILSignal
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.CancelBut
        Me.ClientSize = New System.Drawing.Size(216, 350)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.fILMiscFalse, Me.fILMiscTrue, Me.Label3, Me.Label2, Me.CheckButton, Me.CancelBut, Me.Label1, Me.OKButton, Me.RemoveButton, Me.AddButton, Me.TextBox1, Me.ListBox1, Me.Label4, Me.Label5, Me.GroupBox1})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmILSignal"
        Me.ShowInTaskbar = False
        Me.Text = "Aspect Conditions"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
