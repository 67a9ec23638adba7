' Validates the input form and, only when every check passes, copies its text boxes and per-spread
' grids into shared variables and arrays, marks the input as done and closes the form. The checks
' run in a fixed order. First the scalar counts and options are range-checked. Next an override
' dialog is shown when override records are requested. Then each spread's shot and geophone
' records are checked for in-line coordinates that do not decrease, and each spread's counts are
' held to the maxima. Only after all of that are the shared arrays resized and filled, so a
' rejected entry exits before any of them is touched.
Option Strict Off
Option Explicit On
Partial Public Class frmInput
	Inherits System.Windows.Forms.Form
#Region "Windows Code"
	''' <summary>
	''' Each rejection shows a warning box and exits, leaving the form open with its contents intact
	''' so the value can be corrected and Accept pressed again. Val turns blank or non-numeric text
	''' into 0, which the lower bounds then reject for every count that must be at least 1.
	''' </summary>
	Private Sub cmdAccept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAccept.Click
		Dim nSprds As Integer
		Dim nps, msp, i As Integer
		Dim WrnMsg As String
		Dim ii As Integer
		Dim n As Integer
		Dim j As Integer
		Dim ip, nc, kd As Integer
		' These hold each spread's shot and geophone counts for the ordering checks. npt serves
		' spread 1's geophones and is reused later for spread 3's.
		Dim ntr, npt, nss, npc, nst, nsf, npf, nsl, npl As Integer
		Dim snm As String
		Dim x1, x2, xb1, xb2 As Single
		' The override dialog object is created only when override records are requested.
		Dim NVForm As frmNVEnter
		
		Dim nLay As Integer
		Dim nv As Integer
		' Val returns a Double, and assigning it to an Integer under Option Strict Off rounds
		' rather than truncates, so "2.6" becomes 3 before the range test.
		nSprds = Val(editnSprds.Text)
		' Tmp_nSprds is stored before the range test, so it holds the typed value even when the
		' entry is then rejected.
		Tmp_nSprds = nSprds
		If nSprds < 1 Or nSprds > MAXSPREADS Then
			WrnMsg = "An invalid number of spreads has been entered."
			MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
			Exit Sub
		End If
		' msp and nps are maxima, not per-spread counts. They later size the shot and geophone
		' dimensions of every shared array, and each spread's own counts are held to them further
		' down.
		msp = Val(editMaxShts.Text)
		If msp < 1 Or msp > MAXSHOTS Then
			WrnMsg = "An invalid maximum number of shot points has been entered."
			MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
			Exit Sub
		End If
		nps = Val(editMaxPhns.Text)
		If nps < 1 Or nps > MAXPHONES Then
			WrnMsg = "An invalid maximum number of geophones has been entered."
			MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
			Exit Sub
		End If
		' Like the spread count, Tmp_nLay is stored before its range test. nLay also caps the
		' override count checked next.
		nLay = Val(editnLay.Text)
		Tmp_nLay = nLay
		If nLay < 1 Or nLay > MAXLAYERS Then
			WrnMsg = "An invalid number of layers has been entered."
			MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
			Exit Sub
		End If
		' Zero is allowed and means no override records. There can be no more records than layers:
		' with nLay = 2, an entry of 3 is rejected.
		nv = Val(editNV.Text)
		If nv < 0 Or nv > nLay Then
			WrnMsg = "An invalid number of velocity override records has been entered."
			MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
			Exit Sub
		End If
		' Tmp_nv is stored just before the dialog is shown, once nv is known to lie within
		' 0..nLay.
		Tmp_nv = nv
		If nv <> 0 Then
			NVForm = New frmNVEnter
			' ShowDialog is modal, so the handler resumes only after the override dialog closes.
			NVForm.ShowDialog()
			' A nonzero shared ChkErr after the dialog aborts Accept. The flag is cleared first so
			' that a later Accept does not inherit the abort.
			If ChkErr <> 0 Then
				ChkErr = 0
				Exit Sub
			End If
		End If
		' Fractional text inside -6..6 passes here. The value is truncated by Int only when
		' stored, so "2.7" passes and becomes 2, and "-0.5" becomes -1.
		If Val(editExit.Text) < - 6 Or Val(editExit.Text) > 6 Then
			WrnMsg = "An invalid exit point value has been entered."
			MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
			Exit Sub
		End If
		' Any value from 1 through 4 passes, including fractions such as 3.5, which Int later
		' turns into 3.
		If Val(editiPlot.Text) < 1 Or Val(editiPlot.Text) > 4 Then
			WrnMsg = "An invalid TD plot option has been entered."
			MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
			Exit Sub
		End If
		' One of the two unit buttons must be ticked. The later branch treats anything other than
		' English as metric, so this check keeps an unselected pair from silently becoming metric.
		If optEng.Checked = False And optMet.Checked = False Then
			WrnMsg = "Measurement units have not been selected."
			MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
			Exit Sub
		End If
		'check for proper order of the spreads
		Select Case nSprds
			' Grid rows are 0-based while records are numbered from 1, so record i sits in row i -
			' 1 and each row is compared with the one above it. Equal neighbours pass and only a
			' decrease is rejected. The number of rows checked comes from the spread's count box,
			' not from how many rows hold data.
			Case 1
				' Int truncates toward negative infinity. A count of 0 or 1 skips the loop, since
				' a single record cannot be out of order.
				ntr = Int(Val(editnShts1.Text))
				If ntr > 1 Then
					' Only the first sheet of each grid is read, here and in the loading blocks
					' below.
					With sprdShot1.Sheets(0)
						For i = 2 To ntr
							' snm is the symbol in column 0 of the later row of the compared pair,
							' and it is the name shown in the warning.
							snm = .Cells(i - 1, 0).Text
							' Column 3 of a shot grid holds the in-line coordinate, and a blank
							' cell reads as 0. Example: coordinates 0, 10, 5 pass at i = 2 (0 <=
							' 10) and fail at i = 3, because row 1 holds 10 and row 2 holds 5.
							x2 = Val(.Cells(i - 1, 3).Text)
							x1 = Val(.Cells(i - 2, 3).Text)
							If x1 > x2 Then
								WrnMsg = "In line coordinate for shot point symbol " & snm & " in spread 1 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				' Geophone grids keep the in-line coordinate in column 1, after the elevation in
				' column 0.
				npt = Int(Val(editnPhns1.Text))
				If npt > 1 Then
					With sprdGeo1.Sheets(0)
						For i = 2 To npt
							xb2 = Val(.Cells(i - 1, 1).Text)
							xb1 = Val(.Cells(i - 2, 1).Text)
							If xb1 > xb2 Then
								' Str(i) gives the 1-based number of the later geophone in the
								' pair, with a leading space for positive values.
								WrnMsg = "In line coordinate for geophone " & Str(i) & " in spread 1 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
			' With two spreads, spread 1 is checked exactly as in the one-spread case, then spread
			' 2 with its own count boxes and grids.
			Case 2
				ntr = Int(Val(editnShts1.Text))
				If ntr > 1 Then
					With sprdShot1.Sheets(0)
						For i = 2 To ntr
							snm = .Cells(i - 1, 0).Text
							x2 = Val(.Cells(i - 1, 3).Text)
							x1 = Val(.Cells(i - 2, 3).Text)
							If x1 > x2 Then
								WrnMsg = "In line coordinate for shot point symbol " & snm & " in spread 1 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				npt = Int(Val(editnPhns1.Text))
				If npt > 1 Then
					With sprdGeo1.Sheets(0)
						For i = 2 To npt
							xb2 = Val(.Cells(i - 1, 1).Text)
							xb1 = Val(.Cells(i - 2, 1).Text)
							If xb1 > xb2 Then
								WrnMsg = "In line coordinate for geophone " & Str(i) & " in spread 1 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				' Spread 2's shot grid uses the same column layout as spread 1's, so the same
				' column 3 comparison applies to it.
				nss = Int(Val(editnShts2.Text))
				If nss > 1 Then
					With sprdShot2.Sheets(0)
						For i = 2 To nss
							snm = .Cells(i - 1, 0).Text
							x2 = Val(.Cells(i - 1, 3).Text)
							x1 = Val(.Cells(i - 2, 3).Text)
							If x1 > x2 Then
								WrnMsg = "In line coordinate for shot point symbol " & snm & " in spread 2 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				' Spread 2's geophone grid is compared on column 1 over its own count, independent
				' of spread 1's count.
				npc = Int(Val(editnPhns2.Text))
				If npc > 1 Then
					With sprdGeo2.Sheets(0)
						For i = 2 To npc
							xb2 = Val(.Cells(i - 1, 1).Text)
							xb1 = Val(.Cells(i - 2, 1).Text)
							If xb1 > xb2 Then
								WrnMsg = "In line coordinate for geophone " & Str(i) & " in spread 2 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
			' Each case repeats the checks for spreads 1 up to its own number. Supporting another
			' spread means extending every case here and in the loading block below.
			Case 3
				ntr = Int(Val(editnShts1.Text))
				If ntr > 1 Then
					With sprdShot1.Sheets(0)
						For i = 2 To ntr
							snm = .Cells(i - 1, 0).Text
							x2 = Val(.Cells(i - 1, 3).Text)
							x1 = Val(.Cells(i - 2, 3).Text)
							If x1 > x2 Then
								WrnMsg = "In line coordinate for shot point symbol " & snm & " in spread 1 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				npt = Int(Val(editnPhns1.Text))
				If npt > 1 Then
					With sprdGeo1.Sheets(0)
						For i = 2 To npt
							xb2 = Val(.Cells(i - 1, 1).Text)
							xb1 = Val(.Cells(i - 2, 1).Text)
							If xb1 > xb2 Then
								WrnMsg = "In line coordinate for geophone " & Str(i) & " in spread 1 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				nss = Int(Val(editnShts2.Text))
				If nss > 1 Then
					With sprdShot2.Sheets(0)
						For i = 2 To nss
							snm = .Cells(i - 1, 0).Text
							x2 = Val(.Cells(i - 1, 3).Text)
							x1 = Val(.Cells(i - 2, 3).Text)
							If x1 > x2 Then
								WrnMsg = "In line coordinate for shot point symbol " & snm & " in spread 2 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				npc = Int(Val(editnPhns2.Text))
				If npc > 1 Then
					With sprdGeo2.Sheets(0)
						For i = 2 To npc
							xb2 = Val(.Cells(i - 1, 1).Text)
							xb1 = Val(.Cells(i - 2, 1).Text)
							If xb1 > xb2 Then
								WrnMsg = "In line coordinate for geophone " & Str(i) & " in spread 2 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				' nst holds spread 3's shot count. The loop is skipped when it is 1 or less, as
				' for the other spreads.
				nst = Int(Val(editnShts3.Text))
				If nst > 1 Then
					With sprdShot3.Sheets(0)
						For i = 2 To nst
							snm = .Cells(i - 1, 0).Text
							x2 = Val(.Cells(i - 1, 3).Text)
							x1 = Val(.Cells(i - 2, 3).Text)
							If x1 > x2 Then
								WrnMsg = "In line coordinate for shot point symbol " & snm & " in spread 3 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				' npt is reused for spread 3's geophone count, because spread 1's value has
				' already been consumed above.
				npt = Int(Val(editnPhns3.Text))
				If npt > 1 Then
					With sprdGeo3.Sheets(0)
						For i = 2 To npt
							xb2 = Val(.Cells(i - 1, 1).Text)
							xb1 = Val(.Cells(i - 2, 1).Text)
							If xb1 > xb2 Then
								WrnMsg = "In line coordinate for geophone " & Str(i) & " in spread 3 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
			' Four spreads: the same checks as the three-spread case, followed by spread 4's
			' grids.
			Case 4
				ntr = Int(Val(editnShts1.Text))
				If ntr > 1 Then
					With sprdShot1.Sheets(0)
						For i = 2 To ntr
							snm = .Cells(i - 1, 0).Text
							x2 = Val(.Cells(i - 1, 3).Text)
							x1 = Val(.Cells(i - 2, 3).Text)
							If x1 > x2 Then
								WrnMsg = "In line coordinate for shot point symbol " & snm & " in spread 1 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				npt = Int(Val(editnPhns1.Text))
				If npt > 1 Then
					With sprdGeo1.Sheets(0)
						For i = 2 To npt
							xb2 = Val(.Cells(i - 1, 1).Text)
							xb1 = Val(.Cells(i - 2, 1).Text)
							If xb1 > xb2 Then
								WrnMsg = "In line coordinate for geophone " & Str(i) & " in spread 1 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				nss = Int(Val(editnShts2.Text))
				If nss > 1 Then
					With sprdShot2.Sheets(0)
						For i = 2 To nss
							snm = .Cells(i - 1, 0).Text
							x2 = Val(.Cells(i - 1, 3).Text)
							x1 = Val(.Cells(i - 2, 3).Text)
							If x1 > x2 Then
								WrnMsg = "In line coordinate for shot point symbol " & snm & " in spread 2 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				npc = Int(Val(editnPhns2.Text))
				If npc > 1 Then
					With sprdGeo2.Sheets(0)
						For i = 2 To npc
							xb2 = Val(.Cells(i - 1, 1).Text)
							xb1 = Val(.Cells(i - 2, 1).Text)
							If xb1 > xb2 Then
								WrnMsg = "In line coordinate for geophone " & Str(i) & " in spread 2 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				nst = Int(Val(editnShts3.Text))
				If nst > 1 Then
					With sprdShot3.Sheets(0)
						For i = 2 To nst
							snm = .Cells(i - 1, 0).Text
							x2 = Val(.Cells(i - 1, 3).Text)
							x1 = Val(.Cells(i - 2, 3).Text)
							If x1 > x2 Then
								WrnMsg = "In line coordinate for shot point symbol " & snm & " in spread 3 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				npt = Int(Val(editnPhns3.Text))
				If npt > 1 Then
					With sprdGeo3.Sheets(0)
						For i = 2 To npt
							xb2 = Val(.Cells(i - 1, 1).Text)
							xb1 = Val(.Cells(i - 2, 1).Text)
							If xb1 > xb2 Then
								WrnMsg = "In line coordinate for geophone " & Str(i) & " in spread 3 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				' nsf holds spread 4's shot count.
				nsf = Int(Val(editnShts4.Text))
				If nsf > 1 Then
					With sprdShot4.Sheets(0)
						For i = 2 To nsf
							snm = .Cells(i - 1, 0).Text
							x2 = Val(.Cells(i - 1, 3).Text)
							x1 = Val(.Cells(i - 2, 3).Text)
							If x1 > x2 Then
								WrnMsg = "In line coordinate for shot point symbol " & snm & " in spread 4 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				' npf holds spread 4's geophone count, checked on column 1 as for every geophone
				' grid.
				npf = Int(Val(editnPhns4.Text))
				If npf > 1 Then
					With sprdGeo4.Sheets(0)
						For i = 2 To npf
							xb2 = Val(.Cells(i - 1, 1).Text)
							xb1 = Val(.Cells(i - 2, 1).Text)
							If xb1 > xb2 Then
								WrnMsg = "In line coordinate for geophone " & Str(i) & " in spread 4 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
			' Five spreads: every grid from spread 1 through spread 5 is checked in turn. The
			' first out-of-order pair found stops the whole check.
			Case 5
				ntr = Int(Val(editnShts1.Text))
				If ntr > 1 Then
					With sprdShot1.Sheets(0)
						For i = 2 To ntr
							snm = .Cells(i - 1, 0).Text
							x2 = Val(.Cells(i - 1, 3).Text)
							x1 = Val(.Cells(i - 2, 3).Text)
							If x1 > x2 Then
								WrnMsg = "In line coordinate for shot point symbol " & snm & " in spread 1 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				npt = Int(Val(editnPhns1.Text))
				If npt > 1 Then
					With sprdGeo1.Sheets(0)
						For i = 2 To npt
							xb2 = Val(.Cells(i - 1, 1).Text)
							xb1 = Val(.Cells(i - 2, 1).Text)
							If xb1 > xb2 Then
								WrnMsg = "In line coordinate for geophone " & Str(i) & " in spread 1 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				nss = Int(Val(editnShts2.Text))
				If nss > 1 Then
					With sprdShot2.Sheets(0)
						For i = 2 To nss
							snm = .Cells(i - 1, 0).Text
							x2 = Val(.Cells(i - 1, 3).Text)
							x1 = Val(.Cells(i - 2, 3).Text)
							If x1 > x2 Then
								WrnMsg = "In line coordinate for shot point symbol " & snm & " in spread 2 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				npc = Int(Val(editnPhns2.Text))
				If npc > 1 Then
					With sprdGeo2.Sheets(0)
						For i = 2 To npc
							xb2 = Val(.Cells(i - 1, 1).Text)
							xb1 = Val(.Cells(i - 2, 1).Text)
							If xb1 > xb2 Then
								WrnMsg = "In line coordinate for geophone " & Str(i) & " in spread 2 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				nst = Int(Val(editnShts3.Text))
				If nst > 1 Then
					With sprdShot3.Sheets(0)
						For i = 2 To nst
							snm = .Cells(i - 1, 0).Text
							x2 = Val(.Cells(i - 1, 3).Text)
							x1 = Val(.Cells(i - 2, 3).Text)
							If x1 > x2 Then
								WrnMsg = "In line coordinate for shot point symbol " & snm & " in spread 3 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				npt = Int(Val(editnPhns3.Text))
				If npt > 1 Then
					With sprdGeo3.Sheets(0)
						For i = 2 To npt
							xb2 = Val(.Cells(i - 1, 1).Text)
							xb1 = Val(.Cells(i - 2, 1).Text)
							If xb1 > xb2 Then
								WrnMsg = "In line coordinate for geophone " & Str(i) & " in spread 3 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				nsf = Int(Val(editnShts4.Text))
				If nsf > 1 Then
					With sprdShot4.Sheets(0)
						For i = 2 To nsf
							snm = .Cells(i - 1, 0).Text
							x2 = Val(.Cells(i - 1, 3).Text)
							x1 = Val(.Cells(i - 2, 3).Text)
							If x1 > x2 Then
								WrnMsg = "In line coordinate for shot point symbol " & snm & " in spread 4 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				npf = Int(Val(editnPhns4.Text))
				If npf > 1 Then
					With sprdGeo4.Sheets(0)
						For i = 2 To npf
							xb2 = Val(.Cells(i - 1, 1).Text)
							xb1 = Val(.Cells(i - 2, 1).Text)
							If xb1 > xb2 Then
								WrnMsg = "In line coordinate for geophone " & Str(i) & " in spread 4 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				' nsl and npl hold spread 5's counts.
				nsl = Int(Val(editnShts5.Text))
				If nsl > 1 Then
					With sprdShot5.Sheets(0)
						For i = 2 To nsl
							snm = .Cells(i - 1, 0).Text
							x2 = Val(.Cells(i - 1, 3).Text)
							x1 = Val(.Cells(i - 2, 3).Text)
							If x1 > x2 Then
								WrnMsg = "In line coordinate for shot point symbol " & snm & " in spread 5 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
				npl = Int(Val(editnPhns5.Text))
				If npl > 1 Then
					With sprdGeo5.Sheets(0)
						For i = 2 To npl
							xb2 = Val(.Cells(i - 1, 1).Text)
							xb1 = Val(.Cells(i - 2, 1).Text)
							If xb1 > xb2 Then
								WrnMsg = "In line coordinate for geophone " & Str(i) & " in spread 5 is greater than next coordinate value.  Records must be arranged so that the value of the in line coordinate increases on successive records."
								MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
								Exit Sub
							End If
						Next i
					End With
				End If
		End Select
		' A spread's own counts may not pass the maxima that size the shared arrays below.
		For i = 1 To nSprds
			' A lookup by name searches the tab page's child controls, so page i must hold boxes
			' named editnShts and editnPhns followed by i. Example: with msp = 20, a spread whose
			' shot count box reads 21 is rejected here.
			If Val(tabInput.TabPages(i).Controls("editnShts" & i).Text) > msp Or Val(tabInput.TabPages(i).Controls("editnPhns" & i).Text) > nps Then
				WrnMsg = "The number of shot points or geophones of spread " & i & " exceeds the maximum entered."
				MsgBox(WrnMsg, MsgBoxStyle.Exclamation, "Warning")
				Exit Sub
			End If
		Next i
		'set shared module variables
		modSRIM.nSprds = nSprds
		nsp = msp
		' The module name is needed here, and for nSprds, nLay and nv, because locals with those
		' names shadow the module variables. nsp has no local of that name, so the line above
		' needs no qualifier.
		modSRIM.nps = nps
		modSRIM.nLay = nLay
		' ReDim without Preserve recreates each array with zeroed or empty elements, dropping data
		' from any earlier Accept. Bounds start at 0, so an array sized nSprds has nSprds + 1
		' slots; the code here fills indices from 1 upward.
		ReDim nPhns(nSprds)
		ReDim nShts(nSprds)
		ReDim SprdSym(nSprds)
		ReDim xshift(nSprds)
		' Shot arrays are sized by the maximum shot count, not by each spread's own count, so
		' every spread shares one shape. With msp = 20 and 3 spreads, ShtSym is 21 by 4.
		ReDim ShtSym(nsp, nSprds)
		ReDim ShtType(nsp, nSprds)
		ReDim SpElv(nsp, nSprds)
		ReDim SpX(nsp, nSprds)
		ReDim SpY(nsp, nSprds)
		ReDim SpZ(nsp, nSprds)
		ReDim tuh(nsp, nSprds)
		ReDim tfudge(nsp, nSprds)
		ReDim jccc(nsp, nSprds)
		' jaa and jbb hold one shot index per spread. They stay 0 for a spread with no marked
		' shot.
		ReDim jaa(nSprds)
		ReDim jbb(nSprds)
		ReDim PhnElv(nps, nSprds)
		ReDim PhnX(nps, nSprds)
		ReDim PhnY(nps, nSprds)
		' ArrTm and PhnLay hold one entry per geophone, per shot, per spread, so their size is the
		' product of the three bounds. Example: nps = 48, msp = 10 and 2 spreads give 49 × 11 × 3
		' = 1617 elements each.
		ReDim ArrTm(nps, nsp, nSprds)
		ReDim PhnLay(nps, nsp, nSprds)
		' The project title is copied as typed, blank included.
		ProjName = txtProjTitle.Text
		itrace = Val(edititrace.Text)
		' Only 0 and 1 are kept for this and the two flags that follow. Any other value, blank
		' text included, falls back to 0.
		If itrace <> 0 And itrace <> 1 Then itrace = 0
		jjoff = Val(editjoff.Text)
		If jjoff <> 0 And jjoff <> 1 Then jjoff = 0
		idip = Val(editidip.Text)
		If idip <> 0 And idip <> 1 Then idip = 0
		escale = Val(editescale.Text)
		' The scale defaults apply to zero or negative entries, so a blank box gives 5 here, 8.333
		' for xscale and 1 for tscale.
		If escale <= 0 Then escale = 5
		xscale = Val(editxscale.Text)
		If xscale <= 0 Then xscale = 8.333
		tscale = Val(edittscale.Text)
		If tscale <= 0 Then tscale = 1
		' The datum values, slope and intercept take no default, so blank boxes store 0.
		Edat1 = Val(editedat1.Text)
		Xdat1 = Val(editxdat1.Text)
		Edat2 = Val(editedat2.Text)
		Xdat2 = Val(editxdat2.Text)
		slope = Val(editSlope.Text)
		a = Val(editIntcpt.Text)
		blim = Val(editSlimit.Text)
		' Unlike the scales, blim and tlim fall back only on exactly 0, so a negative entry is
		' kept as typed.
		If blim = 0 Then blim = 0.5
		tlim = Val(editTlimit.Text)
		If tlim = 0 Then tlim = 10
		' Int drops the fraction toward negative infinity, and the range test above has already
		' kept the value within -6..6.
		ExitPt = Int(Val(editExit.Text))
		' The text goes to Int without Val, so it is converted as a whole string rather than read
		' up to its first non-numeric character.
		iplot = Int(editiPlot.Text)
		If optEng.Checked = True Then
			' Units keeps a one-letter code. The distance and velocity labels begin with a space.
			Units = "E"
			Dlbl = " ft"
			Vlbl = " ft/s"
		Else
			Units = "M"
			Dlbl = " m"
			Vlbl = " m/s"
		End If
		' The flag is stored inverted, so a ticked box gives xtrue = 0.
		If chkXtrue.CheckState = CheckState.Checked Then
			xtrue = 0
		Else
			xtrue = 1
		End If
		' Tab page i holds spread i's boxes.
		For i = 1 To nSprds
			' nShts and nPhns come from the same boxes held to the maxima above, and they bound
			' every per-spread loading loop below.
			SprdSym(i) = tabInput.TabPages(i).Controls("editSprdSym" & i).Text
			xshift(i) = Val(tabInput.TabPages(i).Controls("editXshft" & i).Text)
			nShts(i) = Val(tabInput.TabPages(i).Controls("editnShts" & i).Text)
			nPhns(i) = Val(tabInput.TabPages(i).Controls("editnPhns" & i).Text)
		Next i
		
		'load velocity override data into index of velocity overrides
		' With no override records the arrays are still sized, and stay empty.
		modSRIM.nv = nv
		' Override values are kept per spread and per layer. A layer not named in the override
		' records keeps 0 in every spread.
		ReDim Ovva(nSprds, nLay)
		ReDim Ovha(nSprds, nLay)
		ReDim lnv(nv)
		If nv <> 0 Then
			For j = 1 To nv
				' lnv(j) holds the layer number of override record j, as entered in the dialog.
				lnv(j) = Tmp_lnv(j)
				' ii indexes the layer dimension sized just above, so each layer number from the
				' dialog must lie within 1..nLay.
				ii = lnv(j)
				For i = 1 To nSprds
					' Each stored value is the entered one divided by 1000: an entry of 1500 is
					' kept as 1.5, in every spread for that layer.
					Ovva(i, ii) = Tmp_Ovva(i, ii) / 1000
					Ovha(i, ii) = Tmp_Ovha(i, ii) / 1000
				Next i
			Next j
		End If

		Select Case nSprds
			' Loading repeats one block per spread, changing only i, the shift box and the grid
			' names. Shot grid columns 0 through 8 feed ShtSym, ShtType, SpElv, SpX, SpY, SpZ,
			' tuh, tfudge and jccc in that order.
			Case 1
				'spread 1
				i = 1
				' This reads editXshft1 directly and overwrites the value the tab loop set for the
				' same spread.
				xshift(i) = Val(editXshft1.Text)
				With sprdShot1.Sheets(0)
					For n = 1 To nShts(i)
						' Text columns are copied as typed, with no trimming or numeric
						' conversion.
						ShtSym(n, i) = .Cells(n - 1, 0).Text
					Next n
					For n = 1 To nShts(i)
						ShtType(n, i) = .Cells(n - 1, 1).Text
					Next n
					For n = 1 To nShts(i)
						' Numeric columns pass through Val, so a blank or non-numeric cell is
						' stored as 0.
						SpElv(n, i) = Val(.Cells(n - 1, 2).Text)
					Next n
					For n = 1 To nShts(i)
						SpX(n, i) = Val(.Cells(n - 1, 3).Text)
					Next n
					For n = 1 To nShts(i)
						SpY(n, i) = Val(.Cells(n - 1, 4).Text)
					Next n
					For n = 1 To nShts(i)
						SpZ(n, i) = Val(.Cells(n - 1, 5).Text)
					Next n
					For n = 1 To nShts(i)
						tuh(n, i) = Val(.Cells(n - 1, 6).Text)
					Next n
					For n = 1 To nShts(i)
						tfudge(n, i) = Val(.Cells(n - 1, 7).Text)
					Next n
					For n = 1 To nShts(i)
						jccc(n, i) = Val(.Cells(n - 1, 8).Text)
						' Neither test stops the loop, so jaa(i) ends as the last row marked 1 and
						' jbb(i) as the last marked 2. Example: jccc values 0, 1, 0, 2, 1 give jaa
						' = 5 and jbb = 4. With no marks, both stay 0 from the ReDim.
						If jccc(n, i) = 1 Then jaa(i) = n
						If jccc(n, i) = 2 Then jbb(i) = n
					Next n
				End With
				With sprdGeo1.Sheets(0)
					For ip = 1 To nPhns(i)
						' Geophone grid columns 0 to 2 hold elevation, X and Y. Each shot then
						' takes a pair of columns after them.
						PhnElv(ip, i) = Val(.Cells(ip - 1, 0).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnX(ip, i) = Val(.Cells(ip - 1, 1).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnY(ip, i) = Val(.Cells(ip - 1, 2).Text)
					Next ip
					nc = 3
					' kd restarts at -1 for every spread, so each grid's first shot pair starts at
					' column 3.
					kd = -1
					For n = 1 To nShts(i)
						For ip = 1 To nPhns(i)
							' The column is n + nc + kd with kd rising by one per shot, which
							' works out to 2n + 1 for the time and 2n + 2 for the layer. Shot 1
							' reads columns 3 and 4, shot 2 reads 5 and 6, and shot 3 reads 7 and
							' 8.
							ArrTm(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd).Text)
						Next ip
						For ip = 1 To nPhns(i)
							PhnLay(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd + 1).Text)
						Next ip
						' This step must run once per shot; skipping it would make consecutive
						' shots read overlapping columns.
						kd = kd + 1
					Next n
				End With
			' With two spreads, spread 1 loads exactly as in the one-spread case and spread 2
			' follows with i = 2.
			Case 2
				'spread 1
				i = 1
				xshift(i) = Val(editXshft1.Text)
				With sprdShot1.Sheets(0)
					For n = 1 To nShts(i)
						ShtSym(n, i) = .Cells(n - 1, 0).Text
					Next n
					For n = 1 To nShts(i)
						ShtType(n, i) = .Cells(n - 1, 1).Text
					Next n
					For n = 1 To nShts(i)
						SpElv(n, i) = Val(.Cells(n - 1, 2).Text)
					Next n
					For n = 1 To nShts(i)
						SpX(n, i) = Val(.Cells(n - 1, 3).Text)
					Next n
					For n = 1 To nShts(i)
						SpY(n, i) = Val(.Cells(n - 1, 4).Text)
					Next n
					For n = 1 To nShts(i)
						SpZ(n, i) = Val(.Cells(n - 1, 5).Text)
					Next n
					For n = 1 To nShts(i)
						tuh(n, i) = Val(.Cells(n - 1, 6).Text)
					Next n
					For n = 1 To nShts(i)
						tfudge(n, i) = Val(.Cells(n - 1, 7).Text)
					Next n
					For n = 1 To nShts(i)
						' jccc values other than 1 and 2 are stored but select no shot.
						jccc(n, i) = Val(.Cells(n - 1, 8).Text)
						If jccc(n, i) = 1 Then jaa(i) = n
						If jccc(n, i) = 2 Then jbb(i) = n
					Next n
				End With
				With sprdGeo1.Sheets(0)
					For ip = 1 To nPhns(i)
						PhnElv(ip, i) = Val(.Cells(ip - 1, 0).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnX(ip, i) = Val(.Cells(ip - 1, 1).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnY(ip, i) = Val(.Cells(ip - 1, 2).Text)
					Next ip
					nc = 3
					kd = -1
					For n = 1 To nShts(i)
						For ip = 1 To nPhns(i)
							ArrTm(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd).Text)
						Next ip
						For ip = 1 To nPhns(i)
							PhnLay(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd + 1).Text)
						Next ip
						kd = kd + 1
					Next n
				End With
				'spread 2
				i = 2
				' Spread 2's shift comes from its own box and overwrites the value read from tab
				' page 2.
				xshift(i) = Val(editXshft2.Text)
				With sprdShot2.Sheets(0)
					For n = 1 To nShts(i)
						ShtSym(n, i) = .Cells(n - 1, 0).Text
					Next n
					For n = 1 To nShts(i)
						ShtType(n, i) = .Cells(n - 1, 1).Text
					Next n
					For n = 1 To nShts(i)
						SpElv(n, i) = Val(.Cells(n - 1, 2).Text)
					Next n
					For n = 1 To nShts(i)
						SpX(n, i) = Val(.Cells(n - 1, 3).Text)
					Next n
					For n = 1 To nShts(i)
						SpY(n, i) = Val(.Cells(n - 1, 4).Text)
					Next n
					For n = 1 To nShts(i)
						SpZ(n, i) = Val(.Cells(n - 1, 5).Text)
					Next n
					For n = 1 To nShts(i)
						tuh(n, i) = Val(.Cells(n - 1, 6).Text)
					Next n
					For n = 1 To nShts(i)
						tfudge(n, i) = Val(.Cells(n - 1, 7).Text)
					Next n
					For n = 1 To nShts(i)
						jccc(n, i) = Val(.Cells(n - 1, 8).Text)
						If jccc(n, i) = 1 Then jaa(i) = n
						If jccc(n, i) = 2 Then jbb(i) = n
					Next n
				End With
				With sprdGeo2.Sheets(0)
					' Spread 2's geophones fill column 2 of the spread dimension. Rows beyond its
					' count keep the zeros from the ReDim.
					For ip = 1 To nPhns(i)
						PhnElv(ip, i) = Val(.Cells(ip - 1, 0).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnX(ip, i) = Val(.Cells(ip - 1, 1).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnY(ip, i) = Val(.Cells(ip - 1, 2).Text)
					Next ip
					nc = 3
					kd = -1
					For n = 1 To nShts(i)
						For ip = 1 To nPhns(i)
							' The same 2n + 1 and 2n + 2 column pattern holds in spread 2's
							' geophone grid.
							ArrTm(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd).Text)
						Next ip
						For ip = 1 To nPhns(i)
							PhnLay(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd + 1).Text)
						Next ip
						kd = kd + 1
					Next n
				End With
			' Three spreads: spreads 1 and 2 load as before, then spread 3.
			Case 3
				'spread 1
				i = 1
				xshift(i) = Val(editXshft1.Text)
				With sprdShot1.Sheets(0)
					For n = 1 To nShts(i)
						ShtSym(n, i) = .Cells(n - 1, 0).Text
					Next n
					For n = 1 To nShts(i)
						ShtType(n, i) = .Cells(n - 1, 1).Text
					Next n
					For n = 1 To nShts(i)
						SpElv(n, i) = Val(.Cells(n - 1, 2).Text)
					Next n
					For n = 1 To nShts(i)
						SpX(n, i) = Val(.Cells(n - 1, 3).Text)
					Next n
					For n = 1 To nShts(i)
						SpY(n, i) = Val(.Cells(n - 1, 4).Text)
					Next n
					For n = 1 To nShts(i)
						SpZ(n, i) = Val(.Cells(n - 1, 5).Text)
					Next n
					For n = 1 To nShts(i)
						tuh(n, i) = Val(.Cells(n - 1, 6).Text)
					Next n
					For n = 1 To nShts(i)
						tfudge(n, i) = Val(.Cells(n - 1, 7).Text)
					Next n
					For n = 1 To nShts(i)
						jccc(n, i) = Val(.Cells(n - 1, 8).Text)
						If jccc(n, i) = 1 Then jaa(i) = n
						If jccc(n, i) = 2 Then jbb(i) = n
					Next n
				End With
				With sprdGeo1.Sheets(0)
					For ip = 1 To nPhns(i)
						PhnElv(ip, i) = Val(.Cells(ip - 1, 0).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnX(ip, i) = Val(.Cells(ip - 1, 1).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnY(ip, i) = Val(.Cells(ip - 1, 2).Text)
					Next ip
					nc = 3
					kd = -1
					For n = 1 To nShts(i)
						For ip = 1 To nPhns(i)
							ArrTm(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd).Text)
						Next ip
						For ip = 1 To nPhns(i)
							PhnLay(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd + 1).Text)
						Next ip
						kd = kd + 1
					Next n
				End With
				'spread 2
				i = 2
				xshift(i) = Val(editXshft2.Text)
				With sprdShot2.Sheets(0)
					For n = 1 To nShts(i)
						ShtSym(n, i) = .Cells(n - 1, 0).Text
					Next n
					For n = 1 To nShts(i)
						ShtType(n, i) = .Cells(n - 1, 1).Text
					Next n
					For n = 1 To nShts(i)
						SpElv(n, i) = Val(.Cells(n - 1, 2).Text)
					Next n
					For n = 1 To nShts(i)
						SpX(n, i) = Val(.Cells(n - 1, 3).Text)
					Next n
					For n = 1 To nShts(i)
						SpY(n, i) = Val(.Cells(n - 1, 4).Text)
					Next n
					For n = 1 To nShts(i)
						SpZ(n, i) = Val(.Cells(n - 1, 5).Text)
					Next n
					For n = 1 To nShts(i)
						tuh(n, i) = Val(.Cells(n - 1, 6).Text)
					Next n
					For n = 1 To nShts(i)
						tfudge(n, i) = Val(.Cells(n - 1, 7).Text)
					Next n
					For n = 1 To nShts(i)
						jccc(n, i) = Val(.Cells(n - 1, 8).Text)
						If jccc(n, i) = 1 Then jaa(i) = n
						If jccc(n, i) = 2 Then jbb(i) = n
					Next n
				End With
				With sprdGeo2.Sheets(0)
					For ip = 1 To nPhns(i)
						PhnElv(ip, i) = Val(.Cells(ip - 1, 0).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnX(ip, i) = Val(.Cells(ip - 1, 1).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnY(ip, i) = Val(.Cells(ip - 1, 2).Text)
					Next ip
					nc = 3
					kd = -1
					For n = 1 To nShts(i)
						For ip = 1 To nPhns(i)
							ArrTm(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd).Text)
						Next ip
						For ip = 1 To nPhns(i)
							PhnLay(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd + 1).Text)
						Next ip
						kd = kd + 1
					Next n
				End With
				'spread 3
				i = 3
				' From here on, i = 3 selects the spread column of every shared array written
				' below.
				xshift(i) = Val(editXshft3.Text)
				With sprdShot3.Sheets(0)
					For n = 1 To nShts(i)
						ShtSym(n, i) = .Cells(n - 1, 0).Text
					Next n
					For n = 1 To nShts(i)
						ShtType(n, i) = .Cells(n - 1, 1).Text
					Next n
					For n = 1 To nShts(i)
						SpElv(n, i) = Val(.Cells(n - 1, 2).Text)
					Next n
					For n = 1 To nShts(i)
						SpX(n, i) = Val(.Cells(n - 1, 3).Text)
					Next n
					For n = 1 To nShts(i)
						SpY(n, i) = Val(.Cells(n - 1, 4).Text)
					Next n
					For n = 1 To nShts(i)
						SpZ(n, i) = Val(.Cells(n - 1, 5).Text)
					Next n
					For n = 1 To nShts(i)
						tuh(n, i) = Val(.Cells(n - 1, 6).Text)
					Next n
					For n = 1 To nShts(i)
						tfudge(n, i) = Val(.Cells(n - 1, 7).Text)
					Next n
					For n = 1 To nShts(i)
						' Spread 3's marks are tracked on their own: jaa(3) and jbb(3) take no
						' account of marks in other spreads.
						jccc(n, i) = Val(.Cells(n - 1, 8).Text)
						If jccc(n, i) = 1 Then jaa(i) = n
						If jccc(n, i) = 2 Then jbb(i) = n
					Next n
				End With
				With sprdGeo3.Sheets(0)
					For ip = 1 To nPhns(i)
						PhnElv(ip, i) = Val(.Cells(ip - 1, 0).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnX(ip, i) = Val(.Cells(ip - 1, 1).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnY(ip, i) = Val(.Cells(ip - 1, 2).Text)
					Next ip
					nc = 3
					kd = -1
					For n = 1 To nShts(i)
						For ip = 1 To nPhns(i)
							' With nShts(3) = 4, the last pair read is columns 9 and 10.
							ArrTm(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd).Text)
						Next ip
						For ip = 1 To nPhns(i)
							PhnLay(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd + 1).Text)
						Next ip
						kd = kd + 1
					Next n
				End With
			' Four spreads load in order 1 to 4, each from its own grids.
			Case 4
				'spread 1
				i = 1
				xshift(i) = Val(editXshft1.Text)
				With sprdShot1.Sheets(0)
					For n = 1 To nShts(i)
						ShtSym(n, i) = .Cells(n - 1, 0).Text
					Next n
					For n = 1 To nShts(i)
						ShtType(n, i) = .Cells(n - 1, 1).Text
					Next n
					For n = 1 To nShts(i)
						SpElv(n, i) = Val(.Cells(n - 1, 2).Text)
					Next n
					For n = 1 To nShts(i)
						SpX(n, i) = Val(.Cells(n - 1, 3).Text)
					Next n
					For n = 1 To nShts(i)
						SpY(n, i) = Val(.Cells(n - 1, 4).Text)
					Next n
					For n = 1 To nShts(i)
						SpZ(n, i) = Val(.Cells(n - 1, 5).Text)
					Next n
					For n = 1 To nShts(i)
						tuh(n, i) = Val(.Cells(n - 1, 6).Text)
					Next n
					For n = 1 To nShts(i)
						tfudge(n, i) = Val(.Cells(n - 1, 7).Text)
					Next n
					For n = 1 To nShts(i)
						jccc(n, i) = Val(.Cells(n - 1, 8).Text)
						If jccc(n, i) = 1 Then jaa(i) = n
						If jccc(n, i) = 2 Then jbb(i) = n
					Next n
				End With
				With sprdGeo1.Sheets(0)
					For ip = 1 To nPhns(i)
						PhnElv(ip, i) = Val(.Cells(ip - 1, 0).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnX(ip, i) = Val(.Cells(ip - 1, 1).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnY(ip, i) = Val(.Cells(ip - 1, 2).Text)
					Next ip
					nc = 3
					kd = -1
					For n = 1 To nShts(i)
						For ip = 1 To nPhns(i)
							ArrTm(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd).Text)
						Next ip
						For ip = 1 To nPhns(i)
							PhnLay(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd + 1).Text)
						Next ip
						kd = kd + 1
					Next n
				End With
				'spread 2
				i = 2
				xshift(i) = Val(editXshft2.Text)
				With sprdShot2.Sheets(0)
					For n = 1 To nShts(i)
						ShtSym(n, i) = .Cells(n - 1, 0).Text
					Next n
					For n = 1 To nShts(i)
						ShtType(n, i) = .Cells(n - 1, 1).Text
					Next n
					For n = 1 To nShts(i)
						SpElv(n, i) = Val(.Cells(n - 1, 2).Text)
					Next n
					For n = 1 To nShts(i)
						SpX(n, i) = Val(.Cells(n - 1, 3).Text)
					Next n
					For n = 1 To nShts(i)
						SpY(n, i) = Val(.Cells(n - 1, 4).Text)
					Next n
					For n = 1 To nShts(i)
						SpZ(n, i) = Val(.Cells(n - 1, 5).Text)
					Next n
					For n = 1 To nShts(i)
						tuh(n, i) = Val(.Cells(n - 1, 6).Text)
					Next n
					For n = 1 To nShts(i)
						tfudge(n, i) = Val(.Cells(n - 1, 7).Text)
					Next n
					For n = 1 To nShts(i)
						jccc(n, i) = Val(.Cells(n - 1, 8).Text)
						If jccc(n, i) = 1 Then jaa(i) = n
						If jccc(n, i) = 2 Then jbb(i) = n
					Next n
				End With
				With sprdGeo2.Sheets(0)
					For ip = 1 To nPhns(i)
						PhnElv(ip, i) = Val(.Cells(ip - 1, 0).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnX(ip, i) = Val(.Cells(ip - 1, 1).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnY(ip, i) = Val(.Cells(ip - 1, 2).Text)
					Next ip
					nc = 3
					kd = -1
					For n = 1 To nShts(i)
						For ip = 1 To nPhns(i)
							ArrTm(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd).Text)
						Next ip
						For ip = 1 To nPhns(i)
							PhnLay(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd + 1).Text)
						Next ip
						kd = kd + 1
					Next n
				End With
				'spread 3
				i = 3
				xshift(i) = Val(editXshft3.Text)
				With sprdShot3.Sheets(0)
					For n = 1 To nShts(i)
						ShtSym(n, i) = .Cells(n - 1, 0).Text
					Next n
					For n = 1 To nShts(i)
						ShtType(n, i) = .Cells(n - 1, 1).Text
					Next n
					For n = 1 To nShts(i)
						SpElv(n, i) = Val(.Cells(n - 1, 2).Text)
					Next n
					For n = 1 To nShts(i)
						SpX(n, i) = Val(.Cells(n - 1, 3).Text)
					Next n
					For n = 1 To nShts(i)
						SpY(n, i) = Val(.Cells(n - 1, 4).Text)
					Next n
					For n = 1 To nShts(i)
						SpZ(n, i) = Val(.Cells(n - 1, 5).Text)
					Next n
					For n = 1 To nShts(i)
						tuh(n, i) = Val(.Cells(n - 1, 6).Text)
					Next n
					For n = 1 To nShts(i)
						tfudge(n, i) = Val(.Cells(n - 1, 7).Text)
					Next n
					For n = 1 To nShts(i)
						jccc(n, i) = Val(.Cells(n - 1, 8).Text)
						If jccc(n, i) = 1 Then jaa(i) = n
						If jccc(n, i) = 2 Then jbb(i) = n
					Next n
				End With
				With sprdGeo3.Sheets(0)
					For ip = 1 To nPhns(i)
						PhnElv(ip, i) = Val(.Cells(ip - 1, 0).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnX(ip, i) = Val(.Cells(ip - 1, 1).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnY(ip, i) = Val(.Cells(ip - 1, 2).Text)
					Next ip
					nc = 3
					kd = -1
					For n = 1 To nShts(i)
						For ip = 1 To nPhns(i)
							ArrTm(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd).Text)
						Next ip
						For ip = 1 To nPhns(i)
							PhnLay(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd + 1).Text)
						Next ip
						kd = kd + 1
					Next n
				End With
				'spread 4
				i = 4
				' Spread 4's shift box and grids feed index 4 of the shared arrays.
				xshift(i) = Val(editXshft4.Text)
				With sprdShot4.Sheets(0)
					For n = 1 To nShts(i)
						ShtSym(n, i) = .Cells(n - 1, 0).Text
					Next n
					For n = 1 To nShts(i)
						ShtType(n, i) = .Cells(n - 1, 1).Text
					Next n
					For n = 1 To nShts(i)
						SpElv(n, i) = Val(.Cells(n - 1, 2).Text)
					Next n
					For n = 1 To nShts(i)
						SpX(n, i) = Val(.Cells(n - 1, 3).Text)
					Next n
					For n = 1 To nShts(i)
						SpY(n, i) = Val(.Cells(n - 1, 4).Text)
					Next n
					For n = 1 To nShts(i)
						SpZ(n, i) = Val(.Cells(n - 1, 5).Text)
					Next n
					For n = 1 To nShts(i)
						tuh(n, i) = Val(.Cells(n - 1, 6).Text)
					Next n
					For n = 1 To nShts(i)
						tfudge(n, i) = Val(.Cells(n - 1, 7).Text)
					Next n
					For n = 1 To nShts(i)
						' A shot row marked both ways cannot happen, since each cell holds one
						' value; the 1 and 2 tests are exclusive per row.
						jccc(n, i) = Val(.Cells(n - 1, 8).Text)
						If jccc(n, i) = 1 Then jaa(i) = n
						If jccc(n, i) = 2 Then jbb(i) = n
					Next n
				End With
				With sprdGeo4.Sheets(0)
					For ip = 1 To nPhns(i)
						PhnElv(ip, i) = Val(.Cells(ip - 1, 0).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnX(ip, i) = Val(.Cells(ip - 1, 1).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnY(ip, i) = Val(.Cells(ip - 1, 2).Text)
					Next ip
					nc = 3
					kd = -1
					For n = 1 To nShts(i)
						For ip = 1 To nPhns(i)
							' Spread 4's arrival times fill ArrTm(ip, n, 4) for each geophone ip
							' and shot n within its counts.
							ArrTm(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd).Text)
						Next ip
						For ip = 1 To nPhns(i)
							PhnLay(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd + 1).Text)
						Next ip
						kd = kd + 1
					Next n
				End With
			' Five spreads: each of spreads 1 to 5 loads with the same block.
			Case 5
				'spread 1
				i = 1
				xshift(i) = Val(editXshft1.Text)
				With sprdShot1.Sheets(0)
					For n = 1 To nShts(i)
						ShtSym(n, i) = .Cells(n - 1, 0).Text
					Next n
					For n = 1 To nShts(i)
						ShtType(n, i) = .Cells(n - 1, 1).Text
					Next n
					For n = 1 To nShts(i)
						SpElv(n, i) = Val(.Cells(n - 1, 2).Text)
					Next n
					For n = 1 To nShts(i)
						SpX(n, i) = Val(.Cells(n - 1, 3).Text)
					Next n
					For n = 1 To nShts(i)
						SpY(n, i) = Val(.Cells(n - 1, 4).Text)
					Next n
					For n = 1 To nShts(i)
						SpZ(n, i) = Val(.Cells(n - 1, 5).Text)
					Next n
					For n = 1 To nShts(i)
						tuh(n, i) = Val(.Cells(n - 1, 6).Text)
					Next n
					For n = 1 To nShts(i)
						tfudge(n, i) = Val(.Cells(n - 1, 7).Text)
					Next n
					For n = 1 To nShts(i)
						jccc(n, i) = Val(.Cells(n - 1, 8).Text)
						If jccc(n, i) = 1 Then jaa(i) = n
						If jccc(n, i) = 2 Then jbb(i) = n
					Next n
				End With
				' In the five-spread case, spread 1's geophones still come from sprdGeo1, matching
				' the other cases.
				With sprdGeo1.Sheets(0)
					For ip = 1 To nPhns(i)
						PhnElv(ip, i) = Val(.Cells(ip - 1, 0).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnX(ip, i) = Val(.Cells(ip - 1, 1).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnY(ip, i) = Val(.Cells(ip - 1, 2).Text)
					Next ip
					nc = 3
					kd = -1
					For n = 1 To nShts(i)
						For ip = 1 To nPhns(i)
							ArrTm(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd).Text)
						Next ip
						For ip = 1 To nPhns(i)
							PhnLay(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd + 1).Text)
						Next ip
						kd = kd + 1
					Next n
				End With
				'spread 2
				i = 2
				xshift(i) = Val(editXshft2.Text)
				With sprdShot2.Sheets(0)
					For n = 1 To nShts(i)
						ShtSym(n, i) = .Cells(n - 1, 0).Text
					Next n
					For n = 1 To nShts(i)
						ShtType(n, i) = .Cells(n - 1, 1).Text
					Next n
					For n = 1 To nShts(i)
						SpElv(n, i) = Val(.Cells(n - 1, 2).Text)
					Next n
					For n = 1 To nShts(i)
						SpX(n, i) = Val(.Cells(n - 1, 3).Text)
					Next n
					For n = 1 To nShts(i)
						SpY(n, i) = Val(.Cells(n - 1, 4).Text)
					Next n
					For n = 1 To nShts(i)
						SpZ(n, i) = Val(.Cells(n - 1, 5).Text)
					Next n
					For n = 1 To nShts(i)
						tuh(n, i) = Val(.Cells(n - 1, 6).Text)
					Next n
					For n = 1 To nShts(i)
						tfudge(n, i) = Val(.Cells(n - 1, 7).Text)
					Next n
					For n = 1 To nShts(i)
						jccc(n, i) = Val(.Cells(n - 1, 8).Text)
						If jccc(n, i) = 1 Then jaa(i) = n
						If jccc(n, i) = 2 Then jbb(i) = n
					Next n
				End With
				With sprdGeo2.Sheets(0)
					For ip = 1 To nPhns(i)
						PhnElv(ip, i) = Val(.Cells(ip - 1, 0).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnX(ip, i) = Val(.Cells(ip - 1, 1).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnY(ip, i) = Val(.Cells(ip - 1, 2).Text)
					Next ip
					nc = 3
					kd = -1
					For n = 1 To nShts(i)
						For ip = 1 To nPhns(i)
							ArrTm(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd).Text)
						Next ip
						For ip = 1 To nPhns(i)
							PhnLay(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd + 1).Text)
						Next ip
						kd = kd + 1
					Next n
				End With
				'spread 3
				i = 3
				' Spread 3 writes index 3 here. The shared arrays were sized for all spreads
				' before any loading began.
				xshift(i) = Val(editXshft3.Text)
				With sprdShot3.Sheets(0)
					For n = 1 To nShts(i)
						ShtSym(n, i) = .Cells(n - 1, 0).Text
					Next n
					For n = 1 To nShts(i)
						ShtType(n, i) = .Cells(n - 1, 1).Text
					Next n
					For n = 1 To nShts(i)
						SpElv(n, i) = Val(.Cells(n - 1, 2).Text)
					Next n
					For n = 1 To nShts(i)
						SpX(n, i) = Val(.Cells(n - 1, 3).Text)
					Next n
					For n = 1 To nShts(i)
						SpY(n, i) = Val(.Cells(n - 1, 4).Text)
					Next n
					For n = 1 To nShts(i)
						SpZ(n, i) = Val(.Cells(n - 1, 5).Text)
					Next n
					For n = 1 To nShts(i)
						tuh(n, i) = Val(.Cells(n - 1, 6).Text)
					Next n
					For n = 1 To nShts(i)
						tfudge(n, i) = Val(.Cells(n - 1, 7).Text)
					Next n
					For n = 1 To nShts(i)
						jccc(n, i) = Val(.Cells(n - 1, 8).Text)
						If jccc(n, i) = 1 Then jaa(i) = n
						If jccc(n, i) = 2 Then jbb(i) = n
					Next n
				End With
				With sprdGeo3.Sheets(0)
					For ip = 1 To nPhns(i)
						PhnElv(ip, i) = Val(.Cells(ip - 1, 0).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnX(ip, i) = Val(.Cells(ip - 1, 1).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnY(ip, i) = Val(.Cells(ip - 1, 2).Text)
					Next ip
					nc = 3
					kd = -1
					For n = 1 To nShts(i)
						For ip = 1 To nPhns(i)
							ArrTm(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd).Text)
						Next ip
						For ip = 1 To nPhns(i)
							PhnLay(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd + 1).Text)
						Next ip
						kd = kd + 1
					Next n
				End With
				'spread 4
				i = 4
				' Spread 4's shift is read from editXshft4 and stored at index 4.
				xshift(i) = Val(editXshft4.Text)
				With sprdShot4.Sheets(0)
					For n = 1 To nShts(i)
						ShtSym(n, i) = .Cells(n - 1, 0).Text
					Next n
					For n = 1 To nShts(i)
						ShtType(n, i) = .Cells(n - 1, 1).Text
					Next n
					For n = 1 To nShts(i)
						SpElv(n, i) = Val(.Cells(n - 1, 2).Text)
					Next n
					For n = 1 To nShts(i)
						SpX(n, i) = Val(.Cells(n - 1, 3).Text)
					Next n
					For n = 1 To nShts(i)
						SpY(n, i) = Val(.Cells(n - 1, 4).Text)
					Next n
					For n = 1 To nShts(i)
						SpZ(n, i) = Val(.Cells(n - 1, 5).Text)
					Next n
					For n = 1 To nShts(i)
						tuh(n, i) = Val(.Cells(n - 1, 6).Text)
					Next n
					For n = 1 To nShts(i)
						tfudge(n, i) = Val(.Cells(n - 1, 7).Text)
					Next n
					For n = 1 To nShts(i)
						jccc(n, i) = Val(.Cells(n - 1, 8).Text)
						If jccc(n, i) = 1 Then jaa(i) = n
						If jccc(n, i) = 2 Then jbb(i) = n
					Next n
				End With
				With sprdGeo4.Sheets(0)
					For ip = 1 To nPhns(i)
						PhnElv(ip, i) = Val(.Cells(ip - 1, 0).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnX(ip, i) = Val(.Cells(ip - 1, 1).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnY(ip, i) = Val(.Cells(ip - 1, 2).Text)
					Next ip
					nc = 3
					kd = -1
					For n = 1 To nShts(i)
						For ip = 1 To nPhns(i)
							ArrTm(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd).Text)
						Next ip
						For ip = 1 To nPhns(i)
							PhnLay(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd + 1).Text)
						Next ip
						kd = kd + 1
					Next n
				End With
				'spread 5
				i = 5
				' Spread 5 is the last block; its index 5 is reachable only because the arrays
				' were sized with nSprds = 5.
				xshift(i) = Val(editXshft5.Text)
				With sprdShot5.Sheets(0)
					For n = 1 To nShts(i)
						ShtSym(n, i) = .Cells(n - 1, 0).Text
					Next n
					For n = 1 To nShts(i)
						ShtType(n, i) = .Cells(n - 1, 1).Text
					Next n
					For n = 1 To nShts(i)
						SpElv(n, i) = Val(.Cells(n - 1, 2).Text)
					Next n
					For n = 1 To nShts(i)
						SpX(n, i) = Val(.Cells(n - 1, 3).Text)
					Next n
					For n = 1 To nShts(i)
						SpY(n, i) = Val(.Cells(n - 1, 4).Text)
					Next n
					For n = 1 To nShts(i)
						SpZ(n, i) = Val(.Cells(n - 1, 5).Text)
					Next n
					For n = 1 To nShts(i)
						tuh(n, i) = Val(.Cells(n - 1, 6).Text)
					Next n
					For n = 1 To nShts(i)
						tfudge(n, i) = Val(.Cells(n - 1, 7).Text)
					Next n
					For n = 1 To nShts(i)
						' jaa(5) and jbb(5) follow the same last-mark rule as the other spreads.
						jccc(n, i) = Val(.Cells(n - 1, 8).Text)
						If jccc(n, i) = 1 Then jaa(i) = n
						If jccc(n, i) = 2 Then jbb(i) = n
					Next n
				End With
				With sprdGeo5.Sheets(0)
					For ip = 1 To nPhns(i)
						PhnElv(ip, i) = Val(.Cells(ip - 1, 0).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnX(ip, i) = Val(.Cells(ip - 1, 1).Text)
					Next ip
					For ip = 1 To nPhns(i)
						PhnY(ip, i) = Val(.Cells(ip - 1, 2).Text)
					Next ip
					nc = 3
					kd = -1
					For n = 1 To nShts(i)
						For ip = 1 To nPhns(i)
							' The last loop fills spread 5's arrival times, and the loop below it
							' fills the matching layer numbers from the adjacent column.
							ArrTm(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd).Text)
						Next ip
						For ip = 1 To nPhns(i)
							PhnLay(ip, n, i) = Val(.Cells(ip - 1, n + nc + kd + 1).Text)
						Next ip
						kd = kd + 1
					Next n
				End With
		End Select
		' The flag is set only on this path, after every array has been filled. Any earlier Exit
		' Sub leaves it unchanged.
		PrevDataInput = True
		' Closing comes last, so every step above can still read the form's controls.
		Me.Close()
	End Sub
#End Region 
End Class
