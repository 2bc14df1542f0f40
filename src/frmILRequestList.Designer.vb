Partial Class frmILRequestList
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents CheckDataButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents RequestList As System.Windows.Forms.ListBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmILRequestList))
        Me.RequestList = New System.Windows.Forms.ListBox()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.CheckDataButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'RequestList
        '
        Me.RequestList.Location = New System.Drawing.Point(8, 40)
        Me.RequestList.Name = "RequestList"
        Me.RequestList.Size = New System.Drawing.Size(168, 212)
        Me.RequestList.Sorted = True
        Me.RequestList.TabIndex = 0
        '
        'NewButton
        '
        Me.NewButton.Location = New System.Drawing.Point(192, 40)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(64, 24)
        Me.NewButton.TabIndex = 1
        Me.NewButton.Text = "New"
        '
        'EditButton
        '
        Me.EditButton.Location = New System.Drawing.Point(192, 72)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(64, 24)
        Me.EditButton.TabIndex = 2
        Me.EditButton.Text = "Edit"
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(192, 104)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(64, 24)
        Me.DeleteButton.TabIndex = 3
        Me.DeleteButton.Text = "Delete"
        '
        'CheckDataButton
        '
        Me.CheckDataButton.Location = New System.Drawing.Point(192, 152)
        Me.CheckDataButton.Name = "CheckDataButton"
        Me.CheckDataButton.Size = New System.Drawing.Size(64, 48)
        Me.CheckDataButton.TabIndex = 4
        Me.CheckDataButton.Text = "Check Requests Data"
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(192, 224)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(64, 24)
        Me.OKButton.TabIndex = 5
        Me.OKButton.Text = "OK"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(248, 23)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Internal and Remote Requests"
        '
        'frmILRequestList
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(272, 262)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.CheckDataButton)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.NewButton)
        Me.Controls.Add(Me.RequestList)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmILRequestList"
        Me.ShowInTaskbar = False
        Me.Text = "Requests"
        Me.ResumeLayout(False)

    End Sub

End Class
