' A Windows Forms input window that keeps its controls as fields: the constructor builds the base
' form and then calls InitializeComponent, and Dispose frees the component container before the
' base form cleans up.
Partial Public Class frmInput
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    Public Sub New()
        ' The base constructor runs first, so the form exists before InitializeComponent is
        ' called.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The container is disposed only on an explicit Dispose call, not during finalization,
            ' and the null check skips it when none was created.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Base cleanup runs whether or not disposing is set.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers for these controls be attached with Handles clauses.
    ''' </summary>
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents frameEquConst As System.Windows.Forms.GroupBox
    Friend WithEvents editTlimit As System.Windows.Forms.TextBox
    Friend WithEvents editSlimit As System.Windows.Forms.TextBox
    Friend WithEvents editIntcpt As System.Windows.Forms.TextBox
    Friend WithEvents editSlope As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These labels are Public, unlike the Friend text boxes, so code outside the assembly can
    ''' reach them.
    ''' </summary>
    Public WithEvents lblTlimit As System.Windows.Forms.Label
    Public WithEvents lblSlimit As System.Windows.Forms.Label
    Public WithEvents lblIntcpt As System.Windows.Forms.Label
    Public WithEvents lblSlope As System.Windows.Forms.Label
    Friend WithEvents frameScales As System.Windows.Forms.GroupBox
    Friend WithEvents edittscale As System.Windows.Forms.TextBox
    Friend WithEvents editxscale As System.Windows.Forms.TextBox
#End Region

End Class
