''' <summary>
''' Shared, writable settings: file-name patterns with * wildcards and bracketed tokens such as
''' [RNE] and [DATEHEURE] for the zipped exports, the files inside them and the report, plus two
''' distinct integer codes, 0 and -1.
''' </summary>
Public Class Constantes

    Public Shared FICHIER_ELEVES_ZIP As String = "ExportExcel_ElevesComplete*.zip"
    Public Shared FICHIER_JOURS_PASSAGE_ZIP As String = "ExportExcel_JoursDemiPension*.zip"
    Public Shared FICHIER_IBAN_ZIP As String = "ExportXML_Gfc_[RNE]*.zip"

    Public Shared FICHIER_ELEVES As String = "ElevesComplete.xls"
    Public Shared FICHIER_JOURS_PASSAGE As String = "JoursDemiPension.xls"
    Public Shared FICHIER_IBAN As String = "[RNE].xml"
    Public Shared FICHIER_RAPPORT As String = "ImportSiecle [DATEHEURE].xml"
    Public Shared FICHIER_RAPPORT_FORMAT As String = "ImportSiecle *.xml"

    Public Shared FICHE_NOUVELLE As Integer = 0
    Public Shared FICHE_DOUBLON As Integer = -1

End Class
