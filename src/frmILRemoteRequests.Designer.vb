Partial Class frmILRemoteRequests
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckButton As System.Windows.Forms.Button
    Friend WithEvents CancelBut As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents fRequestID As System.Windows.Forms.TextBox
    Friend WithEvents fX As System.Windows.Forms.TextBox
    Friend WithEvents fY As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents RadioMiscDev As System.Windows.Forms.RadioButton
    Friend WithEvents RadioRPCInput As System.Windows.Forms.RadioButton
    Friend WithEvents RadioTrue As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFalse As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCancel As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSet As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPoint As System.Windows.Forms.RadioButton
    Friend WithEvents RadioRoute As System.Windows.Forms.RadioButton
    Friend WithEvents RadioMouseClk As System.Windows.Forms.RadioButton
    Friend WithEvents RadioLeft As System.Windows.Forms.RadioButton
    Friend WithEvents RadioRight As System.Windows.Forms.RadioButton
    Friend WithEvents RadioN As System.Windows.Forms.RadioButton
    Friend WithEvents fRouteID As System.Windows.Forms.TextBox
    Friend WithEvents RadioC As System.Windows.Forms.RadioButton
    Friend WithEvents RadioR As System.Windows.Forms.RadioButton
    Friend WithEvents fRPCBit As System.Windows.Forms.TextBox
    Friend WithEvents fMiscID As System.Windows.Forms.TextBox
    Friend WithEvents fPointID As System.Windows.Forms.TextBox

    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components) Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmILRemoteRequests))
        Me.fRequestID = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.fX = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.fY = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.fRouteID = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RadioMiscDev = New System.Windows.Forms.RadioButton
        Me.RadioRPCInput = New System.Windows.Forms.RadioButton
        Me.fRPCBit = New System.Windows.Forms.TextBox
        Me.fMiscID = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RadioTrue = New System.Windows.Forms.RadioButton
        Me.RadioFalse = New System.Windows.Forms.RadioButton
        Me.RadioCancel = New System.Windows.Forms.RadioButton
        Me.RadioSet = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.fPointID = New System.Windows.Forms.TextBox
        Me.RadioPoint = New System.Windows.Forms.RadioButton
        Me.RadioRoute = New System.Windows.Forms.RadioButton
        Me.RadioMouseClk = New System.Windows.Forms.RadioButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.RadioLeft = New System.Windows.Forms.RadioButton
        Me.RadioRight = New System.Windows.Forms.RadioButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.RadioN = New System.Windows.Forms.RadioButton
        Me.RadioC = New System.Windows.Forms.RadioButton
        Me.RadioR = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CheckButton = New System.Windows.Forms.Button
        Me.CancelBut = New System.Windows.Forms.Button
        Me.OKButton = New System.Windows.Forms.Button
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'fRequestID
        '
        Me.fRequestID.Location = New System.Drawing.Point(96, 24)
        Me.fRequestID.MaxLength = 20
        Me.fRequestID.Name = "fRequestID"
        Me.fRequestID.Size = New System.Drawing.Size(192, 20)
        Me.fRequestID.TabIndex = 1
        Me.fRequestID.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Request ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fX
        '
        Me.fX.Location = New System.Drawing.Point(184, 24)
        Me.fX.MaxLength = 20
        Me.fX.Name = "fX"
        Me.fX.Size = New System.Drawing.Size(32, 20)
        Me.fX.TabIndex = 13
        Me.fX.Text = "0"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(160, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 24)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "X"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fY
        '
        Me.fY.Location = New System.Drawing.Point(248, 24)
        Me.fY.MaxLength = 20
        Me.fY.Name = "fY"
        Me.fY.Size = New System.Drawing.Size(32, 20)
        Me.fY.TabIndex = 14
        Me.fY.Text = "0"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(224, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 24)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Y"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fRouteID
        '
        Me.fRouteID.Location = New System.Drawing.Point(80, 56)
        Me.fRouteID.MaxLength = 20
        Me.fRouteID.Name = "fRouteID"
        Me.fRouteID.Size = New System.Drawing.Size(104, 20)
        Me.fRouteID.TabIndex = 15
        Me.fRouteID.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioMiscDev)
        Me.GroupBox2.Controls.Add(Me.RadioRPCInput)
        Me.GroupBox2.Controls.Add(Me.fRPCBit)
        Me.GroupBox2.Controls.Add(Me.fMiscID)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(8, 64)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(296, 176)
        Me.GroupBox2.TabIndex = 34
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Request When"
        '
        'RadioMiscDev
        '
        Me.RadioMiscDev.Location = New System.Drawing.Point(24, 64)
        Me.RadioMiscDev.Name = "RadioMiscDev"
        Me.RadioMiscDev.TabIndex = 3
        Me.RadioMiscDev.Text = "Misc Device"
        '
        'RadioRPCInput
        '
        Me.RadioRPCInput.Checked = True
        Me.RadioRPCInput.Location = New System.Drawing.Point(24, 32)
        Me.RadioRPCInput.Name = "RadioRPCInput"
        Me.RadioRPCInput.TabIndex = 2
        Me.RadioRPCInput.TabStop = True
        Me.RadioRPCInput.Text = "RPC Input Bit"
        '
        'fRPCBit
        '
        Me.fRPCBit.Location = New System.Drawing.Point(128, 32)
        Me.fRPCBit.MaxLength = 3
        Me.fRPCBit.Name = "fRPCBit"
        Me.fRPCBit.Size = New System.Drawing.Size(48, 20)
        Me.fRPCBit.TabIndex = 4
        Me.fRPCBit.Text = "-1"
        '
        'fMiscID
        '
        Me.fMiscID.Location = New System.Drawing.Point(128, 64)
        Me.fMiscID.MaxLength = 20
        Me.fMiscID.Name = "fMiscID"
        Me.fMiscID.Size = New System.Drawing.Size(152, 20)
        Me.fMiscID.TabIndex = 5
        Me.fMiscID.Text = ""
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(24, 96)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 23)
        Me.Label12.TabIndex = 163
        Me.Label12.Text = "Becomes: -"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RadioTrue)
        Me.Panel1.Controls.Add(Me.RadioFalse)
        Me.Panel1.Location = New System.Drawing.Point(32, 120)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(184, 40)
        Me.Panel1.TabIndex = 26
        '
        'RadioTrue
        '
        Me.RadioTrue.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioTrue.Checked = True
        Me.RadioTrue.Location = New System.Drawing.Point(8, 8)
        Me.RadioTrue.Name = "RadioTrue"
        Me.RadioTrue.Size = New System.Drawing.Size(80, 24)
        Me.RadioTrue.TabIndex = 6
        Me.RadioTrue.TabStop = True
        Me.RadioTrue.Text = "True"
        '
        'RadioFalse
        '
        Me.RadioFalse.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioFalse.Location = New System.Drawing.Point(96, 8)
        Me.RadioFalse.Name = "RadioFalse"
        Me.RadioFalse.Size = New System.Drawing.Size(80, 24)
        Me.RadioFalse.TabIndex = 7
        Me.RadioFalse.Text = "False"
        '
        'RadioCancel
        '
        Me.RadioCancel.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioCancel.Location = New System.Drawing.Point(40, 8)
        Me.RadioCancel.Name = "RadioCancel"
        Me.RadioCancel.Size = New System.Drawing.Size(48, 24)
        Me.RadioCancel.TabIndex = 17
        Me.RadioCancel.Text = "Cancel"
        '
        'RadioSet
        '
        Me.RadioSet.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioSet.Checked = True
        Me.RadioSet.Location = New System.Drawing.Point(0, 8)
        Me.RadioSet.Name = "RadioSet"
        Me.RadioSet.Size = New System.Drawing.Size(32, 24)
        Me.RadioSet.TabIndex = 16
        Me.RadioSet.TabStop = True
        Me.RadioSet.Text = "Set"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.fPointID)
        Me.GroupBox3.Controls.Add(Me.RadioPoint)
        Me.GroupBox3.Controls.Add(Me.fX)
        Me.GroupBox3.Controls.Add(Me.fY)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.RadioRoute)
        Me.GroupBox3.Controls.Add(Me.RadioMouseClk)
        Me.GroupBox3.Controls.Add(Me.fRouteID)
        Me.GroupBox3.Controls.Add(Me.Panel2)
        Me.GroupBox3.Controls.Add(Me.Panel3)
        Me.GroupBox3.Controls.Add(Me.Panel4)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 248)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(296, 128)
        Me.GroupBox3.TabIndex = 35
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Request Action"
        '
        'fPointID
        '
        Me.fPointID.Location = New System.Drawing.Point(80, 88)
        Me.fPointID.MaxLength = 20
        Me.fPointID.Name = "fPointID"
        Me.fPointID.Size = New System.Drawing.Size(104, 20)
        Me.fPointID.TabIndex = 18
        Me.fPointID.Text = ""
        '
        'RadioPoint
        '
        Me.RadioPoint.Location = New System.Drawing.Point(24, 88)
        Me.RadioPoint.Name = "RadioPoint"
        Me.RadioPoint.Size = New System.Drawing.Size(56, 24)
        Me.RadioPoint.TabIndex = 10
        Me.RadioPoint.Text = "Point"
        '
        'RadioRoute
        '
        Me.RadioRoute.Location = New System.Drawing.Point(24, 56)
        Me.RadioRoute.Name = "RadioRoute"
        Me.RadioRoute.Size = New System.Drawing.Size(56, 24)
        Me.RadioRoute.TabIndex = 9
        Me.RadioRoute.Text = "Route"
        '
        'RadioMouseClk
        '
        Me.RadioMouseClk.Checked = True
        Me.RadioMouseClk.Location = New System.Drawing.Point(24, 24)
        Me.RadioMouseClk.Name = "RadioMouseClk"
        Me.RadioMouseClk.Size = New System.Drawing.Size(56, 24)
        Me.RadioMouseClk.TabIndex = 8
        Me.RadioMouseClk.TabStop = True
        Me.RadioMouseClk.Text = "Mouse Click"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.RadioLeft)
        Me.Panel2.Controls.Add(Me.RadioRight)
        Me.Panel2.Location = New System.Drawing.Point(80, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(80, 24)
        Me.Panel2.TabIndex = 37
        '
        'RadioLeft
        '
        Me.RadioLeft.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioLeft.Checked = True
        Me.RadioLeft.Location = New System.Drawing.Point(0, 0)
        Me.RadioLeft.Name = "RadioLeft"
        Me.RadioLeft.Size = New System.Drawing.Size(32, 24)
        Me.RadioLeft.TabIndex = 11
        Me.RadioLeft.TabStop = True
        Me.RadioLeft.Text = "Left"
        '
        'RadioRight
        '
        Me.RadioRight.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioRight.Location = New System.Drawing.Point(40, 0)
        Me.RadioRight.Name = "RadioRight"
        Me.RadioRight.Size = New System.Drawing.Size(40, 24)
        Me.RadioRight.TabIndex = 12
        Me.RadioRight.Text = "Right"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.RadioSet)
        Me.Panel3.Controls.Add(Me.RadioCancel)
        Me.Panel3.Location = New System.Drawing.Point(192, 48)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(96, 32)
        Me.Panel3.TabIndex = 37
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.RadioN)
        Me.Panel4.Controls.Add(Me.RadioC)
        Me.Panel4.Controls.Add(Me.RadioR)
        Me.Panel4.Location = New System.Drawing.Point(192, 80)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(88, 32)
        Me.Panel4.TabIndex = 37
        '
        'RadioN
        '
        Me.RadioN.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioN.Checked = True
        Me.RadioN.Location = New System.Drawing.Point(0, 8)
        Me.RadioN.Name = "RadioN"
        Me.RadioN.Size = New System.Drawing.Size(24, 24)
        Me.RadioN.TabIndex = 19
        Me.RadioN.TabStop = True
        Me.RadioN.Text = "N"
        '
        'RadioC
        '
        Me.RadioC.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioC.Location = New System.Drawing.Point(32, 8)
        Me.RadioC.Name = "RadioC"
        Me.RadioC.Size = New System.Drawing.Size(24, 24)
        Me.RadioC.TabIndex = 20
        Me.RadioC.Text = "C"
        '
        'RadioR
        '
        Me.RadioR.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioR.Location = New System.Drawing.Point(64, 8)
        Me.RadioR.Name = "RadioR"
        Me.RadioR.Size = New System.Drawing.Size(24, 24)
        Me.RadioR.TabIndex = 21
        Me.RadioR.Text = "R"
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(296, 48)
        Me.GroupBox4.TabIndex = 36
        Me.GroupBox4.TabStop = False
        '
        'CheckButton
        '
        Me.CheckButton.Location = New System.Drawing.Point(168, 384)
        Me.CheckButton.Name = "CheckButton"
        Me.CheckButton.Size = New System.Drawing.Size(72, 32)
        Me.CheckButton.TabIndex = 24
        Me.CheckButton.Text = "Check Data"
        '
        'CancelBut
        '
        Me.CancelBut.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBut.Location = New System.Drawing.Point(112, 384)
        Me.CancelBut.Name = "CancelBut"
        Me.CancelBut.Size = New System.Drawing.Size(48, 32)
        Me.CancelBut.TabIndex = 23
        Me.CancelBut.Text = "Cancel"
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(56, 384)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(48, 32)
        Me.OKButton.TabIndex = 22
        Me.OKButton.Text = "OK"
        '
        'frmILRemoteRequests
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.CancelBut
        Me.ClientSize = New System.Drawing.Size(312, 430)
        Me.ControlBox = False
        Me.Controls.Add(Me.CheckButton)
        Me.Controls.Add(Me.CancelBut)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.fRequestID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmILRemoteRequests"
        Me.ShowInTaskbar = False
        Me.Text = "Remote and Internal Requests"
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
