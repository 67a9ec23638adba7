Option Strict Off
Option Explicit On
''' <summary>
''' Collects the first-layer velocity, labelled in ft/s or m/s by Units, and on OK stores a positive
''' entry in Lay1Vel and sets ChkErr to 0.
''' </summary>
Public Class frmLay1Vel
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' ChkErr starts at 1, so closing the window any way but through OK reports a cancel.
	''' </summary>
	Private Sub frmLay1Vel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		ChkErr = 1
		If Units = "E" Then
			lblVel.Text = "First-layer velocity (ft/s):"
		Else
			lblVel.Text = "First-layer velocity (m/s):"
		End If
	End Sub

	Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		' Val gives 0 for empty or non-numeric text, so those fail here, while "12x" reads as 12
		' and passes.
		If Val(editVel.Text) <= 0 Then
			MessageBox.Show("The first-layer velocity must be a number greater than 0.", "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If
		Lay1Vel = Val(editVel.Text)
		ChkErr = 0
		Me.Close()
	End Sub

	Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
End Class
