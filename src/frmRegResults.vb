''' <summary>
''' Shows the regression results (apparent velocity, intercept time and correlation coefficient for
''' each spread, selected shot and layer) as a fixed-width text table when the form loads, and
''' prints the same table. Both the screen table and the printed page read the shared arrays in the
''' same order, indexing values by regression line number rather than by raw shot number. The print
''' button runs the print document once per requested copy. Each PrintPage event redraws the headers
''' and then continues the rows, with RowsPrinted carrying the position from one page event to the
''' next.
''' </summary>
Public Class frmRegResults
    Private Sub frmRegResults_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The two buttons sit half a button width apart and are centred as a pair. With a form
        ' width of 400 and buttons 100 wide, Print gets Left 75 and Close gets Left 225.
        cmdPrnt.Left = (Me.Width / 2) - (1.25 * cmdPrnt.Width)
        cmdClose.Left = (Me.Width / 2) + (0.25 * cmdClose.Width)


        ' Only "E" selects feet; any other value of Units gives metric labels.
        If Units = "E" Then
            Me.lblAppVel.Text = "App. Vel. (ft/s)"
        Else
            Me.lblAppVel.Text = "App. Vel. (m/s)"
        End If

        Dim s As String
        Dim sid As Integer
        Dim i As Integer , i1 As Integer, j As Integer
        ' The text is built across all spreads and assigned once at the end. Each spread restarts
        ' its regression line counter at zero.
        For sid = 1 To nSprds
            i1 = 0
            For i = 1 To nShts(sid)
                ' i1 follows the regression's line numbers, not the raw shot number: one per
                ' selected shot, plus one after a split shot for its right-hand line, which is not
                ' listed; for example, with shots 1 and 3 selected, shot 3 is read at index 2.
                If SelSprds(sid, i) = 1 Then
                    i1 = i1 + 1
                    For j = 1 To nLay
                        ' Each row is one spread/shot/layer combination. Numeric fields are
                        ' left-padded to fixed widths so the columns line up in a monospaced box.
                        s &= "   " & SprdSym(sid) & "       " & ShtSym(i, sid) & "      " & _
                                j.ToString & "      " & _
                                AppVel(sid, i1, j).ToString("##,##0.0").PadLeft(8, " "c) & "         " & _
                                Ti(sid, i1, j).ToString("##0.0").PadLeft(5, " "c) & "        " & _
                                R(sid, i1, j).ToString("0.0##").PadLeft(5, " "c) & vbCrLf

                    Next
                    If ShtType(i, sid) = "L" Then i1 = i1 + 1
                End If
            Next


        Next
        txtOut.Text = s
    End Sub


    Private Sub cmdPrnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrnt.Click
        ' A fresh PrinterSettings is assigned on every click, so the dialog opens on the default
        ' printer rather than the last choice.
        PrintDialog.AllowPrintToFile = False
        PrintDialog.AllowSelection = False
        PrintDialog.AllowSomePages = False
        PrintDialog.PrinterSettings = New System.Drawing.Printing.PrinterSettings
        Dim n As Short, iCopy As Short
        Dim Result As DialogResult = PrintDialog.ShowDialog()
        Try
            If Result = DialogResult.OK Then
                ' Each copy prints the whole document again. This relies on RowsPrinted being back
                ' at zero after the previous copy's last page.
                iCopy = PrintDialog.PrinterSettings.Copies
                PrintDoc.PrinterSettings.PrinterName = PrintDialog.PrinterSettings.PrinterName
                For n = 1 To iCopy
                    PrintDoc.Print()
                Next
            ElseIf Result = DialogResult.Cancel Then
                Return
            End If
        Catch e2 As System.Exception
            ' Any exception raised while printing is reported in a message box rather than ending
            ' the program.
            MessageBox.Show("Print operation failed!" & vbCrLf & e2.Message, "Printing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The print document raises this event once per page, and raises it again while HasMorePages
    ''' is set to True.
    ''' </summary>
    Private Sub PrintDoc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDoc.PrintPage
        PrntRegressResults(e)
    End Sub
    ' Table rows already printed on earlier pages of this copy.
    Private RowsPrinted As Integer

    Private Sub PrntRegressResults(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim PW As Single, PH As Single
        Dim MarginX As Single, MarginY As Single
        Dim PrintTxt As String
        Dim HdrFont As New Font("Arial", 14, FontStyle.Bold)
        Dim ColHdrFont As New Font("Arial", 12, FontStyle.Underline)
        Dim DataFont As New Font("Arial", 10, FontStyle.Regular)
        Dim X As Single, Y As Single
        Dim wcol As Single, MarginBottom As Single
        Dim sliceHt As Single
        Dim SprdNum As Short, ShotNum As Short
        Dim Lay As Short
        Dim iShot As Short
        Dim Row As Integer
        MarginX = 1
        X = 1
        MarginY = 1
        MarginBottom = 1
        ' All coordinates below are in inches, so each margin value of 1 means one inch. PaperSize
        ' reports its size in hundredths of an inch, hence the division by 100.
        e.Graphics.PageUnit = GraphicsUnit.Inch
        e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        PrintDoc.DefaultPageSettings.Landscape = False
        With PrintDoc.DefaultPageSettings.PaperSize
            ' X and MarginBottom serve here as the right and bottom margins before X becomes a drawing
            ' position; Letter (850 wide) gives 8.5 - 1 - 1 = 6.5 in.
            PW = (.Width / 100) - MarginX - X
            PH = (.Height / 100) - MarginY - MarginBottom
        End With
        PrintTxt = "Results of Regression Analysis"
        Dim SzHdr As SizeF = e.Graphics.MeasureString(PrintTxt, HdrFont)
        ' The title is centred over the printable width and followed by a gap of two title line
        ' heights.
        X = MarginX + ((PW - SzHdr.Width) / 2)
        Y = MarginY
        e.Graphics.DrawString(PrintTxt, HdrFont, Brushes.Black, X, Y)
        Y = MarginY + (SzHdr.Height * 2)

        ' The printable width is split into six equal columns; 6.5 in gives about 1.08 in per
        ' column. Every cell is centred in its column at MarginX + k*wcol + (wcol - textWidth)/2.
        wcol = PW / 6
        PrintTxt = "Spread"
        SzHdr = e.Graphics.MeasureString(PrintTxt, ColHdrFont)
        X = MarginX + ((wcol - SzHdr.Width) / 2)
        e.Graphics.DrawString(PrintTxt, ColHdrFont, Brushes.Black, X, Y)

        PrintTxt = "Shot"
        SzHdr = e.Graphics.MeasureString(PrintTxt, ColHdrFont)
        X = MarginX + wcol + ((wcol - SzHdr.Width) / 2)
        e.Graphics.DrawString(PrintTxt, ColHdrFont, Brushes.Black, X, Y)


        PrintTxt = "Layer"
        SzHdr = e.Graphics.MeasureString(PrintTxt, ColHdrFont)
        X = MarginX + (2 * wcol) + ((wcol - SzHdr.Width) / 2)
        e.Graphics.DrawString(PrintTxt, ColHdrFont, Brushes.Black, X, Y)

        If Units = "E" Then
            PrintTxt = "Vapp(ft/s)"
        Else
            PrintTxt = "Vapp(m/s)"
        End If
        SzHdr = e.Graphics.MeasureString(PrintTxt, ColHdrFont)
        X = MarginX + (3 * wcol) + ((wcol - SzHdr.Width) / 2)
        e.Graphics.DrawString(PrintTxt, ColHdrFont, Brushes.Black, X, Y)


        If Units = "E" Then
            PrintTxt = "Intrcpt(ms)"
        Else
            PrintTxt = "Intrcpt(ms)"
        End If
        SzHdr = e.Graphics.MeasureString(PrintTxt, ColHdrFont)
        X = MarginX + (4 * wcol) + ((wcol - SzHdr.Width) / 2)
        e.Graphics.DrawString(PrintTxt, ColHdrFont, Brushes.Black, X, Y)


        PrintTxt = "Corr Coeff"
        SzHdr = e.Graphics.MeasureString(PrintTxt, ColHdrFont)
        X = MarginX + (5 * wcol) + ((wcol - SzHdr.Width) / 2)
        e.Graphics.DrawString(PrintTxt, ColHdrFont, Brushes.Black, X, Y)

        ' With the page unit set to inches, GetHeight returns the line height in inches. That
        ' height is the row step used below.
        sliceHt = DataFont.GetHeight(e.Graphics)
        Y = Y + (sliceHt * 1.2)
        For SprdNum = 1 To nSprds
            iShot = 0
            For ShotNum = 1 To nShts(SprdNum)
                If SelSprds(SprdNum, ShotNum) = 1 Then
                    iShot = iShot + 1
                    ' Values are read with iShot, the regression line number, to match the screen
                    ' table.
                    For Lay = 1 To NLay
                        ' Rows of earlier pages are passed over, and a row that does not fit above
                        ' the bottom margin starts the next page.
                        Row = Row + 1
                        If Row <= RowsPrinted Then Continue For
                        ' The second test makes sure at least one row is drawn on every page, so a
                        ' page too short for a single row cannot loop forever. On 11 in paper the
                        ' rows must end above MarginY + PH = 1 + 9 = 10 in.
                        If Y + sliceHt > MarginY + PH And Row > RowsPrinted + 1 Then
                            RowsPrinted = Row - 1
                            e.HasMorePages = True
                            ' The jump skips the reset of RowsPrinted, so the next page event
                            ' resumes after the last row drawn here, and goes straight to
                            ' releasing the fonts.
                            GoTo PageDone
                        End If
                        PrintTxt = SprdSym(SprdNum)
                        SzHdr = e.Graphics.MeasureString(PrintTxt, DataFont)
                        X = MarginX + ((wcol - SzHdr.Width) / 2)
                        e.Graphics.DrawString(PrintTxt, DataFont, Brushes.Black, X, Y)

                        PrintTxt = ShtSym(ShotNum, SprdNum)
                        SzHdr = e.Graphics.MeasureString(PrintTxt, DataFont)
                        X = MarginX + wcol + ((wcol - SzHdr.Width) / 2)
                        e.Graphics.DrawString(PrintTxt, DataFont, Brushes.Black, X, Y)

                        SzHdr = e.Graphics.MeasureString(Str(Lay), DataFont)
                        X = MarginX + (2 * wcol) + ((wcol - SzHdr.Width) / 2)
                        e.Graphics.DrawString(Lay.ToString("#"), DataFont, Brushes.Black, X, Y)

                        ' The velocity uses the same format as the on-screen table.
                        PrintTxt = AppVel(SprdNum, iShot, Lay).ToString("##,##0.0")
                        SzHdr = e.Graphics.MeasureString(PrintTxt, DataFont)
                        X = MarginX + (3 * wcol) + ((wcol - SzHdr.Width) / 2)
                        e.Graphics.DrawString(PrintTxt, DataFont, Brushes.Black, X, Y)

                        PrintTxt = Ti(SprdNum, iShot, Lay).ToString("###0.#0")
                        SzHdr = e.Graphics.MeasureString(PrintTxt, DataFont)
                        X = MarginX + (4 * wcol) + ((wcol - SzHdr.Width) / 2)
                        e.Graphics.DrawString(PrintTxt, DataFont, Brushes.Black, X, Y)

                        PrintTxt = R(SprdNum, iShot, Lay).ToString("0.##0")
                        SzHdr = e.Graphics.MeasureString(PrintTxt, DataFont)
                        X = MarginX + (5 * wcol) + ((wcol - SzHdr.Width) / 2)
                        e.Graphics.DrawString(PrintTxt, DataFont, Brushes.Black, X, Y)

                        ' Each row advances by exactly one line height.
                        Y = Y + sliceHt


                    Next
                    ' This mirrors the screen loop, keeping iShot aligned with the regression line
                    ' numbers when a shot has a right-hand line.
                    If ShtType(ShotNum, SprdNum) = "L" Then iShot = iShot + 1
                End If

            Next
            ' A blank line separates spreads, but only when this spread reached the current page.
            ' This keeps already-printed spreads from pushing the first rows of a continuation
            ' page down.
            If Row > RowsPrinted Then Y = Y + sliceHt
        Next
        ' The last page done, the next copy starts again at the first row.
        RowsPrinted = 0
PageDone:
        ' The three fonts are created on every page event and released on both exits, the normal
        ' end and the page-break jump.
        HdrFont.Dispose()
        ColHdrFont.Dispose()
        DataFont.Dispose()
    End Sub

End Class
