Partial Class frmNVEnter
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents editV4_3 As System.Windows.Forms.TextBox
	Friend WithEvents editH4_3 As System.Windows.Forms.TextBox
	Friend WithEvents editV3_4 As System.Windows.Forms.TextBox
	Friend WithEvents editH3_4 As System.Windows.Forms.TextBox
	Friend WithEvents editV3_3 As System.Windows.Forms.TextBox
	Friend WithEvents editV2_4 As System.Windows.Forms.TextBox
	Friend WithEvents editH1_4 As System.Windows.Forms.TextBox
	Friend WithEvents editH2_4 As System.Windows.Forms.TextBox
	Friend WithEvents editV4_4 As System.Windows.Forms.TextBox
	Friend WithEvents editH4_4 As System.Windows.Forms.TextBox
	Friend WithEvents editV5_3 As System.Windows.Forms.TextBox
	Friend WithEvents editH5_3 As System.Windows.Forms.TextBox
	Friend WithEvents editV5_4 As System.Windows.Forms.TextBox
	Friend WithEvents editH5_4 As System.Windows.Forms.TextBox
	Friend WithEvents editV1_5 As System.Windows.Forms.TextBox
	Friend WithEvents editH1_5 As System.Windows.Forms.TextBox
	Friend WithEvents editV3_5 As System.Windows.Forms.TextBox
	Friend WithEvents editH3_5 As System.Windows.Forms.TextBox
	Friend WithEvents editV2_5 As System.Windows.Forms.TextBox
	Friend WithEvents editH2_5 As System.Windows.Forms.TextBox
	Friend WithEvents editV4_5 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents editH4_5 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents editV5_5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents editH5_5 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents editLay1 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents editLay2 As System.Windows.Forms.TextBox
	Friend WithEvents editV1_4 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents editH2_3 As System.Windows.Forms.TextBox
	Friend WithEvents editV2_3 As System.Windows.Forms.TextBox
	Friend WithEvents editH1_3 As System.Windows.Forms.TextBox
	Friend WithEvents editV1_3 As System.Windows.Forms.TextBox
	Friend WithEvents editLay3 As System.Windows.Forms.TextBox
	Friend WithEvents editH5_2 As System.Windows.Forms.TextBox
	Friend WithEvents editV5_2 As System.Windows.Forms.TextBox
	Friend WithEvents editH5_1 As System.Windows.Forms.TextBox
	Friend WithEvents editLay4 As System.Windows.Forms.TextBox
	Friend WithEvents editV5_1 As System.Windows.Forms.TextBox
	Friend WithEvents editLay5 As System.Windows.Forms.TextBox
	Friend WithEvents editH4_2 As System.Windows.Forms.TextBox
	Friend WithEvents editV4_2 As System.Windows.Forms.TextBox
	Friend WithEvents editH2_2 As System.Windows.Forms.TextBox
	Friend WithEvents editV2_2 As System.Windows.Forms.TextBox
	Friend WithEvents editH3_2 As System.Windows.Forms.TextBox
	Friend WithEvents editV3_2 As System.Windows.Forms.TextBox
	Friend WithEvents editH4_1 As System.Windows.Forms.TextBox
	Friend WithEvents editV4_1 As System.Windows.Forms.TextBox
	Friend WithEvents editH3_1 As System.Windows.Forms.TextBox
	Friend WithEvents editV3_1 As System.Windows.Forms.TextBox
	Friend WithEvents editH1_2 As System.Windows.Forms.TextBox
	Friend WithEvents editV1_2 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents editH2_1 As System.Windows.Forms.TextBox
	Friend WithEvents editV2_1 As System.Windows.Forms.TextBox
	Friend WithEvents editH1_1 As System.Windows.Forms.TextBox
	Friend WithEvents editV1_1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdAccept As System.Windows.Forms.Button
    Friend WithEvents lblLay As System.Windows.Forms.Label
    Friend WithEvents gbNV As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents editH3_3 As System.Windows.Forms.TextBox
#End Region
End Class
