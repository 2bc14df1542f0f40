<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmILRoutes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckButton As System.Windows.Forms.Button
    Friend WithEvents CancelBut As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents fRouteID As System.Windows.Forms.TextBox
    Friend WithEvents fEntrySig As System.Windows.Forms.TextBox
    Friend WithEvents fExitSig As System.Windows.Forms.TextBox
    Friend WithEvents fConflictRoutes As System.Windows.Forms.TextBox
    Friend WithEvents fRoutesList As System.Windows.Forms.ListBox
    Friend WithEvents fNPointList As System.Windows.Forms.ListBox
    Friend WithEvents fNPoint As System.Windows.Forms.TextBox
    Friend WithEvents fRemoveRoute As System.Windows.Forms.Button
    Friend WithEvents fAddRoute As System.Windows.Forms.Button
    Friend WithEvents fRemoveNPoint As System.Windows.Forms.Button
    Friend WithEvents fAddNPoint As System.Windows.Forms.Button
    Friend WithEvents fRemoveTrack As System.Windows.Forms.Button
    Friend WithEvents fAddTrack As System.Windows.Forms.Button
    Friend WithEvents fTracks As System.Windows.Forms.TextBox
    Friend WithEvents fTrackLists As System.Windows.Forms.ListBox
    Friend WithEvents fRemoveRPoint As System.Windows.Forms.Button
    Friend WithEvents fAddRPoint As System.Windows.Forms.Button
    Friend WithEvents fRPoint As System.Windows.Forms.TextBox
    Friend WithEvents fRPointList As System.Windows.Forms.ListBox
    Friend WithEvents fMiscTrue As System.Windows.Forms.TextBox
    Friend WithEvents fMiscFalse As System.Windows.Forms.TextBox
    Friend WithEvents fTrackSection As System.Windows.Forms.TextBox
    Friend WithEvents fAutoButton As System.Windows.Forms.TextBox
    Friend WithEvents fClearButton As System.Windows.Forms.RadioButton
    Friend WithEvents fOccupiedButton As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmILRoutes))
        Me.fRouteID = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.fEntrySig = New System.Windows.Forms.TextBox
        Me.fExitSig = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.fConflictRoutes = New System.Windows.Forms.TextBox
        Me.fRoutesList = New System.Windows.Forms.ListBox
        Me.fNPointList = New System.Windows.Forms.ListBox
        Me.fNPoint = New System.Windows.Forms.TextBox
        Me.fRemoveRoute = New System.Windows.Forms.Button
        Me.fAddRoute = New System.Windows.Forms.Button
        Me.fRemoveNPoint = New System.Windows.Forms.Button
        Me.fAddNPoint = New System.Windows.Forms.Button
        Me.fRemoveTrack = New System.Windows.Forms.Button
        Me.fAddTrack = New System.Windows.Forms.Button
        Me.fTracks = New System.Windows.Forms.TextBox
        Me.fTrackLists = New System.Windows.Forms.ListBox
        Me.fRemoveRPoint = New System.Windows.Forms.Button
        Me.fAddRPoint = New System.Windows.Forms.Button
        Me.fRPoint = New System.Windows.Forms.TextBox
        Me.fRPointList = New System.Windows.Forms.ListBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.fMiscTrue = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.fMiscFalse = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.fTrackSection = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.fAutoButton = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.fClearButton = New System.Windows.Forms.RadioButton
        Me.fOccupiedButton = New System.Windows.Forms.RadioButton
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.CheckButton = New System.Windows.Forms.Button
        Me.CancelBut = New System.Windows.Forms.Button
        Me.OKButton = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'fRouteID
        '
        Me.fRouteID.Location = New System.Drawing.Point(72, 24)
        Me.fRouteID.MaxLength = 20
        Me.fRouteID.Name = "fRouteID"
        Me.fRouteID.Size = New System.Drawing.Size(128, 20)
        Me.fRouteID.TabIndex = 1
        Me.fRouteID.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Route ID"
        '
        'fEntrySig
        '
        Me.fEntrySig.Location = New System.Drawing.Point(72, 56)
        Me.fEntrySig.MaxLength = 20
        Me.fEntrySig.Name = "fEntrySig"
        Me.fEntrySig.Size = New System.Drawing.Size(128, 20)
        Me.fEntrySig.TabIndex = 2
        Me.fEntrySig.Text = ""
        '
        'fExitSig
        '
        Me.fExitSig.Location = New System.Drawing.Point(72, 88)
        Me.fExitSig.MaxLength = 20
        Me.fExitSig.Name = "fExitSig"
        Me.fExitSig.Size = New System.Drawing.Size(128, 20)
        Me.fExitSig.TabIndex = 3
        Me.fExitSig.Text = ""
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Entry Sig"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Exit Sig"
        '
        'fConflictRoutes
        '
        Me.fConflictRoutes.Location = New System.Drawing.Point(232, 24)
        Me.fConflictRoutes.MaxLength = 20
        Me.fConflictRoutes.Name = "fConflictRoutes"
        Me.fConflictRoutes.Size = New System.Drawing.Size(96, 20)
        Me.fConflictRoutes.TabIndex = 8
        Me.fConflictRoutes.Text = ""
        '
        'fRoutesList
        '
        Me.fRoutesList.Location = New System.Drawing.Point(232, 48)
        Me.fRoutesList.Name = "fRoutesList"
        Me.fRoutesList.Size = New System.Drawing.Size(96, 95)
        Me.fRoutesList.Sorted = True
        Me.fRoutesList.TabIndex = 9
        '
        'fNPointList
        '
        Me.fNPointList.Location = New System.Drawing.Point(360, 72)
        Me.fNPointList.Name = "fNPointList"
        Me.fNPointList.Size = New System.Drawing.Size(96, 82)
        Me.fNPointList.Sorted = True
        Me.fNPointList.TabIndex = 17
        '
        'fNPoint
        '
        Me.fNPoint.Location = New System.Drawing.Point(360, 48)
        Me.fNPoint.MaxLength = 20
        Me.fNPoint.Name = "fNPoint"
        Me.fNPoint.Size = New System.Drawing.Size(96, 20)
        Me.fNPoint.TabIndex = 16
        Me.fNPoint.Text = ""
        '
        'fRemoveRoute
        '
        Me.fRemoveRoute.Location = New System.Drawing.Point(272, 152)
        Me.fRemoveRoute.Name = "fRemoveRoute"
        Me.fRemoveRoute.Size = New System.Drawing.Size(56, 24)
        Me.fRemoveRoute.TabIndex = 11
        Me.fRemoveRoute.Text = "Remove"
        '
        'fAddRoute
        '
        Me.fAddRoute.Location = New System.Drawing.Point(232, 152)
        Me.fAddRoute.Name = "fAddRoute"
        Me.fAddRoute.Size = New System.Drawing.Size(32, 24)
        Me.fAddRoute.TabIndex = 10
        Me.fAddRoute.Text = "Add"
        '
        'fRemoveNPoint
        '
        Me.fRemoveNPoint.Location = New System.Drawing.Point(400, 160)
        Me.fRemoveNPoint.Name = "fRemoveNPoint"
        Me.fRemoveNPoint.Size = New System.Drawing.Size(56, 24)
        Me.fRemoveNPoint.TabIndex = 19
        Me.fRemoveNPoint.Text = "Remove"
        '
        'fAddNPoint
        '
        Me.fAddNPoint.Location = New System.Drawing.Point(360, 160)
        Me.fAddNPoint.Name = "fAddNPoint"
        Me.fAddNPoint.Size = New System.Drawing.Size(32, 24)
        Me.fAddNPoint.TabIndex = 18
        Me.fAddNPoint.Text = "Add"
        '
        'fRemoveTrack
        '
        Me.fRemoveTrack.Location = New System.Drawing.Point(272, 328)
        Me.fRemoveTrack.Name = "fRemoveTrack"
        Me.fRemoveTrack.Size = New System.Drawing.Size(56, 24)
        Me.fRemoveTrack.TabIndex = 15
        Me.fRemoveTrack.Text = "Remove"
        '
        'fAddTrack
        '
        Me.fAddTrack.Location = New System.Drawing.Point(232, 328)
        Me.fAddTrack.Name = "fAddTrack"
        Me.fAddTrack.Size = New System.Drawing.Size(32, 24)
        Me.fAddTrack.TabIndex = 14
        Me.fAddTrack.Text = "Add"
        '
        'fTracks
        '
        Me.fTracks.Location = New System.Drawing.Point(232, 216)
        Me.fTracks.MaxLength = 20
        Me.fTracks.Name = "fTracks"
        Me.fTracks.Size = New System.Drawing.Size(96, 20)
        Me.fTracks.TabIndex = 12
        Me.fTracks.Text = ""
        '
        'fTrackLists
        '
        Me.fTrackLists.Location = New System.Drawing.Point(232, 240)
        Me.fTrackLists.Name = "fTrackLists"
        Me.fTrackLists.Size = New System.Drawing.Size(96, 82)
        Me.fTrackLists.Sorted = True
        Me.fTrackLists.TabIndex = 13
        '
        'fRemoveRPoint
        '
        Me.fRemoveRPoint.Location = New System.Drawing.Point(400, 328)
        Me.fRemoveRPoint.Name = "fRemoveRPoint"
        Me.fRemoveRPoint.Size = New System.Drawing.Size(56, 24)
        Me.fRemoveRPoint.TabIndex = 23
        Me.fRemoveRPoint.Text = "Remove"
        '
        'fAddRPoint
        '
        Me.fAddRPoint.Location = New System.Drawing.Point(360, 328)
        Me.fAddRPoint.Name = "fAddRPoint"
        Me.fAddRPoint.Size = New System.Drawing.Size(32, 24)
        Me.fAddRPoint.TabIndex = 22
        Me.fAddRPoint.Text = "Add"
        '
        'fRPoint
        '
        Me.fRPoint.Location = New System.Drawing.Point(360, 216)
        Me.fRPoint.MaxLength = 20
        Me.fRPoint.Name = "fRPoint"
        Me.fRPoint.Size = New System.Drawing.Size(96, 20)
        Me.fRPoint.TabIndex = 20
        Me.fRPoint.Text = ""
        '
        'fRPointList
        '
        Me.fRPointList.Location = New System.Drawing.Point(360, 240)
        Me.fRPointList.Name = "fRPointList"
        Me.fRPointList.Size = New System.Drawing.Size(96, 82)
        Me.fRPointList.Sorted = True
        Me.fRPointList.TabIndex = 21
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 144)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Misc True"
        '
        'fMiscTrue
        '
        Me.fMiscTrue.Location = New System.Drawing.Point(72, 144)
        Me.fMiscTrue.MaxLength = 20
        Me.fMiscTrue.Name = "fMiscTrue"
        Me.fMiscTrue.Size = New System.Drawing.Size(128, 20)
        Me.fMiscTrue.TabIndex = 4
        Me.fMiscTrue.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 176)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Misc False"
        '
        'fMiscFalse
        '
        Me.fMiscFalse.Location = New System.Drawing.Point(72, 176)
        Me.fMiscFalse.MaxLength = 20
        Me.fMiscFalse.Name = "fMiscFalse"
        Me.fMiscFalse.Size = New System.Drawing.Size(128, 20)
        Me.fMiscFalse.TabIndex = 5
        Me.fMiscFalse.Text = ""
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(24, 160)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 16)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "AND"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 232)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 32)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Track Section"
        '
        'fTrackSection
        '
        Me.fTrackSection.Location = New System.Drawing.Point(72, 224)
        Me.fTrackSection.MaxLength = 20
        Me.fTrackSection.Name = "fTrackSection"
        Me.fTrackSection.Size = New System.Drawing.Size(128, 20)
        Me.fTrackSection.TabIndex = 6
        Me.fTrackSection.Text = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(16, 288)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 24)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Auto Button"
        '
        'fAutoButton
        '
        Me.fAutoButton.Location = New System.Drawing.Point(72, 288)
        Me.fAutoButton.MaxLength = 20
        Me.fAutoButton.Name = "fAutoButton"
        Me.fAutoButton.Size = New System.Drawing.Size(128, 20)
        Me.fAutoButton.TabIndex = 7
        Me.fAutoButton.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label10, Me.Label11})
        Me.GroupBox1.Location = New System.Drawing.Point(352, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(112, 352)
        Me.GroupBox1.TabIndex = 33
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Points to Move"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 184)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 16)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Reverse"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(8, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 23)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Normal"
        '
        'GroupBox2
        '
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(224, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(112, 176)
        Me.GroupBox2.TabIndex = 34
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Conflicting Routes"
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(224, 192)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(112, 168)
        Me.GroupBox3.TabIndex = 35
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tracks to be Clear"
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(200, 112)
        Me.GroupBox4.TabIndex = 36
        Me.GroupBox4.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(8, 120)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(200, 88)
        Me.GroupBox5.TabIndex = 37
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Additional Route Setting Conditions"
        '
        'fClearButton
        '
        Me.fClearButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.fClearButton.Location = New System.Drawing.Point(144, 248)
        Me.fClearButton.Name = "fClearButton"
        Me.fClearButton.Size = New System.Drawing.Size(56, 24)
        Me.fClearButton.TabIndex = 38
        Me.fClearButton.Text = "Clear"
        '
        'fOccupiedButton
        '
        Me.fOccupiedButton.Appearance = System.Windows.Forms.Appearance.Button
        Me.fOccupiedButton.Checked = True
        Me.fOccupiedButton.Location = New System.Drawing.Point(72, 248)
        Me.fOccupiedButton.Name = "fOccupiedButton"
        Me.fOccupiedButton.Size = New System.Drawing.Size(64, 24)
        Me.fOccupiedButton.TabIndex = 39
        Me.fOccupiedButton.TabStop = True
        Me.fOccupiedButton.Text = "Occupied"
        '
        'GroupBox6
        '
        Me.GroupBox6.Location = New System.Drawing.Point(8, 208)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(200, 72)
        Me.GroupBox6.TabIndex = 40
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Early Release Condition"
        '
        'CheckButton
        '
        Me.CheckButton.Location = New System.Drawing.Point(128, 328)
        Me.CheckButton.Name = "CheckButton"
        Me.CheckButton.Size = New System.Drawing.Size(72, 32)
        Me.CheckButton.TabIndex = 26
        Me.CheckButton.Text = "Check Data"
        '
        'CancelBut
        '
        Me.CancelBut.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBut.Location = New System.Drawing.Point(72, 328)
        Me.CancelBut.Name = "CancelBut"
        Me.CancelBut.Size = New System.Drawing.Size(48, 32)
        Me.CancelBut.TabIndex = 25
        Me.CancelBut.Text = "Cancel"
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(16, 328)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(48, 32)
        Me.OKButton.TabIndex = 24
        Me.OKButton.Text = "OK"
        '
        'frmILRoutes
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.CancelBut
        Me.ClientSize = New System.Drawing.Size(472, 366)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CheckButton, Me.CancelBut, Me.OKButton, Me.fOccupiedButton, Me.fClearButton, Me.Label9, Me.fAutoButton, Me.Label7, Me.fTrackSection, Me.Label6, Me.fMiscFalse, Me.Label5, Me.Label4, Me.fMiscTrue, Me.fRemoveRPoint, Me.fAddRPoint, Me.fRPoint, Me.fRPointList, Me.fRemoveTrack, Me.fAddTrack, Me.fTracks, Me.fTrackLists, Me.fRemoveNPoint, Me.fAddNPoint, Me.fRemoveRoute, Me.fAddRoute, Me.fNPoint, Me.fNPointList, Me.fConflictRoutes, Me.fRoutesList, Me.Label3, Me.Label2, Me.fExitSig, Me.fEntrySig, Me.Label1, Me.fRouteID, Me.GroupBox1, Me.GroupBox2, Me.GroupBox3, Me.GroupBox4, Me.GroupBox5, Me.GroupBox6})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmILRoutes"
        Me.ShowInTaskbar = False
        Me.Text = "Routes"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
