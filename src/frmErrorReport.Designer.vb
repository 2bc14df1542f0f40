Partial Public Class frmErrorReport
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ErrorBox As System.Windows.Forms.TextBox
    Friend WithEvents OKButton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmErrorReport))
        Me.Label1 = New System.Windows.Forms.Label
        Me.ErrorBox = New System.Windows.Forms.TextBox
        Me.OKButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(312, 64)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "The following Errors exist in the Interlocking Data. These must be fixed before " & _
        "leaving Design Mode."
        '
        'ErrorBox
        '
        Me.ErrorBox.Location = New System.Drawing.Point(8, 48)
        Me.ErrorBox.Multiline = True
        Me.ErrorBox.Name = "ErrorBox"
        Me.ErrorBox.ReadOnly = True
        Me.ErrorBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ErrorBox.Size = New System.Drawing.Size(384, 184)
        Me.ErrorBox.TabIndex = 1
        Me.ErrorBox.Text = ""
        '
        'OKButton
        '
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.Location = New System.Drawing.Point(176, 240)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(48, 32)
        Me.OKButton.TabIndex = 2
        Me.OKButton.Text = "OK"
        '
        'frmErrorReport
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.OKButton
        Me.ClientSize = New System.Drawing.Size(400, 278)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.OKButton, Me.ErrorBox, Me.Label1})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmErrorReport"
        Me.ShowInTaskbar = False
        Me.Text = "Data Error"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
