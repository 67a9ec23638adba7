' Shows one radio button per spread and, on Accept, stores the checked button's 1-based position
' in SelectSpread and closes; Cancel sets ChkErr to 1 and closes instead.
Option Strict Off
Option Explicit On
Public Class frmSelSpreads
	Inherits System.Windows.Forms.Form

	Private Sub frmSelSpreads_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim spread As Integer
		Dim AddedButton As System.Windows.Forms.RadioButton
		Dim YInitialPos As Integer
		Dim LeftStart As Integer
		Dim ControlSpacing As Integer
		ControlSpacing = 26
		
		LeftStart = 20
		YInitialPos = 23
		
		' Buttons stack 26 pixels apart from y 23, so spread 3 sits at 23 + 2*26 = 75; an nSprds
		' below 1 adds none.
		For spread = 1 To nSprds
			AddedButton = New System.Windows.Forms.RadioButton
			AddedButton.Size = New System.Drawing.Size(75, 16)
			AddedButton.Text = "Spread #" & spread.ToString
			AddedButton.Location = New System.Drawing.Point(LeftStart, YInitialPos)
			YInitialPos = YInitialPos + ControlSpacing
			gbOptions.Controls.Add(AddedButton)
		Next spread
	End Sub
	
	Private Sub cmdAccept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAccept.Click
		
		Dim X As Integer
		SelectSpread = 0
		' Control index X maps to spread X + 1, which relies on gbOptions holding only these
		' RadioButtons in the order added.
		For X = 0 To gbOptions.Controls.Count - 1
			If CType(gbOptions.Controls.Item(X), System.Windows.Forms.RadioButton).Checked Then SelectSpread = X + 1
		Next 
		' Zero means no button was checked, so the form stays open until the user picks one or
		' cancels.
		If SelectSpread = 0 Then
			MessageBox.Show("Spread selection not completed!", "Missing Selection", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		Else
			Me.Close()
		End If
		
	End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		
		ChkErr = 1
		Me.Close()
		
	End Sub
End Class
