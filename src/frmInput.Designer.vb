Partial Public Class frmInput
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code"

	Friend WithEvents editescale As System.Windows.Forms.TextBox
	Public WithEvents lbltscale As System.Windows.Forms.Label
	Public WithEvents lblxscale As System.Windows.Forms.Label
	Public WithEvents lblescale As System.Windows.Forms.Label
	Friend WithEvents frameAddOpts As System.Windows.Forms.GroupBox
	Friend WithEvents editidip As System.Windows.Forms.TextBox
	Friend WithEvents editjoff As System.Windows.Forms.TextBox
	Friend WithEvents edititrace As System.Windows.Forms.TextBox
	Public WithEvents lblidip As System.Windows.Forms.Label
	Public WithEvents lblOTAdj As System.Windows.Forms.Label
	Public WithEvents lblitrace As System.Windows.Forms.Label
	Friend WithEvents frameunits As System.Windows.Forms.GroupBox
	Friend WithEvents optMet As System.Windows.Forms.RadioButton
	Friend WithEvents optEng As System.Windows.Forms.RadioButton
	Friend WithEvents frameDatum As System.Windows.Forms.GroupBox
	Friend WithEvents editxdat2 As System.Windows.Forms.TextBox
	Friend WithEvents editedat2 As System.Windows.Forms.TextBox
	Friend WithEvents editxdat1 As System.Windows.Forms.TextBox
	Friend WithEvents editedat1 As System.Windows.Forms.TextBox
	Public WithEvents lblxdat2 As System.Windows.Forms.Label
	Public WithEvents lbledat2 As System.Windows.Forms.Label
	Public WithEvents lblxdat1 As System.Windows.Forms.Label
	Public WithEvents lbledat1 As System.Windows.Forms.Label
	Friend WithEvents frameGen As System.Windows.Forms.GroupBox
	Friend WithEvents editiPlot As System.Windows.Forms.TextBox
	Friend WithEvents editExit As System.Windows.Forms.TextBox
	Friend WithEvents editNV As System.Windows.Forms.TextBox
	Friend WithEvents editnLay As System.Windows.Forms.TextBox
	Friend WithEvents editMaxPhns As System.Windows.Forms.TextBox
	Friend WithEvents editMaxShts As System.Windows.Forms.TextBox
	Friend WithEvents editnSprds As System.Windows.Forms.TextBox
	Public WithEvents lbliPlot As System.Windows.Forms.Label
	Public WithEvents lblExit As System.Windows.Forms.Label
	Public WithEvents lblNV As System.Windows.Forms.Label
	Public WithEvents lblnLay As System.Windows.Forms.Label
	Public WithEvents lblMaxPhns As System.Windows.Forms.Label
	Public WithEvents lblMaxShts As System.Windows.Forms.Label
	Public WithEvents lblnSprds As System.Windows.Forms.Label
	Public WithEvents lblProjTitle As System.Windows.Forms.Label
	Public WithEvents txtProjTitle As System.Windows.Forms.TextBox
	Public WithEvents chkXtrue As System.Windows.Forms.CheckBox
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Friend WithEvents cmdAccept As System.Windows.Forms.Button
	Friend WithEvents lblSprdSym1 As System.Windows.Forms.Label
	Friend WithEvents lblnShts1 As System.Windows.Forms.Label
	Friend WithEvents lblnPhns1 As System.Windows.Forms.Label
	Friend WithEvents lblXshft1 As System.Windows.Forms.Label
	Friend WithEvents cmdOpenGrids1 As System.Windows.Forms.Button
	Friend WithEvents lblGeoRecTitle1 As System.Windows.Forms.Label
	Friend WithEvents lblShtRecTitle1 As System.Windows.Forms.Label
	Friend WithEvents sprdGeo1 As FarPoint.Win.Spread.FpSpread
	Friend WithEvents sprdGeo1_Sheet1 As FarPoint.Win.Spread.SheetView
	Friend WithEvents sprdShot1 As FarPoint.Win.Spread.FpSpread
	Friend WithEvents sprdShot1_Sheet1 As FarPoint.Win.Spread.SheetView
	Friend WithEvents tabInput As System.Windows.Forms.TabControl
	Friend WithEvents editSprdSym1 As System.Windows.Forms.TextBox
	Friend WithEvents editnPhns1 As System.Windows.Forms.TextBox
	Friend WithEvents editnShts1 As System.Windows.Forms.TextBox
	Friend WithEvents editXshft1 As System.Windows.Forms.TextBox
	Friend WithEvents editSprdSym2 As System.Windows.Forms.TextBox

#End Region

End Class
