' Lets the user choose which shots of up to five spreads to plot, and records each choice as 1 or
' 0 in the shared SelSprds array, indexed (spread, shot). Load builds seven disabled checkboxes in
' each of the five spread frames and zeroes SelSprds. The first Activated then enables frames 1 to
' nSprds and labels and enables the first nShts boxes of each from ShtSym. The all-spreads box
' ticks those boxes and fills SelSprds, while Accept rebuilds SelSprds from the box states and
' Cancel zeroes it and sets ChkErr. A box's position in its frame's Controls collection is its
' shot number, so Load must run before Activated and the order boxes are added decides which box
' is which shot.
Option Strict Off
Option Explicit On
''' <summary>
''' BoxesReady is the only field of its own; nSprds, nShts, ShtSym, MAXSPREADS, MAXSHOTS, SelSprds
''' and ChkErr are used here but not declared in this class, so they are state shared with the rest
''' of the program.
''' </summary>
Public Class frmSelPlot
    ''' <summary>
    ''' Runs before the first Activated, so the boxes exist by the time Activated labels them. The
    ''' five loops are identical except for the frame they fill, and each frame gets its own seven
    ''' new controls.
    ''' </summary>
    Private Sub frmSelPlot_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'the initial load for this form makes the 1-5 frames with 7 checkboxes each...
        'so that it is equal for each spreadsheet, the selection values should be
        'equal to columns, rows
        Dim ChckBox As System.Windows.Forms.CheckBox
        Dim i As Integer
        ' Vertical step between boxes. With topDpth starting at 24, the seven boxes sit at y = 24,
        ' 49, 74, 99, 124, 149 and 174 inside their frame, all at x = 14.
        Dim vSpd As Integer = 25
        Dim leftDist As Integer = 14
        Dim topDpth As Integer = 24
        ' Only seven boxes are made per frame, so this form can show or tick at most seven shots
        ' for any one spread.
        For i = 0 To 6
            ' A fresh CheckBox on each pass; reusing one instance would move a single control
            ' instead of adding seven.
            ChckBox = New CheckBox
            'For this case, the y coordinates go from 1,1 to n,7. That is, 1,1; 1,2; ... 1,7
            'With Individual checkbox - create and place element
            ' Set size of control
            ChckBox.Size = New System.Drawing.Size(67, 17)
            ' Set location of control
            ChckBox.Location = New Point((leftDist), (topDpth))
            topDpth = topDpth + vSpd
            ' Boxes start disabled and labelled NA. Only Activated turns on the boxes that map to
            ' a real shot, so every box past nShts stays greyed out.
            ChckBox.Text = "NA"
            ChckBox.Enabled = False
            ChckBox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            ' Add Control To Form
            Me.frameSprd1.Controls.Add(ChckBox)
        Next i
        ' Reset so each frame's column starts at the same top offset; without it the second
        ' frame's boxes would continue from y = 199, below the first frame's last box.
        topDpth = 24
        For i = 0 To 6
            ChckBox = New CheckBox
            'For this case, the y coordinates go from 1,1 to n,7. That is, 1,1; 1,2; ... 1,7
            'With Individual checkbox - create and place element
            ' Set size of control
            ChckBox.Size = New System.Drawing.Size(67, 17)
            ' Set location of control
            ChckBox.Location = New Point((leftDist), (topDpth))
            topDpth = topDpth + vSpd
            ChckBox.Text = "NA"
            ChckBox.Enabled = False
            ChckBox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            ' Add Control To Form
            Me.frameSprd2.Controls.Add(ChckBox)
        Next i
        topDpth = 24
        For i = 0 To 6
            ChckBox = New CheckBox
            'For this case, the y coordinates go from 1,1 to n,7. That is, 1,1; 1,2; ... 1,7
            'With Individual checkbox - create and place element
            ' Set size of control
            ChckBox.Size = New System.Drawing.Size(67, 17)
            ' Set location of control
            ChckBox.Location = New Point((leftDist), (topDpth))
            topDpth = topDpth + vSpd
            ChckBox.Text = "NA"
            ChckBox.Enabled = False
            ChckBox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            ' Add Control To Form
            Me.frameSprd3.Controls.Add(ChckBox)
        Next i
        topDpth = 24
        For i = 0 To 6
            ChckBox = New CheckBox
            'For this case, the y coordinates go from 1,1 to n,7. That is, 1,1; 1,2; ... 1,7
            'With Individual checkbox - create and place element
            ' Set size of control
            ChckBox.Size = New System.Drawing.Size(67, 17)
            ' Set location of control
            ChckBox.Location = New Point((leftDist), (topDpth))
            topDpth = topDpth + vSpd
            ChckBox.Text = "NA"
            ChckBox.Enabled = False
            ChckBox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            ' Add Control To Form
            Me.frameSprd4.Controls.Add(ChckBox)
        Next i
        topDpth = 24
        ' Frame 5 is filled even when there are fewer spreads. Its boxes stay NA and disabled
        ' until nSprds reaches 5.
        For i = 0 To 6
            ChckBox = New CheckBox
            'For this case, the y coordinates go from 1,1 to n,7. That is, 1,1; 1,2; ... 1,7
            'With Individual checkbox - create and place element
            ' Set size of control
            ChckBox.Size = New System.Drawing.Size(67, 17)
            ' Set location of control
            ChckBox.Location = New Point((leftDist), (topDpth))
            topDpth = topDpth + vSpd
            ChckBox.Text = "NA"
            ChckBox.Enabled = False
            ChckBox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            ' Add Control To Form
            Me.frameSprd5.Controls.Add(ChckBox)
        Next i

        ' ReDim without Preserve throws away earlier picks, so every run of Load starts from an
        ' empty selection. The bounds are upper bounds, so row 0 and column 0 also exist; every
        ' handler here indexes spreads and shots from 1.
        ReDim SelSprds(MAXSPREADS, MAXSHOTS)

        Dim x As Integer, y As Integer

        ' Outer index is the spread and inner index the shot, matching the (spread, shot) order
        ' used by Accept, Cancel and the all-spreads box.
        For y = 1 To MAXSPREADS
            For x = 1 To MAXSHOTS
                SelSprds(y, x) = 0
            Next x
        Next y

    End Sub
    ' Set once the first activation has readied the boxes.
    Private BoxesReady As Boolean
    ''' <summary>
    ''' Runs on the first activation of the form only, so the picks survive a message box or a
    ''' switch to another window. It enables the frames and resets the check state and label of
    ''' every shot it covers.
    ''' </summary>
    Private Sub frmSelPlot_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Dim x As Integer
        Dim Mycontrol As Control
        If BoxesReady Then Exit Sub
        BoxesReady = True
        ' Case n enables frames 1 to n and readies their boxes. An nSprds outside 1 to 5 matches
        ' no case, so every frame and box stays disabled.
        Select Case nSprds
            Case 1
                'went with hard coding because spreads are not likely to cahnge much
                frameSprd1.Enabled = True
                ' x counts every control in the frame, not only checkboxes. It equals the shot
                ' number only while the frame holds just the seven boxes added by Load, in their
                ' add order.
                x = 0
                For Each Mycontrol In frameSprd1.Controls
                    x = x + 1
                    ' Example: with nShts(1) = 3, the top three boxes become shots 1 to 3,
                    ' labelled from ShtSym(1,1), ShtSym(2,1) and ShtSym(3,1); boxes 4 to 7 stay NA
                    ' and disabled. ShtSym takes (shot, spread), the reverse of SelSprds.
                    If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(1) Then
                        ' 0 is CheckState.Unchecked. Option Strict Off lets the integer be
                        ' assigned directly.
                        DirectCast(Mycontrol, CheckBox).CheckState = 0
                        DirectCast(Mycontrol, CheckBox).Text = "Shot " & ShtSym(x, 1)
                        DirectCast(Mycontrol, CheckBox).Enabled = True
                    End If
                Next

            ' Each later case repeats the frame-1 block for one more frame, passing the frame
            ' number as both the nShts index and the ShtSym column.
            Case 2
                frameSprd1.Enabled = True
                frameSprd2.Enabled = True
                x = 0
                For Each Mycontrol In frameSprd1.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(1) Then
                        DirectCast(Mycontrol, CheckBox).CheckState = 0
                        DirectCast(Mycontrol, CheckBox).Text = "Shot " & ShtSym(x, 1)
                        DirectCast(Mycontrol, CheckBox).Enabled = True
                    End If
                Next
                ' x must go back to 0 for each frame so that frame's boxes number from shot 1
                ' again.
                x = 0
                For Each Mycontrol In frameSprd2.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(2) Then
                        DirectCast(Mycontrol, CheckBox).CheckState = 0
                        DirectCast(Mycontrol, CheckBox).Text = "Shot " & ShtSym(x, 2)
                        DirectCast(Mycontrol, CheckBox).Enabled = True
                    End If
                Next
            Case 3
                frameSprd1.Enabled = True
                frameSprd2.Enabled = True
                frameSprd3.Enabled = True
                x = 0
                For Each Mycontrol In frameSprd1.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(1) Then
                        DirectCast(Mycontrol, CheckBox).CheckState = 0
                        DirectCast(Mycontrol, CheckBox).Text = "Shot " & ShtSym(x, 1)
                        DirectCast(Mycontrol, CheckBox).Enabled = True
                    End If
                Next

                x = 0
                For Each Mycontrol In frameSprd2.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(2) Then
                        DirectCast(Mycontrol, CheckBox).CheckState = 0
                        DirectCast(Mycontrol, CheckBox).Text = "Shot " & ShtSym(x, 2)
                        DirectCast(Mycontrol, CheckBox).Enabled = True
                    End If
                Next

                x = 0
                For Each Mycontrol In frameSprd3.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(3) Then
                        DirectCast(Mycontrol, CheckBox).CheckState = 0
                        DirectCast(Mycontrol, CheckBox).Text = "Shot " & ShtSym(x, 3)
                        DirectCast(Mycontrol, CheckBox).Enabled = True
                    End If
                Next
            ' Four spreads: frames 1 to 4 are enabled and frame 5 keeps its NA boxes.
            Case 4
                frameSprd1.Enabled = True
                frameSprd2.Enabled = True
                frameSprd3.Enabled = True
                frameSprd4.Enabled = True

                x = 0
                For Each Mycontrol In frameSprd1.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(1) Then
                        DirectCast(Mycontrol, CheckBox).CheckState = 0
                        DirectCast(Mycontrol, CheckBox).Text = "Shot " & ShtSym(x, 1)
                        DirectCast(Mycontrol, CheckBox).Enabled = True
                    End If
                Next

                x = 0
                For Each Mycontrol In frameSprd2.Controls
                    x = x + 1

                    If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(2) Then
                        DirectCast(Mycontrol, CheckBox).CheckState = 0
                        DirectCast(Mycontrol, CheckBox).Text = "Shot " & ShtSym(x, 2)
                        DirectCast(Mycontrol, CheckBox).Enabled = True
                    End If
                Next

                x = 0
                For Each Mycontrol In frameSprd3.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(3) Then
                        DirectCast(Mycontrol, CheckBox).CheckState = 0
                        DirectCast(Mycontrol, CheckBox).Text = "Shot " & ShtSym(x, 3)
                        DirectCast(Mycontrol, CheckBox).Enabled = True
                    End If
                Next

                x = 0
                For Each Mycontrol In frameSprd4.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(4) Then
                        DirectCast(Mycontrol, CheckBox).CheckState = 0
                        DirectCast(Mycontrol, CheckBox).Text = "Shot " & ShtSym(x, 4)
                        DirectCast(Mycontrol, CheckBox).Enabled = True
                    End If
                Next

            ' Five spreads uses every frame built by Load.
            Case 5
                frameSprd1.Enabled = True
                frameSprd2.Enabled = True
                frameSprd3.Enabled = True
                frameSprd4.Enabled = True
                frameSprd5.Enabled = True

                x = 0
                For Each Mycontrol In frameSprd1.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(1) Then
                        DirectCast(Mycontrol, CheckBox).CheckState = 0
                        DirectCast(Mycontrol, CheckBox).Text = "Shot " & ShtSym(x, 1)
                        DirectCast(Mycontrol, CheckBox).Enabled = True
                    End If
                Next

                x = 0
                For Each Mycontrol In frameSprd2.Controls
                    x = x + 1

                    If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(2) Then
                        DirectCast(Mycontrol, CheckBox).CheckState = 0
                        DirectCast(Mycontrol, CheckBox).Text = "Shot " & ShtSym(x, 2)
                        DirectCast(Mycontrol, CheckBox).Enabled = True
                    End If
                Next

                x = 0
                For Each Mycontrol In frameSprd3.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(3) Then
                        DirectCast(Mycontrol, CheckBox).CheckState = 0
                        DirectCast(Mycontrol, CheckBox).Text = "Shot " & ShtSym(x, 3)
                        DirectCast(Mycontrol, CheckBox).Enabled = True
                    End If
                Next

                x = 0
                For Each Mycontrol In frameSprd4.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(4) Then
                        DirectCast(Mycontrol, CheckBox).CheckState = 0
                        DirectCast(Mycontrol, CheckBox).Text = "Shot " & ShtSym(x, 4)
                        DirectCast(Mycontrol, CheckBox).Enabled = True
                    End If
                Next

                x = 0
                For Each Mycontrol In frameSprd5.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(5) Then
                        DirectCast(Mycontrol, CheckBox).CheckState = 0
                        DirectCast(Mycontrol, CheckBox).Text = "Shot " & ShtSym(x, 5)
                        DirectCast(Mycontrol, CheckBox).Enabled = True
                    End If
                Next

        End Select

    End Sub

    ''' <summary>
    ''' Reads frames 1 to nSprds only, so SelSprds rows of inactive spreads keep what Load or an
    ''' earlier pass left. Within an active frame it writes every box, not only the first nShts,
    ''' which puts 0 in the disabled slots past the real shots.
    ''' </summary>
    Private Sub cmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccept.Click
        'only those shots with a check are pushed to the SelSprds array.

        Dim x As Integer
        Dim Mycontrol As Control
        'for populating the SelSprds array
        Select Case nSprds
            Case 1
                ' x is the box's position in the frame and is used directly as the shot column of
                ' SelSprds.
                x = 0
                For Each Mycontrol In frameSprd1.Controls
                    x = x + 1
                    ' A ticked box writes 1 and an unticked one 0, so a shot unticked after the
                    ' all box was checked is not plotted.
                    If Mycontrol.GetType Is GetType(CheckBox) Then
                        If DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked Then
                            SelSprds(1, x) = 1
                        Else
                            SelSprds(1, x) = 0
                        End If
                    End If
                Next
            ' The remaining cases repeat that loop once per active frame, each frame writing its
            ' own SelSprds row.
            Case 2
                x = 0
                For Each Mycontrol In frameSprd1.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) Then
                        If DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked Then
                            SelSprds(1, x) = 1
                        Else
                            SelSprds(1, x) = 0
                        End If
                    End If
                Next

                x = 0
                For Each Mycontrol In frameSprd2.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) Then
                        If DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked Then
                            SelSprds(2, x) = 1
                        Else
                            SelSprds(2, x) = 0
                        End If
                    End If
                Next
            Case 3
                x = 0
                For Each Mycontrol In frameSprd1.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) Then
                        If DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked Then
                            SelSprds(1, x) = 1
                        Else
                            SelSprds(1, x) = 0
                        End If
                    End If
                Next

                x = 0
                For Each Mycontrol In frameSprd2.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) Then
                        If DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked Then
                            SelSprds(2, x) = 1
                        Else
                            SelSprds(2, x) = 0
                        End If
                    End If
                Next

                x = 0
                For Each Mycontrol In frameSprd3.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) Then
                        If DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked Then
                            SelSprds(3, x) = 1
                        Else
                            SelSprds(3, x) = 0
                        End If
                    End If
                Next

            ' Same pattern for four frames; row 5 of SelSprds is left untouched.
            Case 4
                x = 0
                For Each Mycontrol In frameSprd1.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) Then
                        If DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked Then
                            SelSprds(1, x) = 1
                        Else
                            SelSprds(1, x) = 0
                        End If
                    End If
                Next


                x = 0
                For Each Mycontrol In frameSprd2.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) Then
                        If DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked Then
                            SelSprds(2, x) = 1
                        Else
                            SelSprds(2, x) = 0
                        End If
                    End If
                Next
                x = 0
                For Each Mycontrol In frameSprd3.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) Then
                        If DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked Then
                            SelSprds(3, x) = 1
                        Else
                            SelSprds(3, x) = 0
                        End If
                    End If
                Next
                x = 0
                For Each Mycontrol In frameSprd4.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) Then
                        If DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked Then
                            SelSprds(4, x) = 1
                        Else
                            SelSprds(4, x) = 0
                        End If
                    End If
                Next
            Case 5
                x = 0
                For Each Mycontrol In frameSprd1.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) Then
                        If DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked Then
                            SelSprds(1, x) = 1
                        Else
                            SelSprds(1, x) = 0
                        End If
                    End If
                Next

                x = 0
                For Each Mycontrol In frameSprd2.Controls
                    x = x + 1

                    If Mycontrol.GetType Is GetType(CheckBox) Then
                        If DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked Then
                            SelSprds(2, x) = 1
                        Else
                            SelSprds(2, x) = 0
                        End If
                    End If
                Next
                x = 0
                For Each Mycontrol In frameSprd3.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) Then
                        If DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked Then
                            SelSprds(3, x) = 1
                        Else
                            SelSprds(3, x) = 0
                        End If
                    End If
                Next

                x = 0
                For Each Mycontrol In frameSprd4.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) Then
                        If DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked Then
                            SelSprds(4, x) = 1
                        Else
                            SelSprds(4, x) = 0
                        End If
                    End If
                Next

                x = 0
                For Each Mycontrol In frameSprd5.Controls
                    x = x + 1
                    If Mycontrol.GetType Is GetType(CheckBox) Then
                        If DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked Then
                            SelSprds(5, x) = 1
                        Else
                            SelSprds(5, x) = 0
                        End If
                    End If
                Next

        End Select

        ' The shared x is reused below as a tally of selected shots.
        Dim y As Integer, j As Integer


        ' Counts ones only within 1 to nShts(y) of each active spread, so zeros written for the NA
        ' slots never affect the result.
        x = 0
        For y = 1 To nSprds
            For j = 1 To nShts(y)

                ' Example: nSprds = 2, nShts(1) = 3, nShts(2) = 2, and only shot 2 of spread 1
                ' ticked gives SelSprds(1,2) = 1 and a tally of 1, so the form closes.
                If SelSprds(y, j) = 1 Then
                    x = x + 1

                End If
            Next j
        Next
        'above check was to see if the array is not filled.
        If x = 0 And chkAllSprds.CheckState = 0 Then
            ' Reached only when nothing is ticked and the all-spreads box is clear; the form stays
            ' open so the user can pick again or cancel. If the all box is ticked, the form closes
            ' even when every shot was later unticked and the tally is 0.
            MessageBox.Show("No spreads and/or shots have been selected to plot.", "Missing Selection", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' Closing here leaves ChkErr as it was; only Cancel sets it, so the flag is what
            ' separates the two ways out of the form.
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Clears only rows 1 to nSprds and, within each, columns 1 to nShts, so cells outside those
    ''' bounds keep whatever they held before.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        'clear out the SellSprds array
        Dim x As Short
        Dim y As Short
        For x = 1 To nSprds
            For y = 1 To nShts(x)
                SelSprds(x, y) = 0
            Next y
        Next x

        ' Set to 1 as the cancel signal; nothing in this class ever resets it.
        ChkErr = 1

        Me.Close()
    End Sub

    ''' <summary>
    ''' Ticking ticks the first nShts boxes of each active frame and fills the matching SelSprds
    ''' cells with 1. Clearing only zeroes SelSprds and leaves the individual boxes as they are, so
    ''' boxes still ticked are counted again when Accept rebuilds SelSprds from them.
    ''' </summary>
    Private Sub chkAllSprds_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllSprds.CheckedChanged
        'when selected check all of the check boxs in the active spreads
        'when cleared reset the selection array
        Dim Mycontrol As Control
        If chkAllSprds.Checked Then
            Dim x As Integer
            'it should check all of the active spread sheet checkboxes
            Select Case nSprds
                Case 1
                    x = 0
                    For Each Mycontrol In frameSprd1.Controls
                        x = x + 1
                        ' Same x <= nShts guard as Activated, so disabled NA boxes are never
                        ' ticked and Accept writes 0 for them.
                        If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(1) Then
                            DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked
                        End If
                    Next
                ' Later cases add one frame each, with the frame number as the nShts index.
                Case 2
                    x = 0
                    For Each Mycontrol In frameSprd1.Controls
                        x = x + 1
                        If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(1) Then
                            DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked
                        End If
                    Next
                    x = 0
                    For Each Mycontrol In frameSprd2.Controls
                        x = x + 1
                        If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(2) Then
                            DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked
                        End If
                    Next
                Case 3
                    x = 0
                    For Each Mycontrol In frameSprd1.Controls
                        x = x + 1
                        If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(1) Then
                            DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked
                        End If
                    Next
                    x = 0
                    For Each Mycontrol In frameSprd2.Controls
                        x = x + 1
                        If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(2) Then
                            DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked
                        End If
                    Next
                    x = 0
                    For Each Mycontrol In frameSprd3.Controls
                        x = x + 1
                        If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(3) Then
                            DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked
                        End If
                    Next
                Case 4
                    x = 0
                    For Each Mycontrol In frameSprd1.Controls
                        x = x + 1
                        If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(1) Then
                            DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked
                        End If
                    Next
                    x = 0
                    For Each Mycontrol In frameSprd2.Controls
                        x = x + 1
                        If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(2) Then
                            DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked
                        End If
                    Next
                    x = 0
                    For Each Mycontrol In frameSprd3.Controls
                        x = x + 1
                        If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(3) Then
                            DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked
                        End If
                    Next
                    x = 0
                    For Each Mycontrol In frameSprd4.Controls
                        x = x + 1
                        If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(4) Then
                            DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked
                        End If
                    Next
                ' Five spreads: every frame is walked, each limited by its own shot count.
                Case 5
                    x = 0
                    For Each Mycontrol In frameSprd1.Controls
                        x = x + 1
                        If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(1) Then
                            DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked
                        End If
                    Next

                    x = 0
                    For Each Mycontrol In frameSprd2.Controls
                        x = x + 1
                        If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(2) Then
                            DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked
                        End If
                    Next

                    x = 0
                    For Each Mycontrol In frameSprd3.Controls
                        x = x + 1
                        If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(3) Then
                            DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked
                        End If
                    Next

                    x = 0
                    For Each Mycontrol In frameSprd4.Controls
                        x = x + 1
                        If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(4) Then
                            DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked
                        End If
                    Next

                    x = 0
                    For Each Mycontrol In frameSprd5.Controls
                        x = x + 1
                        If Mycontrol.GetType Is GetType(CheckBox) And x <= nShts(5) Then
                            DirectCast(Mycontrol, CheckBox).CheckState = CheckState.Checked
                        End If
                    Next
            End Select
            ' SelSprds is set directly as well as through the boxes, so it holds the full pick
            ' even before Accept runs; Accept then overwrites the shown columns from the box
            ' states.
            Dim y As Short

            For y = 1 To nSprds
                Dim b As Short
                ' b runs to nShts(y) with no seven-box cap, so when a spread has more than seven
                ' shots the cells past column 7 also get 1 here, and Accept does not rewrite them.
                For b = 1 To nShts(y)
                    SelSprds(y, b) = 1
                Next b
            Next y
        Else
            Dim y As Short
            ' Zeroes exactly the cells the ticked branch set to 1. If no individual box remains
            ' ticked, Accept's tally is then 0 and it shows the missing-selection message.
            For y = 1 To nSprds
                Dim b As Short
                For b = 1 To nShts(y)
                    SelSprds(y, b) = 0
                Next b
            Next y
        End If

    End Sub

End Class
