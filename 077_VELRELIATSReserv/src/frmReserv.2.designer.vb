Imports System.Windows.Forms

' Nom de la class ou du module
Partial Public Class frmReserv
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents filterConvivesDebitesPenalises As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents filterSyntheseParBorne As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents triSyntheseParBorne As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents cboUsage As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents tabPageEdition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents triTentativesReservations As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterTentativesReservations As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents triDebitsRepasReservesNonConsommes As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterDebitsRepasReservesNonConsommes As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cmdSaisieRapide As Infragistics.Win.Misc.UltraButton

End Class
