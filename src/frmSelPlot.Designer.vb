<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSelPlot
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAllSprds As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAccept As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents frameSprd5 As System.Windows.Forms.GroupBox
    Friend WithEvents frameSprd4 As System.Windows.Forms.GroupBox
    Friend WithEvents frameSprd3 As System.Windows.Forms.GroupBox
    Friend WithEvents frameSprd2 As System.Windows.Forms.GroupBox
    Friend WithEvents frameSprd1 As System.Windows.Forms.GroupBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.chkAllSprds = New System.Windows.Forms.CheckBox
        Me.frameSprd5 = New System.Windows.Forms.GroupBox
        Me.frameSprd4 = New System.Windows.Forms.GroupBox
        Me.frameSprd3 = New System.Windows.Forms.GroupBox
        Me.frameSprd2 = New System.Windows.Forms.GroupBox
        Me.frameSprd1 = New System.Windows.Forms.GroupBox
        Me.cmdAccept = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Controls.Add(Me.frameSprd5)
        Me.GroupBox1.Controls.Add(Me.frameSprd4)
        Me.GroupBox1.Controls.Add(Me.frameSprd3)
        Me.GroupBox1.Controls.Add(Me.frameSprd2)
        Me.GroupBox1.Controls.Add(Me.frameSprd1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(63, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(610, 373)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Spread and Shot Point"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.chkAllSprds)
        Me.GroupBox7.Location = New System.Drawing.Point(218, 280)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(175, 53)
        Me.GroupBox7.TabIndex = 5
        Me.GroupBox7.TabStop = False
        '
        'chkAllSprds
        '
        Me.chkAllSprds.Location = New System.Drawing.Point(35, 19)
        Me.chkAllSprds.Name = "chkAllSprds"
        Me.chkAllSprds.Size = New System.Drawing.Size(117, 21)
        Me.chkAllSprds.TabIndex = 0
        Me.chkAllSprds.Text = "Plot All Spreads"
        '
        'frameSprd5
        '
        Me.frameSprd5.Enabled = False
        Me.frameSprd5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameSprd5.Location = New System.Drawing.Point(482, 42)
        Me.frameSprd5.Name = "frameSprd5"
        Me.frameSprd5.Size = New System.Drawing.Size(95, 209)
        Me.frameSprd5.TabIndex = 4
        Me.frameSprd5.TabStop = False
        Me.frameSprd5.Text = "Spread #5"
        '
        'frameSprd4
        '
        Me.frameSprd4.Enabled = False
        Me.frameSprd4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameSprd4.Location = New System.Drawing.Point(370, 42)
        Me.frameSprd4.Name = "frameSprd4"
        Me.frameSprd4.Size = New System.Drawing.Size(95, 209)
        Me.frameSprd4.TabIndex = 3
        Me.frameSprd4.TabStop = False
        Me.frameSprd4.Text = "Spread #4"
        '
        'frameSprd3
        '
        Me.frameSprd3.Enabled = False
        Me.frameSprd3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameSprd3.Location = New System.Drawing.Point(258, 42)
        Me.frameSprd3.Name = "frameSprd3"
        Me.frameSprd3.Size = New System.Drawing.Size(95, 209)
        Me.frameSprd3.TabIndex = 2
        Me.frameSprd3.TabStop = False
        Me.frameSprd3.Text = "Spread #3"
        '
        'frameSprd2
        '
        Me.frameSprd2.Enabled = False
        Me.frameSprd2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameSprd2.Location = New System.Drawing.Point(146, 42)
        Me.frameSprd2.Name = "frameSprd2"
        Me.frameSprd2.Size = New System.Drawing.Size(95, 209)
        Me.frameSprd2.TabIndex = 1
        Me.frameSprd2.TabStop = False
        Me.frameSprd2.Text = "Spread #2"
        '
        'frameSprd1
        '
        Me.frameSprd1.Enabled = False
        Me.frameSprd1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameSprd1.Location = New System.Drawing.Point(34, 42)
        Me.frameSprd1.Name = "frameSprd1"
        Me.frameSprd1.Size = New System.Drawing.Size(95, 209)
        Me.frameSprd1.TabIndex = 0
        Me.frameSprd1.TabStop = False
        Me.frameSprd1.Text = "Spread #1"
        '
        'cmdAccept
        '
        Me.cmdAccept.Location = New System.Drawing.Point(297, 450)
        Me.cmdAccept.Name = "cmdAccept"
        Me.cmdAccept.Size = New System.Drawing.Size(60, 25)
        Me.cmdAccept.TabIndex = 1
        Me.cmdAccept.Text = "&Accept"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(379, 450)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(60, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmSelPlot
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(737, 514)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdAccept)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSelPlot"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Line Selection"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
