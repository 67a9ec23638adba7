<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelSpreads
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
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Friend WithEvents cmdAccept As System.Windows.Forms.Button
	Friend WithEvents optSprd1 As System.Windows.Forms.RadioButton
    Friend WithEvents optSprd2 As System.Windows.Forms.RadioButton
    Friend WithEvents optSprd3 As System.Windows.Forms.RadioButton
    Friend WithEvents optSprd4 As System.Windows.Forms.RadioButton
    Friend WithEvents optSprd5 As System.Windows.Forms.RadioButton
    Public WithEvents gbOptions As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdAccept = New System.Windows.Forms.Button
        Me.gbOptions = New System.Windows.Forms.GroupBox
        Me.optSprd5 = New System.Windows.Forms.RadioButton
        Me.optSprd4 = New System.Windows.Forms.RadioButton
        Me.optSprd3 = New System.Windows.Forms.RadioButton
        Me.optSprd2 = New System.Windows.Forms.RadioButton
        Me.optSprd1 = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(127, 224)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(60, 25)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdAccept
        '
        Me.cmdAccept.Location = New System.Drawing.Point(43, 224)
        Me.cmdAccept.Name = "cmdAccept"
        Me.cmdAccept.Size = New System.Drawing.Size(60, 25)
        Me.cmdAccept.TabIndex = 3
        Me.cmdAccept.Text = "&Accept"
        '
        'gbOptions
        '
        Me.gbOptions.BackColor = System.Drawing.SystemColors.Control
        Me.gbOptions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbOptions.Location = New System.Drawing.Point(59, 24)
        Me.gbOptions.Name = "gbOptions"
        Me.gbOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbOptions.Size = New System.Drawing.Size(113, 176)
        Me.gbOptions.TabIndex = 5
        Me.gbOptions.TabStop = False
        '
        'optSprd5
        '
        Me.optSprd5.Location = New System.Drawing.Point(16, 136)
        Me.optSprd5.Name = "optSprd5"
        Me.optSprd5.Size = New System.Drawing.Size(73, 18)
        Me.optSprd5.TabIndex = 14
        Me.optSprd5.Text = "Spread #5"
        '
        'optSprd4
        '
        Me.optSprd4.Location = New System.Drawing.Point(16, 107)
        Me.optSprd4.Name = "optSprd4"
        Me.optSprd4.Size = New System.Drawing.Size(73, 18)
        Me.optSprd4.TabIndex = 13
        Me.optSprd4.Text = "Spread #4"
        '
        'optSprd3
        '
        Me.optSprd3.Location = New System.Drawing.Point(16, 78)
        Me.optSprd3.Name = "optSprd3"
        Me.optSprd3.Size = New System.Drawing.Size(73, 18)
        Me.optSprd3.TabIndex = 12
        Me.optSprd3.Text = "Spread #3"
        '
        'optSprd2
        '
        Me.optSprd2.Location = New System.Drawing.Point(16, 49)
        Me.optSprd2.Name = "optSprd2"
        Me.optSprd2.Size = New System.Drawing.Size(73, 18)
        Me.optSprd2.TabIndex = 11
        Me.optSprd2.Text = "Spread #2"
        '
        'optSprd1
        '
        Me.optSprd1.Location = New System.Drawing.Point(16, 20)
        Me.optSprd1.Name = "optSprd1"
        Me.optSprd1.Size = New System.Drawing.Size(73, 18)
        Me.optSprd1.TabIndex = 10
        Me.optSprd1.Text = "Spread #1"
        '
        'frmSelSpreads
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(231, 280)
        Me.ControlBox = False
        Me.Controls.Add(Me.gbOptions)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdAccept)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSelSpreads"
        Me.Text = "Select Spread for Layer Assignments"
        Me.ResumeLayout(False)

    End Sub

End Class
