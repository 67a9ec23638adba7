Partial Class frmInput
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblGeoRecTitle5 As System.Windows.Forms.Label
    Friend WithEvents lblShtRecTitle5 As System.Windows.Forms.Label

    Friend WithEvents lblGeoRecTitle2 As System.Windows.Forms.Label
    Friend WithEvents lblShtRecTitle2 As System.Windows.Forms.Label

End Class
