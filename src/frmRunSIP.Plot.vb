' Writes two line-printer plots to file 2. With igoto = 2 it draws elevation against distance;
' with any other value it draws time against distance. Each plot goes down the page one xscale
' interval at a time, starting at xlim1 and stopping after the first row past xlim2. Each row is
' built in the shared character arrays ip (103 columns) and it (53 columns), and then ip is
' printed. The per-spread cursors crt, jx and ks only move forward, so rows must be made in
' increasing distance. The elevation path zeroes erg and ers2 as it sorts them, and it may widen
' xlim1 and xlim2.
Option Strict Off
Option Explicit On
Partial Public Class frmRunSIP
	Inherits System.Windows.Forms.Form
	
	Private Sub Plot(ByRef igoto As Integer)
		Dim e, axdat, a As Single
		Dim jfst, ltpt, jpt, ko, ibs1 As Integer
		Dim sl, sl2, holdx, xext As Single
		Dim rv1, elmax, rdmd As Single
		Dim i, lspt, ie, iw As Integer
		Dim jlst, je, lNd2, h, jg As Integer
		Dim lxpt, j, be, lNd, kms As Integer
		Dim jl, ltpt2, ll, l As Integer
		Dim lppt As Integer
		Dim iscale(11) As Integer
		Dim iev As Integer
		Dim sp0, sp1 As String
		Dim lyr, jy, kev, isp, pd, LNND As Integer
		Dim pt, qt, qv2, vt, sthgt, ltdat, lxdat As Single
		Dim lplot(1680) As Single
		Dim ersort(1680) As Single
		Dim krssort(1680) As String
		Dim jplot(280) As Single
		Dim erpsort(280) As Single
		Dim kfl(280) As String
		Dim ebg(4) As Single
		Dim rdum1(4) As Single
		Dim rdum2(4) As Single
		Dim crt(nnSprds) As Integer
		Dim ks(nnsp, nnSprds) As Integer
		Dim jx(nnSprds) As Integer
		Dim lrv1, lrv2, svxg, txdat, f As Single
		Dim k As Integer

		' igoto = 2 selects the elevation plot. Any other value draws the time-distance plot.
		If igoto = 1 Then
			GoTo 1
		ElseIf igoto = 2 Then 
			GoTo 2
		Else 
			GoTo 1
		End If
1: 
		' The column for time t is Int(t/tscale + 2.5), so time 0 falls in column 2 and each tenth
		' column after it adds 10*tscale. iscale holds the 11 axis labels; for example, tscale 2
		' gives 0, 20, ..., 200.
		iev = CInt(10 * tscale)
		iscale(1) = 0
		For i = 2 To 11
			iscale(i) = iscale(i - 1) + iev
		Next i
		PrintLine(2)
		PrintLine(2)
		Select Case iplot
			Case 1
				PrintLine(2, " S                     Time-Distance plot  --  Raw data with no corrections applied")
			Case 2
				PrintLine(2, " S                     Time-Distance plot  --  Times corrected to datum elevation")
			Case 3
				PrintLine(2, " S                     Time-Distance plot  --  Pre-depth values with tie corr if jjoff=0")
			Case 4
				PrintLine(2, " S                     Time-Distance plot  --  Layer 1 removed")
		End Select
		PrintLine(2, " p  g                                                                                                                d")
		PrintLine(2, " r  e  s                                                                                                             i")
		PrintLine(2, " e  o  p                                                                                                             s")
		PrintLine(2, " a                                                                                                                   t")
		PrintLine(2, " d                                        T i m e    ( m i l l i s e c o n d s )")
		For lspt = 1 To 11
			If lspt < 11 Then Print(2, iscale(lspt).ToString("#########0")) Else PrintLine(2, iscale(lspt).ToString("#########0"))
		Next lspt
		Print(2, "         +")
		For lspt = 1 To 10
			If lspt < 10 Then Print(2, "---------+") Else PrintLine(2, "---------+")
		Next lspt
		'
		For isp = 1 To nnSprds
			' crt is the next geophone to label. jx is the first shot at or beyond one interval
			' before xlim1, or the last shot if there is none.
			crt(isp) = 1
			If isp = 1 Or jjoff = 0 Then
				k = ja(isp)
			Else 
				k = 1
			End If
			Do
				If xsp(k, isp) >= xlim1 - xscale Then GoTo 5
				k = k + 1
			Loop While k <= nnShts(isp)
			k = nnShts(isp)
5: 
			jx(isp) = k
			jn = nnShts(isp)
			For i = 1 To jn
				' ks(i,isp) is the next pick of shot i still to draw. It advances after each pick
				' is placed, so each pick is plotted once.
				ks(i, isp) = 1
			Next i
		Next isp
		' 
		svxg = xlim1
		' f stays fixed for the whole time-distance plot, so any earlier shot not yet labelled
		' qualifies on the current row.
		f = xlim1 - xscale
2220: 
		' be classes the row: 0 is plain, 1 has a geophone and -1 has a shot only. Connecting
		' lines are evaluated at txdat, which is xsco2 behind the row edge svxg.
		be = 0
		sp0 = ibl
		sp1 = ibl
		txdat = svxg - xsco2
		For isp = 1 To nnSprds
			kn = nnPhns(isp)
			jn = nnShts(isp)
			If isp = nnSprds Then jn = jb(nnSprds)
			'
			l = crt(isp)
			' At most one geophone and one shot per spread are labelled on a row; any extras fall
			' to later rows. e and ko keep the values of the last spread that set them.
			If l <= kn Then
				If xg(l, isp) >= svxg Then GoTo 2250
				be = 1
				sp1 = nSprdSym(isp)
				ko = l
				e = xg(l, isp)
				crt(isp) = crt(isp) + 1
			End If
2250: 
			h = jx(isp)
			If h <= jn Then
				If xsp(h, isp) >= svxg Or xsp(h, isp) < f Then GoTo 2260
				If be <> 1 Then be = -1
				sp1 = nSprdSym(isp)
				sp0 = nShtSym(h, isp)
				e = xsp(h, isp)
				jx(isp) = jx(isp) + 1
			End If
2260: 
		Next isp
		For iw = 1 To 103
			ip(iw) = ibl
		Next iw
		For ie = 1 To 53
			it(ie) = ibl
		Next ie
		' Labelled rows get grid marks every ten columns. Plain rows get only the frame edges.
		If be <> 0 Then
			For iw = 2 To 102 Step 10
				ip(iw) = iplus
			Next iw
			For ie = 2 To 52 Step 10
				it(ie) = iplus
			Next ie
		Else 
			ip(2) = idash
			ip(102) = idash
			it(2) = idash
			it(52) = idash
		End If
		' 
		For isp = 1 To nnSprds
			kn = nnPhns(isp)
			jn = nnShts(isp)
			For k = 1 To jn
				jl = ks(k, isp)
				' Once all picks of this shot are drawn, only the spread's last shot jb gets a
				' line from its last pick back to zero time at the shot.
				If jl > kn Then GoTo 2240
				If p(jl, k, isp) >= svxg Then GoTo 2230
				' The pick lies before this row edge, so its column comes from its time. For
				' example, ta 37 with tscale 2 gives Int(21) = 21, and the half-width column is
				' CInt(11.5) = 12.
				lspt = CInt(Int(ta(jl, k, isp) / tscale + 2.5))
				ltpt2 = CInt((lspt - 2) / 2.0# + 2.0#)
				GoTo 2680
2230: 
				' The pick is still ahead, so a colon is drawn between neighbouring nonzero picks.
				' For the first pick, only the spread's first shot ja gets a line from zero time
				' at the shot.
				If jl <> 1 Then GoTo 2500
				If k <> ja(isp) Then GoTo 2800
				lrv2 = ta(1, k, isp)
				If lrv2 = 0 Then GoTo 2800
				pt = xsp(k, isp)
				qt = p(1, k, isp)
				lrv1 = 0.0#
				GoTo 2540
2240: 
				If k <> jb(isp) Then GoTo 2800
				lrv1 = ta(kn, k, isp)
				If lrv1 = 0 Then GoTo 2800
				pt = p(kn, k, isp)
				qt = xsp(k, isp)
				lrv2 = 0.0#
				GoTo 2540
2500: 
				' Searches both ways from the next pick for nonzero times. It gives up on reaching
				' kr, kl or either end.
				i = jl
				j = i - 1
2510: 
				lrv1 = ta(j, k, isp)
				If lrv1 <> 0.0# Then GoTo 2520
				If j = kr(k, isp) Or j = kl(k, isp) Then GoTo 2800
				j = j - 1
				If j >= 1 Then GoTo 2510
				GoTo 2800
2520: 
				lrv2 = ta(i, k, isp)
				If lrv2 <> 0.0# Then GoTo 2530
				If i = kr(k, isp) Or i = kl(k, isp) Then GoTo 2800
				i = i + 1
				If i <= kn Then GoTo 2520
				GoTo 2800
2530: 
				pt = p(j, k, isp)
				qt = p(i, k, isp)
				' If the shot lies between the two picks, the half that contains txdat is replaced
				' by the shot at zero time.
				If xsp(k, isp) > qt Or xsp(k, isp) < pt Then GoTo 2540
				If txdat <= xsp(k, isp) Then GoTo 2536
				pt = xsp(k, isp)
				lrv1 = 0.0#
				GoTo 2540
2536: 
				qt = xsp(k, isp)
				lrv2 = 0.0#
				'
2540: 
				' Colons fill only blank or grid cells, so they never cover a plotted pick.
				If txdat < pt Or txdat > qt Then GoTo 2800
				lspt = CInt(Int(terp(pt, lrv1, qt, lrv2, txdat) / tscale + 2.5))
				ltpt2 = CInt((lspt - 2) / 2.0# + 2.0#)
				If lspt < 2 Or lspt > 102 Then GoTo 2800
				If ip(lspt) = ibl Or ip(lspt) = iplus Or ip(lspt) = idash Then ip(lspt) = icoln
				If it(ltpt2) = ibl Or it(ltpt2) = iplus Or it(ltpt2) = idash Then it(ltpt2) = icoln
				GoTo 2800
2680: 
				' A time off either end of the scale is forced into the edge column and marked
				' with isq.
				If lspt > 1 Then GoTo 2682
				lspt = 1
				ltpt2 = 1
				GoTo 2686
2682: 
				If lspt < 103 Then GoTo 2690
				lspt = 103
				ltpt2 = 53
2686: 
				ip(lspt) = isq
				it(ltpt2) = isq
				GoTo 2700
2690: 
				' isq marks a pick that lands on an earlier symbol. Otherwise the cell gets the
				' layer symbol il(lg), or the shot symbol when lg is 0.
				If ip(lspt) <> ibl And ip(lspt) <> iplus And ip(lspt) <> idash Then ip(lspt) = isq
				If it(ltpt2) <> ibl And it(ltpt2) <> iplus And it(ltpt2) <> idash Then it(ltpt2) = isq
				lyr = lg(jl, k, isp)
				If lyr = 0 Then GoTo 2694
				If ip(lspt) <> isq Then ip(lspt) = il(lyr)
				If it(ltpt2) <> isq Then it(ltpt2) = il(lyr)
				GoTo 2700
2694: 
				If ip(lspt) <> isq Then ip(lspt) = nShtSym(k, isp)
				If it(ltpt2) <> isq Then it(ltpt2) = nShtSym(k, isp)
2700: 
				ks(k, isp) = ks(k, isp) + 1
2800: 
			Next k
		Next isp
		' Plain rows are indented 8 spaces. Shot rows lead with the spread and shot symbols, and
		' geophone rows add the geophone number. Both kinds of labelled row end with the distance
		' e.
		If be = 0 Then
			Print(2, SPC(8))
			For iw = 1 To 103
				If iw < 103 Then Print(2, ip(iw)) Else PrintLine(2, ip(iw))
			Next iw
		Else
			If be < 0 Then
				Print(2, sp1 & sp0, TAB(9))
				For iw = 1 To 103
					Print(2, ip(iw))
				Next iw
				PrintLine(2, e.ToString("########0."))
			Else 
				If be > 0 Then
					Print(2, sp1 & CStr(ko) & sp0, TAB(9))
					For iw = 1 To 103
						Print(2, ip(iw))
					Next iw
					PrintLine(2, e.ToString("########0."))
				End If
			End If
		End If
		' The last row printed is the first whose edge exceeds xlim2.
		If svxg > xlim2 Then GoTo 2900
		svxg = svxg + xscale
		GoTo 2220
2900: 
		Print(2, "         +")
		For lspt = 1 To 10
			If lspt < 10 Then Print(2, "---------+") Else PrintLine(2, "---------+")
		Next lspt
		For lspt = 1 To 11
			If lspt < 11 Then Print(2, iscale(lspt).ToString("#########0")) Else PrintLine(2, iscale(lspt).ToString("#########0"))
		Next lspt
		Return 
		'
2: 
		' elmax is the highest of the geophone elevations and the shot elevations. Shots are taken
		' from all shots when jjoff is nonzero, else from ja through jb.
		elmax = -big
		For isp = 1 To nnSprds
			kn = nnPhns(isp)
			If jjoff <> 0 Then
				jfst = 1
				jlst = nnShts(isp)
			Else 
				jfst = ja(isp)
				jlst = jb(isp)
			End If
			For i = jfst To jlst
				If esp(i, isp) > elmax Then elmax = esp(i, isp)
			Next i
			For lspt = 1 To kn
				If eg(lspt, isp) > elmax Then elmax = eg(lspt, isp)
			Next lspt
		Next isp
		' 
		iev = CInt(Int(10.0# * escale + 0.5))
		' jy works out to Int(elmax + escale) + iev, the right-hand label. For example, elmax
		' 1234.6 with escale 5 gives iev 50 and jy 1289, so the labels run 789 to 1289 and rdmd
		' 789 is the elevation of column 2.
		jy = CInt(iev * (Int(elmax + escale) / iev + 1))
		iscale(1) = jy - 10 * iev
		rdmd = iscale(1)
		For i = 2 To 11
			iscale(i) = iscale(i - 1) + iev
		Next i
		PrintLine(2)
		PrintLine(2)
		PrintLine(2, "                                                                                                                       S")
		PrintLine(2, "     d                                                                                                              g  p")
		PrintLine(2, "     i                                                                                                           s  e  r")
		PrintLine(2, "     s                                      E l e v a t i o n    ( f e e t )                                     p  o  e")
		PrintLine(2, "     t                                                                                                                 a")
		PrintLine(2, "                                                                                                                       d  ")
		Print(2, SPC(1))
		For lspt = 1 To 11
			If lspt < 11 Then Print(2, iscale(lspt).ToString("#########0")) Else PrintLine(2, iscale(lspt).ToString("#########0"))
		Next lspt
		Print(2, "          +")
		For lspt = 1 To 10
			If lspt < 10 Then Print(2, "---------+") Else PrintLine(2, "---------+")
		Next lspt
		lNd = 1
4: 
		' Selection sort by prg over entries with nonzero erg. Each pass takes the smallest and
		' records its distance, value and symbol, using the shot symbol when krg is blank. It then
		' zeroes that erg so the entry is not taken again. An entry whose erg is exactly 0 is
		' never plotted.
		ltdat = big
		For isp = 1 To nnSprds
			jn = nnShts(isp)
			kn = nnPhns(isp)
			For i = 1 To jn
				For lspt = 1 To kn
					If prg(lspt, i, isp) >= ltdat Or erg(lspt, i, isp) = 0.0# Then GoTo 5010
					ltdat = prg(lspt, i, isp)
					ltpt = lspt
					lxpt = i
					ibs1 = isp
5010: 
				Next lspt
			Next i
		Next isp
		If ltdat = big Then GoTo 9999
		lplot(lNd) = ltdat
		ersort(lNd) = erg(ltpt, lxpt, ibs1)
		krssort(lNd) = krg(ltpt, lxpt, ibs1)
		If krssort(lNd) = ibl Then krssort(lNd) = nShtSym(lxpt, ibs1)
		lNd = lNd + 1
		erg(ltpt, lxpt, ibs1) = 0.0#
		GoTo 4
9999: 
		LNND = lNd - 1
		'
		lNd2 = 1
5000: 
		' The same sort for prs2 over ln layers and two values each, consuming ers2, with iss used
		' when krs2 is blank. The strict test here makes ties go to the last one found.
		ltdat = big
		For isp = 1 To nnSprds
			jn = nnShts(isp)
			For i = 1 To jn
				For lppt = 1 To ln
					For iev = 1 To 2
						If prs2(i, isp, lppt, iev) > ltdat Or ers2(i, isp, lppt, iev) = 0.0# Then GoTo 5020
						ltdat = prs2(i, isp, lppt, iev)
						lxpt = i
						ibs1 = isp
						jpt = lppt
						kev = iev
5020: 
					Next iev
				Next lppt
			Next i
		Next isp
		If ltdat = big Then GoTo 9990
		jplot(lNd2) = ltdat
		erpsort(lNd2) = ers2(lxpt, ibs1, jpt, kev)
		kfl(lNd2) = krs2(lxpt, ibs1, jpt, kev)
		ers2(lxpt, ibs1, jpt, kev) = 0.0#
		If kfl(lNd2) = ibl Then kfl(lNd2) = iss
		lNd2 = lNd2 + 1
		GoTo 5000
9990: 
		pd = lNd2 - 1
		'
		kn = nnPhns(1)
		' xext is three times the span of the first spread's geophones. It caps how far the plot
		' may widen past xlim1 and xlim2.
		holdx = xg(kn, 1) - xg(1, 1)
		xext = holdx + holdx + holdx
		' 
		jfst = ja(1)
		jlst = jb(nnSprds)
		If jjoff <> 0 Then
			jfst = 1
			jlst = nnShts(nnSprds)
		End If
		' Takes the nearer of the first shot and the first sorted point whose symbol is not iques,
		' clamped to xext before xlim1. xlim1 is lowered to that distance plus xsco2 and stays
		' changed after the call.
		svxg = xsp(jfst, 1)
		For i = 1 To LNND
			If krssort(i) <> iques Then GoTo 10
		Next i
		i = LNND
10: 
		If lplot(i) < svxg Then svxg = lplot(i)
		If svxg < xlim1 - xext Then svxg = xlim1 - xext
		If xlim1 <= svxg Then GoTo 11
		xlim1 = svxg + xsco2
11: 
		' The same for the right edge, using the last non-iques point and the last shot; xlim2 is
		' raised to that distance.
		svxg = xsp(jlst, nnSprds)
		For i = 1 To LNND
			kms = LNND - i + 1
			If krssort(kms) <> iques Then GoTo 12
		Next i
		kms = 1
12: 
		If lplot(kms) > svxg Then svxg = lplot(kms)
		If svxg > xlim2 + xext Then svxg = xlim2 + xext
		If xlim2 < svxg Then xlim2 = svxg
		For isp = 1 To nnSprds
			crt(isp) = 1
			If jjoff <> 0 Then
				k = 1
			Else 
				k = ja(isp)
			End If
			Do
				If xsp(k, isp) >= xlim1 - xscale Then GoTo 14
				k = k + 1
			Loop While k <= nnShts(isp)
			k = nnShts(isp)
14: 
			jx(isp) = k
		Next isp
		' 
		lNd2 = 1
		lNd = 1
		svxg = xlim1
		f = xlim1 - xscale
		txdat = svxg - xsco2
		vt = xlim1
		sthgt = vt
		rv1 = esp(1, 1)
		If jjoff = 0 Then
			je = ja(1)
			jg = jb(nnSprds)
		Else 
			je = 1
			jg = nnShts(nnSprds)
		End If
		qv2 = xsp(jg, nnSprds)
		' sl and sl2 default to slope. When idip is 0, dip is called with sl and sl2 over the
		' first spread's first half (at least 6 geophones) and the last spread's second half; the
		' projections below use whatever sl and sl2 then hold.
		sl = slope
		sl2 = slope
		For lppt = 1 To ln
			If idip = 0 Then
				ltpt = CInt(nnPhns(1) / 2.0#)
				If ltpt < 6 Then ltpt = 6
				If ltpt > nnPhns(1) Then ltpt = nnPhns(1)
				Call dip(lppt, 1, 1, ltpt, 1, a, sl)
				ltpt = CInt(nnPhns(nnSprds) / 2.0# + 1.0#)
				If ltpt < 7 Then ltpt = nnPhns(nnSprds) - 5
				If ltpt < 1 Then ltpt = 1
				Call dip(lppt, nnSprds, ltpt, nnPhns(nnSprds), nnPhns(nnSprds), a, sl2)
			End If
			' rdum1 projects each layer from the first shot back to xlim1. rdum2 projects it from
			' the last shot on to xlim2.
			rdum1(lppt) = ers(je, 1, lppt) - sl * (xsp(je, 1) - xlim1)
			rdum2(lppt) = ers(jg, nnSprds, lppt) + sl2 * (xlim2 - qv2)
		Next lppt
		rv1 = esp(je, 1) - slope * (xsp(je, 1) - xlim1)
		' 
9849: 
		be = 0
		sp0 = ibl
		sp1 = ibl
		For iw = 1 To 103
			ip(iw) = ibl
		Next iw
		For ie = 1 To 53
			it(ie) = ibl
		Next ie
		ip(2) = idash
		ip(102) = idash
		it(2) = idash
		it(53) = idash
		For isp = 1 To nnSprds
			kn = nnPhns(isp)
			If jjoff <> 0 Then
				jn = nnShts(isp)
			Else 
				jn = jb(isp)
			End If
14000: 
			' All shots before the row edge are consumed, but only those at or after f are
			' plotted: surface with iast and layers with colons. A plotted shot becomes the new
			' left control point.
			h = jx(isp)
			If h > jn Then GoTo 14005
			If xsp(h, isp) >= svxg Then GoTo 14005
			If xsp(h, isp) < f Then GoTo 14004
			be = -1
			sp1 = nSprdSym(isp)
			sp0 = nShtSym(h, isp)
			e = xsp(h, isp)
			j = 2
14002: 
			ip(j) = iplus
			j = j + 10
			If j <= 102 Then GoTo 14002
			j = 2
14003: 
			it(j) = iplus
			j = j + 10
			If j <= 52 Then GoTo 14003
			rv1 = esp(h, isp)
			sthgt = xsp(h, isp)
			Call setip(es(h, isp), rdmd, iast)
			For lppt = 1 To ln
				Call setip(ers(h, isp, lppt), rdmd, icoln)
				rdum1(lppt) = ers(h, isp, lppt)
			Next lppt
			vt = xsp(h, isp)
14004: 
			jx(isp) = jx(isp) + 1
			GoTo 14000
14005: 
			' Geophones are handled the same way. The surface is marked with ">" one column to the
			' right (escale is added). If a shot already claimed the row, e keeps the shot's
			' distance.
			l = crt(isp)
			If l > kn Then GoTo 14006
			If xg(l, isp) >= svxg Then GoTo 14006
			If xg(l, isp) < f Then GoTo 14009
			If be <> 0 Then GoTo 14105
			e = xg(l, isp)
			j = 2
14007: 
			If ip(j) = ibl Then ip(j) = iplus
			j = j + 10
			If j <= 102 Then GoTo 14007
			j = 2
14008: 
			If it(j) = ibl Then it(j) = iplus
			j = j + 10
			If j <= 52 Then GoTo 14008
14105: 
			ko = l
			sp1 = nSprdSym(isp)
			be = 1
			Call setip(eg(l, isp) + escale, rdmd, ">")
			rv1 = eg(l, isp)
			sthgt = xg(l, isp)
			For lppt = 1 To ln
				Call setip(erp(l, isp, lppt), rdmd, icoln)
				rdum1(lppt) = erp(l, isp, lppt)
			Next lppt
			vt = xg(l, isp)
14009: 
			crt(isp) = crt(isp) + 1
			GoTo 14005
14006: 
		Next isp
14010: 
		' Sorted points before the row edge are drawn with their own symbols. Because both lists
		' are sorted, each cursor only moves forward.
		If lNd2 > pd Then GoTo 14011
		If jplot(lNd2) >= svxg Then GoTo 14011
		Call setip(erpsort(lNd2), rdmd, kfl(lNd2))
		lNd2 = lNd2 + 1
		GoTo 14010
14011: 
		If lNd > LNND Then GoTo 14013
		If lplot(lNd) >= svxg Then GoTo 14013
		Call setip(ersort(lNd), rdmd, krssort(lNd))
		lNd = lNd + 1
		GoTo 14011
14013: 
		' Rows with no control point get surface and layer colons from terp at txdat, between the
		' left control point and the next one to the right. Past the last shot, the right point is
		' the projection at xlim2.
		If be <> 0 Then GoTo 13800
		If svxg <= qv2 Then GoTo 13750
		ltdat = xlim2
		For lppt = 1 To ln
			ebg(lppt) = rdum2(lppt)
		Next lppt
		lxdat = xlim2
		axdat = esp(jg, nnSprds) + slope * (xlim2 - qv2)
		GoTo 13660
13750: 
		' The next control point is the nearest of every spread's next geophone and next shot.
		ltdat = big
		lxdat = big
		ll = nnPhns(nnSprds)
		For isp = 1 To nnSprds
			h = jx(isp)
			l = crt(isp)
			If jjoff <> 0 Then
				jn = nnShts(isp)
			Else 
				jn = jb(isp)
			End If
			kn = nnPhns(isp)
			If h > jn Or l > kn Then GoTo 13606
			If xg(l, isp) <= xsp(h, isp) Then GoTo 13608
			GoTo 13700
13606: 
			If l > kn And h > jn Then GoTo 13640
			If l > kn Then GoTo 13700
			If h > jn Then GoTo 13608
			If xsp(h, isp) < xg(l, isp) Then GoTo 13700
13608: 
			If xg(l, isp) > ltdat Then GoTo 13640
			ltdat = xg(l, isp)
			lxdat = ltdat
			axdat = eg(l, isp)
			For lppt = 1 To ln
				ebg(lppt) = erp(l, isp, lppt)
			Next lppt
			GoTo 13640
13700: 
			If (xsp(h, isp) > ltdat) And (xsp(h, isp) <= xg(ll, nnSprds)) Then GoTo 13640
			ltdat = xsp(h, isp)
			lxdat = ltdat
			axdat = esp(h, isp)
			For lppt = 1 To ln
				ebg(lppt) = ers(h, isp, lppt)
			Next lppt
			'
13640: 
		Next isp
13660: 
		' Uses the same column mapping as setip, clamped to both arrays. Colons fill only blank
		' cells.
		i1 = CInt(2.0# + Int((terp(sthgt, rv1, lxdat, axdat, txdat) - rdmd) / escale + 0.5))
		lspt = CInt((i1 - 2) / 2.0# + 2.0#)
		If i1 <= 0 Then i1 = 1
		If lspt <= 0 Then lspt = 1
		If lspt > 53 Then lspt = 53
		If i1 > 103 Then i1 = 103
		If it(lspt) = ibl Then it(lspt) = icoln
		If ip(i1) = ibl Then ip(i1) = icoln
		For lppt = 1 To ln
			i1 = CInt(2.0# + Int((terp(vt, rdum1(lppt), ltdat, ebg(lppt), txdat) - rdmd) / escale + 0.5))
			lspt = CInt((i1 - 2) / 2.0# + 2.0#)
			If i1 <= 0 Then i1 = 1
			If lspt <= 0 Then lspt = 1
			If i1 > 103 Then i1 = 103
			If lspt > 53 Then lspt = 53
			If ip(i1) = ibl Then ip(i1) = icoln
			If it(lspt) = ibl Then it(lspt) = icoln
		Next lppt
13800: 
		' Shot rows print distance, row, shot symbol and spread symbol. Plain rows print 9 spaces
		' and the row. Geophone rows print distance, row, any shot symbol with the geophone
		' number, and the spread symbol.
		If be >= 0 Then GoTo 13850
		Print(2, e.ToString("########0."))
		For iw = 1 To 103
			Print(2, ip(iw))
		Next iw
		PrintLine(2, SPC(1), sp0, SPC(5), sp1)
		GoTo 14520
13850: 
		If be <> 0 Then GoTo 13870
		Print(2, SPC(9))
		For iw = 1 To 103
			If iw < 103 Then Print(2, ip(iw)) Else PrintLine(2, ip(iw))
		Next iw
		GoTo 14520
13870: 
		If be <= 0 Then GoTo 14520
		Print(2, e.ToString("########0."))
		For iw = 1 To 103
			Print(2, ip(iw))
		Next iw
		PrintLine(2, SPC(1), sp0 & ko.ToString("###"), SPC(2), sp1)
14520: 
		' f moves up to the old edge, so each row covers exactly one interval from here on.
		If svxg > xlim2 Then GoTo 14540
		f = svxg
		svxg = svxg + xscale
		txdat = svxg - xsco2
		kn = nnPhns(nnSprds)
		jn = jb(nnSprds)
		If jjoff <> 0 Then jn = nnShts(nnSprds)
		GoTo 9849
14540: 
		Print(2, "          +")
		For lspt = 1 To 10
			If lspt < 10 Then Print(2, "---------+") Else PrintLine(2, "---------+")
		Next lspt
		Print(2, SPC(1))
		For lspt = 1 To 11
			If lspt < 11 Then Print(2, iscale(lspt).ToString("#########0")) Else PrintLine(2, iscale(lspt).ToString("#########0"))
		Next lspt
		PrintLine(2, "                                                                                                                       S")
		PrintLine(2, "     d                                                                                                              g  p")
		PrintLine(2, "     i                                                                                                           s  e  r")
		PrintLine(2, "     s                                      E l e v a t i o n    ( f e e t )                                     p  o  e")
		PrintLine(2, "     t                                                                                                                 a")
		PrintLine(2, "                                                                                                                       d")
		' 
		Return 
	End Sub
	
	''' <summary>
	''' Puts the symbol isym into the row arrays of the elevation plot at the column for elevation
	''' elev, left edge rdmd, as the row loop maps an elevation to i1 and lspt: ip at full width
	''' (1 to 103), it at half width (1 to 53), clamped to the edges.
	''' </summary>
	Private Sub setip(ByVal elev As Single, ByVal rdmd As Single, ByVal isym As String)
		Dim iw, ie As Integer
		' For example, elev 812 with rdmd 789 and escale 5 gives Int(5.1) = 5, so iw is 7. ie is
		' CInt(4.5), which rounds to the even value 4.
		iw = CInt(2.0# + Int((elev - rdmd) / escale + 0.5))
		ie = CInt((iw - 2) / 2.0# + 2.0#)
		If iw <= 0 Then iw = 1
		If ie <= 0 Then ie = 1
		If iw > 103 Then iw = 103
		If ie > 53 Then ie = 53
		ip(iw) = isym
		it(ie) = isym
	End Sub
End Class
