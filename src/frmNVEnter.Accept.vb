Partial Public Class frmNVEnter
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads the layer numbers and the per-spread vertical and horizontal values from the text
    ''' boxes into Tmp_lnv, Tmp_Ovva and Tmp_Ovha, then closes the dialog. The first bad entry stops
    ''' the whole pass and shows an error, and the dialog stays open. Entries after the bad one are
    ''' not read.
    ''' </summary>
    Private Sub cmdAccept_Click(sender As System.Object, e As System.EventArgs) Handles cmdAccept.Click
        ' Reused for each layer in turn. At every write, it holds the value from the layer box
        ' read just before.
        Dim lay As Integer

        ' The Try also covers the array allocation, so a failing allocation is reported through
        ' the same message box as bad input.
        Try
            'Assign edit box values to the Vx and Vy values
            Tmp_lnv = New Integer(Tmp_nv) {}
            ' Both arrays are indexed as (spread, layer), with upper bounds Tmp_nSprds and
            ' Tmp_nLay. A layer number is therefore valid from 0 to Tmp_nLay inclusive. With
            ' Tmp_nSprds = 3 and Tmp_nLay = 4, each array is 4 by 5. A typed layer of 5 or -1
            ' raises IndexOutOfRangeException, and the Catch below reports it.
            Tmp_Ovva = New Single(Tmp_nSprds, Tmp_nLay) {}
            ' Both allocations replace whatever the arrays held before, so values from an earlier
            ' Accept are gone as soon as this pass starts. If a later conversion fails, the arrays
            ' keep only the entries read before the failing box. Row 0 of both arrays and slot 0
            ' of Tmp_lnv are never written by this method.
            Tmp_Ovha = New Single(Tmp_nSprds, Tmp_nLay) {}

            ' Tmp_nv sets how many layer boxes are read, from one to five. Each branch repeats the
            ' one before it and adds the next layer box. A value outside 1 to 5 matches no case:
            ' the arrays stay zero-filled and the form still closes.
            Select Case Tmp_nv
                ' One layer box is read. Tmp_lnv was sized with upper bound Tmp_nv, and branch k
                ' writes slots 1 to k, so the highest slot written is always the array's last one
                ' and Tmp_lnv cannot overrun.
                Case 1
                    ' Int rounds down toward negative infinity before CInt. So "3.7" gives layer
                    ' 3, and "-0.5" gives -1, which then fails the array index. Empty or
                    ' non-numeric text throws InvalidCastException. A number too large for Integer
                    ' throws OverflowException.
                    lay = CInt(Int(editLay1.Text))
                    ' Slot k of Tmp_lnv holds the number from the k-th layer box. This matches the
                    ' column where that layer's values are written below.
                    Tmp_lnv(1) = lay
                    ' Each spread case is cumulative: case n writes spreads 1 through n for this
                    ' layer. A spread count outside 1 to 5 writes no values, but the layer number
                    ' above is already recorded in Tmp_lnv.
                    Select Case Tmp_nSprds
                        ' Rows of both arrays run up to Tmp_nSprds, and each spread branch writes
                        ' rows 1 to its own case number, which equals Tmp_nSprds. So the row index
                        ' never leaves the array, and only the layer column can be out of range.
                        Case 1
                            ' CSng parses using the current culture, so the decimal separator the
                            ' user must type follows the regional settings. Empty or non-numeric
                            ' text throws InvalidCastException. A magnitude beyond the Single
                            ' range throws OverflowException.
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            ' The horizontal box is read after the vertical one for each spread.
                            ' If editH1_1 fails after editV1_1 converted, Tmp_Ovva holds that
                            ' spread's value while the matching cell of Tmp_Ovha stays 0, and the
                            ' Catch leaves that half-filled state until Accept runs again.
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                        ' Worked example: if layer box 1 reads "3", editV1_1 and editV1_2 go to
                        ' Tmp_Ovva(1, 3) and Tmp_Ovva(2, 3), and editH1_1 and editH1_2 go to the
                        ' same cells of Tmp_Ovha. The digit after the underscore in a box name is
                        ' the row it fills.
                        Case 2
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                        ' With three spreads, the boxes for spreads 4 and 5 are never read.
                        ' Leftover or invalid text in them cannot raise the error.
                        Case 3
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV1_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH1_3.Text)
                        ' This case makes eight conversions for the layer: vertical then
                        ' horizontal for spread 1, then spread 2, and so on. The first conversion
                        ' that throws decides the message the user sees, and the boxes after it
                        ' stay unread.
                        Case 4
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV1_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH1_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV1_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH1_4.Text)
                        ' Five spreads is the most handled. All ten value boxes of the first layer
                        ' row are read, filling rows 1 to 5 of column lay in both arrays.
                        Case 5
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV1_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH1_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV1_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH1_4.Text)
                            Tmp_Ovva(5, lay) = CSng(editV1_5.Text)
                            ' Values are stored as typed, with no check on sign or size beyond
                            ' what Single can hold. Zero and negative entries pass into both
                            ' arrays unchanged.
                            Tmp_Ovha(5, lay) = CSng(editH1_5.Text)
                    End Select
                ' Case 2 through Case 5 repeat the blocks of the branch before them and add one
                ' more layer box each. A change to how one layer is read must be made in every
                ' branch that reads that layer, or the layer counts will behave differently.
                Case 2
                    ' Worked example for two layers: with Tmp_nSprds = 2 and layer boxes reading
                    ' "1" and "3", columns 1 and 3 get rows 1 and 2 in each array, and Tmp_lnv
                    ' ends as 0, 1, 3.
                    lay = CInt(Int(editLay1.Text))
                    Tmp_lnv(1) = lay
                    Select Case Tmp_nSprds
                        Case 1
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                        Case 2
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                        Case 3
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV1_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH1_3.Text)
                        Case 4
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV1_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH1_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV1_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH1_4.Text)
                        Case 5
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV1_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH1_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV1_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH1_4.Text)
                            Tmp_Ovva(5, lay) = CSng(editV1_5.Text)
                            ' The second layer box is read only after every value of the first row
                            ' has converted. A bad first-row value therefore leaves Tmp_lnv(2) at
                            ' 0 and editLay2 unchecked.
                            Tmp_Ovha(5, lay) = CSng(editH1_5.Text)
                    End Select
                    ' If this layer number equals one entered earlier, the same column of Tmp_Ovva
                    ' and Tmp_Ovha is written again, and Tmp_lnv holds that number twice. Nothing
                    ' here rejects a duplicate layer.
                    lay = CInt(Int(editLay2.Text))
                    ' Layers need not be entered in ascending order. Boxes reading "4" then "1"
                    ' give Tmp_lnv = 0, 4, 1, and the values still land in columns 4 and 1.
                    Tmp_lnv(2) = lay
                    ' lay was replaced just above, so every write in this Select goes to the
                    ' second layer's column, even though the row indices repeat those used for the
                    ' first layer.
                    Select Case Tmp_nSprds
                        Case 1
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                        Case 2
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                        Case 3
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV2_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH2_3.Text)
                        Case 4
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV2_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH2_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV2_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH2_4.Text)
                        Case 5
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV2_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH2_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV2_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH2_4.Text)
                            Tmp_Ovva(5, lay) = CSng(editV2_5.Text)
                            ' After the last layer, any column named by no layer box is left at 0.
                            ' With Tmp_nLay = 4 and layers 1 and 3 entered, columns 0, 2 and 4
                            ' hold zeros in every row.
                            Tmp_Ovha(5, lay) = CSng(editH2_5.Text)
                    End Select
                ' Three layer boxes: editLay3 and the boxes whose names start with V3 and H3 add
                ' the third row. The boxes for layers 4 and 5 are ignored in this branch.
                Case 3
                    ' Each branch rereads editLay1 from its text. Nothing from an earlier Accept
                    ' is reused, because the arrays were reallocated at the top of the Try.
                    lay = CInt(Int(editLay1.Text))
                    Tmp_lnv(1) = lay
                    Select Case Tmp_nSprds
                        Case 1
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                        Case 2
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                        Case 3
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV1_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH1_3.Text)
                        Case 4
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV1_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH1_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV1_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH1_4.Text)
                        Case 5
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV1_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH1_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV1_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH1_4.Text)
                            Tmp_Ovva(5, lay) = CSng(editV1_5.Text)
                            Tmp_Ovha(5, lay) = CSng(editH1_5.Text)
                    End Select
                    ' If this conversion throws, lay still holds the first layer's number. The
                    ' exception leaves the Try before any further write, so that stale value never
                    ' sends a cell to the wrong column.
                    lay = CInt(Int(editLay2.Text))
                    Tmp_lnv(2) = lay
                    Select Case Tmp_nSprds
                        Case 1
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                        Case 2
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                        Case 3
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV2_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH2_3.Text)
                        Case 4
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV2_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH2_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV2_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH2_4.Text)
                        Case 5
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV2_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH2_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV2_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH2_4.Text)
                            Tmp_Ovva(5, lay) = CSng(editV2_5.Text)
                            Tmp_Ovha(5, lay) = CSng(editH2_5.Text)
                    End Select
                    ' Worked example for three layers: with Tmp_nSprds = 3, Tmp_nLay at least 4
                    ' and boxes reading 1, 2 and 4, columns 1, 2 and 4 get rows 1 to 3. That is
                    ' nine values in each array, and Tmp_lnv ends as 0, 1, 2, 4.
                    lay = CInt(Int(editLay3.Text))
                    Tmp_lnv(3) = lay
                    Select Case Tmp_nSprds
                        Case 1
                            Tmp_Ovva(1, lay) = CSng(editV3_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH3_1.Text)
                        Case 2
                            Tmp_Ovva(1, lay) = CSng(editV3_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH3_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV3_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH3_2.Text)
                        Case 3
                            Tmp_Ovva(1, lay) = CSng(editV3_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH3_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV3_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH3_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV3_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH3_3.Text)
                        Case 4
                            Tmp_Ovva(1, lay) = CSng(editV3_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH3_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV3_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH3_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV3_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH3_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV3_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH3_4.Text)
                        Case 5
                            Tmp_Ovva(1, lay) = CSng(editV3_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH3_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV3_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH3_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV3_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH3_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV3_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH3_4.Text)
                            Tmp_Ovva(5, lay) = CSng(editV3_5.Text)
                            ' Across the possible spread counts, this branch reads 2 × Tmp_nSprds
                            ' value boxes for each of its three layers. That is 6 to 30 value
                            ' conversions, plus three layer numbers.
                            Tmp_Ovha(5, lay) = CSng(editH3_5.Text)
                    End Select
                ' Four layer boxes: Tmp_lnv has upper bound 4 here, so Tmp_lnv(4), written in the
                ' last block of this branch, is its final slot.
                Case 4
                    ' Four distinct layers need four columns, so Tmp_nLay must be at least 3. With
                    ' Tmp_nLay = 2, one of the four layer boxes must either repeat a layer or fail
                    ' the array index.
                    lay = CInt(Int(editLay1.Text))
                    Tmp_lnv(1) = lay
                    Select Case Tmp_nSprds
                        Case 1
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                        Case 2
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                        Case 3
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV1_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH1_3.Text)
                        Case 4
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV1_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH1_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV1_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH1_4.Text)
                        Case 5
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV1_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH1_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV1_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH1_4.Text)
                            Tmp_Ovva(5, lay) = CSng(editV1_5.Text)
                            Tmp_Ovha(5, lay) = CSng(editH1_5.Text)
                    End Select
                    ' The error box shows only the runtime message, not which box failed. With
                    ' four layers and five spreads, the user may have up to 44 entries to recheck:
                    ' 40 values and 4 layer numbers.
                    lay = CInt(Int(editLay2.Text))
                    Tmp_lnv(2) = lay
                    Select Case Tmp_nSprds
                        Case 1
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                        Case 2
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                        Case 3
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV2_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH2_3.Text)
                        Case 4
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV2_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH2_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV2_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH2_4.Text)
                        Case 5
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV2_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH2_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV2_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH2_4.Text)
                            Tmp_Ovva(5, lay) = CSng(editV2_5.Text)
                            Tmp_Ovha(5, lay) = CSng(editH2_5.Text)
                    End Select
                    ' A conversion error in this third row leaves columns for the first two layers
                    ' fully written and Tmp_lnv(1) and Tmp_lnv(2) set. That partial data stays in
                    ' the arrays until Accept is pressed again.
                    lay = CInt(Int(editLay3.Text))
                    Tmp_lnv(3) = lay
                    Select Case Tmp_nSprds
                        Case 1
                            Tmp_Ovva(1, lay) = CSng(editV3_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH3_1.Text)
                        Case 2
                            Tmp_Ovva(1, lay) = CSng(editV3_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH3_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV3_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH3_2.Text)
                        Case 3
                            Tmp_Ovva(1, lay) = CSng(editV3_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH3_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV3_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH3_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV3_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH3_3.Text)
                        Case 4
                            Tmp_Ovva(1, lay) = CSng(editV3_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH3_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV3_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH3_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV3_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH3_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV3_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH3_4.Text)
                        Case 5
                            Tmp_Ovva(1, lay) = CSng(editV3_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH3_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV3_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH3_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV3_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH3_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV3_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH3_4.Text)
                            Tmp_Ovva(5, lay) = CSng(editV3_5.Text)
                            Tmp_Ovha(5, lay) = CSng(editH3_5.Text)
                    End Select
                    ' This is the fourth and last layer box this branch reads. editLay5 and the
                    ' row-5 boxes are skipped, so only Tmp_nv decides how many rows of the grid
                    ' count.
                    lay = CInt(Int(editLay4.Text))
                    Tmp_lnv(4) = lay
                    ' Tmp_nSprds does not change between blocks, so every layer in one pass fills
                    ' the same number of rows.
                    Select Case Tmp_nSprds
                        Case 1
                            Tmp_Ovva(1, lay) = CSng(editV4_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH4_1.Text)
                        Case 2
                            Tmp_Ovva(1, lay) = CSng(editV4_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH4_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV4_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH4_2.Text)
                        Case 3
                            Tmp_Ovva(1, lay) = CSng(editV4_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH4_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV4_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH4_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV4_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH4_3.Text)
                        Case 4
                            Tmp_Ovva(1, lay) = CSng(editV4_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH4_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV4_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH4_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV4_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH4_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV4_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH4_4.Text)
                        Case 5
                            Tmp_Ovva(1, lay) = CSng(editV4_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH4_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV4_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH4_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV4_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH4_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV4_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH4_4.Text)
                            Tmp_Ovva(5, lay) = CSng(editV4_5.Text)
                            ' This ends the four-layer branch. If nothing threw, control leaves
                            ' the outer Select next.
                            Tmp_Ovha(5, lay) = CSng(editH4_5.Text)
                    End Select
                ' Case 5 is the largest layer count handled. A sixth layer would need its own
                ' branch, its own layer box and room for a sixth slot in Tmp_lnv.
                Case 5
                    ' Five layer boxes: the whole grid of layer rows is read, and Tmp_lnv has
                    ' upper bound 5, matching the five slots this branch writes.
                    lay = CInt(Int(editLay1.Text))
                    Tmp_lnv(1) = lay
                    ' For the first of five layers, Tmp_nSprds picks how many vertical and
                    ' horizontal pairs are taken from row 1 of the grid, the same choice as in
                    ' every smaller branch.
                    Select Case Tmp_nSprds
                        Case 1
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                        Case 2
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                        Case 3
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV1_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH1_3.Text)
                        Case 4
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV1_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH1_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV1_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH1_4.Text)
                        Case 5
                            Tmp_Ovva(1, lay) = CSng(editV1_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH1_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV1_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH1_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV1_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH1_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV1_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH1_4.Text)
                            Tmp_Ovva(5, lay) = CSng(editV1_5.Text)
                            Tmp_Ovha(5, lay) = CSng(editH1_5.Text)
                    End Select
                    ' Worked example for five layers: with Tmp_nLay = 5 and boxes reading 1 to 5,
                    ' columns 1 to 5 are filled and column 0 stays zero. Boxes reading 0 to 4
                    ' leave column 5 at zero instead.
                    lay = CInt(Int(editLay2.Text))
                    Tmp_lnv(2) = lay
                    Select Case Tmp_nSprds
                        Case 1
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                        Case 2
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                        Case 3
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV2_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH2_3.Text)
                        Case 4
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV2_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH2_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV2_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH2_4.Text)
                        Case 5
                            Tmp_Ovva(1, lay) = CSng(editV2_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH2_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV2_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH2_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV2_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH2_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV2_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH2_4.Text)
                            Tmp_Ovva(5, lay) = CSng(editV2_5.Text)
                            Tmp_Ovha(5, lay) = CSng(editH2_5.Text)
                    End Select
                    ' Each layer's number is stored in Tmp_lnv before any of its values are read.
                    ' A bad value in this row still leaves Tmp_lnv(3) set in the partial result.
                    lay = CInt(Int(editLay3.Text))
                    Tmp_lnv(3) = lay
                    Select Case Tmp_nSprds
                        Case 1
                            Tmp_Ovva(1, lay) = CSng(editV3_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH3_1.Text)
                        Case 2
                            Tmp_Ovva(1, lay) = CSng(editV3_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH3_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV3_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH3_2.Text)
                        Case 3
                            Tmp_Ovva(1, lay) = CSng(editV3_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH3_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV3_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH3_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV3_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH3_3.Text)
                        Case 4
                            Tmp_Ovva(1, lay) = CSng(editV3_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH3_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV3_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH3_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV3_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH3_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV3_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH3_4.Text)
                        Case 5
                            Tmp_Ovva(1, lay) = CSng(editV3_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH3_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV3_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH3_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV3_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH3_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV3_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH3_4.Text)
                            Tmp_Ovva(5, lay) = CSng(editV3_5.Text)
                            Tmp_Ovha(5, lay) = CSng(editH3_5.Text)
                    End Select
                    ' With Tmp_nSprds = 5, this branch performs 50 value conversions and 5 layer
                    ' conversions in all, the most of any path through the method.
                    lay = CInt(Int(editLay4.Text))
                    Tmp_lnv(4) = lay
                    Select Case Tmp_nSprds
                        Case 1
                            Tmp_Ovva(1, lay) = CSng(editV4_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH4_1.Text)
                        Case 2
                            Tmp_Ovva(1, lay) = CSng(editV4_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH4_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV4_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH4_2.Text)
                        Case 3
                            Tmp_Ovva(1, lay) = CSng(editV4_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH4_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV4_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH4_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV4_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH4_3.Text)
                        Case 4
                            Tmp_Ovva(1, lay) = CSng(editV4_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH4_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV4_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH4_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV4_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH4_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV4_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH4_4.Text)
                        Case 5
                            Tmp_Ovva(1, lay) = CSng(editV4_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH4_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV4_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH4_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV4_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH4_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV4_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH4_4.Text)
                            Tmp_Ovva(5, lay) = CSng(editV4_5.Text)
                            Tmp_Ovha(5, lay) = CSng(editH4_5.Text)
                    End Select
                    ' This is the last layer box. With five layers and five spreads, this branch
                    ' writes up to 25 cells in each of Tmp_Ovva and Tmp_Ovha, five per layer.
                    lay = CInt(Int(editLay5.Text))
                    ' When Tmp_nv = 5, slot 5 is Tmp_lnv's upper bound, so this write stays inside
                    ' the array.
                    Tmp_lnv(5) = lay
                    ' At five spreads, this layer ends with editV5_5 and editH5_5, the last pair
                    ' in the grid. Only a pass that gets past that pair without an exception
                    ' reaches the close below.
                    Select Case Tmp_nSprds
                        Case 1
                            Tmp_Ovva(1, lay) = CSng(editV5_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH5_1.Text)
                        Case 2
                            Tmp_Ovva(1, lay) = CSng(editV5_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH5_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV5_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH5_2.Text)
                        Case 3
                            Tmp_Ovva(1, lay) = CSng(editV5_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH5_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV5_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH5_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV5_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH5_3.Text)
                        Case 4
                            Tmp_Ovva(1, lay) = CSng(editV5_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH5_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV5_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH5_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV5_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH5_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV5_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH5_4.Text)
                        Case 5
                            Tmp_Ovva(1, lay) = CSng(editV5_1.Text)
                            Tmp_Ovha(1, lay) = CSng(editH5_1.Text)
                            Tmp_Ovva(2, lay) = CSng(editV5_2.Text)
                            Tmp_Ovha(2, lay) = CSng(editH5_2.Text)
                            Tmp_Ovva(3, lay) = CSng(editV5_3.Text)
                            Tmp_Ovha(3, lay) = CSng(editH5_3.Text)
                            Tmp_Ovva(4, lay) = CSng(editV5_4.Text)
                            Tmp_Ovha(4, lay) = CSng(editH5_4.Text)
                            Tmp_Ovva(5, lay) = CSng(editV5_5.Text)
                            ' If editH5_5 fails, Tmp_Ovva(5, lay) already holds the new vertical
                            ' value while Tmp_Ovha(5, lay) stays 0. It is the only unmatched cell
                            ' pair in that partial result.
                            Tmp_Ovha(5, lay) = CSng(editH5_5.Text)
                    End Select
            End Select
            ' Reached only when every conversion and every array index above succeeded, so closing
            ' means the whole set was stored.
            Me.Close()
        Catch ex As Exception
            ' Every exception lands here, whether it comes from a bad number, an out-of-range
            ' layer or an overflow. The message appends the runtime text so the user can tell
            ' which kind occurred. The dialog stays open so the entry can be corrected and Accept
            ' pressed again, which rebuilds all three arrays from scratch.
            MessageBox.Show("Error checking input data!" + vbCrLf + ex.Message, "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
