Partial Public Class ComPortSelect
    Inherits System.Windows.Forms.Form

#Region "GENERATED CODE" 
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents HWMode As System.Windows.Forms.Label
    Friend WithEvents HWSystem As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComPortDropDown As System.Windows.Forms.ComboBox
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents BaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents OKButton As System.Windows.Forms.Button

    ' Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ComPortSelect))
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComPortDropDown = New System.Windows.Forms.ComboBox
        Me.OKButton = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.HWSystem = New System.Windows.Forms.Label
        Me.BaudRate = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.HWMode = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "&COM Port:"
        '
        'ComPortDropDown
        '
        Me.ComPortDropDown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComPortDropDown.Items.AddRange(New Object() {"COM1", "COM2", "COM3", "COM4"})
        Me.ComPortDropDown.Location = New System.Drawing.Point(80, 48)
        Me.ComPortDropDown.Name = "ComPortDropDown"
        Me.ComPortDropDown.Size = New System.Drawing.Size(66, 21)
        Me.ComPortDropDown.TabIndex = 1
        '
        'OKButton
        '
        Me.OKButton.Image = CType(resources.GetObject("OKButton.Image"), System.Drawing.Bitmap)
        Me.OKButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OKButton.Location = New System.Drawing.Point(24, 112)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(79, 39)
        Me.OKButton.TabIndex = 11
        Me.OKButton.Text = "&OK"
        Me.OKButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Image = CType(resources.GetObject("Cancel.Image"), System.Drawing.Bitmap)
        Me.Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Cancel.Location = New System.Drawing.Point(136, 112)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(79, 39)
        Me.Cancel.TabIndex = 12
        Me.Cancel.Text = "Cancel"
        Me.Cancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HWSystem
        '
        Me.HWSystem.Location = New System.Drawing.Point(16, 8)
        Me.HWSystem.Name = "HWSystem"
        Me.HWSystem.Size = New System.Drawing.Size(184, 16)
        Me.HWSystem.TabIndex = 13
        Me.HWSystem.Text = "Expecting RPC Hardware System"
        '
        'BaudRate
        '
        Me.BaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BaudRate.Items.AddRange(New Object() {"19200", "9600", "1200"})
        Me.BaudRate.Location = New System.Drawing.Point(80, 80)
        Me.BaudRate.Name = "BaudRate"
        Me.BaudRate.Size = New System.Drawing.Size(66, 21)
        Me.BaudRate.TabIndex = 15
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "&Baud Rate:"
        '
        'HWMode
        '
        Me.HWMode.Location = New System.Drawing.Point(16, 24)
        Me.HWMode.Name = "HWMode"
        Me.HWMode.Size = New System.Drawing.Size(184, 16)
        Me.HWMode.TabIndex = 16
        Me.HWMode.Text = "RS232 Mode"
        '
        'ComPortSelect
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(248, 158)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.HWMode, Me.BaudRate, Me.Label3, Me.HWSystem, Me.Cancel, Me.OKButton, Me.ComPortDropDown, Me.Label1})
        Me.Name = "ComPortSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Communications Setup"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
