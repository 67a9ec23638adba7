''' <summary>
''' Surveys for tests, stored in modSRIM's variables as Data Entry's Accept stores them. Arrival
''' times are made from known layer velocities, so fitted results can be checked against them.
''' </summary>
Public Module SurveyTestData
    ''' <summary>
    ''' nSpreads spreads laid end to end, each of nPhones geophones dx apart, or of phones(s - 1)
    ''' where given (none more than nPhones); a spread's geophones lie at x0 + dx, x0 + 2 * dx ...,
    ''' x0 being where the spread before it ends, ground flat at elevation 100. shotTypes gives
    ''' each spread's shot points: "F" one dx before the first geophone, "L" halfway between the middle two, "R" one dx after the last,
    ''' "O" off the end, half a spread before "F", or after "R" once "F" is given (split by "|", spread s takes part s, or the last). Layer n has
    ''' velocity v(n - 1) (units/s) and intercept time ti(n - 1) (ms); each arrival time is the first
    ''' of them, rounded to 0.01 ms as a user types it, and its geophone is assigned that layer, or
    ''' layer 0 when assign is False.
    ''' </summary>
    Public Sub MakeSurvey(ByVal nSpreads As Integer, ByVal nPhones As Integer, ByVal dx As Single, ByVal shotTypes As String,
                          ByVal v() As Double, ByVal ti() As Double,
                          Optional ByVal metric As Boolean = True, Optional ByVal assign As Boolean = True,
                          Optional ByVal phones() As Integer = Nothing)
        Dim kinds = shotTypes.Split("|"c), nShot = kinds.Max(Function(t) t.Length)
        nSprds = nSpreads : nsp = nShot : nps = nPhones : nLay = v.Length : nv = 0
        ProjName = "Test survey" : Units = If(metric, "M", "E") : xtrue = 0 : ExitPt = 3 : iplot = 1
        Dlbl = If(metric, " m", " ft") : Vlbl = If(metric, " m/s", " ft/s")
        itrace = 0 : jjoff = 0 : idip = 0 : escale = 5 : xscale = 8.333 : tscale = 1
        Edat1 = 0 : Xdat1 = 0 : Edat2 = 0 : Xdat2 = 0 : slope = 0 : a = 0 : blim = 0.5 : tlim = 10
        ReDim nPhns(nSpreads), nShts(nSpreads), SprdSym(nSpreads), xshift(nSpreads), jaa(nSpreads), jbb(nSpreads)
        ReDim ShtSym(nShot, nSpreads), ShtType(nShot, nSpreads), SpElv(nShot, nSpreads), SpX(nShot, nSpreads)
        ReDim SpY(nShot, nSpreads), SpZ(nShot, nSpreads), tuh(nShot, nSpreads), tfudge(nShot, nSpreads), jccc(nShot, nSpreads)
        ReDim PhnElv(nPhones, nSpreads), PhnX(nPhones, nSpreads), PhnY(nPhones, nSpreads)
        ReDim ArrTm(nPhones, nShot, nSpreads), PhnLay(nPhones, nShot, nSpreads)
        ReDim Ovva(nSpreads, nLay), Ovha(nSpreads, nLay), lnv(0)
        Dim x0 = 0.0
        For s = 1 To nSpreads
            Dim spreadPhones = If(phones Is Nothing, nPhones, phones(s - 1))
            Dim types = kinds(Math.Min(s, kinds.Length) - 1)
            nPhns(s) = spreadPhones : nShts(s) = types.Length : SprdSym(s) = CStr(s)
            For j = 1 To types.Length
                Dim type = types.Substring(j - 1, 1)
                ShtSym(j, s) = ChrW(64 + j) : ShtType(j, s) = type : SpElv(j, s) = 100
                SpX(j, s) = x0 + dx * If(type = "F", 0, If(type = "R", spreadPhones + 1, If(type = "O", If(jaa(s) = 0, -spreadPhones / 2, 1.5 * spreadPhones + 1), (spreadPhones + 1) / 2)))
                jccc(j, s) = If(type = "F", 1, If(type = "R", 2, 0))
                If jccc(j, s) = 1 Then jaa(s) = j
                If jccc(j, s) = 2 Then jbb(s) = j
            Next
            For k = 1 To spreadPhones
                PhnElv(k, s) = 100 : PhnX(k, s) = x0 + k * dx
                For j = 1 To types.Length
                    Dim d = Math.Abs(PhnX(k, s) - SpX(j, s))
                    Dim times = Enumerable.Range(0, v.Length).Select(Function(n) ti(n) + d / v(n) * 1000).ToList()
                    ArrTm(k, j, s) = CSng(Math.Round(times.Min(), 2))
                    PhnLay(k, j, s) = If(assign, times.IndexOf(times.Min()) + 1, 0)
                Next
            Next
            x0 += spreadPhones * dx
        Next
    End Sub

    ''' <summary>The two-spread survey most tests use: 12 geophones 100 m apart, forward and reverse shots, 600 m/s over 2400 m/s (intercept 300 ms).</summary>
    Public Sub MakeTwoSpreadSurvey(Optional ByVal assign As Boolean = True)
        MakeSurvey(2, 12, 100, "FR", {600, 2400}, {0, 300}, True, assign)
    End Sub

    ''' <summary>One such spread over five layers, 300 to 4800 m/s, each first along at least two geophones.</summary>
    Public Sub MakeFiveLayerSurvey()
        MakeSurvey(1, 12, 100, "FR", {300, 600, 1200, 2400, 4800}, {0, 416.67, 791.67, 1062.5, 1260.42})
    End Sub
End Module
