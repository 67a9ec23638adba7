' Turns picked arrival times into layer velocities, tied shot records and times reduced to the
' base of layer 1. Part2 first sets a velocity for each layer from regv (slopes of each shot's
' arrivals) and hobv (reversed shot pairs), unless override values already sit in vva and vha. It
' then ties the tr times of shots outside ja..jb to their neighbours through tie, and traces each
' start shot's layer-2 arrivals onto pseudo shots and pseudo geophones. Next it derives a pseudo
' elevation and a layer-1 time per geophone and calls fillin, then either asks for another pass
' (iflag, br2002) or prints the corrected times. All state lives in form-level arrays, and begin
' is set to "y" wherever the run is to stop.
Option Strict Off
Option Explicit On

Partial Public Class frmRunSIP
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' l1 and l2 are reset to layers 1 and 2 but are ByRef and can come back changed: l2 stays at a
	''' higher layer when that layer lacked points, and a zero l1 after fillin ends the run. With
	''' enter2 = "y" the velocity, tie-in and tracing block is skipped for this call.
	''' </summary>
	Private Sub Part2(ByRef l1 As Integer, ByRef l2 As Integer)
        Dim a As Single
        Dim be As Single
        Dim e As Single
        ' zz and bb hold, per geophone of the spread in hand, what ave returns for its interval;
        ' zz = 0 marks an interval with no data.
        Dim zz(nnps) As Single
        Dim bb(nnps) As Single
        ' tcg, xcg, epg and xpg keep elcor's results per geophone for side 1 and side 2 (second
        ' index), reused for every shot of the spread.
        Dim tcg(nnps, 2) As Single
        Dim xcg(nnps, 2) As Single
        Dim epg(nnps, 2) As Single
        Dim xpg(nnps, 2) As Single
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim n As Integer
        Dim o As Integer
        Dim q As Integer
        Dim r As Integer
        Dim u As Integer
        Dim w As Integer
        Dim x As Integer
        Dim y As Integer
        Dim lay As Integer
        Dim ib As Integer
        Dim ic As Integer
        Dim iq As Integer
        Dim i1 As Integer
        Dim af As Single
        Dim ah As Single
        Dim aj As Single
        Dim ak As Single
        Dim am As Single
        Dim az As Single
        Dim aq As Single
        Dim cs As Single
        Dim vvcos As Single
        Dim bk As Single
        Dim bm As Single
        Dim tsum As Single
        Dim xsum As Single
        Dim esum As Single
        Dim cnt As Single
        Dim tav As Single
        Dim xav As Single
        Dim eav As Single

        ' The flag is consumed here, so only this one call skips to the pseudo-geophone stage.
        If enter2 = "y" Then
            enter2 = "n"
        Else
            l1 = 1
            l2 = 2
            ' regv leaves vreg(2) and preg(2). Points send control to label 2 to blend with hobv;
            ' failing that, an override in vva(1, 2) goes to label 3; with neither, loop1 stops
            ' the run (nixit ≠ 0) or warns and blends anyway.
            regv(l2, nixit)
            ' iover = 1 marks vva and vha as override values to be listed; it drops to 0 once
            ' computed values are written in.
            iover = 1

            If preg(2) > 0.0# Then GoTo 2
            If vva(1, 2) <> 0.0# Then GoTo 3
loop1:
            If nixit <> 0 Then
                begin = "y"
                Exit Sub
            End If
            PrintLine(2)
            PrintLine(2, "Not enough points to define velocity for layer " & l2.ToString & " use override velocities.")
2:
            hobv(l2, nixit)
            ' Reversed-pair points count twice: vreg 1.5 on 10 points and vhob 2.0 on 5 points
            ' give (15 + 20) / (10 + 10) = 1.75 ft/ms, printed as 1750.
            vv = (vreg(l2) * preg(l2) + 2.0F * vhob(l2) * phob(l2)) / (preg(l2) + 2.0F * phob(l2))

            ' Only a zero first-spread value counts as no override; then every spread gets the
            ' same vv as both vertical and horizontal velocity.
            If vva(1, l2) = 0.0# Then
                For i = 1 To nnSprds
                    vva(i, l2) = vv
                    vha(i, l2) = vv
                Next
                iover = 0
            End If
3:
            If nixit = 0 Then
                PrintLine(2)
                PrintLine(2, " Weighted avg velocity for layer " & l2.ToString & " = " & (vv * 1000.0F).ToString("#####."))
                PrintLine(2, "-------------------------------------")

            End If
            If nixit = 0 Then
                If iover <> 0 Then
                    PrintLine(2, "Velocity Override Values")
                    PrintLine(2)

                    Print(2, "          Spread ")

                    For i = 1 To nnSprds
                        Print(2, i)
                    Next
                    PrintLine(2)

                    For i = 1 To nnSprds
                        Print(2, "  Layer    Vv     Vh")
                    Next

                    For i = 1 To nnSprds
                        Print(2, "  ----- ------ ------")
                    Next
                    For j = 1 To nv
                        For i = 1 To nnSprds
                            ' The outer j loop repeats the same row nv times; each row shows layer
                            ' l2 for every spread side by side.
                            Print(2, SPC(4), l2.ToString("##").PadLeft(2, " "c), SPC(4), (vva(i, l2) * 1000.0F).ToString("####0.").PadLeft(6, " "c), SPC(3), (vha(i, l2) * 1000.0F).ToString("####0.").PadLeft(6, " "c))
                        Next
                    Next
                End If
            End If
            If (nLay > 2) Then
                ' Layers 3 to nLay repeat the layer-2 steps. A layer with no regression points and
                ' no positive override jumps to loop1 with l2 set to it.
                For lay = 3 To nLay
                    regv(lay, nixit)
                    If (preg(lay) <= 0.0#) Then
                        If vva(1, lay) <= 0.0# Then
                            l2 = lay
                            ' From loop1 the method stops, or it warns, computes this layer's
                            ' velocity at label 2 and reruns this loop from layer 3. With a
                            ' positive vv the layer then has vva filled and does not return here,
                            ' and l2 keeps this layer number for the rest of the method.
                            GoTo loop1
                        End If
                    Else
                        hobv(lay, nixit)
                        iover = 1

                        vv = (vreg(lay) * preg(lay) + 2.0F * vhob(lay) * phob(lay)) / (preg(lay) + 2.0F * phob(lay))

                        If vva(1, lay) = 0.0# Then
                            For i = 1 To nnSprds
                                vva(i, lay) = vv
                                vha(i, lay) = vv
                            Next
                            iover = 0
                        End If
                    End If

                    If nixit = 0 Then
                        PrintLine(2)
                        PrintLine(2, " Weighted avg velocity for layer " & lay.ToString & " = " & (vv * 1000.0F).ToString("#####.0").PadLeft(7, " "c))
                        PrintLine(2, "------------------------------------------")

                        If iover <> 0 Then
                            PrintLine(2, "Velocity Override Values")
                            PrintLine(2)
                            For i = 1 To nnSprds
                                PrintLine(2, "          Spread " & i)
                            Next

                            ' Print keeps the line open and PrintLine closes it after the last
                            ' spread, so the headings of all spreads share one line.
                            For i = 1 To nnSprds
                                If i < nnSprds Then
                                    Print(2, "  Layer    Vv     Vh")
                                Else
                                    PrintLine(2, "  Layer    Vv     Vh")
                                End If
                            Next

                            For i = 1 To nnSprds
                                If i < nnSprds Then
                                    Print(2, "  ----- ------ ------")
                                Else
                                    PrintLine(2, "  ----- ------ ------")
                                End If
                            Next
                            For j = 1 To nv
                                For i = 1 To nnSprds
                                    If j < nv Then
                                        Print(2, SPC(4), lay.ToString, SPC(4), (vva(i, lay) * 1000.0F).ToString("####0.").PadLeft(6, " "c), SPC(3), (vha(i, lay) * 1000.0F).ToString("####0.").PadLeft(6, " "c))
                                    Else
                                        PrintLine(2, SPC(4), lay.ToString, SPC(4), (vva(i, lay) * 1000.0F).ToString("####0.").PadLeft(6, " "c), SPC(3), (vha(i, lay) * 1000.0F).ToString("####0.").PadLeft(6, " "c))
                                    End If
                                Next
                            Next
                        End If
                    End If

                Next
            End If
            ' With jjoff = 0, shots outside the start range ja..jb of each spread are shifted so
            ' their layer times continue those of the neighbouring shot nearer the range, working
            ' outward one shot at a time.
            If jjoff = 0 Then
                For i = 1 To nnSprds
                    kn = nnPhns(i)
                    l = ja(i)

                    ' When the first geophone lies left of shot ja, the distances d of geophones 1
                    ' to kl of that shot are negated.
                    If xg(1, i) < xsp(l, i) Then
                        x = kl(l, i)
                        For k = 1 To x
                            d(k, l, i) = -d(k, l, i)
                        Next
                    End If
                    ' Walks left from ja: shot o = l - 1 is tied to shot l on the geophones right
                    ' of both, for every layer from 2 up, and then becomes the reference for the
                    ' next shot out.
                    Do
                        o = l - 1
                        If o < 1 Then Exit Do
                        ' r counts the layers tied for this pair, so tie prints the pair heading
                        ' once.
                        r = 0

                        For lay = 2 To nLay
                            ' kends returns in w..y the geophones from kr(o) to kn that shot o
                            ' records on this layer; w = 0 means none.
                            kends(lay, i, o, kr(o, i), kn, w, y)
                            If w <> 0 Then
                                ib = kr(l, i)
                                If ib <> 0 Then
                                    tie(lay, i, l, o, w, y, ib, kn, kn, 1, r)
                                End If
                            End If
                        Next

                        l = l - 1
                    Loop

                    l = jb(i)
                    jn = nnShts(i)

                    ' Mirror of the left side: distances right of shot jb are negated when the
                    ' last geophone lies beyond it, and shots jb + 1 to jn are tied to their left
                    ' neighbour over geophones left of both.
                    If xg(kn, i) > xsp(l, i) Then
                        u = kr(l, i)
                        For k = u To kn
                            d(k, l, i) = -d(k, l, i)
                        Next
                    End If
                    Do
                        o = l + 1
                        If o > jn Then Exit Do
                        r = 0

                        For lay = 2 To nLay
                            kends(lay, i, o, 1, kl(o, i), w, y)
                            If w <> 0 Then
                                ic = kl(l, i)
                                If ic <> 0 Then
                                    tie(lay, i, l, o, w, y, 1, ic, kn, 2, r)
                                End If
                            End If
                        Next
                        l = l + 1
                    Loop
                Next
            End If

            ' ta starts as a copy of the tied tr; the tracing below overwrites it for layer-2
            ' geophones, and the final listing rebuilds it from tr.
            For i = 1 To nnSprds
                jn = nnShts(i)
                kn = nnPhns(i)

                For l = 1 To jn
                    For k = 1 To kn
                        ta(k, l, i) = tr(k, l, i)
                    Next
                Next
            Next

            ' iplot = 3 plots here, after tie-in; iplot = 4 plots after the final listing.
            If iplot = 3 Then Plot(1)
            If itrace <> 0 And ixit >= 4 Then
                PrintLine(2)
                PrintLine(2)
                PrintLine(2, "Intermediate results of ray tracing for layer " & l2.ToString)
            End If

            iflag = 0
            ' ak = sqrt(1 + slope²), the secant of the surface slope angle; slope 0.1 gives about
            ' 1.005.
            ak = Math.Sqrt(1.0# + slope ^ 2)
            For i = 1 To nnSprds
                jn = nnShts(i)
                kn = nnPhns(i)
                ' vv is the upper layer's vertical velocity and hv the lower layer's horizontal
                ' one; hv must exceed vv for rad to be real, so anything else halts.
                vv = vva(i, l1) : hv = vha(i, l2)

                If hv <= vv Then
                    PrintLine(2)
                    Dim strTemp As String = ("Velocity inversion, layer " & l1.ToString & " and layer " & l2.ToString & "; computation halted!")
                    PrintLine(2, strTemp)
                    MessageBox.Show(strTemp, "Computation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    begin = "y"
                    Exit Sub
                End If

                ' With vv 0.6 and hv 1.0: rad 0.8, tansg 0.75 (tangent of the critical angle),
                ' vocosg 0.75 = vv / cos, vvcos 0.48 = vv * cos.
                rad = Math.Sqrt(hv ^ 2 - vv ^ 2)
                tansg = vv / rad
                vocosg = tansg * hv
                vvcos = vv * rad / hv
                ' be = hv·ak divides the slope-corrected offsets below; with hv 1.0 and slope 0 it
                ' is 1.
                be = hv * ak

                'get the appropriate start points
                If jjoff = 0 Then
                    ' With jjoff = 0 only shots ja to jb are traced from here; the others are
                    ' reached through the tie-in loops further down. With jjoff ≠ 0 every shot is
                    ' traced.
                    m = ja(i)
                    n = jb(i)
                Else
                    m = 1
                    n = nnShts(i)
                End If
                For k = 1 To kn
                    j = 1
                    Do
                        elcor(tansg, vv, hv, xg(k, i), eg(k, i), modSRIM.a, slope, j, tcg(k, j), xcg(k, j), xpg(k, j), epg(k, j))
                        j = j + 1
                    Loop While j <= 2
                Next

                ' For each start shot, side j = 1 uses geophones kr to kn (right of the shot) and
                ' side j = 2, entered at label 10, geophones 1 to kl. q is the other side's
                ' number, passed to elcor for the shot.
                For l = m To n
                    o = l
                    j = 1
                    q = 2
                    u = kr(l, i)

                    ' kr = 0 means no geophones on the right, so the left side starts at once.
                    If u = 0 Then GoTo 10

                    x = kn
20:                 kends(2, i, l, u, x, w, y)

                    ' No layer-2 geophones on this side: the right side falls through to the left
                    ' side, and the left side ends this shot.
                    If w = 0 Then
                        Select Case j
                            Case 1
                                GoTo 10
                            Case 2
                                Continue For
                        End Select
                    End If

                    ' elcor at the shot position gives the shot's time and distance terms tc and
                    ' xc and the x and elevation aq and cs that the pseudo shot is offset from.
                    elcor(tansg, vv, hv, xsp(l, i), es(l, i), modSRIM.a, slope, q, tc, xc, aq, cs)
30:                 For k = w To y
                        ' Label 30 is re-entered from the tie-in loops with o set to an outer
                        ' shot: that shot's tr and lg are used, while tc, xc and the distances
                        ' d(k, l, i) still come from shot l.
                        If lg(k, o, i) = 2 Then
                            ta(k, o, i) = tr(k, o, i) + tc + tcg(k, j)
                            ' dsg holds the distances that regres fits the times against; only
                            ' layer-2 geophones are corrected.
                            dsg(k) = d(k, l, i) + xc + xcg(k, j)
                        End If
                    Next
                    ' regres fits shot o's corrected times over w..y into velocity v, intercept t
                    ' and point count pt; pt = 0 is handled like an empty side.
                    regres(w, y, o, i, 2, v, t, pt, 0.0F)

                    If pt = 0.0# Then
                        Select Case j
                            Case 1
                                GoTo 10
                            Case 2
                                Continue For
                        End Select
                    End If

                    'compute the new arrival times and velocities at the real spread

                    z = t * vocosg
                    ' With t 10, vv 0.6 and hv 1.0: z = 10 × 0.75 = 7.5, ts = 7.5 / 0.48 = 15.625
                    ' and az = 7.5 × 0.75 = 5.625.
                    ts = z / vvcos
                    az = z * tansg

                    ' ah is sqrt(z² + az²) carrying the sign of z: 9.375 for the example above.
                    If z >= 0.0# Then
                        ah = Math.Abs(Math.Sqrt(z ^ 2 + az ^ 2))
                    End If
                    If z < 0.0# Then
                        ah = -Math.Abs(Math.Sqrt(z ^ 2 + az ^ 2))
                    End If

                    ' a is the surface slope with a side sign: negated for the right side (j = 1)
                    ' here, but for the left side (j = 2) in the geophone steps below.
                    a = slope
                    If j = 1 Then a = -a

                    ' af and am split ah into horizontal and vertical offsets on a sloping
                    ' surface; with slope 0 and hv 1.0, ah 9.375 gives af 5.625 and am 7.5.
                    af = ah * (vv - a * rad) / be
                    am = ah * (rad + vv * a) / be

                    'new coord's of pseudo spread

                    If j = 2 Then af = -af
                    ' prs2 and ers2 store the pseudo shot's x and elevation for side j under shot
                    ' index o; af changes sign on the left side.
                    prs2(o, i, 1, j) = aq + af

                    If j = 2 Then az = -az
                    ' aj, aq shifted by az / ak (az sign-flipped on the left side), is the
                    ' pseudo-shot x that edif and htime use below.
                    aj = aq + az / ak
                    ers2(o, i, 1, j) = cs - am

                    'new arrival times at pseudo spread

                    z = es(l, i) - ers2(o, i, 1, j)
                    ' trs2 is the time from the real shot to its pseudo shot at layer-1 velocity,
                    ' negative when the pseudo shot lies above the shot (z < 0).
                    If z >= 0.0# Then
                        trs2(o, i, j) = Math.Abs(Math.Sqrt(z ^ 2 + (xsp(l, i) - prs2(o, i, 1, j)) ^ 2) / vv)
                    End If
                    If z < 0.0# Then
                        trs2(o, i, j) = -Math.Abs(Math.Sqrt(z ^ 2 + (xsp(l, i) - prs2(o, i, 1, j)) ^ 2) / vv)
                    End If
                    ps2(o, i, j) = xsp(l, i)
                    es2(o, i, j) = es(l, i)
                    ' A pseudo shot above the surface shot collapses onto the real shot with zero
                    ' time, and ts and z are zeroed for the geophone steps below.
                    If trs2(o, i, j) < 0.0# Then
                        ts = 0.0#
                        z = 0.0#
                        trs2(o, i, j) = 0.0#
                        ers2(o, i, 1, j) = es(l, i)
                        prs2(o, i, 1, j) = xsp(l, i)
                        aj = xsp(l, i)
                    End If
                    zrsp(o) = z
                    For k = w To y
                        If lg(k, o, i) = 2 Then
                            ' edif is the elevation change along the slope between the pseudo-shot
                            ' x aj and this geophone's pseudo x; htime turns it into the time th
                            ' taken off below.
                            edif = slope * (xpg(k, j) - aj)
                            htime(k, l, i, aj, 0.0F, xpg(k, j), edif, hv, th)
                            pg2(k, i, j) = xg(k, i)
                            eg2(k, i, j) = eg(k, i)
                            ' The time left after the shot's ts and th is traced on the geophone
                            ' side exactly as t was on the shot side.
                            z = (ta(k, o, i) - ts - th) * vocosg
                            az = z * tansg

                            If z >= 0.0# Then
                                ah = Math.Abs(Math.Sqrt(z ^ 2 + az ^ 2))
                            End If
                            If z < 0.0# Then
                                ah = -Math.Abs(Math.Sqrt(z ^ 2 + az ^ 2))
                            End If

                            a = slope
                            ' The geophone side takes the opposite slope sign to the shot side,
                            ' and af is flipped on side 1 rather than side 2.
                            If j = 2 Then a = -a
                            af = ah * (vv - a * rad) / be
                            am = ah * (rad + vv * a) / be

                            ' new coord's of pseudo geo

                            If j = 1 Then af = -af
                            ' erg and prg are the pseudo geophone's elevation and x for shot o,
                            ' offset from elcor's epg and xpg.
                            erg(k, o, i) = epg(k, j) - am
                            prg(k, o, i) = xpg(k, j) + af
                            ' trg below is the signed time from the real geophone to its pseudo
                            ' geophone at layer-1 velocity, negative when the pseudo point lies
                            ' above the geophone.
                            z = eg(k, i) - erg(k, o, i)

                            'new arrival times at pseudo geo

                            If z >= 0.0# Then
                                trg(k, o, i) = Math.Abs(Math.Sqrt(z ^ 2 + (xg(k, i) - prg(k, o, i)) ^ 2) / vv)
                            End If
                            If z < 0.0# Then
                                trg(k, o, i) = -Math.Abs(Math.Sqrt(z ^ 2 + (xg(k, i) - prg(k, o, i)) ^ 2) / vv)
                            End If
                            ' A negative time collapses the pseudo geophone onto the real one; its
                            ' time becomes 0.00001 rather than 0, unlike trs2.
                            If trg(k, o, i) < 0.0# Then
                                z = 0.0#
                                erg(k, o, i) = eg(k, i)
                                prg(k, o, i) = xg(k, i)
                                trg(k, o, i) = 0.00001
                            End If
                            zrg(k, o) = z
                        End If
                    Next

                    ' The left side goes to the rightward tie-in at label 40; the right side
                    ' continues into the leftward tie-in.
                    If j = 2 Then GoTo 40

                    'start the tie-in process

                    If jjoff = 0 And o <= m Then
                        ' For the first start shot (o ≤ m), shots left of it are taken in turn,
                        ' each jumping back to label 30 with its own layer-2 geophones right of
                        ' it; past shot 1 the pseudo shots of shots 1 to m are averaged.
                        Do
                            o = o - 1

                            If o <= 0 Then
                                tsum = 0.0#
                                xsum = 0.0#
                                esum = 0.0#
                                cnt = 0.0#
                                iq = 0

                                ' Only shots with a non-zero pseudo elevation count, and iq is the
                                ' first of them; times 12, 14 and 16 would give 14 for every shot
                                ' from iq to m.
                                For o = 1 To m
                                    If ers2(o, i, l1, 1) <> 0.0# Then
                                        tsum = tsum + trs2(o, i, 1)
                                        xsum = xsum + prs2(o, i, l1, 1)
                                        esum = esum + ers2(o, i, l1, 1)
                                        cnt = cnt + 1
                                        If iq = 0 Then iq = o
                                    End If
                                Next

                                ' With no pseudo shot found nothing is averaged.
                                If cnt = 0.0# Then Exit Do

                                tav = tsum / cnt
                                xav = xsum / cnt
                                eav = esum / cnt
                                ' Shots iq to m get the means; krs2 is set to iast for each of
                                ' them but shot m.
                                For o = iq To m
                                    trs2(o, i, 1) = tav
                                    prs2(o, i, l1, 1) = xav
                                    ers2(o, i, l1, 1) = eav
                                    If o < m Then krs2(o, i, l1, 1) = iast
                                Next
                                Exit Do
                            End If

                            ' A shot without layer-2 geophones on this side is skipped and the
                            ' walk moves one shot further out.
                            kends(2, i, o, kr(o, i), kn, w, y)
                            If w <> 0 Then GoTo 30
                        Loop
                    End If

10:                 j = 2
                    ' Label 10 switches to the left side: j = 2, elcor side q = 1 and geophones 1
                    ' to kl. o is not reset here, so it keeps the value the right side left.
                    q = 1
                    u = 1
                    x = kl(l, i)

                    ' kl = 0 leaves nothing on the left, so control goes to the rightward tie-in.
                    If x <> 0 Then GoTo 20

40:                 If jjoff = 0 And o >= n Then
                        ' Mirror of the leftward tie-in for the last start shot n: shots beyond it
                        ' use geophones 1 to kl. Past jn, shots n to jn with a non-zero pseudo
                        ' elevation are averaged, iq is the last of them, and krs2 = iast is set
                        ' for all but shot n.
                        Do
                            o = o + 1
                            If o > jn Then
                                tsum = 0.0#
                                xsum = 0.0#
                                esum = 0.0#
                                cnt = 0.0#

                                For o = n To jn
                                    If ers2(o, i, l1, 2) <> 0.0# Then
                                        tsum = tsum + trs2(o, i, 2)
                                        xsum = xsum + prs2(o, i, l1, 2)
                                        esum = esum + ers2(o, i, l1, 2)
                                        cnt = cnt + 1
                                        iq = o
                                    End If
                                Next

                                If cnt = 0.0# Then Exit Do

                                tav = tsum / cnt
                                xav = xsum / cnt
                                eav = esum / cnt

                                For o = n To iq
                                    trs2(o, i, 2) = tav
                                    prs2(o, i, l1, 2) = xav
                                    ers2(o, i, l1, 2) = eav
                                    If o > n Then krs2(o, i, l1, 2) = iast
                                Next
                                Exit Do
                            End If

                            kends(2, i, o, 1, kl(o, i), w, y)
                            If w <> 0 Then GoTo 30
                        Loop
                    End If
                Next
            Next
        End If

        ' The pseudo-geophone stage, also reached directly when enter2 was "y", builds a pseudo
        ' elevation erp and a layer-1 time trp for each geophone of each spread.
        For i = 1 To nnSprds
            vv = vva(i, 1)
            ' tansg is rebuilt from vva(i, 1) and vha(i, 2), since this stage can run without the
            ' tracing block.
            tansg = vv / Math.Sqrt(vha(i, 2) ^ 2 - vv ^ 2)
            ' admig runs only on the first pass (iflag = 0).
            If iflag = 0 Then admig(l1, i, bl(i))
            ' e, set below, is half the mean geophone spacing: geophones from 0 to 1100 with kn =
            ' 12 give e = 1100 / 22 = 50.
            jn = nnShts(i)
            kn = nnPhns(i)

            'determine the plotting interval and positions

            e = (xg(kn, i) - xg(1, i)) / (kn + kn - 2)

            'determine which points define the pseudo geophone
            'spread and  the pseudo-elevation at each point

            For k = 1 To kn
                erp(k, i, 1) = 0.0#
                trp(k, i, 1) = 0.0#
                bb(k) = 0.0#
                zz(k) = 0.0#

                'get the interval within which this point falls along
                'the line (x axis)

                If k <> 1 Then
                    ' Each geophone's interval runs between the midpoints to its neighbours:
                    ' geophones at 0, 100 and 200 give geophone 2 the interval 50 to 150. The end
                    ' geophones reach e beyond themselves, or 2e at the outer ends of the first
                    ' and last spread.
                    bk = (xg(k, i) + xg(k - 1, i)) / 2.0F
                Else
                    bk = xg(1, i) - e
                    If i = 1 Then
                        bk = bk - e
                    End If
                End If
                If k <> kn Then
                    bm = (xg(k + 1, i) + xg(k, i)) / 2.0F
                Else
                    bm = xg(kn, i) + e
                    If i = nnSprds Then
                        bm = bm + e
                    End If
                End If

                'get the average y value and the pseudo-start point
                'within that interval along the line

                ave(bk, bm, 2, bb(k), zz(k))
            Next

            'get the pseudo elevation at each point u

            For k = 1 To kn

                'will the interval contain a data point?

                If zz(k) <> 0.0# Then
                    ' A geophone with data in its interval looks for another geophone with data:
                    ' upward in index when bb(k) ≤ xg(k), else downward. Label 70 interpolates
                    ' between the two at xg(k).
                    i1 = k

                    If bb(k) <= xg(k, i) Then

                        'scan up (down in X) the line from here until
                        'another point is found

                        Do
                            i1 = i1 + 1

                            'no, overtop minimum, control through spread

                            If i1 > kn Then GoTo 75
                            If zz(i1) <> 0.0# Then GoTo 70
                        Loop
                    End If

                    'scan down (up in X) the line from here until
                    'another point is found

                    Do
                        i1 = i1 - 1
                        If i1 < 1 Then GoTo 75
                    Loop While zz(i1) = 0.0#

                    'interpolate between the two found points
                    'to get the pseudo elevation

70:                 erp(k, i, 1) = terp(bb(k), zz(k), bb(i1), zz(i1), xg(k, i))
                    ' Continue For skips label 75, reached only when a search runs off either end:
                    ' there zz 500 at bb 1020 with slope 0.1 gives 500 - 20 × 0.1 = 498 at xg
                    ' 1000.
                    Continue For
75:                 erp(k, i, 1) = zz(k) - (bb(k) - xg(k, i)) * slope
                End If
            Next

            'get the resulting pseudo arrival time at the pseudo geophone

            For k = 1 To kn
                If zz(k) <> 0.0# Then
                    bb(k) = xg(k, i)
                    ' eg 520, erp 498 and vv 2 give trp = 22 / 2 = 11 ms. Geophones without data
                    ' keep erp and trp at 0.
                    trp(k, i, 1) = (eg(k, i) - erp(k, i, 1)) / vv
                End If
            Next

            'set the real shot arrival time and elevation to zero

            For l = 1 To jn
                ' trs and ers of every real shot are cleared before fillin; the listing below
                ' reads trs back.
                trs(l, i, 1) = 0.0#
                ers(l, i, 1) = 0.0#
            Next
        Next
        fillin(l1)

        ' A zero l1 after fillin ends the run.
        If l1 = 0 Then
            begin = "y"
            Exit Sub
        End If

        'this is not the last iteration (number)

        If iflag <> 2 And ixit > 3 And Not ((iflag = 1) And (ixit = 4)) Then

            ' Another pass is asked for unless iflag is 2, ixit is 3 or less, or this is the
            ' second pass with ixit = 4. The full block resets iflag to 0, so it carries over only
            ' into a call made with enter2 = "y"; then ixit = 4 gives two passes and ixit ≥ 5
            ' three.
            iflag = iflag + 1

            'set up for next iteration
            l1 = 1
            l2 = 2
            ' irep holds the number of the coming pass, and br2002 = "y" flags the request.
            irep = iflag + 1
            br2002 = "y"

            Exit Sub
        End If

        'use the corrected arrival times

        If nixit <> 1 Then
            PrintLine(2)
            PrintLine(2)
            PrintLine(2, "Arrival times corrected to base of layer 1, and, elev of base of layer 1")
        End If

        For i = 1 To nnSprds

            'stretch out the shot time for points at the beginning
            'or end of the line
            jn = nnShts(i)
            kn = nnPhns(i)

            ' Only with jjoff = 0 is a shot's own trs replaced; shots in range, and all shots with
            ' jjoff ≠ 0, keep theirs through label 95.
            For l = 1 To jn
                ' Shots outside ja to jb take this spread's correction at its own shot ja(i) or
                ' jb(i).
                If l < ja(i) And jjoff = 0 Then
                    o = ja(i)
                ElseIf l > jb(i) And jjoff = 0 Then
                    o = jb(i)
                Else
                    GoTo 95
                End If

                trs(l, i, 1) = trs(o, i, 1)

95:             For k = 1 To kn
                    If lg(k, l, i) <> 1 Then
                        If tr(k, l, i) <> 0.0# Then
                            ' Layer-1 geophones and empty picks get 0. The others lose the
                            ' geophone time trp and the shot time trs: tr 45, trp 11 and trs 8
                            ' give 26.
                            ta(k, l, i) = tr(k, l, i) - trp(k, i, 1) - trs(l, i, 1)
                        Else
                            ta(k, l, i) = 0.0#
                        End If
                    Else
                        ta(k, l, i) = 0.0#
                    End If
                Next
            Next
            If nixit <> 1 Then
                PrintLine(2)
                PrintLine(2)
                ' The listing gives one t and d column pair per shot and one row per geophone,
                ' headed by each shot's elevation and correction.
                Print(2, " Spread " & nSprdSym(i), TAB(26))

                For l = 1 To jn
                    If l < jn Then
                        Print(2, "Sp " & nShtSym(l, i), SPC(10))
                    Else
                        PrintLine(2, "Sp " & nShtSym(l, i))
                    End If
                Next
                PrintLine(2)

                Print(2, "       Elev . . . . .")
                For l = 1 To jn
                    If l < jn Then
                        Print(2, ers(l, i, 1).ToString("#######0.0"), SPC(4))
                    Else
                        PrintLine(2, ers(l, i, 1).ToString("#######0.0"))
                    End If
                Next
                PrintLine(2, "         .")
                Print(2, "         .   Corr T  ")

                For l = 1 To jn
                    If l < jn Then
                        Print(2, trs(l, i, 1).ToString("#######0.0"), SPC(4))
                    Else
                        PrintLine(2, trs(l, i, 1).ToString("#######0.0"))
                    End If
                Next
                PrintLine(2, "         .")

                Print(2, " geo     .", TAB(22))
                For l = 1 To jn
                    If l < jn Then
                        Print(2, "---t-----d--- ")
                    Else
                        PrintLine(2, "---t-----d--- ")
                    End If
                Next
                For k = 1 To kn
                    Print(2, k.ToString("##0").PadLeft(3, " "c) & erp(k, i, 1).ToString("#####0.0").PadLeft(8, " "c) & trp(k, i, 1).ToString("#####0.0").PadLeft(8, " "c), TAB(21))
                    For l = 1 To jn
                        If l < jn Then
                            Print(2, ta(k, l, i).ToString("####0.0").PadLeft(7, " "c) & p(k, l, i).ToString("####0.0").PadLeft(7, " "c))
                        Else
                            PrintLine(2, ta(k, l, i).ToString("####0.0").PadLeft(7, " "c) & p(k, l, i).ToString("####0.0").PadLeft(7, " "c))
                        End If
                    Next
                Next
                PrintLine(2)
            End If
        Next

        If iplot = 4 Then Plot(1)
        ' ixit = 2 stops the run after this listing.
        If ixit = 2 Then
            begin = "y"
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Velocity of layer L from the slopes of each shot's arrivals: for every spread, shot and
    ''' side (geophones kr to kn right of the shot, 1 to kl left of it, as admig walks them), regres
    ''' fits the layer-L times against the distances d. The slopes are averaged, weighted by
    ''' points, for each side; vreg(L) is the velocity (ft/ms) of the mean of the two sides' slopes,
    ''' so that up-dip and down-dip shots count alike, or of the one side that has any. preg(L) is
    ''' the number of points; both are 0 when no side has two points or more. nprint = 0 lists
    ''' each side's fit.
    ''' </summary>
    Private Sub regv(ByVal L As Integer, ByVal nprint As Integer)
        Dim i, k, m, side, ka, kb, k1, k2 As Integer
        Dim vs, ts, ps As Single
        Dim ssum(2), np(2) As Single

        ' ssum and np start at zero per side, index 1 for right and 2 for left.
        vreg(L) = 0 : preg(L) = 0
        If nprint = 0 Then
            PrintLine(2)
            PrintLine(2, " Layer " & L.ToString & " velocity from the arrivals of each shot")
            PrintLine(2, "  Spread   sp  side   points  velocity")
            PrintLine(2, "  ------   --  -----  ------  --------")
        End If
        For m = 1 To nnSprds
            For i = 1 To nnShts(m)
                For side = 1 To 2
                    If side = 1 Then
                        ka = kr(i, m) : kb = nnPhns(m)
                    Else
                        ka = 1 : kb = kl(i, m)
                    End If
                    ' kends narrows ka..kb to the geophones that record layer L; k1 = 0 means
                    ' none, and Continue For moves to the next side.
                    kends(L, m, i, ka, kb, k1, k2)
                    If k1 = 0 Then Continue For
                    For k = k1 To k2
                        ' d can carry a sign, so regres gets absolute distances through dsg.
                        dsg(k) = Math.Abs(d(k, i, m))
                    Next k
                    regres(k1, k2, i, m, L, vs, ts, ps, 0.0F)
                    ' Fits with fewer than two points or a non-positive velocity are left out.
                    If ps < 2 Or vs <= 0 Then Continue For
                    ' ps / vs is points × slope, so ssum / np is the point-weighted mean slope of
                    ' one side.
                    ssum(side) = ssum(side) + ps / vs
                    np(side) = np(side) + ps
                    If nprint = 0 Then PrintLine(2, Tab(5), nSprdSym(m), Tab(12), nShtSym(i, m), Tab(16), IIf(side = 1, "right", "left"), Tab(23), ps.ToString("##0").PadLeft(6), Tab(31), (vs * 1000).ToString("#####0.").PadLeft(8))
                Next side
            Next i
        Next m
        preg(L) = np(1) + np(2)
        If np(1) > 0 And np(2) > 0 Then
            ' Mean slopes 0.5 and 0.4 give 2 / 0.9 = 2.22 ft/ms. One side alone gives np / ssum,
            ' and no points leave vreg at 0.
            vreg(L) = 2 / (ssum(1) / np(1) + ssum(2) / np(2))
        ElseIf preg(L) > 0 Then
            vreg(L) = preg(L) / (ssum(1) + ssum(2))
        End If
    End Sub

    ''' <summary>
    ''' Velocity of layer L from reversed pairs of shots: over the geophones between a shot and a
    ''' shot to its right that both record layer L, the difference of their times against the
    ''' difference of their distances has the slope 1 / velocity, the geophone delays cancelling.
    ''' vhob(L) is the velocity (ft/ms) of the mean slope weighted by points and phob(L) the number
    ''' of points, both 0 when no pair has two points or more. nprint = 0 lists each pair's fit.
    ''' </summary>
    Private Sub hobv(ByVal L As Integer, ByVal nprint As Integer)
        Dim i, j, k, m, k1, k2 As Integer
        Dim n, sumA, sumB, xav, dev, s, ssum As Single
        Dim dx(nnps), dt(nnps) As Single

        ' ssum adds up points × slope over every pair that is kept.
        vhob(L) = 0 : phob(L) = 0 : ssum = 0
        If nprint = 0 Then
            PrintLine(2)
            PrintLine(2, " Layer " & L.ToString & " velocity from reversed shot pairs")
            PrintLine(2, "  Spread   sp  sp   points  velocity")
            PrintLine(2, "  ------   --  --   ------  --------")
        End If
        For m = 1 To nnSprds
            For i = 1 To nnShts(m)
                For j = 1 To nnShts(m)
                    ' A pair needs shot j right of shot i, geophones right of i and geophones left
                    ' of j.
                    If xsp(j, m) <= xsp(i, m) Or kr(i, m) = 0 Or kl(j, m) = 0 Then Continue For
                    ' kends narrows kr(i)..kl(j), the geophones between the two shots, to those
                    ' that shot i records on layer L.
                    kends(L, m, i, kr(i, m), kl(j, m), k1, k2)
                    If k1 = 0 Then Continue For
                    n = 0 : sumA = 0
                    For k = k1 To k2
                        If lg(k, i, m) = L And lg(k, j, m) = L Then
                            dx(k) = Math.Abs(d(k, i, m)) - Math.Abs(d(k, j, m))
                            ' dt is taken from ta as it stands; Part2 calls hobv before it copies
                            ' tr into ta. A geophone's own delay is in both times and drops out of
                            ' dt.
                            dt(k) = ta(k, i, m) - ta(k, j, m)
                            sumA = sumA + dx(k)
                            n = n + 1
                        End If
                    Next k
                    ' A slope needs at least two geophones on layer L for both shots.
                    If n < 2 Then Continue For
                    xav = sumA / n
                    sumA = 0 : sumB = 0
                    For k = k1 To k2
                        If lg(k, i, m) = L And lg(k, j, m) = L Then
                            ' sumA sums (dx - mean)·dt, equal to the centred cross-product because
                            ' the deviations add to 0. dx -200, 0, 200 with dt -100, 0, 100 give s
                            ' = 40000 / 80000 = 0.5, printed as 2000.
                            dev = dx(k) - xav
                            sumA = sumA + dev * dt(k)
                            sumB = sumB + dev ^ 2
                        End If
                    Next k
                    ' Flat or negative slopes are skipped.
                    If sumB = 0 Or sumA <= 0 Then Continue For
                    s = sumA / sumB
                    ssum = ssum + n * s
                    phob(L) = phob(L) + n
                    If nprint = 0 Then PrintLine(2, Tab(5), nSprdSym(m), Tab(12), nShtSym(i, m), Tab(16), nShtSym(j, m), Tab(21), n.ToString("##0").PadLeft(6), Tab(29), (1000 / s).ToString("#####0.").PadLeft(8))
                Next j
            Next i
        Next m
        ' vhob is the total points over Σ n·s, the inverse of the point-weighted mean slope.
        If phob(L) > 0 Then vhob(L) = phob(L) / ssum
    End Sub

    ''' <summary>
    ''' Ties the layer-L times of shot j to those of shot jr beside it (spread m): over the
    ''' geophones that shot j records on layer L (w to y) and shot jr on its own side (ka to kb)
    ''' both on layer L, the mean difference of their times is taken from every layer-L time of
    ''' shot j in tr, so that shot j's arrivals continue shot jr's. side 1 ties over the geophones
    ''' right of the shots, side 2 over those left of them. r counts the layers tied for this pair.
    ''' </summary>
    Private Sub tie(ByVal L As Integer, ByVal m As Integer, ByVal jr As Integer, ByVal j As Integer, ByVal w As Integer, ByVal y As Integer, ByVal ka As Integer, ByVal kb As Integer, ByVal kn As Integer, ByVal side As Integer, ByRef r As Integer)
        Dim k, n As Integer
        Dim dt As Single

        n = 0 : dt = 0
        ' The overlap is w..y, ka..kb and 1..kn together, and a geophone counts only when both
        ' shots record it on layer L.
        For k = Math.Max(w, ka) To Math.Min(Math.Min(y, kb), kn)
            If lg(k, j, m) = L And lg(k, jr, m) = L Then
                dt = dt + tr(k, j, m) - tr(k, jr, m)
                n = n + 1
            End If
        Next k
        ' With no common geophone, shot j stays as it is and r is not counted.
        If n = 0 Then Exit Sub
        dt = dt / n
        ' Shot j later than shot jr by 4, 6 and 5 ms gives dt 5, taken off all of shot j's layer-L
        ' times from w to y, including those outside the overlap; the listing shows shift -5.0.
        For k = w To y
            If lg(k, j, m) = L Then tr(k, j, m) = tr(k, j, m) - dt
        Next k
        If nixit = 0 Then
            ' The pair heading prints only for the first layer tied (r = 0); Part2 resets r for
            ' each pair.
            If r = 0 Then
                PrintLine(2)
                PrintLine(2, " Spread " & nSprdSym(m) & "  sp " & nShtSym(j, m) & " times tied to sp " & nShtSym(jr, m) & IIf(side = 1, " (geophones right)", " (geophones left)"))
            End If
            PrintLine(2, "   layer " & L.ToString & ": shift " & (-dt).ToString("####0.0").PadLeft(7) & " ms over " & n.ToString & " geophones")
        End If
        r = r + 1
    End Sub
End Class
