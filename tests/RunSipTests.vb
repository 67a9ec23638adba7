''' <summary>
''' Run SIP from the main window (frmExitPt, then frmRunSIP) on surveys over a flat refractor, so
''' the listing must give back the velocities and depth the arrivals were made with. The listing
''' is always in feet and ft/s.
''' </summary>
Public Class RunSipTests
    ''' <summary>
    ''' One fixed temporary file receives the run's output; it is deleted before each run, so its
    ''' existence and contents come from that run alone.
    ''' </summary>
    Private Shared ReadOnly OutFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "srim-runsip-test.out")

    ''' <summary>nS spreads of 12 geophones (or phones(s - 1)) with forward, centre and reverse shots over a refractor 20 ft down (1500 over 6000 ft/s), or in metres 6 m down (500 over 2000 m/s).</summary>
    Private Shared Sub Survey(ByVal nS As Integer, ByVal metric As Boolean, Optional ByVal phones() As Integer = Nothing, Optional ByVal shots As String = "FLR")
        ' Metric uses 500 over 2000 m/s at 6 m and 5 m spacing; otherwise 1500 over 6000 ft/s at
        ' 20 ft and 20 ft spacing.
        Dim v1 = If(metric, 500.0, 1500.0), v2 = If(metric, 2000.0, 6000.0), depth = If(metric, 6.0, 20.0)
        ' The layer-2 intercept is 2000 h √(1 − (v1/v2)²) / v1 in ms: 2000 × 20 × 0.9682 / 1500 ≈
        ' 25.8 ms in feet, 2000 × 6 × 0.9682 / 500 ≈ 23.2 ms in metres.
        MakeSurvey(nS, 12, If(metric, 5, 20), shots, {v1, v2}, {0, 2000 * depth * Math.Sqrt(1 - (v1 / v2) ^ 2) / v1}, metric, True, phones)
    End Sub

    ''' <summary>Runs SIP from the main window for all spreads at the exit point (3 or 6), full or brief, then hands frmRunSIP to check before it closes.</summary>
    Friend Shared Sub RunSip(ByVal exitPt As Integer, ByVal full As Boolean, ByVal check As Action(Of frmRunSIP), ByVal ParamArray runAnswers As Action(Of Form)())
        IO.File.Delete(OutFile)
        Using main As New frmMain
            main.Show()
            Answering(Sub() main.cmdRunSIP.PerformClick(),
                      Expect(Of frmExitPt)(Sub(f)
                                               f.chkAllSprds.Checked = True
                                               ' An exitPt of 3 checks optTermDelayTime; any other
                                               ' value checks optRunComp.
                                               If exitPt = 3 Then f.optTermDelayTime.Checked = True Else f.optRunComp.Checked = True
                                               If full Then f.optPrntFull.Checked = True Else f.optPrntBrief.Checked = True
                                               ' OutputFileName is set directly, so the accept
                                               ' needs no file dialog.
                                               OutputFileName = OutFile
                                               f.cmdAccept.PerformClick()
                                           End Sub),
                      Expect(Of frmRunSIP)(Sub(f)
                                               ' runAnswers answer whatever the run opens, such as
                                               ' an error message; check then reads the window
                                               ' before it closes.
                                               Answering(Sub() f.cmdRun.PerformClick(), runAnswers)
                                               check(f)
                                               f.Close()
                                           End Sub))
        End Using
    End Sub

    ''' <summary>The window's listing after a run.</summary>
    Private Shared Function Listing(ByVal exitPt As Integer, ByVal full As Boolean) As String
        Dim text = ""
        ' The text is copied out through the closure before RunSip closes the window.
        RunSip(exitPt, full, Sub(f) text = f.txtResults.Text)
        Return text
    End Function

    ''' <summary>The depths of the "Smoothed position" tables (shot points and geophones), in the column of layer, the deepest.</summary>
    Private Shared Function Depths(ByVal listing As String, Optional ByVal layer As Integer = 2) As List(Of Double)
        ' inTable turns on at a "Smoothed position" heading and off at "Velocities used", so only
        ' rows between them count.
        Dim result As New List(Of Double), inTable = False
        For Each line In listing.Split(ControlChars.Lf)
            If line.Contains("Smoothed position") Then inTable = True
            If line.Contains("Velocities used") Then inTable = False
            Dim w = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' A depth row for layer n has 2n + 1 words, with the depth at index 2n − 1: 5 words
            ' and index 3 for layer 2, 7 words and index 5 for layer 3. Headings fail the count or
            ' IsNumeric test.
            If inTable AndAlso w.Length = 2 * layer + 1 AndAlso IsNumeric(w(2 * layer - 1)) Then result.Add(Val(w(2 * layer - 1)))
        Next
        Return result
    End Function

    ''' <summary>The velocities of the "Velocities used" rows that start with name (vertical or horizontal).</summary>
    Private Shared Function Velocities(ByVal listing As String, ByVal name As String) As List(Of Double)
        ' The velocity is the last space-separated word of each trimmed row, read with Val.
        Return listing.Split(ControlChars.Lf).Where(Function(l) l.Trim().StartsWith(name)).
            Select(Function(l) Val(l.Trim().Split(" "c).Last())).ToList()
    End Function

    Private Shared Sub AssertNear(ByVal expected As Double, ByVal values As List(Of Double), ByVal tolerance As Double)
        ' An empty list fails first, so a listing that matched no rows cannot pass.
        Assert.NotEmpty(values)
        For Each value In values
            Assert.InRange(value, expected - tolerance, expected + tolerance)
        Next
    End Sub

    <Theory>
    <InlineData(3, False)>
    <InlineData(6, True)>
    Public Sub ListingGivesTheSurveysVelocitiesAndDepth(ByVal exitPt As Integer, ByVal metric As Boolean)
        Survey(1, metric)
        ' The listing is in feet, so metric expectations are multiplied by CONVERT.
        Dim k = If(metric, CONVERT, 1.0)
        Dim shown = Listing(exitPt, True)
        ' The window must match the output file line for line once carriage returns and trailing
        ' line feeds are dropped.
        Assert.Equal(IO.File.ReadAllLines(OutFile), shown.Replace(vbCr, "").TrimEnd(ControlChars.Lf).Split(ControlChars.Lf))
        ' Each tolerance is 1% of its velocity: 15 of 1500 and 60 of 6000.
        AssertNear(If(metric, 500, 1500) * k, Velocities(shown, "vertical"), 15)
        AssertNear(If(metric, 2000, 6000) * k, Velocities(shown, "horizontal"), 60)
        Dim d = Depths(shown)
        ' 15 depths: 12 geophones and 3 shot points.
        Assert.Equal(15, d.Count)
        AssertNear(If(metric, 6, 20) * k, d, 0.5)
    End Sub

    <Fact>
    Public Sub BothPlotsOpenAndDraw()
        Survey(1, False)
        RunSip(3, False, Sub(run)
                             Answering(Sub() run.cmdPltTD.PerformClick(),
                                       Expect(Of frmSipTD)(Sub(f)
                                                               f.Refresh()
                                                               Assert.True(Drawn(f.picTD.Image))
                                                               f.Close()
                                                           End Sub))
                             Answering(Sub() run.cmdPltSec.PerformClick(),
                                       Expect(Of frmModSec)(Sub(f)
                                                                f.Refresh()
                                                                Assert.True(Drawn(f.picGeoSec.Image))
                                                                f.Close()
                                                            End Sub))
                         End Sub)
    End Sub

    <Fact>
    Public Sub MetricSectionIsDrawnInMetres()
        Survey(1, True)
        RunSip(6, False, Sub(run)
                             ' The value is read before the metric section is drawn and must be
                             ' unchanged to three places afterwards.
                             Dim feet = xg(12, 1)
                             Answering(Sub() run.cmdPltSec.PerformClick(),
                                       Expect(Of frmModSec)(Sub(f)
                                                                f.Refresh()
                                                                Dim value = Function(name As String) GetType(frmModSec).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                                                                Assert.Equal(0.0, CDbl(value("MinDist")), 1)
                                                                ' The distance axis runs from 0 to 65, in metres
                                                                ' rather than feet.
                                                                Assert.Equal(65.0, CDbl(value("MaxDist")), 1)
                                                                Dim ypos = DirectCast(value("ypos"), Single(,))
                                                                For k = 1 To ypos.GetUpperBound(0)
                                                                    Assert.Equal(100.0, ypos(k, 1), 1)
                                                                    ' Surface elevations are 100, and a refractor 6 m
                                                                    ' down gives 94, within 0.5.
                                                                    Assert.InRange(ypos(k, 2), 93.5, 94.5)
                                                                Next
                                                                f.Close()
                                                            End Sub))
                             Assert.Equal(feet, xg(12, 1), 3)
                         End Sub)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub MetricDatumIsUsedInFeetAndKeptInMetres(ByVal typed As Boolean)
        Survey(1, True)
        ' The typed case sets datum elevations of 100 at x = 0 and x = 65.
        If typed Then Edat1 = 100 : Xdat1 = 0 : Edat2 = 100 : Xdat2 = 65 : a = 100
        PrevDataInput = True
        Dim shown = Listing(6, True), first = Depths(shown)
        ' 100 m shows as 328.1 ft (100 / 0.3048 = 328.08) in the listing, which is in feet.
        Assert.Contains("datum elev =   328.1 +", shown)
        AssertNear(6 * CONVERT, first, 0.5)
        Using f As New frmInput
            f.Show()
            ' The form shows the intercept in metres, 100.
            Assert.Equal(100.0, Val(f.editIntcpt.Text), 2)
            Answering(Sub() f.cmdAccept.PerformClick())
        End Using
        ' Accepting again and rerunning must give the same depths, so a round trip through the
        ' form converts nothing a second time.
        Assert.Equal(first, Depths(Listing(6, True)))
    End Sub

    ''' <summary>True when the plot's bitmap holds more than one colour.</summary>
    Private Shared Function Drawn(ByVal image As Drawing.Image) As Boolean
        Dim bmp = DirectCast(image, Drawing.Bitmap)
        For x = 0 To bmp.Width - 1 Step 2
            For y = 0 To bmp.Height - 1 Step 2
                ' Every second pixel each way is compared with the corner pixel; any difference
                ' means something was drawn.
                If bmp.GetPixel(x, y) <> bmp.GetPixel(0, 0) Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub FullListsTheDetailsThatBriefLeavesOut()
        Survey(1, False)
        Dim full = Listing(3, True), brief = Listing(3, False)
        For Each detail In {"V1 for direct rays", "velocity from reversed shot pairs", "Weighted avg velocity"}
            Assert.Contains(detail, full)
            Assert.DoesNotContain(detail, brief)
        Next
        ' Brief leaves out the detail lines but not the depths.
        Assert.Equal(Depths(full), Depths(brief))
    End Sub

    <Fact>
    Public Sub ALayerWithoutPointsOrOverrideEndsTheRunWithItsMessage()
        Survey(1, False)
        ' nLay is raised to 3 while the survey's arrivals cover two layers, and the override
        ' arrays are resized to hold layer 3 with every value 0.
        nLay = 3
        ReDim Ovva(1, 3), Ovha(1, 3)
        ' The run is expected to stop at this message box, and nothing remains to check in the
        ' window.
        RunSip(3, True, Sub(f) Return, Message("Error in subroutine SIP"))
        Assert.Contains("Not enough points to define velocity for layer 3", IO.File.ReadAllText(OutFile))
    End Sub

    <Fact>
    Public Sub TwoSpreadsRunTogether()
        Survey(2, False)
        Dim shown = Listing(6, True)
        Assert.Contains("Velocities used, Spread  2", shown)
        AssertNear(6000, Velocities(shown, "horizontal"), 60)
        Dim d = Depths(shown)
        ' Two spreads of 12 geophones and 3 shots each give 30 depths.
        Assert.Equal(30, d.Count)
        AssertNear(20, d, 0.5)
    End Sub

    <Theory>
    <InlineData(12, 8)>
    <InlineData(8, 12)>
    Public Sub SpreadsOfUnequalSizeRunTogether(ByVal first As Integer, ByVal second As Integer)
        Survey(2, False, {first, second})
        Dim shown = ""
        RunSip(6, True, Sub(f)
                            shown = f.txtResults.Text
                            Assert.True(f.cmdPltTD.Enabled And f.cmdPltSec.Enabled)
                        End Sub)
        AssertNear(1500, Velocities(shown, "vertical"), 15)
        AssertNear(6000, Velocities(shown, "horizontal"), 60)
        Dim d = Depths(shown)
        ' Each spread adds its geophones plus 3 shot points: 12 + 8 + 6 = 26 rows either way
        ' round.
        Assert.Equal(first + second + 6, d.Count)
        AssertNear(20, d, 0.5)
    End Sub

    ''' <summary>Off-end shots, right of spread 1's last end shot and left of spread 2's first, are corrected as those end shots are, for the 20 ft of layer 1 (13.3 ms).</summary>
    <Fact>
    Public Sub OffEndShotsAreCorrectedAsTheirSpreadsEndShots()
        Survey(2, False, Nothing, "FLRO|OFLR")
        Dim shown = Listing(6, True)
        ' The words after the first three of each "Corr T" line are the corrections; 8 are
        ' expected, each near 20 / 1500 s = 13.3 ms.
        Dim corr = shown.Split(ControlChars.Lf).Where(Function(l) l.Contains("Corr T")).
            SelectMany(Function(l) l.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).Skip(3)).Select(Function(w) Val(w)).ToList()
        Assert.Equal(8, corr.Count)
        AssertNear(13.3, corr, 0.5)
        AssertNear(20, Depths(shown), 0.5)
    End Sub

    <Fact>
    Public Sub DippingThirdRefractorIsFoundUnderEveryShotAndGeophone()
        ' 20 ft at 1500 over 45 ft at 5000 ft/s (at x = 260) over 15000 ft/s, its top dipping 0.1 ft per ft: each
        ' layer-3 arrival is later by the delay of the extra layer-2 thickness under its geophone and its shot.
        Dim ti = Function(h As Double, v As Double, vBelow As Double) 2000 * h * Math.Sqrt(1 - (v / vBelow) ^ 2) / v
        MakeSurvey(1, 12, 40, "FR", {1500, 5000, 15000}, {0, ti(20, 1500, 5000), ti(20, 1500, 15000) + ti(45, 5000, 15000)}, False, True)
        For j = 1 To 2
            For k = 1 To 12
                ' Only layer-3 arrivals change, by half the sum of the extra delays at the
                ' geophone and the shot, rounded to 0.01 ms. At x = 300 the extra thickness is 4
                ' ft; at x = 220 it is −4 ft, so the delay turns negative left of 260.
                If PhnLay(k, j, 1) = 3 Then ArrTm(k, j, 1) = CSng(Math.Round(ArrTm(k, j, 1) + (ti(0.1 * (PhnX(k, 1) - 260), 5000, 15000) + ti(0.1 * (SpX(j, 1) - 260), 5000, 15000)) / 2, 2))
            Next
        Next
        ' Shot points come first, then the 12 geophones, so the depths are paired with x in that
        ' order.
        Dim x = {SpX(1, 1), SpX(2, 1)}.Concat(Enumerable.Range(1, 12).Select(Function(k) PhnX(k, 1)))
        Dim d = Depths(Listing(6, True), 3)
        ' 14 depths: 2 shot points and 12 geophones.
        Assert.Equal(14, d.Count)
        ' The refractor is 65 ft down at x = 260, so 39 + 0.1 x.
        AssertNear(39, d.Zip(x, Function(depth, at) depth - 0.1 * at).ToList(), 1)
    End Sub

    <Fact>
    Public Sub CancelInExitPointRunsNothing()
        Survey(1, False)
        IO.File.Delete(OutFile)
        Using main As New frmMain
            main.Show()
            Answering(Sub() main.cmdRunSIP.PerformClick(),
                      Expect(Of frmExitPt)(Sub(f) f.cmdCancel.PerformClick()))
        End Using
        ' Cancel must write no output and leave ChkErr at 0.
        Assert.False(IO.File.Exists(OutFile))
        Assert.Equal(0, ChkErr)
    End Sub

    <Fact>
    Public Sub AcceptWithoutOutputFileAsksForIt()
        Survey(1, False)
        Using main As New frmMain
            main.Show()
            Answering(Sub() main.cmdRunSIP.PerformClick(),
                      Expect(Of frmExitPt)(Sub(f)
                                               f.chkAllSprds.Checked = True
                                               f.optTermDelayTime.Checked = True
                                               f.optPrntFull.Checked = True
                                               ' Accept without an output file is expected to warn
                                               ' and keep the form open, after which it is
                                               ' cancelled.
                                               Answering(Sub() f.cmdAccept.PerformClick(), Message("Name of output file has not been selected."))
                                               Assert.True(f.Visible)
                                               f.cmdCancel.PerformClick()
                                           End Sub))
        End Using
    End Sub
End Class
