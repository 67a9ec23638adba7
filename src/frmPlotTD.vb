' Draws traveltime-versus-distance curves for the selected spread and shot pairs in a picture box,
' lets a right click show or edit one point, fits per-layer least-squares lines and prints the
' plot. The data come from shared arrays defined outside this class (PhnX, SpX, ArrTm, PhnLay,
' SelSprds, ShtType), which the edit boxes here write into. Paint draws the two axes first because
' they set MinDist, OffsetRange and MaxTime, which TD_ScrnPlot, ReplotPts and the print routine
' divide by to place every point. TD_ScrnPlot and ReplotPts store each drawn point's pixel
' position in GeoXY and SpXY for the mouse hit test. RegressionComputed chooses between drawing
' raw picks and drawing the fitted segments from Regression, and the global ChkErr carries failure
' back from dialogs, from Regression and from ReplotPts.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing

Public Class frmPlotTD
    ''' <summary>
    ''' Spread, shot and geophone indices of the last right-clicked geophone. The three edit-box
    ''' handlers write into PhnX, ArrTm and PhnLay at these indices, so until a geophone has been
    ''' clicked they are all 0.
    ''' </summary>
    Dim HitSprd, HitShot, HitPhn As Integer
    ''' <summary>
    ''' Pixel position of each shot marker on the picture box, indexed (spread, shot, 1 for x or 2
    ''' for y). TD_ScrnPlot reallocates it on every draw, so entries for pairs that were not drawn
    ''' stay 0.
    ''' </summary>
    Dim SpXY(,,) As Integer
    ''' <summary>
    ''' Pixel position of each drawn pick, indexed (spread, geophone, shot, 1 for x or 2 for y).
    ''' Only picks with a nonzero arrival time on a selected pair are set; every other entry is 0
    ''' after the reallocation in TD_ScrnPlot.
    ''' </summary>
    Dim GeoXY(,,,) As Integer
    ''' <summary>
    ''' Top of the time axis in ms, set by DrawTimeAxis from GetMaxTime; a time t is drawn at the
    ''' fraction t / MaxTime of the plot height above the bottom edge.
    ''' </summary>
    Dim MaxTime As Single
    ''' <summary>
    ''' Largest and smallest position of any geophone or shot on the selected pairs, set by
    ''' DrawDistanceAxis; a point at MinDist lands on the left edge of the plot and one at MaxDist
    ''' on the right edge.
    ''' </summary>
    Dim MaxDist As Single
    Dim MinDist As Single
    ''' <summary>
    ''' MaxDist minus MinDist, the divisor of every x mapping on screen and on paper.
    ''' </summary>
    Dim OffsetRange As Single
    ''' <summary>
    ''' Milliseconds per time-axis tick. DrawTimeAxis fixes it at 10 and TD_PrntPlot reuses it, so
    ''' printed and screen axes share their tick spacing.
    ''' </summary>
    Dim TimeScale As Single
    ''' <summary>
    ''' Distance covered by one of the 10 distance-axis intervals, OffsetRange / 10.
    ''' </summary>
    Dim DistScale As Single
    ''' <summary>
    ''' Fitted slope, in ms per distance unit, for each spread, regression line and layer. The
    ''' middle index is the line counter that Regression advances once for a forward or reverse shot
    ''' and twice for a split shot.
    ''' </summary>
    Dim xslope(,,) As Single
    ''' <summary>
    ''' Fitted time at zero distance from the shot, for each spread, line and layer.
    ''' </summary>
    Dim Intercept(,,) As Single
    ''' <summary>
    ''' Distance at which a layer's fitted line meets the previous layer's line, 0 for layer 1. For
    ''' forward shots and the right half of split shots it stays a distance from the shot; for
    ''' reverse shots and the left half it is turned into an absolute position, which is why the
    ''' plotting code adds SpX only in the first two cases.
    ''' </summary>
    Dim Xcross(,,) As Single
    ''' <summary>
    ''' Time at that crossover; the plotting code uses it as the end of each segment.
    ''' </summary>
    Dim Tcross(,,) As Single
    Dim No1stLayVel() As Boolean
    Dim SelectLayers As Boolean
    ''' <summary>
    ''' True once Regression has finished. TD_ScrnPlot, TD_PrntPlot and the mouse handler then draw
    ''' fitted segments and read-only point details instead of raw picks and edit boxes.
    ''' </summary>
    Dim RegressionComputed As Boolean
    ''' <summary>
    ''' Set by TD_PrntPlot: True in portrait, where a data summary frame is printed below the plot,
    ''' and False in landscape, where the page ends after the plot.
    ''' </summary>
    Dim WriteReport As Boolean
    ''' <summary>
    ''' Window caption assembled in the Load handler from the selected pairs.
    ''' </summary>
    Dim TitleMsg As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Builds the caption from the selected spread and shot pairs and lays out the five
    ''' point-detail panels in a row above panGeoStatus. Both the regression and the layer-selection
    ''' flags start False, so the first paint shows raw picks.
    ''' </summary>
    Private Sub frmPlotTD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim iSh, iSp As Integer

        TitleMsg = "TD Curve: "

        ' SelSprds is indexed (spread, shot) but ShtSym is indexed (shot, spread). Each selected
        ' pair appends text such as "Sprd-2; Shot-A;" when spread 2's shot symbol is A.
        For iSp = 1 To SRIM.nSprds
            For iSh = 1 To nShts(iSp)
                If SelSprds(iSp, iSh) = 1 Then
                    TitleMsg &= "Sprd-" & iSp.ToString & _
                        "; Shot-" & ShtSym(iSh, iSp) & ";"
                End If
            Next iSh
        Next iSp

        RegressionComputed = False
        SelectLayers = False

        ' Centres lblFor on the picture box's left edge and lblRev on its right edge.
        lblFor.Left = CInt(picTD.Left - lblFor.Width / 2)
        lblRev.Left = CInt(picTD.Left + picTD.Width - lblRev.Width / 2)
        Me.Text = TitleMsg
        ' Each of the five panels gets a fifth of panGeoStatus's width, and they are placed edge
        ' to edge from its left side: a 500-pixel status bar gives 100-pixel panels at offsets 0,
        ' 100, 200, 300 and 400.
        panSprdNum.Width = CInt(panGeoStatus.Width / 5)
        panGeoNum.Width = panSprdNum.Width
        panOffset.Width = panSprdNum.Width
        panArrTime.Width = panSprdNum.Width
        panLayerNum.Width = panSprdNum.Width
        panSprdNum.Left = panGeoStatus.Left
        panGeoNum.Left = panSprdNum.Left + panSprdNum.Width
        panOffset.Left = panGeoNum.Left + panGeoNum.Width
        panArrTime.Left = panOffset.Left + panOffset.Width
        panLayerNum.Left = panArrTime.Left + panArrTime.Width
        ' The row sits one status-bar height above panGeoStatus.
        panSprdNum.Top = panGeoStatus.Top - panGeoStatus.Height
        panGeoNum.Top = panSprdNum.Top
        panOffset.Top = panSprdNum.Top
        panArrTime.Top = panSprdNum.Top
        panLayerNum.Top = panSprdNum.Top
        ' Each label fills its panel so the text set by the mouse handler has the full panel
        ' width.
        lblSprdNum.Width = panSprdNum.Width
        lblGeoNum.Width = panGeoNum.Width
        lblOffset.Width = panOffset.Width
        lblArrTime.Width = panArrTime.Width
        lblLayerNum.Width = panLayerNum.Width

    End Sub


    ''' <summary>
    ''' The axes are drawn straight onto the form through CreateGraphics, so they vanish on the next
    ''' repaint and are redrawn here every time. They come before TD_ScrnPlot because
    ''' DrawDistanceAxis sets MinDist and OffsetRange and DrawTimeAxis sets MaxTime, which
    ''' TD_ScrnPlot divides by. Any exception is shown in a message box instead of leaving the paint
    ''' event.
    ''' </summary>
    Private Sub PlotTD1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        Try
            'Draw axes
            DrawTimeAxis()
            DrawDistanceAxis()
            'Plot curves and shot point onto plotting canvas
            TD_ScrnPlot()
        Catch ex As Exception
            MessageBox.Show("Plot operation failed!  Form incomplete." & ControlChars.CrLf & ex.Message, _
                    "Plotting Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' One handler for all six buttons, branching on which button raised the event. Every branch
    ''' except Close first hides the point-detail panels, so details of an earlier click are not
    ''' left on screen.
    ''' </summary>
    Private Sub ButtonClickHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) _
              Handles cmdPrint.Click, cmdClose.Click, cmdSelLay.Click, cmdReplot.Click, cmdRegress.Click, _
              cmdResults.Click

        ' Shows the spread-selection dialog, then the layer-assignment dialog. A nonzero ChkErr
        ' after the first dialog abandons the action, and the flag is reset so later actions start
        ' clean. Nothing is redrawn here, so new assignments appear after Replot or Regress.
        If sender Is cmdSelLay Then
            TurnOffPanels()
            SelectLayers = True
            'Retrieve which spreads have been selected for the plot
            Dim frmSelectSp As New frmSelSpreads
            frmSelectSp.ShowDialog()
            If ChkErr <> 0 Then
                ChkErr = 0
                Exit Sub
            End If
            'Retrieve data for each spread needed to plat traveltime curves
            If ChkErr = 0 Then
                Dim frmLayAssignform As New frmLayAssign
                frmLayAssignform.ShowDialog()
            End If

        ElseIf sender Is cmdReplot Then
            ' RegressionComputed is cleared before drawing so TD_ScrnPlot draws raw picks,
            ' including values changed in the edit boxes, and the buttons return to their state
            ' before any regression.
            TurnOffPanels()
            RegressionComputed = False
            TD_ScrnPlot()
            cmdRegress.Enabled = True
            RegressionComputed = False
            cmdResults.Enabled = False
            cmdPrint.Enabled = True

        ElseIf sender Is cmdRegress Then
            ' Regression is refused when any selected pair has no geophone with a layer number.
            ' For a 12-geophone spread, 12 zeros in PhnLay give nUnassigned = 12 = nPhns and stop
            ' here; a single assigned geophone is enough to pass this test.
            TurnOffPanels()

            'Determine if layer numbers have been assigned
            Dim nUnassigned As Integer = 0
            Dim iSh, iSp, iPh As Integer
            For iSp = 1 To nSprds
                For iSh = 1 To nShts(iSp)
                    If SelSprds(iSp, iSh) = 1 Then
                        ' The count restarts for each pair, so one pair's zeros do not carry into
                        ' the next.
                        nUnassigned = 0
                        For iPh = 1 To nPhns(iSp)
                            If PhnLay(iPh, iSh, iSp) = 0 Then nUnassigned = nUnassigned + 1
                        Next iPh
                        If nUnassigned = nPhns(iSp) Then
                            MessageBox.Show("Layer numbers have not been assigned to travel times" & _
                            " of spread!" & iSp.ToString & ".  Regression cannot be performed.", _
                            "Missing Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                    End If
                Next iSh
            Next iSp

            ' Regression reports failure through ChkErr and otherwise sets RegressionComputed
            ' itself, so TD_ScrnPlot then draws the fitted segments. A failure in ReplotPts inside
            ' TD_ScrnPlot also sets ChkErr, which is checked next.
            Regression()
            If ChkErr <> 0 Then
                ChkErr = 0
                Exit Sub
            End If
            TD_ScrnPlot()
            If ChkErr <> 0 Then
                ChkErr = 0
                Exit Sub
            End If
            RegressionComputed = True
            cmdResults.Enabled = True

        ElseIf sender Is cmdResults Then
            ' The results dialog is modal; afterwards Results stays disabled until another
            ' regression enables it.
            Dim frmResultsform As New frmRegResults
            TurnOffPanels()
            frmResultsform.ShowDialog()

            cmdResults.Enabled = False

        ElseIf sender Is cmdPrint Then
            TurnOffPanels()
            ' PlotType is set before the axes dialog opens, and a nonzero ChkErr from that dialog
            ' cancels printing.
            PlotType = "TD"
            Dim FrmAxesDimform As New frmAxesDim
            FrmAxesDimform.ShowDialog()
            If ChkErr <> 0 Then
                ChkErr = 0
                Exit Sub
            Else
                Try
                    Dim PageResult As DialogResult
                    Dim PrintResult As DialogResult
                    Dim answer As DialogResult
                    Dim Copies As Integer
                    Dim Counter As Integer
                    'page setup = unnecessary unless user desires modifications to specific printer settings
                    PageSetupDialog.PageSettings = PrintDoc.DefaultPageSettings
                    PageResult = PageSetupDialog.ShowDialog
                    If PageResult = DialogResult.OK Then
                        PrintDoc.DefaultPageSettings = PageSetupDialog.PageSettings
                    ElseIf PageResult = DialogResult.Cancel Then
                        Exit Sub
                    End If
                    ' Five inches is the distance-axis length TD_PrntPlot uses in portrait, so a
                    ' longer axis with portrait paper is confirmed first.
                    If PrintDoc.DefaultPageSettings.Landscape = False And xAxisIN > 5 Then
                        answer = MessageBox.Show("The selected length for the distance axis will not fit on " & _
                            "the paper in portrait mode properly. Do you wish to continue?", "", _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If answer = DialogResult.No Then Exit Sub
                    End If

                    PrintDialog.AllowPrintToFile = False : PrintDialog.AllowSelection = False
                    PrintDialog.AllowSomePages = False
                    ' A new PrinterSettings means the dialog opens on the default printer rather
                    ' than the last choice; only the printer name is then copied into PrintDoc.
                    PrintDialog.PrinterSettings = New PrinterSettings
                    PrintResult = PrintDialog.ShowDialog
                    If PrintResult = DialogResult.OK Then
                        Copies = PrintDialog.PrinterSettings.Copies()
                        PrintDoc.PrinterSettings.PrinterName = PrintDialog.PrinterSettings.PrinterName
                        ' Copies are produced by calling Print once per copy; each call raises
                        ' PrintPage, which draws one complete page.
                        For Counter = 1 To Copies
                            PrintDoc.Print()
                        Next Counter
                    ElseIf PrintResult = DialogResult.Cancel Then
                        Exit Sub
                    End If
                Catch ex As Exception
                    MessageBox.Show("Print file operation failed!" & ControlChars.CrLf & ex.Message, _
                     "Printing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If

        ElseIf sender Is cmdClose Then
            Me.Close()
        End If

    End Sub


    ''' <summary>
    ''' Each Print call raises this once; HasMorePages is never set, so every copy is a single page.
    ''' </summary>
    Private Sub PrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                    Handles PrintDoc.PrintPage
        TD_PrntPlot(e)
    End Sub


    ' True while a right click fills the edit boxes, whose rounded text must not be written back.
    Private Filling As Boolean

    ''' <summary>
    ''' Each change by the user writes straight into the shared arrays at the indices saved by the
    ''' last right-click. Val turns empty or non-numeric text into 0. Nothing is redrawn until Replot.
    ''' </summary>
    Private Sub editOffset_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editOffset.TextChanged
        ' PhnX is indexed only by geophone and spread, so an offset edit moves that geophone for
        ' every shot of the spread.
        If Not Filling Then PhnX(HitPhn, HitSprd) = Val(editOffset.Text)
    End Sub

    Private Sub editTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editTime.TextChanged
        ' ArrTm is per geophone, shot and spread. An empty box or 0 stores 0, which every plotting
        ' loop skips as a missing pick and which Regression leaves out of its sums.
        If Not Filling Then ArrTm(HitPhn, HitShot, HitSprd) = Val(editTime.Text)
    End Sub

    Private Sub editLayNum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editLayNum.TextChanged
        ' CInt rounds the number, so "2.6" stores layer 3. Layer 0 marks the pick as unassigned:
        ' it is drawn with a grey outline and left out of every fit.
        If Not Filling Then PhnLay(HitPhn, HitShot, HitSprd) = CInt(Val(editLayNum.Text))
    End Sub


    ''' <summary>
    ''' A right click looks for the drawn pick or shot marker within GeoHit pixels of the cursor,
    ''' using the pixel positions stored by the last draw. Before regression the detail panels show
    ''' editable offset, time and layer boxes; after it the same details appear as read-only label
    ''' text. Other mouse buttons do nothing.
    ''' </summary>
    Private Sub picTD_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTD.MouseDown

        Dim Gph, Shot, Spread As Integer
        ' Half-width of the square hit zone: a pick stored at (120, 80) matches clicks with X from
        ' 117 to 123 and Y from 77 to 83.
        Dim GeoHit As Integer = 3

        'Plot Traveltimes

        If (e.Button = MouseButtons.Right) Then

            If Not (RegressionComputed) Then
                panSprdNum.Visible = True
                panGeoNum.Visible = True
                panOffset.Visible = True
                panArrTime.Visible = True
                panLayerNum.Visible = True
                editOffset.Visible = True
                editTime.Visible = True
                editLayNum.Visible = True

                ' Every spread and shot is scanned, and Exit For leaves only the innermost loop,
                ' so scanning continues; when several points fall under the cursor, the last one
                ' scanned fills the panels.
                For Spread = 1 To nSprds
                    For Shot = 1 To nShts(Spread)
                        For Gph = 1 To nPhns(Spread)
                            If (e.X >= GeoXY(Spread, Gph, Shot, 1) - GeoHit And _
                                e.X <= GeoXY(Spread, Gph, Shot, 1) + GeoHit And _
                                e.Y >= GeoXY(Spread, Gph, Shot, 2) - GeoHit And _
                                e.Y <= GeoXY(Spread, Gph, Shot, 2) + GeoHit) Then

                                ' The indices must be stored before the edit boxes are filled, as
                                ' a later edit writes through HitSprd, HitShot and HitPhn. Filling keeps the
                                ' rounded text of the fill itself from being written back.
                                HitSprd = Spread : HitShot = Shot : HitPhn = Gph
                                lblSprdNum.Text = "  Spread Sym: " & SprdSym(Spread)
                                lblGeoNum.Text = "  Geophone No: " & Gph.ToString
                                lblSprdNum.Text = "  Spread Sym: " & SprdSym(Spread)
                                lblOffset.Text = "Offset:"
                                lblArrTime.Text = "Arrival Time:"
                                lblLayerNum.Text = "Layer No:"
                                Filling = True
                                editOffset.Text = PhnX(Gph, Spread).ToString("###0.0")
                                editTime.Text = ArrTm(Gph, Shot, Spread).ToString("###0.#0")
                                editLayNum.Text = PhnLay(Gph, Shot, Spread).ToString
                                Filling = False
                                Exit For
                            End If
                        Next Gph
                        If (e.X >= SpXY(Spread, Shot, 1) - GeoHit And _
                                e.X <= SpXY(Spread, Shot, 1) + GeoHit And _
                                e.Y >= SpXY(Spread, Shot, 2) - GeoHit And _
                                e.Y <= SpXY(Spread, Shot, 2) + GeoHit) Then
                            ' Shot points carry no arrival time and have nothing to edit, so, as
                            ' after regression, the labels show the shot position and layer 1 and
                            ' the edit boxes are hidden.
                            lblSprdNum.Text = "  Shot Sym: " & ShtSym(Shot, Spread)
                            lblGeoNum.Text = "  Geophone No: NA"

                            editOffset.Visible = False : editTime.Visible = False : editLayNum.Visible = False
                            ' SpX is indexed (shot, spread), the reverse of SpXY's order.
                            lblOffset.Text = "Offset: " & SpX(Shot, Spread).ToString("#,##0.0")
                            lblArrTime.Text = "Arrival Time: NA"
                            lblLayerNum.Text = "Layer No: 1"
                            Exit For
                        End If
                    Next Shot
                Next Spread
            ElseIf (RegressionComputed) Then
                panSprdNum.Visible = True
                panGeoNum.Visible = True
                panOffset.Visible = True
                panArrTime.Visible = True
                panLayerNum.Visible = True
                editOffset.Visible = False
                editTime.Visible = False
                editLayNum.Visible = False

                For Spread = 1 To nSprds
                    For Shot = 1 To nShts(Spread)
                        For Gph = 1 To nPhns(Spread)
                            If (e.X >= GeoXY(Spread, Gph, Shot, 1) - GeoHit And _
                                e.X <= GeoXY(Spread, Gph, Shot, 1) + GeoHit And _
                                e.Y >= GeoXY(Spread, Gph, Shot, 2) - GeoHit And _
                                e.Y <= GeoXY(Spread, Gph, Shot, 2) + GeoHit) Then

                                lblSprdNum.Text = "  Spread Sym: " & SprdSym(Spread)
                                lblGeoNum.Text = "  Geophone No: " & Gph.ToString
                                lblOffset.Text = "Offset: " & PhnX(Gph, Spread).ToString("#,##0.0")
                                lblArrTime.Text = "Arrival Time: " & ArrTm(Gph, Shot, Spread).ToString("#,##0.#0")
                                lblLayerNum.Text = "Layer No: " & PhnLay(Gph, Shot, Spread).ToString
                                Exit For
                            End If
                        Next Gph
                        If (e.X >= SpXY(Spread, Shot, 1) - GeoHit And _
                                e.X <= SpXY(Spread, Shot, 1) + GeoHit And _
                                e.Y >= SpXY(Spread, Shot, 2) - GeoHit And _
                                e.Y <= SpXY(Spread, Shot, 2) + GeoHit) Then
                            lblSprdNum.Text = "  Shot Sym: " & ShtSym(Shot, Spread)
                            lblGeoNum.Text = "  Geophone No: NA"
                            lblOffset.Text = "Offset: " & SpX(Shot, Spread).ToString("#,##0.0")
                            lblArrTime.Text = "Arrival Time: NA"
                            lblLayerNum.Text = "Layer No: 1"
                            Exit For
                        End If
                    Next Shot
                Next Spread
            End If

        End If

    End Sub


    ''' <summary>
    ''' Hides the five point-detail panels; the button handler calls it before each dialog or redraw
    ''' so the details of a previously clicked point are not left showing.
    ''' </summary>
    Private Sub TurnOffPanels()
        panSprdNum.Visible = False
        panGeoNum.Visible = False
        panOffset.Visible = False
        panArrTime.Visible = False
        panLayerNum.Visible = False
    End Sub


    ''' <summary>
    ''' Fits a least-squares line of arrival time against distance from the shot for each layer of
    ''' each selected pair, storing slope, intercept, apparent velocity 1000 / slope, the
    ''' correlation value and crossover points. It first rejects any layer from 2 upward with
    ''' exactly one pick, then asks for a first-layer velocity when some pair has no layer-1 pick.
    ''' Within a spread the line counter ir advances once for forward and reverse shots and twice
    ''' for split shots, and TD_ScrnPlot and TD_PrntPlot advance their counters identically. Any
    ''' exception sets ChkErr to 1 and shows a message.
    ''' </summary>
    Private Sub Regression()
        Try
            Dim MaxLayNum As Integer
            Dim ir As Integer
            Dim iSp, iSh, iPh, LayNum, LastLeftPhn, nSelPairs, LastLayNum As Integer
            Dim SpType As String
            Dim N, Ns As Integer
            Dim msg As String
            Dim rt, a, a1, d As Single
            Dim XAx1stLayFl As Boolean
            Dim r2, rxy, s2x, Sx, sy, syy, Tsum, Denom As Single
            Dim FrmNo1stLayVel As frmLay1Vel

            'Assure that at least two points are defined on all segments
            'of the time-distance curve.
            For iSp = 1 To nSprds
                For iSh = 1 To nShts(iSp)
                    If SelSprds(iSp, iSh) = 1 Then 'selected spread
                        'find the maximum layer number
                        MaxLayNum = -1
                        For iPh = 1 To nPhns(iSp)
                            If MaxLayNum <= PhnLay(iPh, iSh, iSp) _
                                        Then MaxLayNum = PhnLay(iPh, iSh, iSp)
                        Next iPh
                        'Check that there is at least two geophones for
                        'each segment
                        For LayNum = 2 To MaxLayNum
                            'Count number of phones which have been
                            'assigned layer number
                            N = 0
                            For iPh = 1 To nPhns(iSp)
                                If PhnLay(iPh, iSh, iSp) = LayNum Then
                                    N = N + 1
                                End If
                            Next iPh
                            ' One pick cannot define a line, so the message names the layer and
                            ' spread, ChkErr is set and nothing is computed. A layer with zero
                            ' picks is not rejected by this check.
                            If N = 1 Then
                                msg = "Only one point (time-distance pair) has been" & _
                                " assigned to layer " & Str(LayNum)
                                msg = msg & " for spread " & SprdSym(iSp) & _
                                    ". At least 2 points must be defined "
                                msg = msg & "on a segment in order to computed the" & _
                                " linear regression for that segment."
                                MsgBox(msg, MsgBoxStyle.Critical, "Warning")
                                ChkErr = 1 : Exit Sub
                            End If
                        Next LayNum
                    End If
                Next iSh
            Next iSp
            ' If any selected pair has no layer-1 pick, the velocity dialog is shown once, the
            ' remaining pairs are not examined, and XAx1stLayFl then makes every pair's layer-1
            ' line come from Lay1Vel instead of a fit.
            XAx1stLayFl = False
            'Define first layer velocity if segment not observed
            For iSp = 1 To nSprds
                For iSh = 1 To nShts(iSp)
                    If SelSprds(iSp, iSh) = 1 Then
                        N = 0
                        For iPh = 1 To nPhns(iSp)
                            If PhnLay(iPh, iSh, iSp) = 1 Then
                                N = N + 1
                            End If
                        Next iPh
                        If N = 0 Then
                            FrmNo1stLayVel = New frmLay1Vel
                            FrmNo1stLayVel.ShowDialog()
                            ' A nonzero ChkErr from the velocity dialog abandons the regression
                            ' before any result array is resized.
                            If ChkErr <> 0 Then Exit Sub
                            XAx1stLayFl = True
                            GoTo 100
                        End If
                    End If
                Next iSh
            Next iSp

100:
            'get dimensions for variable arrays
            N = 0 : nSelPairs = 0
            For iSp = 1 To nSprds
                For iSh = 1 To nShts(iSp)
                    If SelSprds(iSp, iSh) = 1 Then
                        If ShtType(iSh, iSp) = "L" Then
                            N = N + 1
                        End If
                        nSelPairs = nSelPairs + 1
                    End If
                Next iSh
            Next iSp
            ' ReDim discards the previous results. The third bound is nLay, so layer numbers in
            ' PhnLay must not exceed nLay.
            ReDim xslope(nSprds, nSelPairs + N, nLay)
            ReDim Intercept(nSprds, nSelPairs + N, nLay)
            ReDim Ti(nSprds, nSelPairs + N, nLay)
            ReDim R(nSprds, nSelPairs + N, nLay)
            ReDim AppVel(nSprds, nSelPairs + N, nLay)
            ReDim Xcross(nSprds, nSelPairs + N, nLay)
            ReDim Tcross(nSprds, nSelPairs + N, nLay)

            For iSp = 1 To nSprds

                'Initialize the regression line number
                'variable (ir)
                ir = 0
                For iSh = 1 To nShts(iSp)
                    If SelSprds(iSp, iSh) = 1 Then
                        'Get last layer number
                        LastLayNum = 0
                        For iPh = 1 To nPhns(iSp)
                            If LastLayNum < PhnLay(iPh, iSh, iSp) Then
                                LastLayNum = PhnLay(iPh, iSh, iSp)
                            End If
                        Next iPh

                        ' The shot type chooses the branch: F forward, L split, R reverse. A pair
                        ' with any other type is skipped and uses no line number.
                        SpType = ShtType(iSh, iSp)
                        '-----Forward Shot------------------------------------
                        If SpType = "F" Then
                            'Adjust the regression line number
                            ir = ir + 1
                            'Cycle through the layers
                            For LayNum = 1 To LastLayNum
                                ' The sums restart for each layer, since each layer gets its own
                                ' line.
                                Sx = 0 : sy = 0 : s2x = 0 : syy = 0
                                rxy = 0 : Tsum = 0 : Ns = 0
                                ' For layer 1, Ns starts at 1, which counts the shot point as a
                                ' pick at distance 0 and time 0. It adds nothing to the other
                                ' sums, so the layer-1 line is fitted through the picks plus the
                                ' origin.
                                If LayNum = 1 Then Ns = 1
                                For iPh = 1 To nPhns(iSp)
                                    ' Picks with a zero time or a zero layer are left out even
                                    ' when LayNum would otherwise match.
                                    If ArrTm(iPh, iSh, iSp) <> 0 And _
                                        PhnLay(iPh, iSh, iSp) <> 0 Then
                                        If PhnLay(iPh, iSh, iSp) = LayNum Then
                                            Ns = Ns + 1
                                            'Locate position relative to the shot
                                            'point.  Note that since this is a
                                            'forward shot, positions that are
                                            'less than the absolute value of
                                            'shot's absolute position (X-value)
                                            'will be negative.
                                            d = PhnX(iPh, iSp) - SpX(iSh, iSp)
                                            'Accumulate values for regression line
                                            Sx = Sx + d
                                            s2x = s2x + d * d
                                            'Accumulate vated for regression line
                                            rt = ArrTm(iPh, iSh, iSp)
                                            sy = sy + rt
                                            syy = syy + rt * rt
                                            rxy = rxy + d * rt
                                        End If
                                    End If
                                Next iPh
                                'Compute intercept and slope values
                                If LayNum = 1 And XAx1stLayFl = True Then
                                    a = 0 : a1 = 1000 / Lay1Vel : r2 = 1
                                Else
                                    ' Ordinary least squares for t = a + a1 * d. Worked layer-1
                                    ' case: picks at d = 10, t = 5 and d = 20, t = 10 plus the
                                    ' origin give Ns = 3, Sx = 30, s2x = 500, sy = 15, rxy = 250,
                                    ' so Denom = 1500 - 900 = 600, a = (7500 - 7500) / 600 = 0 and
                                    ' a1 = (750 - 450) / 600 = 0.5.
                                    Denom = Ns * s2x - Sx * Sx
                                    a = (sy * s2x - Sx * rxy) / Denom
                                    ' a1 is the slope. The r2 computed next is Pearson's r rather
                                    ' than its square, so it carries the slope's sign.
                                    a1 = (Ns * rxy - Sx * sy) / Denom
                                    'Compute regression coefficient
                                    r2 = (Ns * rxy - Sx * sy) / (Math.Sqrt(Denom) * Math.Sqrt(Ns * syy - sy * sy))
                                End If

                                'Set regression variables
                                R(iSp, ir, LayNum) = r2
                                xslope(iSp, ir, LayNum) = a1
                                ' Apparent velocity in distance units per second from a slope in
                                ' ms per unit: a slope of 0.5 gives 2000. Forward shots keep the
                                ' sign, so a negative slope gives a negative velocity.
                                AppVel(iSp, ir, LayNum) = 1000 / a1
                                Intercept(iSp, ir, LayNum) = a
                                Ti(iSp, ir, LayNum) = a - Tsum
                                Tsum = Tsum + a

                                'Calculate intersection points for each layer
                                If LayNum = 1 Then
                                    Xcross(iSp, ir, LayNum) = 0
                                    Tcross(iSp, ir, LayNum) = 0
                                Else
                                    Xcross(iSp, ir, LayNum) = (Intercept(iSp, ir, LayNum) - Intercept(iSp, ir, LayNum - 1)) _
                                    / (xslope(iSp, ir, LayNum - 1) - xslope(iSp, ir, LayNum))
                                    Tcross(iSp, ir, LayNum) = Intercept(iSp, ir, LayNum) _
                                                                 + xslope(iSp, ir, LayNum) * Xcross(iSp, ir, LayNum)
                                End If
                            Next LayNum
                            '-----Split Shot------------------------------------
                        ElseIf SpType = "L" Then
                            'Adjust the regression line number
                            ir = ir + 1
                            'Locate geophones straddling split shot
                            For iPh = 1 To nPhns(iSp) - 1
                                If (SpX(iSh, iSp) > PhnX(iPh, iSp) _
                                   And SpX(iSh, iSp) < PhnX(iPh + 1, iSp)) _
                                   Then Exit For
                            Next iPh
                            'Set pattern number for geophones that bracket
                            'the split shot point location.
                            LastLeftPhn = iPh
                            'Compute regression for left hand of split shot
                            For LayNum = 1 To LastLayNum
                                Sx = 0 : sy = 0 : s2x = 0 : syy = 0
                                rxy = 0 : Tsum = 0 : Ns = 0
                                If LayNum = 1 Then Ns = 1
                                For iPh = 1 To LastLeftPhn

                                    If ArrTm(iPh, iSh, iSp) <> 0 And _
                                        PhnLay(iPh, iSh, iSp) <> 0 Then
                                        If PhnLay(iPh, iSh, iSp) = LayNum Then
                                            Ns = Ns + 1
                                            'Locate a position relative to the shot
                                            'point, as an absolute distance.
                                            d = Math.Abs(PhnX(iPh, iSp) - SpX(iSh, iSp))
                                            'Accumulate values for regression line
                                            Sx = Sx + d
                                            s2x = s2x + d * d
                                            'Accumulate vated for regression line
                                            rt = ArrTm(iPh, iSh, iSp)
                                            sy = sy + rt
                                            syy = syy + rt * rt
                                            rxy = rxy + d * rt
                                        End If
                                    End If
                                Next iPh
                                'Compute intercept and slope values
                                If LayNum = 1 And XAx1stLayFl = True Then
                                    a = 0 : a1 = 1000 / Lay1Vel : r2 = 1
                                Else
                                    ' If every pick of a layer has the same distance, Denom is 0,
                                    ' and with Single arithmetic a, a1 and r2 become infinite or
                                    ' NaN rather than raising an exception.
                                    Denom = Ns * s2x - Sx * Sx
                                    a = (sy * s2x - Sx * rxy) / Denom
                                    a1 = (Ns * rxy - Sx * sy) / Denom
                                    'Compute regression coefficient
                                    r2 = (Ns * rxy - Sx * sy) / (Math.Sqrt(Denom) * Math.Sqrt(Ns * syy - sy * sy))
                                End If

                                'Set regression variables
                                R(iSp, ir, LayNum) = r2
                                xslope(iSp, ir, LayNum) = a1
                                AppVel(iSp, ir, LayNum) = 1000 / a1
                                Intercept(iSp, ir, LayNum) = a
                                Ti(iSp, ir, LayNum) = a - Tsum
                                Tsum = Tsum + a

                                'Calculate intersection points for each segment
                                If LayNum = 1 Then
                                    Xcross(iSp, ir, LayNum) = 0
                                    Tcross(iSp, ir, LayNum) = 0
                                Else
                                    Xcross(iSp, ir, LayNum) = (Intercept(iSp, ir, LayNum) - Intercept(iSp, ir, LayNum - 1)) _
                                    / (xslope(iSp, ir, LayNum - 1) - xslope(iSp, ir, LayNum))
                                    Tcross(iSp, ir, LayNum) = Intercept(iSp, ir, LayNum) _
                                                                 + xslope(iSp, ir, LayNum) * Xcross(iSp, ir, LayNum)
                                End If
                                ' Left-side crossovers become positions by measuring back from the
                                ' shot: a crossover 40 units out from a shot at 100 is stored as
                                ' 60. For layer 1 this stores SpX itself, since that crossover is
                                ' 0.
                                Xcross(iSp, ir, LayNum) = SpX(iSh, iSp) - Xcross(iSp, ir, LayNum)

                                'Compute regression for right hand of split shot
                                Sx = 0 : sy = 0 : s2x = 0 : syy = 0
                                ' The right side restarts the sums and gets its own layer-1 origin
                                ' point.
                                rxy = 0 : Tsum = 0 : Ns = 0
                                If LayNum = 1 Then Ns = 1

                                ' Right-side results go into line ir + 1 and their crossovers stay
                                ' distances from the shot, as for a forward shot.
                                For iPh = LastLeftPhn + 1 To nPhns(iSp)
                                    If ArrTm(iPh, iSh, iSp) <> 0 And _
                                        PhnLay(iPh, iSh, iSp) <> 0 Then
                                        If PhnLay(iPh, iSh, iSp) = LayNum Then
                                            Ns = Ns + 1
                                            'Locate a position relative to the shot
                                            'point.  Positions that are
                                            'less than the shot's absolute
                                            'position (X-value) will be negative.
                                            d = PhnX(iPh, iSp) - SpX(iSh, iSp)
                                            'Accumulate values for regression line
                                            Sx = Sx + d
                                            s2x = s2x + d * d
                                            'Accumulate vated for regression line
                                            rt = ArrTm(iPh, iSh, iSp)
                                            sy = sy + rt
                                            syy = syy + rt * rt
                                            rxy = rxy + d * rt
                                        End If
                                    End If
                                Next iPh
                                'Compute intercept and slope values
                                If LayNum = 1 And XAx1stLayFl = True Then
                                    a = 0 : a1 = 1000 / Lay1Vel : r2 = 1
                                Else
                                    Denom = Ns * s2x - Sx * Sx
                                    a = (sy * s2x - Sx * rxy) / Denom
                                    a1 = (Ns * rxy - Sx * sy) / Denom
                                    'Compute regression coefficient
                                    r2 = (Ns * rxy - Sx * sy) / (Math.Sqrt(Denom) * Math.Sqrt(Ns * syy - sy * sy))
                                End If

                                'Set regression variables
                                R(iSp, ir + 1, LayNum) = r2
                                xslope(iSp, ir + 1, LayNum) = a1
                                AppVel(iSp, ir + 1, LayNum) = 1000 / a1
                                Intercept(iSp, ir + 1, LayNum) = a
                                Ti(iSp, ir + 1, LayNum) = a - Tsum
                                Tsum = Tsum + a
                                'Calculate intersection points for each segment
                                If LayNum = 1 Then
                                    Xcross(iSp, ir + 1, LayNum) = 0
                                    Tcross(iSp, ir + 1, LayNum) = 0
                                Else
                                    Xcross(iSp, ir + 1, LayNum) = (Intercept(iSp, ir + 1, LayNum) - _
                                            Intercept(iSp, ir + 1, LayNum - 1)) _
                                            / (xslope(iSp, ir + 1, LayNum - 1) - xslope(iSp, ir + 1, LayNum))
                                    Tcross(iSp, ir + 1, LayNum) = Intercept(iSp, ir + 1, LayNum) _
                                                                + xslope(iSp, ir + 1, LayNum) * Xcross(iSp, ir + 1, LayNum)
                                End If
                            Next LayNum
                            ' Second advance, so the right-side line ir + 1 is not overwritten by
                            ' the next pair of this spread.
                            ir = ir + 1
                            '-----Reverse Shot------------------------------------
                        ElseIf SpType = "R" Then
                            ' A reverse shot uses one line slot, like a forward one.
                            ir = ir + 1
                            For LayNum = 1 To LastLayNum
                                Sx = 0 : sy = 0 : s2x = 0 : syy = 0
                                rxy = 0 : Tsum = 0 : Ns = 0
                                If LayNum = 1 Then Ns = 1
                                For iPh = 1 To nPhns(iSp)
                                    If ArrTm(iPh, iSh, iSp) <> 0 And _
                                       PhnLay(iPh, iSh, iSp) <> 0 Then
                                        If PhnLay(iPh, iSh, iSp) = LayNum Then
                                            Ns = Ns + 1
                                            'Locate a position relative to the shot
                                            'point, as an absolute distance.
                                            d = Math.Abs(PhnX(iPh, iSp) - SpX(iSh, iSp))
                                            'Accumulate values for regression line
                                            Sx = Sx + d
                                            s2x = s2x + d * d
                                            'Accumulate vated for regression line
                                            rt = ArrTm(iPh, iSh, iSp)
                                            sy = sy + rt
                                            syy = syy + rt * rt
                                            rxy = rxy + d * rt
                                        End If
                                    End If
                                Next iPh
                                'Compute intercept and slope values
                                If LayNum = 1 And XAx1stLayFl = True Then
                                    a = 0 : a1 = 1000 / Lay1Vel : r2 = 1
                                Else
                                    Denom = Ns * s2x - Sx * Sx
                                    a = (sy * s2x - Sx * rxy) / Denom
                                    a1 = (Ns * rxy - Sx * sy) / Denom
                                    'Compute regression coefficient
                                    r2 = (Ns * rxy - Sx * sy) / (Math.Sqrt(Denom) * Math.Sqrt(Ns * syy - sy * sy))
                                End If

                                'Set regression variables
                                R(iSp, ir, LayNum) = r2
                                xslope(iSp, ir, LayNum) = a1
                                ' Abs keeps the apparent velocity positive here, while the stored
                                ' slope and r2 keep their fitted signs.
                                AppVel(iSp, ir, LayNum) = Math.Abs(1000 / a1)
                                Intercept(iSp, ir, LayNum) = a
                                Ti(iSp, ir, LayNum) = a - Tsum
                                Tsum = Tsum + a
                                'Calculate intersection points for each layer
                                If LayNum = 1 Then
                                    Xcross(iSp, ir, LayNum) = 0
                                    Tcross(iSp, ir, LayNum) = 0
                                Else
                                    Xcross(iSp, ir, LayNum) = (Intercept(iSp, ir, LayNum) - _
                                            Intercept(iSp, ir, LayNum - 1)) / (xslope(iSp, ir, LayNum - 1) - xslope(iSp, ir, LayNum))
                                    Tcross(iSp, ir, LayNum) = Intercept(iSp, ir, LayNum) _
                                                                + xslope(iSp, ir, LayNum) * Xcross(iSp, ir, LayNum)
                                End If
                                ' Converted to a position measured back from the shot, as for the
                                ' left half of a split shot; the plotting code therefore places
                                ' reverse crossovers without adding SpX.
                                Xcross(iSp, ir, LayNum) = SpX(iSh, iSp) - Xcross(iSp, ir, LayNum)
                            Next LayNum
                        End If
                    End If
                Next iSh
            Next iSp
            ' Set only after every pair has been fitted; an exception leaves the previous value in
            ' place.
            RegressionComputed = True

        Catch ex As Exception
            ' ChkErr = 1 makes the button handler stop before redrawing.
            ChkErr = 1
            MessageBox.Show("Error in subroutine Regression" & ControlChars.CrLf & ex.Message, _
                   "Computation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Draws the distance axis on the form just below the picture box, with 11 ticks from MinDist
    ''' to MaxDist and a centred title, and sets MaxDist, MinDist, OffsetRange and DistScale for the
    ''' plotting code. With MinDist 0, MaxDist 100 and a 500-pixel client width, ticks are 50 pixels
    ''' apart and labelled 0.0, 10.0 up to 100.0.
    ''' </summary>
    Private Sub DrawDistanceAxis()

        Dim i As Integer
        Dim tickVal As Single
        Dim str As String
        Dim xPos, yPos, xTick As Single
        Dim xPxPos, yPxPos As Integer
        Dim xIntVal As Single
        Dim nInt As Integer = 10
        Dim TickLen As Integer = 6
        Dim Pen As New Pen(Color.Black, 1)
        Dim graph As Graphics
        ' CreateGraphics draws on the form's surface, so nothing drawn here survives the next
        ' repaint; Paint calls this routine every time.
        graph = Me.CreateGraphics()
        Dim DistAxisFont As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Dim TitleFont As Font
        TitleFont = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Dim StrSize As SizeF
        Dim DistAxisTitle As String
        If Units = "E" Then
            DistAxisTitle = "Distance (" & "ft" & ")"
        Else
            DistAxisTitle = "Distance (" & "m" & ")"
        End If

        ' Both limits come from the selected pairs only. With nothing selected GetMaxOffset
        ' returns 0 and GetMinOffset 99999.9, giving a negative range.
        MaxDist = GetMaxOffset()
        MinDist = GetMinOffset()
        OffsetRange = MaxDist - MinDist

        'compute coordinates for x axis start and end in pixels
        xPos = picTD.Left + (picTD.Width - picTD.ClientRectangle.Width) / 2
        ' The axis sits half a tick length below the box's bottom edge, with ticks hanging down
        ' from it.
        yPos = picTD.Top + picTD.Height + TickLen / 2

        'draw x axis
        graph.DrawLine(Pen, xPos, yPos, xPos + picTD.ClientRectangle.Width, yPos)

        ' compute interval value
        DistScale = OffsetRange / nInt
        ' compute interval in pixels
        xIntVal = picTD.ClientRectangle.Width / nInt

        ' loop through interval creating ticks
        For i = 0 To nInt

            ' calculate tick position in pixels
            xTick = xPos + i * xIntVal

            ' draw tick 
            graph.DrawLine(Pen, xTick, yPos, xTick, yPos + TickLen)

            'Store tick value in temp variable
            tickVal = MinDist + (i * DistScale)
            ' Labels carry one decimal, so tick values closer than 0.05 print alike.
            str = tickVal.ToString("####0.0")

            StrSize = graph.MeasureString(str, DistAxisFont)
            'Compute coordinates for tick value text
            xPxPos = xTick - StrSize.Width / 2
            yPxPos = yPos + TickLen + StrSize.Height * 0.25

            'Draw tick value in pixels
            graph.DrawString(str, DistAxisFont, New SolidBrush(Color.Black), xPxPos, yPxPos)

        Next

        'Compute position of distance axis title
        StrSize = graph.MeasureString(DistAxisTitle, TitleFont)
        ' The title is centred under the axis, two title heights below it, clear of the tick
        ' labels.
        xPxPos = xPos + (picTD.ClientRectangle.Width - StrSize.Width) / 2
        yPxPos = yPos + 2 * StrSize.Height

        'Draw distance axis title string
        graph.DrawString(DistAxisTitle, TitleFont, New SolidBrush(Color.Black), xPxPos, yPxPos)

        'Dispose of created objects.
        Pen.Dispose()
        graph.Dispose()
        DistAxisFont.Dispose()
        TitleFont.Dispose()

    End Sub


    ''' <summary>
    ''' Draws matching time axes on both sides of the picture box with a tick every TimeScale (10)
    ''' ms from 0 to MaxTime, plus rotated titles outside the labels. It sets TimeScale and MaxTime,
    ''' which the screen and print plots divide by.
    ''' </summary>
    Private Sub DrawTimeAxis()

        Dim TickLen As Integer
        Dim Pen1 As New Pen(Color.Black, 1)
        Dim i As Integer
        Dim tickVal As Single
        Dim str As String
        Dim xPos, yPos As Single
        Dim TimeAxisVt As Integer
        Dim TdAxisFont As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Dim TitleFont As Font
        TitleFont = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Dim graph As Graphics = Me.CreateGraphics()
        Dim xpos1, ypos1 As Single
        Dim xPxPos, yPxPos, intLabel As Integer
        Dim TimeAxisIntVal As Single
        Dim StrSize As SizeF
        Dim TimeAxisTitle As String

        'Draw time axis 
        TickLen = 6
        xPos = picTD.Left - TickLen / 2
        ' yPos is the bottom of the client area, the time-0 line for every drawn point.
        yPos = picTD.Top + picTD.Height - (picTD.Height - picTD.ClientRectangle.Height) / 2
        TimeScale = 10
        ' MaxTime is a multiple of 10 and at least 10, so intLabel is at least 1 and the pixel
        ' interval never divides by 0. MaxTime 80 gives 8 intervals, which on a 400-pixel client
        ' height are 50 pixels each.
        MaxTime = GetMaxTime()

        'draw left time axis
        graph.DrawLine(Pen1, xPos, yPos, xPos, yPos - picTD.ClientRectangle.Height)

        'draw right time axis
        xpos1 = xPos + picTD.Width + TickLen
        ypos1 = yPos
        graph.DrawLine(Pen1, xpos1, ypos1, xpos1, ypos1 - picTD.ClientRectangle.Height)

        'Draw Time Axis, left and right
        intLabel = Int(MaxTime / TimeScale)

        ' compute interval in pixels
        TimeAxisIntVal = picTD.ClientRectangle.Height / intLabel

        'left axis label and ticks
        For i = 0 To intLabel

            'Convert tick values to pixels
            tickVal = (TimeScale * i)
            str = tickVal.ToString("###0.0")

            'Compute tick coordinates and draw time axis ticks
            xpos1 = xPos
            ' Tick i lies i intervals above the bottom; the left and right ticks share this
            ' height.
            ypos1 = yPos - i * TimeAxisIntVal
            'Draw left tick
            graph.DrawLine(Pen1, xpos1, ypos1, xpos1 - TickLen, ypos1)

            'Determine width and height of label for left axis
            StrSize = graph.MeasureString(str, TdAxisFont)
            ' Left labels end a tick length left of the tick and are centred vertically on it.
            xPxPos = xpos1 - StrSize.Width - TickLen
            yPxPos = ypos1 - StrSize.Height / 2
            'draw label
            graph.DrawString(str, TdAxisFont, New SolidBrush(Color.Black), xPxPos, yPxPos)

            'draw right tick
            xpos1 = xPos + picTD.Width + TickLen
            graph.DrawLine(Pen1, xpos1, ypos1, xpos1 + TickLen, ypos1)
            StrSize = graph.MeasureString(str, TdAxisFont)
            xPxPos = xpos1 + TickLen
            yPxPos = ypos1 - StrSize.Height / 2
            'Draw right axis label
            graph.DrawString(str, TdAxisFont, New SolidBrush(Color.Black), xPxPos, yPxPos)

        Next

        'Write left time axis title
        TimeAxisTitle = "Time (ms)"
        ' StrSize still holds the size of the top label, the one with the highest value, so the
        ' titles are placed clear of that label.
        TimeAxisVt = StrSize.Width
        StrSize = graph.MeasureString(TimeAxisTitle, TitleFont)
        ' After a 270-degree rotation the text runs upward from its origin, so the origin is set
        ' at the box's vertical centre plus half the title's length to centre it, 1.5 text heights
        ' outside the labels.
        xPxPos = xPos - TickLen - TimeAxisVt - StrSize.Height * 1.5
        yPxPos = picTD.Top + (picTD.Height + StrSize.Width) / 2
        graph.TranslateTransform(xPxPos, yPxPos)
        graph.RotateTransform(270)
        graph.DrawString(TimeAxisTitle, TitleFont, New SolidBrush(Color.Black), 0, 0)

        'Write right time axis title
        xPxPos = xPos + picTD.Width + TickLen + TimeAxisVt + StrSize.Height * 1.5
        ' Rotated 90 degrees the text runs downward, so this origin is the centre minus half the
        ' title's length.
        yPxPos = picTD.Top + (picTD.Height - StrSize.Width) / 2
        ' The transform is cleared before the second translation; otherwise the new translation
        ' would be applied within the first rotation.
        graph.ResetTransform()
        graph.TranslateTransform(xPxPos, yPxPos)
        graph.RotateTransform(90)
        graph.DrawString(TimeAxisTitle, TitleFont, New SolidBrush(Color.Black), 0, 0)
        graph.ResetTransform()

        'Dispose of created objects.
        graph.Dispose()
        TdAxisFont.Dispose()
        TitleFont.Dispose()
        Pen1.Dispose()

    End Sub


    ''' <summary>
    ''' Draws raw picks or fitted lines into a fresh bitmap shown by picTD, so the plot persists
    ''' between repaints while the axes are redrawn each time. A position x maps to width * (x -
    ''' MinDist) / OffsetRange and a time t to height - height * t / MaxTime: with width 500,
    ''' MinDist 0, OffsetRange 100, height 400 and MaxTime 80, a pick at x = 30, t = 20 lands at
    ''' (150, 300). The axes must have set these values first.
    ''' </summary>
    Private Sub TD_ScrnPlot()

        Dim px, py As Single
        Dim ip, Nr As Integer
        Dim SymSize As New Drawing.Size(3, 3)
        Dim UnselSymSize As New Drawing.Size(5, 5)
        Dim GeoHit As Integer = 1      'Offset of filled geophone symbol (in pixels)
        ' UnSel 2 places the 5-by-5 outline around the point just as GeoHit 1 centres the 3-by-3
        ' filled square on it.
        Dim UnSel As Integer = 2
        Dim Shot, Spread As Integer
        ' Reallocation wipes the previous hit positions; nps and nsp must cover the most geophones
        ' and shots of any spread.
        ReDim GeoXY(nSprds, nps, nsp, 2)
        ReDim SpXY(nSprds, nsp, 2)
        Dim X, Y As Single
        Dim XPosY, YPosY As Single
        Dim graph As Graphics = GetGraphicsObject()
        graph.Clear(picTD.BackColor)
        Dim HeightPx As Single
        Dim RectStart, GeoRectStart, OffsetRect, GeoUnselRect As Point
        Dim LastLeftPhn As Integer

        ' Raw mode joins picks in geophone order, red for the segment touching the shot point and
        ' green elsewhere, then draws symbols over the lines, with a grey outline around each pick
        ' that has no layer.
        If Not (RegressionComputed) Then
            Dim RedPen As Pen
            Dim GrnPen As Pen
            Dim GreyPen As Pen
            RedPen = New Pen(Color.Red, 1)
            GrnPen = New Pen(Color.Green, 1)
            GreyPen = New Pen(Color.Gray, 1)

            HeightPx = (picTD.ClientSize.Height)
            For Spread = 1 To nSprds
                For Shot = 1 To nShts(Spread)
                    If SelSprds(Spread, Shot) = 1 Then 'selected spread

                        Select Case ShtType(Shot, Spread)
                            '-----Forward Shot------------------------------------
                            Case "F"
                                'Plot the symbol for traveltime curve starting point
                                'Locate shot point location in target box
                                X = (picTD.ClientSize.Width) * ((SpX(Shot, Spread) - MinDist) / OffsetRange)
                                Y = HeightPx
                                'Store pixel values for shot point used to locate spreads when
                                'viewing plot.
                                SpXY(Spread, Shot, 1) = CInt(X)
                                SpXY(Spread, Shot, 2) = CInt(Y)
                                RectStart = New Point(X - GeoHit, Y - GeoHit)
                                graph.FillRectangle(Brushes.Red, New Rectangle(RectStart, SymSize))
                                'Locate geophone positions in target box
                                Nr = 0
                                For ip = 1 To nPhns(Spread)
                                    If ArrTm(ip, Shot, Spread) <> 0 Then
                                        Nr = Nr + 1
                                        XPosY = (picTD.ClientSize.Width) * ((PhnX(ip, Spread) - MinDist) / OffsetRange)
                                        YPosY = HeightPx - (picTD.ClientSize.Height) * ((ArrTm(ip, Shot, Spread) / MaxTime))
                                        'Store pixel values for plots used in mouse click routine
                                        GeoXY(Spread, ip, Shot, 1) = CInt(XPosY)
                                        GeoXY(Spread, ip, Shot, 2) = CInt(YPosY)
                                        If Nr = 1 Then
                                            'Make the line (for the first point) red
                                            graph.DrawLine(RedPen, X, Y, XPosY, YPosY)
                                        Else
                                            graph.DrawLine(GrnPen, X, Y, XPosY, YPosY)
                                        End If
                                        X = XPosY : Y = YPosY
                                    End If
                                Next ip
                                ' A second pass draws the symbols after every line so no line
                                ' covers them.
                                For ip = 1 To nPhns(Spread)
                                    If ArrTm(ip, Shot, Spread) <> 0 Then
                                        XPosY = Int((picTD.ClientSize.Width) * ((PhnX(ip, Spread) - MinDist) / OffsetRange))
                                        YPosY = HeightPx - (picTD.ClientSize.Height) * ((ArrTm(ip, Shot, Spread) / MaxTime))
                                        'Plot geophone symbol for selected, filled-in square
                                        GeoRectStart = New Point(XPosY - GeoHit, YPosY - GeoHit)
                                        graph.FillRectangle(Brushes.Black, New Rectangle(GeoRectStart, SymSize))
                                        'Plot geophone symbol for not-selected, open rectangle
                                        If PhnLay(ip, Shot, Spread) = 0 Then
                                            GeoUnselRect = New Point(XPosY - UnSel, YPosY - UnSel)
                                            graph.DrawRectangle(GreyPen, New Rectangle(GeoUnselRect, UnselSymSize))
                                        End If
                                    End If
                                Next ip

                                '-----Split Shot------------------------------------
                            Case "L"
                                'Locate first geophone not blank
                                For ip = 1 To nPhns(Spread)
                                    ' A split-shot curve starts from the first geophone with a
                                    ' pick rather than from the shot.
                                    If ArrTm(ip, Shot, Spread) <> 0 Then
                                        X = (picTD.ClientSize.Width) * (PhnX(ip, Spread) - MinDist) / OffsetRange
                                        Y = HeightPx - (picTD.ClientSize.Height) * _
                                             ArrTm(ip, Shot, Spread) / MaxTime
                                        Exit For
                                    End If
                                Next ip
                                'Locate geophone positions in target box
                                For ip = ip + 1 To nPhns(Spread)
                                    ' ip continues after the first pick, and if there was none the
                                    ' loop does not run. When this geophone and the one just
                                    ' before it lie on opposite sides of the shot, the curve goes
                                    ' down to the shot at time 0 and back up, both in red, instead
                                    ' of straight across.
                                    If ArrTm(ip, Shot, Spread) <> 0 Then
                                        'Test if shot is in between geophones  and plot traveltime lines
                                        'from shot to geophone on each side of shot instead of across it
                                        If SpX(Shot, Spread) < PhnX(ip, Spread) And SpX(Shot, Spread) > PhnX(ip - 1, Spread) Then

                                            'Plot line from left geophone to shot point
                                            XPosY = (picTD.ClientSize.Width) * (SpX(Shot, Spread) - MinDist) / OffsetRange
                                            YPosY = HeightPx
                                            SpXY(Spread, Shot, 1) = CInt(XPosY)
                                            SpXY(Spread, Shot, 2) = CInt(YPosY)
                                            ' The shot's hit position is stored when the curve
                                            ' passes through it.
                                            graph.DrawLine(RedPen, X, Y, XPosY, YPosY)
                                            X = XPosY : Y = YPosY
                                            'Plot line from shot point to geophone on right
                                            XPosY = (picTD.ClientSize.Width) * (PhnX(ip, Spread) - MinDist) / OffsetRange
                                            YPosY = HeightPx - (picTD.ClientSize.Height) * ArrTm(ip, Shot, Spread) / MaxTime
                                            graph.DrawLine(RedPen, X, Y, XPosY, YPosY)
                                            X = XPosY : Y = YPosY
                                        Else
                                            XPosY = (picTD.ClientSize.Width) * (PhnX(ip, Spread) - MinDist) / OffsetRange
                                            YPosY = HeightPx - (picTD.ClientSize.Height) * ArrTm(ip, Shot, Spread) / MaxTime
                                            graph.DrawLine(GrnPen, X, Y, XPosY, YPosY)
                                            X = XPosY : Y = YPosY
                                        End If
                                    End If
                                Next ip
                                ' Symbols and hit positions are set in a separate pass over all
                                ' picks.
                                For ip = 1 To nPhns(Spread)
                                    If ArrTm(ip, Shot, Spread) <> 0 Then
                                        XPosY = (picTD.ClientSize.Width) * (PhnX(ip, Spread) - MinDist) / OffsetRange
                                        YPosY = HeightPx - (picTD.ClientSize.Height) * _
                                            ArrTm(ip, Shot, Spread) / MaxTime
                                        'store pixel values for TD plots used in mouse click routine
                                        GeoXY(Spread, ip, Shot, 1) = CInt(XPosY)
                                        GeoXY(Spread, ip, Shot, 2) = CInt(YPosY)
                                        'Plot geophone symbol for selected, filled in square
                                        GeoRectStart = New Point(XPosY - GeoHit, YPosY - GeoHit)
                                        graph.FillRectangle(Brushes.Black, New Rectangle(GeoRectStart, SymSize))
                                        'Plot geophone symbol for not-selected, open rectangle
                                        If PhnLay(ip, Shot, Spread) = 0 Then
                                            GeoUnselRect = New Point(XPosY - UnSel, YPosY - UnSel)
                                            graph.DrawRectangle(GreyPen, New Rectangle(GeoUnselRect, UnselSymSize))
                                        End If
                                    End If
                                Next ip
                                'Locate shot position on time-distance curve
                                XPosY = (picTD.ClientSize.Width) * (SpX(Shot, Spread) - MinDist) / OffsetRange
                                ' The shot marker is drawn last, at time 0; its hit position is
                                ' stored again even when the straddle case above already did so.
                                YPosY = HeightPx
                                'store pixel value for shot location
                                SpXY(Spread, Shot, 1) = CInt(XPosY)
                                SpXY(Spread, Shot, 2) = CInt(YPosY)
                                'Plot shot point
                                RectStart = New Point(XPosY - GeoHit, YPosY - GeoHit)
                                graph.FillRectangle(Brushes.Red, New Rectangle(RectStart, SymSize))

                                '-----Reverse Shot------------------------------------
                            Case "R"
                                'Locate geophone
                                For ip = 1 To nPhns(Spread)
                                    ' Reverse shots also start at the first pick; their red
                                    ' segment is the one from the last pick down to the shot.
                                    If ArrTm(ip, Shot, Spread) <> 0 Then
                                        X = (picTD.ClientSize.Width) * (PhnX(ip, Spread) - MinDist) / OffsetRange
                                        Y = HeightPx - (picTD.ClientSize.Height) * _
                                             ArrTm(ip, Shot, Spread) / MaxTime
                                        Exit For
                                    End If
                                Next ip
                                'Locate geophone positions in target box
                                For ip = ip + 1 To nPhns(Spread)
                                    If ArrTm(ip, Shot, Spread) <> 0 Then
                                        XPosY = (picTD.ClientSize.Width) * (PhnX(ip, Spread) - MinDist) / OffsetRange
                                        YPosY = HeightPx - picTD.ClientSize.Height * ArrTm(ip, Shot, Spread) _
                                             / MaxTime
                                        graph.DrawLine(GrnPen, X, Y, XPosY, YPosY)
                                        X = XPosY : Y = YPosY
                                    End If
                                Next ip
                                'Locate shot point location in target box
                                XPosY = picTD.ClientSize.Width * (SpX(Shot, Spread) - MinDist) / OffsetRange
                                YPosY = HeightPx
                                'Store pixel values for shot point used to locate spreads when
                                'viewing plot.
                                SpXY(Spread, Shot, 1) = CInt(XPosY)
                                SpXY(Spread, Shot, 2) = CInt(YPosY)
                                'Plot line from last geophone to shot point
                                graph.DrawLine(RedPen, X, Y, XPosY, YPosY)
                                ' X and Y are reused for symbol positions now that the lines are
                                ' drawn.
                                For ip = 1 To nPhns(Spread)
                                    If ArrTm(ip, Shot, Spread) <> 0 Then
                                        X = picTD.ClientSize.Width * (PhnX(ip, Spread) - MinDist) / OffsetRange
                                        Y = HeightPx - picTD.ClientSize.Height * ArrTm(ip, Shot, Spread) / MaxTime
                                        'store pixel values for plt used in mouse click routine
                                        GeoXY(Spread, ip, Shot, 1) = CInt(X)
                                        GeoXY(Spread, ip, Shot, 2) = CInt(Y)
                                        RectStart = New Point(X - GeoHit, Y - GeoHit)
                                        'Plot geophone symbol for selected, filled in square
                                        graph.FillRectangle(Brushes.Black, New Rectangle(RectStart, SymSize))
                                        'Plot geophone symbol for not-selected, open rectangle
                                        If PhnLay(ip, Shot, Spread) = 0 Then
                                            OffsetRect = New Point(X - UnSel, Y - UnSel)
                                            graph.DrawRectangle(GreyPen, New Rectangle(OffsetRect, UnselSymSize))
                                        End If
                                    End If
                                Next ip
                        End Select
                    End If
                Next Shot
            Next Spread
            GreyPen.Dispose()
            GrnPen.Dispose()
            RedPen.Dispose()
            graph.Dispose()

        ElseIf RegressionComputed Then
            ' Fitted mode draws, for each layer, a segment ending at the crossover with the next
            ' layer: layer 1 from the shot at time 0 in red, middle layers in the RegLinLine
            ' colour of their number, and the last layer out to the end geophone. Picks are then
            ' redrawn on top by ReplotPts.
            Dim NumLin As Integer
            Dim Nl, LayNum As Integer
            Dim RedDotPen As Pen
            ' Colours are indexed by layer number. Layer 1 is drawn red instead, so entries 0 and
            ' 1 are never used.
            Dim RegLinLine() As Color = {Color.Green, Color.Blue, Color.Magenta, Color.Brown, Color.DarkGray, Color.DarkOrange}
            ' Layer-1 segments use this 2-pixel red pen; every other segment gets a new 2-pixel
            ' pen in its layer's colour.
            RedDotPen = New Pen(Color.Red, 2)

            HeightPx = (picTD.ClientSize.Height)
            For Spread = 1 To nSprds
                ' NumLin restarts for each spread and advances exactly as Regression's line
                ' counter does, so it reads the same results.
                NumLin = 0
                For Shot = 1 To nShts(Spread)
                    If SelSprds(Spread, Shot) = 1 Then 'selected spread

                        Select Case ShtType(Shot, Spread)
                            '-----Forward Shot------------------------------------
                            Case "F"
                                NumLin = NumLin + 1
                                'Locate maximum layer number
                                Nl = 0
                                ' Nl is the highest layer on the pair, the same value Regression
                                ' used as LastLayNum.
                                For ip = 1 To nPhns(Spread)
                                    If Nl < PhnLay(ip, Shot, Spread) Then
                                        Nl = PhnLay(ip, Shot, Spread)
                                    End If
                                Next ip
                                For LayNum = 1 To Nl
                                    If LayNum = 1 Then
                                        ' Layer 1 begins at the shot at time 0, not at its fitted
                                        ' intercept.
                                        X = (picTD.ClientSize.Width) * (SpX(Shot, Spread) - MinDist) / OffsetRange
                                        Y = HeightPx
                                        ' Forward crossovers are distances from the shot, so SpX
                                        ' is added to place them.
                                        XPosY = Xcross(Spread, NumLin, LayNum + 1) + SpX(Shot, Spread)
                                        YPosY = Tcross(Spread, NumLin, LayNum + 1)
                                        px = (picTD.ClientSize.Width) * (XPosY - MinDist) / OffsetRange
                                        py = HeightPx - (picTD.ClientSize.Height) * (YPosY / MaxTime)
                                        'Plot traveltime line
                                        graph.DrawLine(RedDotPen, X, Y, px, py)
                                        X = px : Y = py
                                    ElseIf LayNum > 1 And LayNum < Nl Then
                                        XPosY = Xcross(Spread, NumLin, LayNum + 1) + SpX(Shot, Spread)
                                        YPosY = Tcross(Spread, NumLin, LayNum + 1)
                                        px = (picTD.ClientSize.Width) * (XPosY - MinDist) / OffsetRange
                                        py = HeightPx - (picTD.ClientSize.Height) * YPosY / MaxTime
                                        'Plot traveltime line from last point to new point.
                                        graph.DrawLine(New Pen(RegLinLine(LayNum), 2), X, Y, px, py)
                                        X = px : Y = py
                                    ElseIf LayNum = Nl Then
                                        ' The last layer is extended to the last geophone: its
                                        ' distance d from the shot goes into t = a + slope * d, so
                                        ' a = 10, slope 0.25 and d = 120 give 40 ms, and d is then
                                        ' turned back into a position.
                                        XPosY = PhnX(nPhns(Spread), Spread) - SpX(Shot, Spread)
                                        YPosY = Intercept(Spread, NumLin, LayNum) + _
                                                    xslope(Spread, NumLin, LayNum) * XPosY
                                        XPosY = XPosY + SpX(Shot, Spread)
                                        px = (picTD.ClientSize.Width) * (XPosY - MinDist) / OffsetRange
                                        py = HeightPx - (picTD.ClientSize.Height) * YPosY / MaxTime
                                        graph.DrawLine(New Pen(RegLinLine(LayNum), 2), X, Y, px, py)
                                    End If
                                Next LayNum
                                '-----Split Shot------------------------------------
                            Case "L"
                                NumLin = NumLin + 1
                                'Locate geophones straddling split shot
                                For ip = 1 To nPhns(Spread) - 1
                                    ' The same straddle search as in Regression, so LastLeftPhn
                                    ' splits the geophones identically.
                                    If SpX(Shot, Spread) > PhnX(ip, Spread) And SpX(Shot, Spread) < PhnX(ip + 1, Spread) Then
                                        Exit For
                                    End If
                                Next ip
                                LastLeftPhn = ip
                                'Locate maximum layer number
                                Nl = 0
                                ' The left-side layer count looks only at geophones up to
                                ' LastLeftPhn.
                                For ip = 1 To LastLeftPhn
                                    If Nl < PhnLay(ip, Shot, Spread) Then
                                        Nl = PhnLay(ip, Shot, Spread)
                                    End If
                                Next ip
                                'retrieve value at left end of line
                                For LayNum = 1 To Nl
                                    If LayNum = 1 Then
                                        X = (picTD.ClientSize.Width) * (SpX(Shot, Spread) - MinDist) / OffsetRange
                                        Y = HeightPx
                                        ' Left crossovers were stored as positions, so no SpX is
                                        ' added.
                                        XPosY = (Xcross(Spread, NumLin, LayNum + 1))
                                        YPosY = Tcross(Spread, NumLin, LayNum + 1)
                                        px = (picTD.ClientSize.Width) * (XPosY - MinDist) / OffsetRange
                                        py = HeightPx - (picTD.ClientSize.Height) * YPosY / MaxTime
                                        'Plot traveltime line
                                        graph.DrawLine(RedDotPen, X, Y, px, py)
                                        X = px : Y = py
                                    ElseIf LayNum > 1 And LayNum < Nl Then
                                        XPosY = (Xcross(Spread, NumLin, LayNum + 1))
                                        YPosY = Tcross(Spread, NumLin, LayNum + 1)
                                        'Plotline from last to new point.
                                        px = (picTD.ClientSize.Width) * (XPosY - MinDist) / OffsetRange
                                        py = HeightPx - (picTD.ClientSize.Height) * YPosY / MaxTime
                                        'Plot traveltime line from last point to new point.
                                        graph.DrawLine(New Pen(RegLinLine(LayNum), 2), X, Y, px, py)
                                        X = px : Y = py
                                    ElseIf LayNum = Nl Then
                                        ' The left side ends at geophone 1. d is negative here,
                                        ' and since the left fit used absolute distance the time
                                        ' is a - slope * d: shot at 100, geophone 1 at 0, a = 5
                                        ' and slope 0.3 give 5 + 30 = 35 ms.
                                        XPosY = PhnX(1, Spread) - SpX(Shot, Spread)
                                        YPosY = Intercept(Spread, NumLin, LayNum) - _
                                                    xslope(Spread, NumLin, LayNum) * XPosY
                                        XPosY = XPosY + SpX(Shot, Spread)
                                        px = (picTD.ClientSize.Width) * (XPosY - MinDist) / OffsetRange
                                        py = HeightPx - (picTD.ClientSize.Height) * YPosY / MaxTime
                                        'Plot traveltime line from last point to new point. 
                                        graph.DrawLine(New Pen(RegLinLine(LayNum), 2), X, Y, px, py)
                                    End If
                                Next LayNum
                                'Repeat above with the data recorded on the right side of the spread.
                                'retrieve maximum layer number for the right side of spread
                                Nl = 0
                                ' The right side uses line NumLin + 1, whose crossovers are
                                ' distances, so SpX is added.
                                For ip = LastLeftPhn + 1 To nPhns(Spread)
                                    If Nl < PhnLay(ip, Shot, Spread) Then
                                        Nl = PhnLay(ip, Shot, Spread)
                                    End If
                                Next ip
                                For LayNum = 1 To Nl
                                    If LayNum = 1 Then
                                        X = (picTD.ClientSize.Width) * (SpX(Shot, Spread) - MinDist) / OffsetRange
                                        Y = HeightPx
                                        XPosY = Xcross(Spread, NumLin + 1, LayNum + 1) + SpX(Shot, Spread)
                                        YPosY = Tcross(Spread, NumLin + 1, LayNum + 1)
                                        px = (picTD.ClientSize.Width) * (XPosY - MinDist) / OffsetRange
                                        py = HeightPx - (picTD.ClientSize.Height) * YPosY / MaxTime
                                        'Plot traveltime line
                                        graph.DrawLine(RedDotPen, X, Y, px, py)
                                        X = px : Y = py
                                    ElseIf LayNum > 1 And LayNum < Nl Then
                                        XPosY = Xcross(Spread, NumLin + 1, LayNum + 1) + SpX(Shot, Spread)
                                        YPosY = Tcross(Spread, NumLin + 1, LayNum + 1)
                                        px = (picTD.ClientSize.Width) * (XPosY - MinDist) / OffsetRange
                                        py = HeightPx - (picTD.ClientSize.Height) * YPosY / MaxTime
                                        'Plot traveltime line from last point to new point.
                                        graph.DrawLine(New Pen(RegLinLine(LayNum), 2), X, Y, px, py)
                                        X = px : Y = py
                                    ElseIf LayNum = Nl Then
                                        XPosY = PhnX(nPhns(Spread), Spread) - SpX(Shot, Spread)
                                        YPosY = Intercept(Spread, NumLin + 1, LayNum) + _
                                                    xslope(Spread, NumLin + 1, LayNum) * XPosY
                                        XPosY = XPosY + SpX(Shot, Spread)
                                        px = (picTD.ClientSize.Width) * (XPosY - MinDist) / OffsetRange
                                        py = HeightPx - (picTD.ClientSize.Height) * YPosY / MaxTime
                                        'Plot traveltime line from last point to new point.
                                        graph.DrawLine(New Pen(RegLinLine(LayNum), 2), X, Y, px, py)
                                    End If
                                Next LayNum
                                ' Second advance keeps NumLin in step with Regression, which gave
                                ' the split shot two lines.
                                NumLin = NumLin + 1
                                '-----Reverse Shot------------------------------------
                            Case "R"
                                NumLin = NumLin + 1
                                'Select the maximum layer number for the given selected spread data.
                                'Layer numbers scaned from left to right.
                                Nl = 0
                                For ip = 1 To nPhns(Spread)
                                    If Nl < PhnLay(ip, Shot, Spread) Then
                                        Nl = PhnLay(ip, Shot, Spread)
                                    End If
                                Next ip
                                For LayNum = 1 To Nl
                                    If LayNum = 1 Then
                                        X = (picTD.ClientSize.Width) * (SpX(Shot, Spread) - MinDist) / OffsetRange
                                        Y = HeightPx
                                        ' Reverse crossovers were already converted to positions.
                                        XPosY = Xcross(Spread, NumLin, LayNum + 1)
                                        YPosY = Tcross(Spread, NumLin, LayNum + 1)
                                        px = (picTD.ClientSize.Width) * (XPosY - MinDist) / OffsetRange
                                        py = HeightPx - (picTD.ClientSize.Height) * YPosY / MaxTime
                                        'Plot travel lines for each layer
                                        graph.DrawLine(RedDotPen, X, Y, px, py)
                                        X = px : Y = py
                                    ElseIf LayNum > 1 And LayNum < Nl Then
                                        XPosY = Xcross(Spread, NumLin, LayNum + 1)
                                        YPosY = Tcross(Spread, NumLin, LayNum + 1)
                                        px = (picTD.ClientSize.Width) * (XPosY - MinDist) / OffsetRange
                                        py = HeightPx - (picTD.ClientSize.Height) * YPosY / MaxTime
                                        'Plot traveltime line from last point to new point.
                                        graph.DrawLine(New Pen(RegLinLine(LayNum), 2), X, Y, px, py)
                                        X = px : Y = py
                                    ElseIf LayNum = Nl Then
                                        ' The reverse line is extended to geophone 1 with the same
                                        ' a - slope * d form as the left half of a split shot.
                                        XPosY = PhnX(1, Spread) - SpX(Shot, Spread)
                                        YPosY = Intercept(Spread, NumLin, LayNum) - _
                                          xslope(Spread, NumLin, LayNum) * XPosY
                                        XPosY = XPosY + SpX(Shot, Spread)
                                        px = (picTD.ClientSize.Width) * (XPosY - MinDist) / OffsetRange
                                        py = HeightPx - (picTD.ClientSize.Height) * YPosY / MaxTime
                                        'Plot TD line from last point to new point.
                                        graph.DrawLine(New Pen(RegLinLine(LayNum), 2), X, Y, px, py)
                                    End If
                                Next LayNum
                        End Select
                    End If
                Next Shot
            Next Spread

            'Plot points
            ReplotPts(graph)
            ' ReplotPts has redrawn the picks over the lines and refreshed GeoXY and SpXY; the
            ' buttons now allow viewing results but not repeating the regression.
            cmdRegress.Enabled = False
            cmdResults.Enabled = True
            RedDotPen.Dispose()
            graph.Dispose()
        End If

    End Sub


    ''' <summary>
    ''' Prints the plot in inches: title, a box of xAxisIN by yAxisIN, the same axes as on screen,
    ''' then raw picks or fitted lines drawn as in TD_ScrnPlot but measured from prvX and prvY. It
    ''' reuses MinDist, OffsetRange, MaxTime and TimeScale from the last screen draw, so the screen
    ''' axes must have been drawn before printing. In portrait a data summary frame follows the
    ''' plot.
    ''' </summary>
    Private Sub TD_PrntPlot(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim FontTitle As New Font("Arial", 14, FontStyle.Bold)
        Dim Ps As New Pen(Color.Black, 0.01)
        ' Every coordinate and pen width below is in inches.
        e.Graphics.PageUnit = GraphicsUnit.Inch
        e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Dim AxisTitleFont As New Font("Arial", 12, FontStyle.Bold)
        Dim LabelFont As New Font("Arial", 10, FontStyle.Bold)
        Dim TickLen As Single = 0.05
        Dim TopMarg, LeftMarg, RightMarg As Single
        Dim PgWidth, Xorig, Yorig As Single
        Dim i As Integer
        Dim str As String
        Dim cury, curx As Single
        Dim prvY, prvX As Single
        Dim GraphSize As SizeF
        Dim Msg As String
        Dim xIntVal, yIntVal As Single
        Dim nInt As Integer
        Dim tickVal As Single
        Dim StrRef As Single
        Dim DistAxisTitle As String
        Dim iSp, iSh, iPh, LastLeftPhn, Nr, LineNum As Integer
        Dim SpType As String
        Dim px, py, XPosY, YPosY As Single

        ' Portrait uses fixed 1-inch margins and sets the axes to 5 by 3.5 inches, replacing
        ' whatever xAxisIN and yAxisIN held; landscape keeps the page margins and the current axis
        ' sizes.
        If PrintDoc.DefaultPageSettings.Landscape = False Then
            LeftMarg = 1 : RightMarg = 1
            TopMarg = 1
            ' PaperSize is in hundredths of an inch: an 850-wide page minus two 1-inch margins
            ' leaves 6.5 inches.
            PgWidth = CType(PrintDoc.DefaultPageSettings.PaperSize.Width / 100 - LeftMarg - RightMarg, Single)
            xAxisIN = 5 : yAxisIN = 3.5
            WriteReport = True
        ElseIf PrintDoc.DefaultPageSettings.Landscape = True Then
            LeftMarg = CType(PrintDoc.DefaultPageSettings.Margins.Left / 100, Single)
            RightMarg = CType(PrintDoc.DefaultPageSettings.Margins.Right / 100, Single)
            TopMarg = CType(PrintDoc.DefaultPageSettings.Margins.Top / 100, Single)
            ' In landscape the paper's height becomes the printed width.
            PgWidth = CType(PrintDoc.DefaultPageSettings.PaperSize.Height / 100 - LeftMarg - RightMarg, Single)
            WriteReport = False
        End If
        Msg = "Time-Distance Curve"
        GraphSize = e.Graphics.MeasureString(Msg, FontTitle)
        curx = LeftMarg + (PgWidth - GraphSize.Width) / 2
        cury = TopMarg
        'Write title of plot.
        e.Graphics.DrawString(Msg, FontTitle, Brushes.Black, curx, cury)

        'Draw a rectangle the same size as the AxesDim form
        'to represent the size of the target box.
        Xorig = LeftMarg + (PgWidth - xAxisIN) / 2
        ' The box is centred in the printable width, e.g. 1 + (6.5 - 5) / 2 = 1.75 inches from the
        ' paper edge, and its top is two title heights below the top margin.
        Yorig = TopMarg + GraphSize.Height * 2
        'Draw border rectangle for target box    
        e.Graphics.DrawRectangle(Ps, Xorig, Yorig, xAxisIN, yAxisIN)
        cury = Yorig
        curx = Xorig
        prvX = curx
        ' prvX and prvY mark the box's bottom-left corner, where MinDist and time 0 meet; every
        ' later position is measured from it.
        prvY = cury + yAxisIN

        'Draw distance axis ticks and labels
        nInt = 10
        xIntVal = xAxisIN / nInt
        ' DistScale is recomputed from the OffsetRange left by the screen axis.
        DistScale = OffsetRange / nInt
        cury = prvY
        For i = 0 To nInt
            tickVal = MinDist + (i * DistScale)
            str = tickVal.ToString("####0.0")
            curx = prvX + i * xIntVal
            e.Graphics.DrawLine(Ps, curx, cury, curx, cury + TickLen)
            GraphSize = e.Graphics.MeasureString(str, LabelFont)
            e.Graphics.DrawString(str, LabelFont, New SolidBrush(Color.Black), curx - GraphSize.Width / 2, _
                    prvY + TickLen + GraphSize.Height * 0.25F)
        Next

        'Draw distance axis title
        If Units = "E" Then
            DistAxisTitle = "Distance (ft)"
        Else
            DistAxisTitle = "Distance (m)"
        End If
        GraphSize = e.Graphics.MeasureString(DistAxisTitle, AxisTitleFont)
        e.Graphics.DrawString(DistAxisTitle, AxisTitleFont, New SolidBrush(Color.Black), _
                prvX + (xAxisIN - GraphSize.Width) / 2, prvY + 1.25F * GraphSize.Height)

        'Draw Time Axis, left and right
        nInt = Int((MaxTime / TimeScale))

        ' compute interval in inches
        yIntVal = yAxisIN / nInt

        'left axis label and ticks
        For i = 0 To nInt

            'Convert tick values to labels
            tickVal = (TimeScale * i)
            str = tickVal.ToString("###0.0")

            'Compute tick coordinates and draw time axis ticks
            curx = prvX
            ' Each time tick lies i / nInt of the box height above the bottom edge.
            cury = prvY - (i * yIntVal)
            'Draw left tick
            e.Graphics.DrawLine(Ps, curx, cury, curx - TickLen, cury)

            'Determine width and height of label for left axis
            GraphSize = e.Graphics.MeasureString(str, LabelFont)
            curx = prvX - GraphSize.Width - TickLen
            cury = prvY - (i * yIntVal) - GraphSize.Height / 2

            'draw label
            e.Graphics.DrawString(str, LabelFont, New SolidBrush(Color.Black), curx, cury)

            'draw right tick
            curx = prvX + xAxisIN
            cury = prvY - (i * yIntVal)
            e.Graphics.DrawLine(Ps, curx, cury, curx + TickLen, cury)
            GraphSize = e.Graphics.MeasureString(str, LabelFont)
            curx = prvX + xAxisIN + TickLen
            cury = prvY - (i * yIntVal) - GraphSize.Height / 2
            'Draw right axis label
            e.Graphics.DrawString(str, LabelFont, New SolidBrush(Color.Black), curx, cury)

        Next

        'Write left time axis title
        Msg = "Time (ms)"
        ' As on screen, the top label's width keeps the rotated titles clear of the labels.
        StrRef = GraphSize.Width
        GraphSize = e.Graphics.MeasureString(Msg, AxisTitleFont)
        curx = prvX - TickLen - StrRef - GraphSize.Height * 1.5
        ' Rotated 270 degrees the title runs upward from its origin, so starting half the spare
        ' height above the bottom centres it; the right title, rotated 90, runs downward from the
        ' matching top point.
        cury = prvY - (yAxisIN - GraphSize.Width) / 2
        e.Graphics.TranslateTransform(curx, cury)
        e.Graphics.RotateTransform(270)
        e.Graphics.DrawString("Time (ms)", AxisTitleFont, New SolidBrush(Color.Black), 0, 0)

        'Write right time axis title
        curx = prvX + xAxisIN + TickLen + StrRef + GraphSize.Height * 1.5
        cury = prvY - (yAxisIN + GraphSize.Width) / 2
        e.Graphics.ResetTransform()
        e.Graphics.TranslateTransform(curx, cury)
        e.Graphics.RotateTransform(90)
        e.Graphics.DrawString("Time (ms)", AxisTitleFont, New SolidBrush(Color.Black), 0, 0)
        e.Graphics.ResetTransform()

        Dim SymFillW, SymFillH, SymOutlineW, SymOutlineH As Single
        Dim SymFillOff, SymOutlineOff As Single
        ' SymFillOff (0.0125) is half of the 0.025 inch filled square, and SymOutlineOff (0.025) is half
        ' of the 0.05 inch outline, so both symbols are centred on the point.
        SymFillW = 0.025 : SymFillH = 0.025
        SymOutlineW = 0.05 : SymOutlineH = 0.05
        SymFillOff = 0.0125 : SymOutlineOff = 0.025
        Dim GreyPen As Pen
        Dim GrnPen As Pen
        ' GreyPen is grey; it outlines unassigned geophones.
        GreyPen = New Pen(Color.Gray, 0.01)
        ' Pens are 0.01 inch wide because the page unit is inches.
        GrnPen = New Pen(Color.Green, 0.01)

        ' Raw picks follow the screen drawing's order and colours: lines first, then filled
        ' squares, then grey outlines for unassigned picks.
        If Not (RegressionComputed) Then
            Dim RedPen As Pen
            RedPen = New Pen(Color.Red, 0.01)

            For iSp = 1 To nSprds 'Loop through surveys
                For iSh = 1 To nShts(iSp)
                    If SelSprds(iSp, iSh) = 1 Then 'selected spread
                        SpType = ShtType(iSh, iSp)
                        Select Case SpType
                            '-----Forward Shot------------------------------------
                            Case "F"
                                'Plot symbol for traveltime curve starting point
                                curx = prvX + xAxisIN * (SpX(iSh, iSp) - MinDist) / OffsetRange
                                cury = prvY
                                XPosY = curx - SymFillOff
                                YPosY = cury - SymFillOff
                                e.Graphics.FillRectangle(Brushes.Red, XPosY, YPosY, SymFillW, SymFillH)
                                Nr = 0
                                For iPh = 1 To nPhns(iSp)
                                    If ArrTm(iPh, iSh, iSp) <> 0 Then
                                        Nr = Nr + 1
                                        px = prvX + xAxisIN * ((PhnX(iPh, iSp) - MinDist) / OffsetRange)
                                        py = prvY - yAxisIN * ((ArrTm(iPh, iSh, iSp) / MaxTime))
                                        'Draw top of time-distance curve
                                        If Nr = 1 Then
                                            e.Graphics.DrawLine(RedPen, curx, cury, px, py)
                                        Else
                                            e.Graphics.DrawLine(GrnPen, curx, cury, px, py)
                                        End If
                                        curx = px : cury = py
                                    End If
                                Next iPh

                                For iPh = 1 To nPhns(iSp)
                                    If ArrTm(iPh, iSh, iSp) <> 0 Then
                                        px = prvX + xAxisIN * ((PhnX(iPh, iSp) - MinDist) / OffsetRange)
                                        py = prvY - yAxisIN * ((ArrTm(iPh, iSh, iSp) / MaxTime))
                                        XPosY = px - SymFillOff
                                        YPosY = py - SymFillOff
                                        e.Graphics.FillRectangle(Brushes.Black, XPosY, YPosY, SymFillW, SymFillH)
                                        'Plot geophone symbol for not-selected, open rectangle
                                        If PhnLay(iPh, iSh, iSp) = 0 Then
                                            XPosY = px - SymOutlineOff
                                            YPosY = py - SymOutlineOff
                                            e.Graphics.DrawRectangle(GreyPen, XPosY, YPosY, SymOutlineW, SymOutlineH)
                                        End If
                                    End If
                                Next iPh

                                '-----Split Shot------------------------------------
                            Case "L"
                                'Plot symbol for traveltime curve starting point
                                For iPh = 1 To nPhns(iSp)
                                    If ArrTm(iPh, iSh, iSp) <> 0 Then
                                        curx = prvX + xAxisIN * (PhnX(iPh, iSp) - MinDist) / OffsetRange
                                        cury = prvY - yAxisIN * ArrTm(iPh, iSh, iSp) / MaxTime
                                        Exit For
                                    End If
                                Next iPh

                                ' Continues after the first pick, routing through the shot at time
                                ' 0 where neighbouring geophones straddle it.
                                For iPh = iPh + 1 To nPhns(iSp)
                                    If ArrTm(iPh, iSh, iSp) <> 0 Then
                                        If SpX(iSh, iSp) < PhnX(iPh, iSp) And SpX(iSh, iSp) > PhnX(iPh - 1, iSp) Then
                                            'Plot line from last geophone to shot point
                                            px = prvX + xAxisIN * ((SpX(iSh, iSp) - MinDist) / OffsetRange)
                                            py = prvY
                                            e.Graphics.DrawLine(RedPen, curx, cury, px, py)
                                            curx = px : cury = py
                                            'Plot line from shot point to geophone on right
                                            px = prvX + xAxisIN * ((PhnX(iPh, iSp) - MinDist) / OffsetRange)
                                            py = prvY - yAxisIN * (ArrTm(iPh, iSh, iSp) / MaxTime)
                                            e.Graphics.DrawLine(RedPen, curx, cury, px, py)
                                            curx = px : cury = py
                                        Else
                                            px = prvX + xAxisIN * ((PhnX(iPh, iSp) - MinDist) / OffsetRange)
                                            py = prvY - yAxisIN * ((ArrTm(iPh, iSh, iSp) / MaxTime))
                                            e.Graphics.DrawLine(GrnPen, curx, cury, px, py)
                                            curx = px : cury = py
                                        End If
                                    End If
                                Next iPh

                                For iPh = 1 To nPhns(iSp)
                                    If ArrTm(iPh, iSh, iSp) <> 0 Then
                                        px = prvX + xAxisIN * ((PhnX(iPh, iSp) - MinDist) / OffsetRange)
                                        py = prvY - yAxisIN * ((ArrTm(iPh, iSh, iSp) / MaxTime))
                                        XPosY = px - SymFillOff
                                        YPosY = py - SymFillOff
                                        e.Graphics.FillRectangle(Brushes.Black, XPosY, YPosY, SymFillW, SymFillH)
                                        'Plot geophone symbol for not-selected, open rectangle
                                        If PhnLay(iPh, iSh, iSp) = 0 Then
                                            XPosY = px - SymOutlineOff
                                            YPosY = py - SymOutlineOff
                                            e.Graphics.DrawRectangle(GreyPen, XPosY, YPosY, SymOutlineW, SymOutlineH)
                                        End If
                                    End If
                                Next iPh
                                'Plot symbol for shot point
                                px = prvX + xAxisIN * ((SpX(iSh, iSp) - MinDist) / OffsetRange)
                                py = prvY
                                XPosY = px - SymFillOff
                                YPosY = py - SymFillOff
                                e.Graphics.FillRectangle(Brushes.Red, XPosY, YPosY, SymFillW, SymFillH)
                                '-----Reverse Shot------------------------------------
                            Case "R"
                                'Plot traveltime points
                                'Locate first geophone for pen control
                                For iPh = 1 To nPhns(iSp)
                                    If ArrTm(iPh, iSh, iSp) <> 0 Then
                                        curx = prvX + xAxisIN * ((PhnX(iPh, iSp) - MinDist) / OffsetRange)
                                        cury = prvY - yAxisIN * (ArrTm(iPh, iSh, iSp) / MaxTime)
                                        Exit For
                                    End If
                                Next iPh
                                'Plot lines between geophones
                                For iPh = iPh + 1 To nPhns(iSp)
                                    If ArrTm(iPh, iSh, iSp) <> 0 Then
                                        px = prvX + xAxisIN * ((PhnX(iPh, iSp) - MinDist) / OffsetRange)
                                        py = prvY - yAxisIN * (ArrTm(iPh, iSh, iSp) / MaxTime)
                                        e.Graphics.DrawLine(GrnPen, curx, cury, px, py)
                                        curx = px : cury = py
                                    End If
                                Next iPh
                                'Locate shot point location in target box
                                px = prvX + xAxisIN * ((SpX(iSh, iSp) - MinDist) / OffsetRange)
                                py = prvY
                                'Plot line from last geophone to shot point
                                e.Graphics.DrawLine(RedPen, curx, cury, px, py)
                                XPosY = px - SymFillOff
                                YPosY = py - SymFillOff
                                e.Graphics.FillRectangle(Brushes.Red, XPosY, YPosY, SymFillW, SymFillH)
                                For iPh = 1 To nPhns(iSp)
                                    If ArrTm(iPh, iSh, iSp) <> 0 Then
                                        px = prvX + xAxisIN * (PhnX(iPh, iSp) - MinDist) / OffsetRange
                                        py = prvY - yAxisIN * ArrTm(iPh, iSh, iSp) / MaxTime
                                        XPosY = px - SymFillOff
                                        YPosY = py - SymFillOff
                                        e.Graphics.FillRectangle(Brushes.Black, XPosY, YPosY, SymFillW, SymFillH)
                                        'Plot geophone symbol for not-selected, open rectangle
                                        If PhnLay(iPh, iSh, iSp) = 0 Then
                                            XPosY = px - SymOutlineOff
                                            YPosY = py - SymOutlineOff
                                            e.Graphics.DrawRectangle(GreyPen, XPosY, YPosY, SymOutlineW, SymOutlineH)
                                        End If
                                    End If
                                Next iPh
                        End Select
                    End If
                Next iSh
            Next iSp


        ElseIf RegressionComputed Then
            ' Fitted lines are drawn as in TD_ScrnPlot with 0.0125-inch pens, and LineNum advances
            ' the same way as Regression's line counter.
            Dim Nl, LayNum As Integer
            Dim RegLinLine() As Color = {Color.Green, Color.Blue, Color.Magenta, Color.Brown, Color.DarkGray, Color.DarkOrange}

            For iSp = 1 To nSprds 'Loop through spreads
                LineNum = 0
                For iSh = 1 To nShts(iSp)

                    If SelSprds(iSp, iSh) = 1 Then 'selected spread
                        SpType = ShtType(iSh, iSp)

                        Select Case SpType
                            '-----Forward Shot------------------------------------
                            Case "F"
                                LineNum = LineNum + 1
                                'Locate maximum layer number
                                Nl = 0
                                For iPh = 1 To nPhns(iSp)
                                    If Nl < PhnLay(iPh, iSh, iSp) Then _
                                               Nl = PhnLay(iPh, iSh, iSp)
                                Next iPh
                                For LayNum = 1 To Nl
                                    If LayNum = 1 Then
                                        curx = prvX + xAxisIN * (SpX(iSh, iSp) - MinDist) / OffsetRange
                                        cury = prvY
                                        ' Forward crossovers are distances from the shot, hence
                                        ' SpX is added.
                                        XPosY = Xcross(iSp, LineNum, LayNum + 1) + SpX(iSh, iSp)
                                        YPosY = Tcross(iSp, LineNum, LayNum + 1)
                                        px = prvX + xAxisIN * (XPosY - MinDist) / OffsetRange
                                        py = prvY - yAxisIN * (YPosY / MaxTime)
                                        'Plot traveltime line
                                        e.Graphics.DrawLine(New Pen(Color.Red, 0.0125), curx, cury, px, py)
                                        curx = px : cury = py
                                    ElseIf LayNum > 1 And LayNum < Nl Then
                                        XPosY = Xcross(iSp, LineNum, LayNum + 1) + SpX(iSh, iSp)
                                        YPosY = Tcross(iSp, LineNum, LayNum + 1)
                                        px = prvX + xAxisIN * (XPosY - MinDist) / OffsetRange
                                        py = prvY - yAxisIN * (YPosY / MaxTime)
                                        'Plot traveltime line from last point to new point.
                                        e.Graphics.DrawLine(New Pen(RegLinLine(LayNum), 0.0125), curx, cury, px, py)
                                        curx = px : cury = py
                                    ElseIf LayNum = Nl Then
                                        XPosY = PhnX(nPhns(iSp), iSp) - SpX(iSh, iSp)
                                        YPosY = Intercept(iSp, LineNum, LayNum) + _
                                                    xslope(iSp, LineNum, LayNum) * XPosY
                                        XPosY = XPosY + SpX(iSh, iSp)
                                        px = prvX + xAxisIN * (XPosY - MinDist) / OffsetRange
                                        py = prvY - yAxisIN * (YPosY / MaxTime)
                                        e.Graphics.DrawLine(New Pen(RegLinLine(LayNum), 0.0125), curx, cury, px, py)
                                    End If
                                Next LayNum

                                '-----Split Shot------------------------------------
                            Case "L"
                                LineNum = LineNum + 1
                                'Locate geophones straddling split shot
                                For iPh = 1 To nPhns(iSp) - 1
                                    If SpX(iSh, iSp) > PhnX(iPh, iSp) And SpX(iSh, iSp) < PhnX(iPh + 1, iSp) Then
                                        Exit For
                                    End If
                                Next iPh
                                LastLeftPhn = iPh
                                'Locate maximum layer number
                                Nl = 0
                                For iPh = 1 To LastLeftPhn
                                    If Nl < PhnLay(iPh, iSh, iSp) Then _
                                               Nl = PhnLay(iPh, iSh, iSp)
                                Next iPh
                                'retrieve value at left end of line
                                For LayNum = 1 To Nl
                                    If LayNum = 1 Then
                                        curx = prvX + xAxisIN * (SpX(iSh, iSp) - MinDist) / OffsetRange
                                        cury = prvY
                                        XPosY = (Xcross(iSp, LineNum, LayNum + 1))
                                        YPosY = Tcross(iSp, LineNum, LayNum + 1)
                                        px = prvX + xAxisIN * (XPosY - MinDist) / OffsetRange
                                        py = prvY - yAxisIN * YPosY / MaxTime
                                        'Plot traveltime line
                                        e.Graphics.DrawLine(New Pen(Color.Red, 0.0125), curx, cury, px, py)
                                        curx = px : cury = py
                                    ElseIf LayNum > 1 And LayNum < Nl Then
                                        XPosY = (Xcross(iSp, LineNum, LayNum + 1))
                                        YPosY = Tcross(iSp, LineNum, LayNum + 1)
                                        px = prvX + xAxisIN * (XPosY - MinDist) / OffsetRange
                                        py = prvY - yAxisIN * (YPosY / MaxTime)
                                        'Plot traveltime line from last point to new point.
                                        e.Graphics.DrawLine(New Pen(RegLinLine(LayNum), 0.0125), curx, cury, px, py)
                                        curx = px : cury = py
                                    ElseIf LayNum = Nl Then
                                        ' The left side is extended to geophone 1 with a - slope *
                                        ' d, where d is negative.
                                        XPosY = PhnX(1, iSp) - SpX(iSh, iSp)
                                        YPosY = Intercept(iSp, LineNum, LayNum) - _
                                                    xslope(iSp, LineNum, LayNum) * XPosY
                                        XPosY = XPosY + SpX(iSh, iSp)
                                        px = prvX + xAxisIN * (XPosY - MinDist) / OffsetRange
                                        py = prvY - yAxisIN * (YPosY / MaxTime)
                                        'Plot traveltime line from last point to new point. 
                                        e.Graphics.DrawLine(New Pen(RegLinLine(LayNum), 0.0125), curx, cury, px, py)
                                        curx = px : cury = py
                                    End If
                                Next LayNum

                                'Repeat above with the data recorded on the right side of the spread.
                                Nl = 0
                                For iPh = LastLeftPhn + 1 To nPhns(iSp)
                                    If Nl < PhnLay(iPh, iSh, iSp) Then _
                                               Nl = PhnLay(iPh, iSh, iSp)
                                Next iPh
                                For LayNum = 1 To Nl
                                    If LayNum = 1 Then
                                        curx = prvX + xAxisIN * (SpX(iSh, iSp) - MinDist) / OffsetRange
                                        cury = prvY
                                        XPosY = Xcross(iSp, LineNum + 1, LayNum + 1) + SpX(iSh, iSp)
                                        YPosY = Tcross(iSp, LineNum + 1, LayNum + 1)
                                        px = prvX + xAxisIN * (XPosY - MinDist) / OffsetRange
                                        py = prvY - yAxisIN * (YPosY / MaxTime)
                                        'Plot traveltime line
                                        e.Graphics.DrawLine(New Pen(Color.Red, 0.0125), curx, cury, px, py)
                                        curx = px : cury = py
                                    ElseIf LayNum > 1 And LayNum < Nl Then
                                        XPosY = Xcross(iSp, LineNum + 1, LayNum + 1) + SpX(iSh, iSp)
                                        YPosY = Tcross(iSp, LineNum + 1, LayNum + 1)
                                        px = prvX + xAxisIN * (XPosY - MinDist) / OffsetRange
                                        py = prvY - yAxisIN * (YPosY / MaxTime)
                                        'Plot traveltime line from last point to new point.
                                        e.Graphics.DrawLine(New Pen(RegLinLine(LayNum), 0.0125), curx, cury, px, py)
                                        curx = px : cury = py
                                    ElseIf LayNum = Nl Then
                                        XPosY = PhnX(nPhns(iSp), iSp) - SpX(iSh, iSp)
                                        YPosY = Intercept(iSp, LineNum + 1, LayNum) + _
                                                    xslope(iSp, LineNum + 1, LayNum) * XPosY
                                        XPosY = XPosY + SpX(iSh, iSp)
                                        px = prvX + xAxisIN * (XPosY - MinDist) / OffsetRange
                                        py = prvY - yAxisIN * (YPosY / MaxTime)
                                        'Plot traveltime line from last point to new point.
                                        e.Graphics.DrawLine(New Pen(RegLinLine(LayNum), 0.0125), curx, cury, px, py)
                                    End If
                                Next LayNum
                                ' Second advance for the split shot's right-hand line.
                                LineNum = LineNum + 1

                                '-----Reverse Shot------------------------------------
                            Case "R"
                                LineNum = LineNum + 1
                                'Select the maximum layer number for the given selected spread data.
                                'Layer numbers scaned from left to right.
                                Nl = 0
                                For iPh = 1 To nPhns(iSp)
                                    If Nl < PhnLay(iPh, iSh, iSp) Then _
                                               Nl = PhnLay(iPh, iSh, iSp)
                                Next iPh
                                For LayNum = 1 To Nl
                                    If LayNum = 1 Then
                                        curx = prvX + xAxisIN * (SpX(iSh, iSp) - MinDist) / OffsetRange
                                        cury = prvY
                                        XPosY = Xcross(iSp, LineNum, LayNum + 1)
                                        YPosY = Tcross(iSp, LineNum, LayNum + 1)
                                        px = prvX + xAxisIN * (XPosY - MinDist) / OffsetRange
                                        py = prvY - yAxisIN * (YPosY / MaxTime)
                                        'Plot tcross to left geophone
                                        e.Graphics.DrawLine(New Pen(Color.Red, 0.0125), curx, cury, px, py)
                                        curx = px : cury = py
                                    ElseIf LayNum > 1 And LayNum < Nl Then
                                        XPosY = Xcross(iSp, LineNum, LayNum + 1)
                                        YPosY = Tcross(iSp, LineNum, LayNum + 1)
                                        px = prvX + xAxisIN * (XPosY - MinDist) / OffsetRange
                                        py = prvY - yAxisIN * (YPosY / MaxTime)
                                        'Plot traveltime line from last point to new point.
                                        e.Graphics.DrawLine(New Pen(RegLinLine(LayNum), 0.0125), curx, cury, px, py)
                                        curx = px : cury = py
                                    ElseIf LayNum = Nl Then
                                        XPosY = PhnX(1, iSp) - SpX(iSh, iSp)
                                        YPosY = Intercept(iSp, LineNum, LayNum) - _
                                          xslope(iSp, LineNum, LayNum) * XPosY
                                        XPosY = XPosY + SpX(iSh, iSp)
                                        px = prvX + xAxisIN * (XPosY - MinDist) / OffsetRange
                                        py = prvY - yAxisIN * (YPosY / MaxTime)
                                        'Plot TD line from last point to new point.
                                        e.Graphics.DrawLine(New Pen(RegLinLine(LayNum), 0.0125), curx, cury, px, py)
                                    End If
                                Next LayNum
                        End Select
                    End If
                Next iSh
            Next iSp

            'Plot points
            For iSp = 1 To nSprds
                ' Symbols are drawn after every fitted line so they stay visible.
                For iSh = 1 To nShts(iSp)
                    If SelSprds(iSp, iSh) = 1 Then
                        SpType = ShtType(iSh, iSp)
                        '-----Forward Shot------------------------------------
                        If SpType = "F" Then
                            curx = prvX + xAxisIN * (SpX(iSh, iSp) - MinDist) / OffsetRange
                            cury = prvY
                            XPosY = curx - SymFillOff
                            YPosY = cury - SymFillOff
                            e.Graphics.FillRectangle(Brushes.Red, XPosY, YPosY, SymFillW, SymFillH)

                            Nr = 0
                            For iPh = 1 To nPhns(iSp)
                                If ArrTm(iPh, iSh, iSp) <> 0 Then
                                    px = prvX + xAxisIN * (PhnX(iPh, iSp) - MinDist) / OffsetRange
                                    py = prvY - yAxisIN * ArrTm(iPh, iSh, iSp) / MaxTime
                                    XPosY = px - SymFillOff
                                    YPosY = py - SymFillOff
                                    e.Graphics.FillRectangle(Brushes.Black, XPosY, YPosY, SymFillW, SymFillH)
                                    'Plot geophone symbol for not-selected, open rectangle
                                    If PhnLay(iPh, iSh, iSp) = 0 Then
                                        XPosY = px - SymOutlineOff
                                        YPosY = py - SymOutlineOff
                                        e.Graphics.DrawRectangle(GreyPen, XPosY, YPosY, SymOutlineW, SymOutlineH)
                                    End If
                                End If
                            Next iPh
                            '-----Split Shot------------------------------------
                        ElseIf SpType = "L" Then
                            For iPh = 1 To nPhns(iSp)
                                If ArrTm(iPh, iSh, iSp) <> 0 Then
                                    px = prvX + xAxisIN * (PhnX(iPh, iSp) - MinDist) / OffsetRange
                                    py = prvY - yAxisIN * ArrTm(iPh, iSh, iSp) / MaxTime
                                    XPosY = px - SymFillOff
                                    YPosY = py - SymFillOff
                                    e.Graphics.FillRectangle(Brushes.Black, XPosY, YPosY, SymFillW, SymFillH)
                                    'Plot geophone symbol for not-selected, open rectangle
                                    If PhnLay(iPh, iSh, iSp) = 0 Then
                                        XPosY = px - SymOutlineOff
                                        YPosY = py - SymOutlineOff
                                        e.Graphics.DrawRectangle(GreyPen, XPosY, YPosY, SymOutlineW, SymOutlineH)
                                    End If
                                End If
                            Next iPh
                            'Plot symbol for shot point
                            px = prvX + xAxisIN * (SpX(iSh, iSp) - MinDist) / OffsetRange
                            py = prvY
                            XPosY = px - SymFillOff
                            YPosY = py - SymFillOff
                            e.Graphics.FillRectangle(Brushes.Red, XPosY, YPosY, SymFillW, SymFillH)
                            '-----Reverse Shot------------------------------------
                        ElseIf SpType = "R" Then
                            'Plot symbol for shot point
                            'Locate shot point location in target box
                            px = prvX + xAxisIN * (SpX(iSh, iSp) - MinDist) / OffsetRange
                            py = prvY
                            XPosY = px - SymFillOff
                            YPosY = py - SymFillOff
                            e.Graphics.FillRectangle(Brushes.Red, XPosY, YPosY, SymFillW, SymFillH)
                            'Plot geophone symbol for traveltime curve
                            For iPh = 1 To nPhns(iSp)
                                If ArrTm(iPh, iSh, iSp) <> 0 Then
                                    px = prvX + xAxisIN * (PhnX(iPh, iSp) - MinDist) / OffsetRange
                                    py = prvY - yAxisIN * ArrTm(iPh, iSh, iSp) / MaxTime
                                    XPosY = px - SymFillOff
                                    YPosY = py - SymFillOff
                                    e.Graphics.FillRectangle(Brushes.Black, XPosY, YPosY, SymFillW, SymFillH)
                                    'Plot geophone symbol for not-selected, open rectangle
                                    If PhnLay(iPh, iSh, iSp) = 0 Then
                                        XPosY = px - SymOutlineOff
                                        YPosY = py - SymOutlineOff
                                        e.Graphics.DrawRectangle(GreyPen, XPosY, YPosY, SymOutlineW, SymOutlineH)
                                    End If
                                End If
                            Next iPh
                        End If

                    End If
                Next iSh
            Next iSp

        End If

        ' Landscape pages end here; only portrait carries the summary.
        If Not (WriteReport) Then
            Ps.Dispose() : GreyPen.Dispose() : GrnPen.Dispose()
            FontTitle.Dispose() : AxisTitleFont.Dispose() : LabelFont.Dispose()
            Exit Sub
        End If

        'Start writing text below time distance curve
        Dim DataSummaryFont As New Font("Arial", 10, FontStyle.Regular)
        Dim StrHeight As Single
        Dim TempSize As SizeF
        Dim cntr As Integer
        Dim FrameWidth As Single
        ' The summary frame is 5.5 inches wide and centred in the printable width like the plot.
        FrameWidth = 5.5
        TempSize = e.Graphics.MeasureString("O", DataSummaryFont)
        ' Line spacing is 1.2 times the height of one line of text.
        StrHeight = TempSize.Height * 1.2

        ' If the plot is larger than the print size then start a new page.
        If xAxisIN > 5 Or yAxisIN > 3.5 Then
            prvY = 1.0
            cury = prvY
        Else
            ' Only portrait reaches this point, and there xAxisIN and yAxisIN were just set to 5
            ' and 3.5, so this branch is the one taken: the frame starts 1 inch below the bottom
            ' of the plot box.
            prvY = prvY + 1
        End If

        Dim StrLeft, StrTop As Single
        ' Text is indented 0.15 inch inside the frame and starts one line below its top.
        prvX = LeftMarg + (PgWidth - FrameWidth) / 2
        StrLeft = prvX + 0.15
        StrTop = prvY + StrHeight

        ' Titles longer than 63 characters after trimming are cut to 63 and end in "...".
        If ProjName.Trim.Length > 63 Then
            e.Graphics.DrawString("Project Title:  " & ProjName.Substring(0, 63) & "...", _
                      DataSummaryFont, New SolidBrush(Color.Black), StrLeft, StrTop)
        Else
            e.Graphics.DrawString("Project Title:  " & ProjName, DataSummaryFont, New SolidBrush(Color.Black), StrLeft, StrTop)
        End If

        ' Draw file name below title
        StrTop += StrHeight
        ' An empty file name prints as unsaved data; names longer than 60 characters are cut the
        ' same way.
        If InputFileName = "" Then
            e.Graphics.DrawString("Data File Name:  " & "Data not saved!", DataSummaryFont, New SolidBrush(Color.Black), StrLeft, StrTop)
        ElseIf InputFileName.Trim.Length > 60 Then
            e.Graphics.DrawString("Project File Name:  " & InputFileName.Substring(0, 60) & "...", _
                          DataSummaryFont, New SolidBrush(Color.Black), StrLeft, StrTop)
        Else
            e.Graphics.DrawString("Project File Name:  " & InputFileName, DataSummaryFont, New SolidBrush(Color.Black), StrLeft, StrTop)
        End If

        'Write summary stats below project title heading
        StrTop += StrHeight
        e.Graphics.DrawString("Number of Layers:  " & nLay.ToString, DataSummaryFont, New SolidBrush(Color.Black), StrLeft, StrTop)
        StrTop += StrHeight
        e.Graphics.DrawString("Total Number of Spreads:  " & nSprds.ToString, DataSummaryFont, New SolidBrush(Color.Black), StrLeft, StrTop)
        StrTop += StrHeight
        ' The spread length is the span of the selected pairs' positions from the last screen
        ' draw, not of every spread.
        tickVal = MaxDist - MinDist
        ' "#,###.0" groups thousands, so 1234.5 prints as 1,234.5 and a zero span as .0.
        str = tickVal.ToString("#,###.0")
        e.Graphics.DrawString("Total Spread Length:  " & str & Dlbl, DataSummaryFont, New SolidBrush(Color.Black), StrLeft, StrTop)
        StrTop += StrHeight
        ' Shot and geophone totals sum over every spread, selected or not.
        cntr = 0
        For i = 1 To nSprds
            cntr = cntr + nShts(i)
        Next i
        e.Graphics.DrawString("Total Number of Shot Points:  " & cntr.ToString, DataSummaryFont, New SolidBrush(Color.Black), StrLeft, StrTop)
        StrTop += StrHeight
        cntr = 0
        For i = 1 To nSprds
            cntr = cntr + nPhns(i)
        Next i
        e.Graphics.DrawString("Total Number of Geophones:  " & cntr.ToString, DataSummaryFont, New SolidBrush(Color.Black), StrLeft, StrTop)
        StrTop += StrHeight
        e.Graphics.DrawString("Spread Statistics:", DataSummaryFont, New SolidBrush(Color.Black), StrLeft, StrTop)
        StrTop += StrHeight
        str = "Spread         Shots        Geophones"
        TempSize = e.Graphics.MeasureString(str, DataSummaryFont)
        ' The table heading is centred in the frame, and the three columns start 0.25, 1.0 and
        ' 1.75 inches from the heading's left end.
        curx = prvX + (FrameWidth - TempSize.Width) / 2
        e.Graphics.DrawString(str, New Font("Arial", 10, FontStyle.Underline), New SolidBrush(Color.Black), curx, StrTop)
        For i = 1 To nSprds
            StrTop += StrHeight
            e.Graphics.DrawString(SprdSym(i), DataSummaryFont, New SolidBrush(Color.Black), curx + 0.25, StrTop)
            ' The # formats print nothing for a count of 0 and every digit of larger counts.
            e.Graphics.DrawString(nShts(i).ToString("#"), DataSummaryFont, New SolidBrush(Color.Black), curx + 1.0, StrTop)
            e.Graphics.DrawString(nPhns(i).ToString("##"), DataSummaryFont, New SolidBrush(Color.Black), curx + 1.75, StrTop)
        Next i
        StrTop += StrHeight * 1.5

        ' The frame runs from its top down to half a line below the last table row.
        e.Graphics.DrawRectangle(Ps, prvX, prvY, FrameWidth, StrTop - prvY)

        'Release objects created in print process
        Ps.Dispose()
        GrnPen.Dispose()
        DataSummaryFont.Dispose()
        FontTitle.Dispose()
        LabelFont.Dispose()

    End Sub


    ''' <summary>
    ''' Largest geophone or shot position over the selected pairs. The running value starts at 0, so
    ''' if every position is negative the result is 0. A spread's geophones are rescanned for each
    ''' of its selected shots, which leaves the result unchanged.
    ''' </summary>
    Private Function GetMaxOffset() As Single

        Dim i, j, k As Integer
        Dim Offset As Single = 0.0

        'Find maximum offset for selected spreads.  Normally,
        'the maximum offset will be the last geophone unless
        'the last shot point is positioned beyond the last
        'geophone.
        For i = 1 To SRIM.nSprds
            For j = 1 To nShts(i)
                If SelSprds(i, j) = 1 Then
                    For k = 1 To nPhns(i)
                        If Offset < PhnX(k, i) Then Offset = PhnX(k, i)
                    Next k
                    If Offset < SpX(j, i) Then Offset = SpX(j, i)
                End If
            Next j
        Next i

        GetMaxOffset = Offset


    End Function


    ''' <summary>
    ''' Smallest geophone or shot position over the selected pairs, starting from 99999.9: positions
    ''' above that are never chosen, and with nothing selected 99999.9 is returned.
    ''' </summary>
    Private Function GetMinOffset() As Single

        Dim i, j, k As Integer
        Dim Offset As Single = 99999.9

        'Find minimum offset of selected spreads
        'Normally the minimum offset will be the first geophone
        'unless the first shot point is positioned in front of
        'the first geophone.
        For i = 1 To SRIM.nSprds
            For j = 1 To nShts(i)
                If SelSprds(i, j) = 1 Then
                    For k = 1 To nPhns(i)
                        If Offset > PhnX(k, i) Then Offset = PhnX(k, i)
                    Next k
                    If Offset > SpX(j, i) Then Offset = SpX(j, i)
                End If
            Next j
        Next i

        GetMinOffset = Offset


    End Function


    ''' <summary>
    ''' Largest arrival time on the selected pairs, raised to the next multiple of 10 strictly above
    ''' it: 73 gives 80, exactly 80 gives 90, and no picks at all give 10. The local MaxTime hides
    ''' the field of that name; the caller stores the result there.
    ''' </summary>
    Private Function GetMaxTime() As Single

        Dim i, j, k As Integer
        Dim MaxTime, tMax As Single

        'Find maximum travel time of selected data
        MaxTime = 0.0
        For i = 1 To nSprds
            For j = 1 To nShts(i)
                If SelSprds(i, j) = 1 Then
                    For k = 1 To nPhns(i)
                        If MaxTime < ArrTm(k, j, i) Then MaxTime = ArrTm(k, j, i)
                    Next k
                End If
            Next j
        Next i
        'Set maximum travel time to nearest 10 ms above the max value
        tMax = Int(MaxTime / 10) * 10
        ' Starting from the multiple of 10 at or below the maximum and stepping until strictly
        ' greater leaves headroom above the highest pick.
        Do Until tMax > MaxTime
            tMax = tMax + 10
        Loop
        GetMaxTime = tMax

    End Function


    ''' <summary>
    ''' Draws the pick and shot symbols over the fitted lines and stores their pixel positions in
    ''' GeoXY and SpXY for the mouse handler, with the same mapping as TD_ScrnPlot. Unassigned picks
    ''' get a 10-pixel grey outline centred by SymOutlineOff 5, larger than the 5-pixel outline in
    ''' raw mode. A failure sets ChkErr to 1, which the button handler checks after TD_ScrnPlot
    ''' returns.
    ''' </summary>
    Private Sub ReplotPts(ByVal Plt As Graphics)

        Try

            'Draws traveltimes regression points on screen
            Dim iPh, iSh, iSp As Integer
            Dim GeoHit As Integer
            Dim HeightPx As Single
            Dim py, px As Single
            Dim GreyPen As Pen = New Pen(Color.Gray, 1)
            Dim SymFill As New Size(3, 3)
            Dim SymOutline As New Size(10, 10)
            Dim SymOutlineOff As Integer
            Dim GeoUnselRect, OffsetRect, locSh As Point
            GeoHit = 1
            SymOutlineOff = 5

            ' The With block supplies only the client height; widths are read from
            ' picTD.ClientRectangle directly.
            With picTD.ClientRectangle
                'compute coordinates for point x,y in pixels
                HeightPx = .Height
                For iSp = 1 To nSprds
                    For iSh = 1 To nShts(iSp)
                        If SelSprds(iSp, iSh) = 1 Then 'selected spread

                            Select Case ShtType(iSh, iSp)
                                '-----Forward Shot------------------------------------
                                Case "F"
                                    'Plot the symbol for traveltime curve starting point
                                    'Locate shot point location in target box
                                    px = picTD.ClientRectangle.Width * (SpX(iSh, iSp) - MinDist) / OffsetRange
                                    py = HeightPx
                                    SpXY(iSp, iSh, 1) = CInt(px)
                                    SpXY(iSp, iSh, 2) = CInt(py)
                                    Plt.FillRectangle(Brushes.Red, New Rectangle(New Point(px - GeoHit, py - GeoHit), SymFill))
                                    'Locate geophone positions in target box
                                    For iPh = 1 To nPhns(iSp)
                                        If ArrTm(iPh, iSh, iSp) <> 0 Then
                                            px = picTD.ClientRectangle.Width * (PhnX(iPh, iSp) - MinDist) / OffsetRange
                                            py = HeightPx - picTD.ClientRectangle.Height * ArrTm(iPh, iSh, iSp) / MaxTime
                                            GeoXY(iSp, iPh, iSh, 1) = CInt(px)
                                            GeoXY(iSp, iPh, iSh, 2) = CInt(py)
                                            Plt.FillRectangle(Brushes.Black, New Rectangle(New Point(px - GeoHit, py - GeoHit), SymFill))
                                            'Plot geophone symbol for not-selected, open rectangle
                                            If PhnLay(iPh, iSh, iSp) = 0 Then
                                                GeoUnselRect = New Point(px - SymOutlineOff, py - SymOutlineOff)
                                                Plt.DrawRectangle(GreyPen, New Rectangle(GeoUnselRect, SymOutline))
                                            End If
                                        End If
                                    Next iPh

                                    '-----Split Shot------------------------------------
                                Case "L"
                                    For iPh = 1 To nPhns(iSp)
                                        If ArrTm(iPh, iSh, iSp) <> 0 Then
                                            px = picTD.ClientRectangle.Width * (PhnX(iPh, iSp) - MinDist) / OffsetRange
                                            py = HeightPx - picTD.ClientRectangle.Height * ArrTm(iPh, iSh, iSp) / MaxTime
                                            'Keep track of the limits of this traveltime
                                            'point for the mouse click routine.
                                            GeoXY(iSp, iPh, iSh, 1) = CInt(px) 'X coordinate pixel location
                                            GeoXY(iSp, iPh, iSh, 2) = CInt(py) 'Y coordinate pixel location
                                            'plot points for which data exists
                                            locSh = New Point(px - GeoHit, py - GeoHit)
                                            Plt.FillRectangle(Brushes.Black, New Rectangle(locSh, SymFill))

                                            'Plot geophone symbol for not-selected, open rectangle
                                            If PhnLay(iPh, iSh, iSp) = 0 Then
                                                GeoUnselRect = New Point(px - SymOutlineOff, py - SymOutlineOff)
                                                Plt.DrawRectangle(GreyPen, New Rectangle(GeoUnselRect, SymOutline))
                                            End If
                                        End If
                                    Next iPh
                                    'Locate shot position on time-distance curve
                                    px = picTD.ClientRectangle.Width * (SpX(iSh, iSp) - MinDist) / OffsetRange
                                    py = HeightPx
                                    SpXY(iSp, iSh, 1) = CInt(px)
                                    SpXY(iSp, iSh, 2) = CInt(py)
                                    locSh = New Point(px - GeoHit, py - GeoHit)
                                    Plt.FillRectangle(Brushes.Red, New Rectangle(locSh, SymFill))

                                    '-----Reverse Shot------------------------------------
                                Case "R"
                                    ' Reverse shots store the shot position first, then each
                                    ' pick's.
                                    px = picTD.ClientRectangle.Width * (SpX(iSh, iSp) - MinDist) / OffsetRange
                                    py = HeightPx
                                    SpXY(iSp, iSh, 1) = CInt(px)
                                    SpXY(iSp, iSh, 2) = CInt(py)
                                    locSh = New Point(px - GeoHit, py - GeoHit)
                                    'Plot shot point symbol
                                    Plt.FillRectangle(Brushes.Red, New Rectangle(locSh, SymFill))

                                    For iPh = 1 To nPhns(iSp)
                                        If ArrTm(iPh, iSh, iSp) <> 0 Then
                                            px = picTD.ClientRectangle.Width * (PhnX(iPh, iSp) - MinDist) / OffsetRange
                                            py = HeightPx - picTD.ClientRectangle.Height * ArrTm(iPh, iSh, iSp) / MaxTime
                                            GeoXY(iSp, iPh, iSh, 1) = CInt(px)
                                            GeoXY(iSp, iPh, iSh, 2) = CInt(py)
                                            'Plot geophone symbol for selected, filled-in square
                                            Plt.FillRectangle(Brushes.Black, New Rectangle(New Point(px - GeoHit, py - GeoHit), SymFill))
                                            'Plot geophone symbol for not-selected, open rectangle
                                            If PhnLay(iPh, iSh, iSp) = 0 Then
                                                OffsetRect = New Point(px - SymOutlineOff, py - SymOutlineOff)
                                                Plt.DrawRectangle(GreyPen, New Rectangle(OffsetRect, SymOutline))
                                            End If
                                        End If
                                    Next iPh
                            End Select
                        End If
                    Next iSh
                Next iSp
                GreyPen.Dispose()
            End With

        Catch ex As Exception
            ChkErr = 1
            MessageBox.Show("Replotting time-distance curve failed!" & ControlChars.CrLf & ex.Message, _
            "Plotting Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Gives TD_ScrnPlot a Graphics over a new bitmap the size of picTD, shown as its Image so the
    ''' drawing persists across repaints. The previous image is disposed only after it has been
    ''' replaced, so the box never holds a disposed image. The caller disposes the returned
    ''' Graphics.
    ''' </summary>
    Private Function GetGraphicsObject() As Graphics

        Dim result As New Bitmap(picTD.Width, picTD.Height)
        Dim replaced As Image = picTD.Image
        ' Put bmp into Picture
        picTD.Image = result
        If replaced IsNot Nothing Then replaced.Dispose()
        Return System.Drawing.Graphics.FromImage(result)

    End Function

End Class
