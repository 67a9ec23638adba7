''' <summary>
''' Types a survey into Data Entry as a user does and accepts it: two spreads of three shot points and
''' a dozen geophones each, every value different between the spreads.
''' </summary>
Public Module DataEntryTestHelpers
    Public Const Shots As Integer = 3, Phones As Integer = 12

    ''' <summary>Text typed in column c of shot point j of spread k: symbol, type, then numbers; X increases.</summary>
    Public Function ShotText(ByVal k As Integer, ByVal j As Integer, ByVal c As Integer) As String
        Select Case c
            Case 0 : Return "S" & k & j
            Case 1 : Return Mid("FLR", j, 1)
            Case 3 : Return CStr(1000 * k + 55 * j)
            Case 8 : Return {"1", "0", "2"}(j - 1)
        End Select
        Return CStr(10 * k + c + j / 2)
    End Function

    ''' <summary>Text typed in column c of geophone i of spread k: elevation, X (increasing), Y, then time and layer per shot.</summary>
    Public Function GeoText(ByVal k As Integer, ByVal i As Integer, ByVal c As Integer) As String
        Select Case c
            Case 1 : Return CStr(1000 * k + 10 * i)
            Case 4, 6, 8 : Return CStr((i + c + k) Mod 2 + 1)
        End Select
        Return CStr(100 * k + 3 * i + c + 0.5)
    End Function

    ''' <summary>Spread k's control named name & k, on its own tab.</summary>
    Public Function SpreadControl(ByVal f As Form, ByVal name As String, ByVal k As Integer) As Object
        Return f.Controls.Find(name & k, True)(0)
    End Function

    ''' <summary>
    ''' Fills the General tab (nv override records), then each spread tab: its boxes, Activate Data Entry
    ''' Spreadsheets, and every cell of the grids it opened.
    ''' </summary>
    Public Sub TypeSurvey(ByVal f As frmInput, ByVal nv As Integer)
        Dim k, r, c As Integer
        f.txtProjTitle.Text = "Test line"
        f.editnSprds.Text = "2" : f.editMaxShts.Text = CStr(Shots) : f.editMaxPhns.Text = CStr(Phones)
        f.editnLay.Text = "2" : f.editNV.Text = CStr(nv) : f.editExit.Text = "6" : f.editiPlot.Text = "1"
        f.optMet.Checked = True
        For k = 1 To 2
            f.tabInput.SelectedIndex = k
            SpreadControl(f, "editSprdSym", k).Text = Chr(64 + k)
            SpreadControl(f, "editnShts", k).Text = CStr(Shots)
            SpreadControl(f, "editnPhns", k).Text = CStr(Phones)
            SpreadControl(f, "editXshft", k).Text = CStr(200 * (k - 1))
            SpreadControl(f, "cmdOpenGrids", k).PerformClick()
            Dim shot = SpreadControl(f, "sprdShot", k).Sheets(0), geo = SpreadControl(f, "sprdGeo", k).Sheets(0)
            ' A user types only into the cells the button opened.
            Assert.Equal({Shots, 9, Phones, 9}, New Integer() {shot.RowCount, shot.ColumnCount, geo.RowCount, geo.ColumnCount})
            For r = 1 To Shots
                For c = 0 To 8 : shot.Cells(r - 1, c).Text = ShotText(k, r, c) : Next
            Next
            For r = 1 To Phones
                For c = 0 To 8 : geo.Cells(r - 1, c).Text = GeoText(k, r, c) : Next
            Next
        Next
    End Sub

    ''' <summary>Types the survey (TypeSurvey), then clicks Accept, answering the dialogs it opens.</summary>
    Public Sub AcceptSurvey(ByVal f As frmInput, ByVal nv As Integer, ByVal ParamArray answers As Action(Of Form)())
        TypeSurvey(f, nv)
        Answering(Sub() f.cmdAccept.PerformClick(), answers)
    End Sub

    ''' <summary>Raises a control's event as Windows Forms does, through its protected On... method.</summary>
    Public Sub Raise(ByVal target As Control, ByVal method As String, ByVal args As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {args})
    End Sub

    Public Function RightClick() As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)
    End Function
End Module
