' Loads one créance for a host and period, together with its sub-créances, variable discount,
' reminders, grant attributions and scholarship, and then writes changes to them. The constructor
' runs a fixed chain of SELECTs. SelectCreance must come first because every later query filters
' on the _Creance_Id it sets, and a missing créance leaves that id at -1. Writes go between
' BeginUpdateCreance, which opens the connection and starts a transaction, and EndUpdateCreance,
' which commits and closes. Rows with a non-null Constat are not edited in place: the code inserts
' an opposite row and then a new one, and the loaders rebuild current values by summing rows that
' share a key.
Option Explicit On

Imports System.Windows.Forms
Imports VELRELIA.Conversion
Imports VELRELIA.Global

Public Class Creance
    ''' <summary>
    ''' Current scholarship attribution as loaded by SelectBourse and kept in step by InsertBourse,
    ''' UpdateBourse and DeleteBourse. UpdateBourse and DeleteBourse negate its day, part and amount
    ''' fields to build a reversal row, so it must match what is stored in the database.
    ''' </summary>
    Public Structure structBourse
        Dim iBourseAttrib_Id As Integer
        Dim iBourse_Id As Integer
        Dim iNb_Part As Integer
        Dim iNb_Jour As Integer
        Dim iMontant As Integer
        Dim bPaiement_Separe As Boolean
        Dim bAvant_RP As Boolean
    End Structure
    ''' <summary>
    ''' Assigning Nothing to a structure gives every field its default value, 0 or False.
    ''' SelectBourse then fills it, using -1 ids when no net attribution is found.
    ''' </summary>
    Public Bourse As structBourse = Nothing

    ''' <summary>
    ''' Filled by SelectCreance from the principal sub-créance and clamped to 0 when negative.
    ''' Callers may set it before UpdateSousCreancePrincipale, which creates, changes or removes the
    ''' principal sub-créance depending on whether it is above 0.
    ''' </summary>
    Private _Nb_Jour As Integer = 0            'Nb_Jour de la poursuite d'études pour le PLAFOND
    Public Property Nb_Jour() As Integer
        Get
            Return _Nb_Jour
        End Get
        Set(ByVal value As Integer)
            _Nb_Jour = value
        End Set
    End Property

    ''' <summary>
    ''' Net rate of the number-1 variable discount. UpdateRemiseVariable and DeleteRemiseVariable
    ''' insert its negation to cancel a row that cannot be edited, so it must equal the summed
    ''' database rate. Setting it from outside changes the amount they reverse.
    ''' </summary>
    Private _RemiseVariable_Taux As Integer = 0 'Taux de la remise variable
    Public Property RemiseVariable_Taux() As Integer
        Get
            Return _RemiseVariable_Taux
        End Get
        Set(ByVal value As Integer)
            _RemiseVariable_Taux = value
        End Set
    End Property

    ''' <summary>
    ''' Holds one row per reminder group after the reduction in SelectListeRappel. It is set to
    ''' Nothing when its query fails, and MontantRappel, MotifRappel, UpdateRappel and DeleteRappel
    ''' all read its first table.
    ''' </summary>
    Private _ListeRappel As DataSet = Nothing
    Public ReadOnly Property ListeRappel() As DataSet
        Get
            Return _ListeRappel
        End Get
    End Property

    ''' <summary>
    ''' Copy of ListeRappel that keeps only the rows of the RappelFamille.Subvention family. It
    ''' stays Nothing if the reminder query fails, because the copy is made only after that query
    ''' succeeds.
    ''' </summary>
    Private _ListeRappelSubvention As DataSet = Nothing
    Public ReadOnly Property ListeRappelSubvention() As DataSet
        Get
            Return _ListeRappelSubvention
        End Get
    End Property

    ''' <summary>
    ''' Set to -1 when the créance row has a null Forfait_Id or no créance exists.
    ''' UpdateSousCreancePrincipale keeps a principal sub-créance only while this is set.
    ''' </summary>
    Private _Forfait_Id As Integer = -1               'Id du Forfait
    Public ReadOnly Property Forfait_Id() As Integer
        Get
            Return _Forfait_Id
        End Get
    End Property

    ''' <summary>
    ''' Set to -1 when no sub-créance numbered 1 exists, or when the chosen one has a negative day
    ''' count.
    ''' </summary>
    Private _SousCreancePrincipale_Id As Integer = -1  'Id de la sous-créance du Plafond (Principale)
    Private _Creance_Id As Integer = -1                'Id de la créance
    Private _Creance_Lib As String = String.Empty      'Libellé de la créance
    Private _Creance_Contentieux As Boolean = False    'Indique si la créance est en contentieux ou non
    Private _Etab_Id As Integer = -1                   'Id de l'établissement de saisie

    Private _Hote_Elenom As String = String.Empty  'Nom de l'hôte
    Private _Hote_Elepre As String = String.Empty  'Prénom de l'hôte
    ''' <summary>
    ''' Holds CType(-1, Mode) when no créance row matched.
    ''' </summary>
    Private _Hote_Mode As Mode                     'Mode de l'hôte

    Private _Regime_Lib As String      'Libellé du régime de l'hôte
    Private _Division_Divcod As String    'Id de la division de l'hôte
    Private _Niveau_Id As Integer    'Id du niveau de l'hôte
    Private _Categorie_Id As String  'Id de la catégorie de l'hôte

    Private _ListeSousCreance As DataSet = Nothing
    ''' <summary>
    ''' _ListeSubventionMnt comes from a shared helper. HasSubventionVar and RecalculerSubventionVar
    ''' expect it to hold a table named SubventionMnt with SubventionVar_Id, Subvention_Id and
    ''' SubventionMotif_Id columns.
    ''' </summary>
    Private _ListeSubventionMnt As DataSet = Nothing
    Private _ListeSubventionTaux As DataSet = Nothing
    ''' <summary>
    ''' These are the constructor arguments. SelectCreance reads them, and RecalculerSubventionVar
    ''' passes them on; the other queries in this class key on _Creance_Id.
    ''' </summary>
    Private Hote_Id As Integer = -1
    Private Periode_Id As Integer = -1

    Public ReadOnly Property SousCreancePrincipale_Id() As Integer
        Get
            Return _SousCreancePrincipale_Id
        End Get
    End Property

    Public ReadOnly Property Creance_Id() As Integer
        Get
            Return _Creance_Id
        End Get
    End Property

    Public ReadOnly Property Creance_Lib() As String
        Get
            Return _Creance_Lib
        End Get
    End Property

    Public ReadOnly Property Creance_Contentieux() As Boolean
        Get
            Return _Creance_Contentieux
        End Get
    End Property

    Public ReadOnly Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
    End Property

    Public ReadOnly Property Hote_Elenom() As String
        Get
            Return _Hote_Elenom
        End Get
    End Property

    Public ReadOnly Property Hote_Elepre() As String
        Get
            Return _Hote_Elepre
        End Get
    End Property

    Public ReadOnly Property Hote_Mode() As Mode
        Get
            Return _Hote_Mode
        End Get
    End Property

    ''' <summary>
    ''' Returns the text read from the Regime_Lib column.
    ''' </summary>
    Public ReadOnly Property Regime_Id() As String
        Get
            Return _Regime_Lib
        End Get
    End Property

    Public ReadOnly Property Division_Divcod() As String
        Get
            Return _Division_Divcod
        End Get
    End Property

    Public ReadOnly Property Niveau_Id() As Integer
        Get
            Return _Niveau_Id
        End Get
    End Property

    Public ReadOnly Property Categorie_Id() As String
        Get
            Return _Categorie_Id
        End Get
    End Property

    Public ReadOnly Property ListeSousCreance() As DataSet
        Get
            Return _ListeSousCreance
        End Get
    End Property

    Public ReadOnly Property ListeSubventionMnt() As DataSet
        Get
            Return _ListeSubventionMnt
        End Get
    End Property

    Public ReadOnly Property ListeSubventionTaux() As DataSet
        Get
            Return _ListeSubventionTaux
        End Get
    End Property

    ''' <summary>
    ''' Loads everything for the host and period in a fixed order. SelectCreance comes first because
    ''' each later loader filters on _Creance_Id; when no créance exists, those loaders still run
    ''' with -1. Load failures are only shown to the user. A constructed object can therefore hold
    ''' -1 ids, default values or Nothing datasets, and IsEmpty reports the missing-créance case.
    ''' </summary>
    Public Sub New(ByVal HoteId As Integer, ByVal PeriodeId As Integer)
        Hote_Id = HoteId
        Periode_Id = PeriodeId

        SelectCreance()
        SelectListeSousCreance()
        SelectRemiseVariable()
        SelectListeSubventionMnt()
        SelectListeSubventionTaux()
        SelectListeRappel()
        SelectBourse()
    End Sub

    ''' <summary>
    ''' Reads the créance row for the host and period, joined to TSF_Hote for the name fields, and
    ''' then picks the principal sub-créance. When the first query fails, the method exits before
    ''' any field is assigned, which leaves the -1 and empty initial values in place.
    ''' </summary>
    Private Sub SelectCreance()
        Dim dsCreance As New DataSet
        Dim strSql As String = "SELECT ELRETRA_Creance.*, Hote_Elenom, Hote_Elepre "
        strSql &= "FROM ELRETRA_Creance "
        strSql &= "  INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        strSql &= "WHERE ELRETRA_Creance.Hote_Id = " & Hote_Id & " "
        strSql &= vbTab & "AND ELRETRA_Creance.Periode_Id = " & Periode_Id & " "
        If Not BDD.ExecuteSelect(strSql, "Creance", dsCreance) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Only the first row is read; if several créances match the host and period, the others
        ' are ignored.
        If dsCreance.Tables(0).Rows.Count > 0 Then
            _Creance_Id = CInt(dsCreance.Tables(0).Rows(0).Item("Creance_Id"))
            _Creance_Lib = CStr(dsCreance.Tables(0).Rows(0).Item("Creance_Lib"))
            _Creance_Contentieux = CBool(dsCreance.Tables(0).Rows(0).Item("Creance_Contentieux"))
            _Etab_Id = CInt(dsCreance.Tables(0).Rows(0).Item("Etab_Id"))
            _Hote_Mode = CType(CInt(dsCreance.Tables(0).Rows(0).Item("Hote_Mode")), Mode)
            _Regime_Lib = CStr(dsCreance.Tables(0).Rows(0).Item("Regime_Lib"))
            _Division_Divcod = CStr(dsCreance.Tables(0).Rows(0).Item("Division_Divcod"))
            _Niveau_Id = CInt(dsCreance.Tables(0).Rows(0).Item("Niveau_Id"))
            _Categorie_Id = CStr(dsCreance.Tables(0).Rows(0).Item("Categorie_Id"))
            ' IIf evaluates both branches, but only the DBNull test decides the result, so a null
            ' Forfait_Id becomes -1.
            _Forfait_Id = CInt(IIf(IsDBNull(dsCreance.Tables(0).Rows(0).Item("Forfait_Id")), -1, dsCreance.Tables(0).Rows(0).Item("Forfait_Id")))
            _Hote_Elenom = CStr(dsCreance.Tables(0).Rows(0).Item("Hote_Elenom"))
            _Hote_Elepre = CStr(dsCreance.Tables(0).Rows(0).Item("Hote_Elepre"))
        Else
            ' With no créance for this host and period, every field gets its empty marker. IsEmpty
            ' then returns True, and the sub-créance query below searches with Creance_Id -1.
            _Creance_Id = -1
            _Creance_Lib = String.Empty
            _Creance_Contentieux = False
            _Etab_Id = -1
            _Hote_Mode = CType(-1, Mode)
            _Regime_Lib = String.Empty
            _Division_Divcod = String.Empty
            _Niveau_Id = -1
            _Categorie_Id = String.Empty
            _Forfait_Id = -1
            _Hote_Elenom = String.Empty
            _Hote_Elepre = String.Empty
        End If

        ' Candidate rows are the sub-créances numbered 1 of this créance, sorted by
        ' SousCreance_Constat and then by SousCreance_Nb_Jour, both descending.
        Dim dsSousCreance As New DataSet
        Dim aRowSousCreancePrincipale() As DataRow
        strSql = "SELECT * "
        strSql &= "FROM ELRETRA_SousCreance "
        strSql &= "WHERE ELRETRA_SousCreance.Creance_Id = " & _Creance_Id & " "
        strSql &= vbTab & "AND ELRETRA_SousCreance.SousCreance_Num = 1 "
        strSql &= "ORDER BY SousCreance_Constat DESC, SousCreance_Nb_Jour DESC "
        If Not BDD.ExecuteSelect(strSql, "SousCreance", dsSousCreance) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If dsSousCreance.Tables(0).Rows.Count > 0 Then
            ' A row with a null SousCreance_Constat is preferred, and among those the one with the
            ' most days. Example: rows (Constat null, 10 days) and (Constat set, 30 days) give the
            ' 10-day row. Only when every row has a Constat is the first row of the sorted table
            ' taken.
            aRowSousCreancePrincipale = dsSousCreance.Tables(0).Select("SousCreance_Constat Is Null", "SousCreance_Nb_Jour DESC")
            If aRowSousCreancePrincipale.Length = 0 Then
                _Nb_Jour = CInt(dsSousCreance.Tables(0).Rows(0).Item("SousCreance_Nb_Jour"))
                _SousCreancePrincipale_Id = CInt(dsSousCreance.Tables(0).Rows(0).Item("SousCreance_Id"))
            Else
                _Nb_Jour = CInt(aRowSousCreancePrincipale(0).Item("SousCreance_Nb_Jour"))
                _SousCreancePrincipale_Id = CInt(aRowSousCreancePrincipale(0).Item("SousCreance_Id"))
            End If
            ' A negative day count means no principal sub-créance: days become 0 and the id
            ' becomes -1. UpdateSousCreancePrincipale then never touches that row.
            If _Nb_Jour < 0 Then
                _Nb_Jour = 0
                _SousCreancePrincipale_Id = -1
            End If
        Else
            _Nb_Jour = 0
            _SousCreancePrincipale_Id = -1
        End If
    End Sub

    Private Sub SelectRemiseOrdre()
        Dim dsRO As New DataSet
        Dim strSql As String = "SELECT ELRETRA_RO.* "
        strSql &= "FROM ELRETRA_RO "
        strSql &= vbTab & "INNER JOIN ELRETRA_SousCreance ON ELRETRA_RO.SousCreance_Id = ELRETRA_SousCreance.SousCreance_Id "
        strSql &= "WHERE ELRETRA_SousCreance.Creance_Id = " & _Creance_Id & " "
        If Not BDD.ExecuteSelect(strSql, "RO", dsRO) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If dsRO.Tables(0).Rows.Count > 0 Then

        End If
    End Sub

    ''' <summary>
    ''' Sums RMVar_Taux per RMVar_Num, so a row and its negated reversal cancel out. Example: rows
    ''' 15, -15 and 20 under number 1 give 20. Only the presence of a group numbered 1 sets
    ''' _RemiseVariable_Taux, and the value is read from the first row of the number-ordered result.
    ''' Without such a group the field keeps its initial 0.
    ''' </summary>
    Private Sub SelectRemiseVariable()
        Dim dsRMVar As New DataSet
        Dim strSql As String = "SELECT SUM(RMVar_Taux) As RMVar_Taux, RMVar_Num "
        strSql &= "FROM ELRETRA_RMVar "
        strSql &= "WHERE Creance_Id = " & _Creance_Id & " "
        strSql &= "GROUP BY RMVar_Num "
        strSql &= "ORDER BY RMVar_Num "
        If Not BDD.ExecuteSelect(strSql, "RMVar", dsRMVar) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        For Each row As DataRow In dsRMVar.Tables(0).Rows
            If row.Item("RMVar_Num") = 1 Then
                _RemiseVariable_Taux = CType(dsRMVar.Tables(0).Rows(0).Item("RMVar_Taux"), Integer)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Finds the scholarship attribution whose own days and parts equal the net total of all
    ''' attributions for its Bourse_Id on this créance. Example: on bourse 3, rows (10 days, 2
    ''' parts) and (-10, -2) total (0, 0), so neither matches; a lone row (12, 3) on bourse 5 totals
    ''' (12, 3) and is kept. The first kept row in the ORDER BY fills Bourse.
    ''' </summary>
    Private Sub SelectBourse()
        Dim dsBourse As New DataSet
        Dim strSQL As String = ""

        strSQL = "  SELECT * "
        strSQL &= " FROM ELRETRA_BourseAttrib As BA "
        strSQL &= " WHERE BA.Creance_Id = " & _Creance_Id
        ' Rows whose days and parts are both 0 are excluded even when their group totals are 0 as
        ' well.
        strSQL &= " AND (BA.BourseAttrib_Nb_Jour <> 0 OR BA.BourseAttrib_Nb_Part <> 0) "
        strSQL &= " AND (BA.BourseAttrib_Nb_Jour, BA.BourseAttrib_Nb_Part) = ( SELECT SUM(BA2.BourseAttrib_Nb_Jour), SUM(BA2.BourseAttrib_Nb_Part) "
        strSQL &= StrDup(17, vbTab) & "FROM ELRETRA_BourseAttrib As BA2 "
        strSQL &= "                                 WHERE BA2.Creance_Id = " & _Creance_Id
        strSQL &= "                                 AND BA2.Bourse_Id = BA.Bourse_Id "
        strSQL &= "                                 GROUP BY BA2.Bourse_Id "
        strSQL &= StrDup(16, vbTab) & ") "

        strSQL &= " ORDER BY BA.BourseAttrib_Constat DESC, BA.BourseAttrib_Nb_Part DESC, BA.BourseAttrib_Nb_Jour DESC, BA.Bourse_Id "
        ' When the query fails, Bourse is left unchanged; during construction that means the
        ' structure defaults.
        If Not BDD.ExecuteSelect(strSQL, "Bourse", dsBourse) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If dsBourse.Tables(0).Rows.Count > 0 Then
                Bourse.iBourseAttrib_Id = CInt(dsBourse.Tables(0).Rows(0).Item("BourseAttrib_Id"))
                Bourse.iBourse_Id = CInt(dsBourse.Tables(0).Rows(0).Item("Bourse_Id"))
                Bourse.iNb_Part = CInt(dsBourse.Tables(0).Rows(0).Item("BourseAttrib_Nb_Part"))
                Bourse.iNb_Jour = CInt(dsBourse.Tables(0).Rows(0).Item("BourseAttrib_Nb_Jour"))
                Bourse.iMontant = CInt(dsBourse.Tables(0).Rows(0).Item("BourseAttrib_Mnt_Bourse_Eleve"))
                Bourse.bPaiement_Separe = CBool(dsBourse.Tables(0).Rows(0).Item("BourseAttrib_Paiement_Separe"))
                Bourse.bAvant_RP = CBool(dsBourse.Tables(0).Rows(0).Item("BourseAttrib_Avant_RP"))
            Else
                ' With no net attribution, the ids become -1, the counts 0 and bAvant_RP True.
                ' These are the same values DeleteBourse writes.
                Bourse.iBourseAttrib_Id = -1
                Bourse.iBourse_Id = -1
                Bourse.iNb_Part = 0
                Bourse.iNb_Jour = 0
                Bourse.iMontant = 0
                Bourse.bPaiement_Separe = False
                Bourse.bAvant_RP = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' This and SelectListeSubventionMnt pass the current _Creance_Id to shared helpers, so they
    ''' depend on SelectCreance having run first.
    ''' </summary>
    Private Sub SelectListeSousCreance()
        _ListeSousCreance = VELRELIA.Global.ELRETRA.SelectListeSousCreance(_Creance_Id, False)
    End Sub

    Private Sub SelectListeSubventionMnt()
        _ListeSubventionMnt = VELRELIA.Global.ELRETRA.SelectListeSubventionMnt(_Creance_Id)
    End Sub

    ''' <summary>
    ''' Loads rate-based grant attributions numbered 4 or below. Only rows whose own rate equals the
    ''' non-zero sum of rates for their number on this créance are kept, and then one row per number
    ''' remains. Example: under number 2, rates 10 and -10 sum to 0 and the HAVING removes the
    ''' group; a lone rate of 8 under number 3 sums to 8 and is kept.
    ''' </summary>
    Private Sub SelectListeSubventionTaux()
        Dim i As Integer
        Dim iOldNum As Integer

        'Récupération des subventions Taux par num sous forme d'un dataset
        _ListeSubventionTaux = New DataSet
        Dim strSQL As String = "  SELECT SubventionAttrib_Id, Creance_Id, ELRETRA_SubventionAttrib.Subvention_Id, SubventionMotif_Lib, "
        strSQL &= "      SubventionAttrib_Taux, "
        strSQL &= "      SubventionAttrib_Constat, SubventionAttrib_Num, "
        strSQL &= "      SubventionAttrib_Paiement_Separe, SubventionAttrib_Avant_RP, "
        strSQL &= "      ELRETRA_Source.Source_Id, ELRETRA_Source.Compte_Id, ELRETRA_Source.TypeAvance_Id "
        strSQL &= " FROM ELRETRA_SubventionAttrib "
        strSQL &= "   INNER JOIN ELRETRA_SubventionMotif ON ELRETRA_SubventionMotif.SubventionMotif_Id = ELRETRA_SubventionAttrib.SubventionMotif_Id "
        strSQL &= "   INNER JOIN ELRETRA_Subvention ON ELRETRA_Subvention.Subvention_Id = ELRETRA_SubventionAttrib.Subvention_Id "
        strSQL &= "   INNER JOIN ELRETRA_Source ON ELRETRA_Source.Source_Id = ELRETRA_Subvention.Source_Id "
        strSQL &= " WHERE ELRETRA_SubventionAttrib.Creance_Id = " & _Creance_Id
        strSQL &= "   AND ELRETRA_SubventionAttrib.SubventionAttrib_Taux Is Not Null "
        strSQL &= "   AND ELRETRA_SubventionAttrib.SubventionAttrib_Num <= 4 "
        strSQL &= "   AND ELRETRA_SubventionAttrib.SubventionAttrib_Taux = ( "
        strSQL &= vbTab & vbTab & "          SELECT SUM(SA.SubventionAttrib_Taux) As TauxFinal "
        strSQL &= "             FROM ELRETRA_SubventionAttrib AS SA "
        strSQL &= "             WHERE SA.SubventionAttrib_Num = ELRETRA_SubventionAttrib.SubventionAttrib_Num "
        strSQL &= "               AND SA.Creance_Id = ELRETRA_SubventionAttrib.Creance_Id "
        strSQL &= "             GROUP BY SA.SubventionAttrib_Num, SA.Creance_Id "
        strSQL &= "             HAVING SUM(SA.SubventionAttrib_Taux) <> 0 "
        strSQL &= "             ) "
        strSQL &= " ORDER BY SubventionAttrib_Num, SubventionAttrib_Constat DESC, SubventionAttrib_Taux DESC "

        ' The query fills _ListeSubventionTaux directly, so on failure it is set to Nothing rather
        ' than left as an empty dataset.
        If Not BDD.ExecuteSelect(strSQL, "SubventionTaux", _ListeSubventionTaux) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _ListeSubventionTaux = Nothing
            Exit Sub
        End If

        ' Starting at -1 makes the first row open a new number, unless its SubventionAttrib_Num is
        ' itself -1.
        iOldNum = -1      'Afin de repérer lors du nouveau num de subvention
        With _ListeSubventionTaux.Tables(0).Rows
            Dim j As Integer = 0

            ' The For bound is computed once, before any removal, so j counts the rows removed so
            ' far and i - j is the current row's position in the shrinking collection. Example
            ' with numbers 1, 1, 2: i=0 keeps row 0; i=1 removes position 1 and j becomes 1; i=2
            ' reads position 1, now the number-2 row, and keeps it. The first row per number in
            ' query order survives.
            For i = 0 To _ListeSubventionTaux.Tables(0).Rows.Count - 1
                ' Pour chaque ligne du dataset, si on atteint un nouveau N°Taux alors on le compte
                If iOldNum <> .Item(i - j).Item("SubventionAttrib_Num") Then
                    iOldNum = CInt(.Item(i - j).Item("SubventionAttrib_Num"))
                Else
                    'Si on appartient toujours à la même Subvention_Num alors on est un rappel.
                    .RemoveAt(i - j)
                    j = j + 1
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Loads the reminders of the créance whose own amount equals the non-zero net amount of their
    ''' group. It then keeps one row per family and grant id, and finally builds the grant-only
    ''' copy. For the Subvention family the subquery sums rows with the same Subvention_Id; for
    ''' other families it takes rows of that family and groups them by Subvention_Id.
    ''' </summary>
    Private Sub SelectListeRappel()
        Dim i As Integer
        Dim iOldFamille As Integer
        Dim iOldId As Integer
        Dim iId As Integer

        'Récupération des rappels par créance sous forme d'un dataset
        _ListeRappel = New DataSet
        Dim strSQL As String = "  SELECT Rappel_Id, Creance_Id, Rappel_Lib, Rappel_Famille, ELRETRA_Subvention.Subvention_Id, Rappel_Motif, "
        strSQL &= "      Rappel_Mnt_Rappel, "
        strSQL &= "      Rappel_Constat, "
        strSQL &= "      Rappel_Paiement_Separe, Rappel_Avant_RP, "
        strSQL &= "      ELRETRA_Source.Source_Id, ELRETRA_Source.Compte_Id, ELRETRA_Source.TypeAvance_Id "
        strSQL &= " FROM ELRETRA_Rappel "
        ' The LEFT JOINs keep reminders that have no grant; their Subvention_Id and source columns
        ' come back null.
        strSQL &= "   LEFT JOIN ELRETRA_Subvention ON ELRETRA_Subvention.Subvention_Id = ELRETRA_Rappel.Subvention_Id "
        strSQL &= "   LEFT JOIN ELRETRA_Source ON ELRETRA_Subvention.Source_Id = ELRETRA_Source.Source_Id "
        strSQL &= " WHERE ELRETRA_Rappel.Creance_Id = " & _Creance_Id
        strSQL &= "   AND ELRETRA_Rappel.Rappel_Mnt_Rappel = ( "
        strSQL &= vbTab & vbTab & "          SELECT SUM(R.Rappel_Mnt_Rappel) As MontantFinal "
        strSQL &= "             FROM ELRETRA_Rappel AS R "
        ' The subquery sums the group that the outer row belongs to. Example: two
        ' Subvention-family rows for grant 7, with 50 and -50, sum to 0; HAVING removes that
        ' group, so neither row is returned. A lone row of 30 on grant 8 sums to 30 and is kept.
        strSQL &= "             WHERE (R.Rappel_Famille <> " & CInt(RappelFamille.Subvention) & " OR R.Subvention_Id = ELRETRA_Rappel.Subvention_Id) "
        strSQL &= "               AND R.Rappel_Famille = ELRETRA_Rappel.Rappel_Famille "
        strSQL &= "               AND R.Creance_Id = ELRETRA_Rappel.Creance_Id "
        strSQL &= "             GROUP BY R.Rappel_Famille, R.Subvention_Id, R.Creance_Id "
        strSQL &= "             HAVING SUM(R.Rappel_Mnt_Rappel) <> 0 "
        strSQL &= "             ) "
        strSQL &= " ORDER BY Rappel_Famille, Subvention_Id, Rappel_Constat DESC, Rappel_Mnt_Rappel DESC "

        If Not BDD.ExecuteSelect(strSQL, "Rappel", _ListeRappel) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _ListeRappel = Nothing
            Exit Sub
        End If

        ' Both trackers start at -1, and a reminder with a null Subvention_Id is also mapped to
        ' -1, so rows without a grant are grouped by family alone.
        iOldFamille = -1   'Afin de repérer lors d'une nouvelle Famille de subvention
        iOldId = -1      'Afin de repérer lors un rappel sur une nouvelle subvention
        iId = -1
        With _ListeRappel.Tables(0).Rows
            Dim j As Integer = 0

            For i = 0 To _ListeRappel.Tables(0).Rows.Count - 1
                'Récupération de l'Id de la subvention
                If IsDBNull(_ListeRappel.Tables(0).Rows(i - j).Item("Subvention_Id")) Then
                    iId = -1
                Else
                    iId = CInt(_ListeRappel.Tables(0).Rows(i - j).Item("Subvention_Id"))
                End If

                ' Pour chaque ligne du dataset, si on atteint une nouvelle Famille ou un nouvel Id de subvention alors on le compte
                If iOldFamille <> .Item(i - j).Item("Rappel_Famille") _
                            OrElse iOldId <> iId Then
                    iOldFamille = CInt(.Item(i - j).Item("Rappel_Famille"))
                    iOldId = iId
                Else
                    'Si on appartient toujours à la même Subvention alors on est un rappel.
                    .RemoveAt(i - j)
                    j = j + 1
                End If
            Next
        End With

        'Récupération des rappels Subvention par créance sous forme d'un dataset
        _ListeRappelSubvention = New DataSet
        ' Copy duplicates both schema and data, so removing rows here leaves ListeRappel
        ' unchanged; the empty DataSet created on the line above is replaced at once.
        _ListeRappelSubvention = _ListeRappel.Copy

        Dim k As Integer = 0
        ' Same shrinking-index pattern with k as the offset: only rows of the
        ' RappelFamille.Subvention family remain.
        For i = 0 To _ListeRappelSubvention.Tables(0).Rows.Count - 1
            If _ListeRappelSubvention.Tables(0).Rows(i - k).Item("Rappel_Famille") <> RappelFamille.Subvention Then
                _ListeRappelSubvention.Tables(0).Rows.RemoveAt(i - k)
                k = k + 1
            End If
        Next
    End Sub

#Region "Méthodes d'accès à la base de données"
    'Fonction renvoyant True si aucune créance n'a été trouvée, False sinon
    Public Function IsEmpty() As Boolean
        ' Returns True both when no créance row matched and when the créance query failed, since
        ' _Creance_Id starts at -1.
        Return _Creance_Id = -1
    End Function

#Region "Update sur la créance"
    'Début de la transaction autour de la mise à jour de la créance
    Public Function BeginUpdateCreance() As Boolean
        If Not BDD.Open() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If Not BDD.BeginTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

    'Fonction de mise à jour de la sous-créance principale de la créance
    Public Function UpdateSousCreancePrincipale() As Integer
        Dim dsSousCreancePrincipale As New DataSet
        Dim strSQL As String = ""
        Dim SousCreance_Id As Integer
        Dim NumSubvention As Integer
        Dim drSousCreance As DataRow

        strSQL = "  SELECT * "
        strSQL &= " FROM ELRETRA_Creance "
        strSQL &= " WHERE Creance_Id = " & _Creance_Id
        If Not BDD.ExecuteSelect(strSQL, "infos_SSC_Principale", dsSousCreancePrincipale) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        ' If the créance row is not found on reread, the method stops with -1 before touching any
        ' sub-créance.
        If dsSousCreancePrincipale.Tables("infos_SSC_Principale").Rows.Count > 0 Then
            drSousCreance = dsSousCreancePrincipale.Tables("infos_SSC_Principale").Rows(0)
        Else
            msgBox.Show("Erreur de récupération de la créance existante", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        'Sub_id de la Sous-créance principale
        SousCreance_Id = -1
        'Numéro de la sous-créance à créer
        NumSubvention = 1

        'Si le nombre de jours est strictement positif alors on a une sous-créance sinon on supprime l'éventuelle sous créance et ses rappels associés
        If _Nb_Jour > 0 AndAlso Forfait_Id <> -1 Then
            If _SousCreancePrincipale_Id = -1 Then
                ' The new sub-créance gets number 1 through NumSubvention and the current
                ' _Nb_Jour; a -1 id from the helper aborts the method.
                SousCreance_Id = VELRELIA.Global.ELRETRA.CreationSousCreance(Creance_Id, Forfait_Id, CInt(drSousCreance.Item("Hote_Mode")), CStr(drSousCreance.Item("Categorie_Id")), CStr(drSousCreance.Item("Division_Divcod")), CStr(drSousCreance.Item("Regime_Lib")), _Nb_Jour, NumSubvention)
                If SousCreance_Id = -1 Then
                    Return -1
                End If

                'Annulation des éventuelles anciennes RO Principales, car uniquement associées à l'ancienne Sous-créance
                If Not AnnulerEventuellesAnciennesROPrincipales(Creance_Id, SousCreance_Id) Then
                    Return -1
                End If
            ElseIf IsSousCreanceConstatee(_SousCreancePrincipale_Id) Then
                If Not VELRELIA.Global.ELRETRA.AnnulationSousCreance(_SousCreancePrincipale_Id) Then
                    Return -1
                End If
                'Réinsertion de la sous-créance car il y a eu modification de la créance avec la suppression de la sous-créance du dataset
                SousCreance_Id = VELRELIA.Global.ELRETRA.CreationSousCreance(Creance_Id, Forfait_Id, CInt(drSousCreance.Item("Hote_Mode")), CStr(drSousCreance.Item("Categorie_Id")), CStr(drSousCreance.Item("Division_Divcod")), CStr(drSousCreance.Item("Regime_Lib")), _Nb_Jour, NumSubvention)
                If SousCreance_Id = -1 Then
                    Return -1
                End If

                'Recopie de toutes anciennes RO Principales ou Divers de la Sous-créance principale annulée vers la Sous-créance nouvellement créée
                If Not VELRELIA.Global.ELRETRA.RecopieAnciennesRO(_SousCreancePrincipale_Id, SousCreance_Id) Then
                    Return -1
                End If
            Else
                ' The existing id is returned even though only its values change.
                SousCreance_Id = _SousCreancePrincipale_Id

                If Not VELRELIA.Global.ELRETRA.ModificationSousCreance(_SousCreancePrincipale_Id, Forfait_Id, CType(CInt(drSousCreance.Item("Hote_Mode")), Mode), CStr(drSousCreance.Item("Categorie_Id")), CStr(drSousCreance.Item("Division_Divcod")), CStr(drSousCreance.Item("Regime_Lib")), _Nb_Jour) Then
                    Return -1
                End If
            End If
        Else
            ' With days at 0 or no forfait, an existing principal is cancelled when constatée and
            ' deleted otherwise.
            If _SousCreancePrincipale_Id <> -1 Then
                If IsSousCreanceConstatee(_SousCreancePrincipale_Id) Then
                    If Not VELRELIA.Global.ELRETRA.AnnulationSousCreance(_SousCreancePrincipale_Id) Then
                        Return -1
                    End If
                Else
                    If Not VELRELIA.Global.ELRETRA.SuppressionSousCreance(_SousCreancePrincipale_Id) Then
                        Return -1
                    End If
                End If
            End If
            ' Returns 0 rather than -1, so callers can tell "no sub-créance" apart from a failure;
            ' this also applies when there was nothing to remove.
            SousCreance_Id = 0
        End If

        Return SousCreance_Id
    End Function

    'Insertion d'une remise variable
    Public Function InsertRemiseVariable(ByVal Taux As Integer) As Boolean
        If CreationRemiseVariable(_Creance_Id, Taux, 1) = -1 Then
            Return False
        End If

        'Mise à jour uniquement si ajout ou annulation OK
        _RemiseVariable_Taux = Taux

        Return True
    End Function

    'Modification d'une remise variable modifiée pendant le chargement de toutes les remises variables
    Public Function UpdateRemiseVariable(ByVal Taux As Integer) As Boolean
        Dim RMVar_Id As Integer = GetIdRemiseVariableNonConstatee(_Creance_Id, 1)
        Dim strSQL As String

        ' Returning here writes nothing and leaves the cached rate unchanged.
        If RMVar_Id = 0 Then Return False

        If RMVar_Id <> -1 Then
            strSQL = "  UPDATE ELRETRA_RMVar "
            strSQL &= " SET "
            strSQL &= "   RMVar_Taux = " & Taux
            strSQL &= " WHERE RMVar_Id = " & RMVar_Id
            If Not BDD.ExecuteUpdate(strSQL) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Else
            If CreationRemiseVariable(_Creance_Id, -_RemiseVariable_Taux, 1) = -1 Then
                Return False
            End If

            If CreationRemiseVariable(_Creance_Id, Taux, 1) = -1 Then
                Return False
            End If
        End If

        'Mise à jour uniquement si ajout, annulation ou modification OK
        _RemiseVariable_Taux = Taux

        Return True
    End Function

    'Suppression d'une remise variable modifiée pendant le chargement de toutes les remises variables
    Public Function DeleteRemiseVariable() As Boolean
        Dim RMVar_Id As Integer = GetIdRemiseVariableNonConstatee(_Creance_Id, 1)
        Dim strSQL As String

        If RMVar_Id = 0 Then Return False

        If RMVar_Id <> -1 Then
            strSQL = "  DELETE "
            strSQL &= " FROM ELRETRA_RMVar "
            strSQL &= " WHERE RMVar_Id = " & RMVar_Id
            If Not BDD.ExecuteDelete(strSQL) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Else
            If CreationRemiseVariable(_Creance_Id, -_RemiseVariable_Taux, 1) = -1 Then
                Return False
            End If
        End If

        'Mise à jour uniquement si suppression ou annulation OK
        _RemiseVariable_Taux = 0

        Return True
    End Function
#End Region

#Region "Update sur la créance -> rappel"
    'Fonction renvoyant le montant du rappel d'une famille de rappels ou d'une subvention Taux
    Public Overloads Function MontantRappel(ByVal Famille As RappelFamille, Optional ByVal Subvention_Id As Integer = 0) As Integer
        Dim strSelect As String = "Rappel_Famille = " & CInt(Famille)

        If Subvention_Id <> 0 Then
            strSelect &= " AND Subvention_Id = " & Subvention_Id
        End If

        ' ListeRappel must not be Nothing here, which it becomes when the reminder query failed
        ' during loading.
        Dim rows As DataRow() = ListeRappel.Tables(0).Select(strSelect)
        If rows.Length <> 0 Then
            Return CType(rows(0).Item("Rappel_Mnt_Rappel"), Integer)
        End If

        Return 0
    End Function

    'Fonction renvoyant le motif du rappel d'une famille de rappels ou d'une subvention Taux
    Public Overloads Function MotifRappel(ByVal Famille As RappelFamille, Optional ByVal Subvention_Id As Integer = 0) As String
        Dim strSelect As String = "Rappel_Famille = " & CInt(Famille)

        If Subvention_Id <> 0 Then
            strSelect &= " AND Subvention_Id = " & Subvention_Id
        End If

        Dim rows As DataRow() = ListeRappel.Tables(0).Select(strSelect)
        If rows.Length <> 0 Then
            Return CType(rows(0).Item("Rappel_Motif"), String)
        End If

        Return ""
    End Function

    'Fonction pour insérer un rappel dans la créance courante
    Public Function InsertRappel(ByVal Famille As RappelFamille, ByVal Rappel_Id As Integer, ByVal Rappel_Lib As String, ByVal Montant As Integer, ByVal Motif As String, ByVal Paiement_Separe As Boolean, ByVal Avant_RP As Boolean, Optional ByVal Subvention_Id As Integer = -1) As Boolean
        Dim Rappel_Id2 As Integer

        Rappel_Id2 = CreationRappel(_Creance_Id, Famille, Rappel_Id, Rappel_Lib, Montant, Motif, Paiement_Separe, Avant_RP, Subvention_Id)
        If Rappel_Id2 = -1 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Looks up the loaded reminder for a family, ignoring the grant id, and passes its id, stored
    ''' label, flags and grant to the full overload. When the family has no loaded row, a reload
    ''' message is shown and False is returned.
    ''' </summary>
    Public Function UpdateRappel(ByVal Famille As RappelFamille, ByVal Montant As Integer, ByVal Motif As String) As Boolean
        Dim rows As DataRow() = _ListeRappel.Tables(0).Select("Rappel_Famille = " & CInt(Famille))
        If rows.Length > 0 Then
            ' IIf turns a null Rappel_Constat into False and any value into True; a null
            ' Subvention_Id becomes -1.
            Return UpdateRappel(Famille, CType(rows(0).Item("Rappel_Id"), Integer), CBool(IIf(IsDBNull(rows(0).Item("Rappel_Constat")), False, True)), CType(rows(0).Item("Rappel_Lib"), String), Montant, Motif, CType(rows(0).Item("Rappel_Paiement_Separe"), Boolean), CType(rows(0).Item("Rappel_Avant_RP"), Boolean), CType(IIf(IsDBNull(rows(0).Item("Subvention_Id")), -1, rows(0).Item("Subvention_Id")), Integer))
        End If
        msgBox.Show("Un rappel à modifier a changé entre temps. Veuillez recharger la fiche et réessayer à nouveau", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Return False
    End Function

    ''' <summary>
    ''' A reminder without a constat is updated in place. A reminder with a constat stays as it is:
    ''' its stored row is reread, an opposite row with the negated amount is inserted, and then a
    ''' new row with the new values is added. Example: stored 40 and new 55 add -40 and 55, so the
    ''' family total moves from 40 to 55.
    ''' </summary>
    Public Function UpdateRappel(ByVal Famille As RappelFamille, ByVal Rappel_Id As Integer, ByVal Constatee As Boolean, ByVal Rappel_Lib As String, ByVal Montant As Integer, ByVal Motif As String, ByVal Paiement_Separe As Boolean, ByVal Avant_RP As Boolean, Optional ByVal Subvention_Id As Integer = -1) As Boolean

        Dim strSql As String

        If Not Constatee Then
            strSql = "  UPDATE ELRETRA_Rappel "
            strSql &= " SET "
            strSql &= " Rappel_Lib = " & ToTxtBDD(Rappel_Lib)
            strSql &= ",Rappel_Famille = " & CInt(Famille)
            strSql &= ",Rappel_Mnt_Rappel = " & Montant
            ' Subvention_Id is written only for the Subvention family, and other families get
            ' Null. IIf returns Object, so either the Integer or the text Null is concatenated.
            strSql &= ",Subvention_Id = " & IIf(Famille = RappelFamille.Subvention, Subvention_Id, "Null")
            strSql &= ",Rappel_Motif = " & ToTxtBDD(Motif)
            ' Booleans are concatenated as their Visual Basic text, True or False.
            strSql &= ",Rappel_Paiement_Separe = " & Paiement_Separe
            strSql &= ",Rappel_Avant_RP = " & Avant_RP
            strSql &= " WHERE Rappel_Id = " & Rappel_Id
            If Not BDD.ExecuteUpdate(strSql, False) Then

                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Else
            Dim dsOldRappel As New DataSet
            Dim drOldRappel As DataRow

            strSql = "  SELECT * "
            strSql &= " FROM ELRETRA_Rappel "
            strSql &= " WHERE ELRETRA_Rappel.Rappel_Id = " & Rappel_Id
            If Not BDD.ExecuteSelect(strSql, "OldRappel", dsOldRappel, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If dsOldRappel.Tables(0).Rows.Count > 0 Then
                drOldRappel = dsOldRappel.Tables(0).Rows(0)
                'Insertion d'un rappel opposé
                If CreationRappel(_Creance_Id, Famille, -1, CStr(drOldRappel.Item("Rappel_Lib")),
                        CInt(-drOldRappel.Item("Rappel_Mnt_Rappel")), CStr(drOldRappel.Item("Rappel_Motif")),
                        CBool(drOldRappel.Item("Rappel_Paiement_Separe")), CBool(drOldRappel.Item("Rappel_Avant_RP")),
                        CType(IIf(IsDBNull(drOldRappel.Item("Subvention_Id")), -1, drOldRappel.Item("Subvention_Id")), Integer)) = -1 Then

                    Return False
                End If
            Else
                ' A reminder id that is not found in the database returns False without a message.
                Return False
            End If

            'Insertion du rappel
            If CreationRappel(_Creance_Id, Famille, -1, Rappel_Lib, Montant, Motif, Paiement_Separe, Avant_RP, Subvention_Id) = -1 Then
                Return False
            End If
        End If

        Return True
    End Function

    'Fonction pour effacer un rappel
    Public Function DeleteRappel(ByVal Famille As RappelFamille) As Boolean
        Dim rows As DataRow() = _ListeRappel.Tables(0).Select("Rappel_Famille = " & CInt(Famille))

        If rows.Length > 0 Then
            ' A null Rappel_Constat means the row can be deleted outright.
            Return DeleteRappel(CType(rows(0).Item("Rappel_Id"), Integer), CBool(IIf(IsDBNull(rows(0).Item("Rappel_Constat")), False, True)))
        End If

        Return True
    End Function

    ''' <summary>
    ''' Without a constat the row is deleted. With a constat, only an opposite row with the negated
    ''' amount is inserted; the original row stays, and the pair adds up to 0.
    ''' </summary>
    Public Function DeleteRappel(ByVal Rappel_Id As Integer, ByVal Constatee As Boolean) As Boolean
        Dim strSql As String

        If Not Constatee Then
            strSql = "  DELETE "
            strSql &= " FROM ELRETRA_Rappel "
            strSql &= " WHERE Rappel_Id = " & Rappel_Id
            If Not BDD.ExecuteDelete(strSql) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Else
            Dim dsOldRappel As New DataSet
            Dim drOldRappel As DataRow

            strSql = "  SELECT * "
            strSql &= " FROM ELRETRA_Rappel "
            strSql &= " WHERE ELRETRA_Rappel.Rappel_Id = " & Rappel_Id
            If Not BDD.ExecuteSelect(strSql, "OldRappel", dsOldRappel, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If dsOldRappel.Tables(0).Rows.Count > 0 Then
                drOldRappel = dsOldRappel.Tables(0).Rows(0)
                'Insertion d'un rappel opposé
                If CreationRappel(_Creance_Id, CType(CInt(drOldRappel.Item("Rappel_Famille")), RappelFamille), -1, CStr(drOldRappel.Item("Rappel_Lib")),
                        CInt(-drOldRappel.Item("Rappel_Mnt_Rappel")), CStr(drOldRappel.Item("Rappel_Motif")),
                        CBool(drOldRappel.Item("Rappel_Paiement_Separe")), CBool(drOldRappel.Item("Rappel_Avant_RP")),
                        CType(IIf(IsDBNull(drOldRappel.Item("Subvention_Id")), -1, drOldRappel.Item("Subvention_Id")), Integer)) = -1 Then

                    Return False
                End If
            Else
                Return False
            End If
        End If

        Return True
    End Function
#End Region

#Region "Update sur la créance -> bourse"
    'Insertion d'une Bourse
    Public Function InsertBourse(ByVal Bourse_Id As Integer, ByVal Nb_Jours As Integer, ByVal Nb_PartTaux As Integer, ByVal Montant As Integer, ByVal Paiement_Separe As Boolean) As Boolean
        Dim BourseAttrib_Id As Integer

        BourseAttrib_Id = VELRELIA.Global.ELRETRA.CreationBourse(_Creance_Id, Bourse_Id, Nb_Jours, Nb_PartTaux, Montant, Paiement_Separe)
        If BourseAttrib_Id = -1 Then
            Return False
        End If

        Me.Bourse.iBourseAttrib_Id = BourseAttrib_Id
        Me.Bourse.iBourse_Id = Bourse_Id
        Me.Bourse.iNb_Part = Nb_PartTaux
        Me.Bourse.iNb_Jour = Nb_Jours
        Me.Bourse.iMontant = Montant
        Me.Bourse.bPaiement_Separe = Paiement_Separe
        Me.Bourse.bAvant_RP = True

        Return True
    End Function

    'Modification d'un bourse modifiée pendant le chargement de toutes les bourses
    Public Function UpdateBourse(ByVal Bourse_Id As Integer, ByVal Nb_Jours As Integer, ByVal Nb_PartTaux As Integer, ByVal Montant As Integer, ByVal Paiement_Separe As Boolean) As Boolean
        Dim BourseAttrib_Id As Integer = GetIdBourseNonConstatee(_Creance_Id)
        Dim strSQL As String

        ' Returning here leaves both the database and the cached Bourse unchanged.
        If BourseAttrib_Id = 0 Then Return False

        If BourseAttrib_Id <> -1 Then
            strSQL = "  UPDATE ELRETRA_BourseAttrib "
            strSQL &= " SET "
            strSQL &= "   Bourse_Id = " & Bourse_Id
            strSQL &= ",  BourseAttrib_Nb_Part = " & Nb_PartTaux
            strSQL &= ",  BourseAttrib_Nb_Jour = " & Nb_Jours
            strSQL &= ",  BourseAttrib_Mnt_Bourse_Eleve = " & Montant
            strSQL &= ",  BourseAttrib_Paiement_Separe = " & Paiement_Separe
            strSQL &= ",  BourseAttrib_Avant_RP = True "
            strSQL &= " WHERE BourseAttrib_Id = " & BourseAttrib_Id
            If Not BDD.ExecuteUpdate(strSQL) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Else
            'Création d'une bourse inverse afin de retirer la bourse associée
            If VELRELIA.Global.ELRETRA.CreationBourse(_Creance_Id, Bourse.iBourse_Id, -Bourse.iNb_Jour, -Bourse.iNb_Part, -Bourse.iMontant, Bourse.bPaiement_Separe) = -1 Then
                Return False
            End If

            BourseAttrib_Id = VELRELIA.Global.ELRETRA.CreationBourse(_Creance_Id, Bourse_Id, Nb_Jours, Nb_PartTaux, Montant, Paiement_Separe)
            If BourseAttrib_Id = -1 Then
                Return False
            End If
        End If

        'Mise à jour uniquement si ajout, annulation ou modification OK
        Me.Bourse.iBourseAttrib_Id = BourseAttrib_Id
        Me.Bourse.iBourse_Id = Bourse_Id
        Me.Bourse.iNb_Part = Nb_PartTaux
        Me.Bourse.iNb_Jour = Nb_Jours
        Me.Bourse.iMontant = Montant
        Me.Bourse.bPaiement_Separe = Paiement_Separe
        Me.Bourse.bAvant_RP = True

        Return True
    End Function

    'Suppression d'un bourse modifiée pendant le chargement de toutes les bourses
    Public Function DeleteBourse() As Boolean
        Dim BourseAttrib_Id As Integer = GetIdBourseNonConstatee(_Creance_Id)
        Dim strSQL As String

        If BourseAttrib_Id = 0 Then Return False

        If BourseAttrib_Id <> -1 Then
            strSQL = "  DELETE "
            strSQL &= " FROM ELRETRA_BourseAttrib "
            strSQL &= " WHERE BourseAttrib_Id = " & BourseAttrib_Id
            If Not BDD.ExecuteDelete(strSQL) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Else
            'Création d'une bourse inverse afin de retirer la bourse associée
            If VELRELIA.Global.ELRETRA.CreationBourse(_Creance_Id, Bourse.iBourse_Id, -Bourse.iNb_Jour, -Bourse.iNb_Part, -Bourse.iMontant, Bourse.bPaiement_Separe) = -1 Then
                Return False
            End If
        End If

        'Mise à jour uniquement si suppression OK
        Me.Bourse.iBourseAttrib_Id = -1
        Me.Bourse.iBourse_Id = -1
        Me.Bourse.iNb_Part = 0
        Me.Bourse.iNb_Jour = 0
        Me.Bourse.iMontant = 0
        Me.Bourse.bPaiement_Separe = False
        Me.Bourse.bAvant_RP = True

        Return True
    End Function
#End Region

#Region "Update sur la créance -> Subvention"

    'Insertion d'une subv param
    Public Function InsertSubvention(ByVal Subvention_Id As Integer, ByVal SubventionMotif_Id As Integer, ByVal Montant As Integer, ByVal Taux As Integer, ByVal Paiement_Separe As Boolean, ByVal Avant_RP As Boolean, ByVal SubventionAttrib_Num As Integer) As Boolean
        Dim SubventionAttrib_Id As Integer
        SubventionAttrib_Id = VELRELIA.Global.ELRETRA.CreationSubventionAttrib(_Creance_Id, Subvention_Id, SubventionMotif_Id, Montant, Taux, Paiement_Separe, Avant_RP, SubventionAttrib_Num)
        If SubventionAttrib_Id = -1 Then
            Return False
        End If
        Return True
    End Function

    'Modification d'une subvention param modifiée pendant le chargement de toutes les subventions param
    Public Function UpdateSubvention( _
                ByVal SubventionAttrib_Id As Integer, _
                ByVal Constatee As Boolean, _
                ByVal Subvention_Id As Integer, _
                ByVal SubventionMotif_Id As Integer, _
                ByVal Montant As Integer, _
                ByVal Taux As Integer, _
                ByVal Paiement_Separe As Boolean, _
                ByVal Avant_RP As Boolean, _
                ByVal SubventionAttrib_Num As Integer _
                ) As Boolean

        Dim strSql As String

        ' Follows the same pattern as the reminder update. Without a constat the row is rewritten
        ' in place. With a constat, the stored values are negated into an opposite attribution and
        ' a new attribution is inserted, so the sums that SelectListeSubventionTaux compares
        ' against move to the new values.
        If Not Constatee Then
            strSql = "  UPDATE ELRETRA_SubventionAttrib "
            strSql &= " SET "
            strSql &= " Subvention_Id = " & Subvention_Id
            strSql &= ",SubventionMotif_Id = " & SubventionMotif_Id
            ' IIf returns Object; a zero amount or rate is written as the text Null, and any other
            ' value as its number.
            strSql &= ",SubventionAttrib_Mnt = " & IIf(Montant = 0, "Null", Montant)
            strSql &= ",SubventionAttrib_Taux = " & IIf(Taux = 0, "Null", Taux)
            strSql &= ",SubventionAttrib_Paiement_Separe = " & Paiement_Separe
            strSql &= ",SubventionAttrib_Avant_RP = " & Avant_RP
            strSql &= ",SubventionAttrib_Num = " & SubventionAttrib_Num
            strSql &= " WHERE SubventionAttrib_Id = " & SubventionAttrib_Id

            If Not BDD.ExecuteUpdate(strSql, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Else
            Dim dsOldSubvAttrib As New DataSet
            Dim drOldSubvAttrib As DataRow

            strSql = "  SELECT * "
            strSql &= " FROM ELRETRA_SubventionAttrib "
            strSql &= " WHERE ELRETRA_SubventionAttrib.SubventionAttrib_Id = " & SubventionAttrib_Id
            If Not BDD.ExecuteSelect(strSql, "OldSA", dsOldSubvAttrib, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If dsOldSubvAttrib.Tables(0).Rows.Count > 0 Then
                drOldSubvAttrib = dsOldSubvAttrib.Tables(0).Rows(0)

                ' Null stored amounts and rates are negated as 0; a stored 40 becomes -40.
                Dim iMontant As Integer = 0
                If Not IsDBNull(drOldSubvAttrib.Item("SubventionAttrib_Mnt")) Then
                    iMontant = CInt(-drOldSubvAttrib.Item("SubventionAttrib_Mnt"))
                End If
                Dim iTaux As Integer = 0
                If Not IsDBNull(drOldSubvAttrib.Item("SubventionAttrib_Taux")) Then
                    iTaux = CInt(-drOldSubvAttrib.Item("SubventionAttrib_Taux"))
                End If

                'Insertion d'une subvention attribuée opposé
                If VELRELIA.Global.ELRETRA.CreationSubventionAttrib(_Creance_Id, _
                        CInt(drOldSubvAttrib.Item("Subvention_Id")), _
                        CInt(drOldSubvAttrib.Item("SubventionMotif_Id")), _
                        iMontant, _
                        iTaux, _
                        CBool(drOldSubvAttrib.Item("SubventionAttrib_Paiement_Separe")), _
                        CBool(drOldSubvAttrib.Item("SubventionAttrib_Avant_RP")), _
                        CInt(drOldSubvAttrib.Item("SubventionAttrib_Num"))) = -1 Then

                    Return False
                End If
            Else
                Return False
            End If

            'Insertion d'une subvention attribuée
            If VELRELIA.Global.ELRETRA.CreationSubventionAttrib(_Creance_Id, Subvention_Id, SubventionMotif_Id, Montant, Taux, Paiement_Separe, Avant_RP, SubventionAttrib_Num) = -1 Then
                Return False
            End If
        End If

        Return True
    End Function

    'Suppression d'une subvention param modifiée pendant le chargement de toutes les subventions params
    Public Function DeleteSubvention(ByVal SubventionAttrib_Id As Integer, ByVal Constatee As Boolean) As Boolean
        Dim strSql As String

        If Not Constatee Then
            strSql = "  DELETE "
            strSql &= " FROM ELRETRA_SubventionAttrib "
            strSql &= " WHERE SubventionAttrib_Id = " & SubventionAttrib_Id
            If Not BDD.ExecuteDelete(strSql) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Else
            Dim dsOldSubvAttrib As New DataSet
            Dim drOldSubvAttrib As DataRow

            strSql = "  SELECT * "
            strSql &= " FROM ELRETRA_SubventionAttrib "
            strSql &= " WHERE ELRETRA_SubventionAttrib.SubventionAttrib_Id = " & SubventionAttrib_Id
            If Not BDD.ExecuteSelect(strSql, "OldSA", dsOldSubvAttrib, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If dsOldSubvAttrib.Tables(0).Rows.Count > 0 Then
                drOldSubvAttrib = dsOldSubvAttrib.Tables(0).Rows(0)

                Dim iMontant As Integer = 0
                If Not IsDBNull(drOldSubvAttrib.Item("SubventionAttrib_Mnt")) Then
                    iMontant = CInt(-drOldSubvAttrib.Item("SubventionAttrib_Mnt"))
                End If
                Dim iTaux As Integer = 0
                If Not IsDBNull(drOldSubvAttrib.Item("SubventionAttrib_Taux")) Then
                    iTaux = CInt(-drOldSubvAttrib.Item("SubventionAttrib_Taux"))
                End If

                'Insertion d'une subvention attribuée opposée
                If VELRELIA.Global.ELRETRA.CreationSubventionAttrib(_Creance_Id, _
                        CInt(drOldSubvAttrib.Item("Subvention_Id")), _
                        CInt(drOldSubvAttrib.Item("SubventionMotif_Id")), _
                        iMontant, _
                        iTaux, _
                        CBool(drOldSubvAttrib.Item("SubventionAttrib_Paiement_Separe")), _
                        CBool(drOldSubvAttrib.Item("SubventionAttrib_Avant_RP")), _
                        CInt(drOldSubvAttrib.Item("SubventionAttrib_Num"))) = -1 Then

                    Return False
                End If
            Else
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns, as one string, the distinct ids of variable grants that have tranches for this
    ''' créance's period. Grants whose attributed amounts for this créance sum above 0 are excluded.
    ''' COALESCE gives an empty string when none remain, and a failed query returns CStr(False).
    ''' </summary>
    Public Function GetIdsSubventionVarNonAttribuees() As String
        Dim dsSubventionVarNonAttribuees As New DataSet
        Dim strSQl As String

        strSQl = "  SELECT COALESCE(GROUP_CONCAT(distinct Subvention_Id::text), '') AS SubventionVarNonAttribuee "
        strSQl &= " FROM ELRETRA_Subvention "
        strSQl &= "   INNER JOIN ELRETRA_SubventionVar ON ELRETRA_SubventionVar.SubventionVar_Id = ELRETRA_Subvention.SubventionVar_Id "
        strSQl &= "   INNER JOIN ELRETRA_SubventionVarTranche ON ELRETRA_SubventionVarTranche.SubventionVar_Id = ELRETRA_SubventionVar.SubventionVar_Id "
        strSQl &= " WHERE ELRETRA_SubventionVarTranche.Periode_Id = (SELECT Periode_Id FROM ELRETRA_Creance WHERE Creance_Id = " & _Creance_Id & ")"
        ' Grants whose attributed amounts here sum to 0 or less, or that have no attribution at
        ' all, stay in the list.
        strSQl &= "   AND Subvention_Id NOT IN (SELECT Subvention_Id FROM ELRETRA_SubventionAttrib WHERE Creance_Id = " & _Creance_Id & " GROUP BY Subvention_Id HAVING SUM(SubventionAttrib_Mnt) > 0)"
        If Not BDD.ExecuteSelect(strSQl, "IdsSubventionVarNonAttribuees", dsSubventionVarNonAttribuees) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return CStr(False)
        Else
            ' The aggregate query yields a single row, so Rows(0) is present after a successful
            ' run.
            Return CStr(dsSubventionVarNonAttribuees.Tables("IdsSubventionVarNonAttribuees").Rows(0).Item("SubventionVarNonAttribuee"))
        End If
    End Function

    ''' <summary>
    ''' Returns True at the first SubventionMnt row that has a SubventionVar_Id. With the flag set,
    ''' that variable grant must also have a tranche with a Bareme_Id; otherwise the next row is
    ''' tried. Exit Function on a Nothing list returns the Boolean default, False, and a failed
    ''' tranche query also returns False.
    ''' </summary>
    Public Function HasSubventionVar(bEtTranchesBaseesSurBareme As Boolean) As Boolean
        If _ListeSubventionMnt Is Nothing Then Exit Function

        For Each Rowsub As DataRow In _ListeSubventionMnt.Tables("SubventionMnt").Rows
            If Not IsDBNull(Rowsub.Item("SubventionVar_Id")) Then
                If bEtTranchesBaseesSurBareme Then
                    Dim dsTranchesAvecBareme As New DataSet
                    Dim strSql As String = " SELECT SubventionVarTranche_Id"
                    strSql &= " FROM ELRETRA_SubventionVarTranche "
                    strSql &= " WHERE SubventionVar_Id = " & Rowsub.Item("SubventionVar_Id")
                    strSql &= "   AND Bareme_Id IS NOT NULL "

                    If Not BDD.ExecuteSelect(strSql, "TranchesAvecBareme", dsTranchesAvecBareme) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    If dsTranchesAvecBareme.Tables("TranchesAvecBareme").Rows.Count > 0 Then
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Walks SubventionMnt with the same selection as HasSubventionVar. For each chosen variable
    ''' grant it computes a value with CalculerMntSubventionVar and applies it with
    ''' AppliquerSubventionMontant. A computed value below 0 or a failed apply returns False at
    ''' once, after the earlier grants have already been applied.
    ''' </summary>
    Public Function RecalculerSubventionVar(bQueCellesATranchesBaseesSurBareme As Boolean) As Boolean
        Dim bCalculer As Boolean = False

        'Calculer les subventions variables
        For Each rowSub As DataRow In _ListeSubventionMnt.Tables("SubventionMnt").Rows
            bCalculer = False
            'On calcule si c'est une subvention variable et que c'est obligatoire soit parce que ce n'est pas demandé
            'soit quand bQueCellesATranchesBaseesSurBareme est à true, si elle a au moins une tranche basée sur un barème.
            'N'essayer de calculer que s'il y a des barèmes qui sont saisis sinon le calcul ne peut pas se passer bien.
            If Not IsDBNull(rowSub.Item("SubventionVar_Id")) Then
                If bQueCellesATranchesBaseesSurBareme Then
                    Dim dsTranchesAvecBareme As New DataSet
                    Dim strSql As String = " SELECT SubventionVarTranche_Id"
                    strSql &= " FROM ELRETRA_SubventionVarTranche "
                    strSql &= " WHERE SubventionVar_Id = " & rowSub.Item("SubventionVar_Id")
                    strSql &= "   AND Bareme_Id IS NOT NULL "

                    If Not BDD.ExecuteSelect(strSql, "TranchesAvecBareme", dsTranchesAvecBareme) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    If dsTranchesAvecBareme.Tables("TranchesAvecBareme").Rows.Count > 0 Then
                        bCalculer = True
                    End If
                Else
                    bCalculer = True
                End If
                'Si c'est une subvention variable et qu'il faut la calculer, on la calcule
                If bCalculer Then
                    Dim Montant_Id As Integer = VELRELIA.Global.ELRETRA.CalculerMntSubventionVar(_Creance_Id, CInt(rowSub.Item("Subvention_Id")), Nothing)
                    If Montant_Id < 0 Then
                        Return False
                    End If

                    ' Passes the computed value on as Montant_Id, together with the constructor's
                    ' host and period, the grant's motive and the cached host names.
                    If Not VELRELIA.Global.ELRETRA.AppliquerSubventionMontant(_Creance_Id, Hote_Id, Periode_Id, CInt(rowSub.Item("Subvention_Id")), CType(rowSub.Item("SubventionMotif_Id"), Integer), Montant_Id, _Hote_Elenom, _Hote_Elepre) Then
                        Return False
                    End If
                End If
            End If
        Next

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Commits the transaction opened by BeginUpdateCreance and then closes the connection; a
    ''' failure at either step is shown and gives False.
    ''' </summary>
    Public Function EndUpdateCreance() As Boolean
        If Not BDD.CommitTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Not BDD.Close() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

#End Region

End Class
