<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegResults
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
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdPrnt As System.Windows.Forms.Button
    Public WithEvents txtOut As System.Windows.Forms.TextBox
    Public WithEvents lblShot As System.Windows.Forms.Label
    Public WithEvents lblSprd As System.Windows.Forms.Label
    Public WithEvents lblCorr As System.Windows.Forms.Label
    Public WithEvents lblIntercept As System.Windows.Forms.Label
    Public WithEvents lblAppVel As System.Windows.Forms.Label
    Public WithEvents lblLay As System.Windows.Forms.Label
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDoc As System.Drawing.Printing.PrintDocument
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdPrnt = New System.Windows.Forms.Button
        Me.txtOut = New System.Windows.Forms.TextBox
        Me.lblShot = New System.Windows.Forms.Label
        Me.lblSprd = New System.Windows.Forms.Label
        Me.lblCorr = New System.Windows.Forms.Label
        Me.lblIntercept = New System.Windows.Forms.Label
        Me.lblAppVel = New System.Windows.Forms.Label
        Me.lblLay = New System.Windows.Forms.Label
        Me.PrintDialog = New System.Windows.Forms.PrintDialog
        Me.PrintDoc = New System.Drawing.Printing.PrintDocument
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(257, 376)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(53, 24)
        Me.cmdClose.TabIndex = 19
        Me.cmdClose.Text = "Close"
        '
        'cmdPrnt
        '
        Me.cmdPrnt.Location = New System.Drawing.Point(191, 376)
        Me.cmdPrnt.Name = "cmdPrnt"
        Me.cmdPrnt.Size = New System.Drawing.Size(53, 24)
        Me.cmdPrnt.TabIndex = 18
        Me.cmdPrnt.Text = "Print"
        '
        'txtOut
        '
        Me.txtOut.AcceptsReturn = True
        Me.txtOut.AutoSize = False
        Me.txtOut.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtOut.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOut.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOut.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOut.Location = New System.Drawing.Point(37, 49)
        Me.txtOut.MaxLength = 0
        Me.txtOut.Multiline = True
        Me.txtOut.Name = "txtOut"
        Me.txtOut.ReadOnly = True
        Me.txtOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOut.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOut.Size = New System.Drawing.Size(457, 306)
        Me.txtOut.TabIndex = 17
        Me.txtOut.TabStop = False
        Me.txtOut.Text = ""
        '
        'lblShot
        '
        Me.lblShot.BackColor = System.Drawing.Color.Transparent
        Me.lblShot.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblShot.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblShot.Location = New System.Drawing.Point(107, 33)
        Me.lblShot.Name = "lblShot"
        Me.lblShot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblShot.Size = New System.Drawing.Size(29, 13)
        Me.lblShot.TabIndex = 16
        Me.lblShot.Text = "Shot"
        Me.lblShot.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSprd
        '
        Me.lblSprd.BackColor = System.Drawing.SystemColors.Control
        Me.lblSprd.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSprd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSprd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSprd.Location = New System.Drawing.Point(46, 33)
        Me.lblSprd.Name = "lblSprd"
        Me.lblSprd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSprd.Size = New System.Drawing.Size(43, 13)
        Me.lblSprd.TabIndex = 15
        Me.lblSprd.Text = "Spread"
        Me.lblSprd.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCorr
        '
        Me.lblCorr.BackColor = System.Drawing.Color.Transparent
        Me.lblCorr.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCorr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCorr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCorr.Location = New System.Drawing.Point(402, 33)
        Me.lblCorr.Name = "lblCorr"
        Me.lblCorr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCorr.Size = New System.Drawing.Size(66, 13)
        Me.lblCorr.TabIndex = 14
        Me.lblCorr.Text = "Corr. Coeff."
        Me.lblCorr.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblIntercept
        '
        Me.lblIntercept.BackColor = System.Drawing.Color.Transparent
        Me.lblIntercept.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntercept.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntercept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntercept.Location = New System.Drawing.Point(309, 33)
        Me.lblIntercept.Name = "lblIntercept"
        Me.lblIntercept.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntercept.Size = New System.Drawing.Size(80, 13)
        Me.lblIntercept.TabIndex = 13
        Me.lblIntercept.Text = "Intercept (ms)"
        Me.lblIntercept.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAppVel
        '
        Me.lblAppVel.BackColor = System.Drawing.Color.Transparent
        Me.lblAppVel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAppVel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppVel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAppVel.Location = New System.Drawing.Point(203, 33)
        Me.lblAppVel.Name = "lblAppVel"
        Me.lblAppVel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAppVel.Size = New System.Drawing.Size(86, 13)
        Me.lblAppVel.TabIndex = 12
        Me.lblAppVel.Text = "App. Vel. (ft/s)"
        Me.lblAppVel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblLay
        '
        Me.lblLay.BackColor = System.Drawing.Color.Transparent
        Me.lblLay.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLay.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLay.Location = New System.Drawing.Point(152, 33)
        Me.lblLay.Name = "lblLay"
        Me.lblLay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLay.Size = New System.Drawing.Size(41, 16)
        Me.lblLay.TabIndex = 11
        Me.lblLay.Text = "Layer"
        Me.lblLay.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmRegResults
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(529, 437)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdClose, Me.cmdPrnt, Me.txtOut, Me.lblShot, Me.lblSprd, Me.lblCorr, Me.lblIntercept, Me.lblAppVel, Me.lblLay})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegResults"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Regression Analysis Results"
        Me.ResumeLayout(False)

    End Sub
End Class
