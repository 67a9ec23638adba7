Option Strict Off
Option Explicit On


Partial Public Class frmSipTD

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Form Level Variables "
    ''' <summary>
    ''' MaxTime, MinDist, MaxDist, OffsetRange, TimeScale and xTitle are filled while the form
    ''' paints. The printer plot reads them again, so printing relies on the form having painted at
    ''' least once.
    ''' </summary>
    Dim MaxTime As Single                          ' This holds the maximum travel time.
    Dim MaxDist As Single                          ' This holds the maximum offset.
    Dim MinDist As Single                          ' This holds the minimum offset.
    Dim OffsetRange As Single                      ' This holds the range of offset distances.
    Dim TimeScale As Single                        ' This gives the scale of time for marking the axis.
    Dim DistScale As Single                        ' This gives the scale of distance for marking the axis.
    Dim xTitle As String                           ' This holds the title for the distance axis.
    Dim GraphTitle As String                       ' This holds the title for the two types of graphs:  watch plot and printer plot.
    Dim WriteReport As Boolean                     ' Determines if the plot should be presented in report form (True) or just the graph (False).
#End Region

#Region " Form Load "
    Private Sub frmSipTD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' iplot is read only when the form loads. Any value other than 1 to 4 keeps the designer
        ' title and leaves GraphTitle unset.
        If iplot = 1 Then                                                       ' Determine which plotting option was chosen:  uncorrected, DCTD, etc.
            lblTDTitle.Text = "Uncorrected Travel Times"                        ' Different messages are necessary.
            GraphTitle = "Uncorrected Travel Times"                             ' This is the title to be placed on the graph.

        ElseIf iplot = 2 Then
            lblTDTitle.Text = "Datum Corrected Travel Times"
            GraphTitle = "Datum Corrected Travel Times"                         ' Title is the same as on the printer plot.

        ElseIf iplot = 3 Then
            lblTDTitle.Text = "Offset Shot Point Times Tied to End Shot Point Times"
            GraphTitle = "Offset Shot Point Times Tied to End Shot Point Times"

        ElseIf iplot = 4 Then
            lblTDTitle.Text = "Travel Times with Layer 1 Removed"
            GraphTitle = "Travel Times with Layer 1 Removed"

        End If

    End Sub
#End Region

#Region " Form Paint "
    Private Sub frmSipTD_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        ' These three calls must stay in this order. DrawTimeAxis sets MaxTime and TimeScale.
        ' DrawDistanceAxis sets MinDist, MaxDist, OffsetRange and xTitle. TD_ScrnPlot scales every
        ' point by those values. Every repaint recomputes the extents and replaces the picture box
        ' bitmap.
        Try
            DrawTimeAxis()                                                          ' Draw the vertical, time axis.

            DrawDistanceAxis()                                                      ' Draw the horizontal axis.

            TD_ScrnPlot()                                                           ' Create a time-distance plot of the data.

        Catch exc As Exception
            MessageBox.Show("Plot operation failed!  Form incomplete." & vbCrLf & exc.Message, _
                "Plotting Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
#End Region

#Region " Print Button Click "
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

        Dim nCopies As Short                                                        ' Holds the amount of copies printed
        Dim PDResult As DialogResult                                                ' Holds the results of the PrintDialog

        PlotType = "TD"                                                             ' Tell the axis selection dialog to show time/distance axis controls

        With New frmAxesDim                                                         ' AxesDim form contains controls to change axes
            .ShowDialog()                                                           ' Show the modal form and wait
        End With

        ' frmAxesDim reports Cancel or an error through a nonzero ChkErr. It is cleared here so
        ' that the next Print click is not refused.
        If ChkErr <> 0 Then                                                         ' If the user selects Cancel or the form ends with an error,
            ChkErr = 0                                                              ' reset the error-checking variable and...
            Exit Sub                                                                ' ... exit the sub
        End If

        Try                                                                         'Find out what the defaults are and show them
            ' Seeding the dialog with the document's current settings makes an earlier choice,
            ' such as landscape, appear again on the next print.
            PageSetupDialog.PageSettings = PrintDoc.DefaultPageSettings

            Dim PageResult As DialogResult = PageSetupDialog.ShowDialog()           ' Use the dialog to get page settings
            ' A result other than OK or Cancel falls through and keeps the old page settings.
            If PageResult = System.Windows.Forms.DialogResult.OK Then               ' Use OK if selected by the user
                PrintDoc.DefaultPageSettings = PageSetupDialog.PageSettings
            ElseIf PageResult = System.Windows.Forms.DialogResult.Cancel Then       ' Otherwise, if Cancel was selected,
                Exit Sub                                                            ' Cancel the sub immediately
            End If

            ' The check uses the page settings just chosen and runs before the print dialog, so
            ' the user can still back out. TD_PrntPlot itself resets the axes to 5.0 by 3.5 in on
            ' a portrait page.
            If PrintDoc.DefaultPageSettings.Landscape = False And xAxisIN > 5.0 Then ' If length parameter is greater than 5.0 inches and
                ' page is portrait, it won't fit.  (Labels for the axis must also fit for page to fit).
                ' If user still wants to, have them decide.
                If MessageBox.Show("The selected length for the distance axis " _
                        & "will not fit on the paper in portrait mode properly. " _
                        & "Do you wish to continue?", "", MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
            End If

            With PrintDialog                                                        'Now the print dialog to commit the defaults
                .AllowPrintToFile = False
                .AllowSelection = False
                .AllowSomePages = False
                ' A new PrinterSettings each time means the dialog starts from the system default
                ' printer, not from the last choice.
                .PrinterSettings = New Printing.PrinterSettings                     'sets the defaults to the prints root defaults
                PDResult = .ShowDialog                                              'for persistance of settings, you will have to ID this
                If PDResult = DialogResult.OK Then
                    nCopies = .PrinterSettings.Copies                               'Holds the number of copies selected.
                    PrintDoc.PrinterSettings.PrinterName = .PrinterSettings.PrinterName
                    PrintDoc.PrinterSettings.Copies = nCopies
                    ' Print raises PrintDoc_PrintPage, which draws the whole plot through
                    ' TD_PrntPlot.
                    PrintDoc.Print()
                ElseIf PDResult = DialogResult.Cancel Then
                    Exit Sub
                End If
            End With

        Catch exc As Exception
            MessageBox.Show("Print operation failed!" & vbCrLf & exc.Message, _
                "Printing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
#End Region

#Region " Print Paint "
    Private Sub PrintDoc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDoc.PrintPage

        TD_PrntPlot(e)                                                  ' Call the printing subroutine.

    End Sub
#End Region

#Region " Close Button Click "
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        Me.Close()

    End Sub
#End Region

#Region " Draw Distance Axis "
    ''' <summary>
    ''' Draws on the form surface around picTD, not inside it. The axis line lies nMark/2 below the
    ''' picture box.
    ''' </summary>
    Private Sub DrawDistanceAxis()


        ' *********************************************************************************************************************************
        ' Draws the distance axis on the screen time/distance plot.
        ' *********************************************************************************************************************************

        Dim nDiv As Short = 10                                                          ' Sets the number of divisions and
        Dim nMark As Short = 6                                                          ' the length of the tic marks in pixels

        Dim i As Short
        Dim x1, x2, y1 As Single
        Dim tic As Single
        Dim xLabel As String
        Dim Axis As New Pen(Color.Black, 1)
        Dim Graph As Graphics
        Dim AxisFont As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Dim TitleFont As New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        '     (Draw time axis via routine DrawTimeAxis)


        ' Draw distance axis

        Graph = Me.CreateGraphics                                                       ' Create an object for printing to the screen.

        If Units = "E" Then                                                             ' Create x-axis label.
            xTitle = "Distance (ft)"                                                    ' X-axis label for English units.
        Else
            xTitle = "Distance (m)"                                                     ' X-axis label for metric units.
        End If

        MaxDist = GetMaxOffset()                                                        ' Get the maximum offset.

        MinDist = GetMinOffset()                                                        ' Get the minimum offset.

        OffsetRange = MaxDist - MinDist                                                 ' Get the offset range.

        ' Draw the horizontal axis for time = 0.0.
        ' The line starts at x1, y1 just below the picture box and runs across the width of its client area.

        x1 = picTD.Left + (picTD.Width - picTD.ClientRectangle.Width) / 2
        ' x1 is the left edge of the client area. The Fixed3D border makes Width larger than
        ' ClientRectangle.Width, and half the difference is the inset on each side; for example,
        ' (597 - 593) / 2 = 2 px.
        y1 = picTD.Top + picTD.Height + nMark / 2

        Graph.DrawLine(Axis, x1, y1, x1 + picTD.ClientRectangle.Width, y1)

        ' Draw major tics and place labels on them.

        DistScale = OffsetRange / nDiv
        ' Eleven tics, numbered 0 to nDiv, split the client width evenly; for example, 593 / 10 =
        ' 59.3 px apart. DistScale is the distance per tic. For example, offsets from 20 to 250
        ' give 230 / 10 = 23.0, so the labels read 20.0, 43.0 and so on up to 250.0.
        tic = picTD.ClientRectangle.Width / nDiv

        Dim LblSize As SizeF                                                        ' Support for centering the small lables under
        Dim LblX, LblY As Integer                                                   ' Support for centering the small lables under
        For i = 0 To nDiv

            x2 = x1 + i * tic                                                       ' Draw the line on the graph.
            Graph.DrawLine(Axis, x2, y1, x2, y1 + nMark)

            ' The labels follow Units because MinDist and DistScale come from GetMinOffset and
            ' GetMaxOffset, which already convert to metres.
            xLabel = Format(MinDist + i * DistScale, "####0.0")                     ' Place a label with the distance.

            LblSize = Graph.MeasureString(xLabel, AxisFont)                         ' Support for centering the small lables under
            LblX = CType((x2 - LblSize.Width / 2), Integer)                         ' each tic.  X is centered around tic.
            LblY = CType((y1 + nMark + (LblSize.Height * 0.25)), Integer)           ' Y start = bottom of tic line + 25% of label height

            Graph.DrawString(xLabel, AxisFont, New SolidBrush(Color.Black), LblX, LblY)
        Next i

        ' Place x-axis as label

        LblSize = Graph.MeasureString(xTitle, TitleFont)                                        ' Support for centering the X axis title
        LblX = CType((x1 + (picTD.ClientRectangle.Width - LblSize.Width) / 2), Integer)         ' Support for centering the X axis title

        ' The title is placed two title heights below the axis line so that it clears the tick
        ' labels.
        LblY = CType((y1 + 2 * LblSize.Height), Integer)                                        ' Support for centering the X axis title
        Graph.DrawString(xTitle, TitleFont, New SolidBrush(Color.Black), LblX, LblY)

        ' Clean up

        Axis.Dispose()
        Graph.Dispose()
        AxisFont.Dispose()
        TitleFont.Dispose()

    End Sub
#End Region

#Region " Draw Time Axis "
    ''' <summary>
    ''' Also sets MaxTime and TimeScale, which TD_ScrnPlot and TD_PrntPlot use for scaling.
    ''' </summary>
    Private Sub DrawTimeAxis()

        ' *********************************************************************************************************************************
        ' Draws the time axis on the screen time/distance plot.
        ' *********************************************************************************************************************************

        Dim i As Short
        Dim x1, x2, y1, y2 As Single
        Dim tic As Single
        Dim xLabel As String
        Dim Axis As New Pen(Color.Black, 1)
        Dim Graph As Graphics
        Dim LblSize As SizeF                                                        ' Support for centering the small lables to left and right of axis
        Dim LblX, LblY As Integer                                                   ' Support for centering the small lables to left and right of axis
        Dim LblW As Integer                                                         ' Width of the last small label
        Dim nMark, nDiv As Short
        Const msg As String = "Time (ms)"                                           ' Message is a label for the vertical axis
        Dim AxisFont As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Dim TitleFont As New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        nMark = 6                                                                       ' Sets the length of the tic marks in pixels.
        Graph = Me.CreateGraphics                                                       ' Create an object for printing to the screen.

        x1 = picTD.Left - nMark / 2                                                     ' Start with vertical line  X
        ' y1 is the bottom of the picTD client area, so time 0 lines up with the row where shot
        ' points are drawn. x1 puts the left axis nMark/2 outside the box.
        y1 = picTD.Top + picTD.Height - (picTD.Height - picTD.ClientRectangle.Height) / 2 ' Start with vertical line  Y

        TimeScale = 10                                                                  ' Draw major tics every 10 ms
        MaxTime = GetMaxTime()                                                          ' Get the maximum time.

        ' Draw the axis on the left.

        Graph.DrawLine(Axis, x1, y1, x1, y1 - picTD.ClientRectangle.Height)

        ' Draw the axis on the right.

        x2 = x1 + picTD.Width + nMark
        y2 = y1
        Graph.DrawLine(Axis, x2, y2, x2, y2 - picTD.ClientRectangle.Height)

        ' MaxTime is a multiple of TimeScale and at least 10, so nDiv is whole and never zero. For
        ' example, MaxTime 60 over a 368 px client height gives 6 divisions of about 61.3 px.
        nDiv = CType(Int(MaxTime / TimeScale), Short)                                    ' Get number of major divisions.
        tic = picTD.ClientRectangle.Height / nDiv                                        ' Get the number of pixels in a major division.

        ' Draw major tics and place labels

        For i = 0 To nDiv
            xLabel = Format(TimeScale * i, "###0.0")                                     ' Label the tics.

            ' Draw major tics on the left vertical axis
            x2 = x1                                                                     ' Draw the line on the graph.
            y2 = y1 - i * tic
            Graph.DrawLine(Axis, x2, y2, x2 - nMark, y2)

            LblSize = Graph.MeasureString(xLabel, AxisFont)                         ' Support for centering the small lables to left and right of axis
            LblX = CType((x2 - LblSize.Width - nMark), Integer)                     ' Support for centering the small lables to left and right of axis
            LblY = CType((y2 - LblSize.Height / 2), Integer)                        ' Support for centering the small lables to left and right of axis
            Graph.DrawString(xLabel, AxisFont, New SolidBrush(Color.Black), LblX, LblY)

            ' Draw major tics on the right vertical axis.
            x2 = x1 + picTD.Width + nMark
            Graph.DrawLine(Axis, x2, y2, x2 + nMark, y2)

            LblSize = Graph.MeasureString(xLabel, AxisFont)                         ' Support for centering the small lables to left and right of axis
            LblX = CType((x2 + nMark), Integer)                                     ' Support for centering the small lables to left and right of axis
            LblY = CType((y2 - LblSize.Height / 2), Integer)                        ' Support for centering the small lables to left and right of axis
            Graph.DrawString(xLabel, AxisFont, New SolidBrush(Color.Black), LblX, LblY)

        Next i

        ' Place the time-axis titles
        LblW = CType(LblSize.Width, Integer)                                        ' Width or Height (Rotated) of small label

        ' LblW holds the width of the last tick label drawn, the one for MaxTime. It sets how far
        ' the rotated titles sit from the axes.
        LblSize = Graph.MeasureString(msg, TitleFont)                               ' Size of the axis title
        LblX = CType(x1 - nMark - LblW - (LblSize.Height * 1.5F), Integer)          ' Display the "Time (ms)" message 1.5 times the height outside the small labels
        ' After a 270-degree rotation the text runs upward from its origin, so starting half its
        ' width below the vertical centre of the box centres it. For example, box top 101, height
        ' 372 and a title 60 px wide give 101 + (372 + 60) / 2 = 317.
        LblY = CType(picTD.Top + (picTD.Height + LblSize.Width) / 2, Integer)       ' of the left axis

        Graph.TranslateTransform(LblX, LblY)
        Graph.RotateTransform(270)
        Graph.DrawString(msg, TitleFont, New SolidBrush(Color.Black), 0, 0)         ' Left axis label

        LblX = CType(x1 + picTD.Width + nMark + LblW + (LblSize.Height * 1.5F), Integer)
        ' With a 90-degree rotation the text runs downward, so the origin goes half its width
        ' above the centre instead: 101 + (372 - 60) / 2 = 257.
        LblY = CType(picTD.Top + (picTD.Height - LblSize.Width) / 2, Integer)       ' Right axis label
        ' The transform is reset before the second translate. Otherwise the right-hand origin
        ' would be offset inside the rotated frame of the left title.
        Graph.ResetTransform()
        Graph.TranslateTransform(LblX, LblY)                                        ' Rotate pixel orign and set x,y = 0,0 be the new origin
        Graph.RotateTransform(90)                                                   ' Rotate all drawing 90 degrees

        Graph.DrawString(msg, TitleFont, New SolidBrush(Color.Black), 0, 0)         ' Translate, Rotate then draw string at the new origin
        Graph.ResetTransform()                                                      ' Reset pixel orign to default and rotation angle to 0 degrees

        ' Clean up


        Graph.Dispose()
        AxisFont.Dispose()
        TitleFont.Dispose()
        Axis.Dispose()

    End Sub
#End Region

#Region " Get Maximum Offset "
    ''' <summary>
    ''' Scans every shot point and geophone position of every spread and returns the largest,
    ''' converted to metres when Units is "M". With no spreads, the start value -999999.9 is
    ''' returned.
    ''' </summary>
    Private Function GetMaxOffset() As Single

        ' *********************************************************************************************************************************
        ' Determines the maximum offset for plotting in the time-distance plot.
        ' *********************************************************************************************************************************

        Dim MaxOffset As Single
        Dim MaxOff As Single                                                ' Holds the maximum offset.
        Dim n, r, s As Integer

        MaxOffset = -999999.9                                               ' Initialize the maximum offset to a very small number.

        For n = 1 To nnSprds
            For r = 1 To nnShts(n)
                If MaxOffset < xsp(r, n) Then MaxOffset = xsp(r, n)
            Next r
            For s = 1 To nnPhns(n)
                If MaxOffset < xg(s, n) Then MaxOffset = xg(s, n)
            Next s
        Next n

        MaxOff = MaxOffset                                                  ' Put the maximum offset into a local variable.

        ' The positions are held in feet, and 3.280839895 is feet per metre. For example, 328.084
        ' ft becomes 100.0 m.
        If Units = "M" Then MaxOff = MaxOffset / CONVERT                ' Convert to Metric units if necessary.

        GetMaxOffset = MaxOff                                               ' Return the maximum value.

    End Function
#End Region

#Region " Get Maximum Time "
    Private Function GetMaxTime() As Single

        ' *********************************************************************************************************************************
        ' Determines the maximum time for plotting in the time-distance plot.
        ' *********************************************************************************************************************************

        Dim TimeMax As Single                                                  ' Holds maximum time.
        Dim TM As Single                                                       ' Temporary maximum time.
        Dim n, r, s As Integer

        TimeMax = 0.0                                                          ' Initialize maximum time to zero.

        For n = 1 To nnSprds
            For r = 1 To nnShts(n)
                For s = 1 To nnPhns(n)
                    If TimeMax < ta(s, r, n) Then TimeMax = ta(s, r, n)   ' Find the maximum time.
                Next s
            Next r
        Next n

        ' Rounds the largest arrival time up to the next multiple of 10 ms that is strictly above
        ' it. For example, 47.3 gives Int(4.73) * 10 = 40, and the loop raises it to 50. Exactly
        ' 50 gives 60. With no positive times the result is 10. The result is therefore never
        ' below 10, which keeps the division count on the time axis at one or more.
        TM = Int(TimeMax / 10.0F) * 10.0F                                      ' Set the maximum time to an integer.

        Do Until TM > TimeMax
            TM = TM + 10.0F
        Loop

        GetMaxTime = TM

    End Function
#End Region

#Region " Get Minimum Offset "
    Private Function GetMinOffset() As Single

        ' *********************************************************************************************************************************
        ' Determines the minimum offset for plotting in the time-distance plot.
        ' *********************************************************************************************************************************

        Dim MinOff As Single                                               ' Holds the minimum offset.
        Dim MinOffset As Single
        Dim n, r, s As Integer

        ' Mirror of GetMaxOffset. With no spreads, the start value 999999.9 is returned.
        MinOffset = 999999.9                                               ' Set the minimum offset to a large number.

        For n = 1 To nnSprds
            For r = 1 To nnShts(n)
                If MinOffset > xsp(r, n) Then MinOffset = xsp(r, n)
            Next r
            For s = 1 To nnPhns(n)
                If MinOffset > xg(s, n) Then MinOffset = xg(s, n)
            Next s
        Next n
        MinOff = MinOffset

        If Units = "M" Then MinOff = MinOffset / CONVERT                ' Convert to Metric units if necessary.

        GetMinOffset = MinOff

    End Function
#End Region

#Region " Time-Distance Screen Plot "
    ''' <summary>
    ''' Draws into a fresh bitmap on picTD (see GetGraphicsObject), so each paint replaces the
    ''' earlier curves. A geophone takes part only when its time ta is above 0 and lg is nonzero. In
    ''' the layer 1 removed plot (iplot 4), the start points and markers need lg above 1, while the
    ''' links between them accept any nonzero lg.
    ''' </summary>
    Private Sub TD_ScrnPlot()

        ' *********************************************************************************************************************************
        ' Plots the time-distance curves on the screen.
        ' *********************************************************************************************************************************

        Dim r, s, n, m As Integer
        Dim OffsetScale As Single
        Dim FirstArrival As New Pen(Color.Red, 1)
        Dim BrokenArrival As New Pen(Color.Green, 1)
        Dim SuccessiveArrival As New Pen(Color.Gray, 1)
        Dim ShotSize As New Size(6, 6)
        Dim delx As Short = 3
        Dim Graph As Graphics                                                   ' Will be used to create the screen plot.

        Graph = GetGraphicsObject()                                             ' Set up a screen plot.
        Dim xOrg, x1, y1, x2, y2, xPt, yPt As Single
        Dim ShotPt, PhnPt As Point

        ' xsp and xg are shared position arrays stored in feet. In metric they are divided in
        ' place here, so they match MinDist and OffsetRange, which GetMinOffset and GetMaxOffset
        ' already returned in metres. The multiply at the end of this routine has to mirror this
        ' step. If it is skipped, later plots and printouts would convert positions that are
        ' already in metres.
        With picTD.ClientRectangle
            ' OffsetScale is the client height, which is the pixel row for time 0. Shot points are
            ' plotted on this row.
            OffsetScale = .Height
            If Units = "M" Then
                For s = 1 To nnSprds
                    For r = 1 To nnShts(s)
                        xsp(r, s) = xsp(r, s) / CONVERT
                    Next r
                    For r = 1 To nnPhns(s)
                        xg(r, s) = xg(r, s) / CONVERT
                    Next r
                Next s
            End If

            ' Now do conventional plot.


            If iplot < 4 Then

                For s = 1 To nnSprds
                    For r = 1 To nnShts(s)
                        Select Case nShtType(r, s)
                            Case Is = "F"                                                               ' Forward shot.
                                ' xOrg is never assigned and stays 0, so x is measured from the
                                ' left edge of the client area. For example, width 593, MinDist
                                ' 20, OffsetRange 230 and a shot at 135 give 593 * 115 / 230 =
                                ' 296.5 px.
                                x1 = xOrg + .Width * (xsp(r, s) - MinDist) / OffsetRange                ' Shot point position.
                                y1 = OffsetScale
                                ' The squares are 6 px on a side and shifted back by delx = 3, so
                                ' they are centred on the point.
                                ShotPt = New Point(CType(x1 - delx, Integer), CType(y1 - delx, Integer))
                                Graph.FillRectangle(Brushes.Red, New Rectangle(ShotPt, ShotSize))
                                m = 0
                                For n = 1 To nnPhns(s)
                                    ' The curve is a chain that starts at the shot point at time 0
                                    ' and passes through each kept arrival in geophone order. Only
                                    ' the link from the shot is red; the later links are gray.
                                    If ta(n, r, s) > 0 And lg(n, r, s) <> 0 Then
                                        m = m + 1
                                        x2 = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange
                                        ' Time 0 sits at the bottom row and times grow upward. For
                                        ' example, height 368, MaxTime 60 and an arrival at 15 ms
                                        ' give 368 - 368 * 15 / 60 = 276 px.
                                        y2 = OffsetScale - .Height * ta(n, r, s) / MaxTime
                                        If m = 1 Then                                               ' This is the first arrival.
                                            Graph.DrawLine(FirstArrival, x1, y1, x2, y2)
                                        Else                                                        ' This is not the first arrival.
                                            Graph.DrawLine(SuccessiveArrival, x1, y1, x2, y2)
                                        End If
                                        x1 = x2
                                        y1 = y2
                                    End If

                                Next n
                                For n = 1 To nnPhns(s)
                                    If ta(n, r, s) > 0 And lg(n, r, s) <> 0 Then
                                        xPt = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange
                                        yPt = OffsetScale - .Height * ta(n, r, s) / MaxTime
                                        PhnPt = New Point(CType(xPt - delx, Integer), CType(yPt - delx, Integer))
                                        Graph.FillRectangle(Brushes.Black, New Rectangle(PhnPt, ShotSize))
                                    End If

                                Next n
                            ' For L shots the chain starts at the first kept geophone. When the
                            ' shot lies strictly between geophones n-1 and n, the chain drops to
                            ' the shot at time 0 and climbs again to geophone n, both in red. All
                            ' other links are green. The shot marker is drawn after the geophones,
                            ' so it lies on top.
                            Case Is = "L"                                                               ' Left of the array.
                                For m = 1 To nnPhns(s)
                                    If ta(m, r, s) > 0 And lg(m, r, s) <> 0 Then
                                        x1 = xOrg + .Width * (xg(m, s) - MinDist) / OffsetRange
                                        y1 = OffsetScale - .Height * ta(m, r, s) / MaxTime
                                        Exit For
                                    End If
                                Next m
                                For n = m + 1 To nnPhns(s)
                                    If ta(n, r, s) > 0 And lg(n, r, s) <> 0 Then
                                        If xsp(r, s) < xg(n, s) And xsp(r, s) > xg(n - 1, s) Then
                                            x2 = xOrg + .Width * (xsp(r, s) - MinDist) / OffsetRange    ' Get the offset for the shot.
                                            y2 = OffsetScale
                                            Graph.DrawLine(FirstArrival, x1, y1, x2, y2)
                                            x1 = x2
                                            y1 = y2
                                            x2 = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange     ' Get the offset for the geophone.
                                            y2 = OffsetScale - .Height * ta(n, r, s) / MaxTime          ' Get the time for the geophone.
                                            Graph.DrawLine(FirstArrival, x1, y1, x2, y2)
                                            x1 = x2
                                            y1 = y2
                                        Else
                                            x2 = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange
                                            y2 = OffsetScale - .Height * ta(n, r, s) / MaxTime
                                            Graph.DrawLine(BrokenArrival, x1, y1, x2, y2)
                                            x1 = x2
                                            y1 = y2
                                        End If
                                    End If
                                Next n
                                For n = 1 To nnPhns(s)
                                    If ta(n, r, s) > 0 And lg(n, r, s) <> 0 Then
                                        xPt = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange
                                        yPt = OffsetScale - .Height * ta(n, r, s) / MaxTime
                                        PhnPt = New Point(CType(xPt - delx, Integer), CType(yPt - delx, Integer))
                                        Graph.FillRectangle(Brushes.Black, New Rectangle(PhnPt, ShotSize))
                                    End If
                                Next n
                                xPt = xOrg + .Width * (xsp(r, s) - MinDist) / OffsetRange
                                yPt = OffsetScale
                                ShotPt = New Point(CType(xPt - delx, Integer), CType(yPt - delx, Integer))
                                Graph.FillRectangle(Brushes.Red, New Rectangle(ShotPt, ShotSize))

                            ' For R shots the arrivals are chained in green in geophone order. The
                            ' last point reached is then joined in red to the shot point at time
                            ' 0.
                            Case Is = "R"
                                For m = 1 To nnPhns(s)                                      ' Find arrivals and plot them.
                                    If ta(m, r, s) > 0 And lg(m, r, s) <> 0 Then
                                        x1 = xOrg + .Width * (xg(m, s) - MinDist) / OffsetRange     ' Get the offset for the geophone.
                                        y1 = OffsetScale - .Height * ta(m, r, s) / MaxTime         ' Get the time for the geophone.
                                        Exit For
                                    End If
                                Next m
                                ' m is the first kept geophone. If no geophone is kept, m ends at
                                ' nnPhns + 1 and this loop does not run.
                                For n = m + 1 To nnPhns(s)
                                    If ta(n, r, s) > 0 And lg(n, r, s) <> 0 Then
                                        x2 = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange
                                        y2 = OffsetScale - .Height * ta(n, r, s) / MaxTime
                                        Graph.DrawLine(BrokenArrival, x1, y1, x2, y2)
                                        x1 = x2
                                        y1 = y2
                                    End If
                                Next n
                                x2 = xOrg + .Width * (xsp(r, s) - MinDist) / OffsetRange
                                y2 = OffsetScale
                                ' With no kept geophone, m passed the last one and there is no line.
                                If m <= nnPhns(s) Then Graph.DrawLine(FirstArrival, x1, y1, x2, y2)
                                ShotPt = New Point(CType(x2 - delx, Integer), CType(y2 - delx, Integer))
                                Graph.FillRectangle(Brushes.Red, New Rectangle(ShotPt, ShotSize))
                                For n = 1 To nnPhns(s)
                                    If ta(n, r, s) > 0 And lg(n, r, s) <> 0 Then
                                        xPt = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange
                                        yPt = OffsetScale - .Height * ta(n, r, s) / MaxTime
                                        PhnPt = New Point(CType(xPt - delx, Integer), CType(yPt - delx, Integer))
                                        Graph.FillRectangle(Brushes.Black, New Rectangle(PhnPt, ShotSize))
                                    End If
                                Next n
                        End Select

                    Next r
                Next s

            Else

                ' Now do plot when layer 1 excluded.

                For s = 1 To nnSprds
                    For r = 1 To nnShts(s)
                        Select Case nShtType(r, s)

                            ' With layer 1 removed, the chain starts at the first geophone with lg
                            ' above 1. No line is drawn from the shot point, and the shot point
                            ' itself is not marked.
                            Case Is = "F"                                           ' Forward shot.
                                For m = 1 To nnPhns(s)                              ' Find first arrival and plot it.
                                    If ta(m, r, s) > 0 And lg(m, r, s) > 1 Then
                                        x1 = xOrg + .Width * (xg(m, s) - MinDist) / OffsetRange
                                        y1 = OffsetScale - .Height * ta(m, r, s) / MaxTime
                                        Exit For
                                    End If
                                Next m
                                For n = m + 1 To nnPhns(s)                          ' Plot successive arrivals.
                                    If ta(n, r, s) > 0 And lg(n, r, s) <> 0 Then
                                        x2 = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange
                                        y2 = OffsetScale - .Height * ta(n, r, s) / MaxTime
                                        Graph.DrawLine(BrokenArrival, x1, y1, x2, y2)
                                        x1 = x2
                                        y1 = y2
                                    End If
                                Next n
                                For n = 1 To nnPhns(s)                              ' Plot current geophones.
                                    If ta(n, r, s) > 0 And lg(n, r, s) > 1 Then
                                        xPt = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange
                                        yPt = OffsetScale - .Height * ta(n, r, s) / MaxTime
                                        PhnPt = New Point(CType(xPt - delx, Integer), CType(yPt - delx, Integer))
                                        Graph.FillRectangle(Brushes.Black, New Rectangle(PhnPt, ShotSize))
                                    End If
                                Next n
                            Case Is = "L"
                                ' Finds m, the first geophone to the right of the shot, meaning
                                ' the shot lies strictly between geophones m-1 and m. If no such
                                ' pair exists, m ends at nnPhns + 1.
                                For m = 2 To nnPhns(s)
                                    If xsp(r, s) < xg(m, s) And xsp(r, s) > xg(m - 1, s) Then Exit For
                                Next m
                                ' Left branch: walks from geophone m-2 down to 1 and starts at the
                                ' first one with lg above 1.
                                For n = m - 2 To 1 Step -1
                                    If ta(n, r, s) > 0 And lg(n, r, s) > 1 Then
                                        x1 = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange
                                        y1 = OffsetScale - .Height * ta(n, r, s) / MaxTime
                                        Exit For
                                    End If
                                Next n
                                For n = m - 2 To 1 Step -1
                                    If ta(n, r, s) > 0 And lg(n, r, s) > 1 Then
                                        x2 = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange
                                        y2 = OffsetScale - .Height * ta(n, r, s) / MaxTime
                                        Graph.DrawLine(BrokenArrival, x1, y1, x2, y2)
                                        x1 = x2
                                        y1 = y2
                                    End If
                                Next n
                                ' Right branch: starts at the first geophone from m upward with lg
                                ' above 1.
                                For n = m To nnPhns(s)
                                    If ta(n, r, s) > 0 And lg(n, r, s) > 1 Then
                                        x1 = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange
                                        y1 = OffsetScale - .Height * ta(n, r, s) / MaxTime
                                        Exit For
                                    End If
                                Next n
                                For n = m + 1 To nnPhns(s)
                                    If ta(n, r, s) > 0 And lg(n, r, s) > 1 Then
                                        x2 = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange
                                        y2 = OffsetScale - .Height * ta(n, r, s) / MaxTime
                                        Graph.DrawLine(BrokenArrival, x1, y1, x2, y2)
                                        x1 = x2
                                        y1 = y2
                                    End If
                                Next n
                                For n = 1 To nnPhns(s)
                                    If ta(n, r, s) > 0 And lg(n, r, s) > 1 Then
                                        xPt = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange
                                        yPt = OffsetScale - .Height * ta(n, r, s) / MaxTime
                                        PhnPt = New Point(CType(xPt - delx, Integer), CType(yPt - delx, Integer))
                                        Graph.FillRectangle(Brushes.Black, New Rectangle(PhnPt, ShotSize))
                                    End If
                                Next n
                            ' Same rule as F shots: the chain starts at the first geophone with lg
                            ' above 1, and the shot point is not drawn.
                            Case Is = "R"
                                For m = 1 To nnPhns(s)
                                    If ta(m, r, s) > 0 And lg(m, r, s) > 1 Then
                                        x1 = xOrg + .Width * (xg(m, s) - MinDist) / OffsetRange
                                        y1 = OffsetScale - .Height * ta(m, r, s) / MaxTime
                                        Exit For
                                    End If
                                Next m
                                For n = m + 1 To nnPhns(s)
                                    If ta(n, r, s) > 0 And lg(n, r, s) <> 0 Then
                                        x2 = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange
                                        y2 = OffsetScale - .Height * ta(n, r, s) / MaxTime
                                        Graph.DrawLine(BrokenArrival, x1, y1, x2, y2)
                                        x1 = x2
                                        y1 = y2
                                    End If
                                Next n
                                For n = 1 To nnPhns(s)
                                    If ta(n, r, s) > 0 And lg(n, r, s) > 1 Then
                                        xPt = xOrg + .Width * (xg(n, s) - MinDist) / OffsetRange
                                        yPt = OffsetScale - .Height * ta(n, r, s) / MaxTime
                                        PhnPt = New Point(CType(xPt - delx, Integer), CType(yPt - delx, Integer))
                                        Graph.FillRectangle(Brushes.Black, New Rectangle(PhnPt, ShotSize))
                                    End If
                                Next n
                        End Select
                    Next r
                Next s
            End If
        End With

        ' Clean up.

        Graph.Dispose()                                                                 ' Release memory.
        BrokenArrival.Dispose()
        FirstArrival.Dispose()
        SuccessiveArrival.Dispose()

        ' Restore the positions to feet. This must mirror the division at the start of this
        ' routine, array for array.
        If Units = "M" Then
            For s = 1 To nnSprds
                For r = 1 To nnShts(s)
                    xsp(r, s) = xsp(r, s) * CONVERT
                Next r
                For r = 1 To nnPhns(s)
                    xg(r, s) = xg(r, s) * CONVERT
                Next r
            Next s
        End If

    End Sub
#End Region

#Region " Time-Distance Printer Plot "

    ''' <summary>
    ''' Draws one printed page. Portrait adds a statistics report below the plot; landscape gives
    ''' the plot alone. TD_PrntPlot never sets HasMorePages, so the output is always a single page.
    ''' </summary>
    Private Sub TD_PrntPlot(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        ' *********************************************************************************************************************************
        ' Plots the time-distance curve for printing.
        ' *********************************************************************************************************************************

        Dim xoD, yoD As Single                                              ' Next point on a travel-time curve
        Dim PxWid As Single                                                 ' Printable width of the page
        Dim PyHt As Single                                                  ' Printable height of the page
        Dim s, r, n, m As Integer
        Dim LblSize As SizeF                                                ' Used for centering the small lables under each tic.
        Dim BoxWidth, x2, MarLbl As Single
        Dim PxMarT As Single
        Dim PxMarR As Single
        Dim PxMarL As Single
        Dim PxMarB As Single
        Dim xBox, yBox As Single                                            ' Size of a plotted point
        Dim BoxOff As Single                                                ' Offset from a point to the corner of its box
        Dim xBl, yBl As Single                                              ' Corner of a plotted point
        Dim yPt As Single
        Dim LblFont As Font
        Dim LineHeight As Single
        Dim GraphFont As New Font("Arial", 14, FontStyle.Bold)              ' Font of title.
        Dim AxisFont As New Font("Arial", 12, FontStyle.Bold)               ' Font for labeling axes.
        Dim TickFont As New Font("Arial", 10, FontStyle.Bold)               ' Font of ticks on axes.
        Dim tmsg As String                                                  ' Text of a statistic
        Dim LblW As Single                                                  ' Width of the last small label
        Dim xb1, yb1 As Single                                              ' Position of the current string
        Dim xb2, yb2 As Single                                              ' Current point of a line
        Dim xs1, ys1 As Single                                              ' Lower left corner of the graph
        Dim xmsg As String                                                  ' Label of a tic
        Dim ZMsg As String                                                  ' Message to be displayed
        Dim DivX, DivY As Single                                            ' Distance between major divisions.
        Dim nXDiv, nYDiv As Integer
        Const ytic As Single = 0.05
        Dim Axis As New Pen(Color.Black, 0.01)

        ' From here on every coordinate, pen width and box size is in inches. For example, the
        ' 0.01 pens are a hundredth of an inch wide.
        e.Graphics.PageUnit = GraphicsUnit.Inch
        e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

        ' Get length and width of paper and margins to determine printable area.

        If PrintDoc.DefaultPageSettings.Landscape = False Then
            ' Portrait ignores the page setup margins and uses fixed 1 in margins. PaperSize is in
            ' hundredths of an inch, so Letter at 850 x 1100 gives 8.5 - 2 = 6.5 in wide by 11 - 2
            ' = 9 in high.
            PxMarL = 1.0                                ' Set the left margin 1.0 in.
            PxMarR = 1.0                                ' Set the right margin to 1.0 in.
            PxMarT = 1.0                                ' Set the top margin to 1.0 in.
            PxMarB = 1.0                                ' Set the bottom margin to 1.0 in.
            With PrintDoc.DefaultPageSettings.PaperSize
                PxWid = .Width / 100 - PxMarL - PxMarR
                PyHt = .Height / 100 - PxMarT - PxMarB
            End With
            ' These shared axis lengths are overwritten here. A portrait page therefore always
            ' plots 5.0 by 3.5 in, and the new values remain for later printouts.
            xAxisIN = 5.0                                ' Make the lengths of the axes such that it will fit on the page.
            yAxisIN = 3.5
            WriteReport = True                          ' Flag to output a report in addition to the plot.
        ElseIf PrintDoc.DefaultPageSettings.Landscape = True Then
            ' PaperSize reports portrait dimensions even for a landscape page, so height and width
            ' are swapped here. Margins are also in hundredths of an inch. For example, Letter
            ' with 1 in margins gives 11 - 2 = 9 in wide and 8.5 - 2 = 6.5 in high.
            With PrintDoc.DefaultPageSettings
                PxMarL = .Margins.Left / 100
                PxMarR = .Margins.Right / 100
                PxMarT = .Margins.Top / 100
                PxMarB = .Margins.Bottom / 100
                PxWid = .PaperSize.Height / 100 - PxMarL - PxMarR
                PyHt = .PaperSize.Width / 100 - PxMarT - PxMarB
            End With
            WriteReport = False                         ' Flag to output only the plot.
        End If

        ' Place title on top of graph

        LblSize = e.Graphics.MeasureString(GraphTitle, GraphFont)
        xb1 = PxMarL + (PxWid - LblSize.Width) / 2
        yb1 = PxMarT
        e.Graphics.DrawString(GraphTitle, GraphFont, Brushes.Black, xb1, yb1)

        ' Draw the frame of the graph.

        xb2 = PxMarL + (PxWid - xAxisIN) / 2
        ' The frame starts two title heights below the top margin and is centred across the
        ' printable width. For example, a 6.5 in width and a 5.0 in axis give 1.0 + (6.5 - 5.0) /
        ' 2 = 1.75 in.
        yb2 = PxMarT + LblSize.Height * 2
        e.Graphics.DrawRectangle(Axis, xb2, yb2, xAxisIN, yAxisIN)

        ' Draw distance axis

        xs1 = xb2                                                           ' Set starting x coordinate.
        ' ys1 is the bottom edge of the frame, where time 0 and the distance axis lie.
        ys1 = yb2 + yAxisIN                                                 ' Set the y coordinate of the distance axis.

        nXDiv = 10                                                          ' Set the number of divisions on the x axis.
        DivX = xAxisIN / nXDiv                                              ' Set the distance between major divisons.
        DistScale = OffsetRange / nXDiv
        yb2 = ys1

        For r = 0 To nXDiv                                                  ' Draw tic marks and label
            MarLbl = MinDist + r * DistScale                                ' Get the distance to be labeled on the axis.
            xmsg = MarLbl.ToString("####0.0")                               ' Convert to a string with one digit after the decimal point.
            xb2 = xs1 + r * DivX                                            ' Assign the location for the line for the tic
            e.Graphics.DrawLine(Axis, xb2, yb2, xb2, yb2 + ytic)           ' Draw the line on bottom axis
            LblSize = e.Graphics.MeasureString(xmsg, TickFont)              ' xmsg = distance for the current tic.

            xb1 = xb2 - LblSize.Width / 2                                   ' Support for centering the small lables under each tic
            yb1 = ys1 + ytic + LblSize.Height * 0.25F                       ' ys1 + tic = bottom of tic line.

            e.Graphics.DrawString(xmsg, TickFont, New SolidBrush(Color.Black), xb1, yb1)
        Next r

        ' Add x-axis as lower label

        LblSize = e.Graphics.MeasureString(xTitle, AxisFont)
        xb1 = xs1 + (xAxisIN - LblSize.Width) / 2                           ' Support for centering the X axis title
        yb1 = ys1 + 1.25F * LblSize.Height
        e.Graphics.DrawString(xTitle, AxisFont, New SolidBrush(Color.Black), xb1, yb1)

        ' Draw the vertical time axis.

        nYDiv = CType(MaxTime / TimeScale, Integer)
        ' MaxTime is a multiple of TimeScale, so nYDiv is exact. For example, 60 ms over 3.5 in
        ' gives 6 divisions of about 0.583 in.
        DivY = yAxisIN / nYDiv
        For r = 0 To nYDiv
            MarLbl = TimeScale * r
            xmsg = MarLbl.ToString("###0.0")

            xb2 = xs1
            yb2 = ys1 - r * DivY
            e.Graphics.DrawLine(Axis, xb2, yb2, xb2 - ytic, yb2)
            LblSize = e.Graphics.MeasureString(xmsg, TickFont)
            xb1 = xb2 - LblSize.Width - ytic
            yb1 = yb2 - LblSize.Height / 2
            e.Graphics.DrawString(xmsg, TickFont, New SolidBrush(Color.Black), xb1, yb1)

            xb2 = xs1 + xAxisIN
            e.Graphics.DrawLine(Axis, xb2, yb2, xb2 + ytic, yb2)
            LblSize = e.Graphics.MeasureString(xmsg, TickFont)
            xb1 = xb2 + ytic
            yb1 = yb2 - LblSize.Height / 2
            e.Graphics.DrawString(xmsg, TickFont, New SolidBrush(Color.Black), xb1, yb1)
        Next r

        LblW = LblSize.Width
        LblSize = e.Graphics.MeasureString("Time (ms)", AxisFont)
        ' The left title clears LblW, the width of the last tick label (the one for the largest
        ' time), plus 1.5 title heights. After the 270-degree rotation the text runs upward from
        ' (xb1, yb1), so yb1 is placed half the text width below the centre of the frame.
        xb1 = xs1 - ytic - LblW - (LblSize.Height * 1.5F)
        yb1 = ys1 - (yAxisIN - LblSize.Width) / 2
        e.Graphics.TranslateTransform(xb1, yb1)
        e.Graphics.RotateTransform(270)
        e.Graphics.DrawString("Time (ms)", AxisFont, New SolidBrush(Color.Black), 0, 0)         ' Left axis label

        xb1 = xs1 + xAxisIN + ytic + LblW + (LblSize.Height * 1.5F)
        ' With a 90-degree rotation the text runs downward, so it starts half its width above the
        ' centre: ys1 - (yAxisIN + w) / 2.
        yb1 = ys1 - (yAxisIN + LblSize.Width) / 2
        e.Graphics.ResetTransform()
        e.Graphics.TranslateTransform(xb1, yb1)

        e.Graphics.RotateTransform(90)
        e.Graphics.DrawString("Time (ms)", AxisFont, New SolidBrush(Color.Black), 0, 0)         ' Right axis label
        e.Graphics.ResetTransform()

        ' Now do the actual plot.

        If Units = "M" Then
            ' The positions are converted to metres only after the axes are drawn, because the
            ' axes use MinDist and MaxDist, which are already converted. Both exits below, the
            ' landscape early exit and the end of the report, multiply the positions back to feet.
            For n = 1 To nnSprds
                For r = 1 To nnShts(n)
                    xsp(r, n) = xsp(r, n) / CONVERT
                Next r
                For m = 1 To nnPhns(n)
                    xg(m, n) = xg(m, n) / CONVERT
                Next m
            Next n
        End If

        ' The point squares are 0.05 in on a side and shifted back by BoxOff, half their side, so
        ' they are centred on the point.
        xBox = 0.05
        yBox = 0.05
        BoxOff = 0.025
        Dim FirstArrival As New Pen(Color.Red, 0.01)
        Dim SuccessiveArrival As New Pen(Color.Gray, 0.01)
        Dim BrokenArrival As New Pen(Color.Green, 0.01)

        If iplot < 4 Then                                                   ' Travel-time curves are plotted with front and back geophones.

            For n = 1 To nnSprds
                For r = 1 To nnShts(n)
                    Select Case nShtType(r, n)
                        ' Same chains as on screen, except that links after the first are drawn
                        ' with the black Axis pen.
                        Case Is = "F"                                       ' Forward shot.  Find the first arrival.
                            xb2 = xs1 + xAxisIN * (xsp(r, n) - MinDist) / OffsetRange
                            yb2 = ys1
                            xBl = xb2 - BoxOff
                            yBl = yb2 - BoxOff
                            e.Graphics.FillRectangle(Brushes.Red, xBl, yBl, xBox, yBox)
                            s = 0
                            For m = 1 To nnPhns(n)
                                If ta(m, r, n) > 0 And lg(m, r, n) <> 0 Then
                                    s = s + 1
                                    xoD = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                    yoD = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                    If s = 1 Then                           ' This is the first arrival.
                                        e.Graphics.DrawLine(FirstArrival, xb2, yb2, xoD, yoD)
                                    Else
                                        e.Graphics.DrawLine(Axis, xb2, yb2, xoD, yoD)
                                    End If
                                    xb2 = xoD
                                    yb2 = yoD
                                End If
                            Next m
                            For m = 1 To nnPhns(n)
                                If ta(m, r, n) > 0 And lg(m, r, n) <> 0 Then
                                    x2 = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                    yPt = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                    xBl = x2 - BoxOff
                                    yBl = yPt - BoxOff
                                    e.Graphics.FillRectangle(Brushes.Black, xBl, yBl, xBox, yBox)
                                End If
                            Next m

                        ' Same L-shot rule as on screen: links that pass through the shot point
                        ' are red, and the rest are green.
                        Case Is = "L"                                       ' Left of the array.
                            For s = 1 To nnPhns(n)
                                If ta(s, r, n) > 0 And lg(s, r, n) <> 0 Then
                                    xb2 = xs1 + xAxisIN * (xg(s, n) - MinDist) / OffsetRange
                                    yb2 = ys1 - yAxisIN * ta(s, r, n) / MaxTime
                                    Exit For
                                End If
                            Next s
                            For m = s + 1 To nnPhns(n)
                                If ta(m, r, n) > 0 And lg(m, r, n) <> 0 Then
                                    If xsp(r, n) < xg(m, n) And xsp(r, n) > xg(m - 1, n) Then
                                        xoD = xs1 + xAxisIN * (xsp(r, n) - MinDist) / OffsetRange
                                        yoD = ys1
                                        e.Graphics.DrawLine(FirstArrival, xb2, yb2, xoD, yoD)
                                        xb2 = xoD
                                        yb2 = yoD
                                        xoD = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                        yoD = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                        e.Graphics.DrawLine(FirstArrival, xb2, yb2, xoD, yoD)
                                        xb2 = xoD
                                        yb2 = yoD
                                    Else
                                        xoD = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                        yoD = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                        e.Graphics.DrawLine(BrokenArrival, xb2, yb2, xoD, yoD)
                                        xb2 = xoD
                                        yb2 = yoD
                                    End If
                                End If
                            Next m
                            For m = 1 To nnPhns(n)
                                If ta(m, r, n) > 0 And lg(m, r, n) <> 0 Then
                                    x2 = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                    yPt = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                    xBl = x2 - BoxOff
                                    yBl = yPt - BoxOff
                                    e.Graphics.FillRectangle(Brushes.Black, xBl, yBl, xBox, yBox)
                                End If
                            Next m
                            x2 = xs1 + xAxisIN * (xsp(r, n) - MinDist) / OffsetRange
                            yPt = ys1
                            xBl = x2 - BoxOff
                            yBl = yPt - BoxOff
                            e.Graphics.FillRectangle(Brushes.Red, xBl, yBl, xBox, yBox)

                        Case Is = "R"
                            For s = 1 To nnPhns(n)                                      ' Find arrivals and plot them.
                                If ta(s, r, n) > 0 And lg(s, r, n) <> 0 Then
                                    xb2 = xs1 + xAxisIN * (xg(s, n) - MinDist) / OffsetRange
                                    yb2 = ys1 - yAxisIN * ta(s, r, n) / MaxTime
                                    Exit For
                                End If
                            Next s
                            For m = s + 1 To nnPhns(n)
                                If ta(m, r, n) > 0 And lg(m, r, n) <> 0 Then
                                    xoD = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                    yoD = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                    e.Graphics.DrawLine(BrokenArrival, xb2, yb2, xoD, yoD)
                                    xb2 = xoD
                                    yb2 = yoD
                                End If
                            Next m
                            ' The line runs from the last kept geophone, if any, to the shot point.
                            xoD = xb2 : yoD = yb2
                            xb2 = xs1 + xAxisIN * (xsp(r, n) - MinDist) / OffsetRange
                            yb2 = ys1
                            If s <= nnPhns(n) Then e.Graphics.DrawLine(FirstArrival, xb2, yb2, xoD, yoD)
                            xBl = xb2 - BoxOff
                            yBl = yb2 - BoxOff
                            e.Graphics.FillRectangle(Brushes.Red, xBl, yBl, xBox, yBox)
                            For m = 1 To nnPhns(n)
                                If ta(m, r, n) > 0 And lg(m, r, n) <> 0 Then
                                    x2 = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                    yPt = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                    xBl = x2 - BoxOff
                                    yBl = yPt - BoxOff
                                    e.Graphics.FillRectangle(Brushes.Black, xBl, yBl, xBox, yBox)
                                End If
                            Next m
                    End Select
                Next r
            Next n

        Else                                                                ' Travel-time curves are plotted for geophones beyond the first group.

            For n = 1 To nnSprds
                For r = 1 To nnShts(n)
                    Select Case nShtType(r, n)
                        Case Is = "F"                                       ' Forward shot.
                            For s = 1 To nnPhns(n)                          ' Find first arrival and plot it.
                                If ta(s, r, n) > 0 And lg(s, r, n) > 1 Then
                                    xb2 = xs1 + xAxisIN * (xg(s, n) - MinDist) / OffsetRange
                                    yb2 = ys1 - yAxisIN * ta(s, r, n) / MaxTime
                                    Exit For
                                End If
                            Next s
                            For m = s + 1 To nnPhns(n)
                                If ta(m, r, n) > 0 And lg(m, r, n) <> 0 Then
                                    xoD = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                    yoD = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                    e.Graphics.DrawLine(BrokenArrival, xb2, yb2, xoD, yoD)
                                    xb2 = xoD
                                    yb2 = yoD
                                End If
                            Next m
                            For m = 1 To nnPhns(n)
                                If ta(m, r, n) > 0 And lg(m, r, n) > 1 Then
                                    x2 = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                    yPt = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                    xBl = x2 - BoxOff
                                    yBl = yPt - BoxOff
                                    e.Graphics.FillRectangle(Brushes.Black, xBl, yBl, xBox, yBox)
                                End If
                            Next m

                        Case Is = "L"
                            For s = 2 To nnPhns(n)
                                If xsp(r, n) < xg(s, n) And xsp(r, n) > xg(s - 1, n) Then Exit For
                            Next s
                            For m = s - 2 To 1 Step -1
                                If ta(m, r, n) > 0 And lg(m, r, n) > 1 Then
                                    xb2 = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                    yb2 = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                    Exit For
                                End If
                            Next m
                            For m = s - 2 To 1 Step -1
                                If ta(m, r, n) > 0 And lg(m, r, n) > 1 Then
                                    xoD = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                    yoD = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                    e.Graphics.DrawLine(BrokenArrival, xb2, yb2, xoD, yoD)
                                    xb2 = xoD
                                    yb2 = yoD
                                End If
                            Next m
                            For m = s To nnPhns(n)
                                If ta(m, r, n) > 0 And lg(m, r, n) > 1 Then
                                    xb2 = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                    yb2 = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                    Exit For
                                End If
                            Next m
                            For m = s + 1 To nnPhns(n)
                                If ta(m, r, n) > 0 And lg(m, r, n) > 1 Then
                                    xoD = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                    yoD = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                    e.Graphics.DrawLine(BrokenArrival, xb2, yb2, xoD, yoD)
                                    xb2 = xoD
                                    yb2 = yoD
                                End If
                            Next m
                            For m = 1 To nnPhns(n)
                                If ta(m, r, n) > 0 And lg(m, r, n) > 1 Then
                                    x2 = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                    yPt = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                    xBl = x2 - BoxOff
                                    yBl = yPt - BoxOff
                                    e.Graphics.FillRectangle(Brushes.Black, xBl, yBl, xBox, yBox)
                                End If
                            Next m

                        Case Is = "R"
                            For s = 1 To nnPhns(n)
                                If ta(s, r, n) > 0 And lg(s, r, n) > 1 Then
                                    xb2 = xs1 + xAxisIN * (xg(s, n) - MinDist) / OffsetRange
                                    yb2 = ys1 - yAxisIN * ta(s, r, n) / MaxTime
                                    Exit For
                                End If
                            Next s
                            For m = s + 1 To nnPhns(n)
                                If ta(m, r, n) > 0 And lg(m, r, n) <> 0 Then
                                    xoD = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                    yoD = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                    e.Graphics.DrawLine(BrokenArrival, xb2, yb2, xoD, yoD)
                                    xb2 = xoD
                                    yb2 = yoD
                                End If
                            Next m
                            For m = 1 To nnPhns(n)
                                If ta(m, r, n) > 0 And lg(m, r, n) > 1 Then
                                    x2 = xs1 + xAxisIN * (xg(m, n) - MinDist) / OffsetRange
                                    yPt = ys1 - yAxisIN * ta(m, r, n) / MaxTime
                                    xBl = x2 - BoxOff
                                    yBl = yPt - BoxOff
                                    e.Graphics.FillRectangle(Brushes.Black, xBl, yBl, xBox, yBox)
                                End If
                            Next m
                    End Select
                Next r
            Next n

        End If

        ' Landscape prints the plot only. The positions are restored to feet before leaving,
        ' exactly as at the end of the routine, so the shared arrays stay in feet.
        If WriteReport = False Then
            If Units = "M" Then
                For n = 1 To nnSprds
                    For r = 1 To nnShts(n)
                        xsp(r, n) = xsp(r, n) * CONVERT
                    Next r
                    For m = 1 To nnPhns(n)
                        xg(m, n) = xg(m, n) * CONVERT
                    Next m
                Next n
            End If
            Axis.Dispose() : FirstArrival.Dispose() : SuccessiveArrival.Dispose() : BrokenArrival.Dispose()
            GraphFont.Dispose() : AxisFont.Dispose() : TickFont.Dispose()
            Exit Sub
        End If

        ' Write statistics.

        BoxWidth = 5.5                                                            ' Width of the statistics box.
        ' LineHeight is 1.2 times the height of "O" in the 10 pt font. It is measured on the
        ' printer graphics, so the line spacing follows the printer's font metrics.
        LblFont = New Font("Arial", 10, FontStyle.Regular)                  ' Used for calulating LineHeight
        LblSize = e.Graphics.MeasureString("O", LblFont)                    ' Used for placing printer specified font in the right place.
        LineHeight = LblSize.Height * 1.2
        ' With the portrait axes of 5.0 by 3.5 in, the box starts 1 in below the distance axis.
        If xAxisIN > 5.0 Or yAxisIN > 3.5 Then                              ' Position of the statistics box.
            ys1 = 1.0
            yb2 = ys1
        Else
            ys1 = ys1 + 1.0
        End If
        ' The box is BoxWidth = 5.5 in wide and centred across the printable width. Text is indented
        ' 0.15 in, and the first line sits one LineHeight below the top of the box.
        xs1 = PxMarL + (PxWid - BoxWidth) / 2
        xb1 = xs1 + 0.15F
        yb1 = ys1 + LineHeight

        ' Write name of project.

        If ProjName.Trim.Length > 63 Then
            ' A long project name is cut to 63 characters plus "..." to stay inside the box. File
            ' names are cut at 60 characters.
            e.Graphics.DrawString("Project Title:  " & ProjName.Substring(0, 63) & "...", LblFont, New SolidBrush(Color.Black), xb1, yb1)
        Else
            e.Graphics.DrawString("Project Title:  " & ProjName, LblFont, New SolidBrush(Color.Black), xb1, yb1)
        End If

        yb1 = yb1 + LineHeight

        ' Write name of project file.

        If InputFileName = "" Then                                          ' Data was input "by hand" so there is no file.
            ' An empty InputFileName means the data was entered by hand and has not been saved to
            ' a file.
            e.Graphics.DrawString("Data File Name:  Data not saved!", LblFont, New SolidBrush(Color.Black), xb1, yb1)
        ElseIf InputFileName.Trim.Length > 60 Then
            e.Graphics.DrawString("Project File Name:  " & InputFileName.Substring(0, 60) & "...", LblFont, New SolidBrush(Color.Black), xb1, yb1)
        Else
            e.Graphics.DrawString("Project File Name:  " & InputFileName, LblFont, New SolidBrush(Color.Black), xb1, yb1)
        End If

        yb1 = yb1 + LineHeight

        ' Write number of layers.

        e.Graphics.DrawString("Number of Layers:  " & nLay.ToString, LblFont, New SolidBrush(Color.Black), xb1, yb1)
        yb1 = yb1 + LineHeight

        e.Graphics.DrawString("Total Number of Spreads:  " & nSprds.ToString, LblFont, New SolidBrush(Color.Black), xb1, yb1)     ' Write total number of spreads.
        yb1 = yb1 + LineHeight

        ' MaxDist and MinDist are already in the display unit, so no conversion is needed here.
        ' Dlbl is appended after the number.
        tmsg = Format(MaxDist - MinDist, "#,###.0")
        e.Graphics.DrawString("Total Spread Length:  " & tmsg & Dlbl, LblFont, New SolidBrush(Color.Black), xb1, yb1)             ' Write total spread length.

        yb1 = yb1 + LineHeight
        m = 0

        ' The report counts come from nSprds, nShts and nPhns, while the plots loop over nnSprds,
        ' nnShts and nnPhns.
        For n = 1 To nSprds
            m = m + nShts(n)
        Next n
        e.Graphics.DrawString("Total Number of Shot Points:  " & m.ToString, LblFont, New SolidBrush(Color.Black), xb1, yb1)       ' Write total number of shot points.

        yb1 = yb1 + LineHeight
        m = 0
        For n = 1 To nSprds
            m = m + nPhns(n)
        Next n
        e.Graphics.DrawString("Total Number of Geophones:  " & m.ToString, LblFont, New SolidBrush(Color.Black), xb1, yb1)         ' Write total number of geophones.

        yb1 = yb1 + LineHeight
        e.Graphics.DrawString("Spread Statistics:", LblFont, New SolidBrush(Color.Black), xb1, yb1)                                ' Write the heading of the spread statistics.

        yb1 = yb1 + LineHeight
        ZMsg = "Spread         Shots        Geophones"
        LblSize = e.Graphics.MeasureString(ZMsg, LblFont)
        ' The header is centred in the box. The rows are placed from its left edge at 0.25, 1.0
        ' and 1.75 in, so they sit under the headings Spread, Shots and Geophones.
        x2 = xs1 + (BoxWidth - LblSize.Width) / 2
        e.Graphics.DrawString(ZMsg, New Font("Arial", 10, FontStyle.Underline), New SolidBrush(Color.Black), x2, yb1)

        For n = 1 To nSprds                                                 ' Write statistics of size of spreads.
            yb1 = yb1 + LineHeight
            tmsg = Format(nShts(n), "#")
            ZMsg = Format(nPhns(n), "##")
            e.Graphics.DrawString(SprdSym(n), LblFont, New SolidBrush(Color.Black), x2 + 0.25F, yb1)
            e.Graphics.DrawString(tmsg, LblFont, New SolidBrush(Color.Black), x2 + 1.0F, yb1)
            e.Graphics.DrawString(ZMsg, LblFont, New SolidBrush(Color.Black), x2 + 1.75, yb1)
        Next n

        ' Draw rectangle around statistics.

        yb1 = yb1 + LineHeight
        ' The frame is drawn last because its height is known only after the last row. It closes
        ' one LineHeight below that row.
        e.Graphics.DrawRectangle(Axis, xs1, ys1, BoxWidth, yb1 - ys1)
        Axis.Dispose()
        BrokenArrival.Dispose()
        FirstArrival.Dispose()
        LblFont.Dispose()
        GraphFont.Dispose()
        TickFont.Dispose()

        If Units = "M" Then
            For n = 1 To nnSprds
                For r = 1 To nnShts(n)
                    xsp(r, n) = xsp(r, n) * CONVERT
                Next r
                For m = 1 To nnPhns(n)
                    xg(m, n) = xg(m, n) * CONVERT
                Next m
            Next n
        End If
    End Sub

#End Region

#Region " Get Graphics Object "
    ''' <summary>
    ''' Each call makes a new bitmap the size of picTD, sets it as picTD.Image and returns a
    ''' Graphics drawing on it. The caller disposes the Graphics; the bitmap stays on as the picture
    ''' box image.
    ''' </summary>
    Private Function GetGraphicsObject() As Graphics

        ' *********************************************************************************************************************************
        ' This subroutine handles all the naming and sizing duties for outputing graphics to our new watch TD plot
        ' *********************************************************************************************************************************

        Dim bmp As New Bitmap(picTD.Width, picTD.Height)
        Dim replaced As Image = picTD.Image
        picTD.Image = bmp
        If replaced IsNot Nothing Then replaced.Dispose()
        Return Graphics.FromImage(bmp)

    End Function
#End Region

End Class
