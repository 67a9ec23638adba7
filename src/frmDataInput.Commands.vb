Partial Public Class frmDataInput
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Checks the page-one counts in a fixed order and shows only the first failing check. The
    ''' allowed ranges are spreads 1-5, shot points 1-7, geophones 1-48 and layers 1-5.
    ''' </summary>
    Private Sub ReadPage1(ByRef Ret As Integer)
        Dim Message As String
        ' Ret is set to 0 before any test, so the caller receives 0 when all eight tests pass and
        ' 1 after the first failure. The value passed in by reference is always overwritten.
        Ret = 0
        ' Val reads only the leading number, so blank or non-numeric text gives 0 and falls into
        ' an invalid branch, while a fraction such as 2.5 passes.
        If Val(editnSprds.Text) > MAXSPREADS Then
            Message = "Number of spreads exceeds MAXIMUM allowed."
            MsgBox(Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Data Error")
            Ret = 1
        ElseIf Val(editnSprds.Text) < 1 Then
            Message = "An invalid number of spreads has been entered."
            MsgBox(Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Data Error")
            Ret = 1
        ElseIf Val(editMaxShts.Text) > MAXSHOTS Then
            Message = "Number of shot points exceeds MAXIMUM allowed."
            MsgBox(Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Data Error")
            Ret = 1
        ElseIf Val(editMaxShts.Text) < 1 Then
            Message = "An invalid number of shot points has been entered."
            MsgBox(Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Data Error")
            Ret = 1
        ElseIf Val(editMaxPhns.Text) > MAXPHONES Then
            Message = "Number of geophones exceeds MAXIMUM allowed."
            MsgBox(Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Data Error")
            Ret = 1
        ElseIf Val(editMaxPhns.Text) < 1 Then
            Message = "An invalid number of geophones has been entered."
            MsgBox(Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Data Error")
            Ret = 1
        ElseIf Val(editnLay.Text) > MAXLAYERS Then
            Message = "Number of layers exceeds MAXIMUM allowed."
            MsgBox(Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Data Error")
            Ret = 1
        ElseIf Val(editnLay.Text) < 1 Then
            Message = "An invalid number of layers has been entered."
            MsgBox(Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Data Error")
            Ret = 1
        End If
    End Sub

    ''' <summary>
    ''' Closes the form without calling ReadPage1, so no count on the page is checked on this path.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOpenGrids_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles cmdOpenGrids1.Click, cmdOpenGrids2.Click, cmdOpenGrids3.Click, cmdOpenGrids4.Click, cmdOpenGrids5.Click
        ' One handler serves all five spread buttons. The form and the pressed button are both
        ' passed on, so frmInput.OpenGrids receives the one of the five that raised the click.
        frmInput.OpenGrids(Me, sender)
        ' Runs after OpenGrids returns. It takes the count from the edit box through Val, not from
        ' nSprds, so text such as "3x" gives 3 and text that starts with no number gives 0.
        ResetSpreadControls(Val(editnSprds.Text))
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
        ' The list holds the labels of the page-one fields and of the per-spread fields, plus
        ' editMaxShts and chkXtrue. Each one passes itself and the mouse event to
        ' frmInput.FieldHelp.
        frmInput.FieldHelp(sender, e)
    End Sub


End Class
