Option Strict Off
Option Explicit On
Public Class frmLayAssign
	Inherits System.Windows.Forms.Form
	
	Private Sub frmLayAssign_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		Dim lss, nsht, T, S, J As Short
		Dim layColWidth, timeColWidth As Single
		
		lss = SelectSpread
		nsht = nShts(lss)
		
		lblTitle.Text = "Layer Assignment for Spread #" & CStr(lss)
		lblTitle.Left = sprdLayAssign.Left + (sprdLayAssign.Width - lblTitle.Width) / 2
		sprdLayAssign.MaxRows = nPhns(lss)
		' Each shot takes two columns, arrival time then layer.
		sprdLayAssign.MaxCols = nsht * 2
		
		sprdLayAssign.Col = 1
		timeColWidth = sprdLayAssign.ColWidth(-2)
		sprdLayAssign.Col = 2
		layColWidth = sprdLayAssign.ColWidth(-2)
		' Row 0 is the heading row, so the loop below sets headings.
		sprdLayAssign.Row = 0
		
		'Names the column and row headings.  The odd numbered columns get the "Time" label
		'and the even numbered columns get the "Lay" label
		
		For J = 1 To sprdLayAssign.MaxCols Step 2
			sprdLayAssign.Col = J
			sprdLayAssign.ColWidth(-2) = timeColWidth
			sprdLayAssign.Text = "Time"
			sprdLayAssign.Col = J + 1
			sprdLayAssign.ColWidth(-2) = layColWidth
			sprdLayAssign.Text = "Lay"
		Next 
		For T = 1 To sprdLayAssign.MaxRows
			S = 0
			For J = 1 To sprdLayAssign.MaxCols Step 2
				sprdLayAssign.Col = J
				sprdLayAssign.Row = T
				' Odd column J holds shot J - S, as S counts pairs already passed; columns 1, 3, 5
				' give shots 1, 2, 3.
				sprdLayAssign.Text = Format(ArrTm(T, J - S, lss), "###0.0")
				' The layer column beside it shows the layer already assigned.
				sprdLayAssign.Col = J + 1
				sprdLayAssign.Text = CStr(PhnLay(T, J - S, lss))
				S = S + 1
			Next 
		Next 
	End Sub
	
	Private Sub cmdAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAccept.Click
		Dim lss, J, T, S As Short
		
		lss = SelectSpread
		For T = 1 To sprdLayAssign.MaxRows
			S = 0
			For J = 2 To sprdLayAssign.MaxCols Step 2
				S = S + 1
				sprdLayAssign.Col = J
				sprdLayAssign.Row = T
				If (Val(sprdLayAssign.Text) < 0) Or (sprdLayAssign.Text = "") Then
					'The above if statement tests for an invalid layer number.  (Note the layer number can be 0
					'to specify the refracting layer as in resolution testing or a depth to bedrock reconnaisance
					'survey.
					MsgBox("Invalid layer number has been entered for geophone #" & CStr(T) & "; shot #" & CStr(J - S) & ".", MsgBoxStyle.Critical, "Input Error")
					Exit Sub
				End If
			Next J
		Next T
		' Every cell is checked before any is stored, so a rejected entry leaves PhnLay unchanged.
		For T = 1 To sprdLayAssign.MaxRows
			S = 0
			For J = 2 To sprdLayAssign.MaxCols Step 2
				S = S + 1
				sprdLayAssign.Col = J
				sprdLayAssign.Row = T
				' S is counted first here, so layer columns 2, 4 map to shots 1, 2.
				PhnLay(T, J - S, lss) = Val(sprdLayAssign.Text)
			Next J
		Next T
		Me.Close()
	End Sub
	
	Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
End Class
