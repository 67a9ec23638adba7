Partial Public Class frmNVEnter
	Inherits System.Windows.Forms.Form

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		' Set before Close so the caller sees it once the dialog returns.
		ChkErr = 1
		Me.Close()
	End Sub

	''' <summary>
	''' Readies the boxes of the Tmp_nv override records: each record's layer box, and its vertical
	''' and horizontal velocity boxes for spreads 1 to Tmp_nSprds. A layer typed must lie within 0 to
	''' Tmp_nLay, the bounds that Accept gives the arrays.
	''' </summary>
	Private Sub frmNVEnter_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim r, s As Integer
		For r = 1 To Tmp_nv
			gbNV.Controls("editLay" & r).Enabled = True
			For s = 1 To Tmp_nSprds
				gbNV.Controls("editV" & r & "_" & s).Enabled = True
				gbNV.Controls("editH" & r & "_" & s).Enabled = True
			Next s
		Next r
	End Sub
End Class
