Partial Friend Class frmHardwareTest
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

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents FileMenu As System.Windows.Forms.MenuItem
    Friend WithEvents FileMenu_Connect As System.Windows.Forms.MenuItem
    Friend WithEvents FileMenu_Disconnect As System.Windows.Forms.MenuItem
    Friend WithEvents FileMenu_Separator As System.Windows.Forms.MenuItem
    Friend WithEvents FileMenu_Exit As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents imlTB As System.Windows.Forms.ImageList
	Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
	Friend WithEvents tmrRead As System.Windows.Forms.Timer
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Type5_Bit As System.Windows.Forms.TextBox
	Friend WithEvents Type3_4_Bit As System.Windows.Forms.TextBox
	Friend WithEvents Type5ReadButton As System.Windows.Forms.Button
	Friend WithEvents Type3SetButton As System.Windows.Forms.Button
	Friend WithEvents Type4ClearButton As System.Windows.Forms.Button
	Friend WithEvents ReadResult As System.Windows.Forms.TextBox
    Friend WithEvents RPCInputs As System.Windows.Forms.TextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RPCOutputs As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmHardwareTest))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.FileMenu = New System.Windows.Forms.MenuItem
        Me.FileMenu_Connect = New System.Windows.Forms.MenuItem
        Me.FileMenu_Disconnect = New System.Windows.Forms.MenuItem
        Me.FileMenu_Separator = New System.Windows.Forms.MenuItem
        Me.FileMenu_Exit = New System.Windows.Forms.MenuItem
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.imlTB = New System.Windows.Forms.ImageList(Me.components)
        Me.tmrRead = New System.Windows.Forms.Timer(Me.components)
        Me.RPCInputs = New System.Windows.Forms.TextBox
        Me.Type5_Bit = New System.Windows.Forms.TextBox
        Me.Type3_4_Bit = New System.Windows.Forms.TextBox
        Me.Type5ReadButton = New System.Windows.Forms.Button
        Me.Type3SetButton = New System.Windows.Forms.Button
        Me.Type4ClearButton = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ReadResult = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.RPCOutputs = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FileMenu})
        '
        'FileMenu
        '
        Me.FileMenu.Index = 0
        Me.FileMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FileMenu_Connect, Me.FileMenu_Disconnect, Me.FileMenu_Separator, Me.FileMenu_Exit})
        Me.FileMenu.Text = "&File"
        '
        'FileMenu_Connect
        '
        Me.FileMenu_Connect.Index = 0
        Me.FileMenu_Connect.Text = "&Connect..."
        '
        'FileMenu_Disconnect
        '
        Me.FileMenu_Disconnect.Enabled = False
        Me.FileMenu_Disconnect.Index = 1
        Me.FileMenu_Disconnect.Text = "&Disconnect"
        '
        'FileMenu_Separator
        '
        Me.FileMenu_Separator.Index = 2
        Me.FileMenu_Separator.Text = "-"
        '
        'FileMenu_Exit
        '
        Me.FileMenu_Exit.Index = 3
        Me.FileMenu_Exit.Text = "E&xit"
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton4})
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.imlTB
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(928, 41)
        Me.ToolBar1.TabIndex = 0
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.ToolTipText = "Connect to RS232"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Enabled = False
        Me.ToolBarButton2.ImageIndex = 1
        Me.ToolBarButton2.ToolTipText = "Disconnect"
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 2
        Me.ToolBarButton4.ToolTipText = "Exit the application"
        '
        'imlTB
        '
        Me.imlTB.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imlTB.ImageSize = New System.Drawing.Size(32, 32)
        Me.imlTB.ImageStream = CType(resources.GetObject("imlTB.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlTB.TransparentColor = System.Drawing.Color.Transparent
        '
        'RPCInputs
        '
        Me.RPCInputs.Enabled = False
        Me.RPCInputs.Location = New System.Drawing.Point(8, 152)
        Me.RPCInputs.Multiline = True
        Me.RPCInputs.Name = "RPCInputs"
        Me.RPCInputs.ReadOnly = True
        Me.RPCInputs.Size = New System.Drawing.Size(448, 368)
        Me.RPCInputs.TabIndex = 4
        Me.RPCInputs.Text = ""
        Me.RPCInputs.WordWrap = False
        '
        'Type5_Bit
        '
        Me.Type5_Bit.Enabled = False
        Me.Type5_Bit.Location = New System.Drawing.Point(208, 96)
        Me.Type5_Bit.Name = "Type5_Bit"
        Me.Type5_Bit.Size = New System.Drawing.Size(40, 20)
        Me.Type5_Bit.TabIndex = 7
        Me.Type5_Bit.Text = ""
        '
        'Type3_4_Bit
        '
        Me.Type3_4_Bit.Enabled = False
        Me.Type3_4_Bit.Location = New System.Drawing.Point(208, 64)
        Me.Type3_4_Bit.MaxLength = 3
        Me.Type3_4_Bit.Name = "Type3_4_Bit"
        Me.Type3_4_Bit.Size = New System.Drawing.Size(40, 20)
        Me.Type3_4_Bit.TabIndex = 8
        Me.Type3_4_Bit.Text = ""
        '
        'Type5ReadButton
        '
        Me.Type5ReadButton.Enabled = False
        Me.Type5ReadButton.Image = CType(resources.GetObject("Type5ReadButton.Image"), System.Drawing.Bitmap)
        Me.Type5ReadButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Type5ReadButton.Location = New System.Drawing.Point(264, 96)
        Me.Type5ReadButton.Name = "Type5ReadButton"
        Me.Type5ReadButton.Size = New System.Drawing.Size(64, 24)
        Me.Type5ReadButton.TabIndex = 9
        Me.Type5ReadButton.Text = "Read"
        Me.Type5ReadButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Type3SetButton
        '
        Me.Type3SetButton.Enabled = False
        Me.Type3SetButton.Image = CType(resources.GetObject("Type3SetButton.Image"), System.Drawing.Bitmap)
        Me.Type3SetButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Type3SetButton.Location = New System.Drawing.Point(264, 64)
        Me.Type3SetButton.Name = "Type3SetButton"
        Me.Type3SetButton.Size = New System.Drawing.Size(64, 24)
        Me.Type3SetButton.TabIndex = 10
        Me.Type3SetButton.Text = "Set"
        Me.Type3SetButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Type4ClearButton
        '
        Me.Type4ClearButton.Enabled = False
        Me.Type4ClearButton.Image = CType(resources.GetObject("Type4ClearButton.Image"), System.Drawing.Bitmap)
        Me.Type4ClearButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Type4ClearButton.Location = New System.Drawing.Point(336, 64)
        Me.Type4ClearButton.Name = "Type4ClearButton"
        Me.Type4ClearButton.Size = New System.Drawing.Size(64, 24)
        Me.Type4ClearButton.TabIndex = 11
        Me.Type4ClearButton.Text = "Clear"
        Me.Type4ClearButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(48, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 23)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Type 3/4 Message (Bit)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(64, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 23)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Type 5 Message (Bit)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ReadResult
        '
        Me.ReadResult.Enabled = False
        Me.ReadResult.Location = New System.Drawing.Point(336, 96)
        Me.ReadResult.Name = "ReadResult"
        Me.ReadResult.Size = New System.Drawing.Size(24, 20)
        Me.ReadResult.TabIndex = 16
        Me.ReadResult.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 128)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 23)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "INPUTS"
        '
        'RPCOutputs
        '
        Me.RPCOutputs.Enabled = False
        Me.RPCOutputs.Location = New System.Drawing.Point(464, 152)
        Me.RPCOutputs.Multiline = True
        Me.RPCOutputs.Name = "RPCOutputs"
        Me.RPCOutputs.ReadOnly = True
        Me.RPCOutputs.Size = New System.Drawing.Size(456, 368)
        Me.RPCOutputs.TabIndex = 18
        Me.RPCOutputs.Text = ""
        Me.RPCOutputs.WordWrap = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(464, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 23)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "OUTPUTS"
        '
        'frmHardwareTest
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(928, 538)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label4, Me.RPCOutputs, Me.Label1, Me.ReadResult, Me.Label3, Me.Label2, Me.Type4ClearButton, Me.Type3SetButton, Me.Type5ReadButton, Me.Type3_4_Bit, Me.Type5_Bit, Me.RPCInputs, Me.ToolBar1})
        Me.Menu = Me.MainMenu1
        Me.Name = "frmHardwareTest"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Hardware Test Utility"
        Me.ResumeLayout(False)

    End Sub

End Class
