' Builds SQL fragments that import host records into TSF_HoteInfos. SelectField is a Hashtable
' filled by its constructor: each key is a column name found both in TSF_HoteInfos and in the
' import DataTable, and each value is that column's .NET type. GetUpdateHoteInfos and
' GetInsertHoteInfos walk these keys, read the matching values from a DataRow and format each one
' by its stored type through VELRELIA.Conversion.Convert. The update path also fills in the rest
' of an address or telephone group with empty strings once any field of that group has a value.
' The constructor decides which columns the later calls can emit, so it must succeed before they
' give useful output.
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.[Global].Variables

''' <summary>
''' Explicit values start new blocks, and each unassigned member after one adds 1 to it. For
''' example, HoteInfos_Erenom = 51, Bourse_NbTaux = 253 and Opposition_HeureFin = 305, while 251 and
''' 303 are left unassigned.
''' </summary>
Public Enum ChampsDispo
    Hote_Elenom
    Hote_Elepre
    HoteInfos_Ine
    HoteInfos_Elenoet
    HoteInfos_Identifiant
    Division_Divcod
    Regime_Lib
    Hote_Elesexe
    Hote_Date_Sortie
    HoteInfos_Redoublant
    Hote_Naissance
    Hote_Pwd ' Mot de passe
    Hote_Carte
    Hote_Carte2
    Hote_Carte_Expiration
    HoteInfos_Web
    Hote_Photo
    HoteInfos_Mail1
    Groupe_Lib
    HoteInfos_Medical
    Hote_Proprietaire_Carte2
    HoteInfos_Ereno = 50
    HoteInfos_Erenom
    HoteInfos_Erepre
    HoteInfos_Ereadr1
    HoteInfos_Ereadr2
    HoteInfos_Erecld
    HoteInfos_Erelcom
    HoteInfos_Tel_Dom
    HoteInfos_Tel_Bur
    HoteInfos_Gsm_Tuteur
    HoteInfos_Mail2
    HoteInfos_Erenom_Bis
    HoteInfos_Erepre_Bis
    HoteInfos_Ereadr1_Bis
    HoteInfos_Ereadr2_Bis
    HoteInfos_Erecld_Bis
    HoteInfos_Erelcom_Bis
    HoteInfos_Tel_Dom_Bis
    HoteInfos_Tel_Bur_Bis
    HoteInfos_Gsm_Tuteur_Bis
    HoteInfos_Mail2_Bis
    RespFinancier_Nom
    RespFinancier_Prenom
    HoteRib_Rib = 100
    HoteRib_Titulaire
    HoteRib_Code_Paiement
    HoteRib_Lieu_Compens
    HoteRib_Etab_Payeur
    HoteRib_Iban
    HoteRib_Bic
    HoteRib_AutorisePrelev
    DroitRestoGrille_Lun = 150
    DroitRestoGrille_Mar
    DroitRestoGrille_Mer
    DroitRestoGrille_Jeu
    DroitRestoGrille_Ven
    DroitRestoGrille_Sam
    DroitRestoGrille_Dim
    ForfaitModule_Lun
    ForfaitModule_Mar
    ForfaitModule_Mer
    ForfaitModule_Jeu
    ForfaitModule_Ven
    ForfaitModule_Sam
    ForfaitModule_Dim
    Solde_Self = 200
    Solde_Cafet
    Solde_Photocopie
    Bourse_Part = 250
    Bourse_Taux = 252
    Bourse_NbTaux
    Opposition_Debut = 300
    Opposition_Fin
    Opposition_Raison
    Opposition_HeureDebut = 304
    Opposition_HeureFin
    Encaiss_Montant = 350
    Encaiss_DateAction
    Encaiss_EtabPayeur
    Encaiss_LieuCompens
    Encaiss_Titulaire
    Encaiss_NumCheque
    Encaiss_Detail
    AideELRETRA_Montant = 400
    HoteInfos_Revenu_Fiscal = 450
    HoteInfos_Nb_Enfants_Charge = 451
    Creance_Revenu_Fiscal = 500
    Creance_Nb_Enfants_Charge = 501
End Enum

Public Enum GrilleAssociation
    Division
    Regime
    Redoublant
    BoursePart
    BourseTaux
    Groupe
End Enum

Public Enum StatusFiche
    Nouvelle
    Existante
    Reconnue
    Doublon
End Enum

Public Enum TypeDonnees
    Fiche
    Bourse
    Opposition
    Encaiss
    AideELRETRA
    Revenu
    RevenuELRETRA
End Enum

Public Enum TypeEncoding
    ANSI
    DOS
End Enum

Public Enum TypeExt
    DBF
    XML
    TXT
    CSV
End Enum

Public Enum TypeImport
    GEP
    SCONET
    APLON
    OMT
    ARD
    CHARLEMAGNE
    IDENTIFIANTS_PRONOTE
    IDENTIFIANTS_OMT_LVS
    IDENTIFIANTS_CHARLEMAGNE
    ABSENCES_CHARLEMAGNE
    AUTRE
End Enum

Public Enum TypeMaj
    Update
    UpdateInsert
    Insert
End Enum

'=== CLASSE POUR GERER LA LISTE DES CHAMPS DISPONIBLES POUR L'IMPORT ===
Public Class SelectField
    Inherits Hashtable

#Region "Enumérations"
    ''' <summary>
    ''' These members are matched by name and not by value in IsChampAdresse and
    ''' CompleterChampsManquantsAdresse, with "_Bis" appended for the second set. A member added
    ''' here joins the group that gets filled in.
    ''' </summary>
    Public Enum ChampsAdresse
        HoteInfos_Ereadr1
        HoteInfos_Ereadr2
        HoteInfos_Erecld
        HoteInfos_Erelcom
    End Enum
    Public Enum ChampsTelephone
        HoteInfos_Tel_Dom
        HoteInfos_Tel_Bur
        HoteInfos_Gsm_Tuteur
    End Enum
#End Region

#Region "Constructeurs"
    ''' <summary>
    ''' Reads all of TSF_HoteInfos only to get its schema. It keeps each column whose name is also a
    ''' column of dt. If the query fails, a warning is shown and the table stays empty, so the
    ''' builders below emit only their fixed parts.
    ''' </summary>
    Public Sub New(ByVal TableName As String, ByVal dt As DataTable)
        Dim dsExist As DataSet = Nothing
        Dim sReq As String = String.Empty

        sReq = "SELECT * FROM TSF_HoteInfos"
        If Not BDD.ExecuteSelect(sReq, "Liste", dsExist, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Dim col As DataColumn = Nothing
            For Each col In dsExist.Tables("Liste").Columns
                If dt.Columns.Contains(col.ColumnName) Then
                    ' The stored Type is what the builders compare with GetType(...) to choose a
                    ' formatter.
                    Me.Add(col.ColumnName, dsExist.Tables("Liste").Columns(col.ColumnName).DataType.UnderlyingSystemType)
                End If
            Next
        End If
    End Sub
#End Region

#Region "Méthodes privées"
    ''' <summary>
    ''' Compares in lower case, so "Division_Id" and "DIVISION_ID" both count as association
    ''' columns.
    ''' </summary>
    Private Function IsAsso(ByVal FieldName As String) As Boolean
        Select Case FieldName.ToLower
            Case "hoteinfos_redoublant", "division_id", "regime_id", "etab_id", "hote_elecom", "hote_mode"
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Wraps the single grid in a one-element array so that both overloads share one search.
    ''' </summary>
    Private Function GetAsso(ByVal gridAsso As UltraGrid, ByVal Valeur As String) As String
        Dim aGridAsso(0) As UltraGrid
        aGridAsso(0) = gridAsso
        Return GetAsso(aGridAsso, Valeur)
    End Function
    ''' <summary>
    ''' Grids are scanned in array order and rows in grid order. The first row whose "Selection"
    ''' text equals Valeur, ignoring case, returns the text of its first cell, so an earlier grid
    ''' wins on duplicates. An empty string means no match.
    ''' </summary>
    Private Function GetAsso(ByVal gridAsso() As UltraGrid, ByVal Valeur As String) As String
        Dim row As UltraGridRow = Nothing
        Dim grid As UltraGrid = Nothing
        For Each grid In gridAsso
            For Each row In grid.Rows
                If row.Cells("Selection").Text.ToLower = Valeur.ToLower Then
                    Return row.Cells(0).Text
                End If
            Next
        Next
        Return String.Empty
    End Function
    ''' <summary>
    ''' The comparison is whole-string equality ignoring case. With bRespBis True,
    ''' "HOTEINFOS_EREADR1_BIS" matches but "HoteInfos_Ereadr1" does not, and the reverse holds when
    ''' it is False.
    ''' </summary>
    Private Function IsChampAdresse(ByVal sKey As String, ByVal bRespBis As Boolean) As Boolean
        Dim sOrigine As String = ""
        If bRespBis Then sOrigine = "_Bis"
        For Each sChamp As String In [Enum].GetNames(GetType(SelectField.ChampsAdresse))
            If sKey.ToLower.CompareTo((sChamp + sOrigine).ToLower) = 0 Then Return True
        Next
        Return False
    End Function
    Private Function IsChampTelephone(ByVal sKey As String, ByVal bRespBis As Boolean) As Boolean
        Dim sOrigine As String = ""
        If bRespBis Then sOrigine = "_Bis"
        For Each sChamp As String In [Enum].GetNames(GetType(SelectField.ChampsTelephone))
            If sKey.ToLower.CompareTo((sChamp + sOrigine).ToLower) = 0 Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' A field counts as present when the text "name =" occurs in the fragment, which matches the
    ''' "key = value" form written by GetUpdateHoteInfos. For example, "HoteInfos_Ereadr1 = 'x'"
    ''' with bRespBis False gains ", HoteInfos_Ereadr2 = '', HoteInfos_Erecld = '',
    ''' HoteInfos_Erelcom = ''". Each addition starts with ", ", so sReq must already hold an
    ''' assignment.
    ''' </summary>
    Private Function CompleterChampsManquantsAdresse(ByVal sReq As String, ByVal bRespBis As Boolean) As String
        Dim sOrigine As String = ""
        If bRespBis Then sOrigine = "_Bis"
        For Each sChamp As String In [Enum].GetNames(GetType(SelectField.ChampsAdresse))
            If Not sReq.ToLower.Contains((sChamp + sOrigine + " =").ToLower) Then
                sReq += ", " + sChamp + sOrigine + " = ''"
            End If
        Next
        Return sReq
    End Function
    ''' <summary>
    ''' Boolean.TryParse accepts "true" or "false" in any case and gives back "True" or "False".
    ''' Integer text such as "1" or "0" is passed through in invariant form. Any other text, for
    ''' example "oui", is quoted as a string.
    ''' </summary>
    Private Function ToBooleenBDD(ByVal sValue As String) As String
        Dim bValeur As Boolean
        Dim lValeur As Long
        If Boolean.TryParse(sValue, bValeur) Then Return bValeur.ToString()
        If Long.TryParse(sValue, lValeur) Then Return lValeur.ToString(Globalization.CultureInfo.InvariantCulture)
        Return VELRELIA.Conversion.Convert.ToTxtBDD(sValue)
    End Function
    ''' <summary>
    ''' Works like CompleterChampsManquantsAdresse but for the telephone group.
    ''' </summary>
    Private Function CompleterChampsManquantsTelephone(ByVal sReq As String, ByVal bRespBis As Boolean) As String
        Dim sOrigine As String = ""
        If bRespBis Then sOrigine = "_Bis"
        For Each sChamp As String In [Enum].GetNames(GetType(SelectField.ChampsTelephone))
            If Not sReq.ToLower.Contains((sChamp + sOrigine + " =").ToLower) Then
                sReq += ", " + sChamp + sOrigine + " = ''"
            End If
        Next
        Return sReq
    End Function
#End Region

#Region "Méthodes public"
    ''' <summary>
    ''' Returns only the comma-separated "column = value" list, without UPDATE or WHERE. The first
    ''' pass only sets the group flags, so the fill-in step knows which groups had data before the
    ''' list is built.
    ''' </summary>
    Public Function GetUpdateHoteInfos(ByVal dr As DataRow) As String
        Dim sKey As String = String.Empty
        Dim sValue As String = String.Empty
        Dim sReq As String = String.Empty
        Dim sReqReturn As String = String.Empty
        Dim bRespLeg As Boolean = False
        Dim bRespLegBis As Boolean = False
        Dim bRespCivil As Boolean = False
        Dim bRespCivilBis As Boolean = False

        ' Vérifie si l'on doit compléter les données adresses
        For Each sKey In Me.Keys
            ' IIf evaluates both branches, and DBNull becomes "". dr must have every key as a
            ' column, which holds when it comes from the DataTable given to the constructor.
            sValue = IIf(IsDBNull(dr.Item(sKey)), "", dr.Item(sKey))
            If sValue <> String.Empty Then
                If Me.IsChampAdresse(sKey, False) Then bRespLeg = True
                If Me.IsChampAdresse(sKey, True) Then bRespLegBis = True
                If Me.IsChampTelephone(sKey, False) Then bRespCivil = True
                If Me.IsChampTelephone(sKey, True) Then bRespCivilBis = True
            End If
        Next

        ' Construction de la requête
        For Each sKey In Me.Keys
            sValue = IIf(IsDBNull(dr.Item(sKey)), "", dr.Item(sKey))
            ' An empty value produces no assignment, so that column is absent from the fragment
            ' unless the group fill-in adds it as ''.
            If sValue <> String.Empty Then
                If sReqReturn <> String.Empty Then sReqReturn += ", "
                If Me.Item(sKey) Is GetType(String) Then
                    sReqReturn += sKey + " = " + VELRELIA.Conversion.Convert.ToTxtBDD(sValue)
                ElseIf Me.Item(sKey) Is GetType(DateTime) Then
                    sReqReturn += sKey + " = " + VELRELIA.Conversion.Convert.ToDateBDD(sValue)
                ElseIf Me.Item(sKey) Is GetType(Int32) Or Me.Item(sKey) Is GetType(Int64) Then
                    sReqReturn &= sKey + " = " & VELRELIA.Conversion.Convert.ToNumberBDD(sValue)
                ElseIf Me.Item(sKey) Is GetType(Boolean) Then
                    sReqReturn += sKey + " = " + Me.ToBooleenBDD(sValue)
                End If
            End If
        Next

        ' Complète les champs manquants
        If sReqReturn.Length > 0 Then
            ' For example, if only HoteInfos_Tel_Dom has a value, bRespCivil alone is True, and
            ' HoteInfos_Tel_Bur and HoteInfos_Gsm_Tuteur are added as ''.
            If bRespLeg Then sReqReturn = Me.CompleterChampsManquantsAdresse(sReqReturn, False)
            If bRespLegBis Then sReqReturn = Me.CompleterChampsManquantsAdresse(sReqReturn, True)
            If bRespCivil Then sReqReturn = Me.CompleterChampsManquantsTelephone(sReqReturn, False)
            If bRespCivilBis Then sReqReturn = Me.CompleterChampsManquantsTelephone(sReqReturn, True)
        End If

        Return sReqReturn
    End Function
    ''' <summary>
    ''' Returns "(columns) VALUES (values)" for an INSERT. NameId names the id column and Id gives
    ''' its value, and HoteInfos_LastModif and HoteInfos_Creation both receive the current time.
    ''' Strings are trimmed here, unlike in the update path, and a type with no formatter falls back
    ''' to quoted text.
    ''' </summary>
    Public Function GetInsertHoteInfos(ByVal dr As DataRow, ByVal Id As Integer, ByVal NameId As String, ByRef IsEmptyHoteInfos As Boolean) As String
        Dim sKey As String = String.Empty
        Dim sValue As String = String.Empty
        Dim sReqPart1 As String = String.Empty
        Dim sReqPart2 As String = String.Empty

        ' Construction de la requête
        For Each sKey In Me.Keys
            sValue = IIf(IsDBNull(dr.Item(sKey)), "", dr.Item(sKey))
            If sValue <> String.Empty Then
                If sReqPart1 <> String.Empty Then sReqPart1 += ", "
                If sReqPart2 <> String.Empty Then sReqPart2 += ", "
                sReqPart1 += sKey
                If Me.Item(sKey) Is GetType(String) Then
                    sReqPart2 += VELRELIA.Conversion.Convert.ToTxtBDD(sValue.Trim)
                ElseIf Me.Item(sKey) Is GetType(DateTime) Then
                    sReqPart2 += VELRELIA.Conversion.Convert.ToDateBDD(sValue)
                ElseIf Me.Item(sKey) Is GetType(Int32) Or Me.Item(sKey) Is GetType(Int64) Then
                    sReqPart2 &= VELRELIA.Conversion.Convert.ToNumberBDD(sValue)
                ElseIf Me.Item(sKey) Is GetType(Boolean) Then
                    sReqPart2 += Me.ToBooleenBDD(sValue)
                Else
                    sReqPart2 += VELRELIA.Conversion.Convert.ToTxtBDD(sValue)
                End If
            End If
        Next
        ' IsEmptyHoteInfos reports that no imported column had a value. The fragment is still
        ' valid and then holds only the id and the two dates.
        If sReqPart1 = String.Empty Then
            IsEmptyHoteInfos = True
        Else
            IsEmptyHoteInfos = False
            ' The leading comma is added only when there are columns, so the optional part joins
            ' onto the fixed three-column prefix.
            sReqPart1 = ", " + sReqPart1
            sReqPart2 = ", " + sReqPart2
        End If
        Return "(" + NameId + ", HoteInfos_LastModif, HoteInfos_Creation" + sReqPart1 + ") " + _
        "VALUES (" + CStr(Id) + "," + VELRELIA.Conversion.Convert.ToDateBDD(Now.ToString) + "," + VELRELIA.Conversion.Convert.ToDateBDD(Now.ToString) + sReqPart2 + ")"
    End Function
    ''' <summary>
    ''' Finds the first row whose "Name" cell equals FieldName, ignoring case, and returns that
    ''' row's "Selection" value as a string. Returns an empty string when no row matches.
    ''' </summary>
    Public Function GetDefautValue(ByVal grdDefaut As UltraGrid, ByVal FieldName As String) As String
        Dim row As UltraGridRow = Nothing
        For Each row In grdDefaut.Rows
            If row.Cells("Name").Text.ToLower = FieldName.ToLower Then
                Return row.Cells("Selection").Value
            End If
        Next
        Return String.Empty
    End Function
#End Region
End Class
