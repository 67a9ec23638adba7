Option Strict Off
Option Explicit On
Public Class frmAxesDim
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' ChkErr starts at 1, so closing the window any way but through OK reports a cancel. The
	''' second axis is time for a time-distance plot (PlotType "TD") and elevation for a section
	''' ("Geo").
	''' </summary>
	Private Sub frmAxesDim_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		ChkErr = 1
		If PlotType = "Geo" Then
			lblYAxis.Text = "Elevation axis length (inches):"
		Else
			lblYAxis.Text = "Time axis length (inches):"
		End If
		If xAxisIN <= 0 Then xAxisIN = 5.0
		If yAxisIN <= 0 Then yAxisIN = 3.5
		editXAxis.Text = xAxisIN.ToString("#0.0#")
		editYAxis.Text = yAxisIN.ToString("#0.0#")
	End Sub

	Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		If Val(editXAxis.Text) <= 0 Or Val(editYAxis.Text) <= 0 Then
			MessageBox.Show("Axis lengths must be positive numbers of inches.", "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If
		xAxisIN = Val(editXAxis.Text)
		yAxisIN = Val(editYAxis.Text)
		ChkErr = 0
		Me.Close()
	End Sub

	Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
End Class
