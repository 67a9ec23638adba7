Partial Class frmExitPt
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optRunComp = New System.Windows.Forms.RadioButton
        Me.optTerm2RayTrace = New System.Windows.Forms.RadioButton
        Me.optTerm1RayTrace = New System.Windows.Forms.RadioButton
        Me.optTermDelayTime = New System.Windows.Forms.RadioButton
        Me.optDrawStripped = New System.Windows.Forms.RadioButton
        Me.optTerrCorr = New System.Windows.Forms.RadioButton
        Me.optDrawRaw = New System.Windows.Forms.RadioButton
        Me.frameSprdSel = New System.Windows.Forms.GroupBox
        Me.chkSprds5 = New System.Windows.Forms.CheckBox
        Me.chkSprds4 = New System.Windows.Forms.CheckBox
        Me.chkSprds3 = New System.Windows.Forms.CheckBox
        Me.chkSprds2 = New System.Windows.Forms.CheckBox
        Me.chkSprds1 = New System.Windows.Forms.CheckBox
        Me.chkAllSprds = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.optPrntBrief = New System.Windows.Forms.RadioButton
        Me.optPrntFull = New System.Windows.Forms.RadioButton
        Me.cmdAccept = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdSelFile = New System.Windows.Forms.Button
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.GroupBox1.SuspendLayout()
        Me.frameSprdSel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.optRunComp, Me.optTerm2RayTrace, Me.optTerm1RayTrace, Me.optTermDelayTime, Me.optDrawStripped, Me.optTerrCorr, Me.optDrawRaw})
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(53, 162)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(540, 227)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Program Exit Point"
        '
        'optRunComp
        '
        Me.optRunComp.BackColor = System.Drawing.SystemColors.Control
        Me.optRunComp.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRunComp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRunComp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRunComp.Location = New System.Drawing.Point(19, 193)
        Me.optRunComp.Name = "optRunComp"
        Me.optRunComp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRunComp.Size = New System.Drawing.Size(511, 19)
        Me.optRunComp.TabIndex = 49
        Me.optRunComp.TabStop = True
        Me.optRunComp.Text = "&RUNS to completion"
        '
        'optTerm2RayTrace
        '
        Me.optTerm2RayTrace.BackColor = System.Drawing.SystemColors.Control
        Me.optTerm2RayTrace.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTerm2RayTrace.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTerm2RayTrace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTerm2RayTrace.Location = New System.Drawing.Point(19, 165)
        Me.optTerm2RayTrace.Name = "optTerm2RayTrace"
        Me.optTerm2RayTrace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTerm2RayTrace.Size = New System.Drawing.Size(511, 19)
        Me.optTerm2RayTrace.TabIndex = 48
        Me.optTerm2RayTrace.TabStop = True
        Me.optTerm2RayTrace.Text = "Terminates after the delay-time procedure and &TWO ray-tracing iterations"
        '
        'optTerm1RayTrace
        '
        Me.optTerm1RayTrace.BackColor = System.Drawing.SystemColors.Control
        Me.optTerm1RayTrace.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTerm1RayTrace.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTerm1RayTrace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTerm1RayTrace.Location = New System.Drawing.Point(19, 137)
        Me.optTerm1RayTrace.Name = "optTerm1RayTrace"
        Me.optTerm1RayTrace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTerm1RayTrace.Size = New System.Drawing.Size(511, 19)
        Me.optTerm1RayTrace.TabIndex = 47
        Me.optTerm1RayTrace.TabStop = True
        Me.optTerm1RayTrace.Text = "Terminates after the delay-time procedure and &ONE ray-tracing iteration"
        '
        'optTermDelayTime
        '
        Me.optTermDelayTime.BackColor = System.Drawing.SystemColors.Control
        Me.optTermDelayTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTermDelayTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTermDelayTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTermDelayTime.Location = New System.Drawing.Point(19, 109)
        Me.optTermDelayTime.Name = "optTermDelayTime"
        Me.optTermDelayTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTermDelayTime.Size = New System.Drawing.Size(511, 19)
        Me.optTermDelayTime.TabIndex = 46
        Me.optTermDelayTime.TabStop = True
        Me.optTermDelayTime.Text = "&TERMINATES after the delay-time procedure has been used to delineate layers dee" & _
        "per than layer 2"
        '
        'optDrawStripped
        '
        Me.optDrawStripped.BackColor = System.Drawing.SystemColors.Control
        Me.optDrawStripped.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDrawStripped.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDrawStripped.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDrawStripped.Location = New System.Drawing.Point(19, 81)
        Me.optDrawStripped.Name = "optDrawStripped"
        Me.optDrawStripped.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDrawStripped.Size = New System.Drawing.Size(511, 19)
        Me.optDrawStripped.TabIndex = 45
        Me.optDrawStripped.TabStop = True
        Me.optDrawStripped.Text = "Draws the time-distance graph with the &NEAR surface layer stripped away"
        '
        'optTerrCorr
        '
        Me.optTerrCorr.BackColor = System.Drawing.SystemColors.Control
        Me.optTerrCorr.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTerrCorr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTerrCorr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTerrCorr.Location = New System.Drawing.Point(19, 53)
        Me.optTerrCorr.Name = "optTerrCorr"
        Me.optTerrCorr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTerrCorr.Size = New System.Drawing.Size(511, 19)
        Me.optTerrCorr.TabIndex = 44
        Me.optTerrCorr.TabStop = True
        Me.optTerrCorr.Text = "Applies terrain &CORRECTIONS to field data before drawing time-distance graph"
        '
        'optDrawRaw
        '
        Me.optDrawRaw.BackColor = System.Drawing.SystemColors.Control
        Me.optDrawRaw.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDrawRaw.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDrawRaw.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDrawRaw.Location = New System.Drawing.Point(19, 25)
        Me.optDrawRaw.Name = "optDrawRaw"
        Me.optDrawRaw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDrawRaw.Size = New System.Drawing.Size(511, 19)
        Me.optDrawRaw.TabIndex = 43
        Me.optDrawRaw.TabStop = True
        Me.optDrawRaw.Text = "&DRAWS a time-distance graph of raw field data"
        '
        'frameSprdSel
        '
        Me.frameSprdSel.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkSprds5, Me.chkSprds4, Me.chkSprds3, Me.chkSprds2, Me.chkSprds1, Me.chkAllSprds})
        Me.frameSprdSel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameSprdSel.Location = New System.Drawing.Point(165, 30)
        Me.frameSprdSel.Name = "frameSprdSel"
        Me.frameSprdSel.Size = New System.Drawing.Size(317, 104)
        Me.frameSprdSel.TabIndex = 39
        Me.frameSprdSel.TabStop = False
        Me.frameSprdSel.Text = "Spread Selection"
        '
        'chkSprds5
        '
        Me.chkSprds5.BackColor = System.Drawing.SystemColors.Control
        Me.chkSprds5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSprds5.Enabled = False
        Me.chkSprds5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSprds5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSprds5.Location = New System.Drawing.Point(231, 64)
        Me.chkSprds5.Name = "chkSprds5"
        Me.chkSprds5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSprds5.Size = New System.Drawing.Size(80, 19)
        Me.chkSprds5.TabIndex = 48
        Me.chkSprds5.Text = "Spread #&5"
        '
        'chkSprds4
        '
        Me.chkSprds4.BackColor = System.Drawing.SystemColors.Control
        Me.chkSprds4.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSprds4.Enabled = False
        Me.chkSprds4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSprds4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSprds4.Location = New System.Drawing.Point(138, 64)
        Me.chkSprds4.Name = "chkSprds4"
        Me.chkSprds4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSprds4.Size = New System.Drawing.Size(80, 19)
        Me.chkSprds4.TabIndex = 47
        Me.chkSprds4.Text = "Spread #&4"
        '
        'chkSprds3
        '
        Me.chkSprds3.BackColor = System.Drawing.SystemColors.Control
        Me.chkSprds3.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSprds3.Enabled = False
        Me.chkSprds3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSprds3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSprds3.Location = New System.Drawing.Point(28, 64)
        Me.chkSprds3.Name = "chkSprds3"
        Me.chkSprds3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSprds3.Size = New System.Drawing.Size(80, 19)
        Me.chkSprds3.TabIndex = 46
        Me.chkSprds3.Text = "Spread #&3"
        '
        'chkSprds2
        '
        Me.chkSprds2.BackColor = System.Drawing.SystemColors.Control
        Me.chkSprds2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSprds2.Enabled = False
        Me.chkSprds2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSprds2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSprds2.Location = New System.Drawing.Point(231, 33)
        Me.chkSprds2.Name = "chkSprds2"
        Me.chkSprds2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSprds2.Size = New System.Drawing.Size(80, 19)
        Me.chkSprds2.TabIndex = 45
        Me.chkSprds2.Text = "Spread #&2"
        '
        'chkSprds1
        '
        Me.chkSprds1.BackColor = System.Drawing.SystemColors.Control
        Me.chkSprds1.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSprds1.Enabled = False
        Me.chkSprds1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSprds1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSprds1.Location = New System.Drawing.Point(137, 33)
        Me.chkSprds1.Name = "chkSprds1"
        Me.chkSprds1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSprds1.Size = New System.Drawing.Size(80, 19)
        Me.chkSprds1.TabIndex = 44
        Me.chkSprds1.Text = "Spread #&1"
        '
        'chkAllSprds
        '
        Me.chkAllSprds.BackColor = System.Drawing.SystemColors.Control
        Me.chkAllSprds.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAllSprds.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllSprds.ForeColor = System.Drawing.Color.Red
        Me.chkAllSprds.Location = New System.Drawing.Point(28, 33)
        Me.chkAllSprds.Name = "chkAllSprds"
        Me.chkAllSprds.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAllSprds.Size = New System.Drawing.Size(99, 19)
        Me.chkAllSprds.TabIndex = 43
        Me.chkAllSprds.Text = "All &Spreads"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.optPrntBrief, Me.optPrntFull})
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(221, 417)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(205, 88)
        Me.GroupBox2.TabIndex = 41
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Print Options"
        '
        'optPrntBrief
        '
        Me.optPrntBrief.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPrntBrief.Location = New System.Drawing.Point(25, 52)
        Me.optPrntBrief.Name = "optPrntBrief"
        Me.optPrntBrief.Size = New System.Drawing.Size(171, 17)
        Me.optPrntBrief.TabIndex = 1
        Me.optPrntBrief.Text = "&Brief printout is saved to a file"
        '
        'optPrntFull
        '
        Me.optPrntFull.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPrntFull.Location = New System.Drawing.Point(25, 24)
        Me.optPrntFull.Name = "optPrntFull"
        Me.optPrntFull.Size = New System.Drawing.Size(171, 18)
        Me.optPrntFull.TabIndex = 0
        Me.optPrntFull.Text = "&Full printout is saved to a file"
        '
        'cmdAccept
        '
        Me.cmdAccept.Location = New System.Drawing.Point(253, 587)
        Me.cmdAccept.Name = "cmdAccept"
        Me.cmdAccept.Size = New System.Drawing.Size(60, 25)
        Me.cmdAccept.TabIndex = 42
        Me.cmdAccept.Text = "&Accept"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(334, 587)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(60, 25)
        Me.cmdCancel.TabIndex = 43
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSelFile
        '
        Me.cmdSelFile.Location = New System.Drawing.Point(221, 530)
        Me.cmdSelFile.Name = "cmdSelFile"
        Me.cmdSelFile.Size = New System.Drawing.Size(205, 25)
        Me.cmdSelFile.TabIndex = 44
        Me.cmdSelFile.Text = "Select File and &Path of Output File"
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.FileName = "doc1"
        '
        'frmExitPt
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(647, 647)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdSelFile, Me.cmdCancel, Me.cmdAccept, Me.GroupBox2, Me.frameSprdSel, Me.GroupBox1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExitPt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ExitPt"
        Me.GroupBox1.ResumeLayout(False)
        Me.frameSprdSel.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents frameSprdSel As System.Windows.Forms.GroupBox
    Public WithEvents chkAllSprds As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAccept As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents optPrntFull As System.Windows.Forms.RadioButton
    Friend WithEvents optPrntBrief As System.Windows.Forms.RadioButton
    Public WithEvents chkSprds5 As System.Windows.Forms.CheckBox
    Public WithEvents chkSprds4 As System.Windows.Forms.CheckBox
    Public WithEvents chkSprds3 As System.Windows.Forms.CheckBox
    Public WithEvents chkSprds2 As System.Windows.Forms.CheckBox
    Public WithEvents chkSprds1 As System.Windows.Forms.CheckBox
    Public WithEvents optRunComp As System.Windows.Forms.RadioButton
    Public WithEvents optTerm2RayTrace As System.Windows.Forms.RadioButton
    Public WithEvents optTerm1RayTrace As System.Windows.Forms.RadioButton
    Public WithEvents optTermDelayTime As System.Windows.Forms.RadioButton
    Public WithEvents optDrawStripped As System.Windows.Forms.RadioButton
    Public WithEvents optTerrCorr As System.Windows.Forms.RadioButton
    Public WithEvents optDrawRaw As System.Windows.Forms.RadioButton
    Friend WithEvents cmdSelFile As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
End Class
