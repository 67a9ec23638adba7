' Starts the program by showing a splash form for about four seconds, timed by timer ticks, and
' then opening the main window modally. It also holds module-wide constants, settings and arrays
' for spreads, shots, phones and layers, which every form in the project can read and write. Two
' overloads size a geophone grid, one for the .NET spread control and one for the ActiveX control.
' Both overloads take their column headings from one shared labelling function, so the two grids
' stay in step.
Option Strict Off
Option Explicit On
Module modSRIM
	
	Public Class Program
		
		' Pass control to Main procedure when Timer runs out.
		
        Private Shared myTimer As New Timer
        ''' <summary>
        ''' Starts at 1 and each tick adds one, so the fourth tick brings it to 5 and ends the wait,
        ''' which takes about four seconds at the 1000 ms interval.
        ''' </summary>
        Private Shared alarmCounter As Integer = 1
        ''' <summary>
        ''' Set only by the tick handler and polled by the wait loop in Main.
        ''' </summary>
        Private Shared exitFlag As Boolean = False

        Private Shared Sub TimerEventProcessor(ByVal sender As System.Object, ByVal e As EventArgs)
            ' The timer is stopped on every tick and restarted only while alarmCounter stays below
            ' 5, so after the fourth tick it is left off.
            myTimer.Stop()
            alarmCounter = alarmCounter + 1
            If alarmCounter < 5 Then
                myTimer.Enabled = True
            Else
                exitFlag = True
            End If

        End Sub

        ''' <summary>
        ''' Windows Forms and the ActiveX grid control need a single-threaded apartment on the UI
        ''' thread.
        ''' </summary>
        <STAThread()> _
        Shared Sub Main()
            ' The handler is attached before Start so that the first tick is not missed.
            AddHandler myTimer.Tick, AddressOf TimerEventProcessor
            Dim splash As New frmSplash
            splash.Show()
            myTimer.Interval = 1000
            myTimer.Start()

            ' DoEvents lets the splash paint and lets Tick be delivered; without it exitFlag would
            ' never become True and this loop would never end.
            Do While exitFlag = False
                Application.DoEvents()
            Loop
            ' The splash closes before the main window opens. ShowDialog runs its own message
            ' loop, so Main returns only after frmMain is closed.
            splash.Close()
            Dim mainWindow As frmMain
            mainWindow = New frmMain()
            mainWindow.ShowDialog()

        End Sub
    End Class
    '----------------------------------------------------------------------------------------
    '   Define the dimensions
    '----------------------------------------------------------------------------------------
    Public Const MAXPHONES As Integer = 48 'Maximum number of Phones allowed
    Public Const MAXSHOTS As Integer = 7 'Maximum number of Shots allowed
    Public Const MAXSPREADS As Integer = 5 'Maximum number og Spreads allowed
    Public Const MAXLAYERS As Integer = 5 'Maximum number of depth layers
    Public Const CONVERT As Double = 3.280839895 'this constant convert meters to feet
    '----------------------------------------------------------------------------------------
    '   Define display variables and parameters
    '----------------------------------------------------------------------------------------

    Public WindowCounter As Integer
    Public InputFileName As String
    Public OutputFileName As String
    Public PlotType As String
    Public OutputFont As String
    Public PrntType As String
    Public Units As String
    Public Dlbl As String
    Public Vlbl As String
    Public ShtType(,) As String
    '----------------------------------------------------------------------------------------
    '   Define the spread and ship variables
    '----------------------------------------------------------------------------------------

    Public nsp As Integer
    Public nps As Integer
    Public ProjName As String
    '----------------------------------------------------------------------------------------
    '   Define the spread and ship variables
    '----------------------------------------------------------------------------------------

    Public nSprds As Integer
    '----------------------------------------------------------------------------------------
    '   Define the Plot controls variables
    '----------------------------------------------------------------------------------------

    Public ExitPt As Integer
    Public iplot As Integer
    '----------------------------------------------------------------------------------------
    '   Define the layer and seismic velocity varibles
    '----------------------------------------------------------------------------------------

    Public nLay As Integer
    Public nv As Integer
    '----------------------------------------------------------------------------------------
    '   Define ray plot controls
    '----------------------------------------------------------------------------------------

    Public escale As Single
    ''' <summary>
    ''' In VB.NET every name listed before As takes that type, so all of these are Single and the
    ''' next line's are Integer.
    ''' </summary>
    Public xscale, tscale As Single
    Public Edat1, Edat2, Xdat1, Xdat2 As Single
    Public slope, Intcep, blim, tlim As Single
    Public itrace, jjoff As Integer
    Public idip As Integer
    '----------------------------------------------------------------------------------------
    '   Define the Array varibles
    '----------------------------------------------------------------------------------------

    Public AppVel(,,) As Single
    Public Ti(,,) As Single
    Public R(,,) As Single
    Public Ovva(,) As Single
    Public Ovha(,) As Single
    Public vva(,) As Single
    Public vha(,) As Single
    Public lnv() As Integer
    Public Lay1Vel As Single
    Public nPhns() As Integer
    Public nShts() As Integer
    Public SprdSym() As String

    Public nnsp As Integer
    Public nnps As Integer
    Public nnSprds As Integer
    Public nSprdSym() As String
    Public nShtSym(,) As String
    Public nShtType(,) As String
    Public nnPhns() As Integer
    Public nnShts() As Integer

    Public xtrue As Integer
    Public xshift() As Single

    Public ShtSym(,) As String
    Public jccc(,) As Integer
    Public SpElv(,) As Single
    Public SpX(,) As Single
    Public SpY(,) As Single
    Public SpZ(,) As Single
    Public esp(,) As Single
    Public xsp(,) As Single
    Public ysp(,) As Single
    Public zsp(,) As Single

    Public tuh(,) As Single
    Public tfudge(,) As Single
    Public PhnElv(,) As Single
    Public PhnX(,) As Single
    Public PhnY(,) As Single
    Public ArrTm(,,) As Single
    Public ta(,,) As Single
    Public eg(,) As Single
    Public xg(,) As Single
    Public yg(,) As Single
    Public lg(,,) As Integer

    Public erp(,,) As Single
    Public ers(,,) As Single

    Public a As Single

    Public jaa() As Integer
    Public jbb() As Integer

    Public PhnLay(,,) As Integer
    '----------------------------------------------------------------------------------------
    '   Define plot varibles
    '----------------------------------------------------------------------------------------

    Public PrevDataInput As Boolean = False
    Public SelSprds(,) As Integer
    Public SelRunSprds() As Integer
    Public FmGeo() As Integer
    Public ToGeo() As Integer
    Public xAxisIN As Single
    Public yAxisIN As Single
    Public SelectSpread As Integer
    Public ChkErr As Integer
    '----------------------------------------------------------------------------------------
    '   Define temporary variables
    '----------------------------------------------------------------------------------------


    Public Tmp_nSprds As Integer
    Public Tmp_nLay As Integer
    Public Tmp_nv As Integer
    Public Tmp_lnv() As Integer
    Public Tmp_Ovva(,) As Single
    Public Tmp_Ovha(,) As Single

    ''' <summary>
    ''' Sizes a spread's geophone grid: one row per geophone and 3 + 2 x shots columns, Elev, X and
    ''' Y, then an arrival time and a layer column for each shot, in the order the forms fill them.
    ''' </summary>
    Public Sub SetSpreadSheetRowsCols(ByVal grid As FarPoint.Win.Spread.FpSpread, ByVal shots As Integer, ByVal phones As Integer)
        Dim col As Integer
        With grid.Sheets(0)
            ' For example, shots = 2 gives 3 + 4 = 7 columns: Elev, X, Y, Time 1, Lay 1, Time 2,
            ' Lay 2.
            .ColumnCount = 3 + 2 * shots
            .RowCount = phones
            ' Sheet columns are counted from 0, so col is passed to GeoColumnLabel unchanged.
            For col = 0 To .ColumnCount - 1
                .Columns(col).Label = GeoColumnLabel(col)
            Next
        End With
    End Sub

    ''' <summary>
    ''' The ActiveX grid is addressed by setting Row and Col before Text is written, so Col must be
    ''' set again on each pass of the loop.
    ''' </summary>
    Public Sub SetSpreadSheetRowsCols(ByVal grid As AxFPSpreadADO.AxfpSpread, ByVal shots As Integer, ByVal phones As Integer)
        Dim col As Integer
        grid.MaxCols = 3 + 2 * shots
        grid.MaxRows = phones
        grid.Row = 0
        ' This grid's columns count from 1, so col - 1 maps each column onto the 0-based labels,
        ' and row 0 takes the headings.
        For col = 1 To grid.MaxCols
            grid.Col = col
            grid.Text = GeoColumnLabel(col - 1)
        Next
    End Sub

    ''' <summary>Heading of geophone grid column col, counted from 0: Elev, X, Y, Time 1, Lay 1, Time 2 ...</summary>
    Private Function GeoColumnLabel(ByVal col As Integer) As String
        Select Case col
            Case 0 : Return "Elev"
            Case 1 : Return "X"
            Case 2 : Return "Y"
        End Select
        ' Odd columns from 3 are times and even columns from 4 are layers, and both count shots
        ' from 1. For example, col 5 gives (5 - 1) \ 2 = 2, "Time 2", and col 6 gives (6 - 2) \ 2
        ' = 2, "Lay 2".
        If col Mod 2 = 1 Then Return "Time " & CStr((col - 1) \ 2) Else Return "Lay " & CStr((col - 2) \ 2)
    End Function

End Module
