' Traces a ray upward from a point on a refractor, through dipping layer interfaces, to the
' elevation e0. It moves the ray's start point until the ray comes out at the target x0, and it
' also stretches a segment's end point to take up a time correction. rayup first finds the
' refractor segment under the start point and sets a launch angle. It then loops: it intersects
' the next interface, steps across segments or spreads when the hit falls outside the current
' segment, bends the ray by Snell's law and adds travel time, until it reaches layer l0. The
' emergence miss drives a few retries, by shift or by secant, and the best try is kept as a
' fallback. Results go back through ByRef arguments, and each segment's time goes through the
' shared t.
Option Strict Off
Option Explicit On
Partial Public Class frmRunSIP
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' On exit, xl, el and tl hold the ray's start point on layer ll and its total time. xll, ell
	''' and tll hold the end point and a time that leaves out layer L-1 when ll equals L. An input
	''' tll below big selects a critical-angle launch; otherwise the launch follows the line from
	''' (xsp(j,m), es(j,m)). i = 2 mirrors the launch direction.
	''' </summary>
	Private Sub rayup(ByRef L As Integer, ByRef ll As Integer, ByRef l0 As Integer, ByRef j As Integer, ByRef m As Integer, ByRef i As Integer, ByRef x0 As Single, ByRef e0 As Single, ByRef xll As Single, ByRef ell As Single, ByRef tll As Single, ByRef xl As Single, ByRef el As Single, ByRef tl As Single, ByRef bll As Single)
		Dim xllBest, tllBest, xlBest, tlBest, ellBest, elBest As Single
		Dim xStart, xEnd, eStart, eEnd, slpStart, slp, dipv, tmp As Single
		Dim dirSin, sinB, tanB, slpRay, bRay, xprp, bIntf, ePrp, slpOut, lnext, slpFixed As Single
		Dim miss1, miss2, missBest As Single
		Dim xStart1, xEnd1, eStart1, eEnd1, tl1, tll1, slp1 As Single
		Dim xStart2, xEnd2, eStart2, eEnd2, tl2, tll2, slp2 As Single
		Dim isprd, ilay, ilayUp, idir, iend, ix1, ix2, nseg, ndip, jlo, jhi, iter As Integer
		' The ray walks into other spreads, so their counts stay local and the caller keeps its own.
		Dim jn, kn As Integer
		Dim msg, fIter, f1, f2, f3, f4, f5, f6, f7, f8 As String
		Dim eps As Single = 0.000001

		iter = 0
		xllBest = xll
		tllBest = tll
		xlBest = xl
		tlBest = tl
		' When the refractor is layer L itself, the search starts from the given xl.
		If L = ll Then xll = xl
10:
		' The secant retry at 510 jumps to label 20 and skips this reset, so its interpolated
		' starting slope is kept.
		slpFixed = 0
20:
		xStart = xll
		xEnd = xll
		tll = 0
		tl = 0
		isprd = m
		ilay = ll
		' The ray travels in layer ilay. The erp values at index ilayUp give the interface above
		' that layer; at the start, that interface is the refractor.
		ilayUp = ilay - 1
		' idir records the last step between segments or spreads (-1 back, +1 forward), so a
		' search that overshoots does not step back and forth forever. iend marks a start before
		' the first spread (1) or beyond the last (2).
		idir = 0
		iend = 0
		If bll <> 0 Then slp = bll

		' Locate the starting point on the refractor
30:
		kn = nnPhns(isprd)
		nseg = kn - 1
		ix1 = 1
		ix2 = 2
		If xll < xg(1, isprd) Then GoTo 40
		ix1 = kn - 1
		ix2 = kn
		If xll > xg(kn, isprd) Then GoTo 70
		For ix1 = 1 To nseg
			ix2 = ix1 + 1
			If xll <= xg(ix2, isprd) Then GoTo 90
		Next
		GoTo 80
40:
		If isprd <> 1 Then
			' Reaching here after a forward step means xll lies in the gap between spreads, so the
			' first segment of this spread is extended.
			If idir > 0 Then GoTo 90
			idir = -1
			isprd = isprd - 1
			GoTo 30
		End If
		' Before the first spread
		If bll = 0 And idip = 0 Then
			' The extrapolation slope comes from dip over roughly the first half of the spread,
			' stretched to six points where possible. For example, kn = 8 gives ndip = 4, which is
			' raised to 6.
			ndip = CInt(kn / 2)
			ix1 = 1
			ix2 = 2
			If ndip - ix1 < 5 Then ndip = ix1 + 5
			If ndip > kn Then ndip = kn
			dip(ilayUp, isprd, ix1, ndip, ix1, dipv, slp)
		End If
		If jjoff <> 0 Then
			jhi = ja(1)
			' With jjoff set, the elevation comes from ers between the two shot entries that
			' bracket xll, instead of from a slope.
			If Not (xll >= xsp(jhi, 1) Or jhi <= 1) Then
				Do
					jlo = jhi - 1
					If xll >= xsp(jlo, 1) Or jlo = 1 Then Exit Do
					jhi = jhi - 1
				Loop
				ell = terp(xsp(jlo, 1), ers(jlo, 1, ilayUp), xsp(jhi, 1), ers(jhi, 1, ilayUp), xll)
				GoTo 50
			End If
		End If
		If idip <> 0 And bll = 0 Then slp = slope
		If slp > blim Then slp = blim
		If slp < -blim Then slp = -blim
		ell = erp(ix1, isprd, ilayUp) + slp * (xll - xg(ix1, isprd))
50:
		iend = 1
		GoTo 100
70:
		If isprd = nnSprds Then GoTo 60
		If idir < 0 Then GoTo 90
		idir = 1
		isprd = isprd + 1
		GoTo 30
60:
		' Beyond the last spread
		If bll = 0 And idip = 0 Then
			' Mirrors the front end. For example, kn = 8 gives ndip = 5, and because 8 - 5 < 5 it
			' becomes 3, so points 3 through 8 are used.
			ndip = CInt(kn / 2 + 1)
			ix1 = kn - 1
			ix2 = kn
			If ix2 - ndip < 5 Then ndip = ix2 - 5
			If ndip < 1 Then ndip = 1
			dip(ilayUp, isprd, ndip, ix2, ix2, dipv, slp)
		End If
		If jjoff <> 0 Then
			jn = nnShts(nnSprds)
			jlo = jb(nnSprds)
			If Not (xll <= xsp(jlo, nnSprds) Or jlo >= jn) Then
				Do
					jhi = jlo + 1
					If xll <= xsp(jhi, nnSprds) Or jhi = jn Then Exit Do
					jlo = jlo + 1
				Loop
				ell = terp(xsp(jlo, nnSprds), ers(jlo, nnSprds, ilayUp), xsp(jhi, nnSprds), ers(jhi, nnSprds, ilayUp), xll)
				GoTo 65
			End If
		End If
		If idip <> 0 And bll = 0 Then slp = slope
		If slp > blim Then slp = blim
		If slp < -blim Then slp = -blim
		ell = erp(ix2, isprd, ilayUp) + slp * (xll - xg(ix2, isprd))
65:
		iend = 2
		GoTo 100
80:
		ix1 = kn - 1
		ix2 = kn
90:
		ell = terp(xg(ix1, isprd), erp(ix1, isprd, ilayUp), xg(ix2, isprd), erp(ix2, isprd, ilayUp), xll)
100:
		el = ell
		eStart = ell
		eEnd = ell
		If iter = 0 Then
			ellBest = ell
			elBest = ell
		End If
		' Slope of the refractor at the starting point
		If bll <> 0 Then
			slp = bll
		ElseIf slpFixed = 0 Then
			tmp = xg(ix2, isprd) - xg(ix1, isprd)
			If tmp <= 0.1 Then
				slp = slope
				GoTo 110
			End If
			' At an end (iend not 0), slp keeps the extrapolation slope set above.
			If iend = 0 Then slp = (erp(ix2, isprd, ilayUp) - erp(ix1, isprd, ilayUp)) / tmp
			If slp > blim Then slp = blim
			If slp < -blim Then slp = -blim
		End If
110:
		slpStart = slp
		If tllBest < big Then GoTo 120
		tmp = Math.Sqrt(((xll - xsp(j, m)) ^ 2 + (ell - es(j, m)) ^ 2) * (1 + slp ^ 2))
		If tmp < 0.001 Then GoTo 120
		' The cross product over the product of lengths gives the sine of the angle between the
		' line to the start point and the refractor. Snell's law then turns it into the launch
		' angle.
		dirSin = (ell - es(j, m) - slp * (xll - xsp(j, m))) / tmp
		' A coincident point (checked just above) or a near-grazing line falls back to the
		' critical angle.
		If Math.Abs(dirSin) > 0.999 Then GoTo 120
		sinB = dirSin * vva(isprd, ilayUp) / vha(isprd, L)
		tanB = sinB / Math.Sqrt(1 - sinB ^ 2)
		GoTo 130
120:
		' This is the critical angle: sinB = vva/vha, written as a tangent.
		tanB = vva(isprd, ilayUp) / Math.Sqrt(vha(isprd, L) ^ 2 - vva(isprd, ilayUp) ^ 2)
130:
		If i = 2 Then tanB = -tanB

		' Trace the ray up through the layers
140:
		' slpRay is the slope in the x-e plane of a ray at angle B from the refractor normal. When
		' tanB equals slp the ray is vertical, and label 300 handles that case.
		tmp = tanB - slp
		ilayUp = ilayUp - 1
		ilay = ilay - 1
		If Math.Abs(tmp) < eps Then GoTo 300
		slpRay = (tanB * slp + 1.0) / tmp
		bRay = ell - slpRay * xll
		If ilay > l0 Then GoTo 160
		' The ray has reached the top layer, so it meets the level e0.
		xprp = (e0 - bRay) / slpRay
		t = Math.Sqrt((xprp - xll) ^ 2 + (e0 - ell) ^ 2) / vva(isprd, ilay)
		If e0 > ell Then GoTo 155
150:
		' If e0 is not above the point, a token time is charged, scaled by the velocity ratio of
		' the two layers.
		t = 0.00001
		lnext = ilay + 1
		t = t * vva(isprd, ilay) / vva(isprd, CInt(lnext))
155:
		tll = tll + t
		tl = tl + t
		GoTo 400
160:
		idir = 0
170:
		If bll <> 0 Then GoTo 230
		tmp = xg(ix2, isprd) - xg(ix1, isprd)
		If tmp <= 0.1 Then
			slp = slope
			GoTo 230
		End If
		If iend = 0 Then GoTo 220
		If idip <> 0 Then
			slp = slope
			GoTo 230
		End If
		If iend = 2 Then GoTo 200
180:
		' Setting ix1 equal to ix2 marks a single-point extrapolation, which also turns off the
		' segment-range test after the intersection.
		ndip = CInt(kn / 2)
		ix1 = 1
		ix2 = 1
		If ndip - ix1 < 5 Then ndip = ix1 + 5
		If ndip > kn Then ndip = kn
		dip(ilayUp, isprd, ix1, ndip, ix1, dipv, slp)
		If jjoff = 0 Or idir = 0 Then GoTo 230
		jhi = ja(1)
		If xprp >= xsp(jhi, 1) Or jhi <= 1 Then GoTo 230
		Do
			jlo = jhi - 1
			If xprp >= xsp(jlo, 1) Or jlo = 1 Then Exit Do
			jhi = jlo
		Loop
190:
		' The interface slope comes from the shot elevations in ers bracketing xprp.
		slp = (ers(jhi, isprd, ilayUp) - ers(jlo, isprd, ilayUp)) / (xsp(jhi, isprd) - xsp(jlo, isprd))
		GoTo 230
200:
		ndip = CInt(kn / 2 + 1)
		ix1 = kn
		ix2 = kn
		If ix2 - ndip < 5 Then ndip = ix2 - 5
		If ndip < 1 Then ndip = 1
		dip(ilayUp, isprd, ndip, ix2, ix2, dipv, slp)
		If jjoff = 0 Or idir = 0 Then GoTo 230
		jn = nnShts(nnSprds)
		jlo = jb(nnSprds)
		If xprp <= xsp(jlo, nnSprds) Or jlo >= jn Then GoTo 230
		Do
			jhi = jlo + 1
			If xprp <= xsp(jhi, nnSprds) Or jhi = jn Then GoTo 190
			jlo = jhi
		Loop
220:
		slp = (erp(ix2, isprd, ilayUp) - erp(ix1, isprd, ilayUp)) / tmp
230:
		If slp > blim Then slp = blim
		If slp < -blim Then slp = -blim
		bIntf = erp(ix1, isprd, ilayUp) - slp * xg(ix1, isprd)
		tmp = slpRay - slp
		' When the ray runs parallel to the interface, the step direction comes from the sign of
		' the ray slope, or from i when that slope is zero.
		If Math.Abs(tmp) < eps Then
			If slpRay < 0 Then GoTo 270
			If slpRay <> 0 AndAlso slpRay > 0 Then GoTo 280
			If i = 1 Then GoTo 280
			If i = 2 Then GoTo 270
		End If
		' This is the x where the ray line meets the interface line.
		xprp = (bIntf - bRay) / tmp
		If ix1 <> ix2 Then
			' A hit outside the current segment moves the search one segment or spread left (270)
			' or right (280).
			If xprp < xg(ix1, isprd) Then GoTo 270
			If xprp > xg(ix2, isprd) Then GoTo 280
		End If
240:
		' Refract the ray at the interface
		ePrp = bIntf + slp * xprp
		If Math.Abs(slpRay) < eps Then
			If slpRay >= 0 Then slpRay = Math.Abs(eps)
			If slpRay < 0 Then slpRay = -1.0 * Math.Abs(eps)
		End If
		If slp > blim Then slp = blim
		If slp < -blim Then slp = -blim
		tmp = 1.0 - slp / slpRay
		If Math.Abs(tmp) < eps Then GoTo 500
		' slpOut is the tangent of the angle between the ray and the interface normal, used for
		' refraction at 341.
		slpOut = (slp + 1.0 / slpRay) / tmp
		t = Math.Sqrt((xprp - xll) ^ 2 + (ePrp - ell) ^ 2) / vva(isprd, ilay)
250:
		tl = tl + t
		' tl takes every segment. When ll equals L, the segment in layer L-1 is left out of tll,
		' and its top becomes xEnd/eEnd.
		If ll = L And ilay = L - 1 Then GoTo 320
		tll = tll + t
		GoTo 330
270:
		' If the search has already moved right, it accepts this segment so it cannot swing back.
		If idir > 0 Then GoTo 240
		If ix1 <> 1 Then
			ix2 = ix1
			ix1 = ix2 - 1
			idir = -1
			GoTo 170
		End If
		If isprd <> 1 Then
			isprd = isprd - 1
			kn = nnPhns(isprd)
			ix2 = kn
			ix1 = ix2 - 1
			idir = -1
			GoTo 170
		End If
		' Past the first spread's first segment, the search switches to extrapolation.
		idir = 1
		iend = 1
		GoTo 180
280:
		If idir < 0 Then GoTo 240
		If ix2 <> kn Then
			ix1 = ix2
			ix2 = ix1 + 1
			idir = 1
			GoTo 170
		End If
		If isprd <> nnSprds Then
			isprd = isprd + 1
			kn = nnPhns(isprd)
			ix1 = 1
			ix2 = 2
			idir = 1
			GoTo 170
		End If
		idir = -1
		iend = 2
		GoTo 200
300:
		' Ray parallel to the refractor
		xprp = xll
		' The ray is vertical, so the interface or surface is met directly above xll.
		If ilay <= l0 Then
			t = (e0 - ell) / vva(isprd, ilay)
			If Not (t <= 0) Then GoTo 155
			GoTo 150
		End If
		If bll = 0 Then
			tmp = xg(ix2, isprd) - xg(ix1, isprd)
			If tmp <= 0.1 Then
				slp = slope
				GoTo 310
			End If
			slp = (erp(ix2, isprd, ilayUp) - erp(ix1, isprd, ilayUp)) / tmp
			If slp > blim Then slp = blim
			If slp < -blim Then slp = -blim
		End If
310:
		bIntf = erp(ix1, isprd, ilayUp) - slp * xg(ix1, isprd)
		ePrp = bIntf + slp * xprp
		slpOut = slp
		t = (ePrp - ell) / vva(isprd, ilay)
		GoTo 250
320:
		xEnd = xprp
		eEnd = ePrp
		ellBest = ePrp
330:
		xll = xprp
		ell = ePrp
		' Snell's law applies across the interface: the sine of the angle in the upper layer is
		' the lower sine times vva(upper)/vva(lower).
		sinB = vva(isprd, ilayUp) * slpOut / (Math.Sqrt(1 + slpOut ^ 2) * vva(isprd, ilay))
		tanB = sinB / Math.Sqrt(1 - sinB ^ 2)
		GoTo 140

		' Compare the emergence point with the target
400:
		' After the first try, only the start is shifted, by the miss.
		If iter <= 0 Then
			iter = iter + 1
			miss1 = x0 - xprp
			xEnd1 = xEnd
			xStart1 = xStart
			eStart1 = eStart
			eEnd1 = eEnd
			tl1 = tl
			tll1 = tll
			slp1 = slpStart
			missBest = Math.Abs(miss1)
			If itrace <> 0 Then
				fIter = Format(iter, "#0")
				f1 = Format(xprp, "######0.0")
				f2 = Format(xEnd, "######0.0")
				f3 = Format(eEnd, "######0.0")
				f4 = Format(tll, "######0.0")
				f5 = Format(xStart, "######0.0")
				f6 = Format(eStart, "######0.0")
				f7 = Format(tl, "######0.0")
				f8 = Format(miss1, "############0.0")
				PrintLine(2, TAB(23), "ray" & fIter & f1, SPC(9), f2 & f3 & f4 & f5 & f6 & f7 & f8)
			End If
			If Math.Abs(miss1) < 0.5 Then GoTo 600
			xll = xStart + miss1
			GoTo 10
		End If
		iter = iter + 1
		miss2 = x0 - xprp
		xStart2 = xStart
		xEnd2 = xEnd
		eStart2 = eStart
		eEnd2 = eEnd
		tl2 = tl
		tll2 = tll
		slp2 = slpStart
		' The best try is kept so that a give-up can return it.
		If Math.Abs(miss2) < missBest Then
			missBest = Math.Abs(miss2)
			xllBest = xEnd
			ellBest = eEnd
			tllBest = tll
			xlBest = xStart
			elBest = eStart
			tlBest = tl
		End If
		If itrace <> 0 Then
			fIter = Format(iter, "#0")
			f1 = Format(xprp, "######0.0")
			f2 = Format(xEnd, "#######0.0")
			f3 = Format(eEnd, "######0.0")
			f4 = Format(tll, "######0.0")
			f5 = Format(xStart, "######0.0")
			f6 = Format(eStart, "######0.0")
			f7 = Format(tl, "######0.0")
			f8 = Format(miss2, "############0.0")
			PrintLine(2, SPC(22), "ray" & fIter & f1, SPC(9), f2 & f3 & f4 & f5 & f6 & f7 & f8)
		End If
		' A sign change means the two tries bracket the target.
		If miss1 * miss2 < 0 Then GoTo 510
		If Math.Abs(miss2) < Math.Abs(miss1) Then GoTo 520
		' If the second try is worse on the same side, there is another plain shift while tries
		' remain.
		If iter <= 4 Then
			xll = xStart + miss1
			GoTo 540
		End If
500:
		' Giving up restores the closest try found.
		xll = xllBest
		ell = ellBest
		tll = tllBest
		xl = xlBest
		el = elBest
		tl = tlBest
		msg = "div: give up"
		GoTo 590
510:
		If Math.Abs(miss2) <= 5 Then GoTo 560
		If iter > 4 Then GoTo 560
		slpFixed = 1
		' This is the zero of the straight line through (xStart1, miss1) and (xStart2, miss2). For
		' example, 100/4 and 110/-6 give (-600 - 440)/-10 = 104.
		xll = (xStart1 * miss2 - xStart2 * miss1) / (miss2 - miss1)
		slp = terp(xStart1, slp1, xStart2, slp2, xll)
		xStart1 = xStart2
		xEnd1 = xEnd2
		eStart1 = eStart2
		eEnd1 = eEnd2
		tl1 = tl2
		tll1 = tll2
		miss1 = miss2
		GoTo 20
520:
		' The tries are converging on one side. If the remaining miss is within one step, the code
		' extrapolates rather than retrying.
		If Math.Abs(miss2) <= Math.Abs(miss1 - miss2) Then GoTo 550
		If iter > 4 Then GoTo 500
530:
		xll = terp(miss1, xStart1, miss2, xStart2, 0)
540:
		xStart1 = xStart2
		xEnd1 = xEnd2
		eStart1 = eStart2
		eEnd1 = eEnd2
		tl1 = tl2
		tll1 = tll2
		miss1 = miss2
		slp1 = slp2
		GoTo 10
550:
		If Math.Abs(miss2) > 5 AndAlso iter <= 4 Then GoTo 530
560:
		' Start and end points, elevations and times are all carried to zero miss from the last
		' two tries.
		xl = terp(miss1, xStart1, miss2, xStart2, 0)
		xll = terp(miss1, xEnd1, miss2, xEnd2, 0)
		ell = terp(xEnd1, eEnd1, xEnd2, eEnd2, xll)
		el = terp(xStart1, eStart1, xStart2, eStart2, xl)
		tll = terp(xEnd1, tll1, xEnd2, tll2, xll)
		tl = terp(xStart1, tl1, xStart2, tl2, xl)
		msg = "interp/extrp"
		' A total time below the partial time is impossible, so the result is rejected.
		If tl < tll Then GoTo 500
590:
		If itrace <> 0 Then
			fIter = Format(msg, "############")
			f1 = Format(xll, "######0.0")
			f2 = Format(ell, "######0.0")
			f3 = Format(tll, "######0.0")
			f4 = Format(xl, "######0.0")
			f5 = Format(el, "######0.0")
			f6 = Format(tl, "######0.0")
			f7 = Format(slp, "###0.###0")
			PrintLine(2, TAB(16), fIter, TAB(46), f1 & f2 & f3 & f4 & f5 & f6 & f7)
		End If
		' When the input tll was at least big and no try lowered the kept best below it, tll
		' returns as 0.
		If tllBest >= big Then tll = 0
		Exit Sub
600:
		' The last trace hit within 0.5, so its points are returned as they are.
		xll = xEnd
		xl = xStart
		ell = eEnd
		el = eStart
		GoTo 590
	End Sub


    ''' <summary>
    ''' Extends point 2 along the line from point 1 so that the gap between slant time at xvv and
    ''' horizontal time at xhv grows by xtcor.
    ''' </summary>
    Private Sub raycor(ByRef X1 As Single, ByRef X2 As Single, ByRef e1 As Single, ByRef e2 As Single, ByRef xvv As Single, ByRef xhv As Single, ByRef xtcor As Single)
        Dim dx, de, dl, a As Single

        dx = X1 - X2
        de = e1 - e2
        ' dl grows in proportion to the segment length, so stretching the segment by a factor of
        ' (1+a) adds a*dl to it.
        dl = Math.Sqrt(dx ^ 2 + de ^ 2) / xvv - Math.Abs(dx) / xhv
10:     If dl >= 0.1 Then GoTo 30
        ' The floor of 0.1 keeps a tiny or negative dl from making a huge or flipped scale.
        dl = 0.1

30:     a = xtcor / dl
        ' For example, X1 = 0, X2 = 10, equal elevations, xvv = 1, xhv = 2 and xtcor = 1 give dl =
        ' 5 and a = 0.2, so X2 becomes 12.
        X2 = X2 - dx * a
        e2 = e2 - de * a
    End Sub

End Class
