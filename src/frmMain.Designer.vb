<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cmdDataEntry As System.Windows.Forms.Button
    Friend WithEvents cmdPlotTD As System.Windows.Forms.Button
    Friend WithEvents cmdRunSIP As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdDataEntry = New System.Windows.Forms.Button
        Me.cmdPlotTD = New System.Windows.Forms.Button
        Me.cmdRunSIP = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmdDataEntry
        '
        Me.cmdDataEntry.Location = New System.Drawing.Point(40, 24)
        Me.cmdDataEntry.Name = "cmdDataEntry"
        Me.cmdDataEntry.Size = New System.Drawing.Size(200, 30)
        Me.cmdDataEntry.TabIndex = 0
        Me.cmdDataEntry.Text = "&Data Entry"
        '
        'cmdPlotTD
        '
        Me.cmdPlotTD.Location = New System.Drawing.Point(40, 66)
        Me.cmdPlotTD.Name = "cmdPlotTD"
        Me.cmdPlotTD.Size = New System.Drawing.Size(200, 30)
        Me.cmdPlotTD.TabIndex = 1
        Me.cmdPlotTD.Text = "&Plot Time-Distance Curves"
        '
        'cmdRunSIP
        '
        Me.cmdRunSIP.Location = New System.Drawing.Point(40, 108)
        Me.cmdRunSIP.Name = "cmdRunSIP"
        Me.cmdRunSIP.Size = New System.Drawing.Size(200, 30)
        Me.cmdRunSIP.TabIndex = 2
        Me.cmdRunSIP.Text = "&Run SIP"
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(40, 150)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(200, 30)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.Text = "E&xit"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(280, 206)
        Me.Controls.Add(Me.cmdDataEntry)
        Me.Controls.Add(Me.cmdPlotTD)
        Me.Controls.Add(Me.cmdRunSIP)
        Me.Controls.Add(Me.cmdExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SRIM"
        Me.ResumeLayout(False)

    End Sub

End Class
