Option Strict Off
Option Explicit On
Partial Public Class frmDataInput
	Inherits System.Windows.Forms.Form
	Public WithEvents lblnShts2 As System.Windows.Forms.Label
	Public WithEvents lblSprdSym2 As System.Windows.Forms.Label
	Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
	Friend WithEvents lblGeoRecTitle3 As System.Windows.Forms.Label
	Friend WithEvents lblShtRecTitle3 As System.Windows.Forms.Label
	Friend WithEvents editXshft3 As System.Windows.Forms.TextBox
	Friend WithEvents editnPhns3 As System.Windows.Forms.TextBox
	Friend WithEvents editnShts3 As System.Windows.Forms.TextBox
	Friend WithEvents editSprdSym3 As System.Windows.Forms.TextBox
	Friend WithEvents cmdOpenGrids3 As System.Windows.Forms.Button
	Public WithEvents lblXshft3 As System.Windows.Forms.Label
	Public WithEvents lblnPhns3 As System.Windows.Forms.Label
	Public WithEvents lblnShts3 As System.Windows.Forms.Label
	Public WithEvents lblSprdSym3 As System.Windows.Forms.Label
	Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
	Friend WithEvents lblGeoRecTitle4 As System.Windows.Forms.Label
	Friend WithEvents lblShtRecTitle4 As System.Windows.Forms.Label
	Friend WithEvents editXshft4 As System.Windows.Forms.TextBox
	Friend WithEvents editnPhns4 As System.Windows.Forms.TextBox
	Friend WithEvents editnShts4 As System.Windows.Forms.TextBox
	Friend WithEvents editSprdSym4 As System.Windows.Forms.TextBox
	Friend WithEvents cmdOpenGrids4 As System.Windows.Forms.Button
	Public WithEvents lblXshft4 As System.Windows.Forms.Label
	Public WithEvents lblnPhns4 As System.Windows.Forms.Label
	Public WithEvents lblnShts4 As System.Windows.Forms.Label
	Public WithEvents lblSprdSym4 As System.Windows.Forms.Label
	Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
	Friend WithEvents lblGeoRecTitle5 As System.Windows.Forms.Label
	Friend WithEvents lblShtRecTitle5 As System.Windows.Forms.Label
	Friend WithEvents editXshft5 As System.Windows.Forms.TextBox
	Friend WithEvents editnPhns5 As System.Windows.Forms.TextBox
	Friend WithEvents editnShts5 As System.Windows.Forms.TextBox
	Friend WithEvents editSprdSym5 As System.Windows.Forms.TextBox
	Friend WithEvents cmdOpenGrids5 As System.Windows.Forms.Button
	Public WithEvents lblXshft5 As System.Windows.Forms.Label
	Public WithEvents lblnPhns5 As System.Windows.Forms.Label
	Public WithEvents lblnShts5 As System.Windows.Forms.Label
	Public WithEvents lblSprdSym5 As System.Windows.Forms.Label
    Friend WithEvents sprdShot1 As AxFPSpreadADO.AxfpSpread
    Friend WithEvents sprdGeo1 As AxFPSpreadADO.AxfpSpread
    Friend WithEvents sprdShot2 As AxFPSpreadADO.AxfpSpread
    Friend WithEvents sprdShot3 As AxFPSpreadADO.AxfpSpread
    Friend WithEvents sprdShot4 As AxFPSpreadADO.AxfpSpread
    Friend WithEvents sprdShot5 As AxFPSpreadADO.AxfpSpread
    Friend WithEvents sprdGeo2 As AxFPSpreadADO.AxfpSpread
    Friend WithEvents sprdGeo3 As AxFPSpreadADO.AxfpSpread
    Friend WithEvents sprdGeo4 As AxFPSpreadADO.AxfpSpread
    Friend WithEvents sprdGeo5 As AxFPSpreadADO.AxfpSpread
End Class
