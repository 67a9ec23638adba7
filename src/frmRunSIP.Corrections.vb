Option Strict Off
Option Explicit On
Partial Public Class frmRunSIP
    Inherits System.Windows.Forms.Form
    Private Sub elcor(ByRef tani As Single, ByRef xvv As Single, ByRef xhv As Single, ByRef xsg As Single, ByRef esg As Single, ByRef ad As Single, ByRef bd As Single, ByRef i As Integer, ByRef xtc As Single, ByRef xxc As Single, ByRef xxint As Single, ByRef xeint As Single)
        'xsg=x of g, esg=elev of g, ad=bb for line AA'
        Dim tana As Single
        tana = tani
        If i = 2 Then
            tana = -tana
        End If
        Dim da As Single
        ' da is the negative reciprocal of tan(a + b), with tan a = tana and tan b = bd, so
        ' the path from the group runs normal to a line turned by that angle from AA. For i = 2
        ' the angle is mirrored. If da equals bd the two lines are parallel and the intersection
        ' has no finite value.
        da = (1.0 - tana * bd) / (-tana - bd)
        Dim ba As Single
        ba = esg - da * xsg
        xxint = (ad - ba) / (da - bd)
        xeint = ad + bd * xxint
        Dim dd As Single
        dd = CSng(System.Math.Sqrt((xsg - xxint) ^ 2 + (esg - xeint) ^ 2))
        xtc = dd / xvv
        xxc = dd * xvv / xhv
        ' Corrections stay positive when the group lies at or below line AA and are negated when
        ' it lies above it.
        If esg <= xeint Then Return
        xtc = -xtc
        xxc = -xxc
    End Sub
    Private Sub dip(ByRef L As Integer, ByRef m As Integer, ByRef k1 As Integer, ByRef k2 As Integer, ByRef kk As Integer, ByRef xa As Single, ByRef xb As Single)
        ' Or does not short-circuit, so xg(k1, m) and xg(k2, m) are read even when idip is set,
        ' and k1 and k2 must be valid indices. Requiring xg(k1) < xg(k2) keeps the
        ' squared-deviation sum below nonzero.
        If idip <> 0 Or xg(k1, m) >= xg(k2, m) Then
            xa = erp(kk, m, L)
            xb = slope
            Return
        End If
        Dim xbar, ybar, xmean As Single
        xbar = 0
        ybar = 0
        Dim i As Integer
        For i = k1 To k2
            xbar = xbar + xg(i, m)
            ybar = ybar + 1
        Next i

        xmean = xbar / ybar
        xbar = 0
        ybar = 0
        For i = k1 To k2
            ' xd is a form field, so every call overwrites it.
            xd = xg(i, m) - xmean
            xbar = xbar + xd * erp(i, m, L)
            ybar = CSng(ybar + xd ^ 2)
        Next i
        ' This is the least-squares slope of erp against xg. For example, xg 0, 10, 20 with erp
        ' 100, 105, 110 gives a mean of 10, sums of 100 and 200, and xb = 0.5.
        xb = xbar / ybar
        xa = erp(kk, m, L) - xb * xg(kk, m)
    End Sub
    Private Sub ave(ByRef X1 As Single, ByRef X2 As Single, ByRef l2 As Integer, ByRef pa As Single, ByRef ea As Single)
        Dim pt, et, Y1, Y2, dX, pbar, ebar, n As Single
        Dim iShot, iSpr, m, i As Integer
        ' jn and kn are local so that a caller looping over its own spread keeps its counts.
        Dim j, jn, kn As Integer
        pbar = 0
        ebar = 0
        n = 0
        m = l2 - 1
        Y1 = X1
        Y2 = X2
        dX = 0
TOP:
        For iSpr = 1 To nnSprds
            jn = nnShts(iSpr) 'set at run time
            kn = nnPhns(iSpr)
            For iShot = 1 To jn
                j = 1
30:             If ers2(iShot, iSpr, m, j) = 0 Or krs2(iShot, iSpr, m, j) <> ibl Then GoTo 40
                et = ers2(iShot, iSpr, m, j)
                pt = prs2(iShot, iSpr, m, j)
                GoTo 55
40:             If j = 2 Then GoTo 50
45:             j = 2
                GoTo 30
50:             i = 1
52:             If lg(i, iShot, iSpr) <> l2 Or erg(i, iShot, iSpr) = 0 Or krg(i, iShot, iSpr) <> ibl Then GoTo BOT
                et = erg(i, iShot, iSpr)
                pt = prg(i, iShot, iSpr)
                j = 3
                GoTo 55
BOT:            i = i + 1
                If i <= kn Then GoTo 52
                GoTo 60
55:             If pt < Y1 Or pt >= Y2 Then GoTo 80
70:             pbar = pbar + pt
                ebar = ebar + et
                n = n + 1
80:             Select Case j
                    Case 1
                        GoTo 45
                    Case 2
                        GoTo 50
                    Case 3
                        GoTo BOT
                End Select
60:         Next iShot
        Next iSpr
        If n = 0 Then
            pa = 0
            ea = 0
            Return
        End If
        ' With fewer than three points for a layer deeper than 2, the window is widened once by
        ' its own width on each side and the scan repeats. For example, X1 = 100 and X2 = 150
        ' become 50 and 200. Any hit requires X2 > X1, so after widening Y1 no longer equals X1
        ' and the widening cannot run a second time.
        If n <= 2 And l2 > 2 And X1 = Y1 Then GoTo 75
        '.....Average the values of p and e between lay boundaries
        pa = pbar / n
        ea = ebar / n
        Return
75:
        dX = Y2 - Y1
        Y1 = Y1 - dX '.....Extend search range of potentials, I.E. 'estimate' from linear extrapolation of surrounding layers
        Y2 = Y2 + dX
        ' The wider window holds the first one, so its scan starts from empty sums.
        pbar = 0
        ebar = 0
        n = 0
        GoTo TOP
    End Sub
    Private Sub admig(ByRef l1 As Integer, ByRef m As Integer, ByRef xb As Single)
        xb = 0
        jn = nnShts(m)
        kn = nnPhns(m)
        Dim ka As Integer
        ka = l1 + 1
        Dim ebj, ebk, a, pbj, pbk, pa, ya, ea As Single
        ebj = 0
        ebk = 0
        pbj = 0
        pbk = 0
        Dim i, j, k, kg As Integer
        For i = 1 To jn
            If kr(i, m) = 0 Then GoTo 30
            kends(ka, m, i, kr(i, m), kn, j, k)
            If j = 0 Then GoTo 30
            For kg = j To k
                If lg(kg, i, m) <> ka Then GoTo 10
                ebj = ebj + prg(kg, i, m)
                pbk = pbk + 1
                '.....Add terms to sum for grain shifts to spread shift
10:         Next kg
            ' And binds tighter than Or: the shot is skipped either when jjoff = 0 and i < ja(m),
            ' or when its code is not ibl. Right-side geophones are pooled with index-2 records
            ' into pa, and left-side geophones with index-1 records into ya.
            If jjoff = 0 And i < ja(m) Or krs2(i, m, l1, 1) <> ibl Then GoTo 30
            pbj = pbj + prs2(i, m, l1, 1)
            ebk = ebk + 1
30:
            If kl(i, m) = 0 Then GoTo 20
            kends(ka, m, i, 1, kl(i, m), j, k)
            '.....Left layers
            If j = 0 Then GoTo 20
            For kg = j To k
                If lg(kg, i, m) <> ka Then GoTo 5
                pbj = pbj + prg(kg, i, m)
                ebk = ebk + 1 '....Add terms to sum for grain shifts to spread
5:          Next kg
            If jjoff = 0 And i > jb(m) Or krs2(i, m, l1, 2) <> ibl Then GoTo 20
            ebj = ebj + prs2(i, m, l1, 2)
            pbk = pbk + 1 '....Add terms to sum for grain shifts to spread
20:     Next i
        ' With fewer than two points in total, xb stays 0 and nothing is changed.
        If pbk + ebk < 2 Then Return
        pa = 0
        ya = 0
        If pbk <> 0 Then pa = ebj / pbk
        If ebk <> 0 Then ya = pbj / ebk
        ebj = 0
        ebk = 0
        Dim b As Single
        b = 0
        Dim b2 As Single
        b2 = 0
        pbj = 0
        pbk = 0
        For i = 1 To jn
            If kr(i, m) = 0 Then GoTo 301
            kends(ka, m, i, kr(i, m), kn, j, k)
            If j = 0 Then GoTo 301
            For kg = j To k
                If lg(kg, i, m) <> ka Or pa = 0 Then GoTo 110
                a = prg(kg, i, m) - pa
                ebj = ebj + a * erg(kg, i, m)
                b = CSng(b + a ^ 2)
                pbk = pbk + 1 'Add terms to sum for grain shifts to spread
110:        Next kg
            If jjoff = 0 And i < ja(m) Or krs2(i, m, l1, 1) <> ibl Or ya = 0 Then GoTo 301
            a = prs2(i, m, l1, 1) - ya
            pbj = pbj + a * ers2(i, m, l1, 1)
            b2 = CSng(b2 + a ^ 2)
            ebk = ebk + 1
301:
            If kl(i, m) = 0 Then GoTo 220
            kends(ka, m, i, 1, kl(i, m), j, k) 'Left layers
            If j = 0 Then GoTo 220
            For kg = j To k
                If lg(kg, i, m) <> ka Or ya = 0 Then GoTo 50
                a = prg(kg, i, m) - ya
                pbj = pbj + a * erg(kg, i, m)
                b2 = CSng(b2 + a ^ 2)
                ebk = ebk + 1 '....Add terms to sum for grain shifts to spread
50:         Next kg
            If jjoff = 0 And i > jb(m) Or krs2(i, m, l1, 2) <> ibl Or pa = 0 Then GoTo 220
            a = prs2(i, m, l1, 2) - pa
            ebj = ebj + a * ers2(i, m, l1, 2)
            b = CSng(b + a ^ 2)
            pbk = pbk + 1 '....Add terms to sum for grain shifts to spread
220:
        Next i
        If pbk + ebk < 2 Then Return
        Dim ad As Single
        ad = 0
        Dim bd As Single
        bd = 0
        If b <> 0 Then ad = ebj / b
        If b2 <> 0 Then bd = pbj / b2

        ' This is the count-weighted mean of the two fitted slopes. For example, 3 points at 0.2
        ' and 1 point at 0.6 give 0.3. The result is replaced by slope when idip is set, then
        ' clamped to ±blim.
        xb = (pbk * ad + ebk * bd) / (pbk + ebk)
        If idip <> 0 Then xb = slope
        If xb > blim Then xb = blim
        If xb < -blim Then xb = -blim

        ea = xb
        ' For l1 = 1, ea is the tangent of the angle between xb and slope.
        If l1 = 1 Then ea = CSng((xb - slope) / (1.0 + xb * slope))
        'Convert xb to ea for L1 = upper, xb for L1 = lower '
        Dim da As Single
        ' da is cos(atan(ea)), which always lies in (0, 1].
        da = CSng(1 / System.Math.Sqrt(1 + ea ^ 2))
        'Determine new tan(i') and t' (Baryshev's Eq.)
        Dim pbar As Single
        ' With ea = 0, da = 1 and all four factors are 0, so a flat boundary leaves values
        ' unchanged.
        pbar = CSng((1.0 + ea * tansg) * da - 1)
        Dim total As Single
        total = tansg - da * (tansg - ea)
        Dim tbar As Single
        tbar = CSng((1.0 - ea * tansg) * da - 1)
        Dim vbar As Single
        vbar = tansg - da * (tansg + ea)

        '...End new i' and t'.  Modify values of zrg() & zsp() '....
        For i = 1 To jn
            If kr(i, m) = 0 Then GoTo 401
            kends(ka, m, i, kr(i, m), kn, j, k)
            If j = 0 Then GoTo 401
            For kg = j To k
                If lg(kg, i, m) <> ka Or pa = 0 Then GoTo 11
                ' The pa group takes pbar and total, and the ya group takes tbar and vbar, each
                ' scaled by that point's zrg or zrsp.
                erg(kg, i, m) = erg(kg, i, m) - zrg(kg, i) * pbar
                prg(kg, i, m) = prg(kg, i, m) + zrg(kg, i) * total
11:         Next kg
            If ya = 0 Or krs2(i, m, l1, 1) <> ibl Then GoTo 401
            'Set right layer: spread 1
            ers2(i, m, l1, 1) = ers2(i, m, l1, 1) - zrsp(i) * tbar
            prs2(i, m, l1, 1) = prs2(i, m, l1, 1) - zrsp(i) * vbar
401:
            If kl(i, m) = 0 Then GoTo 21
            kends(ka, m, i, 1, kl(i, m), j, k)
            If j = 0 Then GoTo 21
            For kg = j To k
                If lg(kg, i, m) <> ka Or ya = 0 Then GoTo 12
                erg(kg, i, m) = erg(kg, i, m) - zrg(kg, i) * tbar
                prg(kg, i, m) = prg(kg, i, m) - zrg(kg, i) * vbar
12:         Next kg
            If pa = 0 Or krs2(i, m, l1, 2) <> ibl Then GoTo 21
            'Set left layer: spread 2
            ers2(i, m, l1, 2) = ers2(i, m, l1, 2) - zrsp(i) * pbar
            prs2(i, m, l1, 2) = prs2(i, m, l1, 2) + zrsp(i) * total
21:
        Next i

    End Sub
    Private Sub SetupProblem()
        'Builds the nndata arrays needed for the sip procedure
        Dim i, j, k, m, ns As Integer
        'Set the number of spreads to be used
        nnSprds = 0
        nnsp = 0
        nnps = 0
        For k = 1 To nSprds
            If SelRunSprds(k) = 1 Then
                nnSprds = nnSprds + 1
                If nnsp < nShts(k) Then nnsp = nShts(k)
                If nnps < nPhns(k) Then nnps = nPhns(k)
            End If
        Next k

        'Initialize to hold the number of spreads, shts and phns to be used in this run
        ReDim nSprdSym(nnSprds)
        ReDim nShtSym(nnsp, nnSprds)
        ReDim nnPhns(nnSprds)
        ReDim nnShts(nnSprds)
        'some of our existing arrays need to be trimmed
        ReDim xxshift(nnSprds)
        ReDim xtuh(nnsp, nnSprds)
        ReDim xtfudge(nnsp, nnSprds)
        'Spread information
        ReDim vva(nnSprds, nLay)
        ReDim vha(nnSprds, nLay)
        'Shts Information
        ReDim esp(nnsp, nnSprds)
        ReDim xsp(nnsp, nnSprds)
        ReDim ysp(nnsp, nnSprds)
        ReDim zsp(nnsp, nnSprds)

        'Phns information
        ReDim eg(nnps, nnSprds) 'elv of the groups
        ReDim xg(nnps, nnSprds)
        ReDim yg(nnps, nnSprds)
        'Phn Sht information
        ReDim ta(nnps, nnsp, nnSprds) 'Xtal tilt
        ReDim lg(nnps, nnsp, nnSprds) 'Phn layer
        ReDim ja(nnSprds)
        ReDim jb(nnSprds)
        ReDim jc(nnsp, nnSprds)
        ReDim nShtType(nnsp, nnSprds)

        'Put the local copies of the arrays together to hold this spread as this spread
        'Will be alone on the run.
        k = 0
        ' k packs the selected spreads into 1..nnSprds in their original order, while ns still
        ' indexes the source arrays.
        For ns = 1 To nSprds
            If SelRunSprds(ns) = 1 Then
                k = k + 1
                nSprdSym(k) = SprdSym(ns)
                nnShts(k) = nShts(ns)
                nnPhns(k) = nPhns(ns)

                ja(k) = jaa(ns)
                jb(k) = jbb(ns)
                'Phns
                For j = 1 To nnPhns(k)
                    If Units = "E" Then
                        eg(j, k) = PhnElv(j, ns)
                        xg(j, k) = PhnX(j, ns)
                        yg(j, k) = PhnY(j, ns)
                    Else
                        ' There are 3.280839895 feet per metre, so 100 m becomes 328.08 ft. Any
                        ' Units value other than "E" is converted.
                        eg(j, k) = CSng(PhnElv(j, ns) * CONVERT)
                        xg(j, k) = CSng(PhnX(j, ns) * CONVERT)
                        yg(j, k) = CSng(PhnY(j, ns) * CONVERT)
                    End If
                Next j
                'Shts...
                xxshift(k) = xshift(ns)
                If Units = "M" Then
                    xxshift(k) = CSng(xshift(ns) * CONVERT)
                End If
                For i = 1 To nnShts(k)
                    nShtSym(i, k) = ShtSym(i, ns)
                    nShtType(i, k) = ShtType(i, ns)
                    xtuh(i, k) = tuh(i, ns)
                    xtfudge(i, k) = tfudge(i, ns)
                    jc(i, k) = jccc(i, ns)
                    If Units = "E" Then
                        esp(i, k) = SpElv(i, ns)
                        xsp(i, k) = SpX(i, ns)
                        ysp(i, k) = SpY(i, ns)
                        zsp(i, k) = SpZ(i, ns)
                    Else
                        esp(i, k) = CSng(SpElv(i, ns) * CONVERT)
                        xsp(i, k) = CSng(SpX(i, ns) * CONVERT)
                        ysp(i, k) = CSng(SpY(i, ns) * CONVERT)
                        zsp(i, k) = CSng(SpZ(i, ns) * CONVERT)
                    End If
                    For j = 1 To nnPhns(k)
                        ta(j, i, k) = ArrTm(j, i, ns)
                        lg(j, i, k) = PhnLay(j, i, ns)
                    Next j
                Next i
                For m = 1 To nLay
                    If Units = "E" Then
                        vva(k, m) = Ovva(ns, m)
                        vha(k, m) = Ovha(ns, m)
                    Else
                        ' Velocities are scaled by the same factor, while arrival times keep their
                        ' units.
                        vva(k, m) = CSng(Ovva(ns, m) * CONVERT)
                        vha(k, m) = CSng(Ovha(ns, m) * CONVERT)
                    End If
                Next m
            End If
        Next ns
    End Sub

    ' Multiplies the datum points and intercept by f; the slope has no unit. An intercept that
    ' the run fits by least squares, in feet, is so handed back in metres too.
    Private Sub ScaleDatum(ByVal f As Double)
        Edat1 = Edat1 * f : Xdat1 = Xdat1 * f
        Edat2 = Edat2 * f : Xdat2 = Xdat2 * f
        a = a * f
    End Sub
End Class
