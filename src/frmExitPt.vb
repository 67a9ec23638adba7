''' <summary>
''' Collects a run's settings before computation: which spreads to compute, the exit point, the
''' print level and an output file. The option-button handlers record an exit point code in nexit
''' and set the shared iplot. The two print buttons set nprnt, and cmdSelFile stores the chosen path
''' in the shared OutputFileName. Load seeds each of these with a placeholder (99, -1, "*.out") that
''' cmdAccept treats as not yet chosen. Activated resizes SelRunSprds to nSprds and clears it;
''' Accept then validates, marks the chosen spreads with 1 and writes ExitPt, while Cancel sets
''' ChkErr to 1 instead.
''' </summary>
Public Class frmExitPt

    ''' <summary>
    ''' Exit point code from 0 to 6, set by the option buttons; 99 means none is chosen.
    ''' </summary>
    Dim nexit As Integer
    ''' <summary>
    ''' 1 for full printout, 0 for brief, and -1 until a print button has been chosen.
    ''' </summary>
    Dim nprnt As Integer

    Private Sub frmExitPt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Placeholder name that cmdAccept rejects in the same way as an empty name.
        OutputFileName = "*.out"
        nexit = 99
        nprnt = -1
    End Sub

    Private Sub frmExitPt_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Dim K As Integer

        ' ReDim without Preserve drops earlier selections; the array gets indices 0 to nSprds, and
        ' the code here uses only 1 to nSprds.
        ReDim SelRunSprds(nSprds)

        ' Centres the button pair: for a form width of 400 and a button width of 80, Accept sits
        ' at 400/2 - 100 = 100 and Cancel at 100 + 120 = 220, leaving a 40-unit gap between them.
        cmdAccept.Left = Me.Width / 2 - 1.25 * cmdAccept.Width
        cmdCancel.Left = cmdAccept.Left + 1.5 * cmdAccept.Width

        For K = 1 To nSprds
            SelRunSprds(K) = 0
        Next

        ' Enables one check box per spread, up to five; a count of 0 or more than 5 enables none
        ' of them here.
        Select Case nSprds
            Case 1
                chkSprds1.Enabled = True
            Case 2
                chkSprds1.Enabled = True
                chkSprds2.Enabled = True
            Case 3
                chkSprds1.Enabled = True
                chkSprds2.Enabled = True
                chkSprds3.Enabled = True
            Case 4
                chkSprds1.Enabled = True
                chkSprds2.Enabled = True
                chkSprds3.Enabled = True
                chkSprds4.Enabled = True
            Case 5
                chkSprds1.Enabled = True
                chkSprds2.Enabled = True
                chkSprds3.Enabled = True
                chkSprds4.Enabled = True
                chkSprds5.Enabled = True
        End Select
    End Sub

    Private Sub cmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccept.Click
        Dim K As Integer

        K = 0

        ' K counts the individually ticked spreads; a CheckState of 1 is Checked.
        If chkSprds1.CheckState = 1 Then K = K + 1
        If chkSprds2.CheckState = 1 Then K = K + 1
        If chkSprds3.CheckState = 1 Then K = K + 1
        If chkSprds4.CheckState = 1 Then K = K + 1
        If chkSprds5.CheckState = 1 Then K = K + 1


        ' Either the all-spreads box or at least one single box must be ticked before anything
        ' else is checked.
        If chkAllSprds.CheckState = 0 And K = 0 Then
            MessageBox.Show("Spreads to be computed have not been selected.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If nexit = 99 Then
            MessageBox.Show("Exit point has not been selected.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If nprnt < 0 Then
            MessageBox.Show("Print option has not been selected.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The all-spreads box marks every index from 1 to nSprds, not only the five that have
        ' boxes.
        If chkAllSprds.CheckState = 1 Then
            For K = 1 To nSprds
                SelRunSprds(K) = 1
            Next
        Else
            If chkSprds1.CheckState = 1 Then SelRunSprds(1) = 1
            If chkSprds2.CheckState = 1 Then SelRunSprds(2) = 1
            If chkSprds3.CheckState = 1 Then SelRunSprds(3) = 1
            If chkSprds4.CheckState = 1 Then SelRunSprds(4) = 1
            If chkSprds5.CheckState = 1 Then SelRunSprds(5) = 1
        End If


        ' The spread selections are already written by this point, so a rejected file name leaves
        ' them set in SelRunSprds.
        If OutputFileName = "*.out" Or OutputFileName = "" Then
            MessageBox.Show("Name of output file has not been selected.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' ExitPt carries the print choice in its sign, as SIP reads it: full keeps nexit, brief
        ' negates it. For example, one ray-tracing pass (4) with brief printout gives -4.
        If nprnt = 0 Then
            ExitPt = -nexit
        End If

        If nprnt = 1 Then
            ExitPt = nexit
        End If

        Me.Close()


    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closing this way leaves ExitPt unwritten, but SelRunSprds has already been zeroed by
        ' Activated.
        ChkErr = 1
        Me.Close()
    End Sub

    Private Sub chkAllSprds_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllSprds.CheckedChanged
        ' Ticking all-spreads clears the single boxes so they can't be counted as well; unticking
        ' it doesn't restore them.
        If chkAllSprds.CheckState = 1 Then
            chkSprds1.CheckState = 0
            chkSprds2.CheckState = 0
            chkSprds3.CheckState = 0
            chkSprds4.CheckState = 0
            chkSprds5.CheckState = 0
        End If
    End Sub

    ''' <summary>
    ''' Because the full and brief buttons form a pair, both handlers give nprnt the same value
    ''' whichever of them raises the event.
    ''' </summary>
    Private Sub optPrntFull_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPrntFull.CheckedChanged
        If optPrntFull.Checked Then
            nprnt = 1
        Else
            nprnt = 0
        End If
    End Sub

    Private Sub optPrntBrief_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPrntBrief.CheckedChanged
        If optPrntBrief.Checked Then
            nprnt = 0
        Else
            nprnt = 1
        End If
    End Sub

    Private Sub optDrawRaw_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDrawRaw.CheckedChanged
        ' Each exit option sets nexit and the shared iplot: optDrawRaw uses iplot 1, optTerrCorr
        ' uses 2 and the rest use 4. Unchecking resets nexit to 99.
        If optDrawRaw.Checked Then
            nexit = 0
            iplot = 1
        Else
            nexit = 99
        End If
    End Sub

    Private Sub optTerrCorr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTerrCorr.CheckedChanged
        If optTerrCorr.Checked Then
            nexit = 1
            iplot = 2
        Else
            nexit = 99
        End If
    End Sub

    Private Sub optDrawStripped_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDrawStripped.CheckedChanged
        If optDrawStripped.Checked Then
            nexit = 2
            iplot = 4
        Else
            nexit = 99
        End If
    End Sub

    Private Sub optTermDelayTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTermDelayTime.CheckedChanged
        If optTermDelayTime.Checked Then
            nexit = 3
            iplot = 4
        Else
            nexit = 99
        End If
    End Sub


    Private Sub optTerm1RayTrace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTerm1RayTrace.CheckedChanged
        If optTerm1RayTrace.Checked Then
            nexit = 4
            iplot = 4
        Else
            nexit = 99
        End If
    End Sub


    Private Sub optTerm2RayTrace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTerm2RayTrace.CheckedChanged
        If optTerm2RayTrace.Checked Then
            nexit = 5
            iplot = 4
        Else
            nexit = 99
        End If
    End Sub

    Private Sub optRunComp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRunComp.CheckedChanged
        If optRunComp.Checked Then
            nexit = 6
            iplot = 4
        Else
            nexit = 99
        End If
    End Sub

    Private Sub cmdSelFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelFile.Click
        Try

            With SaveFileDialog
                .Filter = "Output Files (*.out)|*.out|All Files (*.*)|*.*"
                .FilterIndex = 1

            End With

            ' If the dialog is cancelled, the previous OutputFileName is kept.
            If SaveFileDialog.ShowDialog() = DialogResult.OK Then  'opens the file dialog and proceeds if Ok was pressed

                OutputFileName = SaveFileDialog.FileName    'reads the filename with path

            End If
        Catch ex As Exception
            ' On failure, the error is reported and OutputFileName keeps its previous value.
            MessageBox.Show("Save file operation failed " & vbCrLf & ex.Message, "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
