''' <summary>
''' Plot Time-Distance Curves from the main window (frmSelPlot, then frmPlotTD): the plot, point
''' editing, layer assignment, regression and its results.
''' </summary>
Public Class PlotTests
    ''' <summary>Opens the plot from the main window with the shots that pick checks in frmSelPlot, hands it to act, then closes it.</summary>
    Friend Shared Sub Plot(ByVal act As Action(Of frmPlotTD), Optional ByVal pick As Action(Of frmSelPlot) = Nothing)
        ' A fresh main window is opened for each plot; its Plot button is expected to open
        ' frmSelPlot and then frmPlotTD, in that order.
        Using main As New frmMain
            main.Show()
            Answering(Sub() main.cmdPlotTD.PerformClick(),
                      Expect(Of frmSelPlot)(Sub(f)
                                                ' Without a pick, every shot of every spread is
                                                ' chosen through the all box.
                                                If pick Is Nothing Then f.chkAllSprds.Checked = True Else pick(f)
                                                f.cmdAccept.PerformClick()
                                            End Sub),
                      Expect(Of frmPlotTD)(Sub(f)
                                               ' Refresh makes the form paint before act reads its
                                               ' bitmap or the positions it drew.
                                               f.Refresh()
                                               act(f)
                                               f.Close()
                                           End Sub))
        End Using
    End Sub

    ''' <summary>Where the plot drew geophone k of shot j in spread s (0, 0 when not drawn).</summary>
    Private Shared Function Spot(ByVal f As frmPlotTD, ByVal s As Integer, ByVal k As Integer, ByVal j As Integer) As Drawing.Point
        ' GeoXY is private, so it is read by reflection; its last index picks x (1) or y (2) of
        ' geophone k of shot j in spread s. An entry the plot never set stays 0, so Point.Empty
        ' means not drawn.
        Dim xy = DirectCast(GetType(frmPlotTD).GetField("GeoXY", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Integer(,,,))
        Return New Drawing.Point(xy(s, k, j, 1), xy(s, k, j, 2))
    End Function

    ''' <summary>True when the plot shows a black point symbol at p.</summary>
    Private Shared Function Drawn(ByVal f As frmPlotTD, ByVal p As Drawing.Point) As Boolean
        ' Only the exact ARGB value of Color.Black counts; any other colour at p, such as the
        ' background, gives False.
        Return DirectCast(f.picTD.Image, Drawing.Bitmap).GetPixel(p.X, p.Y).ToArgb() = Drawing.Color.Black.ToArgb()
    End Function

    Private Shared Sub RightClick(ByVal f As frmPlotTD, ByVal p As Drawing.Point)
        ' OnMouseDown is protected on Control, so it is invoked by reflection on picTD with a
        ' single right-button press at p.
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(f.picTD, {New MouseEventArgs(MouseButtons.Right, 1, p.X, p.Y, 0)})
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub PlotShowsTheSelectedShotsOfBothSpreads(ByVal afterAllBox As Boolean)
        MakeTwoSpreadSurvey()
        Plot(Sub(f)
                 For k = 1 To 12
                     ' Shot 1 of spread 1 and shot 2 of spread 2 were picked, so their twelve
                     ' geophones must be drawn and the other shot of each spread must keep
                     ' Point.Empty.
                     Assert.True(Drawn(f, Spot(f, 1, k, 1)))
                     Assert.True(Drawn(f, Spot(f, 2, k, 2)))
                     Assert.Equal(Drawing.Point.Empty, Spot(f, 1, k, 2))
                     Assert.Equal(Drawing.Point.Empty, Spot(f, 2, k, 1))
                 Next
             End Sub,
             Sub(f)
                 If afterAllBox Then
                     ' The other shots are unticked after the all box, then the form is activated
                     ' again, as when the user comes back from another window.
                     f.chkAllSprds.Checked = True
                     ' Control 0 of each frame stands for shot 1 and control 1 for shot 2, so both
                     ' branches end with the same two shots picked.
                     DirectCast(f.frameSprd1.Controls(1), CheckBox).Checked = False
                     DirectCast(f.frameSprd2.Controls(0), CheckBox).Checked = False
                     Raise(f, "OnActivated", EventArgs.Empty)
                 Else
                     DirectCast(f.frameSprd1.Controls(0), CheckBox).Checked = True
                     DirectCast(f.frameSprd2.Controls(1), CheckBox).Checked = True
                 End If
             End Sub)
    End Sub

    <Fact>
    Public Sub RightClickShowsThePointAndChangesNothing()
        MakeTwoSpreadSurvey()
        ' An off-round coordinate shows the rounding to one decimal: 1200.26 appears as "1200.3".
        PhnX(12, 1) = 1200.26F
        ' Copies taken before plotting let the last three assertions prove that the clicks wrote
        ' nothing back.
        Dim x = PhnX.Clone(), t = ArrTm.Clone(), lay = PhnLay.Clone()
        Plot(Sub(f)
                 ' Geophone 12 of spread 1 is at about 1,200 m, where spread 2's forward shot point is.
                 RightClick(f, Spot(f, 1, 12, 1))
                 Assert.Contains("Geophone No: 12", f.lblGeoNum.Text)
                 Assert.Equal("1200.3", f.editOffset.Text)
                 Assert.Equal("800.00", f.editTime.Text)
                 Assert.Equal("2", f.editLayNum.Text)
                 ' The bottom edge of picTD at the same x hits the shot point rather than the
                 ' geophone, so the labels switch to shot A at 1,200.0 and the offset box is
                 ' hidden.
                 RightClick(f, New Drawing.Point(Spot(f, 1, 12, 1).X, f.picTD.ClientSize.Height))
                 Assert.Contains("Shot Sym: A", f.lblSprdNum.Text)
                 Assert.Equal("Offset: 1,200.0", f.lblOffset.Text)
                 Assert.False(f.editOffset.Visible)
             End Sub)
        Assert.Equal(x, PhnX)
        Assert.Equal(t, ArrTm)
        Assert.Equal(lay, PhnLay)
    End Sub

    <Fact>
    Public Sub RightClickAfterRegressionShowsForwardShotGeophonesAndShotPoints()
        MakeTwoSpreadSurvey()
        Plot(Sub(f)
                 ' The geophone's spot is read before the regression and must still pick geophone
                 ' 5 afterwards.
                 Dim phone = Spot(f, 1, 5, 1)
                 f.cmdRegress.PerformClick()
                 RightClick(f, phone)
                 Assert.Contains("Geophone No: 5", f.lblGeoNum.Text)
                 ' After a regression the point is shown in labels rather than edit boxes, the
                 ' time formatted as "#,##0.#0" and the layer taken from PhnLay.
                 Assert.Equal({"Offset: 500.0", "Arrival Time: " & ArrTm(5, 1, 1).ToString("#,##0.#0"), "Layer No: " & PhnLay(5, 1, 1)},
                              {f.lblOffset.Text, f.lblArrTime.Text, f.lblLayerNum.Text})
                 ' x = 0 on the bottom edge picks spread 1's shot A, at offset 0.
                 RightClick(f, New Drawing.Point(0, f.picTD.ClientSize.Height))
                 Assert.Contains("Shot Sym: A", f.lblSprdNum.Text)
                 Assert.Equal("Offset: 0.0", f.lblOffset.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub EditedTimeMovesThePointOnReplot()
        MakeTwoSpreadSurvey()
        Plot(Sub(f)
                 Dim before = Spot(f, 1, 12, 1)
                 RightClick(f, before)
                 f.editTime.Text = "600"
                 ' Replot must write the edited time back into ArrTm and redraw the point.
                 f.cmdReplot.PerformClick()
                 Assert.Equal(600, ArrTm(12, 1, 1))
                 Dim after = Spot(f, 1, 12, 1)
                 Assert.Equal(before.X, after.X)
                 ' The x stays, but a smaller time lies lower on the plot: y grows by more than 50
                 ' pixels, and the new spot is drawn.
                 Assert.True(after.Y > before.Y + 50)
                 Assert.True(Drawn(f, after))
             End Sub)
    End Sub

    <Fact>
    Public Sub LayersAssignedInSelectLayersAreUsedByRegression()
        MakeTwoSpreadSurvey()
        ' The default assignment is kept, then the survey is remade without one, so the layers
        ' regression uses must come from frmLayAssign.
        Dim assigned = DirectCast(PhnLay.Clone(), Integer(,,))
        MakeTwoSpreadSurvey(assign:=False)
        Plot(Sub(f)
                 ' The third pass reopens spread 1, whose form shows the layers assigned, and accepts them as shown.
                 For s = 1 To 3
                     ' pass and spread are copied per iteration so each lambda keeps its own
                     ' values; spread runs 1, 2, 1.
                     Dim pass = s, spread = If(s = 3, 1, s)
                     Answering(Sub() f.cmdSelLay.PerformClick(),
                               Expect(Of frmSelSpreads)(Sub(d)
                                                            ' The radio buttons of gbOptions are in spread
                                                            ' order, at index spread - 1.
                                                            DirectCast(d.gbOptions.Controls(spread - 1), RadioButton).Checked = True
                                                            d.cmdAccept.PerformClick()
                                                        End Sub),
                               Expect(Of frmLayAssign)(Sub(d)
                                                           For k = 1 To If(pass = 3, 0, 12)
                                                               For j = 1 To 2
                                                                   ' Row k is geophone k and column 2j holds shot j's
                                                                   ' layer, so columns 2 and 4 are filled.
                                                                   d.sprdLayAssign.Row = k : d.sprdLayAssign.Col = 2 * j
                                                                   d.sprdLayAssign.Text = CStr(assigned(k, j, spread))
                                                               Next
                                                           Next
                                                           ' No answers are given, so this accept must open no
                                                           ' further dialog.
                                                           Answering(Sub() d.cmdAccept.PerformClick())
                                                       End Sub))
                 Next
                 f.cmdRegress.PerformClick()
                 Assert.True(f.cmdResults.Enabled)
             End Sub)
        ' PhnLay must equal the default assignment exactly, so every layer typed in frmLayAssign
        ' was stored.
        Assert.Equal(assigned, PhnLay)
        For s = 1 To 2
            For line = 1 To 2
                ' Each spread's two regression lines must give about 600 for layer 1 and 2400 for
                ' layer 2.
                Assert.InRange(AppVel(s, line, 1), 590, 610)
                Assert.InRange(AppVel(s, line, 2), 2350, 2450)
            Next
        Next
    End Sub

    ''' <summary>The velocity column of the Results window, by shot symbol and layer.</summary>
    Private Shared Function ListedVelocities(ByVal f As frmRegResults) As Dictionary(Of String, Double)
        Dim result As New Dictionary(Of String, Double)
        ' Blank lines are skipped; the rest are split on runs of spaces, words 1 and 2 forming the
        ' key and word 3 the velocity. Words "x B 2 2400.5" give key "B2" and 2400.5; a repeated
        ' key keeps the later row.
        For Each row In f.txtOut.Lines.Where(Function(l) l.Trim() <> "")
            Dim w = row.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            result(w(1) & w(2)) = Double.Parse(w(3), Globalization.CultureInfo.InvariantCulture)
        Next
        Return result
    End Function

    <Fact>
    Public Sub ResultsListTheVelocitiesOfEachShot()
        ' Shot C, the reverse shot, is made faster (times x 0.8): 750 m/s over 3000 m/s. It comes
        ' after split shot B, whose two sides take two regression lines.
        MakeSurvey(1, 12, 100, "FLR", {600, 2400}, {0, 300})
        For k = 1 To 12
            ArrTm(k, 3, 1) *= 0.8F
        Next
        Plot(Sub(f)
                 f.cmdRegress.PerformClick()
                 Answering(Sub() f.cmdResults.PerformClick(),
                           Expect(Of frmRegResults)(Sub(r)
                                                        Dim v = ListedVelocities(r)
                                                        Assert.Equal(6, v.Count)
                                                        For Each shot In {"A", "B"}
                                                            Assert.InRange(v(shot & "1"), 590, 610)
                                                            Assert.InRange(v(shot & "2"), 2350, 2450)
                                                        Next
                                                        Assert.InRange(v("C1"), 740, 760)
                                                        Assert.InRange(v("C2"), 2950, 3050)
                                                        r.Close()
                                                    End Sub))
             End Sub)
    End Sub

    ''' <summary>The colours of the plot's pixels.</summary>
    Private Shared Function Pixels(ByVal f As frmPlotTD) As List(Of Integer)
        Dim bmp = DirectCast(f.picTD.Image, Drawing.Bitmap)
        ' Pixels are taken column by column, so two lists are equal only when every pixel of
        ' same-sized bitmaps matches.
        Return (From x In Enumerable.Range(0, bmp.Width) From y In Enumerable.Range(0, bmp.Height) Select bmp.GetPixel(x, y).ToArgb()).ToList()
    End Function

    <Fact>
    Public Sub NoLayerOneAsksForItsVelocityAndCancelKeepsThePlot()
        MakeTwoSpreadSurvey()
        For Each s In {1, 2}
            For k = 1 To 12
                For j = 1 To 2
                    ' Layer 1 is taken off every point, so regression has no points for it and
                    ' must ask for its velocity.
                    If PhnLay(k, j, s) = 1 Then PhnLay(k, j, s) = 0
                Next
            Next
        Next
        Plot(Sub(f)
                 ' The bitmap is captured before regressing so the Cancel can be shown to leave it
                 ' unchanged, pixel for pixel.
                 Dim shown = Pixels(f)
                 Answering(Sub() f.cmdRegress.PerformClick(), Expect(Of frmLay1Vel)(Sub(d) d.cmdCancel.PerformClick()))
                 f.Refresh()
                 Assert.Equal(shown, Pixels(f))
                 Assert.False(f.cmdResults.Enabled)
                 Answering(Sub() f.cmdRegress.PerformClick(), Expect(Of frmLay1Vel)(Sub(d)
                                                                                      d.editVel.Text = "500"
                                                                                      d.cmdOK.PerformClick()
                                                                                  End Sub))
                 Assert.True(f.cmdResults.Enabled)
             End Sub)
        ' The typed 500 is used as layer 1's velocity as it stands, while layer 2 still comes from
        ' regression.
        Assert.Equal(500, AppVel(1, 1, 1))
        Assert.InRange(AppVel(1, 1, 2), 2350, 2450)
    End Sub

    <Fact>
    Public Sub FiveLayersPlotWithoutError()
        MakeFiveLayerSurvey()
        Plot(Sub(f)
                 ' No answers are given, so neither the regression nor the repaint may open a
                 ' dialog.
                 Answering(Sub()
                               f.cmdRegress.PerformClick()
                               f.Refresh()
                           End Sub)
                 ' The repainted plot must hold some DarkOrange pixel, and layer 5's velocity must
                 ' come out near 4800.
                 Assert.Contains(Drawing.Color.DarkOrange.ToArgb(), Pixels(f))
                 Assert.InRange(AppVel(1, 1, 5), 4700, 4900)
             End Sub)
    End Sub
End Class
