Option Strict Off
Option Explicit On

Partial Public Class frmRunSIP
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' k11 and k22 come back 0 when k1 or k2 is 0 or when no k in k1..k2 has lg = L. Otherwise they
	''' are the first and last such k, possibly equal.
	''' </summary>
	Private Sub kends(ByRef L As Integer, ByRef m As Integer, ByRef j As Integer, ByRef k1 As Integer, ByRef k2 As Integer, ByRef k11 As Integer, ByRef k22 As Integer)
		
		'    finds k11 and k22: lowest and highest k values at which
		'    transport point or target grid exists for layer L.
		
		Dim k As Integer
		
		k11 = 0
		k22 = 0
		
		If k1 = 0 Or k2 = 0 Then Exit Sub
		
		For k = k1 To k2
            If modSRIM.lg(k, j, m) = L Then
                k11 = k
                Exit For
            End If
        Next k
		
		If k11 = 0 Then Exit Sub
		
		For k = k11 To k2
            If modSRIM.lg(k, j, m) = L Then k22 = k
        Next k
		
	End Sub
	
	
	Private Sub htime(ByRef k As Integer, ByRef j As Integer, ByRef m As Integer, ByRef p1 As Single, ByRef e1 As Single, ByRef p2 As Single, ByRef e2 As Single, ByRef xhv As Single, ByRef xth As Single)
		
		'   finds 'horizontal time' for wedge {g, sp} crossing transition line {p1, e1, p2, e2}
		'
		'   k = level
        '   j = spread index
        '   m = phone group index
		'   p1 = x for point 1 on transition line (g)
		'   e1 = energy for first point
		'    p2, e2  are values for lower right hand point (g+1)
		'    xhv  is horizontal velocity
		'
		'   g,sp line is crossed by transition line p=p1+f1*(e-e1) and
		'   p=p2+f2*(e-e2) so that slope of transition line can be
        '   calculated.
		'
		'   f = d /sqrt(1-(d/defd)^2)  , and  delp = delef * f
		'
		
		Dim de As Single, delp As Single
        Dim dx As Single, df As Single, b As Single, cs As Single
		
        de = e2 - e1
		delp = p2 - p1
		dx = modSRIM.xg(k, m) - modSRIM.xsp(j, m)
		df = modSRIM.eg(k, m) - es(j, m)
		cs = Math.Sqrt(Math.Pow(dx, 2) + Math.Pow(df, 2))
		
		b = d(k, j, m)
		
		' Sets the sign of delp: positive when delp agrees in sign with dx * b (or any factor is
		' 0), negative otherwise. Only this sign reaches xth, since the magnitudes below are
		' squared.
		If dx * delp * b >= 0 Then
			delp = Math.Abs(delp)
		ElseIf dx * delp * b < 0 Then 
			delp = - 1 * Math.Abs(delp)
		End If
		
        ' Requiring dx <> 0 also keeps cs > 0 in this branch, so the division by cs is never by
        ' zero.
        If dx <> 0 And delp <> 0 Then

            ' Caps the transition-line slope at blim. With delp = 2, de = 10, blim = 3 this gives
            ' de = 6 and a length of sqrt(4 + 36) = 6.32. de may change sign here, which does not
            ' matter because it is squared.
            If Math.Abs(de / delp) > modSRIM.blim Then de = modSRIM.blim * delp
			
            If delp >= 0 Then

                xth = Math.Abs(b * Math.Sqrt(Math.Pow(delp, 2) + Math.Pow(de, 2)) / cs) / xhv
				
			ElseIf delp < 0 Then 

                xth = - 1 * Math.Abs(b * Math.Sqrt(Math.Pow(delp, 2) + Math.Pow(de, 2)) / cs) / xhv
				
			End If
			
        Else
			
			'   g,sp line is vertical or transition line is horizontal /
			
            df = b - Math.Abs(p1 - modSRIM.xsp(j, m)) - Math.Abs(p2 - modSRIM.xg(k, m))
			
            If df >= 0 Then

                xth = Math.Abs(Math.Sqrt(Math.Pow(df, 2) + Math.Pow(de, 2))) / xhv

			ElseIf df < 0 Then 
				
				xth = - 1 * Math.Sqrt(Math.Pow(df, 2) + Math.Pow(de, 2)) / xhv

			End If
			
		End If
		
	End Sub
	
	
	''' <summary>
	''' Order matters. Gaps inside each spread are filled first, then pairs of neighbouring spreads,
	''' then runs of spreads with no points, then the edges by extrapolation. The shot values come
	''' last because they read the finished phone grid.
	''' </summary>
	Private Sub fillin(ByRef L As Integer)
		
		'     Subroutine fillin fills in the {p,e} points on level L
		'     for spread j.  It first adds g,sp  wedges at the
		'     edges of the mesh.  Then it calacuates the energies
		'     of the grid points for level L by interpolating
		'     linearly between values for upper level.
		
		Dim a As Single
        Dim c As Single, e As Single, f As Single
        Dim xa As Single, xb As Single, xc As Single, xe As Single
		Dim m, k, kk, kns, kf, j As Integer
        Dim k1, kg1, kg2, k2, k3, k4 As Integer
        Dim mk() As Integer, mn() As Integer, kk2, ncount, j1, j2 As Integer
        Dim str1$, str2$, str3$, str4$, str5$
        Dim n1, n2, ll, kl As Integer
		Dim k0, m0, nn, k10, k20, i1, i2 As Integer

		' Index 0 is unused. mk and mn hold phone indexes 1..nnPhns(j), and 0 means the spread has
		' no defined point on level L.
		ReDim mk(nnSprds), mn(nnSprds)
		
		
		'   find where a phone point first appears on each level,
		'   then for each spread see if there are gaps
		'   further along the spread that need to be taken care of:
		'   fill them in with a horizontal interpolation.
		
        For j = 1 To nnSprds
            kn = nnPhns(j)
            For k = 1 To kn
                ' A zero trp marks a phone point with no value on this level. If k > kn after this
                ' loop, the spread has none.
                If trp(k, j, L) <> 0 Then Exit For
            Next k

            ' if no phone points defined on this level then cycle
            If k > kn Then

                mk(j) = 0
                mn(j) = 0
            Else

                mk(j) = k '   where phone points first appear
                mn(j) = k '   for purpose of offsetting phone grid for spread (j-1)
                kf = k + 1
                Do While kf <= kn
                    For k = kf To kn
                        If trp(k, j, L) = 0 Then Exit For
                        mn(j) = k
                    Next k
                    If k >= kn Then Exit Do
                    ' m is the last defined point before the gap and k1 (below) the first after
                    ' it. Points m+1 to k1-1 are interpolated along xg from those two.
                    m = k - 1
                    kf = k + 1

                    ' find next nonzero value ( for this level)
                    If kf > kn Then Exit Do
                    For k = kf To kn
                        If trp(k, j, L) <> 0 Then Exit For
                    Next k
                    If k > kn Then Exit Do '  no more gaps found

                    k1 = k
                    mn(j) = k
                    kf = m + 1
                    kg1 = k1 - 1
                    For k = kf To kg1 ' do  interpolate.
                        erp(k, j, L) = terp(xg(m, j), erp(m, j, L), xg(k1, j), erp(k1, j, L), xg(k, j))
                        trp(k, j, L) = terp(xg(m, j), trp(m, j, L), xg(k1, j), trp(k1, j, L), xg(k, j))
                    Next k
                    kf = k1 + 1
                Loop
            End If
        Next

		'   now go through each spread for level
		'   to put in g,sp wedge

		'  handle one spread case first
        If nnSprds = 1 Then
            j1 = 1
            j2 = 1
        Else


            '  groups of 2 or more neighboring spreads

            For j = 1 To nnSprds - 1

                '  do wedges that extend downward from point (k2,spread) to base of layer
                kns = nnPhns(j)

                j2 = j + 1
                k2 = mn(j)
                k3 = mk(j2)

                If k2 = 0 Or k3 = 0 Then
                    'nothing to do
                Else
                    ' The first phone of spread j2 lies at or beyond the last phone of spread j.
                    ' The spreads do not overlap, so both tails are filled across the gap.
                    If xg(1, j2) >= xg(kns, j) Then
                        'no overlap: fill in flat bit between the two spreads
                        k1 = k2 + 1
                        If k1 <= kns Then
                            For k = k1 To kns
                                erp(k, j, L) = terp(xg(k2, j), erp(k2, j, L), xg(k3, j2), erp(k3, j2, L), xg(k, j))
                                trp(k, j, L) = terp(xg(k2, j), trp(k2, j, L), xg(k3, j2), trp(k3, j2, L), xg(k, j))
                            Next k
                            mn(j) = kns
                        End If

                        k4 = k3 - 1
                        If k4 >= 1 Then
                            For k = 1 To k4
                                erp(k, j2, L) = terp(xg(k2, j), erp(k2, j, L), xg(k3, j2), erp(k3, j2, L), xg(k, j2))
                                trp(k, j2, L) = terp(xg(k2, j), trp(k2, j, L), xg(k3, j2), trp(k3, j2, L), xg(k, j2))
                            Next k
                            mk(j2) = 1
                        End If
                    Else
                        If xg(k3, j2) >= xg(k2, j) Then

                            '   start of fill in wedge for this pair of spreads
                            k1 = k2 + 1
                            kk2 = k2
                            If k1 <= kns Then
                                For k = k1 To kns
                                    ' Stops at the first point past the start of spread j2's
                                    ' defined run, so only the overlap between the two runs is
                                    ' filled.
                                    If xg(k, j) > xg(k3, j2) Then Exit For
                                    erp(k, j, L) = terp(xg(k2, j), erp(k2, j, L), xg(k3, j2), erp(k3, j2, L), xg(k, j))
                                    trp(k, j, L) = terp(xg(k2, j), trp(k2, j, L), xg(k3, j2), trp(k3, j2, L), xg(k, j))
                                    kk2 = k
                                Next k
                            End If

                            ' points on side wall facing outgoing particle
                            k1 = k3 - 1
                            kg2 = k3
                            If k1 >= 1 Then
                                ncount = 0
                                For k = 1 To k1
                                    If xg(k, j2) >= xg(k2, j) Then
                                        '    add points on side wall away from particle
                                        erp(k, j2, L) = terp(xg(k2, j), erp(k2, j, L), xg(k3, j2), erp(k3, j2, L), xg(k, j2))
                                        trp(k, j2, L) = terp(xg(k2, j), trp(k2, j, L), xg(k3, j2), trp(k3, j2, L), xg(k, j2))
                                        If ncount <> 1 Then
                                            ncount = 1
                                            kg2 = k
                                        End If
                                    End If
                                Next k
                            End If

                            k2 = kk2
                            mn(j) = k2
                            k3 = kg2
                            mk(j2) = k3
                        End If ' xg(k3, j2) >= xg(k2, j)

                        ' fill in for tall triangle above next spread etc.
                        k1 = k2 + 1
                        k4 = mn(j2) - 1
                        If k1 <= kns And k4 >= 1 Then
                            'find where the point on a line crosses a grid boundary
                            For k = k1 To kns
                                For kk = k3 To k4
                                    ' GoTo L210 acts as a found-exit and GoTo L200 as a continue.
                                    ' kk + 1 stays at most mn(j2), inside the defined run.
                                    If xg(k, j) >= xg(kk, j2) And xg(k, j) <= xg(kk + 1, j2) Then GoTo L210
                                Next kk
                                GoTo L200
L210:
                                If trp(kk, j2, L) <> 0 And trp(kk + 1, j2, L) <> 0 Then
                                    erp(k, j, L) = terp(xg(kk, j2), erp(kk, j2, L), xg(kk + 1, j2), erp(kk + 1, j2, L), xg(k, j))
                                    trp(k, j, L) = terp(xg(kk, j2), trp(kk, j2, L), xg(kk + 1, j2), trp(kk + 1, j2, L), xg(k, j))
                                    mn(j) = k
                                End If
L200:
                            Next k
                        End If

                        '  how about fill in below the wedge

                        k1 = mk(j) + 1
                        k4 = k3 - 1
                        If k1 <= kns And k4 >= 1 Then

                            ncount = 0
                            For k = 1 To k4
                                For kk = k1 To k2
                                    ' kk starts at mk(j) + 1, so kk - 1 never drops below the
                                    ' first defined point of spread j.
                                    If xg(k, j2) >= xg(kk - 1, j) And xg(k, j2) <= xg(kk, j) Then GoTo L230
                                Next kk
                                GoTo L220
L230:

                                If trp(kk - 1, j, L) <> 0 And trp(kk, j, L) <> 0 Then
                                    erp(k, j2, L) = terp(xg(kk - 1, j), erp(kk - 1, j, L), xg(kk, j), erp(kk, j, L), xg(k, j2))
                                    trp(k, j2, L) = terp(xg(kk - 1, j), trp(kk - 1, j, L), xg(kk, j), trp(kk, j, L), xg(k, j2))

                                    'phn grid offset
                                    If ncount = 0 Then
                                        ncount = 1
                                        mk(j2) = k
                                    End If

                                End If
L220:
                            Next k
                        End If
                        ' if fill in on downward side
                    End If 'spread pair neighboring

                End If ' end of spread pair loop

            Next j

            '   get here when
            '  reached end spread
            '  now fill in traveling down to bottom of layer L


            For j = 1 To nnSprds
                ' j1 is the first spread with any defined point. Spreads left of it get values
                ' only from the extrapolation after this block.
                If mk(j) <> 0 Then Exit For
            Next j
            If j > nnSprds Then
                PrintLine(2, " No depth points defined for base of layer " & Str(L) & " --quit in fillin")
                ' L is passed ByRef, so the caller gets 0 back as the sign that this layer could
                ' not be filled.
                L = 0
                GoTo L700
            End If

            j1 = j
            Do
                'find last spread of a run with depth points ( mk(j) > 0 )
                n1 = j + 1
                If n1 >= nnSprds Then Exit Do
                For n2 = n1 To nnSprds
                    If mk(n2) = 0 Then Exit For
                    j = n2
                Next n2
                If n2 > nnSprds Then Exit Do

                '  find next spread with a depth point at level L
                n2 = n2 + 1
                For j2 = n2 To nnSprds
                    If mk(j2) <> 0 Then Exit For
                Next j2
                If j2 > nnSprds Then Exit Do
                '  end of all extenstions traveling down

                k1 = mn(j)
                k2 = mk(j2)

                '  loop over intervening spreads

                n1 = j + 1
                ll = j2 - 1

                ' Every phone of a spread with no points is interpolated between the last point of
                ' spread j and the first of spread j2. The spread is then marked fully defined (mk
                ' = 1, mn = kn).
                For n2 = n1 To ll
                    kn = nnPhns(n2)
                    For k = 1 To kn
                        erp(k, n2, L) = terp(xg(k1, j), erp(k1, j, L), xg(k2, j2), erp(k2, j2, L), xg(k, n2))
                        trp(k, n2, L) = terp(xg(k1, j), trp(k1, j, L), xg(k2, j2), trp(k2, j2, L), xg(k, n2))
                    Next k
                    mk(n2) = 1
                    mn(n2) = kn
                Next n2

                j = j2
            Loop

            '   here fill in from j1 spread down on each level

            j2 = nnSprds
            For j = j1 To nnSprds
                kn = nnPhns(j)
                ' j2 ends as the last spread of the unbroken run starting at j1, or nnSprds if
                ' nothing breaks it. The lower extrapolation is fitted on that spread.
                If mk(j) = 0 Then
                    '    track original phn grids off to left (for movie version)
                    j2 = j - 1
                    Exit For
                End If

                '   do fill in
                k1 = mk(j)
                If k1 = mn(j) Then
                    If j <> j1 Then
                        '    fill in part above
                        n1 = j - 1
                        k2 = mn(n1)
                        ll = k1 - 1
                        If ll >= 1 Then
                            For k = 1 To ll
                                erp(k, j, L) = terp(xg(k2, n1), erp(k2, n1, L), xg(k1, j), erp(k1, j, L), xg(k, j))
                                trp(k, j, L) = terp(xg(k2, n1), trp(k2, n1, L), xg(k1, j), trp(k1, j, L), xg(k, j))
                            Next k
                            mk(j) = 1
                        End If
                    End If

                    n2 = j + 1
                    If n2 <= nnSprds Then
                        If mk(n2) = 0 Then
                            j2 = j
                            Exit For
                        End If

                        '    fill in part below wedge

                        k2 = k1 + 1
                        If k2 <= kn Then
                            k3 = mk(n2)
                            For k = k2 To kn
                                erp(k, j, L) = terp(xg(k1, j), erp(k1, j, L), xg(k3, n2), erp(k3, n2, L), xg(k, j))
                                trp(k, j, L) = terp(xg(k1, j), trp(k1, j, L), xg(k3, n2), trp(k3, n2, L), xg(k, j))
                            Next k
                            mn(j) = kn
                        End If
                    End If
                End If
            Next j
        End If
		'   fill in traveling up from vv(j) level to ptn(j-1)
		
		k1 = CInt((mn(j1) - mk(j1)) / 2)
		If k1 - mk(j1) < 5 Then k1 = mk(j1) + 5
		If k1 > mn(j1) Then k1 = mn(j1)
		
		' dip returns an intercept a and slope e. extrp then sets erp = a + e * xg above mk(j1)
		' and on every spread left of j1. The slope e is reused later for shots left of all phone
		' grids.
		Call dip(L, j1, mk(j1), k1, mk(j1), a, e)
		
		'   extend up to top of layer
		k1 = mk(j1) - 1
        If k1 >= 1 Then Call extrp(L, j1, 1, k1, a, e, vva(j1, L))

        If j1 <> 1 Then

            '     here extrp all levels of ptn to spread with vv(j1).
            For j = 1 To j1 - 1
                Call extrp(L, j, 1, nnPhns(j), a, e, vva(j, L))
            Next j
        End If

        'now fill in traveling down from vv(j2) level to layer bottom

		k1 = CInt((mn(j2) - mk(j2)) / 2 + 1)
		If mn(j2) - k1 < 5 Then k1 = mn(j2) - 5
		If k1 < mk(j2) Then k1 = mk(j2)
		
        Call dip(L, j2, k1, mn(j2), mn(j2), c, f)
        kn = nnPhns(j2)
        k1 = mn(j2) + 1
        If k1 <= kn Then Call extrp(L, j2, k1, kn, c, f, vva(j2, L))
        If j2 <> nnSprds Then

            ' here extrp all levels of ptn to next spread with vv
            For j = j2 + 1 To nnSprds
                Call extrp(L, j, 1, nnPhns(j), c, f, vva(j, L))
            Next j
        End If

		' here put original phn grid offset , calculations done wih
		'  k0 as array index.

        For j = 1 To nnSprds

            'find h-step indexes to use
            If jjoff <> 0 Then
                k10 = 1
                k20 = nnShts(j)
            Else
                k10 = ja(j)
                k20 = jb(j)
            End If

            'energies at transition points on level L
            kn = nnPhns(j)

            For k0 = k10 To k20

                m0 = j
                nn = nnPhns(j)
                ' A nonzero trs means the shot already has its value on this level, so only the
                ' depth checks after L600 apply to it.
                If trs(k0, j, L) = 0 Then

                    '  find spread whose grid contains the transition point

                    If xsp(k0, j) < xg(1, m0) Then

                        ' loop over spreads to the left to find containing spread
                        Do
                            If m0 = 1 Then GoTo L440
                            m0 = m0 - 1
                            nn = nnPhns(m0)
                        Loop While xsp(k0, j) < xg(1, m0)

                    ElseIf xsp(k0, j) > xg(nn, m0) Then

                        '   loop over spreads to the right to find containing spread
                        Do
                            If m0 = nnSprds Then GoTo L460
                            m0 = m0 + 1
                            nn = nnPhns(m0)
                        Loop While xsp(k0, j) > xg(nn, m0)
                    End If

                    ' Clamps to the first or last bracket, so a shot just outside the spread's
                    ' grid is extrapolated from its end pair instead of leaving k out of range.
                    If xg(2, m0) >= xsp(k0, j) Then
                        'point on left of first grid bracket within spread
                        k = 2
                    ElseIf xg(nn - 1, m0) <= xsp(k0, j) Then
                        k = nn
                    Else
                        '  loop over grids to find containing grid.
                        For k = 2 To nn
                            If xg(k, m0) >= xsp(k0, j) Then Exit For
                        Next k
                        If k > nn Then k = nn
                    End If

                    k1 = k - 1
                    xa = xg(k1, m0)
                    xc = erp(k1, m0, L)
                    xb = xg(k, m0)
                    xe = erp(k, m0, L)
                    GoTo L470

L440:
                    '  point lies left of all phone grids on this level

                    k1 = CInt(nn / 2)
                    If k1 < 6 Then k1 = 6
                    If k1 > nn Then k1 = nn

                    Call dip(L, 1, 1, k1, 1, a, e)

                    '   here on left hand side -- pick up stored values on level L
                    '   and match from these points
                    If jjoff <> 0 And k0 < ja(1) Then
                        xc = 0

                        '    find first flat bottom point above k0

                        ll = k0 - 1
                        If ll >= 1 Then
                            For i1 = 1 To ll
                                n1 = ll - i1 + 1
                                If ers2(n1, 1, L, 1) <> 0 Then
                                    xa = prs2(n1, 1, L, 1)
                                    xc = ers2(n1, 1, L, 1)
                                    Exit For
                                End If
                            Next i1
                        End If

                        '   from k0 to ja(1) find first nonzero energy value stored on this level
                        '
                        k = k0
                        ll = ja(1) - 1
                        Do
                            For i1 = k To ll
                                If ers2(i1, 1, L, 1) <> 0 Then
                                    xb = prs2(i1, 1, L, 1)
                                    xe = ers2(i1, 1, L, 1)
                                    i2 = i1
                                    GoTo L445
                                End If
                            Next i1

                            ' With nothing stored on either side, control falls through to the
                            ' straight-line extrapolation. If only a lower value exists, the first
                            ' phone point of spread 1 becomes the upper bracket.
                            If xc = 0 Then Exit Do
L444:
                            xb = xg(1, 1)
                            xe = erp(1, 1, L)
                            GoTo L470
L445:
                            If xc <> 0 Then GoTo L470
                            ' With nothing stored below k0, the first stored value found becomes
                            ' the lower bracket and the search continues past it for an upper one.
                            xa = xb
                            xc = xe
                            k = i2 + 1
                            If k > ll Then GoTo L444
                        Loop
                    End If

                    ' Straight-line extrapolation from the first phone point of spread 1, using
                    ' the slope e fitted just above.
                    ers(k0, j, L) = erp(1, m0, L) - e * (xg(1, m0) - xsp(k0, j))
                    GoTo L600

L460:
                    '  point lies right of all phone grids on this level

                    k1 = CInt(nn / 2 + 1)
                    If nn - k1 < 5 Then k1 = nn - 5
                    If k1 < 1 Then k1 = 1

                    Call dip(L, nnSprds, k1, nn, nn, c, f)

                    ' Right-edge counterpart, using side 2 of ers2/prs2. The backward search walks
                    ' n1 from k0 down to jb(nnSprds) + 1.
                    If jjoff <> 0 And k0 > jb(nnSprds) Then
                        'here check values on last spread
                        xe = 0

                        jn = nnShts(nnSprds)
                        k = k0 + 1
                        If k <= jn Then
                            For i1 = k To jn
                                If ers2(i1, nnSprds, L, 2) <> 0 Then
                                    xb = prs2(i1, nnSprds, L, 2)
                                    xe = ers2(i1, nnSprds, L, 2)
                                    Exit For
                                End If
                            Next i1
                        End If

                        'find first nonzero energy value stored on this level
                        '  back from k0 to jb(nnSprds)
                        '
                        ll = k0
                        k = jb(nnSprds) + 1
                        Do
                            For i1 = k To ll
                                n1 = ll - i1 + k
                                If ers2(n1, nnSprds, L, 2) <> 0 Then
                                    xa = prs2(n1, nnSprds, L, 2)
                                    xc = ers2(n1, nnSprds, L, 2)
                                    i2 = n1
                                    GoTo L465
                                End If
                            Next i1

                            If xe = 0 Then Exit Do
L464:
                            xa = xg(nn, nnSprds)
                            xc = erp(nn, nnSprds, L)
                            GoTo L470
L465:
                            If xe <> 0 Then GoTo L470
                            xb = xa
                            xe = xc
                            ll = i2 - 1
                            If k > ll Then GoTo L464
                        Loop
                    End If

                    ' Same extrapolation to the right, using slope f from the last phone point of
                    ' the last spread.
                    ers(k0, j, L) = erp(nn, m0, L) + f * (xsp(k0, j) - xg(nn, m0))
                    GoTo L600

L470:
                    'have energies -- now use to interpolate
                    ers(k0, j, L) = terp(xa, xc, xb, xe, xsp(k0, j))
                End If
L600:
                If L <> 1 Then
                    'new vertical interpolation for ers
                    If ers(k0, j, L) > ers(k0, j, L - 1) Then
                        ers(k0, j, L) = ers(k0, j, L - 1) - 0.00001
                        ' A floor of 0.00001 rather than 0 keeps trs nonzero, because a zero trs
                        ' is read as "not yet set" at the top of the k0 loop.
                        trs(k0, j, L) = 0.00001
                    Else
                        'set transport energy
                        trs(k0, j, L) = (ers(k0, j, L - 1) - ers(k0, j, L)) / vva(j, L)
                    End If
                Else

                    ' here if L = 1
                    If ers(k0, j, L) > es(k0, j) Then
                        ' ls = 2 flags a shot whose first boundary came out above es. ers is
                        ' pulled down only if it is also above esp.
                        ls(k0, j) = 2
                        trs(k0, j, L) = 0.00001
                        If ers(k0, j, L) > esp(k0, j) Then ers(k0, j, L) = esp(k0, j) - 0.00001
                    Else
                        trs(k0, j, L) = (es(k0, j) - ers(k0, j, 1)) / vva(j, L)
                    End If
                End If
                '  k0 loop

            Next k0
	
			'  check that phn grid is not to deep
			'  in this part of for loop do for each spread
			'  also kick out any points at negative  w.r.t. old level
			
		
            If L <> 1 Then
                ' Each phone point must sit at least 0.00001 below the same point on the level
                ' above.
                For k = 1 To kn
                    If erp(k, j, L - 1) - erp(k, j, L) < 0.00001 Then
                        erp(k, j, L) = erp(k, j, L - 1) - 0.00001
                        ' Same floor as for trs: a zero trp would make this phone point count as
                        ' undefined to the gap search, which treats trp = 0 as missing.
                        trp(k, j, L) = 0.00001
                    End If
                Next k

            Else
                For k = 1 To kn
                    If eg(k, j) - erp(k, j, L) < 0.00001 Then
                        trp(k, j, L) = 0.00001
                        erp(k, j, L) = eg(k, j) - 0.00001
                    End If
                Next k
            End If
        Next j '   putting in g,sp wedge on this layer

L700:
        ' Diagnostics go to file number 2, which must already be open. The layer is printed as L +
        ' 1.
        If itrace = 0 Then Exit Sub
	

		'   write diagnostics

        For j = 1 To nnSprds
            kn = nnPhns(j)
            kl = L + 1
            If jjoff = 0 Then
                k10 = ja(j)
                k20 = jb(j)
            Else
                k10 = 1
                k20 = nnShts(j)
            End If

            PrintLine(2)
            PrintLine(2, "Output of subroutine fillin for layer " & Str(kl) & "  spread " & nSprdSym(j))

            For k0 = k10 To k20
                str3 = Format(nShtSym(k0, j), "$")
                str4 = Format(xsp(k0, j), "####0.0")
                str5 = Format(esp(k0, j), "####0.0")
                str1 = Format(ers(k0, j, L), "######0.###0")
                str2 = Format(trs(k0, j, L), "######0.###0")
                PrintLine(2, "  sp= " & str3 & "  xsp= " & str4 & "  esp= " & str5 & " ers= " & str1 & "  trs= " & str2)
            Next k0

            For k = 1 To kn
                str3 = Format(k, "##")
                str4 = Format(xg(k, j), "####0.0")
                str5 = Format(eg(k, j), "####0.0")
                str1 = Format(erp(k, j, L), "######0.###0")
                str2 = Format(trp(k, j, L), "######0.###0")
                PrintLine(2, "  k= " & str3 & "  xg= " & str4 & "  eg= " & str5 & " erp= " & str1 & "  trp= " & str2)

            Next k
        Next j 'writing diagonstics for spread j in for loop
		
	End Sub
	
	
	Private Sub extrp(ByRef L As Integer, ByRef m As Integer, ByRef k1 As Integer, ByRef k2 As Integer, ByRef xa As Single, ByRef xb As Single, ByRef xvv As Single)
		
		Dim k As Integer
		
		'  extrapolates erp and trp for level L and spread m
		'  using xa + xb*xp(k,m) for the transition energy function
		
		For k = k1 To k2
			' Example: xa = 500, xb = 0.02, xg = 1000 gives erp = 520. With eg = 560 and xvv =
			' 2000, trp = 0.02.
			erp(k, m, L) = xa + xb * xg(k, m)
            If L <> 1 Then
                trp(k, m, L) = (erp(k, m, L - 1) - erp(k, m, L)) / xvv
            Else
				'  careful, no erp defined for L = 0
                trp(k, m, L) = (eg(k, m) - erp(k, m, L)) / xvv
			End If

        Next k

	End Sub
End Class
