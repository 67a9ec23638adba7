' Designer-side declarations for a Windows Forms data-input dialog: the constructor runs the base
' Form setup, then InitializeComponent, and Dispose frees the component container before handing
' off to the base class.
Option Strict Off
Option Explicit On

Partial Public Class frmDataInput
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        ' The base Form must be constructed before InitializeComponent sets properties on it.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, not during
        ' finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs for both values of disposing so the base form always frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls; the labels are Public while the text
    ''' boxes and buttons are Friend, so only the labels are reachable from other assemblies.
    ''' </summary>
    Public WithEvents lblescale As System.Windows.Forms.Label
    Public WithEvents lblxscale As System.Windows.Forms.Label
    Public WithEvents lbltscale As System.Windows.Forms.Label
    Friend WithEvents editescale As System.Windows.Forms.TextBox
    Friend WithEvents editxscale As System.Windows.Forms.TextBox
    Friend WithEvents edittscale As System.Windows.Forms.TextBox
    Friend WithEvents frameScales As System.Windows.Forms.GroupBox
    Public WithEvents lblSlope As System.Windows.Forms.Label
    Public WithEvents lblIntcpt As System.Windows.Forms.Label
    Public WithEvents lblSlimit As System.Windows.Forms.Label
    Public WithEvents lblTlimit As System.Windows.Forms.Label
    Friend WithEvents editSlope As System.Windows.Forms.TextBox
    Friend WithEvents editIntcpt As System.Windows.Forms.TextBox
    Friend WithEvents editSlimit As System.Windows.Forms.TextBox
    Friend WithEvents editTlimit As System.Windows.Forms.TextBox
    Friend WithEvents frameEquConst As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents tabInput As System.Windows.Forms.TabControl
    Friend WithEvents cmdAccept As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

#End Region

End Class
