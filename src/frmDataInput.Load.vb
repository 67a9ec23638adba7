Partial Public Class frmDataInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form from the module-level survey values only when PrevDataInput is set. Otherwise
    ''' the handler leaves every control as the designer set it. Besides filling controls, it writes
    ''' corrected defaults back into itrace, jjoff, idip, escale, xscale, tscale, blim and tlim, and
    ''' it sets jaa and jbb for each loaded spread, so other code sees those values after the form
    ''' loads.
    ''' </summary>
    Private Sub frmDataInput_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' i indexes shots, j geophones, isp spreads and iv entries of lnv. ity and idum only serve
        ' to place each shot's arrival-time and layer columns in the geophone grid.
        Dim j, idum, i, iv, n, isp As Integer
        ' Declared apart from the others but used like idum. Both are set again before every
        ' spread's arrival loop, so no spread depends on the values the previous spread's loop
        ' left in them.
        Dim ity As Integer

        ' When PrevDataInput is false the whole body is skipped, including the ResetSpreadControls
        ' call at its end. The spread tabs then keep whatever visibility they had when the form
        ' was built.
        If PrevDataInput Then
            ' ProjName is copied into the title box as stored, with no check and no format.
            txtProjTitle.Text = ProjName
            ' The four counts are shown without any range check. ReadPage1 checks them only when
            ' it is called, so a stored count outside its range still appears on the page. For a
            ' whole number, "0" and "#0" give the same text: 3 shows as "3" and 24 as "24".
            editnSprds.Text = nSprds.ToString("0")
            editMaxShts.Text = nsp.ToString("0")
            editMaxPhns.Text = nps.ToString("#0")
            editnLay.Text = nLay.ToString("0")
            ' Each of these three flags is forced to 0 or 1. Any other stored value, such as 2 or
            ' -1, is replaced by 0 in the module variable itself before it is shown.
            If itrace <> 0 And itrace <> 1 Then itrace = 0
            ' After the fix-up above, this box can only show "0" or "1".
            edititrace.Text = itrace.ToString("0")
            ' jjoff follows the same 0-or-1 rule as itrace, and its value goes to the box named
            ' editjoff.
            If jjoff <> 0 And jjoff <> 1 Then jjoff = 0
            editjoff.Text = jjoff.ToString("0")
            If idip <> 0 And idip <> 1 Then idip = 0
            editidip.Text = idip.ToString("0")
            ' A zero or negative scale falls back to a default: 5.0, 8.333 and 1.0 for the three
            ' scales. The default is stored back into the module variable, so it stays in effect
            ' after the form closes.
            If escale <= 0 Then escale = 5.0#
            ' The final zero in "##0.##0" always forces three decimals. The default 5.0 therefore
            ' appears as "5.000", and a stored 12.34567 is rounded in the box to "12.346", while
            ' the variable keeps all its digits.
            editescale.Text = escale.ToString("##0.##0")
            ' The default 8.333 already has three decimals, so it shows as "8.333" with no
            ' rounding.
            If xscale <= 0 Then xscale = 8.333
            editxscale.Text = xscale.ToString("##0.##0")
            ' tscale uses "#0.##0", which also forces three decimals, so the default 1.0 appears
            ' as "1.000".
            If tscale <= 0 Then tscale = 1.0#
            edittscale.Text = tscale.ToString("#0.##0")
            ' The datum, slope and intercept values have no fallback, so zero or a negative value
            ' is shown as stored.
            editedat1.Text = Edat1.ToString("##0.##0")
            editxdat1.Text = Xdat1.ToString("##0.##0")
            editedat2.Text = Edat2.ToString("##0.##0")
            editxdat2.Text = Xdat2.ToString("##0.##0")
            editSlope.Text = slope.ToString("##0.##0")
            editIntcpt.Text = a.ToString("##0.##0")
            ' Unlike the scales, blim and tlim are replaced only when exactly zero, so a negative
            ' value is kept and shown as it is. Zero becomes 0.5 for blim and 10.0 for tlim.
            If blim = 0.0# Then blim = 0.5
            ' blim is shown with three decimals, so the zero default appears as "0.500". A stored
            ' -2 passes the test unchanged and shows as "-2.000".
            editSlimit.Text = blim.ToString("##0.##0")
            If tlim = 0.0# Then tlim = 10.0#
            ' The zero default for tlim appears as "10.000".
            editTlimit.Text = tlim.ToString("##0.##0")
            ' ExitPt and iplot get no default and no range fix-up. Both are shown through "#0", so
            ' 0 appears as "0" and 7 as "7".
            editExit.Text = ExitPt.ToString("#0")
            editiPlot.Text = iplot.ToString("#0")
            ' Only the exact string "E" checks optEng. Any other value, including an empty or
            ' lower-case one, checks optMet.
            If Units = "E" Then
                optEng.Checked = True
            Else : optMet.Checked = True
            End If
            ' The check box is set when xtrue is zero and cleared for any nonzero value, so its
            ' sense is the reverse of the stored flag.
            If xtrue = 0 Then
                chkXtrue.Checked = True
            Else : chkXtrue.Checked = False
            End If

            ' When nSprds is 1 to 5, the Select Case below writes these same four boxes again with
            ' spread 1's values. The last pass of this loop, which holds spread nSprds's values,
            ' is therefore not what stays in them. A count of 0 or less makes no passes and leaves
            ' the boxes alone.
            For isp = 1 To nSprds
                editSprdSym1.Text = SprdSym(isp)
                ' xshift is shown with two decimals: 150 becomes "150.00" and -3.456 becomes
                ' "-3.46".
                editXshft1.Text = xshift(isp).ToString("####0.#0")
                editnShts1.Text = nShts(isp).ToString("#0")
                editnPhns1.Text = nPhns(isp).ToString("#0")
            Next isp
            ' nv is written to its box before the test below, so the box is filled even when the
            ' block is skipped because nv is zero.
            editNV.Text = nv.ToString("#0")
            ' nv is tested as a number, so any nonzero value enters the block.
            If nv Then
                ' The upper bounds are inclusive, giving indices 0 to nSprds and 0 to nLay.
                Dim OvvaEntered(nSprds, nLay), OvhaEntered(nSprds, nLay) As Object
                ' A Dim with a variable upper bound allocates indices 0 to nv. Index 0 is never
                ' filled, because the loop below starts at 1.
                Dim lnvEntered(nv) As Object
                For iv = 1 To nv
                    ' The raw lnv entry is kept at the same index, so lnvEntered(iv) matches
                    ' modSRIM.lnv(iv) for every iv from 1 to nv.
                    lnvEntered(iv) = modSRIM.lnv(iv)
                    ' Each entry of modSRIM.lnv is used as a layer index here, so it must lie
                    ' between 0 and nLay or the array access throws.
                    n = modSRIM.lnv(iv)
                    ' Every spread from 1 to nSprds gets a scaled copy for each layer named in
                    ' lnv. If two entries of lnv name the same layer, the same cells are written
                    ' twice with the same values.
                    For isp = 1 To nSprds
                        ' Each stored value is scaled by 1000; for example, 0.25 becomes 250.
                        OvvaEntered(isp, n) = modSRIM.Ovva(isp, n) * 1000
                        ' Ovha is scaled the same way, so a stored 0.004 becomes 4. Only cells at
                        ' layer indices listed in lnv are set. Every other cell of both Object
                        ' arrays stays Nothing.
                        OvhaEntered(isp, n) = modSRIM.Ovha(isp, n) * 1000
                    Next isp
                Next iv
            End If

            ' Each case fills spreads 1 up to nSprds, each spread into its own set of controls
            ' whose names end in the spread number. A count of 0 or above 5 matches no case, so no
            ' grid is filled, but ResetSpreadControls below still runs.
            Select Case nSprds
                Case 1
                    ' Case 1 fixes isp at 1, so every array read below uses spread index 1 and
                    ' every control written is one whose name ends in 1.
                    isp = 1
                    ' Called before any cell of sprdGeo1 is written, with the shot and geophone
                    ' counts of this spread.
                    SetSpreadSheetRowsCols(sprdGeo1, nShts(isp), nPhns(isp))
                    ' One shot-table row per shot: row i holds shot i, starting at row 1.
                    sprdShot1.MaxRows = nShts(isp)
                    ' Only the grids of loaded spreads are enabled here. This case does not touch
                    ' the grids of spreads 2 to 5, so they keep the Enabled state they already
                    ' had.
                    sprdShot1.Enabled = True
                    sprdGeo1.Enabled = True
                    ' The loop above already filled these four boxes. Here they are set again with
                    ' spread 1's values. The shot count uses "0" rather than "#0", which gives the
                    ' same text for a whole number.
                    editSprdSym1.Text = SprdSym(isp)
                    editnShts1.Text = nShts(isp).ToString("0")
                    editnPhns1.Text = nPhns(isp).ToString("#0")
                    ' "###0.#0" gives the same two decimals as the "####0.#0" used in the loop
                    ' above, so 25.5 shows as "25.50" either way.
                    editXshft1.Text = xshift(isp).ToString("###0.#0")
                    ' Text writes into the cell addressed by the current Col and Row, so Col is
                    ' set once before each column's loop and Row on every pass. Shot-table columns
                    ' are 1 ShtSym, 2 ShtType, 3 SpElv, 4 SpX, 5 SpY, 6 SpZ, 7 tuh, 8 tfudge and 9
                    ' jccc, the same for every spread.
                    sprdShot1.Col = 1
                    ' When nShts(isp) is zero, this loop and every other shot loop of this spread
                    ' do nothing.
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        ' The shot symbol is written without any format, one shot per row, so row
                        ' 3 holds ShtSym(3, 1).
                        sprdShot1.Text = ShtSym(i, isp)
                    Next i
                    sprdShot1.Col = 2
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        ' ShtType is written as stored, like ShtSym, with no format and no check.
                        sprdShot1.Text = ShtType(i, isp)
                    Next i
                    sprdShot1.Col = 3
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        ' Shot elevations and coordinates use "####0.#0", which always shows two
                        ' decimals: 1234.5 becomes "1234.50" and 0 becomes "0.00".
                        sprdShot1.Text = SpElv(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 4
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpX(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 5
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpY(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 6
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpZ(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 7
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        ' tuh and tfudge use the same two-decimal pattern, so 0.127 is shown
                        ' rounded as "0.13" while the stored value keeps all its digits.
                        sprdShot1.Text = tuh(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 8
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = tfudge(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 9
                    ' Besides writing column 9, this loop updates jaa and jbb for spread 1. Those
                    ' values therefore change only when the form loads with PrevDataInput set.
                    For i = 1 To nShts(isp)
                        ' jaa and jbb keep the last shot whose jccc is 1 or 2. If several shots
                        ' carry the same code, the highest index wins. If none does, the earlier
                        ' value of jaa or jbb is left unchanged, because nothing here clears it
                        ' first.
                        If jccc(i, isp) = 1 Then jaa(isp) = i
                        If jccc(i, isp) = 2 Then jbb(isp) = i
                        sprdShot1.Row = i
                        ' The "##" pattern turns 0 into an empty string, so a shot with jccc 0
                        ' shows a blank cell rather than "0".
                        sprdShot1.Text = jccc(i, isp).ToString("##")
                    Next i

                    ' Geophone-table columns 1 to 3 hold PhnElv, PhnX and PhnY, and row j holds
                    ' geophone j. When nPhns(isp) is zero, no geophone cell is written.
                    sprdGeo1.Col = 1
                    For j = 1 To nPhns(isp)
                        sprdGeo1.Row = j
                        ' Geophone values use the same two-decimal pattern as the shot table, so
                        ' an elevation of 101.3 shows as "101.30".
                        sprdGeo1.Text = PhnElv(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo1.Col = 2
                    For j = 1 To nPhns(isp)
                        sprdGeo1.Row = j
                        sprdGeo1.Text = PhnX(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo1.Col = 3
                    ' Column 3 ends the fixed part of each geophone row. The ity = 3 below counts
                    ' exactly these three columns.
                    For j = 1 To nPhns(isp)
                        sprdGeo1.Row = j
                        sprdGeo1.Text = PhnY(j, isp).ToString("####0.#0")
                    Next j

                    ' Shot i's arrival times go to column i + 3 + (i - 1) = 2i + 2, and its layer
                    ' numbers go to 2i + 3. Shot 1 uses columns 4 and 5 and shot 2 columns 6 and
                    ' 7, while 12 shots end at column 27. The geophone grid therefore needs at
                    ' least 2 * nShts + 3 columns.
                    ity = 3
                    ' idum starts at 0, so shot 1's arrival column is 1 + 3 + 0 = 4.
                    idum = 0
                    For i = 1 To nShts(isp)
                        ' For shot 3, idum is 2 when this runs. The arrival column is 3 + 3 + 2 =
                        ' 8, and the layer column below is 9.
                        sprdGeo1.Col = i + ity + idum
                        For j = 1 To nPhns(isp)
                            ' Each column's loop walks rows 1 to nPhns, so row j holds geophone j
                            ' in every column of this grid.
                            sprdGeo1.Row = j
                            ' ArrTm and PhnLay are indexed by geophone, then shot, then spread.
                            sprdGeo1.Text = ArrTm(j, i, isp).ToString("####0.#0")
                        Next j
                        ' The layer column always sits one to the right of the arrival column. The
                        ' two never overlap, and the next shot starts two columns further on.
                        sprdGeo1.Col = i + ity + idum + 1
                        For j = 1 To nPhns(isp)
                            sprdGeo1.Row = j
                            ' "#0" keeps a zero layer visible as "0", unlike the "##" used for
                            ' jccc.
                            sprdGeo1.Text = PhnLay(j, i, isp).ToString("#0")
                        Next j
                        ' idum grows by one per shot, so at the start of pass i it equals i - 1.
                        ' That is what turns i + 3 + idum into 2i + 2.
                        idum = idum + 1
                    Next i

                ' Spread 1 is filled here exactly as in Case 1, and spread 2 follows with its own
                ' controls.
                Case 2
                    ' Case 2 begins with spread 1, using the same controls and columns as Case 1.
                    ' A change to spread 1's layout therefore has to be made in all five cases.
                    isp = 1
                    ' This call gets spread 1's own shot and geophone counts. It runs again
                    ' further down with spread 2's counts for sprdGeo2.
                    SetSpreadSheetRowsCols(sprdGeo1, nShts(isp), nPhns(isp))
                    ' When nShts(1) is 0, MaxRows becomes 0 and the shot loops below write
                    ' nothing.
                    sprdShot1.MaxRows = nShts(isp)
                    sprdShot1.Enabled = True
                    sprdGeo1.Enabled = True
                    editSprdSym1.Text = SprdSym(isp)
                    editnShts1.Text = nShts(isp).ToString("0")
                    editnPhns1.Text = nPhns(isp).ToString("#0")
                    editXshft1.Text = xshift(isp).ToString("###0.#0")
                    sprdShot1.Col = 1
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = ShtSym(i, isp)
                    Next i
                    sprdShot1.Col = 2
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = ShtType(i, isp)
                    Next i
                    sprdShot1.Col = 3
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpElv(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 4
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpX(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 5
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpY(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 6
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpZ(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 7
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = tuh(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 8
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = tfudge(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 9
                    For i = 1 To nShts(isp)
                        ' These lines write jaa(1) and jbb(1). Spread 2's loop further down writes
                        ' jaa(2) and jbb(2), so the two spreads' values never mix.
                        If jccc(i, isp) = 1 Then jaa(isp) = i
                        If jccc(i, isp) = 2 Then jbb(isp) = i
                        sprdShot1.Row = i
                        sprdShot1.Text = jccc(i, isp).ToString("##")
                    Next i

                    sprdGeo1.Col = 1
                    For j = 1 To nPhns(isp)
                        sprdGeo1.Row = j
                        sprdGeo1.Text = PhnElv(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo1.Col = 2
                    For j = 1 To nPhns(isp)
                        sprdGeo1.Row = j
                        sprdGeo1.Text = PhnX(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo1.Col = 3
                    For j = 1 To nPhns(isp)
                        sprdGeo1.Row = j
                        sprdGeo1.Text = PhnY(j, isp).ToString("####0.#0")
                    Next j

                    ity = 3
                    idum = 0
                    For i = 1 To nShts(isp)
                        ' Spread 1's arrival columns go into sprdGeo1 only. Spread 2's columns are
                        ' computed in their own loop and go into sprdGeo2.
                        sprdGeo1.Col = i + ity + idum
                        For j = 1 To nPhns(isp)
                            sprdGeo1.Row = j
                            sprdGeo1.Text = ArrTm(j, i, isp).ToString("####0.#0")
                        Next j
                        sprdGeo1.Col = i + ity + idum + 1
                        For j = 1 To nPhns(isp)
                            sprdGeo1.Row = j
                            sprdGeo1.Text = PhnLay(j, i, isp).ToString("#0")
                        Next j
                        idum = idum + 1
                    Next i

                    ' Spread 2 goes to sprdShot2, sprdGeo2 and the edit boxes ending in 2. jaa(2)
                    ' and jbb(2) stay separate from spread 1's values.
                    isp = 2
                    ' sprdGeo2 gets spread 2's counts, which may differ from spread 1's, and this
                    ' happens before any of its cells is written.
                    SetSpreadSheetRowsCols(sprdGeo2, nShts(isp), nPhns(isp))
                    ' Spread 2's shot table gets one row per shot of spread 2. With 4 shots,
                    ' MaxRows is 4 and rows 1 to 4 are written below.
                    sprdShot2.MaxRows = nShts(isp)
                    sprdShot2.Enabled = True
                    sprdGeo2.Enabled = True
                    editSprdSym2.Text = SprdSym(isp)
                    editnShts2.Text = nShts(isp).ToString("0")
                    editnPhns2.Text = nPhns(isp).ToString("#0")
                    editXshft2.Text = xshift(isp).ToString("###0.#0")
                    sprdShot2.Col = 1
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        ' Spread 2's symbols come from ShtSym(i, 2), where the second index is the
                        ' spread.
                        sprdShot2.Text = ShtSym(i, isp)
                    Next i
                    sprdShot2.Col = 2
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = ShtType(i, isp)
                    Next i
                    sprdShot2.Col = 3
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpElv(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 4
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpX(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 5
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpY(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 6
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpZ(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 7
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = tuh(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 8
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = tfudge(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 9
                    For i = 1 To nShts(isp)
                        ' Codes of 1 and 2 in spread 2 set jaa(2) and jbb(2). If shots 2 and 4
                        ' both carry code 1, jaa(2) ends at 4.
                        If jccc(i, isp) = 1 Then jaa(isp) = i
                        If jccc(i, isp) = 2 Then jbb(isp) = i
                        sprdShot2.Row = i
                        sprdShot2.Text = jccc(i, isp).ToString("##")
                    Next i

                    sprdGeo2.Col = 1
                    For j = 1 To nPhns(isp)
                        sprdGeo2.Row = j
                        sprdGeo2.Text = PhnElv(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo2.Col = 2
                    For j = 1 To nPhns(isp)
                        ' Row j of sprdGeo2 gets geophone j of spread 2, so a spread with fewer
                        ' geophones than spread 1 fills fewer rows.
                        sprdGeo2.Row = j
                        sprdGeo2.Text = PhnX(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo2.Col = 3
                    For j = 1 To nPhns(isp)
                        sprdGeo2.Row = j
                        sprdGeo2.Text = PhnY(j, isp).ToString("####0.#0")
                    Next j

                    ' ity stays 3 for spread 2 as well, because its geophone grid has the same
                    ' three fixed columns.
                    ity = 3
                    ' idum must start at 0 again for every spread. If the previous spread's final
                    ' value were carried over, this spread's first arrival column would move from
                    ' 4 to 4 + nShts of the previous spread.
                    idum = 0
                    For i = 1 To nShts(isp)
                        ' For spread 2 with 3 shots, the arrival columns are 4, 6 and 8 and the
                        ' layer columns are 5, 7 and 9.
                        sprdGeo2.Col = i + ity + idum
                        For j = 1 To nPhns(isp)
                            sprdGeo2.Row = j
                            sprdGeo2.Text = ArrTm(j, i, isp).ToString("####0.#0")
                        Next j
                        sprdGeo2.Col = i + ity + idum + 1
                        For j = 1 To nPhns(isp)
                            sprdGeo2.Row = j
                            sprdGeo2.Text = PhnLay(j, i, isp).ToString("#0")
                        Next j
                        ' After the last shot, idum equals nShts(2). This is why the next spread's
                        ' loop sets it back to 0 first.
                        idum = idum + 1
                    Next i

                ' Case 3 repeats the spread 1 and spread 2 fills of Case 2 and then adds spread 3.
                Case 3
                    ' Case 3 starts again from spread 1. No fill is shared between cases, so each
                    ' case rebuilds every loaded spread beginning with isp = 1.
                    isp = 1
                    SetSpreadSheetRowsCols(sprdGeo1, nShts(isp), nPhns(isp))
                    sprdShot1.MaxRows = nShts(isp)
                    sprdShot1.Enabled = True
                    sprdGeo1.Enabled = True
                    editSprdSym1.Text = SprdSym(isp)
                    ' Spread 1's count boxes are filled here in the same formats as in the other
                    ' cases.
                    editnShts1.Text = nShts(isp).ToString("0")
                    editnPhns1.Text = nPhns(isp).ToString("#0")
                    editXshft1.Text = xshift(isp).ToString("###0.#0")
                    sprdShot1.Col = 1
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = ShtSym(i, isp)
                    Next i
                    sprdShot1.Col = 2
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = ShtType(i, isp)
                    Next i
                    sprdShot1.Col = 3
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpElv(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 4
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpX(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 5
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpY(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 6
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpZ(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 7
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = tuh(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 8
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = tfudge(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 9
                    For i = 1 To nShts(isp)
                        ' Only spread 1's codes affect jaa(1) and jbb(1) here. Spreads 2 and 3 get
                        ' their own entries in their own blocks.
                        If jccc(i, isp) = 1 Then jaa(isp) = i
                        If jccc(i, isp) = 2 Then jbb(isp) = i
                        sprdShot1.Row = i
                        sprdShot1.Text = jccc(i, isp).ToString("##")
                    Next i

                    sprdGeo1.Col = 1
                    For j = 1 To nPhns(isp)
                        sprdGeo1.Row = j
                        sprdGeo1.Text = PhnElv(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo1.Col = 2
                    For j = 1 To nPhns(isp)
                        sprdGeo1.Row = j
                        sprdGeo1.Text = PhnX(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo1.Col = 3
                    For j = 1 To nPhns(isp)
                        sprdGeo1.Row = j
                        sprdGeo1.Text = PhnY(j, isp).ToString("####0.#0")
                    Next j

                    ity = 3
                    ' Reset to 0 for spread 1 in this case too, even though it is the first
                    ' arrival loop to run in Case 3.
                    idum = 0
                    For i = 1 To nShts(isp)
                        sprdGeo1.Col = i + ity + idum
                        For j = 1 To nPhns(isp)
                            sprdGeo1.Row = j
                            sprdGeo1.Text = ArrTm(j, i, isp).ToString("####0.#0")
                        Next j
                        sprdGeo1.Col = i + ity + idum + 1
                        For j = 1 To nPhns(isp)
                            sprdGeo1.Row = j
                            sprdGeo1.Text = PhnLay(j, i, isp).ToString("#0")
                        Next j
                        idum = idum + 1
                    Next i

                    ' Spread 2 in Case 3 matches spread 2 in Case 2 line for line, with the same
                    ' controls and columns.
                    isp = 2
                    ' Spread 2's counts are passed before sprdGeo2 is written, as in every other
                    ' block.
                    SetSpreadSheetRowsCols(sprdGeo2, nShts(isp), nPhns(isp))
                    sprdShot2.MaxRows = nShts(isp)
                    sprdShot2.Enabled = True
                    sprdGeo2.Enabled = True
                    editSprdSym2.Text = SprdSym(isp)
                    editnShts2.Text = nShts(isp).ToString("0")
                    editnPhns2.Text = nPhns(isp).ToString("#0")
                    editXshft2.Text = xshift(isp).ToString("###0.#0")
                    sprdShot2.Col = 1
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = ShtSym(i, isp)
                    Next i
                    sprdShot2.Col = 2
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = ShtType(i, isp)
                    Next i
                    sprdShot2.Col = 3
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpElv(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 4
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpX(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 5
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpY(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 6
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpZ(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 7
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = tuh(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 8
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = tfudge(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 9
                    For i = 1 To nShts(isp)
                        ' Sets jaa(2) and jbb(2) from spread 2's codes only.
                        If jccc(i, isp) = 1 Then jaa(isp) = i
                        If jccc(i, isp) = 2 Then jbb(isp) = i
                        sprdShot2.Row = i
                        sprdShot2.Text = jccc(i, isp).ToString("##")
                    Next i

                    sprdGeo2.Col = 1
                    For j = 1 To nPhns(isp)
                        sprdGeo2.Row = j
                        sprdGeo2.Text = PhnElv(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo2.Col = 2
                    For j = 1 To nPhns(isp)
                        sprdGeo2.Row = j
                        sprdGeo2.Text = PhnX(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo2.Col = 3
                    For j = 1 To nPhns(isp)
                        sprdGeo2.Row = j
                        sprdGeo2.Text = PhnY(j, isp).ToString("####0.#0")
                    Next j

                    ity = 3
                    ' Reset so that spread 2's first arrival column is 4, whatever spread 1 left
                    ' in idum.
                    idum = 0
                    For i = 1 To nShts(isp)
                        sprdGeo2.Col = i + ity + idum
                        For j = 1 To nPhns(isp)
                            sprdGeo2.Row = j
                            sprdGeo2.Text = ArrTm(j, i, isp).ToString("####0.#0")
                        Next j
                        sprdGeo2.Col = i + ity + idum + 1
                        For j = 1 To nPhns(isp)
                            sprdGeo2.Row = j
                            sprdGeo2.Text = PhnLay(j, i, isp).ToString("#0")
                        Next j
                        idum = idum + 1
                    Next i

                    ' Spread 3 uses the controls ending in 3, with the same column layout as the
                    ' other spreads.
                    isp = 3
                    ' sprdGeo3 gets spread 3's counts. Spreads 4 and 5 are not touched in this
                    ' case.
                    SetSpreadSheetRowsCols(sprdGeo3, nShts(isp), nPhns(isp))
                    ' Spread 3's shot table gets one row per shot of spread 3.
                    sprdShot3.MaxRows = nShts(isp)
                    sprdShot3.Enabled = True
                    sprdGeo3.Enabled = True
                    editSprdSym3.Text = SprdSym(isp)
                    editnShts3.Text = nShts(isp).ToString("0")
                    editnPhns3.Text = nPhns(isp).ToString("#0")
                    editXshft3.Text = xshift(isp).ToString("###0.#0")
                    sprdShot3.Col = 1
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = ShtSym(i, isp)
                    Next i
                    sprdShot3.Col = 2
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = ShtType(i, isp)
                    Next i
                    sprdShot3.Col = 3
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = SpElv(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 4
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = SpX(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 5
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = SpY(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 6
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = SpZ(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 7
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = tuh(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 8
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = tfudge(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 9
                    For i = 1 To nShts(isp)
                        ' jaa(3) and jbb(3) are set from spread 3's codes only. A spread without a
                        ' code-2 shot leaves jbb(3) as it was.
                        If jccc(i, isp) = 1 Then jaa(isp) = i
                        If jccc(i, isp) = 2 Then jbb(isp) = i
                        sprdShot3.Row = i
                        sprdShot3.Text = jccc(i, isp).ToString("##")
                    Next i

                    sprdGeo3.Col = 1
                    For j = 1 To nPhns(isp)
                        sprdGeo3.Row = j
                        sprdGeo3.Text = PhnElv(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo3.Col = 2
                    For j = 1 To nPhns(isp)
                        sprdGeo3.Row = j
                        sprdGeo3.Text = PhnX(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo3.Col = 3
                    For j = 1 To nPhns(isp)
                        sprdGeo3.Row = j
                        sprdGeo3.Text = PhnY(j, isp).ToString("####0.#0")
                    Next j

                    ity = 3
                    ' Spread 3's arrival loop restarts idum at 0 and keeps ity at 3, like the
                    ' spreads before it.
                    idum = 0
                    For i = 1 To nShts(isp)
                        sprdGeo3.Col = i + ity + idum
                        For j = 1 To nPhns(isp)
                            sprdGeo3.Row = j
                            sprdGeo3.Text = ArrTm(j, i, isp).ToString("####0.#0")
                        Next j
                        sprdGeo3.Col = i + ity + idum + 1
                        For j = 1 To nPhns(isp)
                            sprdGeo3.Row = j
                            sprdGeo3.Text = PhnLay(j, i, isp).ToString("#0")
                        Next j
                        ' With 5 shots, the last layer column written in sprdGeo3 is 2 × 5 + 3 =
                        ' 13.
                        idum = idum + 1
                    Next i

                ' Case 4 fills spreads 1 to 3 as in Case 3, then spread 4.
                Case 4
                    ' Case 4 writes spreads 1 to 4 in order. Each block finishes before the next
                    ' begins, and isp is set at the top of each block so every array index below
                    ' it points at that spread.
                    isp = 1
                    ' Spread 1's grid is prepared from spread 1's counts, exactly as in Cases 1 to
                    ' 3.
                    SetSpreadSheetRowsCols(sprdGeo1, nShts(isp), nPhns(isp))
                    sprdShot1.MaxRows = nShts(isp)
                    sprdShot1.Enabled = True
                    sprdGeo1.Enabled = True
                    editSprdSym1.Text = SprdSym(isp)
                    editnShts1.Text = nShts(isp).ToString("0")
                    editnPhns1.Text = nPhns(isp).ToString("#0")
                    editXshft1.Text = xshift(isp).ToString("###0.#0")
                    sprdShot1.Col = 1
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = ShtSym(i, isp)
                    Next i
                    sprdShot1.Col = 2
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = ShtType(i, isp)
                    Next i
                    sprdShot1.Col = 3
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpElv(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 4
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpX(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 5
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpY(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 6
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpZ(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 7
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = tuh(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 8
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = tfudge(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 9
                    For i = 1 To nShts(isp)
                        ' In Case 4 this loop again covers only spread 1's shots, so jaa(1) is the
                        ' highest spread-1 shot index coded 1.
                        If jccc(i, isp) = 1 Then jaa(isp) = i
                        If jccc(i, isp) = 2 Then jbb(isp) = i
                        sprdShot1.Row = i
                        sprdShot1.Text = jccc(i, isp).ToString("##")
                    Next i

                    sprdGeo1.Col = 1
                    For j = 1 To nPhns(isp)
                        sprdGeo1.Row = j
                        sprdGeo1.Text = PhnElv(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo1.Col = 2
                    For j = 1 To nPhns(isp)
                        sprdGeo1.Row = j
                        sprdGeo1.Text = PhnX(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo1.Col = 3
                    For j = 1 To nPhns(isp)
                        sprdGeo1.Row = j
                        sprdGeo1.Text = PhnY(j, isp).ToString("####0.#0")
                    Next j

                    ity = 3
                    idum = 0
                    For i = 1 To nShts(isp)
                        sprdGeo1.Col = i + ity + idum
                        For j = 1 To nPhns(isp)
                            sprdGeo1.Row = j
                            sprdGeo1.Text = ArrTm(j, i, isp).ToString("####0.#0")
                        Next j
                        sprdGeo1.Col = i + ity + idum + 1
                        For j = 1 To nPhns(isp)
                            sprdGeo1.Row = j
                            sprdGeo1.Text = PhnLay(j, i, isp).ToString("#0")
                        Next j
                        idum = idum + 1
                    Next i

                    ' Spread 2 again uses the controls ending in 2, and its arrays are read with
                    ' second or third index 2.
                    isp = 2
                    SetSpreadSheetRowsCols(sprdGeo2, nShts(isp), nPhns(isp))
                    sprdShot2.MaxRows = nShts(isp)
                    sprdShot2.Enabled = True
                    sprdGeo2.Enabled = True
                    editSprdSym2.Text = SprdSym(isp)
                    editnShts2.Text = nShts(isp).ToString("0")
                    editnPhns2.Text = nPhns(isp).ToString("#0")
                    editXshft2.Text = xshift(isp).ToString("###0.#0")
                    sprdShot2.Col = 1
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = ShtSym(i, isp)
                    Next i
                    sprdShot2.Col = 2
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = ShtType(i, isp)
                    Next i
                    sprdShot2.Col = 3
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpElv(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 4
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpX(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 5
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpY(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 6
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpZ(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 7
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = tuh(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 8
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = tfudge(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 9
                    For i = 1 To nShts(isp)
                        If jccc(i, isp) = 1 Then jaa(isp) = i
                        If jccc(i, isp) = 2 Then jbb(isp) = i
                        sprdShot2.Row = i
                        sprdShot2.Text = jccc(i, isp).ToString("##")
                    Next i

                    sprdGeo2.Col = 1
                    For j = 1 To nPhns(isp)
                        sprdGeo2.Row = j
                        sprdGeo2.Text = PhnElv(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo2.Col = 2
                    For j = 1 To nPhns(isp)
                        sprdGeo2.Row = j
                        sprdGeo2.Text = PhnX(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo2.Col = 3
                    For j = 1 To nPhns(isp)
                        sprdGeo2.Row = j
                        sprdGeo2.Text = PhnY(j, isp).ToString("####0.#0")
                    Next j

                    ity = 3
                    ' Reset before spread 2's arrival columns so they start at column 4.
                    idum = 0
                    For i = 1 To nShts(isp)
                        sprdGeo2.Col = i + ity + idum
                        For j = 1 To nPhns(isp)
                            sprdGeo2.Row = j
                            sprdGeo2.Text = ArrTm(j, i, isp).ToString("####0.#0")
                        Next j
                        sprdGeo2.Col = i + ity + idum + 1
                        For j = 1 To nPhns(isp)
                            sprdGeo2.Row = j
                            sprdGeo2.Text = PhnLay(j, i, isp).ToString("#0")
                        Next j
                        idum = idum + 1
                    Next i

                    ' Spread 3's block in Case 4 is the same as in Case 3.
                    isp = 3
                    SetSpreadSheetRowsCols(sprdGeo3, nShts(isp), nPhns(isp))
                    sprdShot3.MaxRows = nShts(isp)
                    sprdShot3.Enabled = True
                    sprdGeo3.Enabled = True
                    editSprdSym3.Text = SprdSym(isp)
                    editnShts3.Text = nShts(isp).ToString("0")
                    editnPhns3.Text = nPhns(isp).ToString("#0")
                    editXshft3.Text = xshift(isp).ToString("###0.#0")
                    sprdShot3.Col = 1
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = ShtSym(i, isp)
                    Next i
                    sprdShot3.Col = 2
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = ShtType(i, isp)
                    Next i
                    sprdShot3.Col = 3
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = SpElv(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 4
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = SpX(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 5
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = SpY(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 6
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = SpZ(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 7
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = tuh(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 8
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = tfudge(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 9
                    For i = 1 To nShts(isp)
                        ' Sets jaa(3) and jbb(3) from spread 3's shot codes.
                        If jccc(i, isp) = 1 Then jaa(isp) = i
                        If jccc(i, isp) = 2 Then jbb(isp) = i
                        sprdShot3.Row = i
                        sprdShot3.Text = jccc(i, isp).ToString("##")
                    Next i
                    sprdGeo3.Col = 1
                    For j = 1 To nPhns(isp)
                        sprdGeo3.Row = j
                        sprdGeo3.Text = PhnElv(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo3.Col = 2
                    For j = 1 To nPhns(isp)
                        sprdGeo3.Row = j
                        sprdGeo3.Text = PhnX(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo3.Col = 3
                    For j = 1 To nPhns(isp)
                        sprdGeo3.Row = j
                        sprdGeo3.Text = PhnY(j, isp).ToString("####0.#0")
                    Next j

                    ity = 3
                    ' Reset for spread 3, so its arrival columns start at 4 regardless of spread
                    ' 2's shot count.
                    idum = 0
                    For i = 1 To nShts(isp)
                        sprdGeo3.Col = i + ity + idum
                        For j = 1 To nPhns(isp)
                            sprdGeo3.Row = j
                            sprdGeo3.Text = ArrTm(j, i, isp).ToString("####0.#0")
                        Next j
                        sprdGeo3.Col = i + ity + idum + 1
                        For j = 1 To nPhns(isp)
                            sprdGeo3.Row = j
                            sprdGeo3.Text = PhnLay(j, i, isp).ToString("#0")
                        Next j
                        idum = idum + 1
                    Next i

                    ' Spread 4 goes into its own controls. Its shot count may differ from the
                    ' other spreads, so its column positions are computed afresh from idum = 0.
                    isp = 4
                    ' sprdGeo4 is given spread 4's counts before any of its cells is written, as
                    ' for the other spreads.
                    SetSpreadSheetRowsCols(sprdGeo4, nShts(isp), nPhns(isp))
                    ' Spread 4's shot table gets one row per shot of spread 4.
                    sprdShot4.MaxRows = nShts(isp)
                    sprdShot4.Enabled = True
                    sprdGeo4.Enabled = True
                    editSprdSym4.Text = SprdSym(isp)
                    editnShts4.Text = nShts(isp).ToString("0")
                    editnPhns4.Text = nPhns(isp).ToString("#0")
                    editXshft4.Text = xshift(isp).ToString("###0.#0")
                    sprdShot4.Col = 1
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = ShtSym(i, isp)
                    Next i
                    sprdShot4.Col = 2
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = ShtType(i, isp)
                    Next i
                    sprdShot4.Col = 3
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = SpElv(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot4.Col = 4
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = SpX(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot4.Col = 5
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = SpY(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot4.Col = 6
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = SpZ(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot4.Col = 7
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = tuh(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot4.Col = 8
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = tfudge(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot4.Col = 9
                    For i = 1 To nShts(isp)
                        ' A spread-4 shot coded 2 at index 5 sets jbb(4) to 5. A later shot coded
                        ' 2 would replace it.
                        If jccc(i, isp) = 1 Then jaa(isp) = i
                        If jccc(i, isp) = 2 Then jbb(isp) = i
                        sprdShot4.Row = i
                        sprdShot4.Text = jccc(i, isp).ToString("##")
                    Next i
                    ' The geophone table of spread 4 uses the same three fixed columns as the
                    ' others.
                    sprdGeo4.Col = 1
                    For j = 1 To nPhns(isp)
                        sprdGeo4.Row = j
                        sprdGeo4.Text = PhnElv(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo4.Col = 2
                    For j = 1 To nPhns(isp)
                        sprdGeo4.Row = j
                        sprdGeo4.Text = PhnX(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo4.Col = 3
                    For j = 1 To nPhns(isp)
                        sprdGeo4.Row = j
                        sprdGeo4.Text = PhnY(j, isp).ToString("####0.#0")
                    Next j

                    ity = 3
                    idum = 0
                    For i = 1 To nShts(isp)
                        ' For spread 4 with 2 shots, the arrival columns are 4 and 6 and the layer
                        ' columns are 5 and 7, so nothing is written past column 7.
                        sprdGeo4.Col = i + ity + idum
                        For j = 1 To nPhns(isp)
                            sprdGeo4.Row = j
                            sprdGeo4.Text = ArrTm(j, i, isp).ToString("####0.#0")
                        Next j
                        sprdGeo4.Col = i + ity + idum + 1
                        For j = 1 To nPhns(isp)
                            sprdGeo4.Row = j
                            sprdGeo4.Text = PhnLay(j, i, isp).ToString("#0")
                        Next j
                        ' Counts the shots of spread 4 already placed, so each new shot lands two
                        ' columns to the right of the previous one.
                        idum = idum + 1
                    Next i

                ' Five is the largest spread count handled, and Case 5 fills all five sets of
                ' controls in order.
                Case 5
                    ' Case 5 repeats the spread 1 to 4 blocks of Case 4 and adds spread 5, so all
                    ' five sets of controls are written.
                    isp = 1
                    ' Spread 1's counts go to sprdGeo1 first, as in every case.
                    SetSpreadSheetRowsCols(sprdGeo1, nShts(isp), nPhns(isp))
                    sprdShot1.MaxRows = nShts(isp)
                    sprdShot1.Enabled = True
                    sprdGeo1.Enabled = True
                    editSprdSym1.Text = SprdSym(isp)
                    editnShts1.Text = nShts(isp).ToString("0")
                    editnPhns1.Text = nPhns(isp).ToString("#0")
                    editXshft1.Text = xshift(isp).ToString("###0.#0")
                    sprdShot1.Col = 1
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = ShtSym(i, isp)
                    Next i
                    sprdShot1.Col = 2
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = ShtType(i, isp)
                    Next i
                    sprdShot1.Col = 3
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpElv(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 4
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpX(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 5
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpY(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 6
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = SpZ(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 7
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = tuh(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 8
                    For i = 1 To nShts(isp)
                        sprdShot1.Row = i
                        sprdShot1.Text = tfudge(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot1.Col = 9
                    For i = 1 To nShts(isp)
                        ' Sets jaa(1) and jbb(1) from spread 1's codes, as in the other cases.
                        If jccc(i, isp) = 1 Then jaa(isp) = i
                        If jccc(i, isp) = 2 Then jbb(isp) = i
                        sprdShot1.Row = i
                        sprdShot1.Text = jccc(i, isp).ToString("##")
                    Next i

                    sprdGeo1.Col = 1
                    For j = 1 To nPhns(isp)
                        sprdGeo1.Row = j
                        sprdGeo1.Text = PhnElv(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo1.Col = 2
                    For j = 1 To nPhns(isp)
                        sprdGeo1.Row = j
                        sprdGeo1.Text = PhnX(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo1.Col = 3
                    For j = 1 To nPhns(isp)
                        sprdGeo1.Row = j
                        sprdGeo1.Text = PhnY(j, isp).ToString("####0.#0")
                    Next j

                    ity = 3
                    ' Reset for spread 1's arrival loop in Case 5.
                    idum = 0
                    For i = 1 To nShts(isp)
                        sprdGeo1.Col = i + ity + idum
                        For j = 1 To nPhns(isp)
                            sprdGeo1.Row = j
                            sprdGeo1.Text = ArrTm(j, i, isp).ToString("####0.#0")
                        Next j
                        sprdGeo1.Col = i + ity + idum + 1
                        For j = 1 To nPhns(isp)
                            sprdGeo1.Row = j
                            sprdGeo1.Text = PhnLay(j, i, isp).ToString("#0")
                        Next j
                        idum = idum + 1
                    Next i

                    ' Spread 2 in Case 5 is filled the same way as in Cases 2 to 4.
                    isp = 2
                    SetSpreadSheetRowsCols(sprdGeo2, nShts(isp), nPhns(isp))
                    sprdShot2.MaxRows = nShts(isp)
                    sprdShot2.Enabled = True
                    sprdGeo2.Enabled = True
                    editSprdSym2.Text = SprdSym(isp)
                    editnShts2.Text = nShts(isp).ToString("0")
                    editnPhns2.Text = nPhns(isp).ToString("#0")
                    editXshft2.Text = xshift(isp).ToString("###0.#0")
                    sprdShot2.Col = 1
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = ShtSym(i, isp)
                    Next i
                    sprdShot2.Col = 2
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = ShtType(i, isp)
                    Next i
                    sprdShot2.Col = 3
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpElv(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 4
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpX(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 5
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpY(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 6
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = SpZ(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 7
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = tuh(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 8
                    For i = 1 To nShts(isp)
                        sprdShot2.Row = i
                        sprdShot2.Text = tfudge(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot2.Col = 9
                    For i = 1 To nShts(isp)
                        ' Sets jaa(2) and jbb(2) from spread 2's shot codes.
                        If jccc(i, isp) = 1 Then jaa(isp) = i
                        If jccc(i, isp) = 2 Then jbb(isp) = i
                        sprdShot2.Row = i
                        sprdShot2.Text = jccc(i, isp).ToString("##")
                    Next i

                    sprdGeo2.Col = 1
                    For j = 1 To nPhns(isp)
                        sprdGeo2.Row = j
                        sprdGeo2.Text = PhnElv(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo2.Col = 2
                    For j = 1 To nPhns(isp)
                        sprdGeo2.Row = j
                        sprdGeo2.Text = PhnX(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo2.Col = 3
                    For j = 1 To nPhns(isp)
                        sprdGeo2.Row = j
                        sprdGeo2.Text = PhnY(j, isp).ToString("####0.#0")
                    Next j

                    ity = 3
                    ' Reset for spread 2's arrival columns.
                    idum = 0
                    For i = 1 To nShts(isp)
                        sprdGeo2.Col = i + ity + idum
                        For j = 1 To nPhns(isp)
                            sprdGeo2.Row = j
                            sprdGeo2.Text = ArrTm(j, i, isp).ToString("####0.#0")
                        Next j
                        sprdGeo2.Col = i + ity + idum + 1
                        For j = 1 To nPhns(isp)
                            sprdGeo2.Row = j
                            sprdGeo2.Text = PhnLay(j, i, isp).ToString("#0")
                        Next j
                        idum = idum + 1
                    Next i

                    ' Spread 3 in Case 5 is filled the same way as in Cases 3 and 4.
                    isp = 3
                    SetSpreadSheetRowsCols(sprdGeo3, nShts(isp), nPhns(isp))
                    sprdShot3.MaxRows = nShts(isp)
                    sprdShot3.Enabled = True
                    sprdGeo3.Enabled = True
                    editSprdSym3.Text = SprdSym(isp)
                    editnShts3.Text = nShts(isp).ToString("0")
                    editnPhns3.Text = nPhns(isp).ToString("#0")
                    editXshft3.Text = xshift(isp).ToString("###0.#0")
                    sprdShot3.Col = 1
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = ShtSym(i, isp)
                    Next i
                    sprdShot3.Col = 2
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = ShtType(i, isp)
                    Next i
                    sprdShot3.Col = 3
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = SpElv(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 4
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = SpX(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 5
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = SpY(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 6
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = SpZ(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 7
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = tuh(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 8
                    For i = 1 To nShts(isp)
                        sprdShot3.Row = i
                        sprdShot3.Text = tfudge(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot3.Col = 9
                    For i = 1 To nShts(isp)
                        ' Sets jaa(3) and jbb(3) from spread 3's shot codes.
                        If jccc(i, isp) = 1 Then jaa(isp) = i
                        If jccc(i, isp) = 2 Then jbb(isp) = i
                        sprdShot3.Row = i
                        sprdShot3.Text = jccc(i, isp).ToString("##")
                    Next i

                    sprdGeo3.Col = 1
                    For j = 1 To nPhns(isp)
                        sprdGeo3.Row = j
                        sprdGeo3.Text = PhnElv(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo3.Col = 2
                    For j = 1 To nPhns(isp)
                        sprdGeo3.Row = j
                        sprdGeo3.Text = PhnX(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo3.Col = 3
                    For j = 1 To nPhns(isp)
                        sprdGeo3.Row = j
                        sprdGeo3.Text = PhnY(j, isp).ToString("####0.#0")
                    Next j

                    ity = 3
                    ' Reset for spread 3's arrival columns.
                    idum = 0
                    For i = 1 To nShts(isp)
                        sprdGeo3.Col = i + ity + idum
                        For j = 1 To nPhns(isp)
                            sprdGeo3.Row = j
                            sprdGeo3.Text = ArrTm(j, i, isp).ToString("####0.#0")
                        Next j
                        sprdGeo3.Col = i + ity + idum + 1
                        For j = 1 To nPhns(isp)
                            sprdGeo3.Row = j
                            sprdGeo3.Text = PhnLay(j, i, isp).ToString("#0")
                        Next j
                        idum = idum + 1
                    Next i

                    ' Spread 4 in Case 5 is filled the same way as in Case 4.
                    isp = 4
                    SetSpreadSheetRowsCols(sprdGeo4, nShts(isp), nPhns(isp))
                    sprdShot4.MaxRows = nShts(isp)
                    sprdShot4.Enabled = True
                    sprdGeo4.Enabled = True
                    editSprdSym4.Text = SprdSym(isp)
                    editnShts4.Text = nShts(isp).ToString("0")
                    editnPhns4.Text = nPhns(isp).ToString("#0")
                    editXshft4.Text = xshift(isp).ToString("###0.#0")
                    sprdShot4.Col = 1
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = ShtSym(i, isp)
                    Next i
                    sprdShot4.Col = 2
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = ShtType(i, isp)
                    Next i
                    sprdShot4.Col = 3
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = SpElv(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot4.Col = 4
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = SpX(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot4.Col = 5
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = SpY(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot4.Col = 6
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = SpZ(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot4.Col = 7
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = tuh(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot4.Col = 8
                    For i = 1 To nShts(isp)
                        sprdShot4.Row = i
                        sprdShot4.Text = tfudge(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot4.Col = 9
                    For i = 1 To nShts(isp)
                        ' Sets jaa(4) and jbb(4) from spread 4's shot codes.
                        If jccc(i, isp) = 1 Then jaa(isp) = i
                        If jccc(i, isp) = 2 Then jbb(isp) = i
                        sprdShot4.Row = i
                        sprdShot4.Text = jccc(i, isp).ToString("##")
                    Next i
                    sprdGeo4.Col = 1
                    For j = 1 To nPhns(isp)
                        sprdGeo4.Row = j
                        sprdGeo4.Text = PhnElv(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo4.Col = 2
                    For j = 1 To nPhns(isp)
                        sprdGeo4.Row = j
                        sprdGeo4.Text = PhnX(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo4.Col = 3
                    For j = 1 To nPhns(isp)
                        sprdGeo4.Row = j
                        sprdGeo4.Text = PhnY(j, isp).ToString("####0.#0")
                    Next j

                    ity = 3
                    ' Reset for spread 4's arrival columns.
                    idum = 0
                    For i = 1 To nShts(isp)
                        sprdGeo4.Col = i + ity + idum
                        For j = 1 To nPhns(isp)
                            sprdGeo4.Row = j
                            sprdGeo4.Text = ArrTm(j, i, isp).ToString("####0.#0")
                        Next j
                        sprdGeo4.Col = i + ity + idum + 1
                        For j = 1 To nPhns(isp)
                            sprdGeo4.Row = j
                            sprdGeo4.Text = PhnLay(j, i, isp).ToString("#0")
                        Next j
                        idum = idum + 1
                    Next i

                    ' Spread 5 is the last set of controls filled, using the same shot and
                    ' geophone column layout.
                    isp = 5
                    ' sprdGeo5 gets spread 5's counts before any of its cells is written.
                    SetSpreadSheetRowsCols(sprdGeo5, nShts(isp), nPhns(isp))
                    ' Spread 5's shot table gets one row per shot of spread 5. With 0 shots, every
                    ' shot loop below does nothing.
                    sprdShot5.MaxRows = nShts(isp)
                    sprdShot5.Enabled = True
                    sprdGeo5.Enabled = True
                    ' The symbol and count boxes ending in 5 are written only in this case,
                    ' because only Case 5 loads a fifth spread.
                    editSprdSym5.Text = SprdSym(isp)
                    editnShts5.Text = nShts(isp).ToString("0")
                    editnPhns5.Text = nPhns(isp).ToString("#0")
                    editXshft5.Text = xshift(isp).ToString("###0.#0")
                    sprdShot5.Col = 1
                    For i = 1 To nShts(isp)
                        sprdShot5.Row = i
                        sprdShot5.Text = ShtSym(i, isp)
                    Next i
                    sprdShot5.Col = 2
                    For i = 1 To nShts(isp)
                        sprdShot5.Row = i
                        sprdShot5.Text = ShtType(i, isp)
                    Next i
                    sprdShot5.Col = 3
                    For i = 1 To nShts(isp)
                        sprdShot5.Row = i
                        sprdShot5.Text = SpElv(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot5.Col = 4
                    For i = 1 To nShts(isp)
                        sprdShot5.Row = i
                        sprdShot5.Text = SpX(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot5.Col = 5
                    For i = 1 To nShts(isp)
                        sprdShot5.Row = i
                        sprdShot5.Text = SpY(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot5.Col = 6
                    For i = 1 To nShts(isp)
                        sprdShot5.Row = i
                        sprdShot5.Text = SpZ(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot5.Col = 7
                    For i = 1 To nShts(isp)
                        sprdShot5.Row = i
                        sprdShot5.Text = tuh(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot5.Col = 8
                    For i = 1 To nShts(isp)
                        sprdShot5.Row = i
                        sprdShot5.Text = tfudge(i, isp).ToString("####0.#0")
                    Next i
                    sprdShot5.Col = 9
                    For i = 1 To nShts(isp)
                        ' Sets jaa(5) and jbb(5). If spread 5 has no shot coded 1, jaa(5) keeps
                        ' its earlier value.
                        If jccc(i, isp) = 1 Then jaa(isp) = i
                        If jccc(i, isp) = 2 Then jbb(isp) = i
                        sprdShot5.Row = i
                        sprdShot5.Text = jccc(i, isp).ToString("##")
                    Next i
                    sprdGeo5.Col = 1
                    For j = 1 To nPhns(isp)
                        sprdGeo5.Row = j
                        sprdGeo5.Text = PhnElv(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo5.Col = 2
                    For j = 1 To nPhns(isp)
                        sprdGeo5.Row = j
                        sprdGeo5.Text = PhnX(j, isp).ToString("####0.#0")
                    Next j
                    sprdGeo5.Col = 3
                    For j = 1 To nPhns(isp)
                        sprdGeo5.Row = j
                        sprdGeo5.Text = PhnY(j, isp).ToString("####0.#0")
                    Next j

                    ity = 3
                    ' Without this reset, spread 4's final idum, for example 6 after 6 shots,
                    ' would give spread 5's first arrival column as 1 + 3 + 6 = 10 instead of 4.
                    idum = 0
                    For i = 1 To nShts(isp)
                        ' For spread 5, shot 2 gives 2 + 3 + 1 = 6 for its arrival column.
                        sprdGeo5.Col = i + ity + idum
                        For j = 1 To nPhns(isp)
                            sprdGeo5.Row = j
                            sprdGeo5.Text = ArrTm(j, i, isp).ToString("####0.#0")
                        Next j
                        sprdGeo5.Col = i + ity + idum + 1
                        For j = 1 To nPhns(isp)
                            sprdGeo5.Row = j
                            ' Spread 5's last layer column is 2 × nShts(5) + 3, so 5 shots end at
                            ' column 13.
                            sprdGeo5.Text = PhnLay(j, i, isp).ToString("#0")
                        Next j
                        ' After the last pass, idum equals nShts(5). Nothing reads it again before
                        ' ResetSpreadControls.
                        idum = idum + 1
                    Next i
            End Select

            ' Runs for every spread count, including counts that matched no case above, and only
            ' after the grids of all loaded spreads have been written.
            ResetSpreadControls(nSprds)
        End If
    End Sub

    ''' <summary>
    ''' Shows the controls of spreads 1 to n on their tabs and hides those of the other spreads.
    ''' The routine is frmInput's, as for the other data-entry events.
    ''' </summary>
    Private Sub ResetSpreadControls(ByVal n As Integer)
        ' tabInput is passed so that frmInput's routine works on this form's tab control. On load,
        ' n comes from nSprds. After a grid button, n is the Val of the spread-count box.
        frmInput.ResetSpreadControls(tabInput, n)
    End Sub
End Class
