Partial Public Class frmSipTD
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents picTD As System.Windows.Forms.PictureBox
    Public WithEvents lblTDTitle As System.Windows.Forms.Label
    Public WithEvents lblRev As System.Windows.Forms.Label
    Public WithEvents lblFor As System.Windows.Forms.Label
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents PageSetupDialog As System.Windows.Forms.PageSetupDialog
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.picTD = New System.Windows.Forms.PictureBox()
        Me.lblTDTitle = New System.Windows.Forms.Label()
        Me.lblRev = New System.Windows.Forms.Label()
        Me.lblFor = New System.Windows.Forms.Label()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.PrintDialog = New System.Windows.Forms.PrintDialog()
        Me.PrintDoc = New System.Drawing.Printing.PrintDocument()
        Me.PageSetupDialog = New System.Windows.Forms.PageSetupDialog()
        Me.SuspendLayout()
        '
        'picTD
        '
        Me.picTD.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.picTD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picTD.Cursor = System.Windows.Forms.Cursors.Default
        Me.picTD.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picTD.Location = New System.Drawing.Point(111, 101)
        Me.picTD.Name = "picTD"
        Me.picTD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picTD.Size = New System.Drawing.Size(597, 372)
        Me.picTD.TabIndex = 6
        Me.picTD.TabStop = False
        '
        'lblTDTitle
        '
        Me.lblTDTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTDTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTDTitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTDTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTDTitle.Location = New System.Drawing.Point(71, 34)
        Me.lblTDTitle.Name = "lblTDTitle"
        Me.lblTDTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTDTitle.Size = New System.Drawing.Size(676, 19)
        Me.lblTDTitle.TabIndex = 9
        Me.lblTDTitle.Text = "Datum Corrected Time-Distance Curve"
        Me.lblTDTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblRev
        '
        Me.lblRev.BackColor = System.Drawing.Color.Transparent
        Me.lblRev.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRev.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRev.ForeColor = System.Drawing.Color.Blue
        Me.lblRev.Location = New System.Drawing.Point(651, 72)
        Me.lblRev.Name = "lblRev"
        Me.lblRev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRev.Size = New System.Drawing.Size(107, 18)
        Me.lblRev.TabIndex = 8
        Me.lblRev.Text = "Reverse End"
        Me.lblRev.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFor
        '
        Me.lblFor.BackColor = System.Drawing.Color.Transparent
        Me.lblFor.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFor.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFor.ForeColor = System.Drawing.Color.Blue
        Me.lblFor.Location = New System.Drawing.Point(58, 72)
        Me.lblFor.Name = "lblFor"
        Me.lblFor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFor.Size = New System.Drawing.Size(110, 18)
        Me.lblFor.TabIndex = 7
        Me.lblFor.Text = "Forward End"
        Me.lblFor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(339, 580)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(60, 25)
        Me.cmdPrint.TabIndex = 10
        Me.cmdPrint.Text = "&Print"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(420, 580)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(60, 25)
        Me.cmdClose.TabIndex = 11
        Me.cmdClose.Text = "&Close"
        '
        'frmSipTD
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(818, 690)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.picTD)
        Me.Controls.Add(Me.lblTDTitle)
        Me.Controls.Add(Me.lblRev)
        Me.Controls.Add(Me.lblFor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSipTD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Results of SIP Run:  Time-Distance Curve"
        Me.ResumeLayout(False)

    End Sub

End Class
