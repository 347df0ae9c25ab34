''' <summary>
''' Holds one import's parameters as plain fields: the source file, two mapping files, separator and
''' delimiter, host type, identifier, two flags and a count.
''' </summary>
Public Structure ImportTranche
    Dim EtabId As Integer
    Dim sFichier As String
    Dim sFichierMappageNouveaux As String
    Dim sFichierMappageTranches As String
    Dim sSep As String
    Dim sDelim As String
    Dim typeHote As TypeHote
    Dim sIdentifiant As String
    Dim bSaveBDD As Boolean
    Dim bRazCartes As Boolean
    Dim iNbElevesAvecTranches As Integer
End Structure
