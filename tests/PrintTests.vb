''' <summary>
''' Every Print command, printed to the CUPS PDF printer that the README sets up as the default:
''' each print must leave a new PDF in that printer's output folder, ~/PDF.
''' </summary>
Public Class PrintTests
    Private Shared ReadOnly PdfFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    ''' <summary>Runs print, answering its dialogs, then waits up to 30 s for a new PDF of more than an empty page; returns its text.</summary>
    Private Shared Function Printed(ByVal print As Action, ByVal ParamArray answers As Action(Of Form)()) As String
        IO.Directory.CreateDirectory(PdfFolder)
        Dim before = IO.Directory.GetFiles(PdfFolder)
        Answering(print, answers)
        Dim made As New List(Of String)
        For i = 1 To 120
            Threading.Thread.Sleep(250)
            made = IO.Directory.GetFiles(PdfFolder).Except(before).ToList()
            If made.Count > 0 Then Exit For
        Next
        Assert.NotEmpty(made)
        Threading.Thread.Sleep(1000)
        Dim pdf = IO.File.ReadAllText(made(0), Text.Encoding.GetEncoding(28591))
        Assert.InRange(pdf.Length, 4000, Integer.MaxValue)
        Return pdf
    End Function

    ''' <summary>An answer for Mono's page setup or print dialog, titled title: landscape or copies if asked, then OK.</summary>
    Private Shared Function PrintingDialog(ByVal title As String, Optional ByVal landscape As Boolean = False, Optional ByVal copies As Integer = 1) As Action(Of Form)
        Return Sub(f)
                   Assert.Equal(title, f.Text)
                   If landscape Then DirectCast(f.Controls.Find("radio_landscape", True)(0), RadioButton).Checked = True
                   ' The print dialog's only number box is its copy count.
                   If copies > 1 Then Descendants(f).OfType(Of NumericUpDown)().Single().Value = copies
                   f.AcceptButton.PerformClick()
               End Sub
    End Function

    Private Shared Function Descendants(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(child) {child}.Concat(Descendants(child)))
    End Function

    ''' <summary>An answer for frmAxesDim: axes of x by y inches, then OK.</summary>
    Private Shared Function Axes(ByVal x As String, ByVal y As String) As Action(Of Form)
        Return Expect(Of frmAxesDim)(Sub(d)
                                         d.editXAxis.Text = x : d.editYAxis.Text = y
                                         d.cmdOK.PerformClick()
                                     End Sub)
    End Function

    <Fact>
    Public Sub PrintCurveMakesAPdf()
        MakeFiveLayerSurvey()
        PlotTests.Plot(Sub(f)
                           f.cmdRegress.PerformClick()
                           Printed(Sub() f.cmdPrint.PerformClick(), Axes("7.5", "4"), PrintingDialog("Page Setup"),
                                                         Message("will not fit", DialogResult.Yes), PrintingDialog("Print"))
                       End Sub)
    End Sub

    <Fact>
    Public Sub CancelInAxesDimPrintsNothing()
        MakeTwoSpreadSurvey()
        ' Printing is reached only through the page setup and print dialogs, which Answering would report.
        PlotTests.Plot(Sub(f) Answering(Sub() f.cmdPrint.PerformClick(), Expect(Of frmAxesDim)(Sub(d) d.cmdCancel.PerformClick())))
        Assert.Equal(0, ChkErr)
    End Sub

    <Fact>
    Public Sub RegressionResultsPrintOnAsManyPagesAsTheirRowsNeed()
        ' Five spreads of three shots over five layers: 75 rows, more than one page holds (under Mono,
        ' whose text measures in points, a page holds a single row: see the README).
        MakeSurvey(5, 12, 100, "FLR", {300, 600, 1200, 2400, 4800}, {0, 416.67, 791.67, 1062.5, 1260.42})
        PlotTests.Plot(Sub(f)
                           f.cmdRegress.PerformClick()
                           Answering(Sub() f.cmdResults.PerformClick(),
                                     Expect(Of frmRegResults)(Sub(r)
                                                                  Dim pdf = Printed(Sub() r.cmdPrnt.PerformClick(), PrintingDialog("Print"))
                                                                  Assert.Matches("/Count ([2-9]|\d\d)", pdf)
                                                                  r.Close()
                                                              End Sub))
                       End Sub)
    End Sub

    ''' <summary>Runs SIP from the main window on a one-spread survey (exit point 3, so both plots open), then hands frmRunSIP to act.</summary>
    Private Shared Sub AfterRunSip(ByVal act As Action(Of frmRunSIP))
        MakeSurvey(1, 12, 100, "FLR", {600, 2400}, {0, 300})
        RunSipTests.RunSip(3, False, act)
    End Sub

    <Fact>
    Public Sub RunSipListingPrintsOnLandscapeLegal()
        AfterRunSip(Sub(run)
                        Dim pdf = Printed(Sub() run.cmdPrint.PerformClick(), Message("landscape", DialogResult.Yes), Axes("5", "3.5"), PrintingDialog("Print", copies:=2))
                        Assert.Contains("/MediaBox [0 0 1008 612]", pdf)
                        Assert.Equal(2, run.PrintDoc.PrinterSettings.Copies)
                    End Sub)
    End Sub

    <Fact>
    Public Sub SipPlotsPrintPdfs()
        AfterRunSip(Sub(run)
                        Answering(Sub() run.cmdPltTD.PerformClick(),
                                  Expect(Of frmSipTD)(Sub(f)
                                                          f.Refresh()
                                                          Printed(Sub() f.cmdPrint.PerformClick(), Axes("8", "5"),
                                                                                        PrintingDialog("Page Setup", landscape:=True), PrintingDialog("Print", copies:=2))
                                                          Assert.Equal(2, f.PrintDoc.PrinterSettings.Copies)
                                                          f.Close()
                                                      End Sub))
                        Answering(Sub() run.cmdPltSec.PerformClick(),
                                  Expect(Of frmModSec)(Sub(f)
                                                           f.Refresh()
                                                           Printed(Sub() f.cmdPrint.PerformClick(), Axes("5", "3.5"),
                                                                                         PrintingDialog("Page Setup"), PrintingDialog("Print", copies:=2))
                                                           Assert.Equal(2, f.PrintDoc.PrinterSettings.Copies)
                                                           f.Close()
                                                       End Sub))
                    End Sub)
    End Sub
End Class
