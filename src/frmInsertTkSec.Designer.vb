<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInsertTkSec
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

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RPCBitRef As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CancelBut As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents CreateUpdateButton As System.Windows.Forms.Button
    Friend WithEvents YPos As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents XPos As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TkSecID As System.Windows.Forms.TextBox
    Friend WithEvents HasTC As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInsertTkSec))
        Me.TkSecID = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.RPCBitRef = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CancelBut = New System.Windows.Forms.Button
        Me.DeleteButton = New System.Windows.Forms.Button
        Me.CreateUpdateButton = New System.Windows.Forms.Button
        Me.HasTC = New System.Windows.Forms.CheckBox
        Me.YPos = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.XPos = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'TkSecID
        '
        Me.TkSecID.Location = New System.Drawing.Point(96, 8)
        Me.TkSecID.MaxLength = 20
        Me.TkSecID.Name = "TkSecID"
        Me.TkSecID.Size = New System.Drawing.Size(120, 20)
        Me.TkSecID.TabIndex = 49
        Me.TkSecID.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 32)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "Tk Circuit  RPC Input Bit"
        '
        'RPCBitRef
        '
        Me.RPCBitRef.Location = New System.Drawing.Point(96, 40)
        Me.RPCBitRef.MaxLength = 3
        Me.RPCBitRef.Name = "RPCBitRef"
        Me.RPCBitRef.Size = New System.Drawing.Size(48, 20)
        Me.RPCBitRef.TabIndex = 50
        Me.RPCBitRef.Text = "-1"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Section ID"
        '
        'CancelBut
        '
        Me.CancelBut.Location = New System.Drawing.Point(240, 72)
        Me.CancelBut.Name = "CancelBut"
        Me.CancelBut.Size = New System.Drawing.Size(88, 32)
        Me.CancelBut.TabIndex = 58
        Me.CancelBut.Text = "Cancel"
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(128, 72)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(96, 32)
        Me.DeleteButton.TabIndex = 57
        Me.DeleteButton.Text = "Delete"
        '
        'CreateUpdateButton
        '
        Me.CreateUpdateButton.Location = New System.Drawing.Point(8, 72)
        Me.CreateUpdateButton.Name = "CreateUpdateButton"
        Me.CreateUpdateButton.Size = New System.Drawing.Size(104, 32)
        Me.CreateUpdateButton.TabIndex = 56
        Me.CreateUpdateButton.Text = "Create / Update"
        '
        'HasTC
        '
        Me.HasTC.Location = New System.Drawing.Point(160, 32)
        Me.HasTC.Name = "HasTC"
        Me.HasTC.Size = New System.Drawing.Size(56, 32)
        Me.HasTC.TabIndex = 59
        Me.HasTC.Text = "Has TC?"
        '
        'YPos
        '
        Me.YPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YPos.Location = New System.Drawing.Point(272, 32)
        Me.YPos.Name = "YPos"
        Me.YPos.Size = New System.Drawing.Size(32, 16)
        Me.YPos.TabIndex = 63
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(248, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 16)
        Me.Label7.TabIndex = 62
        Me.Label7.Text = "Y : "
        '
        'XPos
        '
        Me.XPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XPos.Location = New System.Drawing.Point(272, 8)
        Me.XPos.Name = "XPos"
        Me.XPos.Size = New System.Drawing.Size(40, 16)
        Me.XPos.TabIndex = 61
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(248, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 16)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "X : "
        '
        'frmInsertTkSec
        '
        Me.AcceptButton = Me.CreateUpdateButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(336, 110)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.YPos, Me.Label7, Me.XPos, Me.Label5, Me.HasTC, Me.CancelBut, Me.DeleteButton, Me.CreateUpdateButton, Me.Label1, Me.Label2, Me.RPCBitRef, Me.TkSecID})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmInsertTkSec"
        Me.Text = "Track Section"
        Me.ResumeLayout(False)

    End Sub

End Class
