' Traces rays for each deeper refractor in turn, from layer 3 to nLay, places that refractor
' beneath every shot and geophone of every spread, and then prints the results. For each layer,
' the first iteration fits delay times of the arrivals assigned to it, either inline or through
' regres, and turns them into thicknesses below the ends of the shot-side and geophone-side paths.
' Later iterations trace those paths again with rayup and move their ends by clipped time
' residuals, using htime and raycor. Shots outside the handled range ja to jb borrow end points
' from the range's end shots. The geophone-side interface is then rebuilt by averaging and
' interpolating the new end points with ave, terp and fillin, and a final pass can shift the base
' of layer 1 by the stored mean residuals and run the whole layer loop again. All results live in
' shared module arrays, and the flags begin and enter2 tell the caller how the routine ended.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmRunSIP
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' l1 is the layer above the refractor l2. Both are ByRef: the resume path at label 11 takes
    ''' them as the caller passes them, and the caller sees whatever the layer loop, fillin and the
    ''' report loop leave in them.
    ''' </summary>
    Private Sub Part3(ByRef l1 As Integer, ByRef l2 As Integer)
        Dim shotDist As Single 'horizontal distance of the shot ray
        Dim elevDiff As Single
        Dim elev1 As Single
        Dim elev2 As Single
        Dim layElev As Single
        Dim iEdge As Integer
        Dim ia As Integer
        Dim ib As Integer
        Dim lm As Integer
        Dim pos1 As Single
        Dim pos2 As Single
        Dim tShot As Single
        Dim xs As Single
        Dim geoDist As Single
        Dim tStart As Single
        Dim dumX As Single
        Dim dumE As Single
        Dim dumT As Single
        Dim eAvg As Single
        ' est, pst and tn hold, per geophone and side (1 for rays on the right-hand side, 2 for
        ' the left), the elevation, position and time at the end of the geophone trace in later
        ' iterations. They are cleared for each spread.
        Dim est(nnps, 2) As Single
        ' nir and trr count and sum geophone residuals for the final pass that moves the base of
        ' layer 1. Like nr and sr they are local, so they start at zero on each call and keep
        ' their sums across the GoTo 100 restart.
        Dim nir(nnps, nnSprds) As Single
        Dim trr(nnps, nnSprds) As Single
        Dim vvs2 As Single
        Dim isp1 As Integer
        Dim ie As Integer
        Dim km As Integer
        Dim nrem As Integer
        Dim jsp As Integer
        Dim jbeg As Integer
        Dim jend As Integer
        Dim ncr As Integer
        Dim jcur As Integer
        Dim k As Integer
        Dim nk As Single
        Dim ia2 As Integer
        Dim ib2 As Integer
        Dim l As Integer
        Dim idir As Integer
        Dim isp As Integer
        Dim isp0 As Integer
        Dim msg As String
        Dim nreg As Integer
        Dim ssx0xl1, sse0, ssxll, ssell, sstll, ssxl, ssel, sstl As String
        Dim ssr, sspr, ssp, ssg, ss, ssl, ssll, ssll0 As String
        Dim pAvg As Single
        Dim pst(nnps, 2) As Single
        Dim cnt As Single
        Dim sumA As Single
        Dim sumB As Single
        Dim dirSign As Single
        Dim nr(nnsp, nnSprds) As Single
        Dim sr(nnsp, nnSprds) As Single
        Dim sum1 As Single
        Dim sum2 As Single
        Dim sum3 As Single
        Dim tav As Single
        Dim resClip As Single
        Dim res As Single
        ' tng holds, per geophone, spread and side, the time of the geophone-side path found in
        ' the first iteration. A zero value marks a path not yet computed, which the tests on it
        ' rely on.
        Dim tng(nnps, nnSprds, 2) As Single
        Dim tn(nnps, 2) As Single
        Dim velp As Single
        Dim xPrev As Single
        Dim xCur As Single
        Dim xav As Single
        ' erpot(k) is the horizontal shift of the geophone's path while crossing layers 1 to lm,
        ' and tvg(k) is the matching slant time; both are filled only in the first iteration.
        Dim erpot(nnps) As Single
        Dim tmp(4) As Single

        ' tStart is the start time rayup receives for the traces of later iterations. The km = 2
        ' path sets it to big and nothing resets it, so later rayup calls in the same call also
        ' receive big.
        tStart = 0
        dumX = 0
        dumE = 0
        dumT = 0
        ' When br2002 is "y", the call resumes at the iteration loop with the caller's l1 and l2,
        ' skipping the nLay check, the layer set-up and the resets of iflag and irep. The flag is
        ' cleared so that the next call starts normally.
        If br2002 = "y" Then
            br2002 = "n"
            GoTo 11
        End If
100:    If nLay <= 2 Then GoTo 4350
        ' The layer loop starts with layer 3 as l2, so l1 starts at 2 and lm at 1; the final pass
        ' also comes back through label 100.
        l2 = 3
        '---- start loop through all layers for ray tracing
200:    l1 = l2 - 1
        If itrace <> 0 Then
            PrintLine(2)
            PrintLine(2)
            PrintLine(2, "Intermediate results of ray tracing for layer " & Str(l2))
        End If
        lm = l1 - 1
        iflag = 0
        ' irep counts iterations for the current layer: 1 builds first estimates and higher values
        ' refine them by residuals. A value of 4 marks the final pass after the layer-1 correction
        ' and is kept as it is.
        If irep <> 4 Then irep = 1
11:
        Do
            isp = 1
            ' nrem is the number of iterations still allowed. With ixit = 6, the loop runs irep 1,
            ' 2 and 3 and stops once nrem reaches 3. A value of nrem at or below 2 also turns on
            ' the residual sums for the final pass.
            nrem = ixit - irep
            Do
                jn = nnShts(isp) : kn = nnPhns(isp)
                ' hv is the horizontal velocity of the refractor and vv the vertical velocity of
                ' the layer above it; both are taken per spread.
                hv = vha(isp, l2) : vvs2 = hv ^ 2 : vv = vva(isp, l1)
                ' hv must exceed vv because the square roots below need hv^2 - vv^2 > 0. Otherwise
                ' the run stops and begin is set to "y".
                If hv <= vv Then
                    PrintLine(2)
                    msg = "Velocity inversion, layer " & Str(l1) & " and layer " & Str(l2) & "; computation halted!"
                    PrintLine(2, msg)
                    MsgBox(msg, MsgBoxStyle.Critical, "")
                    begin = "y"
                    Exit Sub
                End If
                ' tansg = vv / sqrt(hv^2 - vv^2) is the tangent of the angle whose sine is vv /
                ' hv, and vocosg = vv / cos of that angle. For hv = 2 and vv = 1, tansg = 0.577
                ' and vocosg = 1.155, so a thickness z moves the end point z * 0.577 sideways and
                ' costs z * 1.155 time.
                tansg = vv / Math.Sqrt(vvs2 - vv ^ 2) : vocosg = tansg * hv
                ' bl is cleared for every iteration except the second, which carries on the value
                ' left by the first.
                If irep <> 2 Then bl(isp) = 0
                ' A nonzero jjoff processes every shot of the spread directly. Otherwise only
                ' shots ja to jb are handled directly, and the shots beyond them borrow from the
                ' range's end shots at labels 1000 and 1220.
                If jjoff <> 0 Then
                    jbeg = 1 : jend = jn
                Else
                    jbeg = ja(isp) : jend = jb(isp)
                End If
                For k = 1 To kn
                    For idir = 1 To 2
                        pst(k, idir) = 0
                        est(k, idir) = 0
                        tn(k, idir) = 0
                    Next idir
                    ' In the first iteration, the geophone-side path through layers 1 to lm is
                    ' summed layer by layer. Each layer's vertical time trp is scaled by hv /
                    ' sqrt(hv^2 - v^2) to give a slant time, and each thickness by v / sqrt(hv^2 -
                    ' v^2) to give a horizontal shift.
                    If irep <= 1 Then
                        For idir = 1 To 2
                            pg2(k, isp, idir) = 0
                            eg2(k, isp, idir) = 0
                            tng(k, isp, idir) = 0
                        Next idir
                        rad = Math.Sqrt(vvs2 - vva(isp, 1) ^ 2)
                        tvg(k) = trp(k, isp, 1) * hv / rad
                        ' Layer 1 is measured from the geophone elevation eg down to its base;
                        ' deeper layers use the difference of consecutive base elevations.
                        erpot(k) = (eg(k, isp) - erp(k, isp, 1)) * vva(isp, 1) / rad
                        If lm > 1 Then
                            For l = 2 To lm
                                rad = Math.Sqrt(vvs2 - vva(isp, l) ^ 2)
                                tvg(k) = tvg(k) + trp(k, isp, l) * hv / rad
                                erpot(k) = erpot(k) +
                                    (erp(k, isp, l - 1) - erp(k, isp, l)) *
                                        vva(isp, l) / rad
                            Next l
                        End If
                    End If
                Next k
                jsp = jbeg
                Do
                    ' ncr is the shot whose geophones are processed; it starts as jsp and later
                    ' walks past the ends of the range. km records where the shot lies: 0 above
                    ' the base of lm, 1 at or below that base in the first iteration, and 2 below
                    ' the base of l1 in later iterations.
                    ncr = jsp : km = 0
                    If iflag = 0 Then
                        'test to see if ray hit shotpoint elevation in layer in control spread
                        If Not (es(jsp, isp) <= ers(jsp, isp, lm)) Then
                            tc = 0 : xc = 0
                            nreg = 0
                            For l = 1 To lm
                                If es(jsp, isp) >= ers(jsp, isp, l) Then
                                    ' Later iterations need only that layer index, so they leave
                                    ' at the first match.
                                    If irep <> 1 Then
                                        ls(jsp, isp) = l
                                        GoTo 302
                                    End If
                                    velp = vva(isp, l)
                                    rad = Math.Sqrt(vvs2 - velp ^ 2)
                                    ' The first matching layer contributes only the part between
                                    ' the shot and its base. Each deeper layer down to lm adds its
                                    ' full thickness, and its shot-side vertical time is scaled as
                                    ' in the geophone sums.
                                    If nreg <> 0 Then
                                        xc = xc + (ers(jsp, isp, l - 1) - ers(jsp, isp, l)) *
                                            velp / rad
                                        tc = tc + trs(jsp, isp, l) * hv / rad
                                    Else
                                        xc = (es(jsp, isp) - ers(jsp, isp, l)) *
                                            velp / rad
                                        tc = (es(jsp, isp) - ers(jsp, isp, l)) *
                                            hv / (velp * rad)
                                        ls(jsp, isp) = l 'velocity change locater
                                        nreg = 1
                                    End If
                                End If
                            Next l
                            ' km is still 0 on this path, so the block at label 301 does nothing
                            ' for this shot.
                            GoTo 301
                        End If
                        ls(jsp, isp) = l1
                        ' In later iterations, a shot lying also below the base of l1 is in l2
                        ' itself. km = 2 then makes the shot position the shot-side end of the
                        ' path.
                        If irep <> 1 Then
                            If es(jsp, isp) >= ers(jsp, isp, l1) Then GoTo 302
                            ls(jsp, isp) = l2
                            km = 2
                            GoTo 302
                        End If
                        ' elevDiff is how far the base of lm lies above the shot, zero or more.
                        elevDiff = ers(jsp, isp, lm) - es(jsp, isp)
                        km = 1
301:                    If km <> 0 Then
                            ' The path is started at the base of lm with a negative time and
                            ' offset, which backs out the slant stretch between that base and the
                            ' shot. With elevDiff = 10, vv = 1, tansg = 0.577 and vocosg = 1.155,
                            ' this gives tc = -11.55 and xc = -5.77.
                            tc = -elevDiff * vocosg / vv ^ 2
                            layElev = ers(jsp, isp, lm)
                            shotDist = -elevDiff * tansg
                            xc = shotDist
                        End If
                    ElseIf ls(jsp, isp) = 2 Then
                        km = 1
                    End If
302:                isp1 = 1
                    ie = 2
                    dirSign = 1
                    ' kr is the first geophone on the right-hand side, and zero means there is
                    ' none. kends turns the range kr to kn into ia and ib, and ia = 0 is read as
                    ' no geophones to use.
                    If kr(jsp, isp) = 0 Then GoTo 1000
                    kends(l2, isp, jsp, kr(jsp, isp), kn, ia, ib)
308:                If irep <= 1 Then
                        xs = xsp(jsp, isp) + xc * dirSign
                        tShot = tc
                        If km = 0 Then
                            If itrace <> 0 Then
                                PrintLine(2)
                                PrintLine(2)
                                PrintLine(2, "irep spr sp  g  i  l ll l0    x0/xl1       e0     xll      ell      tll       xl       el       tl   bll/bl   eps    n")
                                ssr = VB.Format(irep, "###0")
                                sspr = VB.Format(nSprdSym(isp), "###0")
                                ssp = VB.Format(nShtSym(jsp, isp), "##0")
                                ssg = VB.Format(iz, "##0")
                                ss = VB.Format(ie, "##0")
                                ssl = VB.Format(l2, "##0")
                                ssll = VB.Format(l1, "##0")
                                ssll0 = VB.Format(ls(jsp, isp), "##0")
                                ssx0xl1 = VB.Format(xsp(jsp, isp), "######0.0")
                                sse0 = VB.Format(es(jsp, isp), "######0.0")
                                ssxll = VB.Format(xs, "######0.0")
                                ssell = VB.Format(layElev, "######0.0")
                                sstll = VB.Format(tShot, "######0.0")
                                ssxl = VB.Format(bl(isp), "###0.###0")
                                PrintLine(2, ssr & sspr & ssp & ssg & ss & ssl & ssll & ssll0,
                                    SPC(1), ssx0xl1 & sse0 & ssxll & ssell & sstll, SPC(27), ssxl)
                            End If
                            rayup(l2, l1, ls(jsp, isp), jsp, isp, ie, xsp(jsp, isp), es(jsp, isp),
                                xs, layElev, tShot, dumX, dumE, dumT, bl(isp))
                            ' shotDist is the horizontal length of the shot-side path, measured
                            ' toward the geophones.
                            shotDist = (xs - xsp(jsp, isp)) * dirSign
                        End If
                    Else
                        ' In later iterations, a shot gets a new shot-side trace only if it has
                        ' geophones in range, or if it is the first shot of the range on the
                        ' right-hand pass or the last on the left-hand pass. Those end shots later
                        ' lend their end point to the shots beyond the range; all other shots skip
                        ' to label 840.
                        If Not (jjoff = 0 And jsp = jbeg And isp1 = 1 Or jjoff = 0 And jsp = jend And isp1 = 2) AndAlso ia = 0 Then GoTo 840
                        If km <> 2 Then
                            ' A shot-side end point that is still zero is seeded with the shot
                            ' itself, so rayup has a starting estimate.
                            If prs2(jsp, isp, l1, isp1) = 0 And
                                ers2(jsp, isp, l1, isp1) = 0 Then
                                prs2(jsp, isp, l1, isp1) = xsp(jsp, isp)
                                ers2(jsp, isp, l1, isp1) = es(jsp, isp)
                            End If
                            If itrace <> 0 Then
                                PrintLine(2)
                                PrintLine(2)
                                PrintLine(2, "irep spr sp  g  i  l ll l0    x0/xl1       e0     xll      ell      tll       xl       el       tl   bll/bl   eps")
                                ssr = VB.Format(irep, "###0")
                                sspr = VB.Format(nSprdSym(isp), "###0")
                                ssp = VB.Format(nShtSym(jsp, isp), "##0")
                                ssg = VB.Format(iz, "##0")
                                ss = VB.Format(ie, "##0")
                                ssl = VB.Format(l2, "##0")
                                ssll = VB.Format(l2, "##0")
                                ssll0 = VB.Format(ls(jsp, isp), "##0")
                                ssx0xl1 = VB.Format(xsp(jsp, isp), "######0.0")
                                sse0 = VB.Format(es(jsp, isp), "######0.0")
                                ssxll = VB.Format(ps2(jsp, isp, isp1), "######0.0")
                                ssell = VB.Format(es2(jsp, isp, isp1), "######0.0")
                                sstll = VB.Format(prs2(jsp, isp, l1, isp1), "######0.0")
                                ssxl = VB.Format(ers2(jsp, isp, l1, isp1), "######0.0")
                                ssel = VB.Format(trs2(jsp, isp, isp1), "######0.0")
                                sstl = VB.Format(bl(isp), "###0.###0")
                                PrintLine(2, ssr & sspr & ssp & ssg & ss & ssl & ssll & ssll0,
                                    SPC(1), ssx0xl1 & sse0 & ssxll & ssell,
                                    SPC(9), sstll & ssxl & ssel & sstl)
                            End If
                            ' Unlike the first-iteration trace, both layer arguments are l2, and
                            ' the stored end point prs2, ers2 and time trs2 are passed along.
                            rayup(l2, l2, ls(jsp, isp), jsp, isp, ie, xsp(jsp, isp), es(jsp, isp),
                                ps2(jsp, isp, isp1), es2(jsp, isp, isp1), tStart, prs2(jsp, isp, l1, isp1),
                                ers2(jsp, isp, l1, isp1), trs2(jsp, isp, isp1), bl(isp))
                        Else
                            ' With the shot below the base of l1, the shot-side end is the shot
                            ' position at the base elevation of l1.
                            prs2(jsp, isp, l1, isp1) = xsp(jsp, isp)
                            ers2(jsp, isp, l1, isp1) = ers(jsp, isp, l1)
                        End If
                    End If
560:                If ia <> 0 Then
                        ' An ibee marker left by the km = 2 path is turned back into ibl before
                        ' the geophones are redone.
                        If krs2(ncr, isp, l1, isp1) = ibee Then krs2(ncr, isp, l1, isp1) = ibl
                        For k = ia To ib
                            ' Only geophones whose arrival from shot ncr is assigned to layer l2
                            ' take part.
                            If lg(k, ncr, isp) = l2 Then
                                If irep <= 1 Then
                                    ' The geophone-side path is computed once per geophone and
                                    ' side in the first iteration. Its start point is moved from
                                    ' the geophone toward the shot by erpot, and then rayup traces
                                    ' it.
                                    If tng(k, isp, isp1) = 0 Then
                                        pg2(k, isp, isp1) = xg(k, isp) - erpot(k) * dirSign
                                        tng(k, isp, isp1) = tvg(k)
                                        If itrace <> 0 Then
                                            PrintLine(2)
                                            PrintLine(2)
                                            PrintLine(2, "irep spr sp  g  i  l ll l0    x0/xl1       e0     xll      ell      tll       xl       el       tl   bll/bl   eps    n")
                                            ssr = VB.Format(irep, "###0")
                                            sspr = VB.Format(nSprdSym(isp), "###0")
                                            ssp = VB.Format(nShtSym(ncr, isp), "##0")
                                            ssg = VB.Format(k, "##0")
                                            ss = VB.Format(isp1, "##0")
                                            ssl = VB.Format(l2, "##0")
                                            ssll = VB.Format(l1, "##0")
                                            ssll0 = VB.Format(i1, "##0")
                                            ssx0xl1 = VB.Format(xg(k, isp), "######0.0")
                                            sse0 = VB.Format(eg(k, isp), "######0.0")
                                            ssxll = VB.Format(pg2(k, isp, isp1), "######0.0")
                                            ssell = VB.Format(eg2(k, isp, isp1), "######0.0")
                                            sstll = VB.Format(tng(k, isp, isp1), "######0.0")
                                            ssxl = VB.Format(bl(isp), "###0.###0")
                                            PrintLine(2, ssr & sspr & ssp & ssg & ss & ssl & ssll & ssll0,
                                                SPC(1), ssx0xl1 & sse0 & ssxll & ssell & sstll,
                                                SPC(27), ssxl)
                                        End If
                                        rayup(l2, l1, 1, jsp, isp, isp1, xg(k, isp), eg(k, isp),
                                            pg2(k, isp, isp1), eg2(k, isp, isp1), tng(k, isp, isp1),
                                            dumX, dumE, dumT, bl(isp))
                                    End If
                                    ' ta is the arrival time less both slant paths, and dsg is the
                                    ' shot-to-geophone distance less both horizontal shifts; these
                                    ' are the pairs the fit uses. For example, tr = 50, tShot = 8
                                    ' and tng = 6 give ta = 36.
                                    geoDist = (xg(k, isp) - pg2(k, isp, isp1)) * dirSign
                                    ta(k, ncr, isp) = tr(k, ncr, isp) - tShot - tng(k, isp, isp1)
                                    dsg(k) = Math.Abs(d(k, jsp, isp)) - shotDist - geoDist
                                Else
                                    ' In later iterations, each geophone's last end point and time
                                    ' are loaded from prg, erg and trg once per side and spread,
                                    ' and the trace from the geophone is redone from them.
                                    If tn(k, isp1) = 0 Then
                                        pst(k, isp1) = prg(k, ncr, isp)
                                        est(k, isp1) = erg(k, ncr, isp)
                                        tn(k, isp1) = trg(k, ncr, isp)
                                        If itrace <> 0 Then
                                            PrintLine(2)
                                            PrintLine(2)
                                            PrintLine(2, "irep spr sp  g  i  l ll l0    x0/xl1       e0     xll      ell      tll       xl       el       tl   bll/bl   eps")
                                            ssr = VB.Format(irep, "###0")
                                            sspr = VB.Format(nSprdSym(isp), "###0")
                                            ssp = VB.Format(nShtSym(ncr, isp), "##0")
                                            ssg = VB.Format(k, "##0")
                                            ss = VB.Format(isp1, "##0")
                                            ssl = VB.Format(l2, "##0")
                                            ssll = VB.Format(l2, "##0")
                                            ssll0 = VB.Format(i1, "##0")
                                            ssx0xl1 = VB.Format(xg(k, isp), "######0.0")
                                            sse0 = VB.Format(eg(k, isp), "######0.0")
                                            ssxll = VB.Format(pg2(k, isp, isp1), "######0.0")
                                            ssell = VB.Format(eg2(k, isp, isp1), "######0.0")
                                            sstll = VB.Format(pst(k, isp1), "######0.0")
                                            ssxl = VB.Format(est(k, isp1), "######0.0")
                                            ssel = VB.Format(tn(k, isp1), "######0.0")
                                            sstl = VB.Format(bl(isp), "###0.###0")
                                            PrintLine(2, ssr & sspr & ssp & ssg & ss & ssl & ssll & ssll0,
                                                SPC(1), ssx0xl1 & sse0 & ssxll & ssell,
                                                SPC(9), sstll & ssxl & ssel & sstl)
                                        End If
                                        rayup(l2, l2, 1, jsp, isp, isp1, xg(k, isp), eg(k, isp),
                                            pg2(k, isp, isp1), eg2(k, isp, isp1), tStart, pst(k, isp1),
                                            est(k, isp1), tn(k, isp1), bl(isp))
                                        ' For a shot lying in l2, an end point whose horizontal
                                        ' offset from the shot is at most 100 times its height
                                        ' difference is pulled a third of the way toward the shot
                                        ' and traced again. For example, xsp = 0 and pst = 30 give
                                        ' 20.
                                        If km = 2 Then
                                            If Math.Abs((pst(k, isp1) - xsp(jsp, isp)) /
                                                (est(k, isp1) - es(jsp, isp))) > 100 Then GoTo 564
                                            tStart = big
                                            pst(k, isp1) = (xsp(jsp, isp) + 2.0 * pst(k, isp1)) / 3
                                            If itrace <> 0 Then
                                                PrintLine(2)
                                                PrintLine(2)
                                                PrintLine(2, "irep spr sp  g  i  l ll l0    x0/xl1       e0     xll      ell      tll       xl       el       tl   bll/bl   eps")
                                                ssr = VB.Format(irep, "###0")
                                                sspr = VB.Format(nSprdSym(isp), "###0")
                                                ssp = VB.Format(nShtSym(ncr, isp), "##0")
                                                ssg = VB.Format(k, "##0")
                                                ss = VB.Format(isp1, "##0")
                                                ssl = VB.Format(l2, "##0")
                                                ssll = VB.Format(l2, "##0")
                                                ssll0 = VB.Format(i1, "##0")
                                                ssx0xl1 = VB.Format(xg(k, isp), "######0.0")
                                                sse0 = VB.Format(eg(k, isp), "######0.0")
                                                ssxll = VB.Format(pg2(k, isp, isp1), "######0.0")
                                                ssell = VB.Format(eg2(k, isp, isp1), "######0.0")
                                                sstll = VB.Format(pst(k, isp1), "######0.0")
                                                ssxl = VB.Format(est(k, isp1), "######0.0")
                                                ssel = VB.Format(tn(k, isp1), "######0.0")
                                                sstl = VB.Format(bl(isp), "###0.###0")
                                                PrintLine(2, ssr & sspr & ssp & ssg & ss & ssl & ssll & ssll0,
                                                    SPC(1), ssx0xl1 & sse0 & ssxll & ssell,
                                                    SPC(9), sstll & ssxl & ssel & sstl)
                                            End If
                                            rayup(l2, l2, 1, jsp, isp, isp1, xg(k, isp), eg(k, isp),
                                                pg2(k, isp, isp1), eg2(k, isp, isp1), tStart, pst(k, isp1),
                                                est(k, isp1), tn(k, isp1), bl(isp))
                                        End If
                                    End If
564:                                prg(k, ncr, isp) = pst(k, isp1)
                                    erg(k, ncr, isp) = est(k, isp1)
                                    trg(k, ncr, isp) = tn(k, isp1)
                                End If
                            End If
                        Next k
                    End If
840:                If irep <= 1 Then
                        ia2 = ia : ib2 = ib : jcur = ncr
                        sumA = 0 : sumB = 0 : pt = 0
                        t = 0
                        Do
                            If ia2 <> 0 Then
                                For k = ia2 To ib2
                                    If lg(k, jcur, isp) = l2 Then
                                        ' Geophones of shot ncr itself already have ta and dsg
                                        ' from label 560, so only the neighbouring shots'
                                        ' geophones get their geophone-side path here.
                                        If jcur <> ncr Then
                                            If tng(k, isp, isp1) = 0 Then
                                                pg2(k, isp, isp1) =
                                                    xg(k, isp) - erpot(k) * dirSign
                                                tng(k, isp, isp1) = tvg(k)
                                                If itrace <> 0 Then
                                                    PrintLine(2)
                                                    PrintLine(2)
                                                    PrintLine(2, "irep spr sp  g  i  l ll l0    x0/xl1       e0     xll      ell      tll       xl       el       tl   bll/bl   eps    n")
                                                    ssr = VB.Format(irep, "###0")
                                                    sspr = VB.Format(nSprdSym(isp), "###0")
                                                    ssp = VB.Format(nShtSym(jcur, isp), "##0")
                                                    ssg = VB.Format(k, "##0")
                                                    ss = VB.Format(isp1, "##0")
                                                    ssl = VB.Format(l2, "##0")
                                                    ssll = VB.Format(l1, "##0")
                                                    ssll0 = VB.Format(i1, "##0")
                                                    ssx0xl1 = VB.Format(xg(k, isp), "######0.0")
                                                    sse0 = VB.Format(eg(k, isp), "######0.0")
                                                    ssxll = VB.Format(pg2(k, isp, isp1), "######0.0")
                                                    ssell = VB.Format(eg2(k, isp, isp1), "######0.0")
                                                    sstll = VB.Format(tng(k, isp, isp1), "######0.0")
                                                    ssxl = VB.Format(bl(isp), "###0.###0")
                                                    PrintLine(2, ssr & sspr & ssp & ssg & ss & ssl & ssll & ssll0,
                                                        SPC(1), ssx0xl1 & sse0 & ssxll & ssell & sstll,
                                                        SPC(27), ssxl)
                                                End If
                                                rayup(l2, l1, 1, jcur, isp, isp1,
                                                    xg(k, isp), eg(k, isp), pg2(k, isp, isp1),
                                                    eg2(k, isp, isp1), tng(k, isp, isp1), dumX, dumE, dumT,
                                                    bl(isp))
                                            End If
                                            geoDist = (xg(k, isp) - pg2(k, isp, isp1)) * dirSign
                                            dsg(k) = Math.Abs(d(k, jsp, isp)) - shotDist - geoDist
                                            ta(k, jcur, isp) = tr(k, jcur, isp) - tShot -
                                                tng(k, isp, isp1)
                                        End If
                                        ' sumA gathers dsg, sumB gathers ta, and pt counts the
                                        ' pairs.
                                        sumA = sumA + dsg(k)
                                        sumB = sumB + ta(k, jcur, isp)
                                        pt = pt + 1.0
                                    End If
                                Next k
                            End If
                            ' Only the end shot of the range on its outward side, and only with
                            ' jjoff = 0, goes on to gather neighbours; every other case is fitted
                            ' by regres at label 901.
                            If jjoff <> 0 Then GoTo 901
                            If isp1 <> 2 Then
                                If ncr <> jbeg Then GoTo 901
                                jcur = jcur - 1
                                If jcur < 1 Then Exit Do
                                krs2(jcur, isp, l1, 1) = iast
                                kends(l2, isp, jcur, kr(jcur, isp), kn, ia2, ib2)
                            Else
                                If ncr <> jend Then GoTo 901
                                jcur = jcur + 1
                                If jcur > jn Then Exit Do
                                krs2(jcur, isp, l1, 2) = iast
                                kends(l2, isp, jcur, 1, kl(jcur, isp), ia2, ib2)
                            End If
                        Loop

                        ' With no pairs there is no delay estimate, so the shot keeps its previous
                        ' end point.
                        If pt = 0 Then GoTo 1000
                        ' With several pairs, t is half the zero-distance intercept of the
                        ' least-squares line of ta against dsg: slope = sum((dsg - xav) * ta) /
                        ' sum((dsg - xav)^2), and intercept = tav - slope * xav. For example,
                        ' pairs (10, 25) and (20, 30) give slope 0.5, intercept 20 and t = 10.
                        If pt <> 1 Then
                            xav = sumA / pt
                            tav = sumB / pt
                            sumA = 0 : sumB = 0
                            ' The second pass walks the same shots as the first, so ia2, ib2 and
                            ' jcur are reset to their starting values.
                            ia2 = ia : ib2 = ib : jcur = ncr
                            Do
                                If ia2 <> 0 Then
                                    For k = ia2 To ib2
                                        If lg(k, jcur, isp) = l2 Then
                                            xd = dsg(k) - xav
                                            sumA = sumA + xd * ta(k, jcur, isp)
                                            sumB = sumB + xd ^ 2
                                        End If
                                    Next k
                                End If
                                If isp1 <> 2 Then
                                    jcur = jcur - 1
                                    If jcur < 1 Then Exit Do
                                    kends(l2, isp, jcur, kr(jcur, isp), kn, ia2, ib2)
                                Else
                                    jcur = jcur + 1
                                    If jcur > jn Then Exit Do
                                    kends(l2, isp, jcur, 1, kl(jcur, isp), ia2, ib2)
                                End If
                            Loop
                            t = (tav - xav * sumA / sumB) / 2.0
                            GoTo 800
                        End If
                        ' A single pair takes its slope from the refractor velocity: t = (ta - dsg
                        ' / hv) / 2. With ta = 30, dsg = 20 and hv = 2, this gives t = 10.
                        t = (sumB - sumA / vha(isp, l2)) / 2.0
                        GoTo 800
901:                    If ia = 0 Then GoTo 1000
                        ' The fit is limited to this shot's geophones ia to ib, with the intercept
                        ' taken at distance 0.
                        regres(ia, ib, ncr, isp, l2, v, t, pt, 0.0)
                        If pt = 0 Then GoTo 1000
800:                    z = t * vocosg
                        If z < 0 Then z = 0
                        ts = z * vocosg / vv ^ 2
                        trs2(ncr, isp, isp1) = tShot + ts
                        ers2(ncr, isp, l1, isp1) = layElev - z
                        prs2(ncr, isp, l1, isp1) = xs +
                            z * tansg * dirSign
                        ' zrsp and zrg keep the thicknesses last found for each shot and for each
                        ' geophone under it.
                        zrsp(ncr) = z
                        ' Each geophone gets its own thickness from what remains of ta after the
                        ' shot-side time ts and the time th that htime returns between the two end
                        ' points. The elevation step between those end points is slope times their
                        ' horizontal distance.
                        For k = ia To ib
                            If lg(k, ncr, isp) = l2 Then
                                edif = slope * (pg2(k, isp, isp1) - prs2(ncr, isp, l1, isp1))
                                htime(k, jsp, isp, prs2(ncr, isp, l1, isp1), 0.0,
                                    pg2(k, isp, isp1), edif, hv, th)
                                ' z is clipped at zero as on the shot side, and the geophone end
                                ' point moves back toward the shot by z * tansg.
                                z = (ta(k, ncr, isp) - ts - th) * vocosg
                                If z < 0 Then z = 0
                                zrg(k, ncr) = z
                                tg = z * vocosg / vv ^ 2
                                trg(k, ncr, isp) = tng(k, isp, isp1) + tg
                                erg(k, ncr, isp) = eg2(k, isp, isp1) - z
                                prg(k, ncr, isp) = pg2(k, isp, isp1) -
                                    z * tansg * dirSign
                            End If
                        Next k
                    ElseIf ia <> 0 Then
                        sum1 = 0 : cnt = 0
                        ' pos1, elev1 is the shot-side end: the stored one, or, when km = 2, the
                        ' shot itself, which is then marked ibee.
                        If km <> 2 Then
                            pos1 = prs2(jsp, isp, l1, isp1)
                            elev1 = ers2(jsp, isp, l1, isp1)
                        Else
                            pos1 = xsp(jsp, isp)
                            elev1 = es(jsp, isp)
                            krs2(ncr, isp, l1, isp1) = ibee
                        End If
                        For k = ia To ib
                            If lg(k, ncr, isp) = l2 Then
                                krg(k, ncr, isp) = ibl
                                pos2 = pst(k, isp1)
                                elev2 = est(k, isp1)
                                htime(k, jsp, isp, pos1, elev1, pos2, elev2, hv, th)
                                ' res is the observed arrival less the shot-side time, the time th
                                ' between the two ends and the geophone-side time. With km = 0,
                                ' half of it goes to the geophone end and the shot end takes the
                                ' mean of those halves below; with km = 2 the shot end stays fixed
                                ' and the whole residual goes to the geophone end.
                                res = tr(k, ncr, isp) - trs2(ncr, isp, isp1) - th _
                                    - tn(k, isp1)
                                If km = 0 Then res = res / 2.0
                                ' Corrections beyond tlim are clipped to plus or minus |tlim| and
                                ' the geophone is flagged iques; with tlim = 2, res = 5 becomes 2
                                ' and res = -3 becomes -2. sum1 and the final-pass sums take the
                                ' unclipped value.
                                resClip = res
                                If Not (Math.Abs(res) <= tlim) Then
                                    If res >= 0 Then
                                        resClip = Math.Abs(tlim)
                                    ElseIf res < 0 Then
                                        resClip = -1.0 * Math.Abs(tlim)
                                    End If
                                    krg(k, ncr, isp) = iques
                                End If
                                ' raycor moves the geophone-side end point using the clipped
                                ' residual, vv and hv, and trg adds the same amount to the
                                ' geophone-side time.
                                raycor(pg2(k, isp, isp1), pos2, eg2(k, isp, isp1), elev2, vv, hv, resClip)
                                prg(k, ncr, isp) = pos2
                                erg(k, ncr, isp) = elev2
                                trg(k, ncr, isp) = tn(k, isp1) + resClip
                                cnt = cnt + 1.0
                                sum1 = sum1 + res
                                ' Residuals are kept for the final layer-1 correction only while
                                ' nrem is 2 or less and l2 is not 2.
                                If Not (nrem > 2 Or l2 = 2) Then
                                    trr(k, isp) = trr(k, isp) + res
                                    nir(k, isp) = nir(k, isp) + 1.0
                                End If
                            End If
                        Next k
                        ' The shot end is corrected by the mean residual of its geophones, with
                        ' the same tlim clipping. Its iques flag is first cleared to ibl and set
                        ' again only if the mean still exceeds tlim.
                        If Not (cnt = 0 Or km = 2) Then
                            If Not (nrem > 2 Or l2 = 2) Then
                                sr(ncr, isp) = sr(ncr, isp) + sum1
                                nr(ncr, isp) = nr(ncr, isp) + cnt
                            End If
                            res = sum1 / cnt
                            If krs2(ncr, isp, l1, isp1) = iques Then krs2(ncr, isp, l1, isp1) = ibl
                            If Not (Math.Abs(res) <= tlim) Then
                                If krs2(ncr, isp, l1, isp1) = ibl Then krs2(ncr, isp, l1, isp1) = iques
                                If res >= 0 Then
                                    res = Math.Abs(tlim)
                                ElseIf res < 0 Then
                                    res = -1.0 * Math.Abs(tlim)
                                End If
                            End If
                            raycor(ps2(jsp, isp, isp1), pos1, es2(jsp, isp, isp1), elev1, vv, hv, res)
                            ' The shot-side time grows by the clipped mean, and the corrected end
                            ' point is stored under ncr, which is jsp or a shot beyond the range.
                            trs2(ncr, isp, isp1) = trs2(ncr, isp, isp1) + res
                            prs2(ncr, isp, l1, isp1) = pos1
                            ers2(ncr, isp, l1, isp1) = elev1
                        End If
                    End If

1000:               If isp1 <> 1 Then GoTo 1220
                    If jjoff <> 0 Or ncr > jbeg Then GoTo 1200
                    Do
                        ncr = ncr - 1
                        If ncr <= 0 Then
                            ' Once the walk passes shot 1, later iterations smooth shots 1 to
                            ' jbeg. The nonzero, unflagged end points are averaged, and the
                            ' average is written from the first such shot up to jbeg; with no
                            ' usable points nothing changes.
                            If irep = 1 Or jbeg = 1 Then GoTo 1200
                            sum1 = 0 : sum2 = 0 : sum3 = 0 : cnt = 0
                            iEdge = 0
                            For ncr = 1 To jbeg
                                If Not (ers2(ncr, isp, l1, isp1) = 0 Or
                                   krs2(ncr, isp, l1, isp1) = iques) Then
                                    sum1 = sum1 + trs2(ncr, isp, isp1)
                                    sum2 = sum2 + prs2(ncr, isp, l1, isp1)
                                    sum3 = sum3 + ers2(ncr, isp, l1, isp1)
                                    cnt = cnt + 1.0
                                    If iEdge = 0 Then iEdge = ncr
                                End If
                            Next ncr
                            If cnt = 0 Then GoTo 1200
                            tav = sum1 / cnt
                            pAvg = sum2 / cnt
                            eAvg = sum3 / cnt
                            For ncr = iEdge To jbeg
                                trs2(ncr, isp, isp1) = tav
                                prs2(ncr, isp, l1, isp1) = pAvg
                                ers2(ncr, isp, l1, isp1) = eAvg
                            Next ncr
                            GoTo 1200
                        End If
                        kends(l2, isp, ncr, kr(ncr, isp), kn, ia, ib)
                    Loop While ia = 0
940:                trs2(ncr, isp, isp1) = trs2(jsp, isp, isp1)
                    prs2(ncr, isp, l1, isp1) = prs2(jsp, isp, l1, isp1)
                    ers2(ncr, isp, l1, isp1) = ers2(jsp, isp, l1, isp1)
                    GoTo 560
1200:               isp1 = 2
                    ie = 1
                    dirSign = -1
                    If kl(jsp, isp) = 0 Then GoTo 1300
                    kends(l2, isp, jsp, 1, kl(jsp, isp), ia, ib)
                    GoTo 308
1220:               If Not (jjoff <> 0 Or ncr < jend) Then
                        Do
                            ncr = ncr + 1
                            If ncr > jn Then
                                If irep = 1 Or jend = jn Then Exit Do
                                sum1 = 0 : sum2 = 0 : sum3 = 0 : cnt = 0
                                For ncr = jend To jn
                                    If Not (ers2(ncr, isp, l1, isp1) = 0 Or
                                       krs2(ncr, isp, l1, isp1) = iques) Then
                                        sum1 = sum1 + trs2(ncr, isp, isp1)
                                        sum2 = sum2 + prs2(ncr, isp, l1, isp1)
                                        sum3 = sum3 + ers2(ncr, isp, l1, isp1)
                                        cnt = cnt + 1.0
                                        iEdge = ncr
                                    End If
                                Next ncr
                                If cnt = 0 Then Exit Do
                                tav = sum1 / cnt
                                pAvg = sum2 / cnt
                                eAvg = sum3 / cnt
                                For ncr = jend To iEdge
                                    trs2(ncr, isp, isp1) = tav
                                    prs2(ncr, isp, l1, isp1) = pAvg
                                    ers2(ncr, isp, l1, isp1) = eAvg
                                Next ncr
                                Exit Do
                            End If
                            kends(l2, isp, ncr, 1, kl(ncr, isp), ia, ib)
                            If ia <> 0 Then GoTo 940
                        Loop
                    End If
1300:               jsp = jsp + 1
                Loop While jsp <= jend
                ' admig runs once per spread, after all its shots, in the first iteration only.
                If irep = 1 Then admig(l1, isp, bl(isp))
                isp = isp + 1
            Loop While isp <= nnSprds

            ' With iflag set, the routine stops here and sets enter2 for the caller.
            If iflag <> 0 Then
                enter2 = "y"
                Exit Sub
            End If
            ' Layer l1 is cleared beneath all shots and geophones before the geophone-side base is
            ' rebuilt from the new end points, so a geophone no stretch reaches keeps zero.
            For isp = 1 To nnSprds
                jn = nnShts(isp) : kn = nnPhns(isp)
                For jsp = 1 To jn
                    trs(jsp, isp, l1) = 0 : ers(jsp, isp, l1) = 0
                Next jsp
                For k = 1 To kn
                    trp(k, isp, l1) = 0 : erp(k, isp, l1) = 0
                Next k
            Next isp
            isp = 0
            ' Geophones are walked across all spreads in order, and a geophone counts only when
            ' its x is beyond the previous one. xPrev starts one spacing before the first
            ' geophone, so xg values of 0 and 5 give -5.
            xPrev = 2.0 * xg(1, 1) - xg(2, 1)
            Do
                isp = isp + 1
                ' If no stretch in any spread has data, the rebuild is skipped.
                If isp > nnSprds Then GoTo 8000
                isp0 = isp
                kn = nnPhns(isp)
                k = 1
                Do
                    nk = k
                    xCur = xg(k, isp)
                    If Not (xCur <= xPrev) Then
                        ' ave returns an averaged end point for the stretch from xPrev to xCur on
                        ' l2. An elevation of 0 means the stretch has no data, and the search goes
                        ' on to the next stretch.
                        ave(xPrev, xCur, l2, pos1, elev1)
                        If elev1 <> 0 Then GoTo 3030
                        xPrev = xCur
                    End If
                    k = k + 1
                Loop While k <= kn
            Loop
3030:       erp(nk, isp0, l1) = elev1
            trp(nk, isp0, l1) = (erp(nk, isp0, lm) - erp(nk, isp0, l1)) / vva(isp0, l1)
            ' Each further stretch with data gives a new point, and terp interpolates between the
            ' previous point and the new one at every geophone from nk up to the current one.
            Do
                xPrev = xCur
3090:           k = k + 1
                If k > kn Then
                    isp = isp + 1
                    If isp > nnSprds Then Exit Do
                    kn = nnPhns(isp)
                    k = 1
                End If
                xCur = xg(k, isp)
                ' Geophones not beyond the previous x are skipped without moving xPrev.
                If xCur <= xPrev Then GoTo 3090
                ave(xPrev, xCur, l2, pos2, elev2)
                If elev2 <> 0 Then
                    Do
                        erp(nk, isp0, l1) = terp(pos1, elev1, pos2, elev2, xg(nk, isp0))
                        trp(nk, isp0, l1) = (erp(nk, isp0, lm) - erp(nk, isp0, l1)) / vva(isp0, l1)
                        nk = nk + 1
                        ' Within a spread, the fill stops at k, which the next stretch starts
                        ' from. When the stretch crosses into a new spread, the old spread is
                        ' filled to its last geophone, and geophone k of the new spread is set and
                        ' becomes the start of the next fill.
                        If isp = isp0 Then
                            If nk <> k Then Continue Do
                        Else
                            If nk <= nnPhns(isp0) Then Continue Do
                            isp0 = isp
                            nk = k
                            erp(nk, isp0, l1) = terp(pos1, elev1, pos2, elev2, xg(nk, isp0))
                            trp(nk, isp0, l1) = (erp(nk, isp0, lm) - erp(nk, isp0, l1)) / vva(isp0, l1)
                        End If
                        Exit Do
                    Loop
                    pos1 = pos2
                    elev1 = elev2
                End If
            Loop
            ' The walk is closed with a point one spacing beyond the last geophone, so that
            ' geophone also gets an interpolated value.
            xCur = 2 * xg(kn, nnSprds) - xg(kn - 1, nnSprds)
            ave(xPrev, xCur, l2, pos2, elev2)
            If elev2 <> 0 Then
                erp(kn, nnSprds, l1) = terp(pos1, elev1, pos2, elev2, xg(kn, nnSprds))
                trp(kn, nnSprds, l1) = (erp(kn, nnSprds, lm) - erp(kn, nnSprds, l1)) / vva(nnSprds, l1)
            End If
8000:       fillin(l1)
            If l1 = 0 Then
                begin = "y"
                Exit Sub
            End If
            ' The iteration loop for this layer ends when nrem is 3 or less. Otherwise irep moves
            ' on and the spreads are traced again from the updated end points.
            If nrem <= 3 Then Exit Do
            irep = irep + 1
        Loop
        l2 = l2 + 1
        If l2 <= nLay Then GoTo 200
        ' After the deepest layer, unless this was already the final pass or ixit is 3 or less,
        ' the base of layer 1 is lowered by each mean residual times the layer-1 vertical
        ' velocity, and all layers are traced again with irep = 4.
        If Not (irep = 4 Or ixit <= 3) Then
            irep = 4
            For isp = 1 To nnSprds
                jn = nnShts(isp) : kn = nnPhns(isp)
                For jsp = 1 To jn
                    If nr(jsp, isp) <> 0 Then
                        res = sr(jsp, isp) / nr(jsp, isp)
                        ' For example, a mean residual of 2 with vva = 0.5 lowers the base by 1,
                        ' and a negative residual raises it, but never above the shot's surface
                        ' elevation esp.
                        ers(jsp, isp, 1) = ers(jsp, isp, 1) - res * vva(isp, 1)
                        If ers(jsp, isp, 1) > esp(jsp, isp) Then
                            ers(jsp, isp, 1) = esp(jsp, isp)
                        End If
                    End If
                Next jsp
                For k = 1 To kn
                    If nir(k, isp) <> 0 Then
                        res = trr(k, isp) / nir(k, isp)
                        erp(k, isp, 1) = erp(k, isp, 1) - res * vva(isp, 1)
                        ' Geophones follow the same rule, capped at their elevation eg.
                        If erp(k, isp, 1) > eg(k, isp) Then
                            erp(k, isp, 1) = eg(k, isp)
                        End If
                    End If
                Next k
            Next isp
            GoTo 100
        End If
        '----now print ray end points beneath geophones
4350:
        ' The report lists, for each spread, the end points beneath each geophone with one column
        ' per shot: the position is followed by the layer the arrival is assigned to, and the
        ' elevation by the krg flag.
        For isp = 1 To nnSprds
            jn = nnShts(isp)
            PrintLine(2)
            PrintLine(2)
            PrintLine(2, " Spread " & nSprdSym(isp) & "  Ray end points beneath geophones")
            Print(2, "  geo", SPC(14))
            For jsp = 1 To jn
                If jsp < jn Then
                    Print(2, SPC(8), "sp " & nShtSym(jsp, isp))
                Else
                    PrintLine(2, SPC(8), "sp " & nShtSym(jsp, isp))
                End If
            Next jsp
            Print(2, "  ---", SPC(19))
            For jsp = 1 To jn
                If jsp < jn Then
                    Print(2, "--------l-  ")
                Else
                    PrintLine(2, "--------l-")
                End If
            Next jsp
            kn = nnPhns(isp)
            For k = 1 To kn
                Print(2, k.ToString("####").PadLeft(4, " "c), SPC(13), " pos")
                For jsp = 1 To jn
                    If jsp < jn Then
                        Print(2, prg(k, jsp, isp).ToString("#######0.0").PadLeft(10, " "c) & lg(k, jsp, isp).ToString("#0").PadLeft(2, " "c))
                    Else
                        PrintLine(2, prg(k, jsp, isp).ToString("#######0.0").PadLeft(10, " "c) & lg(k, jsp, isp).ToString("#0").PadLeft(2, " "c))
                    End If
                Next jsp
                Print(2, SPC(17), "elev")
                For jsp = 1 To jn
                    If jsp < jn Then
                        Print(2, erg(k, jsp, isp).ToString("#######0.0").PadLeft(10, " "c) & krg(k, jsp, isp).Trim)
                    Else
                        PrintLine(2, erg(k, jsp, isp).ToString("#######0.0").PadLeft(10, " "c) & krg(k, jsp, isp).Trim)
                    End If
                Next jsp
                PrintLine(2)
            Next k
            '----now print ray end points beneath shotpoints
            PrintLine(2, " Ray end points beneath shotpoints")
            ' Shot-side end points are listed for every refractor, indexed by the layer above it
            ' (l = l2 - 1), with the right-hand side first. l2 is reused as the loop variable, so
            ' the ByRef caller sees nLay + 1 afterwards.
            For l2 = 2 To nLay
                l = l2 - 1
                Print(2, "l=" & l2, TAB(8), "right      pos ")
                For jsp = 1 To jn
                    If jsp < jn Then
                        Print(2, prs2(jsp, isp, l, 1).ToString("#######0.0").PadLeft(10, " "c))
                    Else
                        PrintLine(2, prs2(jsp, isp, l, 1).ToString("#######0.0").PadLeft(10, " "c))
                    End If
                Next jsp
                Print(2, TAB(18), "elev")
                For jsp = 1 To jn
                    If jsp < jn Then
                        Print(2, ers2(jsp, isp, l, 1).ToString("#######0.0").PadLeft(10, " "c) & krs2(jsp, isp, l, 1).Trim)
                    Else
                        PrintLine(2, ers2(jsp, isp, l, 1).ToString("#######0.0").PadLeft(10, " "c) & krs2(jsp, isp, l, 1).Trim)
                    End If
                Next jsp
                PrintLine(2)
                Print(2, "l=" & l2.ToString("#"), TAB(8), "left       pos ")
                For jsp = 1 To jn
                    If jsp < jn Then
                        Print(2, prs2(jsp, isp, l, 2).ToString("#######0.0").PadLeft(10, " "c))
                    Else
                        PrintLine(2, prs2(jsp, isp, l, 2).ToString("#######0.0").PadLeft(10, " "c))
                    End If
                Next jsp
                Print(2, TAB(18), "elev")
                For jsp = 1 To jn
                    If jsp < jn Then
                        Print(2, ers2(jsp, isp, l, 2).ToString("#######0.0").PadLeft(10, " "c) & krs2(jsp, isp, l, 2).Trim)
                    Else
                        PrintLine(2, ers2(jsp, isp, l, 2).ToString("#######0.0").PadLeft(10, " "c) & krs2(jsp, isp, l, 2).Trim)
                    End If
                Next jsp
                PrintLine(2)
            Next l2
            PrintLine(2)
            PrintLine(2)
        Next isp

        ' The smoothed table lists only the shots in the handled range jbeg to jend, followed by
        ' every geophone of the spread.
        For isp = 1 To nnSprds
            If jjoff <> 0 Then
                jbeg = 1
            Else
                jbeg = ja(isp)
            End If
            If jjoff <> 0 Then
                jend = nnShts(isp)
            Else
                jend = jb(isp)
            End If
            PrintLine(2, " Spread " & nSprdSym(isp) & "   Smoothed position of layers beneath shotpoints and geophones")
            Print(2, "                                   ")
            For l = 2 To nLay
                If l < nLay Then
                    Print(2, "layer" & l.ToString("##").PadLeft(2, " "c) & "           ")
                Else
                    PrintLine(2, "layer" & l.ToString("##").PadLeft(2, " "c) & "           ")
                End If
            Next l
            Print(2, "  sp   position  surf elev      ")
            For l = 2 To nLay
                If l < nLay Then
                    Print(2, "depth  elev       ")
                Else
                    PrintLine(2, "depth  elev       ")
                End If
            Next l
            Print(2, "  ---  --------  ---------    ")
            For l = 2 To nLay
                If l < nLay Then
                    Print(2, "--------------    ")
                Else
                    PrintLine(2, "--------------    ")
                End If
            Next l
            For jsp = jbeg To jend
                ' Depth is surface elevation minus layer base, so esp = 120 and ers = 95 give 25;
                ' a zero base elevation prints depth 0. tmp holds layers 1 to ln, so ln must not
                ' exceed 4.
                For l = 1 To ln
                    tmp(l) = 0
                    If ers(jsp, isp, l) <> 0 Then tmp(l) = esp(jsp, isp) - ers(jsp, isp, l)
                Next l
                Print(2, nShtSym(jsp, isp).PadLeft(4, " "c) & xsp(jsp, isp).ToString("#########0.0").PadLeft(12, " "c) & esp(jsp, isp).ToString("#########0.0").PadLeft(12, " "c))
                For l = 1 To ln
                    If l < ln Then
                        Print(2, tmp(l).ToString("#######0.0").PadLeft(10, " "c) & ers(jsp, isp, l).ToString("######0.0").PadLeft(9, " "c))
                    Else
                        PrintLine(2, tmp(l).ToString("#######0.0").PadLeft(10, " "c) & ers(jsp, isp, l).ToString("######0.0").PadLeft(9, " "c))
                    End If
                Next l
            Next jsp
            PrintLine(2, "  geo")
            PrintLine(2, "  ---")
            kn = nnPhns(isp)
            For k = 1 To kn
                For l = 1 To ln
                    tmp(l) = 0
                    If erp(k, isp, l) <> 0 Then tmp(l) = eg(k, isp) - erp(k, isp, l)
                Next l
                Print(2, k.ToString("####").PadLeft(4, " "c) & xg(k, isp).ToString("#########0.0").PadLeft(12, " "c) & eg(k, isp).ToString("#########0.0").PadLeft(12, " "c))
                For l = 1 To ln
                    If l < ln Then
                        Print(2, tmp(l).ToString("########0.0").PadLeft(10, " "c) & erp(k, isp, l).ToString("######0.0").PadLeft(9, " "c))
                    Else
                        PrintLine(2, tmp(l).ToString("########0.0").PadLeft(10, " "c) & erp(k, isp, l).ToString("######0.0").PadLeft(9, " "c))
                    End If
                Next l
            Next k
            PrintLine(2)
        Next isp
        PrintLine(2)

        ' Velocities are printed multiplied by 1000: the vertical ones for layers 1 to ln and the
        ' horizontal ones for refractors 2 to nLay.
        For isp = 1 To nnSprds
            PrintLine(2, " Velocities used, Spread " & Str(isp))
            Print(2, SPC(18))
            For l = 1 To nLay
                If l < nLay Then
                    Print(2, "layer" & l.ToString("##").PadLeft(2, " "c), SPC(11))
                Else
                    PrintLine(2, "layer" & l.ToString("##").PadLeft(2, " "c))
                End If
            Next l
            PrintLine(2)
            Print(2, "        vertical")
            For l = 1 To ln
                If l < ln Then
                    Print(2, (vva(isp, l) * 1000).ToString("######0.0").PadLeft(9, " "c), SPC(9))
                Else
                    PrintLine(2, (vva(isp, l) * 1000).ToString("######0.0").PadLeft(9, " "c))
                End If
            Next l
            Print(2, "      horizontal                  ")
            For l = 2 To nLay
                If l < nLay Then
                    Print(2, (vha(isp, l) * 1000).ToString("#######0.0").PadLeft(9, " "c), SPC(9))
                Else
                    PrintLine(2, (vha(isp, l) * 1000).ToString("#######0.0").PadLeft(9, " "c))
                End If
            Next l
            PrintLine(2)
        Next isp

        Plot(2)
        ' begin is set to "y" here, as on the early exits.
        begin = "y"
    End Sub

    ''' <summary>
    ''' Least squares line through the distance and time pairs dsg(k), ta(k, j, m) of geophones
    ''' k1 to k2 whose arrival is on layer L, as the inline fit in Part3 does for a tied group. v
    ''' is the velocity (1 / slope), t half the line's time at distance x (the delay at one end;
    ''' the callers pass 0, the intercept) and pt the number of pairs. A single pair takes its
    ''' slope from vha. No pairs, or pairs all at one distance, give pt = 0 and leave v and t.
    ''' </summary>
    Private Sub regres(ByVal k1 As Integer, ByVal k2 As Integer, ByVal j As Integer, ByVal m As Integer, ByVal L As Integer, ByRef v As Single, ByRef t As Single, ByRef pt As Single, ByVal x As Single)
        Dim k As Integer
        Dim n, sumA, sumB, xav, tav, dev As Single

        ' Only geophones k1 to k2 whose arrival from shot j is on layer L count, and k1 = 0 means
        ' there are none.
        n = 0 : sumA = 0 : sumB = 0
        If k1 <> 0 Then
            For k = k1 To k2
                If lg(k, j, m) = L Then
                    sumA = sumA + dsg(k)
                    sumB = sumB + ta(k, j, m)
                    n = n + 1
                End If
            Next k
        End If
        pt = n
        If n = 0 Then Exit Sub
        If n = 1 Then
            v = vha(m, L)
            t = (sumB - (sumA - x) / v) / 2.0
            Exit Sub
        End If
        ' The slope is found in two passes, means first and then sums of deviations. Pairs (10,
        ' 25) and (20, 30) give sumA = 25 and sumB = 50.
        xav = sumA / n
        tav = sumB / n
        sumA = 0 : sumB = 0
        For k = k1 To k2
            If lg(k, j, m) = L Then
                dev = dsg(k) - xav
                sumA = sumA + dev * ta(k, j, m)
                sumB = sumB + dev ^ 2
            End If
        Next k
        If sumB = 0 Then
            pt = 0
            Exit Sub
        End If
        ' v is the inverse of the slope sumA / sumB, so the example gives v = 50 / 25 = 2.
        v = sumB / sumA
        ' The fitted line is evaluated at x and halved; with x = 0 the example gives (27.5 - 0.5 *
        ' 15) / 2 = 10, as in the inline fit.
        t = (tav + (x - xav) * sumA / sumB) / 2.0
    End Sub

End Class
