Option Strict Off
Option Explicit On
Partial Public Class frmRunSIP
    Inherits System.Windows.Forms.Form
    'frmRunSIP.vb - Allows the user to view a finished OUTPUT file.  Also prints the file
    ' and will bring up a plot of damage vs. range.

    '08/15/05 Adapted to .Net 2.0

    'copied from rsrimrp.bas   07/11/02


    'declare local variables
    Private krg(,,) As String, ibl As String, iast As String, iss As String, isq As String, iplus As String, iques As String, idash As String, icoln As String, ibee As String, ix As String
    Private il() As String, br2002 As String, begin As String, enter2 As String
    Private kn As Integer, jn As Integer, ln As Integer
    Private ip() As String, it() As String
    Private krs2(,,,) As String, kl(,) As Integer, kr(,) As Integer, ls(,) As Integer
    Private p(,,) As Single, d(,,) As Single, tr(,,) As Single, prg(,,) As Single
    Private erg(,,) As Single, trg(,,) As Single, dsg() As Single, tvg() As Single
    Private trs(,,) As Single, trp(,,) As Single, prs2(,,,) As Single, ers2(,,,) As Single
    Private zrsp() As Single, zrg(,) As Single, avvdd() As Single, es(,) As Single
    Private vreg() As Single, preg() As Single, vhob() As Single, phob() As Single
    Private bl() As Single, eg2(,,) As Single, es2(,,) As Single, pg2(,,) As Single
    Private ps2(,,) As Single, trs2(,,) As Single, xlim2 As Single, xsco2 As Single
    Private rad As Single, hv As Single, edif As Single, vv As Single, pt As Single
    Private big As Single, xlim1 As Single, tansg As Single, tg As Single, xc As Single
    Private v As Single, th As Single, t As Single, tc As Single, ts As Single
    Private vocosg As Single, z As Single, xd As Single
    Private irep As Integer, i1 As Integer, iover As Integer, ixit As Integer
    Private nixit As Integer, iz As Integer, iflag As Integer, xxshift() As Single
    Private xtuh(,) As Single, xtfudge(,) As Single, ja() As Integer, jb() As Integer
    Private jc(,) As Integer

#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents txtResults As System.Windows.Forms.RichTextBox
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cmdRun As System.Windows.Forms.Button
    Friend WithEvents cmdPltSec As System.Windows.Forms.Button
    Friend WithEvents cmdPltTD As System.Windows.Forms.Button

    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label
        Me.txtResults = New System.Windows.Forms.RichTextBox
        Me.cmdRun = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdPltTD = New System.Windows.Forms.Button
        Me.cmdPltSec = New System.Windows.Forms.Button
        Me.PrintDialog = New System.Windows.Forms.PrintDialog
        Me.PrintDoc = New System.Drawing.Printing.PrintDocument
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(49, 17)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(745, 16)
        Me.lblTitle.TabIndex = 6
        Me.lblTitle.Text = "SIP Run Results"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtResults
        '
        Me.txtResults.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResults.Location = New System.Drawing.Point(49, 48)
        Me.txtResults.Name = "txtResults"
        Me.txtResults.ReadOnly = True
        Me.txtResults.Size = New System.Drawing.Size(745, 516)
        Me.txtResults.TabIndex = 7
        Me.txtResults.Text = ""
        Me.txtResults.WordWrap = False
        '
        'cmdRun
        '
        Me.cmdRun.Location = New System.Drawing.Point(49, 589)
        Me.cmdRun.Name = "cmdRun"
        Me.cmdRun.Size = New System.Drawing.Size(132, 25)
        Me.cmdRun.TabIndex = 8
        Me.cmdRun.Text = "&Run SIP"
        '
        'cmdPrint
        '
        Me.cmdPrint.Enabled = False
        Me.cmdPrint.Location = New System.Drawing.Point(192, 589)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(132, 25)
        Me.cmdPrint.TabIndex = 9
        Me.cmdPrint.Text = "&Print Listing"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(391, 589)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(60, 25)
        Me.cmdClose.TabIndex = 10
        Me.cmdClose.Text = "&Close"
        '
        'cmdPltTD
        '
        Me.cmdPltTD.Enabled = False
        Me.cmdPltTD.Location = New System.Drawing.Point(519, 589)
        Me.cmdPltTD.Name = "cmdPltTD"
        Me.cmdPltTD.Size = New System.Drawing.Size(132, 25)
        Me.cmdPltTD.TabIndex = 11
        Me.cmdPltTD.Text = "Plot TD &Curve"
        '
        'cmdPltSec
        '
        Me.cmdPltSec.Enabled = False
        Me.cmdPltSec.Location = New System.Drawing.Point(662, 589)
        Me.cmdPltSec.Name = "cmdPltSec"
        Me.cmdPltSec.Size = New System.Drawing.Size(132, 25)
        Me.cmdPltSec.TabIndex = 12
        Me.cmdPltSec.Text = "Plot Seismic &Section"
        '
        'frmRunSIP
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(843, 641)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdPltSec, Me.cmdPltTD, Me.cmdClose, Me.cmdPrint, Me.cmdRun, Me.txtResults, Me.lblTitle})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRunSIP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Run SIP"
        Me.ResumeLayout(False)

    End Sub
#End Region 

    'Handles Loading the form
    Private Sub frmRunSIP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' OutputFileName is read once at load, so it must be set before the form is shown.
        lblTitle.Text = "SIP Run Results: File " & OutputFileName

    End Sub


    'Actually run the SIP solver
    Private Sub cmdRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRun.Click

        Dim inValue, Result As String

        Me.Cursor = Cursors.WaitCursor

        'Call the SIP generation procedure that directly writes to the OUT file
        SIP(OutputFileName)

        ' SIP reports failure through ChkErr; the flag is cleared here so the error does not carry
        ' over to later actions, and the file is not read.
        If ChkErr Then
            ChkErr = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'Open the output file for reading
        Dim fileNumber As Integer
        fileNumber = FreeFile()
        FileOpen(fileNumber, OutputFileName, OpenMode.Input)

        'Read until EOF
        Do Until EOF(fileNumber)
            inValue = LineInput(fileNumber)
            ' Every line, including the last, gets a CrLf. Result starts as Nothing, which
            ' concatenates as an empty string, so an empty file leaves the box empty.
            Result = Result & inValue & vbCrLf
        Loop

        FileClose(fileNumber)

        txtResults.Text = Result

        Me.Cursor = Cursors.Default
        ' Printing and plotting stay disabled until a run has filled the listing.
        cmdPrint.Enabled = True
        cmdPltTD.Enabled = True
        'Enable the plot ion section only if we are in sec-by-sec mode
        If Math.Abs(ExitPt) > 2 Then cmdPltSec.Enabled = True

        'Prevent the user from running SIP more than once
        cmdRun.Enabled = False

    End Sub

    'Handles Printing the SIP run results
    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        Dim strMessage As String, Choice As Integer

        'Let the use know what is about to happen
        strMessage = "To obtain the best results, the page orientation will be set to landscape and the page "
        strMessage = strMessage & "size will be set to 8.5 x 14 (legal size).  If your printer cannot accommodate these"
        strMessage = strMessage & "setting, you may cancel the print job.  Do you wish to continue?"
        Choice = MessageBox.Show(strMessage, "", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        'If we don't wish to continue, then return
        If Choice = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        PrintDoc.DefaultPageSettings.Landscape = True
        PrintDoc.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("Legal", 850, 1400)

        'Set the plot type
        PlotType = "TD"

        'Show the Axes dimension dialog to adjust the plot and permit printing
        Dim frmAxesDimForm As New frmAxesDim

        frmAxesDimForm.ShowDialog()

        'If we are cancelling, reset the chkerr flag and exit the sub
        If ChkErr Then
            ChkErr = False
            Exit Sub
        End If

        'Else we continue with the printing
        Try
            PrintDialog.AllowPrintToFile = False
            PrintDialog.AllowSelection = False
            PrintDialog.AllowSomePages = False
            ' A fresh PrinterSettings resets the dialog to the default printer on each print.
            PrintDialog.PrinterSettings = New System.Drawing.Printing.PrinterSettings

            Select Case PrintDialog.ShowDialog()
                Case Windows.Forms.DialogResult.OK
                    PrintDoc.PrinterSettings.PrinterName = PrintDialog.PrinterSettings.PrinterName
                    PrintDoc.PrinterSettings.Copies = PrintDialog.PrinterSettings.Copies
                    PrintDoc.Print()
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select

        Catch ex As Exception
            MessageBox.Show("Print operation failed!" & vbNewLine & ex.Message, "Printing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Exit Sub

    End Sub

    Private Sub PrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDoc.PrintPage
        Dim printFont As New Font("Courier New", 10, FontStyle.Regular)
        Dim intPrintableHeight, intPrintableWidth As Integer
        Dim intLeftMargin, intTopMargin As Integer
        Dim intTemp, nLinesPerPage As Integer
        Dim printRectF As RectangleF
        Dim format As StringFormat
        ' Static so the position survives between PrintPage calls for the pages of one job; it is
        ' reset to 0 after the last page so the next print starts at the top of the listing.
        Static intStartPosition As Integer

        'get the printable area of the page (taking into account page margins!!)
        With PrintDoc.DefaultPageSettings
            intPrintableHeight = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            intPrintableWidth = .PaperSize.Width - .Margins.Left - .Margins.Right
        End With
        intLeftMargin = PrintDoc.DefaultPageSettings.Margins.Left
        intTopMargin = PrintDoc.DefaultPageSettings.Margins.Top

        ' PaperSize is given in portrait terms, so the printable height and width are swapped for
        ' landscape. For example, legal paper (850 x 1400 hundredths of an inch) with 100 margins
        ' gives 650 wide by 1200 high, then 1200 wide by 650 high after the swap.
        If PrintDoc.DefaultPageSettings.Landscape = True Then
            intTemp = intPrintableHeight
            intPrintableHeight = intPrintableWidth
            intPrintableWidth = intTemp
        End If

        nLinesPerPage = intPrintableHeight / printFont.Height

        'create a rectangle object that represents the printable area on a page.
        printRectF = New RectangleF(intLeftMargin, intTopMargin, intPrintableWidth, intPrintableHeight)

        'create an object of the stringformat class to pass to MeasureString method to
        'calculate how many characters and lines will fit into the rectangle.
        format = New StringFormat(StringFormatFlags.LineLimit)

        Dim intLineCount, intNewStartPosition As Integer

        'Send the data to print
        e.Graphics.MeasureString(Mid(txtResults.Text, intStartPosition + 1), printFont, New SizeF(intPrintableWidth, intPrintableHeight), format, intNewStartPosition, intLineCount)
        e.Graphics.DrawString(Mid(txtResults.Text, intStartPosition + 1), printFont, System.Drawing.Brushes.Black, printRectF, format)
        ' Advance by what fitted on this page, so the next page resumes at the first character not
        ' yet drawn.
        intStartPosition += intNewStartPosition

        'If there is still more text left to be printed, then we have to print from where the
        'text has been left.
        If intStartPosition < txtResults.Text.Length Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            intStartPosition = 0
        End If
        printFont.Dispose()
        format.Dispose()

    End Sub

    'Handles plotting the SIP TD curve
    Private Sub cmdPltTD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPltTD.Click
        Dim frmSipTDForm As New frmSipTD

        frmSipTDForm.ShowDialog()
        Exit Sub

    End Sub

    'Handles plotting the SIP section-by-section report
    Private Sub cmdPltSec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPltSec.Click
        Dim frmModSecForm As New frmModSec

        frmModSecForm.ShowDialog()

    End Sub

    'Handles closing this form
    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub


End Class
