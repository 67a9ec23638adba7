Option Strict Off
Option Explicit On
''' <summary>
''' Shown by Main while its timer runs; Main closes it before the main window opens.
''' </summary>
Public Class frmSplash
	Inherits System.Windows.Forms.Form
End Class
