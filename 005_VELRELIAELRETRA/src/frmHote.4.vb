#Region "Imports"
Imports VELRELIA.Data
Imports VELRELIA.Data.Alerte
Imports VELRELIA.Data.Theme
Imports VELRELIA.Data.DemandeRemboursement

Imports VELRELIA.Compta

Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook

Imports VELRELIA.Validation
Imports VELRELIA.Affichage
Imports VELRELIA.Data.Tools.Data
Imports VELRELIA.Data.OptionTraitement

Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Data.Tools
Imports VELRELIA.Data.Paiement
Imports VELRELIA.Data.AppelPmt
Imports VELRELIA.Data.Identite
Imports VELRELIA.Data.RIB
Imports VELRELIA.ELRETRA.Lib
Imports VELRELIA.Data.PPV
Imports VELRELIA.Data.FicheCommentaire
Imports VELRELIA.Data.Evenement
Imports VELRELIA.Forms.Divers
Imports VELRELIA.Etiquette
Imports VELRELIA.Data.EvenementCPS
Imports VELRELIA.Message.Message
Imports VELRELIA.Passe.Passe
Imports VELRELIA.Passe
Imports VELRELIA.Etiquette.Etiquette
Imports VELRELIA.Data.PPRD
Imports VELRELIA.Email
Imports VELRELIA.Conversion

Imports VELRELIA.Data.Tiers
Imports VELRELIA.Message

#End Region


Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS
#Region "Déclaration-Attributs"
#End Region


End Class
