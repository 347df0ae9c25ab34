#Region "frmCompte"

Partial Public Class frmCompte
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' WithEvents is required for Handles clauses to bind this button's events.
    ''' </summary>
    Friend WithEvents cmdImprimerLiaisonCompte As VELRELIA.ControlsLook.TS_BoutonPrint

End Class

#End Region
