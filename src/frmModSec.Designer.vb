<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModSec
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents picGeoSec As System.Windows.Forms.PictureBox
    Public WithEvents lblRev As System.Windows.Forms.Label
    Public WithEvents lblFor As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents PageSetupDialog As System.Windows.Forms.PageSetupDialog
    
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.picGeoSec = New System.Windows.Forms.PictureBox
        Me.lblRev = New System.Windows.Forms.Label
        Me.lblFor = New System.Windows.Forms.Label
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.PrintDialog = New System.Windows.Forms.PrintDialog
        Me.PrintDoc = New System.Drawing.Printing.PrintDocument
        Me.PageSetupDialog = New System.Windows.Forms.PageSetupDialog
        Me.SuspendLayout()
        '
        'picGeoSec
        '
        Me.picGeoSec.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.picGeoSec.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picGeoSec.Location = New System.Drawing.Point(113, 66)
        Me.picGeoSec.Name = "picGeoSec"
        Me.picGeoSec.Size = New System.Drawing.Size(627, 387)
        Me.picGeoSec.TabIndex = 9
        Me.picGeoSec.TabStop = False
        '
        'lblRev
        '
        Me.lblRev.BackColor = System.Drawing.Color.Transparent
        Me.lblRev.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRev.Font = New System.Drawing.Font("Arial", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRev.ForeColor = System.Drawing.Color.Blue
        Me.lblRev.Location = New System.Drawing.Point(680, 27)
        Me.lblRev.Name = "lblRev"
        Me.lblRev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRev.Size = New System.Drawing.Size(115, 16)
        Me.lblRev.TabIndex = 8
        Me.lblRev.Text = "Reverse End"
        Me.lblRev.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFor
        '
        Me.lblFor.BackColor = System.Drawing.Color.Transparent
        Me.lblFor.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFor.Font = New System.Drawing.Font("Arial", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFor.ForeColor = System.Drawing.Color.Blue
        Me.lblFor.Location = New System.Drawing.Point(59, 27)
        Me.lblFor.Name = "lblFor"
        Me.lblFor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFor.Size = New System.Drawing.Size(113, 16)
        Me.lblFor.TabIndex = 7
        Me.lblFor.Text = "Forward End"
        Me.lblFor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(438, 530)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(60, 25)
        Me.cmdClose.TabIndex = 11
        Me.cmdClose.Text = "&Close"
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(355, 530)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(60, 25)
        Me.cmdPrint.TabIndex = 10
        Me.cmdPrint.Text = "&Print"
        '
        'frmModSec
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(853, 590)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.picGeoSec)
        Me.Controls.Add(Me.lblRev)
        Me.Controls.Add(Me.lblFor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmModSec"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Results of SIP Run:  Model Seismic Section"
        Me.ResumeLayout(False)

    End Sub
End Class
