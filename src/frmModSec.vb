' Draws a layered seismic model as a cross-section, both on screen and on a printed page. Shot and
' geophone positions with their surface and interface elevations are pooled and sorted by
' distance. Each layer is drawn as a hatched polygon, with its velocity labelled at its thickest
' point. Paint must call the two axis methods before DrawGeoSection, because they set the plot
' ranges and rounded elevation limits that the section and the printout reuse. Printing does not
' re-sort or re-measure, so it relies on the fields left by the most recent Paint. In metric mode
' the shared survey arrays are converted only while drawing or printing.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Public Class frmModSec
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Extremes of distance over every shot and geophone, set by DrawDistanceAxis; MinDist maps to
    ''' the left edge of the plot box.
    ''' </summary>
    Private MaxDist As Single, MinDist As Single
    ''' <summary>
    ''' Raw elevation extremes from DrawElevAxis; MinElev is lowered by 10% of the span before it is
    ''' rounded.
    ''' </summary>
    Private MaxElev As Single, MinElev As Single
    ''' <summary>
    ''' Plot limits rounded outward to multiples of 10 that bracket MaxElev and MinElev strictly;
    ''' PltMaxElev maps to the top edge of the box and PltMinElev to the bottom.
    ''' </summary>
    Private PltMaxElev As Single, PltMinElev As Single
    Private PltElevRange As Single
    Private DistRange As Single
    ''' <summary>
    ''' Number of pooled points (all shots plus all geophones), set by Sort; xpos and ypos are
    ''' filled from index 1 to pts.
    ''' </summary>
    Private pts As Integer
    ''' <summary>
    ''' Point distances in ascending order after Sort; index 0 is unused.
    ''' </summary>
    Private xpos() As Single
    ''' <summary>
    ''' ypos(k, 1) is the surface elevation at point k, and ypos(k, l) for l &gt; 1 is the elevation
    ''' of the interface at the top of layer l.
    ''' </summary>
    Private ypos(,) As Single
    ''' <summary>
    ''' Hatch pattern per layer, picked as FillDesign(layer - 1), so the ten entries cover ten
    ''' layers.
    ''' </summary>
    Private FillDesign(9) As HatchStyle
    ''' <summary>
    ''' Set by PrntGeoSection from the page orientation; only portrait pages get the summary report
    ''' under the plot.
    ''' </summary>
    Private WriteReport As Boolean
    Private Sub frmModSec_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        ' Positions are converted to metres before any coordinate is computed, so axis limits and
        ' labels come out in metres. The Catch does not rethrow, so the multiply-back after the
        ' Try is reached even when plotting fails.
        If Units = "M" Then ScaleSection(1 / CONVERT)
        Try
            ' The two axis calls must come first. They set MaxDist, MinDist, DistRange, PltMaxElev
            ' and PltElevRange, which DrawGeoSection divides by.
            DrawElevAxis()
            DrawDistanceAxis()
            DrawGeoSection()
        Catch ex As Exception
            MessageBox.Show("Plot operation failed!  Form incomplete." & vbCrLf & ex.Message, "Plot Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        If Units = "M" Then ScaleSection(CONVERT)
    End Sub
    ''' <summary>
    ''' The SIP arrays hold positions and elevations in feet and velocities in ft/ms. For a metric
    ''' survey they are divided by CONVERT in place before the section is drawn or printed, and
    ''' multiplied back afterwards, array for array, so that they stay in feet.
    ''' </summary>
    Private Sub ScaleSection(ByVal f As Double)
        ' Interfaces run over nLay - 1 layers, because the surface is held separately in esp and
        ' eg, while the velocities run over all nLay layers.
        Dim i As Integer, j As Integer, k As Integer
        For i = 1 To nnSprds
            For j = 1 To nnShts(i)
                xsp(j, i) = xsp(j, i) * f
                esp(j, i) = esp(j, i) * f
                For k = 1 To nLay - 1
                    ers(j, i, k) = ers(j, i, k) * f
                Next
            Next
            For j = 1 To nnPhns(i)
                xg(j, i) = xg(j, i) * f
                eg(j, i) = eg(j, i) * f
                For k = 1 To nLay - 1
                    erp(j, i, k) = erp(j, i, k) * f
                Next
            Next
            For k = 1 To nLay
                vva(i, k) = vva(i, k) * f
                vha(i, k) = vha(i, k) * f
            Next
        Next
    End Sub
    Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrint.Click
        ' PlotType and ChkErr are shared with the axis-size dialog. A non-zero ChkErr after the
        ' dialog abandons the print and is reset, so the next attempt starts clear.
        PlotType = "Geo"
        Dim AxDimF As New frmAxesDim
        AxDimF.ShowDialog()
        If ChkErr <> 0 Then
            ChkErr = 0
            Exit Sub
        End If
        Try
            ' The page setup dialog opens on the document's current settings. Any result other
            ' than OK or Cancel keeps those settings and goes on to print.
            PageSetupDialog.PageSettings = PrintDoc.DefaultPageSettings
            Dim PageResult As DialogResult, ans As DialogResult
            PageResult = PageSetupDialog.ShowDialog
            If PageResult = Windows.Forms.DialogResult.OK Then 'Set print job properties to new page setup
                PrintDoc.DefaultPageSettings = PageSetupDialog.PageSettings
            ElseIf PageResult = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            ' xAxisIN is in inches, and 5.0 is the width that PrntGeoSection uses for portrait. In
            ' portrait, PrntGeoSection then overwrites the chosen axis lengths with 5.0 by 3.5.
            If Not PrintDoc.DefaultPageSettings.Landscape And xAxisIN > 5.0 Then 'Warn user
                ans = MessageBox.Show("The selected length for the distance axis will not fit on the paper in portrait mode properly. Do you wish to continue?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If ans = DialogResult.No Then Exit Sub
            End If
            PrintDialog.AllowPrintToFile = False 'Display the printing dialog box
            PrintDialog.AllowSelection = False
            PrintDialog.AllowSomePages = False
            Dim PrintResult As DialogResult
            ' Starting from fresh printer settings means the dialog opens on the system default
            ' printer. Only the printer name and copy count are carried over to PrintDoc.
            PrintDialog.PrinterSettings = New System.Drawing.Printing.PrinterSettings
            PrintResult = PrintDialog.ShowDialog
            If PrintResult = DialogResult.OK Then
                PrintDoc.PrinterSettings.PrinterName = PrintDialog.PrinterSettings.PrinterName
                PrintDoc.PrinterSettings.Copies = PrintDialog.PrinterSettings.Copies
                ' Print raises PrintPage on this thread, so an exception from PrntGeoSection ends
                ' up in the Catch below.
                PrintDoc.Print()
            ElseIf PrintResult = DialogResult.Cancel Then
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Print operation failed!" & vbCrLf & ex.Message, "Printing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    Private Sub DrawElevAxis()
        Dim aPen As New Pen(Color.Black, 1)
        Dim i As Integer, lbl As String
        Dim xPixel As Single, yPixel As Single, xOffset As Single, yOffset As Single, yIncr As Single
        Dim ndivY As Single, elevIncr As Single, elevR As Single
        Dim TicLen As Short
        Dim lblSz As Drawing.SizeF
        Dim AxLblX As Integer, AxLblY As Integer, AxisField As String
        ' Axes are drawn straight onto the form around picGeoSec, not into the box's bitmap, so
        ' they must be redrawn on every Paint.
        Dim g As Graphics = Me.CreateGraphics
        Dim SmTextFont As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Dim LgTextFont As New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        TicLen = 6
        ' The left axis line sits half a tick length outside the box. The top uses half the
        ' difference between outer and client height, which centres the box border.
        xOffset = picGeoSec.Left - TicLen / 2
        yOffset = picGeoSec.Top + (picGeoSec.Height - picGeoSec.ClientSize.Height) / 2
        g.DrawLine(aPen, xOffset, yOffset, xOffset, yOffset + picGeoSec.ClientSize.Height)
        xPixel = xOffset + picGeoSec.Width + TicLen
        yPixel = yOffset
        g.DrawLine(aPen, xPixel, yPixel, xPixel, yPixel + picGeoSec.ClientSize.Height)
        MaxElev = GetMaxElev()
        MinElev = GetMinElev()
        MinElev = MinElev - (MaxElev - MinElev) * 0.1
        ' Starts 100 below the rounded-down value and steps up by 10 until it passes MaxElev. For
        ' MaxElev 1234.5: Int(123.45) = 123, giving 1130, and the loop stops at 1240. An exact
        ' 1230 also yields 1240, so the surface never touches the top edge.
        PltMaxElev = 10 * (Int(MaxElev / 10) - 10)
        Do While PltMaxElev <= MaxElev
            PltMaxElev = PltMaxElev + 10
        Loop
        ' Mirror of the maximum. MinElev 1100 with MaxElev 1234.5 is first lowered to 1086.55;
        ' Int(108.655) = 108 gives 1180, and the loop steps down to 1080.
        PltMinElev = 10 * (Int(MinElev / 10) + 10)
        Do While PltMinElev >= MinElev
            PltMinElev = PltMinElev - 10
        Loop
        ndivY = 10
        PltElevRange = PltMaxElev - PltMinElev
        ' With limits 1240 and 1080 the range is 160, giving ticks every 16.0 labelled 1240.0 down
        ' to 1080.0, with tick i drawn at i tenths of the client height.
        elevIncr = PltElevRange / ndivY
        yIncr = picGeoSec.ClientSize.Height / ndivY
        For i = 0 To ndivY
            elevR = PltMaxElev - i * elevIncr
            lbl = elevR.ToString("####0.0")
            yPixel = yOffset + i * yIncr
            xPixel = xOffset
            g.DrawLine(aPen, xPixel, yPixel, xPixel - TicLen, yPixel)
            lblSz = g.MeasureString(lbl, SmTextFont)
            ' Labels on the left are right-aligned against the tick and vertically centred on it.
            ' On the right they start just past the tick.
            AxLblX = xPixel - lblSz.Width - TicLen
            AxLblY = yPixel - lblSz.Height / 2
            g.DrawString(lbl, SmTextFont, New SolidBrush(Color.Black), AxLblX, AxLblY)
            xPixel = xOffset + picGeoSec.Width + TicLen
            g.DrawLine(aPen, xPixel, yPixel, xPixel + TicLen, yPixel)
            lblSz = g.MeasureString(lbl, SmTextFont)
            AxLblX = xPixel + TicLen
            AxLblY = yPixel - lblSz.Height / 2
            g.DrawString(lbl, SmTextFont, New SolidBrush(Color.Black), AxLblX, AxLblY)
        Next
        If Units = "E" Then
            AxisField = "Elevation (ft)"
        Else
            AxisField = "Elevation (m)"
        End If
        Dim lblWidth As Integer
        ' Uses the width of the last tick label drawn, which is the bottom one, to clear the
        ' numbers when placing the axis title.
        lblWidth = lblSz.Width
        lblSz = g.MeasureString(AxisField, LgTextFont)
        AxLblX = xOffset - TicLen - lblWidth - lblSz.Height * 1.5
        ' Text rotated 270 degrees runs upward from its origin. Starting half the title's width
        ' below the box centre therefore centres it vertically; the right-hand copy, rotated 90
        ' degrees, starts half a width above the centre instead.
        AxLblY = picGeoSec.Top + (picGeoSec.Height + lblSz.Width) / 2
        g.TranslateTransform(AxLblX, AxLblY)
        g.RotateTransform(270)
        g.DrawString(AxisField, LgTextFont, New SolidBrush(Color.Black), 0, 0)
        AxLblX = xOffset + picGeoSec.Width + TicLen + lblWidth + lblSz.Height * 1.5
        AxLblY = picGeoSec.Top + (picGeoSec.Height - lblSz.Width) / 2
        ' The transform is reset between the two titles because TranslateTransform and
        ' RotateTransform add to whatever transform is already current.
        g.ResetTransform()
        g.TranslateTransform(AxLblX, AxLblY)
        g.RotateTransform(90)
        g.DrawString(AxisField, LgTextFont, New SolidBrush(Color.Black), 0, 0)
        g.ResetTransform()
        g.Dispose()
        SmTextFont.Dispose()
        LgTextFont.Dispose()
        aPen.Dispose()
    End Sub
    Private Function GetMaxElev() As Single
        Dim i As Short, j As Short, k As Short
        GetMaxElev = -999999.0
        For i = 1 To nnSprds
            For j = 1 To nnShts(i)
                If esp(j, i) > GetMaxElev Then GetMaxElev = esp(j, i)
            Next
            For k = 1 To nnPhns(i)
                If eg(k, i) > GetMaxElev Then GetMaxElev = eg(k, i)
            Next
        Next
    End Function
    Private Sub DrawDistanceAxis()
        Dim aPen As New Pen(Color.Black, 1)
        Dim i As Integer, lbl As String
        Dim xPixel As Single, yPixel As Single, xOffset As Single, xIncr As Single
        Dim DistIncr As Single, DistR As Single
        Dim ndivX As Short = 10, TicLen As Short = 6
        Dim lblSz As Drawing.SizeF
        Dim AxLblX As Integer, AxLblY As Integer, AxisField As String
        Dim g As Graphics = Me.CreateGraphics
        Dim SmTextFont As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Dim LgTextFont As New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        xPixel = picGeoSec.Left + (picGeoSec.Width - picGeoSec.ClientSize.Width) / 2
        ' The distance axis runs half a tick length below the box's outer bottom edge, with ticks
        ' hanging downward from it.
        yPixel = picGeoSec.Top + picGeoSec.Height + TicLen / 2
        g.DrawLine(aPen, xPixel, yPixel, xPixel + picGeoSec.ClientSize.Width, yPixel)
        MaxDist = GetMaxDist()
        MinDist = GetMinDist()
        DistRange = MaxDist - MinDist
        ' For example, MinDist 0 and MaxDist 230 give ticks every 23.0, labelled 0.0 to 230.0 and
        ' centred under each tick.
        DistIncr = DistRange / ndivX
        xIncr = picGeoSec.ClientSize.Width / ndivX
        xOffset = xPixel
        For i = 0 To ndivX
            xPixel = xOffset + i * xIncr
            g.DrawLine(aPen, xPixel, yPixel, xPixel, yPixel + TicLen)
            DistR = MinDist + i * DistIncr
            lbl = DistR.ToString("####0.0")
            lblSz = g.MeasureString(lbl, SmTextFont)
            AxLblX = xPixel - lblSz.Width / 2
            AxLblY = yPixel + TicLen + lblSz.Height * 0.25
            g.DrawString(lbl, SmTextFont, New SolidBrush(Color.Black), AxLblX, AxLblY)
        Next
        If Units = "E" Then
            AxisField = "Distance (ft)"
        Else
            AxisField = "Distance (m)"
        End If
        lblSz = g.MeasureString(AxisField, LgTextFont)
        AxLblX = xOffset + (picGeoSec.ClientSize.Width - lblSz.Width) / 2
        ' The title is placed two title heights below the axis line, which clears the tick labels
        ' drawn a quarter label height below the ticks.
        AxLblY = yPixel + 2 * lblSz.Height
        g.DrawString(AxisField, LgTextFont, New SolidBrush(Color.Black), AxLblX, AxLblY)
        aPen.Dispose()
        g.Dispose()
        SmTextFont.Dispose()
        LgTextFont.Dispose()
    End Sub
    Private Sub DrawGeoSection()
        FillDesign(0) = HatchStyle.ForwardDiagonal
        FillDesign(1) = HatchStyle.Cross
        FillDesign(2) = HatchStyle.DashedHorizontal
        FillDesign(3) = HatchStyle.DiagonalBrick
        FillDesign(4) = HatchStyle.Vertical
        FillDesign(5) = HatchStyle.Horizontal
        FillDesign(6) = HatchStyle.DiagonalCross
        FillDesign(7) = HatchStyle.HorizontalBrick
        FillDesign(8) = HatchStyle.DiagonalCross
        FillDesign(9) = HatchStyle.DashedHorizontal
        ' Sort rebuilds xpos and ypos on every paint, so the section always reflects the current
        ' contents of the shared arrays.
        Sort()
        Dim aPen As Pen = New Pen(Color.Black, 1)
        Dim nR As Integer
        Dim v() As PointF
        Dim xN As Single, xP As Single, yN As Single, yP As Single
        Dim LblX As Single, LblY As Single, Lbl As String
        Dim xmid As Single, ymid As Single, sndv As Single
        Dim brush As SolidBrush
        Dim TextFont As Font
        ' Every draw below goes into a fresh bitmap that becomes the box image. Coordinates are
        ' client-relative, with (0, 0) at the box's top-left.
        Dim g As Graphics = GetGraphicsObject()
        Dim rect As Rectangle
        Dim siz As SizeF, stxt As SizeF
        Dim i As Integer, j As Integer
        ' xN starts at 0 because, after sorting, xpos(1) is the smallest position of all, which
        ' equals MinDist. Elevation maps as height × (PltMaxElev − elev) / PltElevRange; with
        ' height 300, limits 1240/1080 and elevation 1200, that gives 300 × 40 / 160 = 75 px down.
        xN = 0
        yN = ((picGeoSec.ClientSize.Height * (PltMaxElev - ypos(1, 1))) / PltElevRange)
        For i = 2 To pts
            xP = ((picGeoSec.ClientSize.Width * (xpos(i) - MinDist)) / DistRange)
            yP = ((picGeoSec.ClientSize.Height * (PltMaxElev - ypos(i, 1))) / PltElevRange)
            g.DrawLine(New Pen(Color.Brown, 2), xN, yN, xP, yP)
            xN = xP
            yN = yP
        Next i
        ' A layer above the bottom is a closed ring: its top interface left to right (pts
        ' vertices), then the next interface right to left (pts more), for indices 0 to 2*pts − 1.
        ReDim v(2 * pts - 1) 'Draw layers
        For j = 1 To nLay
            If j <> nLay Then
                nR = 0
                xN = 0
                yN = ((picGeoSec.ClientSize.Height * ((PltMaxElev - ypos(1, j)) / PltElevRange)))
                v(nR).X = xN : v(nR).Y = yN
                For i = 2 To pts
                    nR = nR + 1
                    xN = ((picGeoSec.ClientSize.Width * ((xpos(i) - MinDist) / DistRange)))
                    yN = ((picGeoSec.ClientSize.Height * ((PltMaxElev - ypos(i, j)) / PltElevRange)))
                    v(nR).X = xN : v(nR).Y = yN
                Next i
                For i = 1 To pts
                    nR = nR + 1
                    xN = ((picGeoSec.ClientSize.Width * ((xpos(pts - i + 1) - MinDist) / DistRange)))
                    yN = ((picGeoSec.ClientSize.Height * ((PltMaxElev - ypos(pts - i + 1, j + 1)) / PltElevRange)))
                    v(nR).X = xN : v(nR).Y = yN
                Next i
                ' The hatch's background is the box colour, so the surface line drawn earlier is
                ' overpainted where the first layer touches it.
                g.FillPolygon(New HatchBrush(FillDesign(j - 1), Color.Black, picGeoSec.BackColor), v)
            ElseIf j = nLay Then
                ' The bottom layer has no lower interface. Its ring follows its top interface and
                ' then closes through the box's bottom-right and bottom-left corners, giving pts +
                ' 2 vertices.
                ReDim v(pts + 1) : nR = 0
                xN = 0
                yN = ((picGeoSec.ClientSize.Height * ((PltMaxElev - ypos(1, j)) / PltElevRange)))
                v(nR).X = xN : v(nR).Y = yN
                For i = 2 To pts
                    nR = nR + 1
                    xN = ((picGeoSec.ClientSize.Width * ((xpos(i) - MinDist) / DistRange)))
                    yN = ((picGeoSec.ClientSize.Height * ((PltMaxElev - ypos(i, j)) / PltElevRange)))
                    v(nR).X = xN : v(nR).Y = yN
                Next i
                xN = picGeoSec.ClientSize.Width
                yN = picGeoSec.ClientSize.Height
                v(nR + 1).X = xN : v(nR + 1).Y = yN
                xN = 0
                yN = picGeoSec.ClientSize.Height
                v(nR + 2).X = xN : v(nR + 2).Y = yN
                g.FillPolygon(New HatchBrush(FillDesign(j - 1), Color.Black, picGeoSec.BackColor), v)
            End If
        Next j
        'Draw interface lines
        For j = 2 To nLay
            xN = 0
            yN = ((picGeoSec.ClientSize.Height * (PltMaxElev - ypos(1, j))) / PltElevRange)
            For i = 2 To pts
                xP = ((picGeoSec.ClientSize.Width * (xpos(i) - MinDist)) / DistRange)
                yP = ((picGeoSec.ClientSize.Height * (PltMaxElev - ypos(i, j))) / PltElevRange)
                g.DrawLine(aPen, xN, yN, xP, yP)
                xN = xP
                yN = yP
            Next i
        Next j
        TextFont = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        brush = New SolidBrush(Color.AliceBlue)
        For i = 1 To nLay
            sndv = 0
            If i <> nLay Then
                For j = 1 To pts
                    ' The label for a layer goes at the point of greatest thickness within the
                    ' middle 80% of the distance range, halfway down through the layer. The strict
                    ' comparison keeps the first point on ties.
                    If ((xpos(j) - MinDist) / DistRange) >= 0.1 And ((xpos(j) - MinDist) / DistRange) <= 0.9 Then
                        If sndv < ypos(j, i) - ypos(j, i + 1) Then
                            sndv = ypos(j, i) - ypos(j, i + 1)
                            xmid = xpos(j)
                            ymid = ypos(j, i) - sndv / 2
                        End If
                    End If
                Next j
            ElseIf i = nLay Then
                For j = 1 To pts
                    ' The bottom layer is measured down to the plot floor PltMinElev, and may use
                    ' the wider band from 5% to 95%.
                    If ((xpos(j) - MinDist) / DistRange) >= 0.05 And ((xpos(j) - MinDist) / DistRange) <= 0.95 Then
                        If sndv < ypos(j, i) - PltMinElev Then
                            sndv = ypos(j, i) - PltMinElev
                            xmid = xpos(j)
                            ymid = ypos(j, i) - sndv / 2
                        End If
                    End If
                Next j
            End If
            If i = 1 Then
                ' Layer 1 is labelled from vva and deeper layers from vha, always from spread 1.
                ' Values are multiplied by 1000, so 1.5 prints as "1,500", followed by Vlbl.
                Lbl = (vva(1, i) * 1000).ToString("##,##0")
            Else
                Lbl = (vha(1, i) * 1000).ToString("##,##0")
            End If
            stxt = g.MeasureString(Lbl & Vlbl, TextFont)
            LblX = picGeoSec.ClientSize.Width * ((xmid - MinDist) / DistRange) - stxt.Width / 2
            LblY = picGeoSec.ClientSize.Height * ((PltMaxElev - ymid) / PltElevRange) - stxt.Height / 2
            siz = g.MeasureString(Lbl & Vlbl, TextFont)
            rect = New Rectangle(LblX, LblY, siz.Width, siz.Height)
            ' The AliceBlue colour is replaced before use. The rectangle is filled with the box
            ' colour so the hatching does not run through the text.
            brush.Color = picGeoSec.BackColor
            g.FillRectangle(brush, rect)
            g.DrawString(Lbl & Vlbl, TextFont, New SolidBrush(Color.Black), LblX, LblY)
        Next i
        g.Dispose() : aPen.Dispose() : brush.Dispose() : TextFont.Dispose()
    End Sub
    Private Sub PrntGeoSection(ByVal e As PrintPageEventArgs)
        Dim LeftM As Single, RightM As Single, TopM As Single, BotM As Single
        Dim xAxLen As Single, yAxLen As Single
        Dim nR As Integer
        Dim v() As PointF, shot As Integer
        Dim xN As Single, xP As Single
        Dim tP As Single, yP As Single, xNxt As Single, yNxt As Single, yN As Single
        Dim LblX As Single, LblY As Single, Lbl As String
        Dim xmid As Single, ymid As Single, sndv As Single
        Dim TickSpacing As Single, NumOfHoriDivs As Short
        Dim DistBWVertDivs As Single, DistBWHoriDivs As Single
        Dim helv18 As New Font("Arial", 14, FontStyle.Bold)
        Dim helv14 As New Font("Arial", 12, FontStyle.Bold)
        Dim helv12 As New Font("Arial", 10, FontStyle.Bold)
        Dim TickLen As Single = 0.05
        Dim AxPen As New Pen(Color.Black, 0.01)
        Dim rect As Rectangle
        Dim siz As SizeF, stxt As SizeF
        Dim azv As Single, bzv As Single, lblWidth As Single, bzv2 As Single
        Dim i As Integer, j As Integer
        NumOfHoriDivs = 10
        DistBWHoriDivs = 0.05
        ' All page measurements from here on are in inches. PaperSize and Margins report
        ' hundredths of an inch, hence the divisions by 100.
        e.Graphics.PageUnit = GraphicsUnit.Inch
        e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        ' Portrait uses fixed one-inch margins and forces a 5 by 3.5 inch plot, leaving room for
        ' the report. Landscape takes the user's margins and swaps paper width and height, because
        ' PaperSize gives the portrait orientation.
        If Not PrintDoc.DefaultPageSettings.Landscape Then 'Portrait
            RightM = 1.0 : LeftM = 1.0
            TopM = 1.0 : BotM = 1.0
            With PrintDoc.DefaultPageSettings.PaperSize
                xAxLen = (.Width / 100) - LeftM - RightM
                yAxLen = (.Height / 100) - TopM - BotM
            End With
            xAxisIN = 5.0 : yAxisIN = 3.5
            WriteReport = True
        ElseIf PrintDoc.DefaultPageSettings.Landscape Then
            With PrintDoc.DefaultPageSettings
                LeftM = .Margins.Left / 100
                RightM = .Margins.Right / 100
                TopM = .Margins.Top / 100
                BotM = .Margins.Bottom / 100
                xAxLen = (.PaperSize.Height / 100) - LeftM - RightM
                yAxLen = (.PaperSize.Width / 100) - TopM - BotM
            End With
            WriteReport = False
        End If
        Dim sz As SizeF
        Dim vstr As String, dstr As String
        If Units = "E" Then
            dstr = "Distance (ft)"
            vstr = "Elevation (ft)"
        Else
            dstr = "Distance (m)"
            vstr = "Elevation (m)"
        End If
        Dim Ttl As String = "Model Seismic Section"
        sz = e.Graphics.MeasureString(Ttl, helv18)
        azv = LeftM + (xAxLen - sz.Width) / 2
        bzv = TopM
        e.Graphics.DrawString(Ttl, helv18, Brushes.Black, azv, bzv)
        'First determine location of axes
        xN = LeftM + (xAxLen - xAxisIN) / 2
        yN = TopM + sz.Height * 2.0
        e.Graphics.DrawLine(AxPen, xN, yN, xN, yN + yAxisIN) 'LHS
        e.Graphics.DrawLine(AxPen, xN, yN + yAxisIN, xN + xAxisIN, yN + yAxisIN) 'bottom
        e.Graphics.DrawLine(AxPen, xN + xAxisIN, yN + yAxisIN, xN + xAxisIN, yN) 'RHS
        ' From here yN refers to the bottom of the plot box until the geo-section is drawn.
        yN = yN + yAxisIN
        'Draw elevation axis
        DistBWVertDivs = PltElevRange / NumOfHoriDivs
        TickSpacing = yAxisIN / NumOfHoriDivs
        For i = 0 To NumOfHoriDivs
            Dim tickVal As Single
            tickVal = PltMaxElev - i * DistBWVertDivs
            lbl = tickVal.ToString("####0.0")
            xP = xN
            tP = yN - yAxisIN + i * TickSpacing
            'Draw small lines for tics
            e.Graphics.DrawLine(AxPen, xP, tP, xP - TickLen, tP)
            'LHS
            sz = e.Graphics.MeasureString(lbl, helv12)
            azv = xP - sz.Width - TickLen
            bzv = tP - sz.Height / 2
            e.Graphics.DrawString(lbl, helv12, New SolidBrush(Color.Black), azv, bzv)
            'RHS
            xP = xN + xAxisIN
            e.Graphics.DrawLine(AxPen, xP, tP, xP + TickLen, tP)
            sz = e.Graphics.MeasureString(lbl, helv12)
            azv = xP + TickLen
            bzv = tP - sz.Height / 2
            e.Graphics.DrawString(lbl, helv12, New SolidBrush(Color.Black), azv, bzv)
        Next i
        'Draw elevation label
        lblWidth = sz.Width
        sz = e.Graphics.MeasureString(vstr, helv14)
        azv = xN - TickLen - lblWidth - sz.Height * 1.5
        ' yN is the box bottom here, so starting the 270-degree title half its width below the box
        ' centre centres it. The right-hand title, turned 90 degrees, starts half its width above
        ' the centre.
        bzv = yN - (yAxisIN - sz.Width) / 2
        e.Graphics.TranslateTransform(azv, bzv)
        e.Graphics.RotateTransform(270)
        e.Graphics.DrawString(vstr, helv14, New SolidBrush(Color.Black), 0, 0)
        azv = xN + xAxisIN + TickLen + lblWidth + sz.Height * 1.5
        bzv = yN - (yAxisIN + sz.Width) / 2
        e.Graphics.ResetTransform()
        e.Graphics.TranslateTransform(azv, bzv)
        e.Graphics.RotateTransform(90)
        e.Graphics.DrawString(vstr, helv14, New SolidBrush(Color.Black), 0, 0)
        e.Graphics.ResetTransform()
        'Draw distance axis
        DistBWHoriDivs = (MaxDist - MinDist) / NumOfHoriDivs
        TickSpacing = xAxisIN / NumOfHoriDivs
        tP = yN
        For i = 0 To NumOfHoriDivs
            Dim tickVal As Single
            tickVal = MinDist + i * DistBWHoriDivs
            lbl = tickVal.ToString("####0.0")
            xP = xN + i * TickSpacing
            e.Graphics.DrawLine(AxPen, xP, tP, xP, tP + TickLen)
            sz = e.Graphics.MeasureString(lbl, helv12)
            azv = xP - sz.Width / 2
            bzv = yN + TickLen + sz.Height * 0.25
            e.Graphics.DrawString(lbl, helv12, New SolidBrush(Color.Black), azv, bzv)
        Next i
        sz = e.Graphics.MeasureString(dstr, helv14)
        azv = xN + (xAxisIN - sz.Width) / 2
        bzv = yN + 1.5 * sz.Height
        e.Graphics.DrawString(dstr, helv14, New SolidBrush(Color.Black), azv, bzv)
        'Draw geo-section
        xP = xN
        ' yN goes back to the box top. Points map as yN + yAxisIN × (PltMaxElev − elev) /
        ' PltElevRange, the screen formula scaled to inches.
        yN = yN - yAxisIN
        yP = yN + yAxisIN * (PltMaxElev - ypos(1, 1)) / PltElevRange
        For shot = 2 To pts
            xNxt = xN + xAxisIN * (xpos(shot) - MinDist) / DistRange
            yNxt = yN + yAxisIN * (PltMaxElev - ypos(shot, 1)) / PltElevRange
            e.Graphics.DrawLine(New Pen(Color.Brown, 0.02), xP, yP, xNxt, yNxt)
            xP = xNxt : yP = yNxt
        Next
        ' The polygons are built as on screen. The hatch background is white to match the paper,
        ' and the fill colour of the label rectangles below is white for the same reason.
        ReDim v(2 * pts - 1) 'Draw layers
        For j = 1 To nLay
            If j <> nLay Then
                nR = 0
                xP = xN
                yP = yN + yAxisIN * (PltMaxElev - ypos(1, j)) / PltElevRange
                v(nR).X = xP : v(nR).Y = yP
                For shot = 2 To pts
                    nR = nR + 1
                    xNxt = xN + xAxisIN * ((xpos(shot) - MinDist) / DistRange)
                    yNxt = yN + yAxisIN * ((PltMaxElev - ypos(shot, j)) / PltElevRange)
                    v(nR).X = xNxt : v(nR).Y = yNxt
                Next shot
                For shot = 1 To pts
                    nR = nR + 1
                    xNxt = xN + xAxisIN * ((xpos(pts - shot + 1) - MinDist) / DistRange)
                    yNxt = yN + yAxisIN * ((PltMaxElev - ypos(pts - shot + 1, j + 1)) / PltElevRange)
                    v(nR).X = xNxt : v(nR).Y = yNxt
                Next shot
                e.Graphics.FillPolygon(New HatchBrush(FillDesign(j - 1), Color.Black, Color.White), v)
            ElseIf j = nLay Then
                ReDim v(pts + 1) : nR = 0
                xP = xN
                yP = yN + yAxisIN * ((PltMaxElev - ypos(1, j)) / PltElevRange)
                v(nR).X = xP : v(nR).Y = yP
                For shot = 2 To pts
                    nR = nR + 1
                    xNxt = xN + xAxisIN * ((xpos(shot) - MinDist) / DistRange)
                    yNxt = yN + yAxisIN * ((PltMaxElev - ypos(shot, j)) / PltElevRange)
                    v(nR).X = xNxt : v(nR).Y = yNxt
                Next shot
                xNxt = xN + xAxisIN : yNxt = yN + yAxisIN
                v(nR + 1).X = xNxt : v(nR + 1).Y = yNxt
                xNxt = xN : yNxt = yN + yAxisIN
                v(nR + 2).X = xNxt : v(nR + 2).Y = yNxt
                e.Graphics.FillPolygon(New HatchBrush(FillDesign(j - 1), Color.Black, Color.White), v)
            End If
        Next j
        'Draw interface lines
        For j = 2 To nLay
            xP = xN
            yP = yN + yAxisIN * (PltMaxElev - ypos(1, j)) / PltElevRange
            For shot = 2 To pts
                xNxt = xN + xAxisIN * (xpos(shot) - MinDist) / DistRange
                yNxt = yN + yAxisIN * (PltMaxElev - ypos(shot, j)) / PltElevRange
                e.Graphics.DrawLine(AxPen, xP, yP, xNxt, yNxt)
                xP = xNxt : yP = yNxt
            Next
        Next j
        'Draw velocities
        For i = 1 To nLay
            sndv = 0
            If i <> nLay Then
                For j = 1 To pts
                    ' The label position is chosen by the same thickest-point rule as on screen,
                    ' in survey units before mapping to inches.
                    If ((xpos(j) - MinDist) / DistRange) >= 0.1 And ((xpos(j) - MinDist) / DistRange) <= 0.9 Then
                        If sndv < ypos(j, i) - ypos(j, i + 1) Then
                            sndv = ypos(j, i) - ypos(j, i + 1)
                            xmid = xpos(j)
                            ymid = ypos(j, i) - sndv / 2
                        End If
                    End If
                Next j
            ElseIf i = nLay Then
                For j = 1 To pts
                    If ((xpos(j) - MinDist) / DistRange) >= 0.05 And ((xpos(j) - MinDist) / DistRange) <= 0.95 Then
                        If sndv < ypos(j, i) - PltMinElev Then
                            sndv = ypos(j, i) - PltMinElev
                            xmid = xpos(j)
                            ymid = ypos(j, i) - sndv / 2
                        End If
                    End If
                Next j
            End If
            If i = 1 Then
                Lbl = Format(vva(1, i) * 1000, "##,##0")
            Else
                Lbl = Format(vha(1, i) * 1000, "##,##0")
            End If
            stxt = e.Graphics.MeasureString(Lbl & Vlbl, helv14)
            bzv = stxt.Width
            bzv2 = stxt.Height
            LblX = xN + xAxisIN * ((xmid - MinDist) / DistRange) - bzv / 2
            LblY = yN + yAxisIN * ((PltMaxElev - ymid) / PltElevRange) - bzv2 / 2
            siz = e.Graphics.MeasureString(Lbl & Vlbl, helv14)
            rect = New Rectangle(LblX, LblY, siz.Width, siz.Height)
            e.Graphics.FillRectangle(Brushes.White, rect)
            e.Graphics.DrawString(Lbl & Vlbl, helv14, New SolidBrush(Color.Black), LblX, LblY)
        Next i
        ' Landscape pages end here, without the report.
        If Not WriteReport Then
            AxPen.Dispose() : helv18.Dispose() : helv14.Dispose() : helv12.Dispose()
            Exit Sub
        End If
        yN = yN + yAxisIN
        Dim BoxWidth As Single = 5.5, TtlFont, TextFont2 As Font, rowht As Single
        TtlFont = New Font("Arial", 10, FontStyle.Regular)
        sz = e.Graphics.MeasureString("O", TtlFont)
        ' Row height is 1.2 times the height of one line of the report font.
        rowht = sz.Height * 1.2
        If xAxisIN > 5.0 Or yAxisIN > 3.5 Then 'landscape
            yN = 1.0
            LblY = yN
        Else 'portrait
            ' The report box starts one inch below the bottom of the plot box.
            yN = yN + 1
        End If
        ' The 5.5-inch report box is centred between the margins, and text is inset 0.15 inch from
        ' its left side.
        xN = LeftM + (xAxLen - BoxWidth) / 2
        LblX = xN + 0.15
        LblY = yN + rowht
        ' Long project names are cut to 63 characters and long file names to 60, with "..."
        ' appended so each fits on one row of the box.
        If ProjName.Trim.Length > 63 Then
            e.Graphics.DrawString("Project Title:  " & ProjName.Substring(0, 63) & "...", TtlFont, New SolidBrush(Color.Black), LblX, LblY)
        Else
            e.Graphics.DrawString("Project Title:  " & ProjName, TtlFont, New SolidBrush(Color.Black), LblX, LblY)
        End If
        LblY = LblY + rowht
        If InputFileName = "" Then
            e.Graphics.DrawString("Data File Name:  " & "Data not saved!", TtlFont, New SolidBrush(Color.Black), LblX, LblY)
        ElseIf InputFileName.Trim.Length > 60 Then
            e.Graphics.DrawString("Project File Name:  " & InputFileName.Substring(0, 60) & "...", TtlFont, New SolidBrush(Color.Black), LblX, LblY)
        Else
            e.Graphics.DrawString("Project File Name:  " & InputFileName, TtlFont, New SolidBrush(Color.Black), LblX, LblY)
        End If
        LblY = LblY + rowht
        e.Graphics.DrawString("Number of Layers:  " & nLay.ToString, TtlFont, New SolidBrush(Color.Black), LblX, LblY)
        LblY = LblY + rowht
        e.Graphics.DrawString("Total Number of Spreads:  " & nSprds.ToString, TtlFont, New SolidBrush(Color.Black), LblX, LblY)
        LblY = LblY + rowht
        e.Graphics.DrawString("Total Spread Length:  " & (MaxDist - MinDist).ToString("#,###.0") & Dlbl, TtlFont, New SolidBrush(Color.Black), LblX, LblY)
        LblY = LblY + rowht
        ' These totals sum nShts and nPhns over nSprds, not the nn-prefixed counts that the plot
        ' uses.
        shot = 0
        For i = 1 To nSprds
            shot = shot + nShts(i)
        Next
        e.Graphics.DrawString("Total Number of Shot Points:  " & shot.ToString, TtlFont, New SolidBrush(Color.Black), LblX, LblY)
        LblY = LblY + rowht
        shot = 0
        For i = 1 To nSprds
            shot = shot + nPhns(i)
        Next
        e.Graphics.DrawString("Total Number of Geophones:  " & shot.ToString, TtlFont, New SolidBrush(Color.Black), LblX, LblY)
        LblY = LblY + rowht
        e.Graphics.DrawString("Spread Statistics:", TtlFont, New SolidBrush(Color.Black), LblX, LblY)
        LblY = LblY + rowht
        Dim LblTxt As String
        LblTxt = "Spread         Shots        Geophones"
        TextFont2 = New Font("Arial", 10, FontStyle.Underline)
        ' The header is measured with the regular font but drawn underlined. The columns that
        ' follow are set 0.25, 1 and 1.75 inches from the header's left edge.
        sz = e.Graphics.MeasureString(LblTxt, TtlFont)
        LblX = xN + (BoxWidth - sz.Width) / 2
        e.Graphics.DrawString(LblTxt, TextFont2, New SolidBrush(Color.Black), LblX, LblY)
        For i = 1 To nSprds
            LblY = LblY + rowht
            e.Graphics.DrawString(SprdSym(i), TtlFont, New SolidBrush(Color.Black), LblX + 0.25, LblY)
            ' With the "#" format, a count of zero prints as an empty string.
            e.Graphics.DrawString(nShts(i).ToString("#"), TtlFont, New SolidBrush(Color.Black), LblX + 1, LblY)
            e.Graphics.DrawString(nPhns(i).ToString("##"), TtlFont, New SolidBrush(Color.Black), LblX + 1.75, LblY)
        Next i
        LblY = LblY + rowht
        ' The box is drawn last, so it can enclose every row written above it; its height runs
        ' from the report top to one row past the table.
        e.Graphics.DrawRectangle(AxPen, xN, yN, BoxWidth, LblY - yN)
        AxPen.Dispose()
        TtlFont.Dispose()
        TextFont2.Dispose()
        helv18.Dispose()
        helv14.Dispose()
        helv12.Dispose()
    End Sub
    Private Function GetMinElev() As Single
        Dim i As Integer, j As Integer, k As Integer

        ' The starting sentinel stays in place when nLay is 1, because there are then no interface
        ' values to scan.
        GetMinElev = 999999.9
        For i = 1 To nnSprds
            For j = 1 To nnShts(i)
                For k = 1 To nLay - 1
                    If ers(j, i, k) < GetMinElev Then GetMinElev = ers(j, i, k)
                Next
            Next
            For k = 1 To nnPhns(i)
                For j = 1 To nLay - 1
                    If erp(k, i, j) < GetMinElev Then GetMinElev = erp(k, i, j)
                Next
            Next
        Next
    End Function
    Private Function GetMaxDist() As Single
        'Find the maximum distance of all spreads. xsp(j, i) and xg(k, i)
        Dim i As Integer, j As Integer, k As Integer
        ' Both shots and geophones count, so the plotted range spans every receiver and every
        ' source.
        GetMaxDist = -999999.9
        For i = 1 To nnSprds
            For j = 1 To nnShts(i)
                If GetMaxDist < xsp(j, i) Then GetMaxDist = xsp(j, i)
            Next
            For k = 1 To nnPhns(i)
                If GetMaxDist < xg(k, i) Then GetMaxDist = xg(k, i)
            Next
        Next
    End Function
    Private Function GetMinDist() As Single
        'Find the minimum distance of all spreads. xsp(j, i) and xg(k, i)
        Dim i As Integer, j As Integer, k As Integer
        GetMinDist = 999999.9
        For i = 1 To nnSprds
            For j = 1 To nnShts(i)
                If GetMinDist > xsp(j, i) Then GetMinDist = xsp(j, i)
            Next
            For k = 1 To nnPhns(i)
                If GetMinDist > xg(k, i) Then GetMinDist = xg(k, i)
            Next
        Next
    End Function

    Private Sub Sort()
        Dim i As Integer, j As Integer
        Dim k As Integer, l As Integer
        Dim shot As Integer, ph As Integer, jj As Integer
        Dim tmp As Single
        ' pts counts every shot and geophone in all spreads; duplicate positions are kept as
        ' separate points.
        pts = 0
        For jj = 1 To nnSprds
            pts = pts + nnShts(jj)
            pts = pts + nnPhns(jj)
        Next jj
        ReDim xpos(pts)
        ReDim ypos(pts, nLay)
        ' Points are gathered spread by spread, shots first and then geophones. Column 1 holds the
        ' surface elevation and column l holds interface l − 1.
        k = 0
        For jj = 1 To nnSprds
            For shot = 1 To nnShts(jj)
                k = k + 1
                xpos(k) = xsp(shot, jj)
                For l = 1 To nLay
                    If l = 1 Then
                        ypos(k, l) = esp(shot, jj)
                    Else 'l <> 1
                        ypos(k, l) = ers(shot, jj, l - 1)
                    End If
                Next
            Next shot
            For ph = 1 To nnPhns(jj)
                k = k + 1
                xpos(k) = xg(ph, jj)
                For l = 1 To nLay
                    If l = 1 Then
                        ypos(k, l) = eg(ph, jj)
                    Else
                        ypos(k, l) = erp(ph, jj, l - 1)
                    End If
                Next
            Next ph
        Next jj
        ' A bubble sort by distance that swaps whole ypos rows with their xpos entries. The strict
        ' > keeps points with equal distance in their gathered order.
        For i = pts - 1 To 1 Step -1
            For j = 1 To i
                If xpos(j) > xpos(j + 1) Then
                    tmp = xpos(j)
                    xpos(j) = xpos(j + 1)
                    xpos(j + 1) = tmp
                    For l = 1 To nLay
                        tmp = ypos(j, l)
                        ypos(j, l) = ypos(j + 1, l)
                        ypos(j + 1, l) = tmp
                    Next l
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Each call replaces the box image with a new bitmap of the box's outer size, and disposes the
    ''' one it replaces.
    ''' </summary>
    Private Function GetGraphicsObject() As Graphics
        Dim image As New Bitmap(picGeoSec.Width, picGeoSec.Height)
        Dim replaced As Image = picGeoSec.Image
        picGeoSec.Image = image
        If replaced IsNot Nothing Then replaced.Dispose()
        ' The caller owns this Graphics and must dispose it, as DrawGeoSection does. The bitmap
        ' itself stays with the box.
        GetGraphicsObject = Graphics.FromImage(image)
    End Function
    Private Sub PrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDoc.PrintPage
        ' Here the restore is in a Finally rather than after a Catch. An exception still
        ' propagates out to cmdPrint_Click, but the arrays are back in feet either way.
        If Units = "M" Then ScaleSection(1 / CONVERT)
        Try
            PrntGeoSection(e)
        Finally
            If Units = "M" Then ScaleSection(CONVERT)
        End Try
    End Sub
End Class
