''' <summary>
''' Drives the survey entry forms frmInput, frmDataInput and frmNVEnter by setting their controls
''' and clicking their buttons, then checks the global values they write (nSprds, nShts, the
''' override arrays, the unit suffixes) and what a later opening of a form shows. AcceptSurvey and
''' TypeSurvey type the survey, and AssertShowsSurvey compares both spread tabs against the same
''' ShotText and GeoText values, so a survey accepted once can be checked after the form is closed
''' and reopened. These values outlive each form and each test, so every test sets PrevDataInput,
''' and where it matters nSprds or the override arrays, before its first form opens.
''' </summary>
Public Class DataEntryTests
    ''' <summary>Checks that frmInput shows the survey AcceptSurvey typed, each spread its own values.</summary>
    Private Sub AssertShowsSurvey(ByVal f As frmInput)
        Dim k, r, c As Integer
        For k = 1 To 2
            ' Index k is spread k's tab (index 3 holds cmdOpenGrids3 in the activation test), so
            ' selecting it brings that spread's controls into view before they are read.
            f.tabInput.SelectedIndex = k
            ' Chr(64 + k) gives "A" for spread 1 and "B" for spread 2, the symbols expected on the
            ' two tabs.
            Assert.Equal(Chr(64 + k), SpreadControl(f, "editSprdSym", k).Text)
            ' Counts and shift are read back with Val, so the number is checked and not its text;
            ' the shift expected is 0 for spread 1 and 200 for spread 2.
            Assert.Equal(New Double() {Shots, Phones, 200 * (k - 1)}, {Val(SpreadControl(f, "editnShts", k).Text), Val(SpreadControl(f, "editnPhns", k).Text), Val(SpreadControl(f, "editXshft", k).Text)})
            Dim shot = SpreadControl(f, "sprdShot", k).Sheets(0), geo = SpreadControl(f, "sprdGeo", k).Sheets(0)
            ' The fourth shot column, index 3, must carry the header "X".
            Assert.Equal("X", shot.Columns(3).Label)
            For r = 1 To Shots
                For c = 0 To 8
                    ' Columns 0 and 1 must match as text; columns 2 to 8 go through Val, so "1500"
                    ' and "1500.0" both pass. Sheet rows start at 0 and survey rows at 1, hence r
                    ' - 1.
                    If c < 2 Then Assert.Equal(ShotText(k, r, c), shot.Cells(r - 1, c).Text) Else Assert.Equal(Val(ShotText(k, r, c)), Val(shot.Cells(r - 1, c).Text))
                Next
            Next
            For r = 1 To Phones
                ' Every geophone column is numeric, so all nine are compared through Val.
                For c = 0 To 8 : Assert.Equal(Val(GeoText(k, r, c)), Val(geo.Cells(r - 1, c).Text)) : Next
            Next
        Next
    End Sub

    <Fact>
    Public Sub TwoSpreadsTypedAndAcceptedReopenAsTyped()
        ' Both globals are reset so the main window does not start from values another test left
        ' behind.
        PrevDataInput = False
        nSprds = 0
        Using main As New frmMain
            main.Show()
            ' The first Data Entry click is expected to open frmInput, where the survey is typed
            ' and accepted.
            Answering(Sub() main.cmdDataEntry.PerformClick(), Expect(Of frmInput)(Sub(f) AcceptSurvey(f, 0)))
            ' After the accept, Run SIP is enabled in the main window that is still open.
            Assert.True(main.cmdRunSIP.Enabled)
            ' A second click must open frmInput again, now showing the accepted survey rather than
            ' a blank one.
            Answering(Sub() main.cmdDataEntry.PerformClick(), Expect(Of frmInput)(Sub(f)
                                                                                      AssertShowsSurvey(f)
                                                                                      f.Close()
                                                                                  End Sub))
        End Using
    End Sub

    <Fact>
    Public Sub OverrideVelocitiesAreAcceptedThroughTheirForm()
        PrevDataInput = False
        Using f As New frmInput
            f.Show()
            ' With 1 as its second argument, AcceptSurvey is expected to reach frmNVEnter, which
            ' this lambda fills and accepts.
            AcceptSurvey(f, 1, Expect(Of frmNVEnter)(Sub(d)
                                                          ' Only record 1's layer box and its first two layer
                                                          ' columns are open; a third layer column and record
                                                          ' 2 stay disabled.
                                                          Assert.Equal({True, True, False, False}, {d.editLay1.Enabled, d.editH1_2.Enabled, d.editV1_3.Enabled, d.editLay2.Enabled})
                                                          d.editLay1.Text = "2" : d.editV1_1.Text = "1500" : d.editH1_1.Text = "1600"
                                                          d.editV1_2.Text = "1700" : d.editH1_2.Text = "1800"
                                                          d.cmdAccept.PerformClick()
                                                      End Sub))
        End Using
        Assert.Equal(1, nv)
        Assert.Equal(2, lnv(1))
        ' Typed velocities are stored divided by 1000, so "1500" becomes 1.5. The second index is
        ' 2, the value typed in editLay1, not the record's position 1; the first index follows the
        ' _1 or _2 suffix of the box.
        Assert.Equal({1.5F, 1.6F, 1.7F, 1.8F}, {Ovva(1, 2), Ovha(1, 2), Ovva(2, 2), Ovha(2, 2)})
    End Sub

    <Fact>
    Public Sub CancelLeavesTheStoredSurvey()
        PrevDataInput = False
        Using f As New frmInput
            f.Show()
            ' The first form stores a survey for the third opening to compare against.
            AcceptSurvey(f, 0)
        End Using
        Using f As New frmInput
            f.Show()
            ' Count, symbol and one shot coordinate all change, so a Cancel that kept any of them
            ' would show up on the third opening.
            f.editnSprds.Text = "1"
            f.editSprdSym2.Text = "Z"
            f.sprdShot2.Sheets(0).Cells(0, 3).Text = "9999"
            f.cmdCancel.PerformClick()
            Assert.False(f.Visible)
        End Using
        Using f As New frmInput
            f.Show()
            ' The third form must still show the survey accepted in the first one.
            AssertShowsSurvey(f)
        End Using
    End Sub

    <Fact>
    Public Sub AcceptWithAnEmptyGeneralTabWarns()
        PrevDataInput = False
        ' A non-zero count is planted so the last assertion can show that a rejected accept leaves
        ' it alone.
        nSprds = 4
        Using f As New frmInput
            f.Show()
            ' With PrevDataInput cleared the general tab is empty, and the accept is expected to
            ' stop at this message.
            Answering(Sub() f.cmdAccept.PerformClick(), Message("An invalid number of spreads has been entered."))
            Assert.True(f.Visible)
        End Using
        Assert.Equal(4, nSprds)
    End Sub

    <Fact>
    Public Sub OutOfOrderCoordinatesAreWarnedInTheirOwnSpread()
        PrevDataInput = False
        Using f As New frmInput
            f.Show()
            TypeSurvey(f, 0)
            Dim shot = f.sprdShot2.Sheets(0), geo = f.sprdGeo2.Sheets(0)
            ' Row 3, column 1 of spread 2's geophone sheet is geophone 4's in-line coordinate;
            ' 2025 puts it out of order, and the message must name that geophone and spread.
            geo.Cells(3, 1).Text = "2025"
            Answering(Sub() f.cmdAccept.PerformClick(), Message("In line coordinate for geophone  4 in spread 2 is greater"))
            ' Restoring the typed value clears the geophone problem, so the next accept reaches
            ' the shot point check.
            geo.Cells(3, 1).Text = GeoText(2, 4, 1)
            ' Row 2 is spread 2's third shot point and column 3 its X coordinate, set to 2100 to
            ' break the order.
            shot.Cells(2, 3).Text = "2100"
            Answering(Sub() f.cmdAccept.PerformClick(), Message("shot point symbol S23 in spread 2 is greater"))
            Assert.True(f.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ASpreadCountPastItsMaximumIsWarnedAndAnEmptyOneIsNoError()
        PrevDataInput = False
        Using f As New frmInput
            f.Show()
            TypeSurvey(f, 0)
            ' A maximum one below the shot count makes spread 1 too large.
            f.editMaxShts.Text = CStr(Shots - 1)
            Answering(Sub() f.cmdAccept.PerformClick(), Message("spread 1 exceeds the maximum"))
            Assert.True(f.Visible)
            f.editMaxShts.Text = CStr(Shots)
            ' A blank shot count for spread 2 is read as 0, which the accept takes without a
            ' message.
            f.editnShts2.Text = ""
            ' No answers are given, so this accept is expected to open no dialog.
            Answering(Sub() f.cmdAccept.PerformClick())
        End Using
        Assert.Equal({Shots, 0}, {nShts(1), nShts(2)})
    End Sub

    <Fact>
    Public Sub RightClickOnACaptionShowsItsHelp()
        PrevDataInput = False
        Using f As New frmInput
            f.Show()
            ' Raise calls the label's protected OnMouseDown with a right-button press, which is
            ' expected to show its help text.
            Answering(Sub() Raise(f.lblMaxShts, "OnMouseDown", RightClick()), Message("1 to 7"))
        End Using
    End Sub

    <Fact>
    Public Sub HelpAnswersTheRightButtonOnlyAndSpreadTabsShareTheirTexts()
        PrevDataInput = False
        Using f As New frmInput
            f.Show()
            ' A left click is answered with nothing, so it must open no dialog.
            Answering(Sub() Raise(f.lblNV, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
            f.tabInput.SelectedIndex = 4
            ' Tab 4 is selected first so spread 4's shift label is on screen; its help is expected
            ' to carry the shift text of the spread tabs.
            Answering(Sub() Raise(f.lblXshft4, "OnMouseDown", RightClick()), Message("every shot point and geophone of this spread"))
        End Using
    End Sub

    <Fact>
    Public Sub ActivationShowsTheTabsOfTheSpreadsEntered()
        PrevDataInput = False
        Using f As New frmInput
            f.Show()
            f.editnSprds.Text = "3"
            ' Raising OnActivated after typing 3 makes the form lay out the spread tabs for that
            ' count.
            Raise(f, "OnActivated", EventArgs.Empty)
            f.tabInput.SelectedIndex = 3
            Assert.True(f.cmdOpenGrids3.Visible)
            f.tabInput.SelectedIndex = 4
            ' Spread 4 lies past the count of 3, so its open-grids button stays hidden.
            Assert.False(f.cmdOpenGrids4.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub WithoutOverridesTheOverrideArraysAreSizedAndEmpty()
        PrevDataInput = False
        ' Stale values, nv at 3 and Ovva unset, are planted so the assertions show the accept
        ' replaces both.
        nv = 3
        Ovva = Nothing
        Using f As New frmInput
            f.Show()
            AcceptSurvey(f, 0)
        End Using
        Assert.Equal(0, nv)
        ' With no override typed, Ovva's first bound and Ovha's second are both 2, and every Ovva
        ' entry is 0.
        Assert.Equal({2, 2}, {Ovva.GetUpperBound(0), Ovha.GetUpperBound(1)})
        Assert.True(Ovva.Cast(Of Single).All(Function(v) v = 0))
    End Sub

    <Fact>
    Public Sub EachOverrideRecordReadsItsOwnRowForEverySpread()
        PrevDataInput = False
        nSprds = 0
        Using f As New frmInput
            f.Show()
            ' Two records are typed, editLay1 = 1 and editLay2 = 2, each with a vertical and
            ' horizontal value for both layer columns.
            AcceptSurvey(f, 2, Expect(Of frmNVEnter)(Sub(d)
                                                          d.editLay1.Text = "1" : d.editV1_1.Text = "1" : d.editH1_1.Text = "2" : d.editV1_2.Text = "3" : d.editH1_2.Text = "4"
                                                          d.editLay2.Text = "2" : d.editV2_1.Text = "5" : d.editH2_1.Text = "6" : d.editV2_2.Text = "7" : d.editH2_2.Text = "8"
                                                          d.cmdAccept.PerformClick()
                                                      End Sub))
        End Using
        Assert.Equal({1, 2}, {lnv(1), lnv(2)})
        ' Values are kept divided by 1000, so each is scaled back and rounded by CInt to compare
        ' whole numbers: "5" is stored as 0.005 and comes back as 5.
        Assert.Equal({1, 2, 3, 4, 5, 6, 7, 8}, {Ovva(1, 1), Ovha(1, 1), Ovva(2, 1), Ovha(2, 1), Ovva(1, 2), Ovha(1, 2), Ovva(2, 2), Ovha(2, 2)}.Select(Function(v) CInt(v * 1000)))
    End Sub

    <Fact>
    Public Sub UnitsSetTheDistanceAndVelocitySuffixes()
        PrevDataInput = False
        Using f As New frmInput
            f.Show()
            AcceptSurvey(f, 0)
        End Using
        Assert.Equal({" m", " m/s"}, {Dlbl, Vlbl})
        Using f As New frmInput
            f.Show()
            ' The second form opens on the stored survey, so checking optEng and accepting again
            ' is enough to switch both suffixes to feet.
            f.optEng.Checked = True
            Answering(Sub() f.cmdAccept.PerformClick())
        End Using
        Assert.Equal({" ft", " ft/s"}, {Dlbl, Vlbl})
    End Sub

    <Fact>
    Public Sub TheOlderTwinOpensItsGridsAndShowsHelpThroughTheSameRoutines()
        PrevDataInput = False
        Using f As New frmDataInput
            f.Show()
            f.editnSprds.Text = "2" : f.editnShts2.Text = "3" : f.editnPhns2.Text = "12"
            ' Clicking cmdOpenGrids2 sizes spread 2's grids from the counts typed: 3 shot rows and
            ' 12 geophone rows, 9 columns each.
            Raise(f.cmdOpenGrids2, "OnClick", EventArgs.Empty)
            f.sprdShot2.Row = 0
            ' Row 0 is the header row in this grid, so row 0, column 4 reads the same "X" that
            ' frmInput's sheet has at column index 3.
            f.sprdShot2.Col = 4
            Assert.Equal({3, 9, 12, 9}, {f.sprdShot2.MaxRows, f.sprdShot2.MaxCols, f.sprdGeo2.MaxRows, f.sprdGeo2.MaxCols})
            Assert.Equal("X", f.sprdShot2.Text)
            ' Help for spread 3's shot-count label must also come up from a right-click.
            Answering(Sub() Raise(f.lblnShts3, "OnMouseDown", RightClick()), Message("Number of shot points of this spread"))
        End Using
    End Sub
End Class
