Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic

Partial Public Class frmInput
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs when the form loads and fills the controls from the shared survey data, but only when
    ''' PrevDataInput is set; otherwise every control stays as designed. Some out-of-range values
    ''' are replaced by defaults on the way. Those replacements are written back to the stored
    ''' variables, not only to the text boxes, so later code sees the default rather than the value
    ''' that was read.
    ''' </summary>
    Private Sub frmInput_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim ii As Integer
        Dim VaTemp As New FarPoint.Win.Spread.CellType.NumberCellType
        Dim lay As Integer
        Dim i As Integer
        Dim j As Integer
        Dim OvhaEntered(,) As Object
        Dim OvvaEntered(,) As Object
        Dim lnvEntered() As Object
        ' When the flag is false nothing below runs, so no default is written back and the entries
        ' of jaa and jbb keep the values they had before the form loaded.
        If PrevDataInput Then
            ' The General tab boxes are filled first, straight from the shared values. Only
            ' itrace, jjoff, idip, the three scales, blim and tlim pass through a check before
            ' they are shown.
            txtProjTitle.Text = ProjName
            ' The counts use the "0" or "#0" format, which give the same text for whole numbers: 3
            ' shows as "3" and 0 shows as "0".
            editnSprds.Text = nSprds.ToString("0")
            editMaxShts.Text = nsp.ToString("0")
            editMaxPhns.Text = nps.ToString("#0")
            ' nLay also sets the upper bound of the second dimension of the two velocity tables
            ' sized below, so it has to be at least as large as any layer number listed in lnv.
            editnLay.Text = nLay.ToString("0")
            ' itrace, jjoff and idip are treated as 0/1 flags: any other value is stored back as 0
            ' before it is shown.
            If itrace <> 0 And itrace <> 1 Then itrace = 0
            ' The box shows the value after the check, so a stored 7 appears here as 0 and also
            ' stays 0 in itrace for the code that runs later.
            edititrace.Text = itrace.ToString("0")
            ' The variable jjoff feeds the box named editjoff; the two names differ by one letter,
            ' so a search for one name will not find the other.
            If jjoff <> 0 And jjoff <> 1 Then jjoff = 0
            editjoff.Text = jjoff.ToString("0")
            If idip <> 0 And idip <> 1 Then idip = 0
            editidip.Text = idip.ToString("0")
            ' The three scales must be positive: zero or a negative value becomes 5, 8.333 or 1
            ' respectively. With this format 8.333 prints as "8.333".
            If escale <= 0 Then escale = 5
            ' "##0.##0" rounds to at most three decimal places, so a stored 2.71828 shows as
            ' 2.718. The same format is used for the datum values, slope, intercept and the two
            ' limits below.
            editescale.Text = escale.ToString("##0.##0")
            If xscale <= 0 Then xscale = 8.333
            editxscale.Text = xscale.ToString("##0.##0")
            If tscale <= 0 Then tscale = 1
            ' tscale uses "#0.##0" where the others use "##0.##0"; a leading # adds no characters,
            ' so the two formats give the same text.
            edittscale.Text = tscale.ToString("#0.##0")
            ' The two datum points, the slope and the intercept are shown as stored, with no
            ' default and no range check.
            editedat1.Text = Edat1.ToString("##0.##0")
            editxdat1.Text = Xdat1.ToString("##0.##0")
            editedat2.Text = Edat2.ToString("##0.##0")
            editxdat2.Text = Xdat2.ToString("##0.##0")
            editSlope.Text = slope.ToString("##0.##0")
            ' The intercept box is filled from the variable named a.
            editIntcpt.Text = a.ToString("##0.##0")
            ' Only an exact zero is replaced here: blim becomes 0.5 and tlim becomes 10. A
            ' negative value is kept and shown as it is.
            If blim = 0 Then blim = 0.5
            editSlimit.Text = blim.ToString("##0.##0")
            If tlim = 0 Then tlim = 10
            editTlimit.Text = tlim.ToString("##0.##0")
            ' ExitPt and iplot are shown as stored, with no range check; the texts in FieldHelp
            ' for lblExit and lbliPlot list the values they are meant to take.
            editExit.Text = ExitPt.ToString("#0")
            editiPlot.Text = iplot.ToString("#0")
            ' Only "E" selects English units; every other value of Units selects metric.
            If Units = "E" Then
                ' The comparison is case-sensitive, because no Option Compare Text applies here,
                ' so a stored "e" selects metric. Checking one option button unchecks the other
                ' only if both sit in the same container with AutoCheck on.
                optEng.Checked = True
            Else
                optMet.Checked = True
            End If
            ' The box is checked when xtrue is 0 and cleared for any other value, so checked
            ' corresponds to zero, not to one.
            If xtrue = 0 Then
                chkXtrue.Checked = True
            Else
                chkXtrue.Checked = False
            End If
            ' Each pass writes to the spread 1 boxes only. After the loop they hold the values of
            ' spread nSprds, and the Select below writes spread 1's own values back when nSprds is
            ' between 1 and 5. The loop leaves i at nSprds + 1.
            For i = 1 To nSprds
                editSprdSym1.Text = SprdSym(i)
                ' This loop formats xshift with "####0.#0" and the case blocks use "###0.#0"; both
                ' round to two decimal places, and the extra leading # changes nothing.
                editXshft1.Text = xshift(i).ToString("####0.#0")
                editnShts1.Text = nShts(i).ToString("#0")
                editnPhns1.Text = nPhns(i).ToString("#0")
            Next
            ' nv is shown even when it is 0; the velocity tables below are built only when it is
            ' not.
            editNV.Text = nv.ToString("#0")
            If nv <> 0 Then
                ' ReDim makes both tables run from 0 to nSprds by 0 to nLay. The loops below never
                ' write index 0 of either dimension.
                ReDim OvvaEntered(nSprds, nLay)
                ReDim OvhaEntered(nSprds, nLay)
                ' lnvEntered runs from 0 to nv, and records 1 to nv are copied into it.
                ReDim lnvEntered(nv)
                For j = 1 To nv
                    ' Each record's layer number is copied and also chooses the column of Ovva and
                    ' Ovha to read. Two records naming the same layer write the same cells, and
                    ' the later record's values are written last.
                    lnvEntered(j) = lnv(j)
                    lay = lnv(j)
                    For i = 1 To nSprds
                        ' The stored velocities are scaled by 1000 on the way in: a spread 1 value
                        ' of 1.25 in Ovva(1, lay) becomes 1250 in OvvaEntered(1, lay). Only the
                        ' layers named in lnv are filled; the other cells stay Nothing.
                        OvvaEntered(i, lay) = Ovva(i, lay) * 1000
                        OvhaEntered(i, lay) = Ovha(i, lay) * 1000
                    Next
                Next
            End If
            With VaTemp
                ' Each case fills spreads 1 through nSprds, and spread i always goes to sprdShot
                ' i, sprdGeo i and the edit boxes ending in i. The per-spread block is the same
                ' text repeated fifteen times across the five cases, so any change to one copy has
                ' to be made in all of them. An nSprds outside 1 to 5 fills no table, but
                ' ResetSpreadControls below still runs. Tables for spreads above nSprds are
                ' neither enabled nor written here.
                Select Case nSprds
                    Case 1
                        ' i has to be set by hand because every array below uses it as the spread
                        ' index, and the loop above left it at nSprds + 1.
                        i = 1
                        ' The geophone sheet is handed nShts(i) and nPhns(i) before any of its
                        ' cells is written, and the column layout below depends on both counts.
                        SetSpreadSheetRowsCols(sprdGeo1, nShts(i), nPhns(i))
                        ' The shot sheet gets exactly one row per shot, because shot j is written
                        ' to row j - 1. With nShts(i) = 0 the sheet has no rows and the shot loops
                        ' below do not run.
                        sprdShot1.Sheets(0).RowCount = nShts(i)
                        ' Enabling comes before any cell is written. OpenGrids, which runs after
                        ' the Select, enables the same two tables again.
                        sprdShot1.Enabled = True
                        sprdGeo1.Enabled = True
                        ' The spread's symbol, shot count, geophone count and shift are written
                        ' again here from the same arrays, so once this block has run these boxes
                        ' show spread i's own values.
                        editSprdSym1.Text = SprdSym(i)
                        ' Here nShts(i) uses "0", while the loop on the General tab used "#0"; a
                        ' whole count gives the same digits with either format.
                        editnShts1.Text = nShts(i).ToString("0")
                        editnPhns1.Text = nPhns(i).ToString("#0")
                        editXshft1.Text = xshift(i).ToString("###0.#0")
                        With sprdShot1.Sheets(0)
                            ' All data arrays are indexed from 1 with the spread number as the
                            ' last index, while sheet rows and columns start at 0, so shot j goes
                            ' to row j - 1. The shot columns in order are: 0 symbol, 1 type, 2
                            ' SpElv, 3 SpX, 4 SpY, 5 SpZ, 6 tuh, 7 tfudge, 8 jccc.
                            For j = 1 To nShts(i)
                                ' ShtSym and ShtType go into the cells as text with no format
                                ' applied, unlike every numeric column that follows.
                                .Cells(j - 1, 0).Text = ShtSym(j, i)
                            Next
                            For j = 1 To nShts(i)
                                ' Column 1 holds the shot type; the help text for lblnShts names
                                ' F, L and R as the types it expects.
                                .Cells(j - 1, 1).Text = ShtType(j, i)
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                ' The "####0.#0" format shows at most two decimal places; the
                                ' leading # signs add no padding.
                                .Cells(j - 1, 2).Text = SpElv(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                ' With SpX(1, 1) = 125.456, the cell reads 125.46, because the two
                                ' places after the point round the value to two decimals.
                                .Cells(j - 1, 3).Text = SpX(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 4).Text = SpY(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 5).Text = SpZ(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                ' tuh is written with the same format as the other shot values but
                                ' without touching VaTemp.
                                .Cells(j - 1, 6).Text = tuh(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                ' tfudge fills column 7 of the same row as its shot, so shot 3's
                                ' time adjustment lands in row 2.
                                .Cells(j - 1, 7).Text = tfudge(j, i).ToString("####0.#0")
                            Next
                            ' jaa(i) ends up as the last shot in this spread whose jccc is 1, and
                            ' jbb(i) as the last shot whose jccc is 2. A later match overwrites an
                            ' earlier one. If no shot carries a code, that entry keeps whatever
                            ' value it held before the form loaded, because nothing here clears
                            ' it.
                            For j = 1 To nShts(i)
                                If jccc(j, i) = 1 Then
                                    ' For codes 1, 0, 0, 2, 1 on shots 1 to 5, jaa(i) ends as 5
                                    ' and jbb(i) as 4. A code of 0, or any other value besides 1
                                    ' and 2, matches neither test.
                                    jaa(i) = j
                                End If
                                If jccc(j, i) = 2 Then
                                    jbb(i) = j
                                End If
                                VaTemp.DecimalPlaces = 0
                                ' The "##" format turns a zero code into an empty cell, while 1
                                ' shows as "1" and 12 as "12".
                                .Cells(j - 1, 8).Text = jccc(j, i).ToString("##")
                            Next
                        End With
                        ' The geophone table is written after the shot table. Both take their
                        ' sizes from nShts(i) and nPhns(i) of the same spread.
                        With sprdGeo1.Sheets(0)
                            ' Geophone columns 0, 1 and 2 hold PhnElv, PhnX and PhnY, and geophone
                            ' ii (counted from 1) goes to row ii - 1. No RowCount is set on this
                            ' sheet here, so its rows come from the earlier SetSpreadSheetRowsCols
                            ' call.
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 2
                                ' Row ii - 1 of columns 0 to 2 holds geophone ii, so PhnElv(4, i)
                                ' lands in row 3, column 0.
                                .Cells(ii - 1, 0).Text = PhnElv(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 1).Text = PhnX(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 2).Text = PhnY(ii, i).ToString("####0.#0")
                            Next
                            Dim j1 As Integer
                            ' j1 is the first arrival-time column, directly after the elevation, X
                            ' and Y columns 0 to 2.
                            j1 = 3
                            Dim j2 As Integer
                            ' Starting j2 at -1 cancels the 1 that j adds on the first pass, so
                            ' shot 1 begins exactly at column j1.
                            j2 = -1
                            ' Each shot's arrival time and layer take a pair of adjacent columns
                            ' after the three position columns. With j1 = 3 and j2 starting at -1
                            ' and rising by one per shot, shot j's arrival time lands in column 2j
                            ' + 1 and its layer in column 2j + 2. So shot 1 uses columns 3 and 4,
                            ' shot 2 uses 5 and 6, and shot 3 uses 7 and 8. A spread with 4 shots
                            ' fills columns 0 to 10, 11 in all. The geophone sheet must therefore
                            ' already have at least 3 + 2 × nShts(i) columns when this loop
                            ' starts.
                            For j = 1 To nShts(i)
                                ' For nPhns(i) = 24, each of the two inner loops writes rows 0 to
                                ' 23 of the current column pair.
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 2
                                    ' ArrTm is indexed by geophone, shot and spread. For geophone
                                    ' 5 of shot 2, the time lands in row 4, column 5.
                                    .Cells(ii - 1, j + j1 + j2).Text = ArrTm(ii, j, i).ToString("####0.#0")
                                Next
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 0
                                    ' The "#0" format keeps a zero layer visible as "0", unlike
                                    ' the "##" code column on the shot sheet.
                                    .Cells(ii - 1, j + j1 + j2 + 1).Text = PhnLay(ii, j, i).ToString("#0")
                                Next
                                ' j2 rises once per shot, after both of that shot's columns are
                                ' written. Since j also rises by one, the next pair moves two
                                ' columns to the right. Every spread's block declares j2 again and
                                ' resets it to -1, so the column count starts over for each
                                ' spread.
                                j2 = j2 + 1
                            Next
                        End With
                    ' Two spreads: the spread 1 block, then the same block for spread 2 on the
                    ' second set of controls.
                    Case 2
                        ' Spread 1 is written first in every case, so its controls are filled
                        ' whenever nSprds is between 1 and 5.
                        i = 1
                        ' Each geophone table is sized from its own spread's counts alone. Spread
                        ' 1 with 4 shots and 24 geophones and spread 2 with 6 shots and 48
                        ' geophones therefore get tables of different shapes.
                        SetSpreadSheetRowsCols(sprdGeo1, nShts(i), nPhns(i))
                        sprdShot1.Sheets(0).RowCount = nShts(i)
                        sprdShot1.Enabled = True
                        sprdGeo1.Enabled = True
                        editSprdSym1.Text = SprdSym(i)
                        editnShts1.Text = nShts(i).ToString("0")
                        editnPhns1.Text = nPhns(i).ToString("#0")
                        editXshft1.Text = xshift(i).ToString("###0.#0")
                        With sprdShot1.Sheets(0)
                            For j = 1 To nShts(i)
                                ' Rows are written in shot-number order, so the order of shots in
                                ' ShtSym is the order of rows in the table.
                                .Cells(j - 1, 0).Text = ShtSym(j, i)
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 1).Text = ShtType(j, i)
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 2).Text = SpElv(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 3).Text = SpX(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 4).Text = SpY(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 5).Text = SpZ(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 6).Text = tuh(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 7).Text = tfudge(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                ' This block sets only jaa(1) and jbb(1). The spread 2 block below
                                ' sets jaa(2) and jbb(2), so the two spreads never overwrite each
                                ' other's entries.
                                If jccc(j, i) = 1 Then
                                    jaa(i) = j
                                End If
                                If jccc(j, i) = 2 Then
                                    jbb(i) = j
                                End If
                                VaTemp.DecimalPlaces = 0
                                .Cells(j - 1, 8).Text = jccc(j, i).ToString("##")
                            Next
                        End With
                        With sprdGeo1.Sheets(0)
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 2
                                ' Geophone rows in the spread 1 table follow the geophone numbers
                                ' of spread 1 only; spread 2's geophones go to sprdGeo2.
                                .Cells(ii - 1, 0).Text = PhnElv(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 1).Text = PhnX(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 2).Text = PhnY(ii, i).ToString("####0.#0")
                            Next
                            Dim j1 As Integer
                            j1 = 3
                            Dim j2 As Integer
                            j2 = -1
                            ' For spread 1 with 7 shots, the loop runs j from 1 to 7 and the last
                            ' pair sits in columns 15 and 16, so the table needs 17 columns.
                            For j = 1 To nShts(i)
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 2
                                    .Cells(ii - 1, j + j1 + j2).Text = ArrTm(ii, j, i).ToString("####0.#0")
                                Next
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 0
                                    .Cells(ii - 1, j + j1 + j2 + 1).Text = PhnLay(ii, j, i).ToString("#0")
                                Next
                                j2 = j2 + 1
                            Next
                        End With
                        ' The same steps repeat for spread 2, writing to sprdShot2, sprdGeo2 and
                        ' the edit boxes ending in 2.
                        i = 2
                        ' The assignment of 2 to i must come before this call, or spread 2's table
                        ' would be sized from spread 1's counts.
                        SetSpreadSheetRowsCols(sprdGeo2, nShts(i), nPhns(i))
                        ' With nShts(2) = 3, the shot table shows rows 0 to 2 for shots 1 to 3.
                        sprdShot2.Sheets(0).RowCount = nShts(i)
                        sprdShot2.Enabled = True
                        sprdGeo2.Enabled = True
                        editSprdSym2.Text = SprdSym(i)
                        ' OpenGrids later reads these boxes by the suffix 2, so the text written
                        ' here decides the sizes that OpenGrids gives spread 2's tables.
                        editnShts2.Text = nShts(i).ToString("0")
                        editnPhns2.Text = nPhns(i).ToString("#0")
                        editXshft2.Text = xshift(i).ToString("###0.#0")
                        With sprdShot2.Sheets(0)
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 0).Text = ShtSym(j, i)
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 1).Text = ShtType(j, i)
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 2).Text = SpElv(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 3).Text = SpX(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 4).Text = SpY(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 5).Text = SpZ(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 6).Text = tuh(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 7).Text = tfudge(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                ' A shot of spread 2 carrying code 2 sets jbb(2) to its shot
                                ' number; the index into jaa and jbb follows i, not the case
                                ' number.
                                If jccc(j, i) = 1 Then
                                    jaa(i) = j
                                End If
                                If jccc(j, i) = 2 Then
                                    jbb(i) = j
                                End If
                                VaTemp.DecimalPlaces = 0
                                .Cells(j - 1, 8).Text = jccc(j, i).ToString("##")
                            Next
                        End With
                        With sprdGeo2.Sheets(0)
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(ii - 1, 0).Text = PhnElv(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 1).Text = PhnX(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 2).Text = PhnY(ii, i).ToString("####0.#0")
                            Next
                            Dim j1 As Integer
                            j1 = 3
                            Dim j2 As Integer
                            j2 = -1
                            For j = 1 To nShts(i)
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 2
                                    ' For spread 2 with 2 shots, only columns 3 to 6 receive times
                                    ' and layers; no column beyond that is written.
                                    .Cells(ii - 1, j + j1 + j2).Text = ArrTm(ii, j, i).ToString("####0.#0")
                                Next
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 0
                                    .Cells(ii - 1, j + j1 + j2 + 1).Text = PhnLay(ii, j, i).ToString("#0")
                                Next
                                j2 = j2 + 1
                            Next
                        End With
                    ' Three spreads: spreads 1, 2 and 3 in order, each with its own numbered
                    ' controls.
                    Case 3
                        i = 1
                        ' A spread with 0 shots still gets this call. Its shot loops then do not
                        ' run, and only the three position columns are filled.
                        SetSpreadSheetRowsCols(sprdGeo1, nShts(i), nPhns(i))
                        sprdShot1.Sheets(0).RowCount = nShts(i)
                        sprdShot1.Enabled = True
                        sprdGeo1.Enabled = True
                        editSprdSym1.Text = SprdSym(i)
                        editnShts1.Text = nShts(i).ToString("0")
                        editnPhns1.Text = nPhns(i).ToString("#0")
                        editXshft1.Text = xshift(i).ToString("###0.#0")
                        With sprdShot1.Sheets(0)
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 0).Text = ShtSym(j, i)
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 1).Text = ShtType(j, i)
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 2).Text = SpElv(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 3).Text = SpX(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 4).Text = SpY(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 5).Text = SpZ(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 6).Text = tuh(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 7).Text = tfudge(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                ' In case 3, spread 1's codes are read from jccc(j, 1) exactly as
                                ' in the first two cases.
                                If jccc(j, i) = 1 Then
                                    jaa(i) = j
                                End If
                                If jccc(j, i) = 2 Then
                                    jbb(i) = j
                                End If
                                VaTemp.DecimalPlaces = 0
                                .Cells(j - 1, 8).Text = jccc(j, i).ToString("##")
                            Next
                        End With
                        With sprdGeo1.Sheets(0)
                            ' With nPhns(1) = 0 these three loops do nothing, and the table keeps
                            ' whatever rows SetSpreadSheetRowsCols gave it.
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(ii - 1, 0).Text = PhnElv(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 1).Text = PhnX(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 2).Text = PhnY(ii, i).ToString("####0.#0")
                            Next
                            Dim j1 As Integer
                            j1 = 3
                            Dim j2 As Integer
                            j2 = -1
                            ' The outer loop runs over shots and the inner loops over geophones,
                            ' so one shot's whole column pair is written before the next shot's
                            ' pair.
                            For j = 1 To nShts(i)
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 2
                                    .Cells(ii - 1, j + j1 + j2).Text = ArrTm(ii, j, i).ToString("####0.#0")
                                Next
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 0
                                    .Cells(ii - 1, j + j1 + j2 + 1).Text = PhnLay(ii, j, i).ToString("#0")
                                Next
                                j2 = j2 + 1
                            Next
                        End With
                        i = 2
                        ' SetSpreadSheetRowsCols receives sprdGeo2 itself; passing another
                        ' spread's table here would size that grid from spread 2's counts.
                        SetSpreadSheetRowsCols(sprdGeo2, nShts(i), nPhns(i))
                        sprdShot2.Sheets(0).RowCount = nShts(i)
                        sprdShot2.Enabled = True
                        sprdGeo2.Enabled = True
                        editSprdSym2.Text = SprdSym(i)
                        editnShts2.Text = nShts(i).ToString("0")
                        editnPhns2.Text = nPhns(i).ToString("#0")
                        editXshft2.Text = xshift(i).ToString("###0.#0")
                        With sprdShot2.Sheets(0)
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 0).Text = ShtSym(j, i)
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 1).Text = ShtType(j, i)
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 2).Text = SpElv(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 3).Text = SpX(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 4).Text = SpY(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 5).Text = SpZ(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 6).Text = tuh(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 7).Text = tfudge(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                If jccc(j, i) = 1 Then
                                    jaa(i) = j
                                End If
                                If jccc(j, i) = 2 Then
                                    jbb(i) = j
                                End If
                                VaTemp.DecimalPlaces = 0
                                .Cells(j - 1, 8).Text = jccc(j, i).ToString("##")
                            Next
                        End With
                        With sprdGeo2.Sheets(0)
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(ii - 1, 0).Text = PhnElv(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 1).Text = PhnX(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 2).Text = PhnY(ii, i).ToString("####0.#0")
                            Next
                            Dim j1 As Integer
                            j1 = 3
                            Dim j2 As Integer
                            j2 = -1
                            For j = 1 To nShts(i)
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 2
                                    .Cells(ii - 1, j + j1 + j2).Text = ArrTm(ii, j, i).ToString("####0.#0")
                                Next
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 0
                                    .Cells(ii - 1, j + j1 + j2 + 1).Text = PhnLay(ii, j, i).ToString("#0")
                                Next
                                j2 = j2 + 1
                            Next
                        End With
                        ' Spread 3 uses sprdShot3, sprdGeo3 and the edit boxes ending in 3.
                        i = 3
                        ' Spread 3 is sized from nShts(3) and nPhns(3); with 5 shots, its geophone
                        ' table needs 3 + 2 × 5 = 13 columns.
                        SetSpreadSheetRowsCols(sprdGeo3, nShts(i), nPhns(i))
                        sprdShot3.Sheets(0).RowCount = nShts(i)
                        sprdShot3.Enabled = True
                        sprdGeo3.Enabled = True
                        editSprdSym3.Text = SprdSym(i)
                        editnShts3.Text = nShts(i).ToString("0")
                        editnPhns3.Text = nPhns(i).ToString("#0")
                        editXshft3.Text = xshift(i).ToString("###0.#0")
                        With sprdShot3.Sheets(0)
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 0).Text = ShtSym(j, i)
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 1).Text = ShtType(j, i)
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 2).Text = SpElv(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 3).Text = SpX(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 4).Text = SpY(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 5).Text = SpZ(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 6).Text = tuh(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 7).Text = tfudge(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                ' A shot of spread 3 with code 1 sets jaa(3); spreads 1 and 2 keep
                                ' the values their own blocks gave them.
                                If jccc(j, i) = 1 Then
                                    jaa(i) = j
                                End If
                                If jccc(j, i) = 2 Then
                                    jbb(i) = j
                                End If
                                VaTemp.DecimalPlaces = 0
                                .Cells(j - 1, 8).Text = jccc(j, i).ToString("##")
                            Next
                        End With
                        With sprdGeo3.Sheets(0)
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(ii - 1, 0).Text = PhnElv(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 1).Text = PhnX(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 2).Text = PhnY(ii, i).ToString("####0.#0")
                            Next
                            Dim j1 As Integer
                            j1 = 3
                            Dim j2 As Integer
                            j2 = -1
                            For j = 1 To nShts(i)
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 2
                                    ' Shot 5 of spread 3 writes its times to column 11 and its
                                    ' layers to column 12.
                                    .Cells(ii - 1, j + j1 + j2).Text = ArrTm(ii, j, i).ToString("####0.#0")
                                Next
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 0
                                    .Cells(ii - 1, j + j1 + j2 + 1).Text = PhnLay(ii, j, i).ToString("#0")
                                Next
                                j2 = j2 + 1
                            Next
                        End With
                    ' Four spreads: the same block four times, for spreads 1 to 4.
                    Case 4
                        i = 1
                        ' Even with four spreads, spread 1 is sized only from nShts(1) and
                        ' nPhns(1), not from the largest counts entered on the General tab.
                        SetSpreadSheetRowsCols(sprdGeo1, nShts(i), nPhns(i))
                        sprdShot1.Sheets(0).RowCount = nShts(i)
                        sprdShot1.Enabled = True
                        sprdGeo1.Enabled = True
                        editSprdSym1.Text = SprdSym(i)
                        editnShts1.Text = nShts(i).ToString("0")
                        editnPhns1.Text = nPhns(i).ToString("#0")
                        editXshft1.Text = xshift(i).ToString("###0.#0")
                        With sprdShot1.Sheets(0)
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 0).Text = ShtSym(j, i)
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 1).Text = ShtType(j, i)
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 2).Text = SpElv(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 3).Text = SpX(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 4).Text = SpY(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 5).Text = SpZ(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 6).Text = tuh(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 7).Text = tfudge(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                If jccc(j, i) = 1 Then
                                    jaa(i) = j
                                End If
                                If jccc(j, i) = 2 Then
                                    jbb(i) = j
                                End If
                                VaTemp.DecimalPlaces = 0
                                .Cells(j - 1, 8).Text = jccc(j, i).ToString("##")
                            Next
                        End With
                        With sprdGeo1.Sheets(0)
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(ii - 1, 0).Text = PhnElv(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 1).Text = PhnX(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 2).Text = PhnY(ii, i).ToString("####0.#0")
                            Next
                            Dim j1 As Integer
                            j1 = 3
                            Dim j2 As Integer
                            j2 = -1
                            For j = 1 To nShts(i)
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 2
                                    ' If spread 1 has only one shot, arrival times go to column 3
                                    ' and layers to column 4, and the loop ends.
                                    .Cells(ii - 1, j + j1 + j2).Text = ArrTm(ii, j, i).ToString("####0.#0")
                                Next
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 0
                                    .Cells(ii - 1, j + j1 + j2 + 1).Text = PhnLay(ii, j, i).ToString("#0")
                                Next
                                j2 = j2 + 1
                            Next
                        End With
                        i = 2
                        ' Spread 2 here has the same steps as in cases 2 and 3, reading nShts(2)
                        ' and nPhns(2) from the shared arrays.
                        SetSpreadSheetRowsCols(sprdGeo2, nShts(i), nPhns(i))
                        sprdShot2.Sheets(0).RowCount = nShts(i)
                        sprdShot2.Enabled = True
                        sprdGeo2.Enabled = True
                        editSprdSym2.Text = SprdSym(i)
                        editnShts2.Text = nShts(i).ToString("0")
                        editnPhns2.Text = nPhns(i).ToString("#0")
                        editXshft2.Text = xshift(i).ToString("###0.#0")
                        With sprdShot2.Sheets(0)
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 0).Text = ShtSym(j, i)
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 1).Text = ShtType(j, i)
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 2).Text = SpElv(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 3).Text = SpX(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 4).Text = SpY(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 5).Text = SpZ(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 6).Text = tuh(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 7).Text = tfudge(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                If jccc(j, i) = 1 Then
                                    jaa(i) = j
                                End If
                                If jccc(j, i) = 2 Then
                                    jbb(i) = j
                                End If
                                VaTemp.DecimalPlaces = 0
                                .Cells(j - 1, 8).Text = jccc(j, i).ToString("##")
                            Next
                        End With
                        With sprdGeo2.Sheets(0)
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(ii - 1, 0).Text = PhnElv(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 1).Text = PhnX(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 2).Text = PhnY(ii, i).ToString("####0.#0")
                            Next
                            Dim j1 As Integer
                            j1 = 3
                            Dim j2 As Integer
                            j2 = -1
                            For j = 1 To nShts(i)
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 2
                                    .Cells(ii - 1, j + j1 + j2).Text = ArrTm(ii, j, i).ToString("####0.#0")
                                Next
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 0
                                    .Cells(ii - 1, j + j1 + j2 + 1).Text = PhnLay(ii, j, i).ToString("#0")
                                Next
                                j2 = j2 + 1
                            Next
                        End With
                        i = 3
                        ' Spread 3's table is sized from its own counts, independent of how large
                        ' spreads 1 and 2 are.
                        SetSpreadSheetRowsCols(sprdGeo3, nShts(i), nPhns(i))
                        sprdShot3.Sheets(0).RowCount = nShts(i)
                        sprdShot3.Enabled = True
                        sprdGeo3.Enabled = True
                        editSprdSym3.Text = SprdSym(i)
                        editnShts3.Text = nShts(i).ToString("0")
                        editnPhns3.Text = nPhns(i).ToString("#0")
                        editXshft3.Text = xshift(i).ToString("###0.#0")
                        With sprdShot3.Sheets(0)
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 0).Text = ShtSym(j, i)
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 1).Text = ShtType(j, i)
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 2).Text = SpElv(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 3).Text = SpX(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 4).Text = SpY(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 5).Text = SpZ(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 6).Text = tuh(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 7).Text = tfudge(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                If jccc(j, i) = 1 Then
                                    jaa(i) = j
                                End If
                                If jccc(j, i) = 2 Then
                                    jbb(i) = j
                                End If
                                VaTemp.DecimalPlaces = 0
                                .Cells(j - 1, 8).Text = jccc(j, i).ToString("##")
                            Next
                        End With
                        With sprdGeo3.Sheets(0)
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(ii - 1, 0).Text = PhnElv(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 1).Text = PhnX(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 2).Text = PhnY(ii, i).ToString("####0.#0")
                            Next
                            Dim j1 As Integer
                            j1 = 3
                            Dim j2 As Integer
                            j2 = -1
                            For j = 1 To nShts(i)
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 2
                                    .Cells(ii - 1, j + j1 + j2).Text = ArrTm(ii, j, i).ToString("####0.#0")
                                Next
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 0
                                    .Cells(ii - 1, j + j1 + j2 + 1).Text = PhnLay(ii, j, i).ToString("#0")
                                Next
                                j2 = j2 + 1
                            Next
                        End With
                        ' Spread 4 uses sprdShot4, sprdGeo4 and the edit boxes ending in 4.
                        i = 4
                        ' Spread 4's geophone table is sized here; with 6 shots it needs 3 + 2 × 6
                        ' = 15 columns.
                        SetSpreadSheetRowsCols(sprdGeo4, nShts(i), nPhns(i))
                        sprdShot4.Sheets(0).RowCount = nShts(i)
                        sprdShot4.Enabled = True
                        sprdGeo4.Enabled = True
                        ' The spread 4 boxes are filled only in cases 4 and 5; with three or fewer
                        ' spreads they keep the text they had before.
                        editSprdSym4.Text = SprdSym(i)
                        editnShts4.Text = nShts(i).ToString("0")
                        editnPhns4.Text = nPhns(i).ToString("#0")
                        editXshft4.Text = xshift(i).ToString("###0.#0")
                        With sprdShot4.Sheets(0)
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 0).Text = ShtSym(j, i)
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 1).Text = ShtType(j, i)
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 2).Text = SpElv(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 3).Text = SpX(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 4).Text = SpY(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 5).Text = SpZ(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 6).Text = tuh(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 7).Text = tfudge(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                ' jaa(4) and jbb(4) are written only when nSprds is 4 or 5.
                                If jccc(j, i) = 1 Then
                                    jaa(i) = j
                                End If
                                If jccc(j, i) = 2 Then
                                    jbb(i) = j
                                End If
                                VaTemp.DecimalPlaces = 0
                                .Cells(j - 1, 8).Text = jccc(j, i).ToString("##")
                            Next
                        End With
                        With sprdGeo4.Sheets(0)
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(ii - 1, 0).Text = PhnElv(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 1).Text = PhnX(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 2).Text = PhnY(ii, i).ToString("####0.#0")
                            Next
                            Dim j1 As Integer
                            j1 = 3
                            Dim j2 As Integer
                            j2 = -1
                            For j = 1 To nShts(i)
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 2
                                    ' Shot 7 of spread 4 is the pair at columns 15 and 16.
                                    .Cells(ii - 1, j + j1 + j2).Text = ArrTm(ii, j, i).ToString("####0.#0")
                                Next
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 0
                                    .Cells(ii - 1, j + j1 + j2 + 1).Text = PhnLay(ii, j, i).ToString("#0")
                                Next
                                j2 = j2 + 1
                            Next
                        End With
                    ' Five spreads, the largest count handled here: the same block for spreads 1
                    ' to 5.
                    Case 5
                        i = 1
                        ' Case 5 is the only branch that reaches the fifth set of controls; its
                        ' first four blocks match those of case 4.
                        SetSpreadSheetRowsCols(sprdGeo1, nShts(i), nPhns(i))
                        sprdShot1.Sheets(0).RowCount = nShts(i)
                        sprdShot1.Enabled = True
                        sprdGeo1.Enabled = True
                        editSprdSym1.Text = SprdSym(i)
                        editnShts1.Text = nShts(i).ToString("0")
                        editnPhns1.Text = nPhns(i).ToString("#0")
                        editXshft1.Text = xshift(i).ToString("###0.#0")
                        With sprdShot1.Sheets(0)
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 0).Text = ShtSym(j, i)
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 1).Text = ShtType(j, i)
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 2).Text = SpElv(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 3).Text = SpX(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 4).Text = SpY(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 5).Text = SpZ(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 6).Text = tuh(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 7).Text = tfudge(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                If jccc(j, i) = 1 Then
                                    jaa(i) = j
                                End If
                                If jccc(j, i) = 2 Then
                                    jbb(i) = j
                                End If
                                VaTemp.DecimalPlaces = 0
                                .Cells(j - 1, 8).Text = jccc(j, i).ToString("##")
                            Next
                        End With
                        With sprdGeo1.Sheets(0)
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(ii - 1, 0).Text = PhnElv(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 1).Text = PhnX(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 2).Text = PhnY(ii, i).ToString("####0.#0")
                            Next
                            Dim j1 As Integer
                            j1 = 3
                            Dim j2 As Integer
                            j2 = -1
                            For j = 1 To nShts(i)
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 2
                                    .Cells(ii - 1, j + j1 + j2).Text = ArrTm(ii, j, i).ToString("####0.#0")
                                Next
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 0
                                    .Cells(ii - 1, j + j1 + j2 + 1).Text = PhnLay(ii, j, i).ToString("#0")
                                Next
                                j2 = j2 + 1
                            Next
                        End With
                        i = 2
                        SetSpreadSheetRowsCols(sprdGeo2, nShts(i), nPhns(i))
                        sprdShot2.Sheets(0).RowCount = nShts(i)
                        sprdShot2.Enabled = True
                        sprdGeo2.Enabled = True
                        editSprdSym2.Text = SprdSym(i)
                        editnShts2.Text = nShts(i).ToString("0")
                        editnPhns2.Text = nPhns(i).ToString("#0")
                        editXshft2.Text = xshift(i).ToString("###0.#0")
                        With sprdShot2.Sheets(0)
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 0).Text = ShtSym(j, i)
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 1).Text = ShtType(j, i)
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 2).Text = SpElv(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 3).Text = SpX(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 4).Text = SpY(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 5).Text = SpZ(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 6).Text = tuh(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 7).Text = tfudge(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                If jccc(j, i) = 1 Then
                                    jaa(i) = j
                                End If
                                If jccc(j, i) = 2 Then
                                    jbb(i) = j
                                End If
                                VaTemp.DecimalPlaces = 0
                                .Cells(j - 1, 8).Text = jccc(j, i).ToString("##")
                            Next
                        End With
                        With sprdGeo2.Sheets(0)
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(ii - 1, 0).Text = PhnElv(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 1).Text = PhnX(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 2).Text = PhnY(ii, i).ToString("####0.#0")
                            Next
                            Dim j1 As Integer
                            j1 = 3
                            Dim j2 As Integer
                            j2 = -1
                            For j = 1 To nShts(i)
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 2
                                    .Cells(ii - 1, j + j1 + j2).Text = ArrTm(ii, j, i).ToString("####0.#0")
                                Next
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 0
                                    .Cells(ii - 1, j + j1 + j2 + 1).Text = PhnLay(ii, j, i).ToString("#0")
                                Next
                                j2 = j2 + 1
                            Next
                        End With
                        i = 3
                        SetSpreadSheetRowsCols(sprdGeo3, nShts(i), nPhns(i))
                        sprdShot3.Sheets(0).RowCount = nShts(i)
                        sprdShot3.Enabled = True
                        sprdGeo3.Enabled = True
                        editSprdSym3.Text = SprdSym(i)
                        editnShts3.Text = nShts(i).ToString("0")
                        editnPhns3.Text = nPhns(i).ToString("#0")
                        editXshft3.Text = xshift(i).ToString("###0.#0")
                        With sprdShot3.Sheets(0)
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 0).Text = ShtSym(j, i)
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 1).Text = ShtType(j, i)
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 2).Text = SpElv(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 3).Text = SpX(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 4).Text = SpY(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 5).Text = SpZ(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 6).Text = tuh(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 7).Text = tfudge(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                If jccc(j, i) = 1 Then
                                    jaa(i) = j
                                End If
                                If jccc(j, i) = 2 Then
                                    jbb(i) = j
                                End If
                                VaTemp.DecimalPlaces = 0
                                .Cells(j - 1, 8).Text = jccc(j, i).ToString("##")
                            Next
                        End With
                        With sprdGeo3.Sheets(0)
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(ii - 1, 0).Text = PhnElv(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 1).Text = PhnX(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 2).Text = PhnY(ii, i).ToString("####0.#0")
                            Next
                            Dim j1 As Integer
                            j1 = 3
                            Dim j2 As Integer
                            j2 = -1
                            For j = 1 To nShts(i)
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 2
                                    .Cells(ii - 1, j + j1 + j2).Text = ArrTm(ii, j, i).ToString("####0.#0")
                                Next
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 0
                                    .Cells(ii - 1, j + j1 + j2 + 1).Text = PhnLay(ii, j, i).ToString("#0")
                                Next
                                j2 = j2 + 1
                            Next
                        End With
                        i = 4
                        SetSpreadSheetRowsCols(sprdGeo4, nShts(i), nPhns(i))
                        sprdShot4.Sheets(0).RowCount = nShts(i)
                        sprdShot4.Enabled = True
                        sprdGeo4.Enabled = True
                        editSprdSym4.Text = SprdSym(i)
                        editnShts4.Text = nShts(i).ToString("0")
                        editnPhns4.Text = nPhns(i).ToString("#0")
                        editXshft4.Text = xshift(i).ToString("###0.#0")
                        With sprdShot4.Sheets(0)
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 0).Text = ShtSym(j, i)
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 1).Text = ShtType(j, i)
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 2).Text = SpElv(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 3).Text = SpX(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 4).Text = SpY(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 5).Text = SpZ(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 6).Text = tuh(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 7).Text = tfudge(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                If jccc(j, i) = 1 Then
                                    jaa(i) = j
                                End If
                                If jccc(j, i) = 2 Then
                                    jbb(i) = j
                                End If
                                VaTemp.DecimalPlaces = 0
                                .Cells(j - 1, 8).Text = jccc(j, i).ToString("##")
                            Next
                        End With
                        With sprdGeo4.Sheets(0)
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(ii - 1, 0).Text = PhnElv(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 1).Text = PhnX(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 2).Text = PhnY(ii, i).ToString("####0.#0")
                            Next
                            Dim j1 As Integer
                            j1 = 3
                            Dim j2 As Integer
                            j2 = -1
                            For j = 1 To nShts(i)
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 2
                                    .Cells(ii - 1, j + j1 + j2).Text = ArrTm(ii, j, i).ToString("####0.#0")
                                Next
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 0
                                    .Cells(ii - 1, j + j1 + j2 + 1).Text = PhnLay(ii, j, i).ToString("#0")
                                Next
                                j2 = j2 + 1
                            Next
                        End With
                        ' Spread 5 uses sprdShot5, sprdGeo5 and the edit boxes ending in 5.
                        i = 5
                        ' sprdGeo5 is sized only here, in the last block of the last case.
                        SetSpreadSheetRowsCols(sprdGeo5, nShts(i), nPhns(i))
                        sprdShot5.Sheets(0).RowCount = nShts(i)
                        sprdShot5.Enabled = True
                        sprdGeo5.Enabled = True
                        editSprdSym5.Text = SprdSym(i)
                        ' editnShts5 holds spread 5's shot count as text, and OpenGrids later
                        ' reads it back with Val to size sprdShot5.
                        editnShts5.Text = nShts(i).ToString("0")
                        editnPhns5.Text = nPhns(i).ToString("#0")
                        editXshft5.Text = xshift(i).ToString("###0.#0")
                        With sprdShot5.Sheets(0)
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 0).Text = ShtSym(j, i)
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 1).Text = ShtType(j, i)
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 2).Text = SpElv(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 3).Text = SpX(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(j - 1, 4).Text = SpY(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 5).Text = SpZ(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                .Cells(j - 1, 6).Text = tuh(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(j - 1, 7).Text = tfudge(j, i).ToString("####0.#0")
                            Next
                            For j = 1 To nShts(i)
                                ' jaa(5) and jbb(5) are written only when nSprds is 5.
                                If jccc(j, i) = 1 Then
                                    jaa(i) = j
                                End If
                                If jccc(j, i) = 2 Then
                                    jbb(i) = j
                                End If
                                VaTemp.DecimalPlaces = 0
                                .Cells(j - 1, 8).Text = jccc(j, i).ToString("##")
                            Next
                        End With
                        With sprdGeo5.Sheets(0)
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 2
                                .Cells(ii - 1, 0).Text = PhnElv(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 1).Text = PhnX(ii, i).ToString("####0.#0")
                            Next
                            For ii = 1 To nPhns(i)
                                VaTemp.DecimalPlaces = 1
                                .Cells(ii - 1, 2).Text = PhnY(ii, i).ToString("####0.#0")
                            Next
                            Dim j1 As Integer
                            j1 = 3
                            Dim j2 As Integer
                            j2 = -1
                            For j = 1 To nShts(i)
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 2
                                    ' Each arrival time is rounded to two decimal places, so a
                                    ' time of 12.3456 shows as 12.35.
                                    .Cells(ii - 1, j + j1 + j2).Text = ArrTm(ii, j, i).ToString("####0.#0")
                                Next
                                For ii = 1 To nPhns(i)
                                    VaTemp.DecimalPlaces = 0
                                    .Cells(ii - 1, j + j1 + j2 + 1).Text = PhnLay(ii, j, i).ToString("#0")
                                Next
                                j2 = j2 + 1
                            Next
                        End With
                End Select
            End With
            ' The filled shot grids get their column headings too.
            For i = 1 To nSprds
                ' TabPages is indexed from 0, so spread i's button is looked up on page i.
                ' Controls(name) searches only that page's direct children and gives Nothing when
                ' no child has the name, and OpenGrids then fails when it reads the Name.
                ' OpenGrids sizes the tables from the count boxes just written, which hold the
                ' same numbers as nShts(i) and nPhns(i).
                OpenGrids(Me, tabInput.TabPages(i).Controls("cmdOpenGrids" & i))
            Next
            ' Called once, after the tables of all nSprds spreads have been filled; it also runs
            ' when nSprds matched no case above.
            ResetSpreadControls(nSprds)
        End If
    End Sub

    ''' <summary>
    ''' Shows the controls of spreads 1 to n on their tabs and hides those of the other spreads.
    ''' Tab page k + 1 holds only spread k's controls. An n outside 1 to 5 changes nothing.
    ''' </summary>
    Private Sub ResetSpreadControls(ByVal n As Integer)
        ' The form's own tab control is passed, so the shared overload below does the work for
        ' frmInput.
        ResetSpreadControls(tabInput, n)
    End Sub

    ''' <summary>The same on the tabs of this form or of frmDataInput.</summary>
    Friend Shared Sub ResetSpreadControls(ByVal tabs As TabControl, ByVal n As Integer)
        Dim k As Integer
        Dim ctl As System.Windows.Forms.Control
        ' An out-of-range n leaves every control as it was. With n = 0, as when the spread-count
        ' box is blank, nothing is hidden or shown.
        If n < 1 Or n > MAXSPREADS Then Exit Sub
        ' For n = 2, pages 1 and 2 show their controls and pages 3 to MAXSPREADS hide theirs; page
        ' 0 is never visited. The tab control needs at least MAXSPREADS + 1 pages.
        For k = 1 To MAXSPREADS
            ' Only the direct children of each page change; a control nested inside a panel on the
            ' page is shown or hidden along with that panel.
            For Each ctl In tabs.TabPages(k).Controls
                ' Visibility is set on the controls, not on the tab pages, so every tab stays
                ' selectable even when its spread is hidden.
                ctl.Visible = (k <= n)
            Next
        Next
    End Sub

    ''' <summary>
    ''' The tabs of the spreads entered on the General tab show their controls, the others hide.
    ''' </summary>
    Private Sub frmInput_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Val reads the leading number, and the Double it returns is converted to Integer when
        ' passed. "3" gives 3, a blank box gives 0 so nothing changes, and "2.5" rounds to the
        ' even value 2. Activated runs each time the form regains focus, so a count edited on the
        ' General tab takes effect on return.
        ResetSpreadControls(Val(editnSprds.Text))
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Close raises the form's closing events before the form goes away; this handler itself
        ' reads none of the edit boxes.
        Me.Close()
    End Sub

    Private Sub cmdOpenGrids_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles cmdOpenGrids1.Click, cmdOpenGrids2.Click, cmdOpenGrids3.Click, cmdOpenGrids4.Click, cmdOpenGrids5.Click
        ' sender is the clicked button, and the final digit of its name tells OpenGrids which
        ' spread to set up, so cmdOpenGrids3 works on sprdShot3 and sprdGeo3.
        OpenGrids(Me, sender)
        ' Visibility is applied again from the spread-count box, so a count typed since the form
        ' was last activated takes effect at once.
        ResetSpreadControls(Val(editnSprds.Text))
    End Sub

    ''' <summary>
    ''' Activate Data Entry Spreadsheets of spread K, on this form or on frmDataInput: sizes the shot
    ''' grid (one row per shot point, the nine columns that Accept reads) and the geophone grid from
    ''' the spread's shot and geophone counts, heads their columns and enables both.
    ''' </summary>
    Friend Shared Sub OpenGrids(ByVal frm As Form, ByVal cmdOpenGridsK As Control)
        ' Only the last character of the name is taken, so the five buttons give K values "1" to
        ' "5".
        Dim K As String = VB.Right(cmdOpenGridsK.Name, 1)
        ' Find with True also searches nested containers. Index (0) takes the first match and
        ' throws IndexOutOfRangeException when there is none, so every form passed here needs
        ' sprdShotK, sprdGeoK, editnShtsK and editnPhnsK.
        Dim Shot As Object = frm.Controls.Find("sprdShot" & K, True)(0)
        Dim Geo As Object = frm.Controls.Find("sprdGeo" & K, True)(0)
        ' The counts come from the text boxes, not from the shared arrays, so the grids follow
        ' what the user typed: "6" gives 6, and a blank box gives 0.
        Dim nShot As Integer = Val(frm.Controls.Find("editnShts" & K, True)(0).Text)
        Dim nPhn As Integer = Val(frm.Controls.Find("editnPhns" & K, True)(0).Text)
        ' The nine labels line up with shot columns 0 to 8, which frmInput_Load fills with symbol,
        ' type, elevation, X, Y, Z, uphole time, time adjustment and code.
        Dim ShotLabels() As String = {"Symbol", "Type", "Elev", "X", "Y", "Z", "Uphole", "Time Adj", "Code"}
        Dim col As Integer
        ' Two kinds of grid are handled: the .NET FpSpread, and otherwise the ActiveX grid, which
        ' is reached through late binding on the Object variables that Option Strict Off allows.
        If TypeOf Shot Is FarPoint.Win.Spread.FpSpread Then
            ' In either branch the geophone grid is sized first, by the overload of
            ' SetSpreadSheetRowsCols that matches its type.
            SetSpreadSheetRowsCols(DirectCast(Geo, FarPoint.Win.Spread.FpSpread), nShot, nPhn)
            With DirectCast(Shot, FarPoint.Win.Spread.FpSpread).Sheets(0)
                ' ColumnCount comes from the label array, so adding a label adds a column; the
                ' loop then heads columns 0 to 8 with labels 0 to 8.
                .ColumnCount = ShotLabels.Length
                ' Setting RowCount to nShot gives one row per shot, matching the rows j - 1 that
                ' frmInput_Load writes.
                .RowCount = nShot
                For col = 0 To .ColumnCount - 1
                    .Columns(col).Label = ShotLabels(col)
                Next
            End With
        Else
            ' DirectCast requires Geo to be an AxfpSpread here; a geophone grid of any other type
            ' throws InvalidCastException.
            SetSpreadSheetRowsCols(DirectCast(Geo, AxFPSpreadADO.AxfpSpread), nShot, nPhn)
            Shot.MaxCols = ShotLabels.Length
            Shot.MaxRows = nShot
            ' Row 0 is set once, before the loop, so every label goes into that row. Columns are
            ' counted from 1, hence ShotLabels(col - 1): column 1 gets "Symbol" and column 9 gets
            ' "Code".
            Shot.Row = 0
            For col = 1 To Shot.MaxCols
                Shot.Col = col
                Shot.Text = ShotLabels(col - 1)
            Next
        End If
        ' Enabled is set late-bound on both Object variables, which works for either kind of grid.
        Shot.Enabled = True
        Geo.Enabled = True
    End Sub

    Private Sub Caption_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
      Handles lblProjTitle.MouseDown, lblnSprds.MouseDown, lblMaxShts.MouseDown, editMaxShts.MouseDown, lblMaxPhns.MouseDown, _
      lblnLay.MouseDown, lblNV.MouseDown, lblExit.MouseDown, lbliPlot.MouseDown, chkXtrue.MouseDown, _
      lbledat1.MouseDown, lblxdat1.MouseDown, lbledat2.MouseDown, lblxdat2.MouseDown, lblSlope.MouseDown, lblIntcpt.MouseDown, _
      lblSlimit.MouseDown, lblTlimit.MouseDown, lblescale.MouseDown, lblxscale.MouseDown, lbltscale.MouseDown, _
      lblitrace.MouseDown, lblOTAdj.MouseDown, lblidip.MouseDown, _
      lblSprdSym1.MouseDown, lblnShts1.MouseDown, lblnPhns1.MouseDown, lblXshft1.MouseDown, _
      lblSprdSym2.MouseDown, lblnShts2.MouseDown, lblnPhns2.MouseDown, lblXshft2.MouseDown, _
      lblSprdSym3.MouseDown, lblnShts3.MouseDown, lblnPhns3.MouseDown, lblXshft3.MouseDown, _
      lblSprdSym4.MouseDown, lblnShts4.MouseDown, lblnPhns4.MouseDown, lblXshft4.MouseDown, _
      lblSprdSym5.MouseDown, lblnShts5.MouseDown, lblnPhns5.MouseDown, lblXshft5.MouseDown
        ' Every caption in the Handles list, plus editMaxShts and chkXtrue, forwards here; the
        ' shared FieldHelp also serves the captions on frmDataInput.
        FieldHelp(sender, e)
    End Sub

    ''' <summary>
    ''' A right click on an entry box caption, on this form or on frmDataInput, shows what the field
    ''' holds and the values Accept allows. The five spread tabs share their texts, and so do the two
    ''' datum points, so the number that ends a caption's name is dropped.
    ''' </summary>
    Friend Shared Sub FieldHelp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim Msg As String
        ' A left or middle click returns at once, so ordinary clicks on the entry box and the
        ' check box behave as usual.
        If e.Button <> MouseButtons.Right Then Exit Sub
        ' TrimEnd removes every trailing character from 1 to 5, so "lblnShts3" becomes "lblnShts"
        ' and "lbledat2" becomes "lbledat". Name is read late-bound from the Object sender.
        Select Case CStr(sender.Name).TrimEnd("12345".ToCharArray())
            Case "lblProjTitle"
                Msg = "Title of the project, printed on the plots and the listing."
            Case "lblnSprds"
                Msg = "Number of spreads, 1 to 5. Each spread is entered on its own tab."
            ' editMaxShts is an entry box, not a caption, but it gets the same text as its label.
            Case "lblMaxShts", "editMaxShts"
                Msg = "Largest number of shot points in any spread, 1 to 7."
            Case "lblMaxPhns"
                Msg = "Largest number of geophones in any spread, 1 to 48."
            Case "lblnLay"
                Msg = "Number of layers, the same for all spreads, 1 to 5."
            Case "lblNV"
                Msg = "Number of velocity override records, 0 up to the number of layers: at most one per layer. " & _
                      "With 1 or more, Accept asks for the layer and the vertical and horizontal velocities of each spread."
            Case "lblExit"
                ' vbCrLf breaks the text into lines inside the message box, with one line for each
                ' group of stop values.
                Msg = "Where the program stops, -6 to 6:" & vbCrLf & _
                      "0 draws a time-distance graph of raw field data" & vbCrLf & _
                      "1 applies terrain corrections to field data before drawing it" & vbCrLf & _
                      "2 draws it with the near surface layer stripped away" & vbCrLf & _
                      "3 terminates after the delay-time procedure" & vbCrLf & _
                      "4 and 5 terminate after one and two ray-tracing iterations" & vbCrLf & _
                      "6 runs to completion." & vbCrLf & _
                      "A negative value gives a brief printout instead of a full one."
            Case "lbliPlot"
                Msg = "Time-distance curve plot, 1 to 4:" & vbCrLf & _
                      "1 Uncorrected Travel Times" & vbCrLf & _
                      "2 Datum Corrected Travel Times" & vbCrLf & _
                      "3 Offset Shot Point Times Tied to End Shot Point Times" & vbCrLf & _
                      "4 Travel Times with Layer 1 Removed"
            Case "chkXtrue"
                ' The text describes the checked state; frmInput_Load checks this box when xtrue
                ' is 0.
                Msg = "Checked: the in-line geophone coordinates are measured along the ground, and each step " & _
                      "between geophones is converted to a horizontal step using their elevations."
            Case "lbledat", "lblxdat"
                ' Both datum points fall into this one case once the trailing digit has been
                ' trimmed from their names.
                Msg = "Elevation and horizontal position of one of the two points of the datum plane."
            Case "lblSlope", "lblIntcpt"
                Msg = "Slope and intercept of the datum plane. The slope replaces the fitted ground slope " & _
                      "when Use Average Ground Slope is 1."
            Case "lblSlimit"
                ' The default named here, 0.5, is the value frmInput_Load writes into blim when it
                ' is exactly 0.
                Msg = "Largest ground slope allowed: fitted slopes are held within plus or minus this value. " & _
                      "Blank or 0 gives 0.5."
            Case "lblTlimit"
                ' Likewise, 10 is the value frmInput_Load writes into tlim when it is exactly 0.
                Msg = "Largest time residual allowed: a larger one moves an end point by this much only " & _
                      "and is flagged. Blank or 0 gives 10."
            Case "lblescale", "lblxscale", "lbltscale"
                ' The three defaults match what frmInput_Load writes into escale, xscale and
                ' tscale when a scale is zero or negative.
                Msg = "Scales of the printer plots in the listing: elevation per column, horizontal distance " & _
                      "per row and milliseconds per column. Blank, 0 or negative gives 5, 8.333 and 1."
            Case "lblitrace"
                ' Taking any other value as 0 matches frmInput_Load, which stores 0 in itrace
                ' unless it is 0 or 1.
                Msg = "1 prints the intermediate results of ray tracing for each layer, 0 does not. " & _
                      "Any other value is taken as 0."
            Case "lblOTAdj"
                ' frmInput_Load keeps jjoff to 0 or 1 in the same way before showing it.
                Msg = "0 or 1, any other value is taken as 0. With 0 the end shot points (codes 1 and 2 of the " & _
                      "shot record) bound the profile and the times of offset shot points are tied to theirs; " & _
                      "with 1 the full profile of all data is used."
            Case "lblidip"
                ' frmInput_Load also keeps idip to 0 or 1, replacing any other value with 0.
                Msg = "1 uses the slope of the datum plane as the ground slope, 0 fits it from the data. " & _
                      "Any other value is taken as 0."
            Case "lblSprdSym"
                Msg = "Symbol that names this spread in the listing."
            Case "lblnShts"
                Msg = "Number of shot points of this spread, up to the largest number on the General tab. " & _
                      "The shot record has one row per shot point: symbol, type (F forward, L split, R reverse), " & _
                      "elevation, X, Y, Z, uphole time, time adjustment and code (1 and 2 mark the end shot points)."
            Case "lblnPhns"
                Msg = "Number of geophones of this spread, up to the largest number on the General tab. " & _
                      "The geophone record has one row per geophone: elevation, X, Y, then the arrival time " & _
                      "and layer number for each shot point. In-line coordinates must increase from row to row."
            Case "lblXshft"
                Msg = "Added to the in-line coordinate of every shot point and geophone of this spread."
        End Select
        ' MsgBox is modal, so the form waits until the help box is closed; it shows the
        ' information icon and the title Help.
        MsgBox(Msg, MsgBoxStyle.Information, "Help")
    End Sub
End Class
