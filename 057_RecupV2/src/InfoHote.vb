' Loads one host's record from the database and records self-service restaurant passages for that
' host. HoteExist must run first and return True. It matches the host by number, or by normalised
' name when the number gives no single row, and stores the host's id, mode, regime, type and
' establishment in private fields. PassageExist and InsertSelfPassage then use those fields, the
' first to look for an identical journal entry and the second to save a passage with its tariff,
' accounts, balance and anomaly mask. Any failed database read goes through TraiteError, which
' raises an exception.
Option Strict On
Option Explicit On

Public Class InfoHote


#Region "Champs Privés"
    Private _Mnt_Aide_Dej As Integer
    Private _CompteId4 As Integer
    Private _CompteId7 As Integer

    ''' <summary>
    ''' These five fields are set only by HoteExist from the matched row, so they keep their default
    ''' values until it succeeds.
    ''' </summary>
    Private _Etab_Id As Integer
    Private _Hote_Elecom As VELRELIA.Global.TypeHote
    Private _Hote_Id As Integer
    Private _Hote_Mode As VELRELIA.Global.Mode
    Private _Regime_Id As Integer
    Private _Tarif_Num As Integer
    Private _Tarif_Lib As String
#End Region

#Region "Propriétés"
    ''' <summary>
    ''' Montant aide repas
    ''' </summary>
    Public ReadOnly Property Mnt_Aide_Dej() As Integer
        Get
            Return Me._Mnt_Aide_Dej
        End Get
    End Property
    Public ReadOnly Property CompteId4() As Integer
        Get
            Return Me._CompteId4
        End Get
    End Property
    Public ReadOnly Property CompteId7() As Integer
        Get
            Return Me._CompteId7
        End Get
    End Property

    Public ReadOnly Property Etab_Id() As Integer
        Get
            Return Me._Etab_Id
        End Get
    End Property
    Public ReadOnly Property Hote_Elecom() As VELRELIA.Global.TypeHote
        Get
            Return Me._Hote_Elecom
        End Get
    End Property
    Public ReadOnly Property Hote_Id() As Integer
        Get
            Return Me._Hote_Id
        End Get
    End Property
    Public ReadOnly Property Hote_Mode() As VELRELIA.Global.Mode
        Get
            Return Me._Hote_Mode
        End Get
    End Property
    Public ReadOnly Property Regime_Id() As Integer
        Get
            Return Me._Regime_Id
        End Get
    End Property
    Public ReadOnly Property Tarif_Num() As Integer
        Get
            Return Me._Tarif_Num
        End Get
    End Property
    Public ReadOnly Property Tarif_Lib() As String
        Get
            Return Me._Tarif_Lib
        End Get
    End Property

#End Region

#Region "Constructeur"
    Public Sub New()

    End Sub
#End Region

#Region "Méthodes Privée"
    ''' <summary>
    ''' Always throws. On cancellation the message says the operation was cancelled and the
    ''' processed passages will not be inserted, and the driver's error text is dropped; otherwise
    ''' the error text is used as is.
    ''' </summary>
    Private Sub TraiteError(ByVal ErrorMessage As String, ByVal Cancel As Boolean)

        Dim Msg As String

        If Cancel Then
            Msg = "Vous avez annuler l'opération en cours." + vbCrLf
            Msg += "Tous les passages traités ne seront pas insérés dans LorbeVo V3." + vbCrLf
        Else
            Msg = ErrorMessage
        End If

        Throw New System.Exception(Msg)
    End Sub
#End Region

#Region "Méthodes Publiques"
    ''' <summary>
    ''' Vérifier si l'hote existe dans la base de donnée
    ''' </summary>
    ''' <param name="Numelv">Numelv de l'hote</param>
    ''' <param name="NomPrenom">Nom et Prénom de l'hote</param>
    ''' <returns>Return True si l'hote existe</returns>
    Public Function HoteExist(ByVal Numelv As Integer, ByVal NomPrenom As String) As Boolean

        Dim dsHote As New DataSet
        Dim dtHote As DataTable
        Dim RequeteSQL As String

        ' The first lookup uses the host number, which is an Integer concatenated straight into
        ' the query.
        RequeteSQL = "SELECT HoteInfos_Numelv, Hote_Id, Hote_Mode, Regime_Id, Hote_Elecom, Etab_Id"
        RequeteSQL += " FROM TSF_HoteInfos"
        RequeteSQL += "   INNER JOIN TSF_Hote ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id"
        RequeteSQL += " WHERE HoteInfos_Numelv = " + Numelv.ToString

        'Créer le lecteur de données pour la table TSF personnelle.
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(RequeteSQL, "Hote_Id", dsHote, False) Then
            'Une erreur s'est produite lors de la lecture de la table
            Me.TraiteError(VELRELIA.Global.Variables.BDD.ErrorMessage, VELRELIA.Global.Variables.BDD.CommandCanceled)
            ' TraiteError always throws, so the caller gets an exception rather than False.
            Return False
        End If

        ' The number must match exactly one row; zero or several matches fall back to the name
        ' lookup.
        If dsHote.Tables(0).Rows.Count = 1 Then
            dtHote = dsHote.Tables(0)
        Else
            ' The name is normalised here and the columns are normalised by the database function
            ' of the same name, so both sides are compared in the same form. NomPrenom must hold
            ' the last name followed by the first name, matching Hote_Elenom || Hote_Elepre.
            NomPrenom = VELRELIA.Conversion.Convert.NoSpecialChar(NomPrenom, False)
            RequeteSQL = "SELECT HoteInfos_Numelv, Hote_Id, Hote_Mode, Regime_Id, Hote_Elecom, Etab_Id"
            RequeteSQL += " FROM TSF_Hote"
            RequeteSQL += "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
            ' Any single quote in the name is doubled so that it stays inside the SQL string
            ' literal.
            RequeteSQL += " WHERE NoSpecialChar(Hote_Elenom || Hote_Elepre) = '" + Replace(NomPrenom, "'", "''") + "'"

            'Créer le lecteur de données pour la table TSF personnelle.
            If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(RequeteSQL, "Hote_NomPrenom", dsHote, False) Then
                'Une erreur s'est produite lors de la lecture de la table
                Me.TraiteError(VELRELIA.Global.Variables.BDD.ErrorMessage, VELRELIA.Global.Variables.BDD.CommandCanceled)
                Return False
            End If
            ' The second result is read from Tables(1), the table after the first query's result
            ' in the same DataSet.
            If dsHote.Tables(1).Rows.Count = 1 Then
                dtHote = dsHote.Tables(1)
            Else
                ' No match, or an ambiguous one, leaves every host field unchanged.
                Return False
            End If
        End If

        ' CInt on a DBNull column would throw, so these five columns must be filled for the
        ' matched host.
        Me._Hote_Mode = CType(CInt(dtHote.Rows(0).Item("Hote_Mode")), VELRELIA.Global.Mode)
        Me._Regime_Id = CInt(dtHote.Rows(0).Item("Regime_Id"))
        Me._Hote_Elecom = CType(CInt(dtHote.Rows(0).Item("Hote_Elecom")), VELRELIA.Global.TypeHote)
        Me._Etab_Id = CInt(dtHote.Rows(0).Item("Etab_Id"))
        Me._Hote_Id = CInt(dtHote.Rows(0).Item("Hote_Id"))

        Return True

    End Function

    ''' <summary>
    ''' Insérer un passage self
    ''' </summary>
    ''' <param name="Date_Action">Date du passage</param>
    ''' <param name="Usage">Usage du passage</param>
    ''' <param name="Borne">Numéro de borne</param>
    ''' <param name="Montant">Montant du passage</param>
    ''' <param name="Anomalie">Anomalie du passage</param>
    Public Sub InsertSelfPassage(ByVal Date_Action As Date, ByVal Usage As VELRELIA.Global.Usage, ByVal Borne As Integer, ByVal Montant As Integer, ByVal Anomalie As String)

        ' Relies on the host fields filled by HoteExist; with Hote_Id still at its default, the
        ' tariff, balance and passage all refer to that default id.
        Dim Tarif_Montant As Integer
        Dim Compte_Id As Integer
        Dim Compte7_Id As Integer
        Dim Tarif_Libelle As String = ""
        Dim Tarif_Numero As Integer
        Dim TVA As Integer = 0
        Dim BorneTemp As Integer = 0
        Dim Tarif_Id As Integer = -1


        'recherche du tarif par defaut
        For i = 1 To VELRELIA.Global.Variables.ListAppli(1).Appli_Nb_Bornes_Used
            ' With Borne = 0 each terminal is tried in turn: if 3 terminals are used, 1, 2 and 3
            ' are queried until one yields a tariff. With a nonzero Borne the same terminal is
            ' queried on every pass.
            If Borne = 0 Then
                BorneTemp = i
            Else
                BorneTemp = Borne
            End If
            VELRELIA.Global.Data.GetTarif(Me._Hote_Id, VELRELIA.Global.Appli.Resto, Usage, BorneTemp, Tarif_Numero, Tarif_Libelle, TVA, Tarif_Id)
            ' The loop stops as soon as Tarif_Id is no longer -1.
            If Tarif_Id <> -1 Then
                Exit For
            End If
        Next
        ' The amount saved is the caller's Montant; the tariff lookup supplies only the number,
        ' label and VAT.
        Tarif_Montant = Montant
        Dim listAnomalie As New ArrayList

        VELRELIA.Global.Resto.GetCompteSelf(Me._Hote_Elecom, Me._Etab_Id, Compte_Id, Compte7_Id)

        Dim AnoTemp As Long

        ' Anomalie must not be Nothing, because StartsWith is called on it. Only a leading "A"
        ' sets the horodating refusal bit; otherwise AnoTemp stays 0.
        If Anomalie.StartsWith("A") Then
            listAnomalie.Add(CType(VELRELIA.Global.Anomalie.Passage_Refus_Horodatage, VELRELIA.Global.Anomalie))
            AnoTemp = VELRELIA.Conversion.Convert.EncodeToBit(listAnomalie)
        End If

        ' The caller's Borne is saved, so a passage given terminal 0 is stored with 0 even if the
        ' tariff came from another terminal. The account balance is read before the passage is
        ' saved.
        VELRELIA.Global.Resto.SavePassageSelf(Me.Hote_Id, VELRELIA.Global.Acte.Passage_RS_Self, Usage, Tarif_Montant, Date_Action, Me._Hote_Mode, Me._Regime_Id, Borne, Compte_Id, Compte7_Id, VELRELIA.Global.Journal.GetSoldeCompte(Compte_Id, Me._Hote_Id), Tarif_Numero.ToString, Tarif_Libelle, AnoTemp, "", False, VELRELIA.Global.Utils.GetNumSerie.ToString, True, _Rapport:=Nothing)

        ' An event is also recorded on the host's file, carrying the passage date.
        VELRELIA.Global.Evenement.SetEvenFiche(Me._Hote_Id, VELRELIA.Global.Acte.Passage_RS_Self, "Ajout d'un passage RecupV2 pour le " & Date_Action.ToShortDateString)

    End Sub

    ''' <summary>
    ''' Verifier si le passage existe
    ''' </summary>
    ''' <param name="dtDate">Date du passage self</param>
    ''' <param name="Usage">Usage du passage self</param>
    ''' <param name="Borne">Numéro de la borne du passage self</param>
    Public Function PassageExist(ByVal dtDate As Date, ByVal Usage As VELRELIA.Global.Usage, ByVal Borne As Integer) As Boolean

        ' Filters on Me._Hote_Id, so HoteExist must have succeeded first.
        Dim dsJournal As New DataSet

        'Table TSC_Journal 
        Dim RequeteSQL As String
        RequeteSQL = " SELECT Hote_Id "
        RequeteSQL += " FROM TSC_Journal"
        RequeteSQL += "   INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
        RequeteSQL += " WHERE Hote_Id = " + Me._Hote_Id.ToString
        ' The date is compared for exact equality, so a passage only counts as a duplicate if the
        ' stored action time is the same as dtDate.
        RequeteSQL += " AND Journal_Date_Heure_Action = " + VELRELIA.Conversion.Convert.ToDateBDD(dtDate.ToString)
        RequeteSQL += " AND Journal_Acte = " + CStr(VELRELIA.Global.Acte.Passage_RS_Self)
        RequeteSQL += " AND Journal_Usage = " + CInt(Usage).ToString
        RequeteSQL += " AND JournalResto_Borne = " + Borne.ToString


        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(RequeteSQL, "Journal", dsJournal, False) Then
            'Une erreur s'est produite lors de la lecture de la table
            Me.TraiteError(VELRELIA.Global.Variables.BDD.ErrorMessage, VELRELIA.Global.Variables.BDD.CommandCanceled)
            ' TraiteError always throws, so this True is not returned.
            Return True
        End If

        ' Any matching journal row, one or more, counts as an existing passage.
        If dsJournal.Tables(0).Rows.Count > 0 Then
            Return True
        End If
        Return False

    End Function
#End Region

End Class
