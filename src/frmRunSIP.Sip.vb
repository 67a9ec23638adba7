Option Strict Off
Option Explicit On
Partial Public Class frmRunSIP
	Inherits System.Windows.Forms.Form
#Region "Seismic Interpretation Program"
	
	Private Sub SIP(ByRef FileOut As String)
		
		'   Subroutine Sip performs the second pass of a refraction seismic survey
		' interpretation.
		'**************************************************
		'*                                                *
		'*              Seismic Interpretation            *
		'*                                                *
		'*   A program to be used after SRIM has been     *
		'*   run and the layer depths determined.         *
		'*   The program computes velocities for          *
		'* picking break points in a BPP computer run.    *
		'*                                                *
		'**************************************************
		'   Dimension arrays e(,) and f(,) follow from array size of eg( and esp(
		'   Dimension array ab() from nnsp=nnShtsmax, etc.
		'   Dimension array af() from nnps size.
        
		Dim x As Single
		Dim e(,) As Single
		Dim f(,) As Single
		Dim g As Single
        Dim y As Single
        Dim i, j, k, L, m, n As Integer
		Dim o, ai As Integer
		Dim ns As Integer
		Dim r, s, u, w As Single
		Dim ab() As Single
		Dim vdirect(,,) As Single
        Dim xdev As Single
        Dim ad, cd As Single
        Dim Ya As Single
		Dim af() As Single
		Dim ag As Single
		Dim arad As Single
		
		' A metric survey's datum is held in metres; the run takes it in feet, as SetupProblem
		' takes the rest, and the Finally below hands it back in metres.
		If Units = "M" Then ScaleDatum(CONVERT)
		'  Error catch-all
		Try
			SetupProblem()
			Initial()
			' Arrays are sized only after SetupProblem and Initial have set the shot, geophone and
			' spread counts.
			ReDim e(nnps, nnSprds)
			ReDim f(nnsp, nnSprds)
			ReDim ab(nnsp)
			ReDim vdirect(nnps, nnsp, nnSprds)
			ReDim af(nnps)
			' All report output goes to file number 2. Every exit path, including the error
			' handler, closes it.
			FileOpen(2, FileOut, OpenMode.Output)
			' begin is reset so the Part2/Part3 loop below does not end on a value left from an
			' earlier run.
			begin = "n"
			ixit = 0
			' Exit codes outside ±6 are ignored and treated as 0, which stops the run after the
			' report.
			If Math.Abs(ExitPt) <= 6 Then
				ixit = ExitPt
			End If
			' At least two layers are always assumed.
			If nLay <= 1 Then
				nLay = 2
			End If
			If nnSprds = 0 Then
				nnSprds = 1
			End If
			If blim = 0 Then
				blim = 0.5
			End If
			If escale = 0 Then
				escale = 2
			End If
			If xscale = 0 Then
				xscale = 10
			End If
			If tscale = 0 Then
				tscale = 1
			End If
			If tlim = 0 Then
				tlim = 10
			End If
			ln = nLay - 1
			PrintLine(2)
			PrintLine(2, ProjName)
			PrintLine(2)
			PrintLine(2, "Control Data                       P l o t  S c a l e s     D a t u m    O v e r r i d e    V a l u e s")
			PrintLine(2, "                                     Elev    Horiz   Time    P o i n t   1   P o i n t   2")
			PrintLine(2, " sprds  exit  plot  layers  vcards  ft/col  ft/row  ms/col   elev    x pos   elev    x pos   slope  intcpt   blim  tlim  trace off dip")
			PrintLine(2, " -----  ----  ----  ------  ------  ------  ------  ------  ------   -----  ------   -----   -----  ------   ----  ----  ----- --- ---")
			PrintLine(2, Tab(4), nnSprds.ToString("#"), Tab(10), ixit.ToString("#0"), Tab(17), iplot.ToString("#"), Tab(23), nLay.ToString("##"), Tab(31), nv.ToString("#0"), Tab(37), escale.ToString("##0.0").PadLeft(5), Tab(45), xscale.ToString("##0.0").PadLeft(5), Tab(53), tscale.ToString("##0.0").PadLeft(5), Tab(59), Edat1.ToString("#####0.0").PadLeft(8), Tab(67), Xdat1.ToString("#####0.0").PadLeft(8), Tab(75), Edat2.ToString("#####0.0").PadLeft(8), Tab(83), Xdat2.ToString("#####0.0").PadLeft(8), Tab(91), slope.ToString("##0.###0").PadLeft(8), Tab(99), a.ToString("#####0.0").PadLeft(8), Tab(107), blim.ToString("###0.#0").PadLeft(7), Tab(115), tlim.ToString("##0.0").PadLeft(5), Tab(123), itrace.ToString(), Tab(128), jjoff.ToString(), Tab(132), idip.ToString())
			nixit = 0
			' A negative exit code suppresses the detailed printouts and then continues with its
			' absolute value. The header above still shows the sign.
			If ixit < 0 Then
				ixit = System.Math.Abs(ixit)
				nixit = 1
			End If
			If nv <> 0 Then
				
				PrintLine(2)
				PrintLine(2, "Velocity Override Values")
				For ns = 1 To nnSprds
					If ns < nnSprds Then
						Print(2, "          Spread " & ns.ToString())
					Else
						PrintLine(2, "          Spread " & ns.ToString())
					End If
				Next ns
				For ns = 1 To nnSprds
					If ns < nnSprds Then
						Print(2, "  Layer    Vv      Vh")
					Else
						PrintLine(2, "  Layer    Vv      Vh")
					End If
				Next ns
				For ns = 1 To nnSprds
					If ns < nnSprds Then
						Print(2, "  -----  ------  ------")
					Else
						PrintLine(2, "  -----  ------  ------")
					End If
				Next ns
				Dim x3, lv As Integer
				For x3 = 1 To nv
					lv = lnv(x3)
					' y2 is the column before spread ns's block, 23 wide as its headings.
					Dim y2 As Integer = 0
					For ns = 1 To nnSprds
						Print(2, Tab(y2 + 5), lv.ToString("#"), Tab(y2 + 8))
						If ns < nnSprds Then
							Print(2, (vva(ns, lv) * 1000).ToString("#####0.0").PadLeft(8) & (vha(ns, lv) * 1000).ToString("#####0.0").PadLeft(8))
						Else
							PrintLine(2, (vva(ns, lv) * 1000).ToString("#####0.0").PadLeft(8) & (vha(ns, lv) * 1000).ToString("#####0.0").PadLeft(8))
						End If
						y2 += 23
					Next ns
				Next x3
			End If
			
			' Write Shotpoint and Geophone Elevation and horizontal position data
			PrintLine(2)
			PrintLine(2, " Shotpoint and Geophone Data")
			For ns = 1 To nnSprds
				PrintLine(2, "  Spread " & nSprdSym(ns) & ",  " & nnShts(ns).ToString() & " Shotpoints, " & nnPhns(ns).ToString() & " Geophones, xshift = " & xxshift(ns).ToString("######0.0").PadLeft(9) & ", xtrue = " & xtrue.ToString())
				PrintLine(2)
				PrintLine(2, "  Sp   Elev     X loc    Y loc    Depth Uphole t  Fudge t  End sp")
				PrintLine(2, "  --   ----     -----    -----    ----- --------  -------  ------ ")
				jn = nnShts(ns)
				For i = 1 To jn
					es(i, ns) = esp(i, ns) - zsp(i, ns)
					PrintLine(2, Tab(3), nShtSym(i, ns).Trim(), Tab(6), esp(i, ns).ToString("####0.0").PadLeft(7), Tab(15), xsp(i, ns).ToString("####0.0").PadLeft(7), Tab(24), ysp(i, ns).ToString("####0.0").PadLeft(7), Tab(34), zsp(i, ns).ToString("###0.0").PadLeft(6), Tab(43), xtuh(i, ns).ToString("###0.0").PadLeft(6), Tab(52), xtfudge(i, ns).ToString("###0.0").PadLeft(6), Tab(62), jc(i, ns).ToString("0"))
				Next i
				' Write travel times for direct waves to each geophone.
				PrintLine(2)
				PrintLine(2, "             Arrival times + Fudge t and Layers represented")
				Print(2, "  Geo  Elev     X loc    Y loc      ")
				For i = 1 To jn
					If i < jn Then
						Print(2, "Sp " & nShtSym(i, ns), Spc(4))
					Else
						PrintLine(2, "Sp " & nShtSym(i, ns), Spc(4))
					End If
				Next i
				Print(2, "  ---  ----     -----    -----  ")
				For i = 1 To jn
					If i < jn Then
						Print(2, "  -------")
					Else
						PrintLine(2, "  -------")
					End If
				Next i
				kn = nnPhns(ns)
				For L = 1 To kn
					Print(2, Tab(3), L.ToString("##").PadLeft(2), Tab(6), eg(L, ns).ToString("####0.0").PadLeft(7), Tab(15), xg(L, ns).ToString("####0.0").PadLeft(7), Tab(24), yg(L, ns).ToString("####0.0").PadLeft(7))
					' Lettering of the arrival times across the page.
					m = 33
					For i = 1 To jn
						' Zero marks a missing pick, so the fudge time is added only to real
						' arrivals.
						If ta(L, i, ns) <> 0 Then ta(L, i, ns) = ta(L, i, ns) + xtfudge(i, ns)
						' A non-positive time can never count as a direct arrival, so its layer
						' flag is cleared.
						If ta(L, i, ns) <= 0 Then lg(L, i, ns) = 0
						' tr keeps the fudge-corrected raw time, because ta is overwritten later
						' with datum-corrected values.
						tr(L, i, ns) = ta(L, i, ns)
						If i < jn Then
							Print(2, Tab(m), ta(L, i, ns).ToString("###0.0").PadLeft(6) & lg(L, i, ns).ToString("#0").PadLeft(2))
						Else
							PrintLine(2, Tab(m), ta(L, i, ns).ToString("###0.0").PadLeft(6) & lg(L, i, ns).ToString("#0").PadLeft(2))
						End If
						m += 9
					Next i
				Next L
				PrintLine(2)
				PrintLine(2)
			Next ns
			' Change spreads from reverse to forward, as necessary for .t files with
			' "reverse" shotpoints at negative xsp values and geophones with zero or
			' negative xfar(i) values.
			If xtrue = 0 Then
				For ns = 1 To nnSprds
					jn = nnShts(ns)
					kn = nnPhns(ns)
					af(1) = xg(1, ns)
					For L = 2 To kn
						' With xtrue = 0 each geophone step is converted to a horizontal step:
						' sqrt(dx^2 - de^2). For example, chainage 0 to 50 with a 30 ft elevation
						' change gives 40, so af runs 0, 40.
						af(L) = af(L - 1) + System.Math.Sqrt(System.Math.Pow((xg(L, ns) - xg(L - 1, ns)), 2) - System.Math.Pow((eg(L, ns) - eg(L - 1, ns)), 2))
					Next L
					For i = 1 To jn
						If xsp(i, ns) > xg(1, ns) Then Exit For
					Next i
					ai = 66
					j = i - 1
					If j <> 0 Then
						ag = af(1)
						arad = xg(1, ns)
						g = eg(1, ns)
						' This walks outward from the first geophone toward the farthest left shot
						' (k = j down to 1), subtracting each horizontal step from the running
						' position ag.
						For i = 1 To j
							k = j - i + 1
							ag = ag - System.Math.Sqrt(System.Math.Pow((arad - xsp(k, ns)), 2) - System.Math.Pow((g - esp(k, ns)), 2))
							arad = xsp(k, ns)
							g = esp(k, ns)
							xsp(k, ns) = ag
						Next i
					End If
					ai = 70
					j = j + 1
					For i = j To jn
						' The first shot past the last geophone sends every later shot down the
						' beyond-the-line path, so shotpoints must be in increasing x order.
						If xsp(i, ns) > xg(kn, ns) Then GoTo L1501
						For L = 2 To kn
							If xg(L, ns) >= xsp(i, ns) Then Exit For
						Next L
						' A shot between geophones is placed by linear interpolation between the
						' converted positions. For example, geophones at 100 and 150 become 95 and
						' 140, so a shot at 125 lands at 95 + 45*25/50 = 117.5.
						xsp(i, ns) = (af(L - 1) + ((af(L) - af(L - 1)) * (xsp(i, ns) - xg(L - 1, ns))) / (xg(L, ns) - xg(L - 1, ns)))
						ai = 72
					Next i
					GoTo L1502
L1501: 
					ai = 74
					j = i
					ag = af(kn)
					arad = xg(kn, ns)
					g = eg(kn, ns)
					For i = j To jn
						ag = ag + System.Math.Sqrt(System.Math.Pow((xsp(i, ns) - arad), 2) - System.Math.Pow((esp(i, ns) - g), 2))
						arad = xsp(i, ns)
						g = esp(i, ns)
						xsp(i, ns) = ag
					Next i
L1502: 
					ai = 78
					' Geophone positions are replaced last because the shotpoint conversions above
					' still read the original xg values.
					For L = 1 To kn
						xg(L, ns) = af(L)
					Next L
					ai = 90
				Next ns
			End If
			
			If nixit = 0 Then
				PrintLine(2)
				PrintLine(2)
				PrintLine(2, "  V1 for direct rays and direct distances dd")
			End If
			
			' compute the average first velocity for the entire spread
			x = 0
			s = 0
			For ns = 1 To nnSprds
				y = 0
				u = 0
				jn = nnShts(ns)
				For i = 1 To jn
					ya = 0
					w = 0
					kn = nnPhns(ns)
					For L = 1 To kn
						If lg(L, i, ns) = 1 Then
							' Direct distance is measured from the charge elevation es (surface
							' minus shot depth), not the surface.
							d(L, i, ns) = System.Math.Sqrt(System.Math.Pow((eg(L, ns) - es(i, ns)), 2) + System.Math.Pow((xg(L, ns) - xsp(i, ns)), 2) + System.Math.Pow((yg(L, ns) - ysp(i, ns)), 2))
							' Times are in ms, so the velocity is ft per ms. The report multiplies
							' by 1000 to show ft/s.
							vdirect(L, i, ns) = d(L, i, ns) / ta(L, i, ns)
							w = w + 1
							ya = ya + vdirect(L, i, ns)
							u = u + 1
							y = y + vdirect(L, i, ns)
							s = s + 1
							x = x + vdirect(L, i, ns)
						End If
						ai = 110
					Next L
					If w <> 0 Then
						' avvdd is indexed by shot only and is overwritten per spread. It is
						' printed inside the same spread loop before that happens.
						avvdd(i) = ya / w
					Else
						ai = 115
						avvdd(i) = 0
					End If
					ai = 120
				Next i
				'
				' compute and print latitude, departure to geophone points, and the
				' distance dd to the geophone point closest to the shot point and the
				' velocity through the sloping base from that shot point.
				If u <> 0 Then y = y / u
				ai = 126
				If nixit <> 1 Then
					PrintLine(2)
					PrintLine(2, "  Spread " & nSprdSym(ns), Tab(16), "sp  geo    dd       V1   Avg V1")
					PrintLine(2, Tab(16), "--  ---  ------  ------  ------")
					For i = 1 To jn
						For L = 1 To kn
							If vdirect(L, i, ns) <> 0 Then
								PrintLine(2, Tab(16), nShtSym(i, ns), Tab(20), L.ToString("##").PadLeft(2), Tab(24), d(L, i, ns).ToString("####0.0").PadLeft(7), Tab(32), (vdirect(L, i, ns) * 1000).ToString("#####0.").PadLeft(7))
							End If
							ai = 134
						Next L
						If avvdd(i) <> 0 Then PrintLine(2, Tab(40), (avvdd(i) * 1000).ToString("#####0.").PadLeft(7))
						ai = 140
					Next i
				End If
				ai = 150
			Next ns
			If s <> 0 Then x = x / s
			ai = 152
			vreg(1) = x
			' With no direct arrivals anywhere, V1 falls back to 1.5 ft/ms (1500 ft/s).
			If vreg(1) <= 0 Then vreg(1) = 1.5
			ai = 156
			If nixit = 0 Then
				PrintLine(2, Tab(30), "Avg of all", Tab(40), (x * 1000).ToString("#####0.").PadLeft(7))
				PrintLine(2, Tab(30), "-----------------")
			End If
			For ns = 1 To nnSprds
				jn = nnShts(ns)
				kn = nnPhns(ns)
				For L = 1 To kn
					' The spread shift is applied after velocities are computed. Distances do not
					' depend on the shift, so V1 is unaffected.
					xg(L, ns) = xg(L, ns) + xxshift(ns)
				Next L
				For i = 1 To jn
					xsp(i, ns) = xsp(i, ns) + xxshift(ns)
					For L = 1 To kn
						If lg(L, i, ns) <> 1 Then
							' Non-direct distances use the surface elevation esp, unlike the
							' charge elevation used for direct rays.
							d(L, i, ns) = System.Math.Sqrt(System.Math.Pow((xg(L, ns) - xsp(i, ns)), 2) + System.Math.Pow((yg(L, ns) - ysp(i, ns)), 2) + System.Math.Pow((eg(L, ns) - esp(i, ns)), 2))
						End If
						' Plot position is the shot x minus d for geophones to the left and plus d
						' to the right. A geophone at the shot's own x goes left only when it is
						' the last geophone.
						If xg(L, ns) - xsp(i, ns) < 0 Then GoTo LL100
						If xg(L, ns) - xsp(i, ns) <> 0 AndAlso xg(L, ns) - xsp(i, ns) > 0 Then GoTo LL300
						ai = 166
						If L = kn Then GoTo LL100
LL300: 
						ai = 167
						p(L, i, ns) = xsp(i, ns) + d(L, i, ns)
						GoTo LL400
LL100: 
						ai = 168
						p(L, i, ns) = xsp(i, ns) - d(L, i, ns)
LL400: 
						ai = 170
					Next L
					ai = 175
				Next i
				ai = 180
			Next ns
			' Introduce kl(j) and kr(j) into the spread to left of midpoint
			' and for spread to right of midpoint.  jl = kl(j) and jr = kr(j)
			' points to geophone to left of the shotpoint and to the geophone
			' on the right of the shotpoint, respectively.
			For ns = 1 To nnSprds
				jn = nnShts(ns)
				kn = nnPhns(ns)
				For i = 1 To jn
					' kl = 0 marks a shot left of every geophone. kr = 0 marks a shot right of
					' every geophone.
					If xsp(i, ns) <= xg(1, ns) Then GoTo LL1000
					If xsp(i, ns) >= xg(kn, ns) Then GoTo LL2000
					For L = 2 To kn
						If xg(L, ns) > xsp(i, ns) Then Exit For
					Next L
					ai = 182
					kl(i, ns) = L - 1
					kr(i, ns) = L
					GoTo LL3000
LL1000: 
					ai = 183
					kl(i, ns) = 0
					kr(i, ns) = 1
					GoTo LL3000
LL2000: 
					ai = 184
					kl(i, ns) = kn
					kr(i, ns) = 0
LL3000: 
					ai = 186
				Next i
			Next ns
			' A margin of half a plot column is added to the left plot limit.
			xsco2 = xscale / 2
			If jjoff <> 0 Then GoTo LL4444
			' Set ja(ns), the first shotpoint to plot and jb(ns),
			' the last shotpoint to plot in each spread AND determine the left end
			' point and right end point of the profile to plot.  Unless the user
			' requested a full profile of all data.
			' Note jb(ns)=jn represents last shotpoint of spread if jb(ns) is not set.
			For ns = 1 To nnSprds
				jn = nnShts(ns)
				kn = nnPhns(ns)
				' ja becomes the last shot at or left of the first geophone. If the first shot is
				' already inside the line, ja is 1 and the profile starts at the first geophone.
				If ja(ns) = 0 Then
					For i = 1 To jn
						If xsp(i, ns) > xg(1, ns) Then
							ja(ns) = i - 1
							If i > 1 Then GoTo LL650
							ja(ns) = 1
							' Only the first spread sets the left limit and its margin.
							If ns <> 1 Then GoTo LL800
							xlim1 = xg(1, 1)
							GoTo LL700
						End If
						ai = 190
					Next i
					ja(ns) = jn
				End If
LL650: 
				ai = 192
				If ns <> 1 Then GoTo LL800
				' xlim1 = the Left extent of the profile to plot
				i = ja(ns)
				If xsp(i, 1) <= xg(1, 1) Then xlim1 = xsp(i, 1)
				If xsp(i, 1) > xg(1, 1) Then xlim1 = xg(1, 1)
LL700: 
				ai = 194
				xlim1 = xlim1 + xsco2
LL800: 
				ai = 195
				If jb(ns) = 0 Then
					For i = 1 To jn
						If xsp(i, ns) >= xg(kn, ns) Then
							jb(ns) = i
							GoTo LL500
						End If
						ai = 196
					Next i
					jb(ns) = jn
					If ns = nnSprds Then xlim2 = xg(kn, nnSprds)
					GoTo LL600
				End If
LL500: 
				ai = 197
				If ns = nnSprds Then
					' xlim2 = the Right extent of the profile to plot
					i = jb(ns)
					If xsp(i, nnSprds) >= xg(kn, nnSprds) Then xlim2 = xsp(i, nnSprds)
					If xsp(i, nnSprds) < xg(kn, nnSprds) Then xlim2 = xg(kn, nnSprds)
				End If
LL600: 
				ai = 200
			Next ns
			GoTo LL2222
LL4444: 
			ai = 201
			For ns = 1 To nnSprds
				jn = nnShts(ns)
				ja(ns) = 1
				jb(ns) = jn
			Next ns
			xlim1 = xsp(1, 1)
			' jn still holds the last spread's shot count from the loop above.
			xlim2 = xsp(jn, nnSprds)
LL2222: 
			ai = 203
			If nixit = 1 Then GoTo LLL2222
			If iplot = 1 Then
				Plot(1)
			End If
LLL2222: 
			ai = 204
			' Terminate the program if ixit = 0, if not write on a data file the
			' station spacing and shot data for use in the next program BPP
			If ixit = 0 Then
				FileClose(2)
				Return
			End If
			ai = 205
			' A zero slope and zero intercept mean no datum was given. Two override points define
			' the line if either x is nonzero; otherwise a least-squares fit is used.
			If slope = 0 And a = 0 Then
				If Xdat1 <> 0 Or Xdat2 <> 0 Then
					ai = 220
					slope = (Edat2 - Edat1) / (Xdat2 - Xdat1)
					a = Edat1 - (slope * Xdat1)
				Else
					' Fit a least-squares line through the elevations of all geophones.
					' Geophone l in spread ns has x location xg(l,ns) and elevation eg(l,ns).
					x = 0
					y = 0
					r = 0
					For ns = 1 To nnSprds
						kn = nnPhns(ns)
						For L = 1 To kn
							x = x + xg(L, ns)
							y = y + eg(L, ns)
							r = r + 1
						Next L
					Next ns
					ad = x / r
					cd = y / r
					x = 0
					y = 0
					For ns = 1 To nnSprds
						kn = nnPhns(ns)
						For L = 1 To kn
							xdev = xg(L, ns) - ad
							x = x + (xdev * eg(L, ns))
							y = y + System.Math.Pow(xdev, 2)
						Next L
					Next ns
					' Σ(xdev*e)/Σxdev² equals the usual regression slope because Σxdev is zero.
					' For example, x 0,100,200 with elevations 10,20,36 gives 2600/20000 = 0.13
					' and a = 22 - 13 = 9.
					slope = x / y
					a = cd - (slope * ad)
				End If
			End If
			ai = 225
			' Datum interface in first layer: y=a + (slope * x).
			' Calculate the elevation of the datum interface for
			' every geophone point and shotpoint and layer
			For ns = 1 To nnSprds
				kn = nnPhns(ns)
				For L = 1 To kn
					e(L, ns) = a + (slope * xg(L, ns))
				Next L
				jn = nnShts(ns)
				For i = 1 To jn
					f(i, ns) = a + (slope * xsp(i, ns))
				Next i
			Next ns

			' Call for First Layer Velocity over the shotpoints and first layer
			' Velocity determined by the Replacement Method.
			'
			' Provide arrays having identical values of first layer velocity, but only
			' if the user fails to provide first layer velocity values for those arrays.
			' If the user provides value for v1 for one spread, do not overwrite his
			' values with those from a previous calculation.
			iover = 0
			' A zero first-layer velocity for spread 1 means no override. Then every spread gets
			' the computed average.
			If vva(1, 1) = 0 Then
				For ns = 1 To nnSprds
					vva(ns, 1) = vreg(1)
				Next ns
			Else
				ai = 242
				' iover records that V1 came from the user, so the override table is printed.
				iover = 1
				If nnSprds <= 1 Then GoTo LL5000
				For ns = 2 To nnSprds
					If vva(ns, 1) = 0 Then
						vva(ns, 1) = vva(1, 1)
					End If
				Next ns
			End If
LL5000: 
			ai = 246
			' Layer overrides: if the user has provided layer velocities and not
			' horizontal layer velocities.
			For ns = 1 To nnSprds
				For m = 2 To nLay
					If vva(ns, m) <> 0 Then
						' A layer given only a vertical velocity uses it as the horizontal
						' velocity too.
						If vha(ns, m) = 0 Then vha(ns, m) = vva(ns, m)
					End If
					ai = 247
				Next m
			Next ns

			' if user has supplied some layer velocities for SOME but not all spreads
			'   then have the value from the first spread assumed to apply also for
			'   the subsequent spreads.
			If nnSprds <= 1 Then GoTo LL6000
			For m = 2 To nLay
				For ns = 2 To nnSprds
					' Missing values are carried forward spread by spread, so spread 3 may inherit
					' a value that spread 2 took from spread 1.
					If vva(ns, m) = 0 Then vva(ns, m) = vva(ns - 1, m)
					If vha(ns, m) = 0 Then vha(ns, m) = vha(ns - 1, m)
				Next ns
			Next m
LL6000: 
			ai = 300
			' The program now provides printout of ray path data but does not provide
			' layer number, or shotpoint number.
			If nixit <> 1 Then
				If iover <> 0 Then
					If nnSprds > 1 Then
						PrintLine(2)
						Print(2, "      Spread ")
						For ns = 1 To nnSprds
							If ns < nnSprds Then
								Print(2, Spc(20), ns.ToString())
							Else
								PrintLine(2, Spc(20), ns.ToString())
							End If
						Next ns
						PrintLine(2)
						PrintLine(2)
						Print(2, " Override V1 = ")
						For ns = 1 To nnSprds
							If ns < nnSprds Then
								Print(2, Tab(16 + 21 * (ns - 1)), (vva(ns, 1) * 1000).ToString("####0.0"))
							Else
								PrintLine(2, Spc(15), (vva(ns, 1) * 1000).ToString("####0.0"))
							End If
						Next ns
					Else
						PrintLine(2, " Override V1 = " & (vva(1, 1) * 1000).ToString("####0.0"))
					End If
					PrintLine(2, "--------------------------------------------------------------")
				End If
				ai = 302
				' Calculate and record arrival times ta(l,j) that correspond to the model.
				PrintLine(2)
				PrintLine(2, "Arrival Times Corrected to Datum (datum elev = " & a.ToString("####0.0").PadLeft(7) & " + ( " & slope.ToString("#0.###0").PadLeft(7) & ")x), and plot positions d")
			End If
LL3888: 
            ai = 303
			For ns = 1 To nnSprds
				vv = vva(ns, 1)
				jn = nnShts(ns)
				kn = nnPhns(ns)
				For L = 1 To kn
					' Geophone correction is the time to travel from the geophone to the datum at
					' V1. It is negative when the datum lies below the geophone, e.g. (90 -
					' 100)/1.5 = -6.7 ms.
					tvg(L) = (e(L, ns) - eg(L, ns)) / vv
				Next L
				For i = 1 To jn
					' Shots outside the plotted range ja..jb get no shot correction.
					ab(i) = 0
					If i >= ja(ns) Then
						If i <= jb(ns) Then
							ab(i) = (f(i, ns) - es(i, ns)) / vv
							' When an uphole time is given, the correction is rescaled to use the
							' measured uphole velocity zsp/xtuh in place of vv.
							If xtuh(i, ns) <> 0 Then ab(i) = (ab(i) * xtuh(i, ns) * vv) / zsp(i, ns)
						End If
					End If
					ai = 306
				Next i
				ai = 312
				For i = 1 To jn
					For L = 1 To kn
						' Only non-direct picks are datum corrected. They are rebuilt from tr, so
						' repeated passes never stack corrections. Direct arrivals keep the
						' fudge-corrected time.
						If lg(L, i, ns) <> 1 Then
							If tr(L, i, ns) <> 0 Then
								ta(L, i, ns) = tr(L, i, ns) + ab(i) + tvg(L)
							End If
						End If
					Next L
				Next i
				If nixit = 1 Then GoTo L8000
				PrintLine(2)
				Print(2, " Spread " & nSprdSym(ns), Tab(28))
				For i = 1 To jn
					Print(2, "Sp " & nShtSym(i, ns), Spc(10))
				Next i
				PrintLine(2)
				Print(2, "       Elev . . . . .")
				For i = 1 To jn
					If i < jn Then
						Print(2, f(i, ns).ToString("#######0.0").PadLeft(10), Spc(4))
					Else
						PrintLine(2, f(i, ns).ToString("#######0.0").PadLeft(10))
					End If
				Next i
                PrintLine(2, "         .")
				Print(2, "         .   Corr t  ")
				For i = 1 To jn
					If i < jn Then
						Print(2, ab(i).ToString("#######0.0").PadLeft(10), Spc(4))
					Else
						PrintLine(2, ab(i).ToString("#######0.0").PadLeft(10))
					End If
				Next i
				Print(2, " Geo     .           ")
				For i = 1 To jn
					If i < jn Then
						Print(2, "---t-----d--- ")
					Else
						PrintLine(2, "---t-----d--- ")
					End If
				Next i
				For L = 1 To kn
					Print(2, L.ToString("###").PadLeft(3), Tab(5), e(L, ns).ToString("#####0.0").PadLeft(8) & " " & tvg(L).ToString("#####0.0").PadLeft(8), Tab(21))
					For i = 1 To jn
						If i < jn Then
							Print(2, ta(L, i, ns).ToString("#####0.0").PadLeft(8) & " " & p(L, i, ns).ToString("#####0.0").PadLeft(8))
						Else
							PrintLine(2, ta(L, i, ns).ToString("#####0.0").PadLeft(8) & " " & p(L, i, ns).ToString("#####0.0").PadLeft(8))
						End If
					Next i
				Next L
L8000: 
				ai = 400
			Next ns
			ai = 450
			If iplot = 2 Then
				Plot(1)
			End If
			' Exit code 1 stops after the datum-corrected times. Otherwise Part2 and Part3 repeat
			' while enter2 is "y", and begin = "y" ends the run.
			If ixit = 1 Then GoTo L9999
22222: 
			ai = 22222
			Part2(n, o)
			If begin = "y" Then GoTo L9999
			Part3(n, o)
			If enter2 = "y" Then GoTo 22222
			If begin = "y" Then GoTo L9999

L9999: 
			FileClose(2)
		Catch Exp As Exception
			FileClose(2)
			' ChkErr tells the caller the run failed after the message is shown.
			ChkErr = 1
			MessageBox.Show("Error in subroutine SIP " & vbCrLf & Exp.Message, "Computation Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
		Finally
			If Units = "M" Then ScaleDatum(1 / CONVERT)
		End Try

	End Sub
#End Region
End Class
