Partial Class frmPlotTD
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

    Friend WithEvents picTD As System.Windows.Forms.PictureBox
    Friend WithEvents lblFor As System.Windows.Forms.Label
    Friend WithEvents lblRev As System.Windows.Forms.Label
    Friend WithEvents cmdReplot As System.Windows.Forms.Button
    Friend WithEvents cmdResults As System.Windows.Forms.Button
    Friend WithEvents cmdSelLay As System.Windows.Forms.Button
    Friend WithEvents cmdRegress As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents panGeoStatus As System.Windows.Forms.Panel
    Friend WithEvents panSprdNum As System.Windows.Forms.Panel
    Friend WithEvents panGeoNum As System.Windows.Forms.Panel
    Friend WithEvents panOffset As System.Windows.Forms.Panel
    Friend WithEvents panArrTime As System.Windows.Forms.Panel
    Friend WithEvents panLayerNum As System.Windows.Forms.Panel
    Friend WithEvents lblGeoStatus As System.Windows.Forms.Label
    Friend WithEvents editOffset As System.Windows.Forms.TextBox
    Friend WithEvents editTime As System.Windows.Forms.TextBox
    Friend WithEvents editLayNum As System.Windows.Forms.TextBox
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents lblSprdNum As System.Windows.Forms.Label
    Friend WithEvents lblGeoNum As System.Windows.Forms.Label
    Friend WithEvents lblOffset As System.Windows.Forms.Label
    Friend WithEvents lblArrTime As System.Windows.Forms.Label
    Friend WithEvents lblLayerNum As System.Windows.Forms.Label
    Friend WithEvents PageSetupDialog As System.Windows.Forms.PageSetupDialog
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.picTD = New System.Windows.Forms.PictureBox
        Me.lblFor = New System.Windows.Forms.Label
        Me.lblRev = New System.Windows.Forms.Label
        Me.cmdSelLay = New System.Windows.Forms.Button
        Me.cmdReplot = New System.Windows.Forms.Button
        Me.cmdRegress = New System.Windows.Forms.Button
        Me.cmdResults = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.panGeoStatus = New System.Windows.Forms.Panel
        Me.lblGeoStatus = New System.Windows.Forms.Label
        Me.panSprdNum = New System.Windows.Forms.Panel
        Me.lblSprdNum = New System.Windows.Forms.Label
        Me.panGeoNum = New System.Windows.Forms.Panel
        Me.lblGeoNum = New System.Windows.Forms.Label
        Me.panOffset = New System.Windows.Forms.Panel
        Me.editOffset = New System.Windows.Forms.TextBox
        Me.lblOffset = New System.Windows.Forms.Label
        Me.panArrTime = New System.Windows.Forms.Panel
        Me.editTime = New System.Windows.Forms.TextBox
        Me.lblArrTime = New System.Windows.Forms.Label
        Me.panLayerNum = New System.Windows.Forms.Panel
        Me.editLayNum = New System.Windows.Forms.TextBox
        Me.lblLayerNum = New System.Windows.Forms.Label
        Me.PrintDialog = New System.Windows.Forms.PrintDialog
        Me.PrintDoc = New System.Drawing.Printing.PrintDocument
        Me.PageSetupDialog = New System.Windows.Forms.PageSetupDialog
        Me.panGeoStatus.SuspendLayout()
        Me.panSprdNum.SuspendLayout()
        Me.panGeoNum.SuspendLayout()
        Me.panOffset.SuspendLayout()
        Me.panArrTime.SuspendLayout()
        Me.panLayerNum.SuspendLayout()
        Me.SuspendLayout()
        '
        'picTD
        '
        Me.picTD.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(192, Byte))
        Me.picTD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picTD.Cursor = System.Windows.Forms.Cursors.Cross
        Me.picTD.Location = New System.Drawing.Point(169, 82)
        Me.picTD.Name = "picTD"
        Me.picTD.Size = New System.Drawing.Size(722, 407)
        Me.picTD.TabIndex = 0
        Me.picTD.TabStop = False
        '
        'lblFor
        '
        Me.lblFor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFor.ForeColor = System.Drawing.Color.Blue
        Me.lblFor.Location = New System.Drawing.Point(124, 47)
        Me.lblFor.Name = "lblFor"
        Me.lblFor.Size = New System.Drawing.Size(95, 20)
        Me.lblFor.TabIndex = 1
        Me.lblFor.Text = "Forward"
        Me.lblFor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRev
        '
        Me.lblRev.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRev.ForeColor = System.Drawing.Color.Blue
        Me.lblRev.Location = New System.Drawing.Point(836, 47)
        Me.lblRev.Name = "lblRev"
        Me.lblRev.Size = New System.Drawing.Size(95, 20)
        Me.lblRev.TabIndex = 2
        Me.lblRev.Text = "Reverse"
        Me.lblRev.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdSelLay
        '
        Me.cmdSelLay.Location = New System.Drawing.Point(170, 596)
        Me.cmdSelLay.Name = "cmdSelLay"
        Me.cmdSelLay.Size = New System.Drawing.Size(119, 25)
        Me.cmdSelLay.TabIndex = 3
        Me.cmdSelLay.Text = "&Select Layers"
        '
        'cmdReplot
        '
        Me.cmdReplot.Location = New System.Drawing.Point(322, 596)
        Me.cmdReplot.Name = "cmdReplot"
        Me.cmdReplot.Size = New System.Drawing.Size(119, 25)
        Me.cmdReplot.TabIndex = 4
        Me.cmdReplot.Text = "&Replot Curve"
        '
        'cmdRegress
        '
        Me.cmdRegress.Location = New System.Drawing.Point(474, 596)
        Me.cmdRegress.Name = "cmdRegress"
        Me.cmdRegress.Size = New System.Drawing.Size(119, 25)
        Me.cmdRegress.TabIndex = 5
        Me.cmdRegress.Text = "&Linear Regression"
        '
        'cmdResults
        '
        Me.cmdResults.Enabled = False
        Me.cmdResults.Location = New System.Drawing.Point(626, 596)
        Me.cmdResults.Name = "cmdResults"
        Me.cmdResults.Size = New System.Drawing.Size(119, 25)
        Me.cmdResults.TabIndex = 6
        Me.cmdResults.Text = "&Regression Results"
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(778, 596)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(119, 25)
        Me.cmdPrint.TabIndex = 7
        Me.cmdPrint.Text = "&Print Curve"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(503, 654)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(60, 25)
        Me.cmdClose.TabIndex = 8
        Me.cmdClose.Text = "&Close"
        '
        'panGeoStatus
        '
        Me.panGeoStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panGeoStatus.Controls.Add(Me.lblGeoStatus)
        Me.panGeoStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panGeoStatus.Location = New System.Drawing.Point(0, 788)
        Me.panGeoStatus.Name = "panGeoStatus"
        Me.panGeoStatus.Size = New System.Drawing.Size(1061, 29)
        Me.panGeoStatus.TabIndex = 9
        '
        'lblGeoStatus
        '
        Me.lblGeoStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeoStatus.Location = New System.Drawing.Point(137, 3)
        Me.lblGeoStatus.Name = "lblGeoStatus"
        Me.lblGeoStatus.Size = New System.Drawing.Size(783, 18)
        Me.lblGeoStatus.TabIndex = 0
        Me.lblGeoStatus.Text = "Use cross-hair to locate geophone position; click the RIGHT mouse button to edit " & _
            "time, offset, and/or layer number"
        Me.lblGeoStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panSprdNum
        '
        Me.panSprdNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panSprdNum.Controls.Add(Me.lblSprdNum)
        Me.panSprdNum.Location = New System.Drawing.Point(5, 754)
        Me.panSprdNum.Name = "panSprdNum"
        Me.panSprdNum.Size = New System.Drawing.Size(172, 29)
        Me.panSprdNum.TabIndex = 10
        Me.panSprdNum.Visible = False
        '
        'lblSprdNum
        '
        Me.lblSprdNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSprdNum.Location = New System.Drawing.Point(4, 4)
        Me.lblSprdNum.Name = "lblSprdNum"
        Me.lblSprdNum.Size = New System.Drawing.Size(153, 16)
        Me.lblSprdNum.TabIndex = 0
        Me.lblSprdNum.Text = " Spread No:"
        '
        'panGeoNum
        '
        Me.panGeoNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panGeoNum.Controls.Add(Me.lblGeoNum)
        Me.panGeoNum.Location = New System.Drawing.Point(189, 754)
        Me.panGeoNum.Name = "panGeoNum"
        Me.panGeoNum.Size = New System.Drawing.Size(188, 29)
        Me.panGeoNum.TabIndex = 11
        Me.panGeoNum.Visible = False
        '
        'lblGeoNum
        '
        Me.lblGeoNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeoNum.Location = New System.Drawing.Point(4, 4)
        Me.lblGeoNum.Name = "lblGeoNum"
        Me.lblGeoNum.Size = New System.Drawing.Size(160, 16)
        Me.lblGeoNum.TabIndex = 0
        Me.lblGeoNum.Text = "Geophone No:"
        '
        'panOffset
        '
        Me.panOffset.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panOffset.Controls.Add(Me.editOffset)
        Me.panOffset.Controls.Add(Me.lblOffset)
        Me.panOffset.Location = New System.Drawing.Point(398, 758)
        Me.panOffset.Name = "panOffset"
        Me.panOffset.Size = New System.Drawing.Size(201, 29)
        Me.panOffset.TabIndex = 12
        Me.panOffset.Visible = False
        '
        'editOffset
        '
        Me.editOffset.Location = New System.Drawing.Point(54, 2)
        Me.editOffset.Name = "editOffset"
        Me.editOffset.Size = New System.Drawing.Size(75, 20)
        Me.editOffset.TabIndex = 1
        Me.editOffset.Text = ""
        Me.editOffset.Visible = False
        '
        'lblOffset
        '
        Me.lblOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOffset.Location = New System.Drawing.Point(3, 4)
        Me.lblOffset.Name = "lblOffset"
        Me.lblOffset.Size = New System.Drawing.Size(53, 16)
        Me.lblOffset.TabIndex = 0
        Me.lblOffset.Text = "Offset:"
        '
        'panArrTime
        '
        Me.panArrTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panArrTime.Controls.Add(Me.editTime)
        Me.panArrTime.Controls.Add(Me.lblArrTime)
        Me.panArrTime.Location = New System.Drawing.Point(606, 758)
        Me.panArrTime.Name = "panArrTime"
        Me.panArrTime.Size = New System.Drawing.Size(240, 29)
        Me.panArrTime.TabIndex = 13
        Me.panArrTime.Visible = False
        '
        'editTime
        '
        Me.editTime.Location = New System.Drawing.Point(90, 2)
        Me.editTime.Name = "editTime"
        Me.editTime.Size = New System.Drawing.Size(66, 20)
        Me.editTime.TabIndex = 1
        Me.editTime.Text = ""
        Me.editTime.Visible = False
        '
        'lblArrTime
        '
        Me.lblArrTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArrTime.Location = New System.Drawing.Point(3, 4)
        Me.lblArrTime.Name = "lblArrTime"
        Me.lblArrTime.Size = New System.Drawing.Size(85, 16)
        Me.lblArrTime.TabIndex = 0
        Me.lblArrTime.Text = "Arrival Time:"
        '
        'panLayerNum
        '
        Me.panLayerNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panLayerNum.Controls.Add(Me.editLayNum)
        Me.panLayerNum.Controls.Add(Me.lblLayerNum)
        Me.panLayerNum.Location = New System.Drawing.Point(853, 756)
        Me.panLayerNum.Name = "panLayerNum"
        Me.panLayerNum.Size = New System.Drawing.Size(206, 29)
        Me.panLayerNum.TabIndex = 14
        Me.panLayerNum.Visible = False
        '
        'editLayNum
        '
        Me.editLayNum.Location = New System.Drawing.Point(76, 2)
        Me.editLayNum.Name = "editLayNum"
        Me.editLayNum.Size = New System.Drawing.Size(39, 20)
        Me.editLayNum.TabIndex = 1
        Me.editLayNum.Text = ""
        Me.editLayNum.Visible = False
        '
        'lblLayerNum
        '
        Me.lblLayerNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayerNum.Location = New System.Drawing.Point(3, 4)
        Me.lblLayerNum.Name = "lblLayerNum"
        Me.lblLayerNum.Size = New System.Drawing.Size(73, 16)
        Me.lblLayerNum.TabIndex = 0
        Me.lblLayerNum.Text = "Layer No:"
        '
        'frmPlotTD
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1061, 817)
        Me.Controls.Add(Me.panLayerNum)
        Me.Controls.Add(Me.panArrTime)
        Me.Controls.Add(Me.panOffset)
        Me.Controls.Add(Me.panGeoNum)
        Me.Controls.Add(Me.panSprdNum)
        Me.Controls.Add(Me.panGeoStatus)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdResults)
        Me.Controls.Add(Me.cmdRegress)
        Me.Controls.Add(Me.cmdReplot)
        Me.Controls.Add(Me.cmdSelLay)
        Me.Controls.Add(Me.lblRev)
        Me.Controls.Add(Me.lblFor)
        Me.Controls.Add(Me.picTD)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPlotTD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Time-Distance Curve:"
        Me.panGeoStatus.ResumeLayout(False)
        Me.panSprdNum.ResumeLayout(False)
        Me.panGeoNum.ResumeLayout(False)
        Me.panOffset.ResumeLayout(False)
        Me.panArrTime.ResumeLayout(False)
        Me.panLayerNum.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
