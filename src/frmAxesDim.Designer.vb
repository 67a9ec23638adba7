<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAxesDim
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
    Friend WithEvents lblXAxis As System.Windows.Forms.Label
    Friend WithEvents editXAxis As System.Windows.Forms.TextBox
    Friend WithEvents lblYAxis As System.Windows.Forms.Label
    Friend WithEvents editYAxis As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblXAxis = New System.Windows.Forms.Label
        Me.editXAxis = New System.Windows.Forms.TextBox
        Me.lblYAxis = New System.Windows.Forms.Label
        Me.editYAxis = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblXAxis
        '
        Me.lblXAxis.Location = New System.Drawing.Point(16, 23)
        Me.lblXAxis.Name = "lblXAxis"
        Me.lblXAxis.Size = New System.Drawing.Size(180, 18)
        Me.lblXAxis.Text = "Distance axis length (inches):"
        '
        'editXAxis
        '
        Me.editXAxis.Location = New System.Drawing.Point(200, 20)
        Me.editXAxis.Name = "editXAxis"
        Me.editXAxis.Size = New System.Drawing.Size(60, 20)
        Me.editXAxis.TabIndex = 0
        '
        'lblYAxis
        '
        Me.lblYAxis.Location = New System.Drawing.Point(16, 53)
        Me.lblYAxis.Name = "lblYAxis"
        Me.lblYAxis.Size = New System.Drawing.Size(180, 18)
        Me.lblYAxis.Text = "Time axis length (inches):"
        '
        'editYAxis
        '
        Me.editYAxis.Location = New System.Drawing.Point(200, 50)
        Me.editYAxis.Name = "editYAxis"
        Me.editYAxis.Size = New System.Drawing.Size(60, 20)
        Me.editYAxis.TabIndex = 1
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(70, 90)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(60, 25)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(150, 90)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(60, 25)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmAxesDim
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(280, 130)
        Me.Controls.Add(Me.lblXAxis)
        Me.Controls.Add(Me.editXAxis)
        Me.Controls.Add(Me.lblYAxis)
        Me.Controls.Add(Me.editYAxis)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAxesDim"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Plot Axes Dimensions"
        Me.ResumeLayout(False)

    End Sub

End Class
