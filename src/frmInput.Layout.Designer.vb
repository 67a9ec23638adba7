Partial Class frmInput
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInput))
        Me.tabInput = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.frameEquConst = New System.Windows.Forms.GroupBox()
        Me.editTlimit = New System.Windows.Forms.TextBox()
        Me.editSlimit = New System.Windows.Forms.TextBox()
        Me.editIntcpt = New System.Windows.Forms.TextBox()
        Me.editSlope = New System.Windows.Forms.TextBox()
        Me.lblTlimit = New System.Windows.Forms.Label()
        Me.lblSlimit = New System.Windows.Forms.Label()
        Me.lblIntcpt = New System.Windows.Forms.Label()
        Me.lblSlope = New System.Windows.Forms.Label()
        Me.frameScales = New System.Windows.Forms.GroupBox()
        Me.edittscale = New System.Windows.Forms.TextBox()
        Me.editxscale = New System.Windows.Forms.TextBox()
        Me.editescale = New System.Windows.Forms.TextBox()
        Me.lbltscale = New System.Windows.Forms.Label()
        Me.lblxscale = New System.Windows.Forms.Label()
        Me.lblescale = New System.Windows.Forms.Label()
        Me.frameAddOpts = New System.Windows.Forms.GroupBox()
        Me.editidip = New System.Windows.Forms.TextBox()
        Me.editjoff = New System.Windows.Forms.TextBox()
        Me.edititrace = New System.Windows.Forms.TextBox()
        Me.lblidip = New System.Windows.Forms.Label()
        Me.lblOTAdj = New System.Windows.Forms.Label()
        Me.lblitrace = New System.Windows.Forms.Label()
        Me.frameunits = New System.Windows.Forms.GroupBox()
        Me.optMet = New System.Windows.Forms.RadioButton()
        Me.optEng = New System.Windows.Forms.RadioButton()
        Me.frameDatum = New System.Windows.Forms.GroupBox()
        Me.editxdat2 = New System.Windows.Forms.TextBox()
        Me.editedat2 = New System.Windows.Forms.TextBox()
        Me.editxdat1 = New System.Windows.Forms.TextBox()
        Me.editedat1 = New System.Windows.Forms.TextBox()
        Me.lblxdat2 = New System.Windows.Forms.Label()
        Me.lbledat2 = New System.Windows.Forms.Label()
        Me.lblxdat1 = New System.Windows.Forms.Label()
        Me.lbledat1 = New System.Windows.Forms.Label()
        Me.frameGen = New System.Windows.Forms.GroupBox()
        Me.editiPlot = New System.Windows.Forms.TextBox()
        Me.editExit = New System.Windows.Forms.TextBox()
        Me.editNV = New System.Windows.Forms.TextBox()
        Me.editnLay = New System.Windows.Forms.TextBox()
        Me.editMaxPhns = New System.Windows.Forms.TextBox()
        Me.editMaxShts = New System.Windows.Forms.TextBox()
        Me.editnSprds = New System.Windows.Forms.TextBox()
        Me.lbliPlot = New System.Windows.Forms.Label()
        Me.lblExit = New System.Windows.Forms.Label()
        Me.lblNV = New System.Windows.Forms.Label()
        Me.lblnLay = New System.Windows.Forms.Label()
        Me.lblMaxPhns = New System.Windows.Forms.Label()
        Me.lblMaxShts = New System.Windows.Forms.Label()
        Me.lblnSprds = New System.Windows.Forms.Label()
        Me.lblProjTitle = New System.Windows.Forms.Label()
        Me.txtProjTitle = New System.Windows.Forms.TextBox()
        Me.chkXtrue = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.editXshft1 = New System.Windows.Forms.TextBox()
        Me.editnPhns1 = New System.Windows.Forms.TextBox()
        Me.editnShts1 = New System.Windows.Forms.TextBox()
        Me.editSprdSym1 = New System.Windows.Forms.TextBox()
        Me.sprdGeo1 = New FarPoint.Win.Spread.FpSpread()
        Me.sprdGeo1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.sprdShot1 = New FarPoint.Win.Spread.FpSpread()
        Me.sprdShot1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.cmdOpenGrids1 = New System.Windows.Forms.Button()
        Me.lblGeoRecTitle1 = New System.Windows.Forms.Label()
        Me.lblShtRecTitle1 = New System.Windows.Forms.Label()
        Me.lblXshft1 = New System.Windows.Forms.Label()
        Me.lblnPhns1 = New System.Windows.Forms.Label()
        Me.lblnShts1 = New System.Windows.Forms.Label()
        Me.lblSprdSym1 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.sprdGeo2 = New FarPoint.Win.Spread.FpSpread()
        Me.sprdGeo2_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.sprdShot2 = New FarPoint.Win.Spread.FpSpread()
        Me.sprdShot2_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblGeoRecTitle2 = New System.Windows.Forms.Label()
        Me.lblShtRecTitle2 = New System.Windows.Forms.Label()
        Me.cmdOpenGrids2 = New System.Windows.Forms.Button()
        Me.editXshft2 = New System.Windows.Forms.TextBox()
        Me.editnPhns2 = New System.Windows.Forms.TextBox()
        Me.editnShts2 = New System.Windows.Forms.TextBox()
        Me.editSprdSym2 = New System.Windows.Forms.TextBox()
        Me.lblXshft2 = New System.Windows.Forms.Label()
        Me.lblnPhns2 = New System.Windows.Forms.Label()
        Me.lblnShts2 = New System.Windows.Forms.Label()
        Me.lblSprdSym2 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.sprdGeo3 = New FarPoint.Win.Spread.FpSpread()
        Me.sprdGeo3_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.sprdShot3 = New FarPoint.Win.Spread.FpSpread()
        Me.sprdShot3_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblGeoRecTitle3 = New System.Windows.Forms.Label()
        Me.lblShtRecTitle3 = New System.Windows.Forms.Label()
        Me.editXshft3 = New System.Windows.Forms.TextBox()
        Me.editnPhns3 = New System.Windows.Forms.TextBox()
        Me.editnShts3 = New System.Windows.Forms.TextBox()
        Me.editSprdSym3 = New System.Windows.Forms.TextBox()
        Me.cmdOpenGrids3 = New System.Windows.Forms.Button()
        Me.lblXshft3 = New System.Windows.Forms.Label()
        Me.lblnPhns3 = New System.Windows.Forms.Label()
        Me.lblnShts3 = New System.Windows.Forms.Label()
        Me.lblSprdSym3 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.sprdGeo4 = New FarPoint.Win.Spread.FpSpread()
        Me.sprdGeo4_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.sprdShot4 = New FarPoint.Win.Spread.FpSpread()
        Me.sprdShot4_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblGeoRecTitle4 = New System.Windows.Forms.Label()
        Me.lblShtRecTitle4 = New System.Windows.Forms.Label()
        Me.cmdOpenGrids4 = New System.Windows.Forms.Button()
        Me.editXshft4 = New System.Windows.Forms.TextBox()
        Me.editnPhns4 = New System.Windows.Forms.TextBox()
        Me.editnShts4 = New System.Windows.Forms.TextBox()
        Me.editSprdSym4 = New System.Windows.Forms.TextBox()
        Me.lblXshft4 = New System.Windows.Forms.Label()
        Me.lblnPhns4 = New System.Windows.Forms.Label()
        Me.lblnShts4 = New System.Windows.Forms.Label()
        Me.lblSprdSym4 = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.sprdGeo5 = New FarPoint.Win.Spread.FpSpread()
        Me.sprdGeo5_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.sprdShot5 = New FarPoint.Win.Spread.FpSpread()
        Me.sprdShot5_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblGeoRecTitle5 = New System.Windows.Forms.Label()
        Me.lblShtRecTitle5 = New System.Windows.Forms.Label()
        Me.cmdOpenGrids5 = New System.Windows.Forms.Button()
        Me.editXshft5 = New System.Windows.Forms.TextBox()
        Me.editnPhns5 = New System.Windows.Forms.TextBox()
        Me.editnShts5 = New System.Windows.Forms.TextBox()
        Me.editSprdSym5 = New System.Windows.Forms.TextBox()
        Me.lblXshft5 = New System.Windows.Forms.Label()
        Me.lblnPhns5 = New System.Windows.Forms.Label()
        Me.lblnShts5 = New System.Windows.Forms.Label()
        Me.lblSprdSym5 = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdAccept = New System.Windows.Forms.Button()
        Me.tabInput.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.frameEquConst.SuspendLayout()
        Me.frameScales.SuspendLayout()
        Me.frameAddOpts.SuspendLayout()
        Me.frameunits.SuspendLayout()
        Me.frameDatum.SuspendLayout()
        Me.frameGen.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.sprdGeo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprdGeo1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprdShot1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprdShot1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.sprdGeo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprdGeo2_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprdShot2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprdShot2_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.sprdGeo3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprdGeo3_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprdShot3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprdShot3_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.sprdGeo4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprdGeo4_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprdShot4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprdShot4_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        CType(Me.sprdGeo5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprdGeo5_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprdShot5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprdShot5_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabInput
        '
        Me.tabInput.Controls.Add(Me.TabPage1)
        Me.tabInput.Controls.Add(Me.TabPage2)
        Me.tabInput.Controls.Add(Me.TabPage3)
        Me.tabInput.Controls.Add(Me.TabPage4)
        Me.tabInput.Controls.Add(Me.TabPage5)
        Me.tabInput.Controls.Add(Me.TabPage6)
        Me.tabInput.Location = New System.Drawing.Point(17, 31)
        Me.tabInput.Name = "tabInput"
        Me.tabInput.SelectedIndex = 0
        Me.tabInput.Size = New System.Drawing.Size(871, 573)
        Me.tabInput.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.frameEquConst)
        Me.TabPage1.Controls.Add(Me.frameScales)
        Me.TabPage1.Controls.Add(Me.frameAddOpts)
        Me.TabPage1.Controls.Add(Me.frameunits)
        Me.TabPage1.Controls.Add(Me.frameDatum)
        Me.TabPage1.Controls.Add(Me.frameGen)
        Me.TabPage1.Controls.Add(Me.lblProjTitle)
        Me.TabPage1.Controls.Add(Me.txtProjTitle)
        Me.TabPage1.Controls.Add(Me.chkXtrue)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(863, 547)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(374, 235)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(400, 54)
        Me.GroupBox1.TabIndex = 81
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(28, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(344, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Click Right Mouse Button on Entry Box Captions for Details"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frameEquConst
        '
        Me.frameEquConst.Controls.Add(Me.editTlimit)
        Me.frameEquConst.Controls.Add(Me.editSlimit)
        Me.frameEquConst.Controls.Add(Me.editIntcpt)
        Me.frameEquConst.Controls.Add(Me.editSlope)
        Me.frameEquConst.Controls.Add(Me.lblTlimit)
        Me.frameEquConst.Controls.Add(Me.lblSlimit)
        Me.frameEquConst.Controls.Add(Me.lblIntcpt)
        Me.frameEquConst.Controls.Add(Me.lblSlope)
        Me.frameEquConst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameEquConst.Location = New System.Drawing.Point(596, 69)
        Me.frameEquConst.Name = "frameEquConst"
        Me.frameEquConst.Size = New System.Drawing.Size(218, 147)
        Me.frameEquConst.TabIndex = 80
        Me.frameEquConst.TabStop = False
        Me.frameEquConst.Text = "Datum Equation Constants"
        '
        'editTlimit
        '
        Me.editTlimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editTlimit.Location = New System.Drawing.Point(145, 104)
        Me.editTlimit.Name = "editTlimit"
        Me.editTlimit.Size = New System.Drawing.Size(52, 20)
        Me.editTlimit.TabIndex = 18
        Me.editTlimit.Text = ""
        '
        'editSlimit
        '
        Me.editSlimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editSlimit.Location = New System.Drawing.Point(145, 78)
        Me.editSlimit.Name = "editSlimit"
        Me.editSlimit.Size = New System.Drawing.Size(52, 20)
        Me.editSlimit.TabIndex = 17
        Me.editSlimit.Text = ""
        '
        'editIntcpt
        '
        Me.editIntcpt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editIntcpt.Location = New System.Drawing.Point(145, 52)
        Me.editIntcpt.Name = "editIntcpt"
        Me.editIntcpt.Size = New System.Drawing.Size(52, 20)
        Me.editIntcpt.TabIndex = 16
        Me.editIntcpt.Text = ""
        '
        'editSlope
        '
        Me.editSlope.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editSlope.Location = New System.Drawing.Point(145, 26)
        Me.editSlope.Name = "editSlope"
        Me.editSlope.Size = New System.Drawing.Size(52, 20)
        Me.editSlope.TabIndex = 15
        Me.editSlope.Text = ""
        '
        'lblTlimit
        '
        Me.lblTlimit.BackColor = System.Drawing.Color.Transparent
        Me.lblTlimit.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTlimit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTlimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTlimit.Location = New System.Drawing.Point(10, 106)
        Me.lblTlimit.Name = "lblTlimit"
        Me.lblTlimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTlimit.Size = New System.Drawing.Size(133, 16)
        Me.lblTlimit.TabIndex = 92
        Me.lblTlimit.Text = "Time Limit:"
        Me.lblTlimit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSlimit
        '
        Me.lblSlimit.BackColor = System.Drawing.Color.Transparent
        Me.lblSlimit.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSlimit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSlimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSlimit.Location = New System.Drawing.Point(10, 80)
        Me.lblSlimit.Name = "lblSlimit"
        Me.lblSlimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSlimit.Size = New System.Drawing.Size(133, 16)
        Me.lblSlimit.TabIndex = 91
        Me.lblSlimit.Text = "Slope Limit:"
        Me.lblSlimit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblIntcpt
        '
        Me.lblIntcpt.BackColor = System.Drawing.Color.Transparent
        Me.lblIntcpt.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntcpt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntcpt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntcpt.Location = New System.Drawing.Point(10, 54)
        Me.lblIntcpt.Name = "lblIntcpt"
        Me.lblIntcpt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntcpt.Size = New System.Drawing.Size(133, 16)
        Me.lblIntcpt.TabIndex = 90
        Me.lblIntcpt.Text = "Intercept of Datum Plane:"
        Me.lblIntcpt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSlope
        '
        Me.lblSlope.BackColor = System.Drawing.Color.Transparent
        Me.lblSlope.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSlope.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSlope.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSlope.Location = New System.Drawing.Point(10, 27)
        Me.lblSlope.Name = "lblSlope"
        Me.lblSlope.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSlope.Size = New System.Drawing.Size(133, 16)
        Me.lblSlope.TabIndex = 89
        Me.lblSlope.Text = "Slope of Datum Plane:"
        Me.lblSlope.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frameScales
        '
        Me.frameScales.Controls.Add(Me.edittscale)
        Me.frameScales.Controls.Add(Me.editxscale)
        Me.frameScales.Controls.Add(Me.editescale)
        Me.frameScales.Controls.Add(Me.lbltscale)
        Me.frameScales.Controls.Add(Me.lblxscale)
        Me.frameScales.Controls.Add(Me.lblescale)
        Me.frameScales.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameScales.Location = New System.Drawing.Point(596, 347)
        Me.frameScales.Name = "frameScales"
        Me.frameScales.Size = New System.Drawing.Size(165, 113)
        Me.frameScales.TabIndex = 79
        Me.frameScales.TabStop = False
        Me.frameScales.Text = "Plot Scales"
        '
        'edittscale
        '
        Me.edittscale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edittscale.Location = New System.Drawing.Point(92, 75)
        Me.edittscale.Name = "edittscale"
        Me.edittscale.Size = New System.Drawing.Size(52, 20)
        Me.edittscale.TabIndex = 24
        Me.edittscale.Text = ""
        '
        'editxscale
        '
        Me.editxscale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editxscale.Location = New System.Drawing.Point(92, 49)
        Me.editxscale.Name = "editxscale"
        Me.editxscale.Size = New System.Drawing.Size(52, 20)
        Me.editxscale.TabIndex = 23
        Me.editxscale.Text = ""
        '
        'editescale
        '
        Me.editescale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editescale.Location = New System.Drawing.Point(92, 23)
        Me.editescale.Name = "editescale"
        Me.editescale.Size = New System.Drawing.Size(52, 20)
        Me.editescale.TabIndex = 22
        Me.editescale.Text = ""
        '
        'lbltscale
        '
        Me.lbltscale.BackColor = System.Drawing.Color.Transparent
        Me.lbltscale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbltscale.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltscale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbltscale.Location = New System.Drawing.Point(33, 75)
        Me.lbltscale.Name = "lbltscale"
        Me.lbltscale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbltscale.Size = New System.Drawing.Size(58, 16)
        Me.lbltscale.TabIndex = 81
        Me.lbltscale.Text = "Time:"
        Me.lbltscale.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblxscale
        '
        Me.lblxscale.BackColor = System.Drawing.Color.Transparent
        Me.lblxscale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblxscale.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblxscale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblxscale.Location = New System.Drawing.Point(33, 50)
        Me.lblxscale.Name = "lblxscale"
        Me.lblxscale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblxscale.Size = New System.Drawing.Size(58, 16)
        Me.lblxscale.TabIndex = 80
        Me.lblxscale.Text = "Horizontal:"
        Me.lblxscale.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblescale
        '
        Me.lblescale.BackColor = System.Drawing.Color.Transparent
        Me.lblescale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblescale.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblescale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblescale.Location = New System.Drawing.Point(33, 24)
        Me.lblescale.Name = "lblescale"
        Me.lblescale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblescale.Size = New System.Drawing.Size(58, 16)
        Me.lblescale.TabIndex = 79
        Me.lblescale.Text = "Elevation:"
        Me.lblescale.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frameAddOpts
        '
        Me.frameAddOpts.Controls.Add(Me.editidip)
        Me.frameAddOpts.Controls.Add(Me.editjoff)
        Me.frameAddOpts.Controls.Add(Me.edititrace)
        Me.frameAddOpts.Controls.Add(Me.lblidip)
        Me.frameAddOpts.Controls.Add(Me.lblOTAdj)
        Me.frameAddOpts.Controls.Add(Me.lblitrace)
        Me.frameAddOpts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameAddOpts.Location = New System.Drawing.Point(349, 347)
        Me.frameAddOpts.Name = "frameAddOpts"
        Me.frameAddOpts.Size = New System.Drawing.Size(231, 113)
        Me.frameAddOpts.TabIndex = 78
        Me.frameAddOpts.TabStop = False
        Me.frameAddOpts.Text = "Ray Trace Options"
        '
        'editidip
        '
        Me.editidip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editidip.Location = New System.Drawing.Point(150, 73)
        Me.editidip.Name = "editidip"
        Me.editidip.Size = New System.Drawing.Size(52, 20)
        Me.editidip.TabIndex = 21
        Me.editidip.Text = ""
        '
        'editjoff
        '
        Me.editjoff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editjoff.Location = New System.Drawing.Point(150, 47)
        Me.editjoff.Name = "editjoff"
        Me.editjoff.Size = New System.Drawing.Size(52, 20)
        Me.editjoff.TabIndex = 20
        Me.editjoff.Text = ""
        '
        'edititrace
        '
        Me.edititrace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edititrace.Location = New System.Drawing.Point(150, 21)
        Me.edititrace.Name = "edititrace"
        Me.edititrace.Size = New System.Drawing.Size(52, 20)
        Me.edititrace.TabIndex = 19
        Me.edititrace.Text = ""
        '
        'lblidip
        '
        Me.lblidip.BackColor = System.Drawing.Color.Transparent
        Me.lblidip.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblidip.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblidip.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblidip.Location = New System.Drawing.Point(11, 74)
        Me.lblidip.Name = "lblidip"
        Me.lblidip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblidip.Size = New System.Drawing.Size(138, 16)
        Me.lblidip.TabIndex = 95
        Me.lblidip.Text = "Use Aveage Ground Slope:"
        Me.lblidip.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblOTAdj
        '
        Me.lblOTAdj.BackColor = System.Drawing.Color.Transparent
        Me.lblOTAdj.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOTAdj.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOTAdj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOTAdj.Location = New System.Drawing.Point(11, 49)
        Me.lblOTAdj.Name = "lblOTAdj"
        Me.lblOTAdj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOTAdj.Size = New System.Drawing.Size(138, 13)
        Me.lblOTAdj.TabIndex = 94
        Me.lblOTAdj.Text = "Offset Time Adjustment:"
        Me.lblOTAdj.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblitrace
        '
        Me.lblitrace.BackColor = System.Drawing.Color.Transparent
        Me.lblitrace.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblitrace.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblitrace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblitrace.Location = New System.Drawing.Point(11, 23)
        Me.lblitrace.Name = "lblitrace"
        Me.lblitrace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblitrace.Size = New System.Drawing.Size(138, 13)
        Me.lblitrace.TabIndex = 93
        Me.lblitrace.Text = "Ray Trace Tables:"
        Me.lblitrace.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frameunits
        '
        Me.frameunits.Controls.Add(Me.optMet)
        Me.frameunits.Controls.Add(Me.optEng)
        Me.frameunits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameunits.Location = New System.Drawing.Point(103, 347)
        Me.frameunits.Name = "frameunits"
        Me.frameunits.Size = New System.Drawing.Size(155, 82)
        Me.frameunits.TabIndex = 77
        Me.frameunits.TabStop = False
        Me.frameunits.Text = "Measurement Units"
        '
        'optMet
        '
        Me.optMet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMet.Location = New System.Drawing.Point(21, 50)
        Me.optMet.Name = "optMet"
        Me.optMet.Size = New System.Drawing.Size(77, 18)
        Me.optMet.TabIndex = 10
        Me.optMet.Text = "Metric"
        '
        'optEng
        '
        Me.optEng.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEng.Location = New System.Drawing.Point(21, 23)
        Me.optEng.Name = "optEng"
        Me.optEng.Size = New System.Drawing.Size(102, 19)
        Me.optEng.TabIndex = 9
        Me.optEng.TabStop = True
        Me.optEng.Text = "Engineering"
        '
        'frameDatum
        '
        Me.frameDatum.Controls.Add(Me.editxdat2)
        Me.frameDatum.Controls.Add(Me.editedat2)
        Me.frameDatum.Controls.Add(Me.editxdat1)
        Me.frameDatum.Controls.Add(Me.editedat1)
        Me.frameDatum.Controls.Add(Me.lblxdat2)
        Me.frameDatum.Controls.Add(Me.lbledat2)
        Me.frameDatum.Controls.Add(Me.lblxdat1)
        Me.frameDatum.Controls.Add(Me.lbledat1)
        Me.frameDatum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameDatum.Location = New System.Drawing.Point(349, 69)
        Me.frameDatum.Name = "frameDatum"
        Me.frameDatum.Size = New System.Drawing.Size(231, 147)
        Me.frameDatum.TabIndex = 76
        Me.frameDatum.TabStop = False
        Me.frameDatum.Text = "Datum Point Coordinates"
        '
        'editxdat2
        '
        Me.editxdat2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editxdat2.Location = New System.Drawing.Point(159, 107)
        Me.editxdat2.Name = "editxdat2"
        Me.editxdat2.Size = New System.Drawing.Size(52, 20)
        Me.editxdat2.TabIndex = 14
        Me.editxdat2.Text = ""
        '
        'editedat2
        '
        Me.editedat2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editedat2.Location = New System.Drawing.Point(159, 80)
        Me.editedat2.Name = "editedat2"
        Me.editedat2.Size = New System.Drawing.Size(52, 20)
        Me.editedat2.TabIndex = 13
        Me.editedat2.Text = ""
        '
        'editxdat1
        '
        Me.editxdat1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editxdat1.Location = New System.Drawing.Point(159, 53)
        Me.editxdat1.Name = "editxdat1"
        Me.editxdat1.Size = New System.Drawing.Size(52, 20)
        Me.editxdat1.TabIndex = 12
        Me.editxdat1.Text = ""
        '
        'editedat1
        '
        Me.editedat1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editedat1.Location = New System.Drawing.Point(159, 26)
        Me.editedat1.Name = "editedat1"
        Me.editedat1.Size = New System.Drawing.Size(52, 20)
        Me.editedat1.TabIndex = 11
        Me.editedat1.Text = ""
        '
        'lblxdat2
        '
        Me.lblxdat2.BackColor = System.Drawing.Color.Transparent
        Me.lblxdat2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblxdat2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblxdat2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblxdat2.Location = New System.Drawing.Point(9, 110)
        Me.lblxdat2.Name = "lblxdat2"
        Me.lblxdat2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblxdat2.Size = New System.Drawing.Size(146, 13)
        Me.lblxdat2.TabIndex = 87
        Me.lblxdat2.Text = "Point 2--Horizontal Position:"
        Me.lblxdat2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbledat2
        '
        Me.lbledat2.BackColor = System.Drawing.Color.Transparent
        Me.lbledat2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbledat2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbledat2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbledat2.Location = New System.Drawing.Point(9, 82)
        Me.lbledat2.Name = "lbledat2"
        Me.lbledat2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbledat2.Size = New System.Drawing.Size(146, 16)
        Me.lbledat2.TabIndex = 86
        Me.lbledat2.Text = "Point 2--Elevation:"
        Me.lbledat2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblxdat1
        '
        Me.lblxdat1.BackColor = System.Drawing.Color.Transparent
        Me.lblxdat1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblxdat1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblxdat1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblxdat1.Location = New System.Drawing.Point(9, 54)
        Me.lblxdat1.Name = "lblxdat1"
        Me.lblxdat1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblxdat1.Size = New System.Drawing.Size(146, 16)
        Me.lblxdat1.TabIndex = 85
        Me.lblxdat1.Text = "Point 1--Horizontal Position:"
        Me.lblxdat1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbledat1
        '
        Me.lbledat1.BackColor = System.Drawing.Color.Transparent
        Me.lbledat1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbledat1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbledat1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbledat1.Location = New System.Drawing.Point(9, 26)
        Me.lbledat1.Name = "lbledat1"
        Me.lbledat1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbledat1.Size = New System.Drawing.Size(146, 16)
        Me.lbledat1.TabIndex = 84
        Me.lbledat1.Text = "Point 1-- Elevation:"
        Me.lbledat1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frameGen
        '
        Me.frameGen.Controls.Add(Me.editiPlot)
        Me.frameGen.Controls.Add(Me.editExit)
        Me.frameGen.Controls.Add(Me.editNV)
        Me.frameGen.Controls.Add(Me.editnLay)
        Me.frameGen.Controls.Add(Me.editMaxPhns)
        Me.frameGen.Controls.Add(Me.editMaxShts)
        Me.frameGen.Controls.Add(Me.editnSprds)
        Me.frameGen.Controls.Add(Me.lbliPlot)
        Me.frameGen.Controls.Add(Me.lblExit)
        Me.frameGen.Controls.Add(Me.lblNV)
        Me.frameGen.Controls.Add(Me.lblnLay)
        Me.frameGen.Controls.Add(Me.lblMaxPhns)
        Me.frameGen.Controls.Add(Me.lblMaxShts)
        Me.frameGen.Controls.Add(Me.lblnSprds)
        Me.frameGen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameGen.Location = New System.Drawing.Point(25, 69)
        Me.frameGen.Name = "frameGen"
        Me.frameGen.Size = New System.Drawing.Size(308, 220)
        Me.frameGen.TabIndex = 1
        Me.frameGen.TabStop = False
        Me.frameGen.Text = "General"
        '
        'editiPlot
        '
        Me.editiPlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editiPlot.Location = New System.Drawing.Point(257, 181)
        Me.editiPlot.Name = "editiPlot"
        Me.editiPlot.Size = New System.Drawing.Size(34, 20)
        Me.editiPlot.TabIndex = 7
        Me.editiPlot.Text = ""
        '
        'editExit
        '
        Me.editExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editExit.Location = New System.Drawing.Point(257, 155)
        Me.editExit.Name = "editExit"
        Me.editExit.Size = New System.Drawing.Size(34, 20)
        Me.editExit.TabIndex = 6
        Me.editExit.Text = ""
        '
        'editNV
        '
        Me.editNV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editNV.Location = New System.Drawing.Point(257, 129)
        Me.editNV.Name = "editNV"
        Me.editNV.Size = New System.Drawing.Size(34, 20)
        Me.editNV.TabIndex = 5
        Me.editNV.Text = ""
        '
        'editnLay
        '
        Me.editnLay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editnLay.Location = New System.Drawing.Point(257, 103)
        Me.editnLay.Name = "editnLay"
        Me.editnLay.Size = New System.Drawing.Size(34, 20)
        Me.editnLay.TabIndex = 4
        Me.editnLay.Text = ""
        '
        'editMaxPhns
        '
        Me.editMaxPhns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editMaxPhns.Location = New System.Drawing.Point(257, 77)
        Me.editMaxPhns.Name = "editMaxPhns"
        Me.editMaxPhns.Size = New System.Drawing.Size(34, 20)
        Me.editMaxPhns.TabIndex = 3
        Me.editMaxPhns.Text = ""
        '
        'editMaxShts
        '
        Me.editMaxShts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editMaxShts.Location = New System.Drawing.Point(257, 51)
        Me.editMaxShts.Name = "editMaxShts"
        Me.editMaxShts.Size = New System.Drawing.Size(34, 20)
        Me.editMaxShts.TabIndex = 2
        Me.editMaxShts.Text = ""
        '
        'editnSprds
        '
        Me.editnSprds.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editnSprds.Location = New System.Drawing.Point(257, 25)
        Me.editnSprds.Name = "editnSprds"
        Me.editnSprds.Size = New System.Drawing.Size(34, 20)
        Me.editnSprds.TabIndex = 1
        Me.editnSprds.Text = ""
        '
        'lbliPlot
        '
        Me.lbliPlot.BackColor = System.Drawing.Color.Transparent
        Me.lbliPlot.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbliPlot.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbliPlot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbliPlot.Location = New System.Drawing.Point(23, 183)
        Me.lbliPlot.Name = "lbliPlot"
        Me.lbliPlot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbliPlot.Size = New System.Drawing.Size(232, 16)
        Me.lbliPlot.TabIndex = 81
        Me.lbliPlot.Text = "Time-Distance Curve Plot Option:"
        Me.lbliPlot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblExit
        '
        Me.lblExit.BackColor = System.Drawing.Color.Transparent
        Me.lblExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExit.Location = New System.Drawing.Point(20, 157)
        Me.lblExit.Name = "lblExit"
        Me.lblExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExit.Size = New System.Drawing.Size(235, 16)
        Me.lblExit.TabIndex = 80
        Me.lblExit.Text = "Program Exit Point:"
        Me.lblExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNV
        '
        Me.lblNV.BackColor = System.Drawing.Color.Transparent
        Me.lblNV.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNV.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNV.Location = New System.Drawing.Point(25, 132)
        Me.lblNV.Name = "lblNV"
        Me.lblNV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNV.Size = New System.Drawing.Size(230, 16)
        Me.lblNV.TabIndex = 79
        Me.lblNV.Text = "Number of Velocity Override Records:"
        Me.lblNV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblnLay
        '
        Me.lblnLay.BackColor = System.Drawing.Color.Transparent
        Me.lblnLay.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblnLay.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnLay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnLay.Location = New System.Drawing.Point(24, 105)
        Me.lblnLay.Name = "lblnLay"
        Me.lblnLay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblnLay.Size = New System.Drawing.Size(231, 16)
        Me.lblnLay.TabIndex = 78
        Me.lblnLay.Text = "Number of Layers for All Spreads:"
        Me.lblnLay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMaxPhns
        '
        Me.lblMaxPhns.BackColor = System.Drawing.Color.Transparent
        Me.lblMaxPhns.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxPhns.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxPhns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxPhns.Location = New System.Drawing.Point(10, 79)
        Me.lblMaxPhns.Name = "lblMaxPhns"
        Me.lblMaxPhns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxPhns.Size = New System.Drawing.Size(245, 16)
        Me.lblMaxPhns.TabIndex = 77
        Me.lblMaxPhns.Text = "Maximum Number of Geophones for All Spreads:"
        Me.lblMaxPhns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMaxShts
        '
        Me.lblMaxShts.BackColor = System.Drawing.Color.Transparent
        Me.lblMaxShts.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxShts.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxShts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxShts.Location = New System.Drawing.Point(10, 53)
        Me.lblMaxShts.Name = "lblMaxShts"
        Me.lblMaxShts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxShts.Size = New System.Drawing.Size(245, 16)
        Me.lblMaxShts.TabIndex = 76
        Me.lblMaxShts.Text = "Maximum Number of Shot Points for All Spreads:"
        Me.lblMaxShts.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblnSprds
        '
        Me.lblnSprds.BackColor = System.Drawing.Color.Transparent
        Me.lblnSprds.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblnSprds.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnSprds.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnSprds.Location = New System.Drawing.Point(31, 27)
        Me.lblnSprds.Name = "lblnSprds"
        Me.lblnSprds.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblnSprds.Size = New System.Drawing.Size(224, 16)
        Me.lblnSprds.TabIndex = 75
        Me.lblnSprds.Text = "Total Number of Spreads:"
        Me.lblnSprds.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblProjTitle
        '
        Me.lblProjTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblProjTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProjTitle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProjTitle.ForeColor = System.Drawing.Color.Black
        Me.lblProjTitle.Location = New System.Drawing.Point(31, 27)
        Me.lblProjTitle.Name = "lblProjTitle"
        Me.lblProjTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProjTitle.Size = New System.Drawing.Size(88, 16)
        Me.lblProjTitle.TabIndex = 74
        Me.lblProjTitle.Text = "Project  Title:"
        Me.lblProjTitle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtProjTitle
        '
        Me.txtProjTitle.AcceptsReturn = True
        Me.txtProjTitle.AutoSize = False
        Me.txtProjTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtProjTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProjTitle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProjTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProjTitle.Location = New System.Drawing.Point(122, 26)
        Me.txtProjTitle.MaxLength = 0
        Me.txtProjTitle.Name = "txtProjTitle"
        Me.txtProjTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtProjTitle.Size = New System.Drawing.Size(692, 19)
        Me.txtProjTitle.TabIndex = 0
        Me.txtProjTitle.Text = "Untitled"
        '
        'chkXtrue
        '
        Me.chkXtrue.BackColor = System.Drawing.SystemColors.Control
        Me.chkXtrue.Checked = True
        Me.chkXtrue.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkXtrue.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkXtrue.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkXtrue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkXtrue.Location = New System.Drawing.Point(111, 308)
        Me.chkXtrue.Name = "chkXtrue"
        Me.chkXtrue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkXtrue.Size = New System.Drawing.Size(149, 17)
        Me.chkXtrue.TabIndex = 8
        Me.chkXtrue.Text = "Correct for Ground Slope"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.editXshft1)
        Me.TabPage2.Controls.Add(Me.editnPhns1)
        Me.TabPage2.Controls.Add(Me.editnShts1)
        Me.TabPage2.Controls.Add(Me.editSprdSym1)
        Me.TabPage2.Controls.Add(Me.sprdGeo1)
        Me.TabPage2.Controls.Add(Me.sprdShot1)
        Me.TabPage2.Controls.Add(Me.cmdOpenGrids1)
        Me.TabPage2.Controls.Add(Me.lblGeoRecTitle1)
        Me.TabPage2.Controls.Add(Me.lblShtRecTitle1)
        Me.TabPage2.Controls.Add(Me.lblXshft1)
        Me.TabPage2.Controls.Add(Me.lblnPhns1)
        Me.TabPage2.Controls.Add(Me.lblnShts1)
        Me.TabPage2.Controls.Add(Me.lblSprdSym1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(863, 547)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Spread #1"
        '
        'editXshft1
        '
        Me.editXshft1.Location = New System.Drawing.Point(165, 119)
        Me.editXshft1.Name = "editXshft1"
        Me.editXshft1.Size = New System.Drawing.Size(45, 20)
        Me.editXshft1.TabIndex = 28
        Me.editXshft1.Text = ""
        '
        'editnPhns1
        '
        Me.editnPhns1.Location = New System.Drawing.Point(165, 93)
        Me.editnPhns1.Name = "editnPhns1"
        Me.editnPhns1.Size = New System.Drawing.Size(45, 20)
        Me.editnPhns1.TabIndex = 27
        Me.editnPhns1.Text = ""
        '
        'editnShts1
        '
        Me.editnShts1.Location = New System.Drawing.Point(165, 67)
        Me.editnShts1.Name = "editnShts1"
        Me.editnShts1.Size = New System.Drawing.Size(45, 20)
        Me.editnShts1.TabIndex = 26
        Me.editnShts1.Text = ""
        '
        'editSprdSym1
        '
        Me.editSprdSym1.Location = New System.Drawing.Point(165, 41)
        Me.editSprdSym1.Name = "editSprdSym1"
        Me.editSprdSym1.Size = New System.Drawing.Size(45, 20)
        Me.editSprdSym1.TabIndex = 25
        Me.editSprdSym1.Text = ""
        '
        'sprdGeo1
        '
        Me.sprdGeo1.Enabled = False
        Me.sprdGeo1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.sprdGeo1.Location = New System.Drawing.Point(30, 283)
        Me.sprdGeo1.Name = "sprdGeo1"
        Me.sprdGeo1.Sheets.Add(Me.sprdGeo1_Sheet1)
        Me.sprdGeo1.Size = New System.Drawing.Size(802, 234)
        Me.sprdGeo1.TabIndex = 31
        Me.sprdGeo1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprdGeo1.TabStripRatio = 0.5R
        '
        'sprdGeo1_Sheet1
        '
        Me.sprdGeo1_Sheet1.Models = CType(resources.GetObject("sprdGeo1_Sheet1.Models"), FarPoint.Win.Spread.SheetView.DocumentModels)
        Me.sprdGeo1_Sheet1.SheetName = "Sheet1"
        '
        'sprdShot1
        '
        Me.sprdShot1.Enabled = False
        Me.sprdShot1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Always
        Me.sprdShot1.Location = New System.Drawing.Point(254, 63)
        Me.sprdShot1.Name = "sprdShot1"
        Me.sprdShot1.Sheets.Add(Me.sprdShot1_Sheet1)
        Me.sprdShot1.Size = New System.Drawing.Size(578, 133)
        Me.sprdShot1.TabIndex = 30
        Me.sprdShot1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprdShot1.TabStripRatio = 0.5R
        Me.sprdShot1.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Always
        '
        'sprdShot1_Sheet1
        '
        Me.sprdShot1_Sheet1.Models = CType(resources.GetObject("sprdShot1_Sheet1.Models"), FarPoint.Win.Spread.SheetView.DocumentModels)
        Me.sprdShot1_Sheet1.SheetName = "Sheet1"
        '
        'cmdOpenGrids1
        '
        Me.cmdOpenGrids1.Location = New System.Drawing.Point(35, 160)
        Me.cmdOpenGrids1.Name = "cmdOpenGrids1"
        Me.cmdOpenGrids1.Size = New System.Drawing.Size(190, 32)
        Me.cmdOpenGrids1.TabIndex = 29
        Me.cmdOpenGrids1.Text = "Activate &Data Entry Spreadsheets"
        '
        'lblGeoRecTitle1
        '
        Me.lblGeoRecTitle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeoRecTitle1.Location = New System.Drawing.Point(30, 245)
        Me.lblGeoRecTitle1.Name = "lblGeoRecTitle1"
        Me.lblGeoRecTitle1.Size = New System.Drawing.Size(802, 22)
        Me.lblGeoRecTitle1.TabIndex = 7
        Me.lblGeoRecTitle1.Text = "Geophone Record"
        Me.lblGeoRecTitle1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShtRecTitle1
        '
        Me.lblShtRecTitle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShtRecTitle1.Location = New System.Drawing.Point(254, 23)
        Me.lblShtRecTitle1.Name = "lblShtRecTitle1"
        Me.lblShtRecTitle1.Size = New System.Drawing.Size(578, 21)
        Me.lblShtRecTitle1.TabIndex = 6
        Me.lblShtRecTitle1.Text = "Shot Record"
        Me.lblShtRecTitle1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXshft1
        '
        Me.lblXshft1.Location = New System.Drawing.Point(38, 124)
        Me.lblXshft1.Name = "lblXshft1"
        Me.lblXshft1.Size = New System.Drawing.Size(126, 14)
        Me.lblXshft1.TabIndex = 4
        Me.lblXshft1.Text = "Inline Coordinate Shift:"
        Me.lblXshft1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblnPhns1
        '
        Me.lblnPhns1.Location = New System.Drawing.Point(38, 97)
        Me.lblnPhns1.Name = "lblnPhns1"
        Me.lblnPhns1.Size = New System.Drawing.Size(126, 14)
        Me.lblnPhns1.TabIndex = 2
        Me.lblnPhns1.Text = "Number of Geophones:"
        Me.lblnPhns1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblnShts1
        '
        Me.lblnShts1.Location = New System.Drawing.Point(38, 70)
        Me.lblnShts1.Name = "lblnShts1"
        Me.lblnShts1.Size = New System.Drawing.Size(126, 14)
        Me.lblnShts1.TabIndex = 1
        Me.lblnShts1.Text = "Number of Shot Points:"
        Me.lblnShts1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSprdSym1
        '
        Me.lblSprdSym1.Location = New System.Drawing.Point(38, 43)
        Me.lblSprdSym1.Name = "lblSprdSym1"
        Me.lblSprdSym1.Size = New System.Drawing.Size(126, 14)
        Me.lblSprdSym1.TabIndex = 0
        Me.lblSprdSym1.Text = "Spread Symbol:"
        Me.lblSprdSym1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.sprdGeo2)
        Me.TabPage3.Controls.Add(Me.sprdShot2)
        Me.TabPage3.Controls.Add(Me.lblGeoRecTitle2)
        Me.TabPage3.Controls.Add(Me.lblShtRecTitle2)
        Me.TabPage3.Controls.Add(Me.cmdOpenGrids2)
        Me.TabPage3.Controls.Add(Me.editXshft2)
        Me.TabPage3.Controls.Add(Me.editnPhns2)
        Me.TabPage3.Controls.Add(Me.editnShts2)
        Me.TabPage3.Controls.Add(Me.editSprdSym2)
        Me.TabPage3.Controls.Add(Me.lblXshft2)
        Me.TabPage3.Controls.Add(Me.lblnPhns2)
        Me.TabPage3.Controls.Add(Me.lblnShts2)
        Me.TabPage3.Controls.Add(Me.lblSprdSym2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(863, 547)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Spread #2"
        '
        'sprdGeo2
        '
        Me.sprdGeo2.Enabled = False
        Me.sprdGeo2.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.sprdGeo2.Location = New System.Drawing.Point(30, 283)
        Me.sprdGeo2.Name = "sprdGeo2"
        Me.sprdGeo2.Sheets.Add(Me.sprdGeo2_Sheet1)
        Me.sprdGeo2.Size = New System.Drawing.Size(802, 234)
        Me.sprdGeo2.TabIndex = 38
        Me.sprdGeo2.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprdGeo2.TabStripRatio = 0.5R
        Me.sprdGeo2.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.sprdGeo2.Visible = False
        '
        'sprdGeo2_Sheet1
        '
        Me.sprdGeo2_Sheet1.Models = CType(resources.GetObject("sprdGeo2_Sheet1.Models"), FarPoint.Win.Spread.SheetView.DocumentModels)
        Me.sprdGeo2_Sheet1.SheetName = "Sheet1"
        '
        'sprdShot2
        '
        Me.sprdShot2.Enabled = False
        Me.sprdShot2.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Always
        Me.sprdShot2.Location = New System.Drawing.Point(254, 63)
        Me.sprdShot2.Name = "sprdShot2"
        Me.sprdShot2.Sheets.Add(Me.sprdShot2_Sheet1)
        Me.sprdShot2.Size = New System.Drawing.Size(578, 133)
        Me.sprdShot2.TabIndex = 37
        Me.sprdShot2.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprdShot2.TabStripRatio = 0.5R
        Me.sprdShot2.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Always
        Me.sprdShot2.Visible = False
        '
        'sprdShot2_Sheet1
        '
        Me.sprdShot2_Sheet1.Models = CType(resources.GetObject("sprdShot2_Sheet1.Models"), FarPoint.Win.Spread.SheetView.DocumentModels)
        Me.sprdShot2_Sheet1.SheetName = "Sheet1"
        '
        'lblGeoRecTitle2
        '
        Me.lblGeoRecTitle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeoRecTitle2.Location = New System.Drawing.Point(30, 245)
        Me.lblGeoRecTitle2.Name = "lblGeoRecTitle2"
        Me.lblGeoRecTitle2.Size = New System.Drawing.Size(802, 22)
        Me.lblGeoRecTitle2.TabIndex = 10
        Me.lblGeoRecTitle2.Text = "Geophone Record"
        Me.lblGeoRecTitle2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblGeoRecTitle2.Visible = False
        '
        'lblShtRecTitle2
        '
        Me.lblShtRecTitle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShtRecTitle2.Location = New System.Drawing.Point(254, 23)
        Me.lblShtRecTitle2.Name = "lblShtRecTitle2"
        Me.lblShtRecTitle2.Size = New System.Drawing.Size(578, 21)
        Me.lblShtRecTitle2.TabIndex = 9
        Me.lblShtRecTitle2.Text = "Shot Record"
        Me.lblShtRecTitle2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblShtRecTitle2.Visible = False
        '
        'cmdOpenGrids2
        '
        Me.cmdOpenGrids2.Location = New System.Drawing.Point(35, 160)
        Me.cmdOpenGrids2.Name = "cmdOpenGrids2"
        Me.cmdOpenGrids2.Size = New System.Drawing.Size(190, 32)
        Me.cmdOpenGrids2.TabIndex = 36
        Me.cmdOpenGrids2.Text = "Activate &Data Entry Spreadsheets"
        Me.cmdOpenGrids2.Visible = False
        '
        'editXshft2
        '
        Me.editXshft2.Location = New System.Drawing.Point(165, 119)
        Me.editXshft2.Name = "editXshft2"
        Me.editXshft2.Size = New System.Drawing.Size(45, 20)
        Me.editXshft2.TabIndex = 35
        Me.editXshft2.Text = ""
        Me.editXshft2.Visible = False
        '
        'editnPhns2
        '
        Me.editnPhns2.Location = New System.Drawing.Point(165, 93)
        Me.editnPhns2.Name = "editnPhns2"
        Me.editnPhns2.Size = New System.Drawing.Size(45, 20)
        Me.editnPhns2.TabIndex = 34
        Me.editnPhns2.Text = ""
        Me.editnPhns2.Visible = False
        '
        'editnShts2
        '
        Me.editnShts2.Location = New System.Drawing.Point(165, 67)
        Me.editnShts2.Name = "editnShts2"
        Me.editnShts2.Size = New System.Drawing.Size(45, 20)
        Me.editnShts2.TabIndex = 33
        Me.editnShts2.Text = ""
        Me.editnShts2.Visible = False
        '
        'editSprdSym2
        '
        Me.editSprdSym2.Location = New System.Drawing.Point(165, 41)
        Me.editSprdSym2.Name = "editSprdSym2"
        Me.editSprdSym2.Size = New System.Drawing.Size(45, 20)
        Me.editSprdSym2.TabIndex = 32
        Me.editSprdSym2.Text = ""
        Me.editSprdSym2.Visible = False
        '
        'lblXshft2
        '
        Me.lblXshft2.Location = New System.Drawing.Point(38, 124)
        Me.lblXshft2.Name = "lblXshft2"
        Me.lblXshft2.Size = New System.Drawing.Size(126, 14)
        Me.lblXshft2.TabIndex = 3
        Me.lblXshft2.Text = "Inline Coordinate Shift:"
        Me.lblXshft2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblXshft2.Visible = False
        '
        'lblnPhns2
        '
        Me.lblnPhns2.Location = New System.Drawing.Point(38, 97)
        Me.lblnPhns2.Name = "lblnPhns2"
        Me.lblnPhns2.Size = New System.Drawing.Size(126, 14)
        Me.lblnPhns2.TabIndex = 2
        Me.lblnPhns2.Text = "Number of Geophones:"
        Me.lblnPhns2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblnPhns2.Visible = False
        '
        'lblnShts2
        '
        Me.lblnShts2.Location = New System.Drawing.Point(38, 70)
        Me.lblnShts2.Name = "lblnShts2"
        Me.lblnShts2.Size = New System.Drawing.Size(126, 14)
        Me.lblnShts2.TabIndex = 1
        Me.lblnShts2.Text = "Number of Shot Points:"
        Me.lblnShts2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblnShts2.Visible = False
        '
        'lblSprdSym2
        '
        Me.lblSprdSym2.Location = New System.Drawing.Point(38, 43)
        Me.lblSprdSym2.Name = "lblSprdSym2"
        Me.lblSprdSym2.Size = New System.Drawing.Size(126, 14)
        Me.lblSprdSym2.TabIndex = 0
        Me.lblSprdSym2.Text = "Spread Symbol:"
        Me.lblSprdSym2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSprdSym2.Visible = False
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.sprdGeo3)
        Me.TabPage4.Controls.Add(Me.sprdShot3)
        Me.TabPage4.Controls.Add(Me.lblGeoRecTitle3)
        Me.TabPage4.Controls.Add(Me.lblShtRecTitle3)
        Me.TabPage4.Controls.Add(Me.editXshft3)
        Me.TabPage4.Controls.Add(Me.editnPhns3)
        Me.TabPage4.Controls.Add(Me.editnShts3)
        Me.TabPage4.Controls.Add(Me.editSprdSym3)
        Me.TabPage4.Controls.Add(Me.cmdOpenGrids3)
        Me.TabPage4.Controls.Add(Me.lblXshft3)
        Me.TabPage4.Controls.Add(Me.lblnPhns3)
        Me.TabPage4.Controls.Add(Me.lblnShts3)
        Me.TabPage4.Controls.Add(Me.lblSprdSym3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(863, 547)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Spread #3"
        '
        'sprdGeo3
        '
        Me.sprdGeo3.Enabled = False
        Me.sprdGeo3.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.sprdGeo3.Location = New System.Drawing.Point(30, 283)
        Me.sprdGeo3.Name = "sprdGeo3"
        Me.sprdGeo3.Sheets.Add(Me.sprdGeo3_Sheet1)
        Me.sprdGeo3.Size = New System.Drawing.Size(802, 234)
        Me.sprdGeo3.TabIndex = 45
        Me.sprdGeo3.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprdGeo3.TabStripRatio = 0.5R
        Me.sprdGeo3.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.sprdGeo3.Visible = False
        '
        'sprdGeo3_Sheet1
        '
        Me.sprdGeo3_Sheet1.Models = CType(resources.GetObject("sprdGeo3_Sheet1.Models"), FarPoint.Win.Spread.SheetView.DocumentModels)
        Me.sprdGeo3_Sheet1.SheetName = "Sheet1"
        '
        'sprdShot3
        '
        Me.sprdShot3.Enabled = False
        Me.sprdShot3.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Always
        Me.sprdShot3.Location = New System.Drawing.Point(254, 63)
        Me.sprdShot3.Name = "sprdShot3"
        Me.sprdShot3.Sheets.Add(Me.sprdShot3_Sheet1)
        Me.sprdShot3.Size = New System.Drawing.Size(578, 133)
        Me.sprdShot3.TabIndex = 44
        Me.sprdShot3.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprdShot3.TabStripRatio = 0.5R
        Me.sprdShot3.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Always
        Me.sprdShot3.Visible = False
        '
        'sprdShot3_Sheet1
        '
        Me.sprdShot3_Sheet1.Models = CType(resources.GetObject("sprdShot3_Sheet1.Models"), FarPoint.Win.Spread.SheetView.DocumentModels)
        Me.sprdShot3_Sheet1.SheetName = "Sheet1"
        '
        'lblGeoRecTitle3
        '
        Me.lblGeoRecTitle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeoRecTitle3.Location = New System.Drawing.Point(30, 245)
        Me.lblGeoRecTitle3.Name = "lblGeoRecTitle3"
        Me.lblGeoRecTitle3.Size = New System.Drawing.Size(802, 22)
        Me.lblGeoRecTitle3.TabIndex = 10
        Me.lblGeoRecTitle3.Text = "Geophone Record"
        Me.lblGeoRecTitle3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblGeoRecTitle3.Visible = False
        '
        'lblShtRecTitle3
        '
        Me.lblShtRecTitle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShtRecTitle3.Location = New System.Drawing.Point(254, 23)
        Me.lblShtRecTitle3.Name = "lblShtRecTitle3"
        Me.lblShtRecTitle3.Size = New System.Drawing.Size(578, 21)
        Me.lblShtRecTitle3.TabIndex = 9
        Me.lblShtRecTitle3.Text = "Shot Record"
        Me.lblShtRecTitle3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblShtRecTitle3.Visible = False
        '
        'editXshft3
        '
        Me.editXshft3.Location = New System.Drawing.Point(165, 119)
        Me.editXshft3.Name = "editXshft3"
        Me.editXshft3.Size = New System.Drawing.Size(45, 20)
        Me.editXshft3.TabIndex = 42
        Me.editXshft3.Text = ""
        Me.editXshft3.Visible = False
        '
        'editnPhns3
        '
        Me.editnPhns3.Location = New System.Drawing.Point(165, 93)
        Me.editnPhns3.Name = "editnPhns3"
        Me.editnPhns3.Size = New System.Drawing.Size(45, 20)
        Me.editnPhns3.TabIndex = 41
        Me.editnPhns3.Text = ""
        Me.editnPhns3.Visible = False
        '
        'editnShts3
        '
        Me.editnShts3.Location = New System.Drawing.Point(165, 67)
        Me.editnShts3.Name = "editnShts3"
        Me.editnShts3.Size = New System.Drawing.Size(45, 20)
        Me.editnShts3.TabIndex = 40
        Me.editnShts3.Text = ""
        Me.editnShts3.Visible = False
        '
        'editSprdSym3
        '
        Me.editSprdSym3.Location = New System.Drawing.Point(165, 41)
        Me.editSprdSym3.Name = "editSprdSym3"
        Me.editSprdSym3.Size = New System.Drawing.Size(45, 20)
        Me.editSprdSym3.TabIndex = 39
        Me.editSprdSym3.Text = ""
        Me.editSprdSym3.Visible = False
        '
        'cmdOpenGrids3
        '
        Me.cmdOpenGrids3.Location = New System.Drawing.Point(35, 160)
        Me.cmdOpenGrids3.Name = "cmdOpenGrids3"
        Me.cmdOpenGrids3.Size = New System.Drawing.Size(190, 32)
        Me.cmdOpenGrids3.TabIndex = 43
        Me.cmdOpenGrids3.Text = "Activate &Data Entry Spreadsheets"
        Me.cmdOpenGrids3.Visible = False
        '
        'lblXshft3
        '
        Me.lblXshft3.Location = New System.Drawing.Point(38, 124)
        Me.lblXshft3.Name = "lblXshft3"
        Me.lblXshft3.Size = New System.Drawing.Size(126, 14)
        Me.lblXshft3.TabIndex = 3
        Me.lblXshft3.Text = "Inline Coordinate Shift:"
        Me.lblXshft3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblXshft3.Visible = False
        '
        'lblnPhns3
        '
        Me.lblnPhns3.Location = New System.Drawing.Point(38, 97)
        Me.lblnPhns3.Name = "lblnPhns3"
        Me.lblnPhns3.Size = New System.Drawing.Size(126, 14)
        Me.lblnPhns3.TabIndex = 2
        Me.lblnPhns3.Text = "Number of Geophones:"
        Me.lblnPhns3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblnPhns3.Visible = False
        '
        'lblnShts3
        '
        Me.lblnShts3.Location = New System.Drawing.Point(38, 70)
        Me.lblnShts3.Name = "lblnShts3"
        Me.lblnShts3.Size = New System.Drawing.Size(126, 14)
        Me.lblnShts3.TabIndex = 1
        Me.lblnShts3.Text = "Number of Shot Points:"
        Me.lblnShts3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblnShts3.Visible = False
        '
        'lblSprdSym3
        '
        Me.lblSprdSym3.Location = New System.Drawing.Point(38, 43)
        Me.lblSprdSym3.Name = "lblSprdSym3"
        Me.lblSprdSym3.Size = New System.Drawing.Size(126, 14)
        Me.lblSprdSym3.TabIndex = 0
        Me.lblSprdSym3.Text = "Spread Symbol:"
        Me.lblSprdSym3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSprdSym3.Visible = False
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.sprdGeo4)
        Me.TabPage5.Controls.Add(Me.sprdShot4)
        Me.TabPage5.Controls.Add(Me.lblGeoRecTitle4)
        Me.TabPage5.Controls.Add(Me.lblShtRecTitle4)
        Me.TabPage5.Controls.Add(Me.cmdOpenGrids4)
        Me.TabPage5.Controls.Add(Me.editXshft4)
        Me.TabPage5.Controls.Add(Me.editnPhns4)
        Me.TabPage5.Controls.Add(Me.editnShts4)
        Me.TabPage5.Controls.Add(Me.editSprdSym4)
        Me.TabPage5.Controls.Add(Me.lblXshft4)
        Me.TabPage5.Controls.Add(Me.lblnPhns4)
        Me.TabPage5.Controls.Add(Me.lblnShts4)
        Me.TabPage5.Controls.Add(Me.lblSprdSym4)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(863, 547)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Spread #4"
        '
        'sprdGeo4
        '
        Me.sprdGeo4.Enabled = False
        Me.sprdGeo4.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.sprdGeo4.Location = New System.Drawing.Point(30, 283)
        Me.sprdGeo4.Name = "sprdGeo4"
        Me.sprdGeo4.Sheets.Add(Me.sprdGeo4_Sheet1)
        Me.sprdGeo4.Size = New System.Drawing.Size(802, 234)
        Me.sprdGeo4.TabIndex = 52
        Me.sprdGeo4.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprdGeo4.TabStripRatio = 0.5R
        Me.sprdGeo4.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.sprdGeo4.Visible = False
        '
        'sprdGeo4_Sheet1
        '
        Me.sprdGeo4_Sheet1.Models = CType(resources.GetObject("sprdGeo4_Sheet1.Models"), FarPoint.Win.Spread.SheetView.DocumentModels)
        Me.sprdGeo4_Sheet1.SheetName = "Sheet1"
        '
        'sprdShot4
        '
        Me.sprdShot4.Enabled = False
        Me.sprdShot4.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Always
        Me.sprdShot4.Location = New System.Drawing.Point(254, 63)
        Me.sprdShot4.Name = "sprdShot4"
        Me.sprdShot4.Sheets.Add(Me.sprdShot4_Sheet1)
        Me.sprdShot4.Size = New System.Drawing.Size(578, 133)
        Me.sprdShot4.TabIndex = 51
        Me.sprdShot4.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprdShot4.TabStripRatio = 0.5R
        Me.sprdShot4.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Always
        Me.sprdShot4.Visible = False
        '
        'sprdShot4_Sheet1
        '
        Me.sprdShot4_Sheet1.Models = CType(resources.GetObject("sprdShot4_Sheet1.Models"), FarPoint.Win.Spread.SheetView.DocumentModels)
        Me.sprdShot4_Sheet1.SheetName = "Sheet1"
        '
        'lblGeoRecTitle4
        '
        Me.lblGeoRecTitle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeoRecTitle4.Location = New System.Drawing.Point(30, 245)
        Me.lblGeoRecTitle4.Name = "lblGeoRecTitle4"
        Me.lblGeoRecTitle4.Size = New System.Drawing.Size(802, 22)
        Me.lblGeoRecTitle4.TabIndex = 10
        Me.lblGeoRecTitle4.Text = "Geophone Record"
        Me.lblGeoRecTitle4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblGeoRecTitle4.Visible = False
        '
        'lblShtRecTitle4
        '
        Me.lblShtRecTitle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShtRecTitle4.Location = New System.Drawing.Point(254, 23)
        Me.lblShtRecTitle4.Name = "lblShtRecTitle4"
        Me.lblShtRecTitle4.Size = New System.Drawing.Size(578, 21)
        Me.lblShtRecTitle4.TabIndex = 9
        Me.lblShtRecTitle4.Text = "Shot Record"
        Me.lblShtRecTitle4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblShtRecTitle4.Visible = False
        '
        'cmdOpenGrids4
        '
        Me.cmdOpenGrids4.Location = New System.Drawing.Point(35, 160)
        Me.cmdOpenGrids4.Name = "cmdOpenGrids4"
        Me.cmdOpenGrids4.Size = New System.Drawing.Size(190, 32)
        Me.cmdOpenGrids4.TabIndex = 50
        Me.cmdOpenGrids4.Text = "Activate &Data Entry Spreadsheets"
        Me.cmdOpenGrids4.Visible = False
        '
        'editXshft4
        '
        Me.editXshft4.Location = New System.Drawing.Point(165, 119)
        Me.editXshft4.Name = "editXshft4"
        Me.editXshft4.Size = New System.Drawing.Size(45, 20)
        Me.editXshft4.TabIndex = 49
        Me.editXshft4.Text = ""
        Me.editXshft4.Visible = False
        '
        'editnPhns4
        '
        Me.editnPhns4.Location = New System.Drawing.Point(165, 93)
        Me.editnPhns4.Name = "editnPhns4"
        Me.editnPhns4.Size = New System.Drawing.Size(45, 20)
        Me.editnPhns4.TabIndex = 48
        Me.editnPhns4.Text = ""
        Me.editnPhns4.Visible = False
        '
        'editnShts4
        '
        Me.editnShts4.Location = New System.Drawing.Point(165, 67)
        Me.editnShts4.Name = "editnShts4"
        Me.editnShts4.Size = New System.Drawing.Size(45, 20)
        Me.editnShts4.TabIndex = 47
        Me.editnShts4.Text = ""
        Me.editnShts4.Visible = False
        '
        'editSprdSym4
        '
        Me.editSprdSym4.Location = New System.Drawing.Point(165, 41)
        Me.editSprdSym4.Name = "editSprdSym4"
        Me.editSprdSym4.Size = New System.Drawing.Size(45, 20)
        Me.editSprdSym4.TabIndex = 46
        Me.editSprdSym4.Text = ""
        Me.editSprdSym4.Visible = False
        '
        'lblXshft4
        '
        Me.lblXshft4.Location = New System.Drawing.Point(38, 124)
        Me.lblXshft4.Name = "lblXshft4"
        Me.lblXshft4.Size = New System.Drawing.Size(126, 14)
        Me.lblXshft4.TabIndex = 3
        Me.lblXshft4.Text = "Inline Coordinate Shift:"
        Me.lblXshft4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblXshft4.Visible = False
        '
        'lblnPhns4
        '
        Me.lblnPhns4.Location = New System.Drawing.Point(38, 97)
        Me.lblnPhns4.Name = "lblnPhns4"
        Me.lblnPhns4.Size = New System.Drawing.Size(126, 14)
        Me.lblnPhns4.TabIndex = 2
        Me.lblnPhns4.Text = "Number of Geophones:"
        Me.lblnPhns4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblnPhns4.Visible = False
        '
        'lblnShts4
        '
        Me.lblnShts4.Location = New System.Drawing.Point(38, 70)
        Me.lblnShts4.Name = "lblnShts4"
        Me.lblnShts4.Size = New System.Drawing.Size(126, 14)
        Me.lblnShts4.TabIndex = 1
        Me.lblnShts4.Text = "Number of Shot Points:"
        Me.lblnShts4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblnShts4.Visible = False
        '
        'lblSprdSym4
        '
        Me.lblSprdSym4.Location = New System.Drawing.Point(38, 43)
        Me.lblSprdSym4.Name = "lblSprdSym4"
        Me.lblSprdSym4.Size = New System.Drawing.Size(126, 14)
        Me.lblSprdSym4.TabIndex = 0
        Me.lblSprdSym4.Text = "Spread Symbol:"
        Me.lblSprdSym4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSprdSym4.Visible = False
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.sprdGeo5)
        Me.TabPage6.Controls.Add(Me.sprdShot5)
        Me.TabPage6.Controls.Add(Me.lblGeoRecTitle5)
        Me.TabPage6.Controls.Add(Me.lblShtRecTitle5)
        Me.TabPage6.Controls.Add(Me.cmdOpenGrids5)
        Me.TabPage6.Controls.Add(Me.editXshft5)
        Me.TabPage6.Controls.Add(Me.editnPhns5)
        Me.TabPage6.Controls.Add(Me.editnShts5)
        Me.TabPage6.Controls.Add(Me.editSprdSym5)
        Me.TabPage6.Controls.Add(Me.lblXshft5)
        Me.TabPage6.Controls.Add(Me.lblnPhns5)
        Me.TabPage6.Controls.Add(Me.lblnShts5)
        Me.TabPage6.Controls.Add(Me.lblSprdSym5)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(863, 547)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Spread #5"
        '
        'sprdGeo5
        '
        Me.sprdGeo5.Enabled = False
        Me.sprdGeo5.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.sprdGeo5.Location = New System.Drawing.Point(30, 283)
        Me.sprdGeo5.Name = "sprdGeo5"
        Me.sprdGeo5.Sheets.Add(Me.sprdGeo5_Sheet1)
        Me.sprdGeo5.Size = New System.Drawing.Size(802, 234)
        Me.sprdGeo5.TabIndex = 59
        Me.sprdGeo5.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprdGeo5.TabStripRatio = 0.5R
        Me.sprdGeo5.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.sprdGeo5.Visible = False
        '
        'sprdGeo5_Sheet1
        '
        Me.sprdGeo5_Sheet1.Models = CType(resources.GetObject("sprdGeo5_Sheet1.Models"), FarPoint.Win.Spread.SheetView.DocumentModels)
        Me.sprdGeo5_Sheet1.SheetName = "Sheet1"
        '
        'sprdShot5
        '
        Me.sprdShot5.Enabled = False
        Me.sprdShot5.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Always
        Me.sprdShot5.Location = New System.Drawing.Point(254, 63)
        Me.sprdShot5.Name = "sprdShot5"
        Me.sprdShot5.Sheets.Add(Me.sprdShot5_Sheet1)
        Me.sprdShot5.Size = New System.Drawing.Size(578, 133)
        Me.sprdShot5.TabIndex = 58
        Me.sprdShot5.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprdShot5.TabStripRatio = 0.5R
        Me.sprdShot5.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Always
        Me.sprdShot5.Visible = False
        '
        'sprdShot5_Sheet1
        '
        Me.sprdShot5_Sheet1.Models = CType(resources.GetObject("sprdShot5_Sheet1.Models"), FarPoint.Win.Spread.SheetView.DocumentModels)
        Me.sprdShot5_Sheet1.SheetName = "Sheet1"
        '
        'lblGeoRecTitle5
        '
        Me.lblGeoRecTitle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeoRecTitle5.Location = New System.Drawing.Point(30, 245)
        Me.lblGeoRecTitle5.Name = "lblGeoRecTitle5"
        Me.lblGeoRecTitle5.Size = New System.Drawing.Size(802, 22)
        Me.lblGeoRecTitle5.TabIndex = 10
        Me.lblGeoRecTitle5.Text = "Geophone Record"
        Me.lblGeoRecTitle5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblGeoRecTitle5.Visible = False
        '
        'lblShtRecTitle5
        '
        Me.lblShtRecTitle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShtRecTitle5.Location = New System.Drawing.Point(254, 23)
        Me.lblShtRecTitle5.Name = "lblShtRecTitle5"
        Me.lblShtRecTitle5.Size = New System.Drawing.Size(578, 21)
        Me.lblShtRecTitle5.TabIndex = 9
        Me.lblShtRecTitle5.Text = "Shot Record"
        Me.lblShtRecTitle5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblShtRecTitle5.Visible = False
        '
        'cmdOpenGrids5
        '
        Me.cmdOpenGrids5.Location = New System.Drawing.Point(35, 160)
        Me.cmdOpenGrids5.Name = "cmdOpenGrids5"
        Me.cmdOpenGrids5.Size = New System.Drawing.Size(190, 32)
        Me.cmdOpenGrids5.TabIndex = 57
        Me.cmdOpenGrids5.Text = "Activate &Data Entry Spreadsheets"
        Me.cmdOpenGrids5.Visible = False
        '
        'editXshft5
        '
        Me.editXshft5.Location = New System.Drawing.Point(165, 119)
        Me.editXshft5.Name = "editXshft5"
        Me.editXshft5.Size = New System.Drawing.Size(45, 20)
        Me.editXshft5.TabIndex = 56
        Me.editXshft5.Text = ""
        Me.editXshft5.Visible = False
        '
        'editnPhns5
        '
        Me.editnPhns5.Location = New System.Drawing.Point(165, 93)
        Me.editnPhns5.Name = "editnPhns5"
        Me.editnPhns5.Size = New System.Drawing.Size(45, 20)
        Me.editnPhns5.TabIndex = 55
        Me.editnPhns5.Text = ""
        Me.editnPhns5.Visible = False
        '
        'editnShts5
        '
        Me.editnShts5.Location = New System.Drawing.Point(165, 67)
        Me.editnShts5.Name = "editnShts5"
        Me.editnShts5.Size = New System.Drawing.Size(45, 20)
        Me.editnShts5.TabIndex = 54
        Me.editnShts5.Text = ""
        Me.editnShts5.Visible = False
        '
        'editSprdSym5
        '
        Me.editSprdSym5.Location = New System.Drawing.Point(165, 41)
        Me.editSprdSym5.Name = "editSprdSym5"
        Me.editSprdSym5.Size = New System.Drawing.Size(45, 20)
        Me.editSprdSym5.TabIndex = 53
        Me.editSprdSym5.Text = ""
        Me.editSprdSym5.Visible = False
        '
        'lblXshft5
        '
        Me.lblXshft5.Location = New System.Drawing.Point(38, 124)
        Me.lblXshft5.Name = "lblXshft5"
        Me.lblXshft5.Size = New System.Drawing.Size(126, 14)
        Me.lblXshft5.TabIndex = 3
        Me.lblXshft5.Text = "Inline Coordinate Shift:"
        Me.lblXshft5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblXshft5.Visible = False
        '
        'lblnPhns5
        '
        Me.lblnPhns5.Location = New System.Drawing.Point(38, 97)
        Me.lblnPhns5.Name = "lblnPhns5"
        Me.lblnPhns5.Size = New System.Drawing.Size(126, 14)
        Me.lblnPhns5.TabIndex = 2
        Me.lblnPhns5.Text = "Number of Geophones:"
        Me.lblnPhns5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblnPhns5.Visible = False
        '
        'lblnShts5
        '
        Me.lblnShts5.Location = New System.Drawing.Point(38, 70)
        Me.lblnShts5.Name = "lblnShts5"
        Me.lblnShts5.Size = New System.Drawing.Size(126, 14)
        Me.lblnShts5.TabIndex = 1
        Me.lblnShts5.Text = "Number of Shot Points:"
        Me.lblnShts5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblnShts5.Visible = False
        '
        'lblSprdSym5
        '
        Me.lblSprdSym5.Location = New System.Drawing.Point(38, 43)
        Me.lblSprdSym5.Name = "lblSprdSym5"
        Me.lblSprdSym5.Size = New System.Drawing.Size(126, 14)
        Me.lblSprdSym5.TabIndex = 0
        Me.lblSprdSym5.Text = "Spread Symbol:"
        Me.lblSprdSym5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSprdSym5.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(470, 632)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(53, 24)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdAccept
        '
        Me.cmdAccept.Location = New System.Drawing.Point(392, 632)
        Me.cmdAccept.Name = "cmdAccept"
        Me.cmdAccept.Size = New System.Drawing.Size(53, 24)
        Me.cmdAccept.TabIndex = 9
        Me.cmdAccept.Text = "&Accept"
        '
        'frmInput
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(915, 686)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdAccept)
        Me.Controls.Add(Me.tabInput)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInput"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Data Entry"
        Me.tabInput.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.frameEquConst.ResumeLayout(False)
        Me.frameScales.ResumeLayout(False)
        Me.frameAddOpts.ResumeLayout(False)
        Me.frameunits.ResumeLayout(False)
        Me.frameDatum.ResumeLayout(False)
        Me.frameGen.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.sprdGeo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprdGeo1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprdShot1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprdShot1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.sprdGeo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprdGeo2_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprdShot2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprdShot2_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.sprdGeo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprdGeo3_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprdShot3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprdShot3_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        CType(Me.sprdGeo4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprdGeo4_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprdShot4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprdShot4_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        CType(Me.sprdGeo5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprdGeo5_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprdShot5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprdShot5_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
