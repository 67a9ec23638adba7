Option Strict Off
Option Explicit On
Public Class frmMain
	Inherits System.Windows.Forms.Form

	Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		EnableCommands()
	End Sub

	''' <summary>
	''' Plotting and running SIP need an accepted survey, so their buttons stay off until
	''' Data Entry has stored at least one spread.
	''' </summary>
	Private Sub EnableCommands()
		cmdPlotTD.Enabled = nSprds > 0
		cmdRunSIP.Enabled = nSprds > 0
	End Sub

	''' <summary>
	''' Each command opens a new instance of its form as a modal dialog. A nonzero ChkErr after
	''' a selection dialog means it was cancelled; it is reset and the next form is not opened.
	''' </summary>
	Private Sub ButtonClickHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	  Handles cmdDataEntry.Click, cmdPlotTD.Click, cmdRunSIP.Click, cmdExit.Click

		If sender Is cmdDataEntry Then
			Dim frmInputForm As New frmInput
			frmInputForm.ShowDialog()

		ElseIf sender Is cmdPlotTD Then
			Dim frmSelPlotForm As New frmSelPlot
			frmSelPlotForm.ShowDialog()
			If ChkErr <> 0 Then
				ChkErr = 0
			Else
				Dim frmPlotTDForm As New frmPlotTD
				frmPlotTDForm.ShowDialog()
			End If

		ElseIf sender Is cmdRunSIP Then
			Dim frmExitPtForm As New frmExitPt
			frmExitPtForm.ShowDialog()
			If ChkErr <> 0 Then
				ChkErr = 0
			Else
				Dim frmRunSIPForm As New frmRunSIP
				frmRunSIPForm.ShowDialog()
			End If

		ElseIf sender Is cmdExit Then
			Me.Close()
			Exit Sub
		End If
		EnableCommands()
	End Sub
End Class
