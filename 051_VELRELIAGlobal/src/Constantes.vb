''' <summary>
''' Gathers the program's shared constants: cafeteria meal time windows, grid column widths, payment
''' account codes, comma-separated application id lists, reserved negative ids for users and notes,
''' and RTF file suffixes. It holds no state. Every member is a Const, so its value is copied into
''' the code that uses it, and that code must be rebuilt after a change.
''' </summary>
Public Class Constantes

    ' ### Caféteria
    Public Const PDJ_DEBUT As Date = #5:00:00 AM#
    Public Const PDJ_FIN As Date = #9:59:00 AM#
    ''' <summary>
    ''' Consecutive meal windows overlap by 59 minutes. Breakfast runs from 5:00 to 9:59 and the
    ''' snack window opens at 9:00, so a time such as 9:30 lies in both ranges. Lunch, afternoon
    ''' snack and dinner repeat this pattern.
    ''' </summary>
    Public Const COLL_DEBUT As Date = #9:00:00 AM#
    Public Const COLL_FIN As Date = #10:59:00 AM#
    Public Const DEJ_DEBUT As Date = #10:00:00 AM#
    Public Const DEJ_FIN As Date = #3:59:00 PM#
    Public Const GOUT_DEBUT As Date = #3:00:00 PM#
    Public Const GOUT_FIN As Date = #5:59:00 PM#
    Public Const DIN_DEBUT As Date = #5:00:00 PM#
    Public Const DIN_FIN As Date = #10:59:00 PM#

    ' ### Global
    ''' <summary>
    ''' Error result of the Aide functions and default establishment id of CollectiviteEasilys.
    ''' </summary>
    Public Const UN_MOINS As Integer = -1
    Public Const Cte_Un As Integer = 1
    Public Const GRD_WIDTH_BORNE As Integer = 30
    Public Const GRD_WIDTH_APPLI As Integer = 80
    Public Const GRD_WIDTH_ELECOM As Integer = 90
    Public Const GRD_WIDTH_DATE As Integer = 75
    Public Const GRD_WIDTH_DATE_HEURE As Integer = 110
    Public Const GRD_WIDTH_USAGE As Integer = 120
    Public Const GRD_WIDTH_SELECT As Integer = 30
    ''' <summary>
    ''' Payment modes are small signed codes from -3 to 3, with -99 for a missing account. The
    ''' values -99 and -1 are also used by ID_USER_HYPER, UN_MOINS and ID_USER_ARCHIVE, so a value
    ''' only has meaning together with the kind of id it is compared against.
    ''' </summary>
    Public Const COMPTE_INEXISTANT As Integer = -99
    Public Const COMPTE_IMPAYE As Integer = -3
    Public Const COMPTE_PAIEMENT_EN_LIGNE As Integer = -2
    Public Const COMPTE_DISKTG As Integer = -1
    Public Const COMPTE_VIREMENT As Integer = 0
    Public Const COMPTE_ESPECE As Integer = 1
    Public Const COMPTE_CHEQUE_BANCAIRE As Integer = 2
    Public Const COMPTE_CARTE_BANCAIRE As Integer = 3
    Public Const CAFET_FAMILLE_PLATEAU As Integer = -1

    Public Const VERSION_BDD As Integer = 54
    Public Const VERSION_BDD_PATCH As Long = 1901011200 '(YYYYMMDDHH)
    Public Const VERSION_POSTGRESQL As String = "9.2"
    Public Const CJ As Integer = 65525

    ''' <summary>
    ''' Each list is a comma-and-space separated string of application ids, in a form that fits
    ''' straight into an SQL IN (...) clause. RESERVATION and AIDE share the same two ids, and every
    ''' list except the dedicated-accounts one contains 1 and 3.
    ''' </summary>
    Public Const LIST_APPLI_TARIF As String = "1, 3, 6, 8, 15"
    Public Const LIST_APPLI_OPPOSITION As String = "1, 3, 6, 8"
    Public Const LIST_APPLI_QUOTA As String = "1, 3, 5, 6, 8"
    Public Const LIST_APPLI_RESERVATION As String = "1, 3"
    Public Const LIST_APPLI_AIDE As String = "1, 3"
    Public Const LIST_APPLI_ACCES_PERMIS As String = "1, 2, 3, 6, 8"
    Public Const LIST_APPLI_COMPTES_DEDIES As String = "4, 11"

    Public Const MAX_DROPDOWN_ITEMS As Integer = 30
    Public Const MAIL_SAV As String = "sav@fournisseur.example"
    Public Const PAIEMENT_WEB_PASSE_PRIVE As String = "Mot de passe privé"
    Public Const MSG_TAILLE_MAX As Integer = 1000

    ' ### Opérateur
    Public Const NOM_USER_HYPER As String = "HYPER"
    Public Const ID_USER_HYPER As Integer = -99
    Public Const ID_USER_ADMIN As Integer = 1
    Public Const ID_USER_ARCHIVE As Integer = -1
    Public Const START_ARCHIVE As Integer = 2

    ' ### Note
    Public Const ID_NOTE_ARCHIVE As Integer = -1
    ''' <summary>
    ''' System note ids run down from -1 to -6 without a gap, one per kind of automatic entry, so
    ''' each value must stay unique within this block.
    ''' </summary>
    Public Const ID_NOTE_BACKUPONLINE_ECHEC As Integer = -2
    Public Const ID_NOTE_BACKUPONLINEBIO_ECHEC As Integer = -3
    Public Const ID_NOTE_SYNCHROCHARLEMAGNE_IMPORT_ECHEC As Integer = -4
    Public Const ID_NOTE_SYNCHROCARTEREGION_IMPORT_ECHEC As Integer = -5
    Public Const ID_NOTE_SYNCHROOMTLVS_OPPOSITION_ECHEC As Integer = -6

    ' ### Eleve
    Public Const NB_CHAR_COMPARE_PRENOM As Integer = 7

    ' ### Notification Imprimante
    Public Const NOTIF_IMPRIMANTE As String = "NOTIF_IMPRIMANTE"

    ' ### Carte
    Public Const CARTE_REMPLACE_IMPRIMEE As Integer = 11

    ' ### Editeur RTF
    ''' <summary>
    ''' Chemin de l'éditeur RTF sous sCheminLocal, et suffixes des modèles des lettres de prêt de
    ''' clés (EditionDir\704_Attestation.rtf... que relisent les éditions de la gestion des clés).
    ''' </summary>
    Public Const DEFAULT_OBJECT_CHEMIN_EDITEUR_RTF As String = "\Bin\EditeurRTF.exe"
    Public Const REPORT_ATTESTATION_NON_VISA_RTF As String = "_Attestation.rtf"
    Public Const REPORT_ATTESTATION_VISA_RTF As String = "_AttestationVisa.rtf"
    Public Const REPORT_RESTITUTION_NON_VISA_RTF As String = "_Restitution.rtf"
    Public Const REPORT_RESTITUTION_VISA_RTF As String = "_RestitutionVisa.rtf"

    ' ### Synchro Serveur
    Public Const DELAI_SYNCHRO_CENTRALE As Integer = 30

    ' ### ELRETRA
    Public Const KIOSK_COMPTE_ELRETRA As String = "Forfait Cantine/Héberg."
    ' Noms employés par 005 (titres des éditions)
    Public Const Vide As String = ""
    ''' <summary>
    ''' vbCrLf is the two-character carriage return and line feed pair, so each break built with it
    ''' adds 2 to a string's length.
    ''' </summary>
    Public Const saut_ligne As String = vbCrLf
End Class
