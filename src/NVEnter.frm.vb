Partial Public Class frmNVEnter
	Inherits System.Windows.Forms.Form

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		' Set before Close so the caller sees it once the dialog returns.
		ChkErr = 1
		Me.Close()
	End Sub
End Class
