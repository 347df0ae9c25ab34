' Records money movements in the TSC_Journal ledger and reads balances and quotas back from it.
' Every movement is a row holding a credit or a debit in the lower currency unit. Its row id comes
' from NextId('TSC_Journal'), and its counterpart rows share one Journal_Piece drawn from
' NextValeur('Journal_Piece'). The InsertCreditJournal, InsertDebitJournal and InsertJournal
' overloads all end in the full InsertJournal. An encaissement instead goes through InsertEncaiss,
' which writes one debit with EncaissDebit, the credits with EncaissCredit and a
' TSC_JournalEncaiss row tied to the debit's id, in one transaction when _Connect is True.
' Balances start from the latest TSC_HoteCompte closing plus later movements, quota checks count
' passages or debits over the period from GetPeriodeQuota, and all of it shares the Variables.BDD
' connection.
Imports VELRELIA.Environnement
Imports System.Data
Imports VELRELIA.Ressources
Imports VELRELIA.Message
Imports VELRELIA.Module_Main
Imports VELRELIA.Validation
Imports VELRELIA.Conversion
Imports VELRELIA.Config
Imports VELRELIA.V3_Module_Main
Imports System.Windows.Forms

Partial Public Class Journal
#Region " Déclarations des enum "

    ''' <summary>
    ''' Drives which ids the rows carry. CJ rows hold Jet_Id and no Hote_Id; Caution rows also
    ''' hold Caution_Id and mark the deposit cashed; ELRETRA credits are split over creance
    ''' accounts.
    ''' </summary>
    Public Enum TypeEncaiss
        ''' <summary>
        ''' Only the first four members have values of their own, 0 to 3. Most of the names that
        ''' follow are aliases holding one of those values, so an equality test or Select Case
        ''' cannot tell an alias from its target. Of all the members, the methods here test only CJ,
        ''' Caution and ELRETRA.
        ''' </summary>
        Encaissement = 0
        CJ = 1
        Caution = 2
        ELRETRA = 3
        ' Noms employés par les autres parties (autre version de l'énumération)
        Aucun = Encaissement
        Hote = Encaissement
        Espece = Encaissement
        Journal = Encaissement
        ''' <summary>
        ''' Jet, Credit and EncaissementCarnetCollector hold the CJ value 1. Rows written with any
        ''' of them get a Null Hote_Id and carry Jet_Id, and InsertEncaiss logs no event for them.
        ''' </summary>
        Jet = CJ
        ''' <summary>
        ''' Creance, Creances, CreanceCLT, FactureELRETRA, ET_Encaissement_ELRETRA and
        ''' Encaissement_FORFAIT all equal ELRETRA (3). Any of them sends each credit through the
        ''' creance split in EncaissCredit and the creance label join on the receipt.
        ''' </summary>
        Creance = ELRETRA
        Creances = ELRETRA
        CreanceCLT = ELRETRA
        FactureELRETRA = ELRETRA
        Credit = CJ
        ET_Encaissement_ELRETRA = ELRETRA
        ''' <summary>
        ''' CREDIT_COMPTE through ContentieuxEnCours take the values 4 to 15 in order. No method
        ''' here branches on them, so an encaissement passed with one of them is written exactly
        ''' like Encaissement by EncaissDebit and EncaissCredit, and still gets an event.
        ''' </summary>
        CREDIT_COMPTE = 4
        CREDIT_COMPTE_HOTE = 5
        CREDIT_COMPTE_CREANCE = 6
        VENTE_ET_CREDIT_COMPTE = 7
        Facture = 8
        Direct = 9
        EstVirDirect = 10
        ElèveIdentifié = 11
        Bureau = 12
        CreditTotal = 13
        CreditTotalTous = 14
        ContentieuxEnCours = 15
        Encaissement_TS = Encaissement
        EncaissementCarnetCollector = CJ
        ''' <summary>
        ''' Depot_Caution equals Caution (2). It fills Caution_Id on every row of the encaissement
        ''' and sets Caution_Encaisse on the TSC_Caution row.
        ''' </summary>
        Depot_Caution = Caution
        Encaissement_FORFAIT = ELRETRA
        Self = Encaissement
    End Enum

    ''' <summary>
    ''' TypeTransf has three distinct values: Transfert 0, VersELRETRA 1 and None 2. Every other
    ''' member aliases one of the first two. None of the methods here read this enum.
    ''' </summary>
    Public Enum TypeTransf
        Transfert = 0
        VersELRETRA = 1
        ' Noms employés par les autres parties (autre version de l'énumération)
        None = 2
        Interne = Transfert
        TS_TS = Transfert
        COMPTEBENEF = Transfert
        ELRETRA = VersELRETRA
        Dcr = VersELRETRA
        Sapin = VersELRETRA
        TS_TSRODL = VersELRETRA
        CREANCEBENEF = VersELRETRA
        Creance = VersELRETRA
    End Enum

    ''' <summary>
    ''' Re-exposes Acte.Transfert under the Journal type with the same numeric value, so a CInt or
    ''' CType between the two keeps the number.
    ''' </summary>
    Public Enum JournalActe
        Transfert = Acte.Transfert
    End Enum

    ' Actes des encaissements relevés par la FQE (autres noms).
    Public Const Encaiss_Reglement As Acte = Acte.Encaissement
    Public Const Encaiss_Facture As Acte = Acte.Facture
    Public Const Encaiss_Ajustement As Acte = Acte.ELRETRA_Ajustement
    Public Const Encaiss_Acompte As Acte = Acte.AcompReglement
    Public Const Encaiss_Acompte_Reps As Acte = Acte.Acompte_Reps

#End Region

#Region " Déclarations des objets "

    ''' <summary>
    ''' One credit line of an encaissement, with amounts in the lower unit. Hote_Id 0 means the
    ''' payer's person, and Compte_Credit_Id is -1 unless set. For ELRETRA only Creance_Id, Hote_Id
    ''' and Mnt_Credit are read; the accounts and the balance come from the creance.
    ''' </summary>
    Public Class DetailCredit
        ''' <summary>
        ''' The default 0 makes EncaissCredit fall back to the encaissement's _Hote_Id, because it
        ''' uses this value only when it is above 0.
        ''' </summary>
        Private _Hote_Id As Integer = 0
        Private _Creance_Id As Integer = 0
        Private _Mnt_ARendre As Integer = 0
        Private _Mnt_Credit As Integer = 0
        ''' <summary>
        ''' Read only on the non-ELRETRA path, where it is written verbatim to Journal_Solde_Avant.
        ''' The ELRETRA path takes its balance from the creance preparation instead.
        ''' </summary>
        Private _Solde_Avant As Integer = 0
        Private _Compte_Credit_Id As Integer = -1

        Public Property Hote_Id() As Integer
            Get
                Return _Hote_Id
            End Get
            Set(ByVal Value As Integer)
                _Hote_Id = Value
            End Set
        End Property
        Public Property Creance_Id() As Integer
            Get
                Return _Creance_Id
            End Get
            Set(ByVal Value As Integer)
                _Creance_Id = Value
            End Set
        End Property
        Public Property Mnt_ARendre() As Integer
            Get
                Return _Mnt_ARendre
            End Get
            Set(ByVal Value As Integer)
                _Mnt_ARendre = Value
            End Set
        End Property
        Public Property Mnt_Credit() As Integer
            Get
                Return _Mnt_Credit
            End Get
            Set(ByVal Value As Integer)
                _Mnt_Credit = Value
            End Set
        End Property
        Public Property Solde_Avant() As Integer
            Get
                Return _Solde_Avant
            End Get
            Set(ByVal Value As Integer)
                _Solde_Avant = Value
            End Set
        End Property
        Public Property Compte_Credit_Id() As Integer
            Get
                Return _Compte_Credit_Id
            End Get
            Set(ByVal Value As Integer)
                _Compte_Credit_Id = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds the payment data shared by every row of one encaissement. Date_Heure becomes
    ''' Journal_Date_Heure_Action and Detail_Vente becomes Journal_Detail on the debit and credit
    ''' rows. Etab_Payeur, Lieu_Compens, Num_Cheque, Nom_Tireur, PaiementService_Id, Appli_Id and
    ''' Borne go to the TSC_JournalEncaiss row.
    ''' </summary>
    Public Class DetailEncaiss
        ''' <summary>
        ''' Starts at -1, which InsertJournalEncaiss writes as Null. PaiementService_Id below works
        ''' the same way.
        ''' </summary>
        Private _Appli_Id As Appli = -1
        ''' <summary>
        ''' The terminal number goes to JournalEncaiss_Borne in InsertEncaiss. InsertEncaissPartage
        ''' ignores it and writes 0.
        ''' </summary>
        Private _Borne As Integer = 0
        Private _Etab_Payeur As String = ""
        Private _Lieu_Compens As String = ""
        Private _MoyPaiement_Lib As String = ""
        Private _Num_Cheque As String = ""
        Private _Nom_Tireur As String = ""
        Private _Detail_Vente As String = ""
        ''' <summary>
        ''' Has no initial value, so callers must set it: it becomes the action date of the debit
        ''' and of every credit, and balances and quotas filter on that date.
        ''' </summary>
        Private _Date_Heure As Date
        Private _PaiementService_Id As Integer = -1

        Public Property Appli_Id() As Appli
            Get
                Return _Appli_Id
            End Get
            Set(ByVal Value As Appli)
                _Appli_Id = Value
            End Set
        End Property
        Public Property Borne() As Integer
            Get
                Return _Borne
            End Get
            Set(ByVal Value As Integer)
                _Borne = Value
            End Set
        End Property
        Public Property Etab_Payeur() As String
            Get
                Return _Etab_Payeur
            End Get
            Set(ByVal Value As String)
                _Etab_Payeur = Value
            End Set
        End Property
        Public Property Lieu_Compens() As String
            Get
                Return _Lieu_Compens
            End Get
            Set(ByVal Value As String)
                _Lieu_Compens = Value
            End Set
        End Property
        Public Property MoyPaiement_Lib() As String
            Get
                Return _MoyPaiement_Lib
            End Get
            Set(ByVal Value As String)
                _MoyPaiement_Lib = Value
            End Set
        End Property
        Public Property Num_Cheque() As String
            Get
                Return _Num_Cheque
            End Get
            Set(ByVal Value As String)
                _Num_Cheque = Value
            End Set
        End Property
        Public Property Nom_Tireur() As String
            Get
                Return _Nom_Tireur
            End Get
            Set(ByVal Value As String)
                _Nom_Tireur = Value
            End Set
        End Property
        Public Property Detail_Vente() As String
            Get
                Return _Detail_Vente
            End Get
            Set(ByVal Value As String)
                _Detail_Vente = Value
            End Set
        End Property
        Public Property Date_Heure() As Date
            Get
                Return _Date_Heure
            End Get
            Set(ByVal Value As Date)
                _Date_Heure = Value
            End Set
        End Property
        Public Property PaiementService_Id() As Integer
            Get
                Return _PaiementService_Id
            End Get
            Set(ByVal Value As Integer)
                _PaiementService_Id = Value
            End Set
        End Property

    End Class

#End Region

#Region " Déclarations des variables "

    ''' <summary>
    ''' Loaded once per process from the Anomalie resources of the Ressources assembly. IsQuotaOK
    ''' reads from it the text of the quota-reached anomaly it adds to Variables.Rapport.
    ''' </summary>
    Private Shared rmAnomalie As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)

#End Region

#Region " Fonctions / Sub statiques "

#Region " Montant "

    ''' <summary>
    ''' Credit row for a disposable card. Hote_Id -1 and HoteMode -1 are both written as Null, so
    ''' only Jet_Id identifies the row. This overload has no HoteMode parameter, so a call passing
    ''' an Acte in fourth place lands here, and one passing an Integer there lands on a Hote_Id
    ''' version.
    ''' </summary>
    Public Shared Function InsertCreditJournal(ByVal Jet_Id As Integer, ByVal Journal_Piece As Integer, ByVal MontantCredit As Integer, ByVal Journal_Acte As Acte, ByVal Detail As String, ByVal DateAction As Date, ByVal Compte_Id As Integer, Optional ByVal Solde_Avant As Integer = 31683, Optional ByVal Aide_Id As Integer = 0) As Integer
        Return InsertJournal(-1, Jet_Id, Journal_Piece, MontantCredit, 0, -1, Journal_Acte, Detail, DateAction, Compte_Id, Solde_Avant, Aide_Id)
    End Function

    ''' <summary>
    ''' Takes the amount in the currency unit with two decimals and turns it into the lower unit
    ''' with Convert.AmountToInteger before calling InsertJournal, which then passes Jet_Id -1. So
    ''' 12.5 becomes 1250, provided that helper scales by 100 as the receipt's /100 does.
    ''' </summary>
    Public Shared Function InsertCreditJournal(ByVal Hote_Id As Integer, ByVal Journal_Piece As Integer, ByVal MontantCredit As Double, ByVal HoteMode As Integer, ByVal Journal_Acte As Acte, ByVal Detail As String, ByVal DateAction As Date, ByVal Compte_Id As Integer, Optional ByVal Solde_Avant As Integer = 31683, Optional ByVal Aide_Id As Integer = 0) As Integer
        Return InsertJournal(Hote_Id, Journal_Piece, Convert.AmountToInteger(MontantCredit), 0, HoteMode, Journal_Acte, Detail, DateAction, Compte_Id, Solde_Avant, Aide_Id)
    End Function

    ''' <summary>
    ''' Same as the Double version with the amount already in the lower unit: 1250 is written as
    ''' 1250. The refund and transfer methods below call this overload because their amounts are
    ''' Integer.
    ''' </summary>
    Public Shared Function InsertCreditJournal(ByVal Hote_Id As Integer, ByVal Journal_Piece As Integer, ByVal MontantCredit As Integer, ByVal HoteMode As Integer, ByVal Journal_Acte As Acte, ByVal Detail As String, ByVal DateAction As Date, ByVal Compte_Id As Integer, Optional ByVal Solde_Avant As Integer = 31683, Optional ByVal Aide_Id As Integer = 0) As Integer
        Return InsertJournal(Hote_Id, Journal_Piece, MontantCredit, 0, HoteMode, Journal_Acte, Detail, DateAction, Compte_Id, Solde_Avant, Aide_Id)
    End Function

    ''' <summary>
    ''' Debit counterpart of the card credit overload. Hote_Id and HoteMode go in as -1, the credit
    ''' as 0, and both end up Null.
    ''' </summary>
    Public Shared Function InsertDebitJournal(ByVal Jet_Id As Integer, ByVal Journal_Piece As Integer, ByVal MontantDebit As Integer, ByVal Journal_Acte As Acte, ByVal Detail As String, ByVal DateAction As Date, ByVal Compte_Id As Integer, Optional ByVal Solde_Avant As Integer = 31683, Optional ByVal Aide_Id As Integer = 0) As Integer
        Return InsertJournal(-1, Jet_Id, Journal_Piece, 0, MontantDebit, -1, Journal_Acte, Detail, DateAction, Compte_Id, Solde_Avant, Aide_Id)
    End Function

    ''' <summary>
    ''' Debit from an amount with two decimals, converted to the lower unit before reaching
    ''' InsertJournal with a zero credit.
    ''' </summary>
    Public Shared Function InsertDebitJournal(ByVal Hote_Id As Integer, ByVal Journal_Piece As Integer, ByVal MontantDebit As Double, ByVal HoteMode As Integer, ByVal Journal_Acte As Acte, ByVal Detail As String, ByVal DateAction As Date, ByVal Compte_Id As Integer, Optional ByVal Solde_Avant As Integer = 31683, Optional ByVal Aide_Id As Integer = 0) As Integer
        Return InsertJournal(Hote_Id, Journal_Piece, 0, Convert.AmountToInteger(MontantDebit), HoteMode, Journal_Acte, Detail, DateAction, Compte_Id, Solde_Avant, Aide_Id)
    End Function

    ''' <summary>
    ''' Debit in the lower unit for a person. InsertJournal writes the zero credit as Null, so the
    ''' row counts only on the debit side of the balance sums.
    ''' </summary>
    Public Shared Function InsertDebitJournal(ByVal Hote_Id As Integer, ByVal Journal_Piece As Integer, ByVal MontantDebit As Integer, ByVal HoteMode As Integer, ByVal Journal_Acte As Acte, ByVal Detail As String, ByVal DateAction As Date, ByVal Compte_Id As Integer, Optional ByVal Solde_Avant As Integer = 31683, Optional ByVal Aide_Id As Integer = 0) As Integer
        Return InsertJournal(Hote_Id, Journal_Piece, 0, MontantDebit, HoteMode, Journal_Acte, Detail, DateAction, Compte_Id, Solde_Avant, Aide_Id)
    End Function

    ''' <summary>
    ''' Converts both amounts, then adds Jet_Id -1, so rows written through this overload never
    ''' carry a card id.
    ''' </summary>
    Public Shared Function InsertJournal(ByVal Hote_Id As Integer, ByVal Journal_Piece As Integer, ByVal MontantCredit As Double, _
        ByVal MontantDebit As Double, ByVal HoteMode As Integer, ByVal Journal_Acte As Acte, ByVal Detail As String, ByVal DateAction As Date, _
        ByVal Compte_Id As Integer, Optional ByVal Solde_Avant As Integer = 31683, Optional ByVal Aide_Id As Integer = 0) As Integer
        'Insertion avec montants dans l'unité monétaire à 2 décimales
        Return InsertJournal(Hote_Id, -1, Journal_Piece, Convert.AmountToInteger(MontantCredit), Convert.AmountToInteger(MontantDebit), _
            HoteMode, Journal_Acte, Detail, DateAction, Compte_Id, Solde_Avant, Aide_Id)

    End Function

    ''' <summary>
    ''' Integer twin of the overload above. It only inserts Jet_Id -1 in second position so the full
    ''' InsertJournal can be reached with named-person rows.
    ''' </summary>
    Public Shared Function InsertJournal(ByVal Hote_Id As Integer, ByVal Journal_Piece As Integer, ByVal MontantCredit As Integer, _
        ByVal MontantDebit As Integer, ByVal HoteMode As Integer, ByVal Journal_Acte As Acte, ByVal Detail As String, ByVal DateAction As Date, _
        ByVal Compte_Id As Integer, Optional ByVal Solde_Avant As Integer = 31683, Optional ByVal Aide_Id As Integer = 0) As Integer
        'Insertion avec montants exprimés dans l'unité monétaire inférieure (eg. centimes d'euro)
        Return InsertJournal(Hote_Id, -1, Journal_Piece, MontantCredit, MontantDebit, _
            HoteMode, Journal_Acte, Detail, DateAction, Compte_Id, Solde_Avant, Aide_Id)
    End Function

#End Region

    ''' <summary>
    ''' Builds and runs one TSC_Journal INSERT. It returns the new Journal_Id, 0 when both amounts
    ''' are zero or no id could be drawn, and -1 when the INSERT fails; callers treat anything below
    ''' 1 as failure. Tariff, usage, VAT rate and anomaly are always Null and Journal_Lib_Tarif is
    ''' an empty literal. The method opens no connection or transaction of its own.
    ''' </summary>
    Public Shared Function InsertJournal(ByVal Hote_Id As Integer, ByVal Jet_Id As Integer, ByVal Journal_Piece As Integer, ByVal MontantCredit As Integer, ByVal MontantDebit As Integer, ByVal HoteMode As Integer, ByVal Journal_Acte As Acte, ByVal Detail As String, ByVal DateAction As Date, ByVal Compte_Id As Integer, Optional ByVal Solde_Avant As Integer = 31683, Optional ByVal Aide_Id As Integer = 0) As Integer
        Dim ds_Retour As DataSet
        Dim Journal_Id As Integer = 0
        Dim sSql As String

        ds_Retour = New DataSet()

        'Vérification que le journal passera bien en table TSC_Journal...
        If MontantCredit = 0 AndAlso MontantDebit = 0 Then
            MessageBox.Show("Une erreur est survenue lors de l'enregistrement de la transaction : toute transaction doit avoir un montant de débit ou de crédit", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        'Récupération de Journal_Id
        If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", ds_Retour, False) Then
            Return 0
        End If
        ' Item(0) of the first row is assigned straight to an Integer. This relies on NextId
        ' returning one numeric row.
        Journal_Id = ds_Retour.Tables(0).Rows(0).Item(0)

        sSql = "INSERT INTO TSC_Journal "
        sSql &= "(Journal_Id, Hote_Id, Jet_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Aide_Id) "
        sSql &= "VALUES ("
        sSql &= Journal_Id & ", "
        ' -1 is the marker for no person and no card and becomes the SQL word Null. IIf returns an
        ' Object, so the id is concatenated as its text.
        sSql &= IIf(Hote_Id = -1, "Null", Hote_Id) & ", "
        sSql &= IIf(Jet_Id = -1, "Null", Jet_Id) & ", "
        ' The user name comes from Variables.User_Nom through ToTxtBDD, which builds the SQL text
        ' for a string.
        sSql &= Convert.ToTxtBDD(Variables.User_Nom) & ", "
        sSql &= Journal_Piece & ", "
        sSql &= "Null, "
        sSql &= "'', "
        sSql &= "Null, "
        ' A zero credit is stored as Null rather than 0. That lets filters such as the receipt's
        ' Journal_Mnt_Debit Is Null tell credit rows from debit rows.
        sSql &= IIf(MontantCredit = 0, "Null", MontantCredit) & ", "
        sSql &= "Null, "
        ' Only the default Solde_Avant is turned into Null. Any other value, 0 included, is stored
        ' as given.
        sSql &= IIf(Solde_Avant = 31683, "Null", Solde_Avant) & ", "
        ' HoteMode -1 becomes Null. The card overloads always pass -1 here.
        sSql &= IIf(HoteMode = -1, "Null", HoteMode) & ", "
        sSql &= "Null, "
        ' The acte is written as its integer value. Aliases such as Encaiss_Reglement therefore
        ' store the same number as Acte.Encaissement.
        sSql &= CInt(Journal_Acte) & ", "
        sSql &= Convert.ToTxtBDD(Detail) & ", "
        sSql &= IIf(MontantDebit = 0, "Null", MontantDebit) & ", "
        ' Journal_Date_Heure records when the row was written, while Journal_Date_Heure_Action is
        ' the caller's DateAction. Balances, quotas and passage lookups all filter on the action
        ' date.
        sSql &= Convert.ToDateBDD(Now.ToString) & ", "
        sSql &= Convert.ToDateBDD(DateAction.ToString) & ", "
        ' Compte_Id has no Null case, so 0 is stored as the number 0. InsertTransfertSimple relies
        ' on that for two of its rows.
        sSql &= Compte_Id & ", "
        ' Aide_Id 0 means no aid and becomes Null. GetListCompteUsed keeps only rows with a Null
        ' Aide_Id, and GetTotalAide sums by it.
        sSql &= IIf(Aide_Id = 0, "Null", Aide_Id) & " "
        sSql &= ")"
        If Not Variables.BDD.ExecuteInsert(sSql, False) Then
            ' Unlike the id draw, a failed INSERT shows the database message and returns -1, so
            ' callers can tell the two failures apart.
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        Else
            Return Journal_Id
        End If

    End Function

#Region " Encaissements "

    ''' <summary>
    ''' Adds the TSC_JournalEncaiss row that holds the payment details of a debit row. Voyage_Id,
    ''' Be_Id and the invoice and refund numbers are always Null. It returns False on a failed
    ''' INSERT without showing a message, leaving the rollback to the caller.
    ''' </summary>
    Public Shared Function InsertJournalEncaiss(ByVal Journal_Id As Integer, ByVal sEtabPayeur As String, ByVal sLieuCompens As String, ByVal sNumCheque As String, ByVal sTitulaire As String, Optional ByVal PaiementService_Id As Integer = -1, Optional ByVal Appli_Id As Integer = -1, Optional ByVal bSepaSddFrst As Boolean = False, Optional ByVal sSepaRum As String = "", Optional ByVal BorneEncaiss As Integer = 0) As Boolean
        'Insertion d'un journal
        Dim sSql As String

        sSql = "INSERT INTO TSC_JournalEncaiss "
        sSql &= "(JournalEncaiss_Id, Voyage_Id, Journal_Id, JournalEncaiss_Etab_Payeur, JournalEncaiss_Lieu_Compens, JournalEncaiss_Num_Chq, JournalEncaiss_Tireur, Be_Id, JournalEncaiss_Num_Fact, JournalEncaiss_Num_Remb, JournalEncaiss_PaiementService_Id, Appli_Id, JournalEncaiss_Borne, JournalEncaiss_Sepa_Sdd_Frst, JournalEncaiss_Sepa_Rum) "
        sSql &= "VALUES ("
        ' The id is drawn by the database inside the INSERT, so this method never learns it and
        ' reports only success.
        sSql &= "NextId('TSC_JournalEncaiss'), "
        sSql &= "Null, "
        ' Journal_Id must be the debit row's id. EditionReçuEncaissement finds these details by
        ' LEFT JOINing on that id.
        sSql &= Journal_Id & ", "
        sSql &= Convert.ToTxtBDD(sEtabPayeur) & ", "
        sSql &= Convert.ToTxtBDD(sLieuCompens) & ", "
        sSql &= Convert.ToTxtBDD(sNumCheque) & ", "
        sSql &= Convert.ToTxtBDD(sTitulaire) & ", "
        sSql &= "Null, "
        sSql &= "Null, "
        sSql &= "Null, "
        ' -1 is the marker for no payment service and no application, and both become Null.
        sSql &= IIf(PaiementService_Id = -1, "Null", PaiementService_Id) & ", "
        sSql &= IIf(Appli_Id = -1, "Null", Appli_Id) & ", "
        ' The terminal number is written as a plain number, 0 by default, with no Null case.
        sSql &= BorneEncaiss & ", "
        ' With an empty sSepaRum the first-presentation flag is Null whatever bSepaSddFrst holds.
        ' Otherwise the Boolean is concatenated as the text True or False.
        sSql &= IIf(sSepaRum.Length = 0, "Null", bSepaSddFrst) & ", "
        sSql &= Convert.ToTxtBDD(sSepaRum)
        sSql &= ")"

        If Not Variables.BDD.ExecuteInsert(sSql, False) Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Writes the single debit row of an encaissement. It uses a Journal_Id the caller has already
    ''' drawn, because InsertEncaiss needs that id again for the TSC_JournalEncaiss row. Credit,
    ''' balance, mode and anomaly are always Null and the acte is always Encaissement. It returns
    ''' False on a failed INSERT and shows nothing.
    ''' </summary>
    Private Shared Function EncaissDebit(ByVal _Journal_Id As Integer, ByVal _CompteDebit_Id As Integer, ByVal _Journal_Piece As Integer, ByVal _Mnt_Debit As Integer, ByVal _Date_Heure As Date, ByVal _Detail_Vente As String, ByVal _TypeEncaissement As Journal.TypeEncaiss, ByVal _Hote_Id As Integer, ByVal _Caution_Id As Integer, ByVal _Jet_Id As Integer) As Boolean
        Dim sSql As String

        sSql = "INSERT INTO TSC_Journal "
        sSql &= "	(Journal_Id, Hote_Id, Jet_Id, Caution_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
        sSql &= "VALUES ("
        sSql &= _Journal_Id & ", "
        ' Hote_Id is Null only for CJ. Every other type, Caution included, writes _Hote_Id as
        ' given, even -1.
        sSql &= IIf(_TypeEncaissement = TypeEncaiss.CJ, "Null", _Hote_Id) & ", "
        sSql &= IIf(_TypeEncaissement = TypeEncaiss.CJ, _Jet_Id, "Null") & ", "
        ' Caution_Id is filled only for Caution. For every other type it is Null, whatever
        ' _Caution_Id holds.
        sSql &= IIf(_TypeEncaissement = TypeEncaiss.Caution, _Caution_Id, "Null") & ", "
        sSql &= Convert.ToTxtBDD(Variables.User_Nom) & ", "
        sSql &= _Journal_Piece & ", "
        sSql &= "Null, "
        sSql &= "'', "
        sSql &= "Null, "
        sSql &= "Null, "
        sSql &= "Null, "
        sSql &= "Null, "
        sSql &= "Null, "
        sSql &= "Null, "
        sSql &= CInt(Acte.Encaissement) & ", "
        sSql &= Convert.ToTxtBDD(_Detail_Vente) & ", "
        ' The debit is written as given, with no Null case: a zero debit goes in as 0, not as Null
        ' the way InsertJournal writes it.
        sSql &= _Mnt_Debit & ", "
        sSql &= Convert.ToDateBDD(Now.ToString) & ", "
        sSql &= Convert.ToDateBDD(_Date_Heure) & ", "
        ' The debit account is whatever InsertEncaiss received; InsertEncaiss only reads -2 there
        ' to word its event text.
        sSql &= _CompteDebit_Id & " "
        sSql &= ")"
        If Not Variables.BDD.ExecuteInsert(sSql, False) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Writes the credit side of one DetailCredit. An ELRETRA credit asks
    ''' ELRETRA.PreparerRepartitionEncaissELRETRA for the creance account, the RA account and their
    ''' balances, writes up to two rows with ids drawn first so each can be linked to the creance,
    ''' and ends with ReequilibrerCreance. Every other type writes one row whose id is drawn inside
    ''' the INSERT. The method stops with False at the first failed step; it opens no transaction,
    ''' so undoing earlier rows is left to the caller.
    ''' </summary>
    Private Shared Function EncaissCredit(ByVal _Credit As DetailCredit, ByVal _Journal_Piece As Integer, ByVal _Date_Heure As Date, _
                                   ByVal _Detail_Vente As String, ByVal _TypeEncaissement As Journal.TypeEncaiss, ByVal _Hote_Id As Integer, ByVal _Caution_Id As Integer, ByVal _Jet_Id As Integer) As Boolean
        Dim bOK As Boolean
        Dim sSql As String
        Dim iCompteCredit_Id As Integer
        Dim iCompteCreditRA_Id As Integer
        Dim ds_Retour As DataSet
        Dim Journal_Mnt_Credit As Integer
        Dim Journal_Solde_Avant As Integer
        Dim Journal_Mnt_Credit_RA As Integer
        Dim Journal_Solde_Avant_RA As Integer
        ' Despite its name, this holds a Journal_Id, not an amount. It is reused for both ELRETRA
        ' rows.
        Dim dbJournal_Mnt_Credit As Integer

        'Réequilibrer le creance dans la repartition pour le solde avant total
        '----------------------------------------------------------------------------------------
        If _TypeEncaissement = TypeEncaiss.ELRETRA Then

            ' The creance and person come from the credit. The two account ids and two balances
            ' written below are the locals passed in this call. A False result stops the credit
            ' before any row is written.
            bOK = ELRETRA.PreparerRepartitionEncaissELRETRA(_Credit.Creance_Id, _Credit.Hote_Id, iCompteCredit_Id, Journal_Solde_Avant, iCompteCreditRA_Id, Journal_Solde_Avant_RA)
            If Not bOK Then Return False

            ' For ELRETRA the credit is split in two. This part goes to the creance account, up to
            ' the debt shown by Journal_Solde_Avant, and the rest goes to the RA account.
            ' Example: Mnt_Credit 5000 with Journal_Solde_Avant -3000 gives 3000 here and 2000
            ' on the RA line. With Journal_Solde_Avant 0 nothing is written here and all 5000
            ' go to the RA account.
            Journal_Mnt_Credit = Math.Min(_Credit.Mnt_Credit, -Journal_Solde_Avant)
            Journal_Mnt_Credit_RA = _Credit.Mnt_Credit - Journal_Mnt_Credit

            ' One DataSet serves both id draws in this branch, and the first row of Tables(0) is
            ' read after each one.
            ds_Retour = New DataSet()

            ' The creance row is written only when part of the credit goes to the debt. With
            ' Mnt_Credit 0, or no debt shown, neither this row nor its link exists.
            If Journal_Mnt_Credit > 0 Then
                '-----------------------------------------
                'Récupération de Journal_Id
                If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", ds_Retour, False) Then
                    Return False
                End If
                ' The id is drawn before the INSERT so the same value can be handed to
                ' InsertJournalCreance below.
                dbJournal_Mnt_Credit = ds_Retour.Tables(0).Rows(0).Item(0)
                sSql = "INSERT INTO TSC_Journal "
                sSql &= "	(Journal_Id, Hote_Id, Jet_Id, Caution_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
                sSql &= "VALUES ("
                sSql &= dbJournal_Mnt_Credit & ", "
                ' A Hote_Id set on the credit overrides the encaissement's payer, and 0 or less
                ' falls back to _Hote_Id. Inside this ELRETRA branch the CJ and Caution tests are
                ' never true, so this row always has a person, a Null Jet_Id and a Null
                ' Caution_Id.
                sSql &= IIf(_TypeEncaissement = TypeEncaiss.CJ, "Null", IIf(_Credit.Hote_Id > 0, _Credit.Hote_Id, _Hote_Id)) & ", "
                sSql &= IIf(_TypeEncaissement = TypeEncaiss.CJ, _Jet_Id, "Null") & ", "
                sSql &= IIf(_TypeEncaissement = TypeEncaiss.Caution, _Caution_Id, "Null") & ", "
                sSql &= Convert.ToTxtBDD(Variables.User_Nom) & ", "
                sSql &= _Journal_Piece & ", "
                sSql &= "Null, "
                sSql &= "'', "
                sSql &= "Null, "
                ' Only the part that goes to the debt is written here, never the full Mnt_Credit.
                sSql &= Journal_Mnt_Credit & ", "
                sSql &= "Null, "
                ' Only the first ELRETRA line records a balance before. On the receipt it gets a
                ' computed balance after, while the RA line shows Null.
                sSql &= Journal_Solde_Avant & ", "
                sSql &= "Null, "
                sSql &= "Null, "
                sSql &= CInt(Acte.Encaissement) & ", "
                sSql &= Convert.ToTxtBDD(_Detail_Vente) & ", "
                sSql &= "Null, "
                sSql &= Convert.ToDateBDD(Now.ToString) & ", "
                sSql &= Convert.ToDateBDD(_Date_Heure) & ", "
                ' The account is the one returned by the preparation call.
                ' _Credit.Compte_Credit_Id is not read on the ELRETRA path.
                sSql &= iCompteCredit_Id
                sSql &= ")"
                If Not Variables.BDD.ExecuteInsert(sSql, False) Then
                    Return False
                End If

                ' Each ELRETRA credit row is linked to its creance through TSC_JournalCreance. The
                ' ELRETRA receipt and the period balances join on that link. A result below 1
                ' counts as failure.
                If ELRETRA.InsertJournalCreance(dbJournal_Mnt_Credit, _Credit.Creance_Id, 0, 0) < 1 Then
                    Return False
                End If

            End If

            ' This row takes what is left after the debt. With Mnt_Credit 3000 and
            ' Journal_Solde_Avant -3000 it is 0, so only the creance row is written.
            If Journal_Mnt_Credit_RA > 0 Then
                '-----------------------------------------
                'Récupération de Journal_Id
                If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", ds_Retour, False) Then
                    Return False
                End If
                ' The new id replaces the first one in dbJournal_Mnt_Credit, which is no longer
                ' needed once its link row exists.
                dbJournal_Mnt_Credit = ds_Retour.Tables(0).Rows(0).Item(0)
                sSql = "INSERT INTO TSC_Journal "
                sSql &= "	(Journal_Id, Hote_Id, Jet_Id, Caution_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
                sSql &= "VALUES ("
                sSql &= dbJournal_Mnt_Credit & ", "
                ' Same choice of person as on the creance row, so both halves of one credit always
                ' land on the same person.
                sSql &= IIf(_TypeEncaissement = TypeEncaiss.CJ, "Null", IIf(_Credit.Hote_Id > 0, _Credit.Hote_Id, _Hote_Id)) & ", "
                sSql &= IIf(_TypeEncaissement = TypeEncaiss.CJ, _Jet_Id, "Null") & ", "
                sSql &= IIf(_TypeEncaissement = TypeEncaiss.Caution, _Caution_Id, "Null") & ", "
                sSql &= Convert.ToTxtBDD(Variables.User_Nom) & ", "
                sSql &= _Journal_Piece & ", "
                sSql &= "Null, "
                sSql &= "'', "
                sSql &= "Null, "
                sSql &= Journal_Mnt_Credit_RA & ", "
                sSql &= "Null, "
                sSql &= "Null, "
                sSql &= "Null, "
                sSql &= "Null, "
                sSql &= CInt(Acte.Encaissement) & ", "
                sSql &= Convert.ToTxtBDD(_Detail_Vente) & ", "
                sSql &= "Null, "
                sSql &= Convert.ToDateBDD(Now.ToString) & ", "
                sSql &= Convert.ToDateBDD(_Date_Heure) & ", "
                ' The RA part goes to the second account from the preparation call, never to the
                ' creance account.
                sSql &= iCompteCreditRA_Id
                sSql &= ")"
                If Not Variables.BDD.ExecuteInsert(sSql, False) Then
                    Return False
                End If

                ' This link passes Journal_Solde_Avant_RA as its last argument, while the creance
                ' row's link passed 0. The RA balance before is kept on the link, not on the
                ' journal row.
                If ELRETRA.InsertJournalCreance(dbJournal_Mnt_Credit, _Credit.Creance_Id, 0, Journal_Solde_Avant_RA) < 1 Then
                    Return False
                End If

            End If

            'Supprimer l'écart de repartition du creance
            '----------------------------------------------------------------------------------------
            If Not ELRETRA.ReequilibrerCreance(_Credit.Creance_Id) Then
                Return False
            End If

        Else
            '-----------------------------------------
            'Récupération de Journal_Id **DANS** le sSql !!!!
            sSql = "INSERT INTO TSC_Journal "
            sSql &= "	(Journal_Id, Hote_Id, Jet_Id, Caution_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
            sSql &= "VALUES ("
            ' On this path the id is drawn inside the INSERT, since no link row needs to know it.
            sSql &= "NextId('TSC_Journal'), "
            ' CJ rows get a Null person; otherwise the credit's Hote_Id, when above 0, replaces
            ' the payer, so one encaissement can credit several people.
            sSql &= IIf(_TypeEncaissement = TypeEncaiss.CJ, "Null", IIf(_Credit.Hote_Id > 0, _Credit.Hote_Id, _Hote_Id)) & ", "
            ' Jet_Id is filled only for CJ, and Caution_Id below only for Caution. This matches
            ' the debit row written by EncaissDebit.
            sSql &= IIf(_TypeEncaissement = TypeEncaiss.CJ, _Jet_Id, "Null") & ", "
            sSql &= IIf(_TypeEncaissement = TypeEncaiss.Caution, _Caution_Id, "Null") & ", "
            sSql &= Convert.ToTxtBDD(Variables.User_Nom) & ", "
            sSql &= _Journal_Piece & ", "
            sSql &= "Null, "
            sSql &= "'', "
            sSql &= "Null, "
            ' The full Mnt_Credit goes on one row with no split. A zero is written as 0, not Null.
            sSql &= _Credit.Mnt_Credit & ", "
            sSql &= "Null, "
            ' Outside ELRETRA, Solde_Avant is written exactly as the caller set it in
            ' DetailCredit, 0 by default. The account is Compte_Credit_Id, which is -1 unless
            ' the caller set it.
            sSql &= _Credit.Solde_Avant & ", "
            sSql &= "Null, "
            sSql &= "Null, "
            sSql &= CInt(Acte.Encaissement) & ", "
            sSql &= Convert.ToTxtBDD(_Detail_Vente) & ", "
            sSql &= "Null, "
            sSql &= Convert.ToDateBDD(Now.ToString) & ", "
            sSql &= Convert.ToDateBDD(_Date_Heure) & ", "
            sSql &= _Credit.Compte_Credit_Id
            sSql &= ")"
            If Not Variables.BDD.ExecuteInsert(sSql, False) Then
                Return False
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Wraps one DetailCredit in a list and passes Jet_Id -1. The piece is drawn afresh and the
    ''' call opens, commits and closes its own transaction.
    ''' </summary>
    Public Shared Function InsertEncaiss(ByVal _DetailCredit As DetailCredit, ByVal _DetailEncaiss As DetailEncaiss, ByVal _Compte_Debit As Integer, _
    ByVal _Mnt_Debit As Integer, ByVal _TypeEncaissement As Journal.TypeEncaiss, ByVal _Hote_Id As Integer, Optional ByVal _Caution_Id As Integer = -1) As Boolean
        Dim ListCreditTous As ArrayList = New ArrayList()
        ListCreditTous.Add(_DetailCredit)
        Return InsertEncaiss(ListCreditTous, _DetailEncaiss, _Compte_Debit, _Mnt_Debit, _TypeEncaissement, _Hote_Id, _Caution_Id, -1)
    End Function

    ''' <summary>
    ''' Disposable-card version. The type is fixed to CJ and Hote_Id and Caution_Id to -1, so the
    ''' rows carry the Jet_Id. A _Journal_Piece other than -1 files the rows under an existing
    ''' piece. The parameter is ByVal here, so a newly drawn number is not returned to the caller.
    ''' </summary>
    Public Shared Function InsertEncaiss(ByVal _DetailCredit As DetailCredit, ByVal _DetailEncaiss As DetailEncaiss, ByVal _Compte_Debit As Integer, ByVal _Mnt_Debit As Integer, ByVal _Jet_Id As Integer, Optional ByVal _Journal_Piece As Integer = -1) As Boolean
        Dim ListCreditTous As ArrayList = New ArrayList()
        ListCreditTous.Add(_DetailCredit)
        Return InsertEncaiss(ListCreditTous, _DetailEncaiss, _Compte_Debit, _Mnt_Debit, TypeEncaiss.CJ, -1, -1, _Jet_Id, _Journal_Piece)

    End Function

    ''' <summary>
    ''' Card version for several credits. It always draws a new piece and opens its own transaction.
    ''' </summary>
    Public Shared Function InsertEncaiss(ByVal _DetailCredits As ArrayList, ByVal _DetailEncaiss As DetailEncaiss, ByVal _Compte_Debit As Integer, ByVal _Mnt_Debit As Integer, ByVal _Jet_Id As Integer) As Boolean
        Return InsertEncaiss(_DetailCredits, _DetailEncaiss, _Compte_Debit, _Mnt_Debit, TypeEncaiss.CJ, -1, -1, _Jet_Id)

    End Function

    ''' <summary>
    ''' Several credits for a named person or a deposit, with a new piece and a transaction of its
    ''' own. _Caution_Id matters only when the type is Caution.
    ''' </summary>
    Public Shared Function InsertEncaiss(ByVal _DetailCredits As ArrayList, ByVal _DetailEncaiss As DetailEncaiss, ByVal _Compte_Debit As Integer, _
    ByVal _Mnt_Debit As Integer, ByVal _TypeEncaissement As Journal.TypeEncaiss, ByVal _Hote_Id As Integer, Optional ByVal _Caution_Id As Integer = -1) As Boolean
        Return InsertEncaiss(_DetailCredits, _DetailEncaiss, _Compte_Debit, _Mnt_Debit, _TypeEncaissement, _Hote_Id, _Caution_Id, -1)

    End Function

    ''' <summary>
    ''' Writes one debit row, one credit row per DetailCredit (two for a ELRETRA credit that is
    ''' split) and one TSC_JournalEncaiss row, all under one Journal_Piece. With _Connect True
    ''' it opens the connection and its own transaction; with False the caller must have both
    ''' open. _Journal_Piece is ByRef: -1 asks for a new number, which is handed back to the
    ''' caller.
    ''' </summary>
    Public Shared Function InsertEncaiss(ByVal _DetailCredits As ArrayList, ByVal _DetailEncaiss As DetailEncaiss, ByVal _Compte_Debit As Integer, ByVal _Mnt_Debit As Integer, ByVal _TypeEncaissement As Journal.TypeEncaiss, ByVal _Hote_Id As Integer, ByVal _Caution_Id As Integer, ByVal _Jet_Id As Integer, Optional ByRef _Journal_Piece As Integer = -1, Optional ByVal _Connect As Boolean = True) As Boolean
        Dim i As Integer
        Dim ds_Result As DataSet
        Dim ds_Retour As DataSet
        Dim Journal_Id As Integer
        Dim sSql As String

        ds_Retour = New DataSet()
        ds_Result = New DataSet()

        ' An empty list, or one whose first item is not a DetailCredit, returns False before
        ' anything is opened. Only the first item is type-checked; the rest are passed to
        ' EncaissCredit as they are.
        If _DetailCredits.Count > 0 AndAlso _DetailCredits.Item(0).GetType Is GetType(Journal.DetailCredit) Then

            ' With _Connect False neither Open nor BeginTransaction is called. A failure still
            ' jumps to Err, which rolls back whatever transaction the caller has open.
            If _Connect AndAlso Not Variables.BDD.Open Then GoTo Err
            If _Connect AndAlso Not Variables.BDD.BeginTransaction(False) Then GoTo Err
            'INSERTION DANS TSC_JOURNAL d'1 enregistrement de DEBIT

            '-----------------------------------------
            'Récupération de Journal_Id
            If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", ds_Retour, False) Then GoTo Err
            ' This is the debit row's id. It is drawn here, and not inside the INSERT, because the
            ' TSC_JournalEncaiss row below must reference it.
            Journal_Id = ds_Retour.Tables(0).Rows(0).Item(0)

            '-----------------------------------------
            'Récupération de la prochaine valeur de Piece (stockée dans Valeur))
            If _Journal_Piece = -1 Then
                If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", ds_Result, False) Then GoTo Err
                _Journal_Piece = ds_Result.Tables(0).Rows(0).Item(0)
            End If

            '-----------------------------------------
            If Not EncaissDebit(Journal_Id, _Compte_Debit, _Journal_Piece, _Mnt_Debit, _DetailEncaiss.Date_Heure, _
            _DetailEncaiss.Detail_Vente, _TypeEncaissement, _Hote_Id, _Caution_Id, _Jet_Id) Then
                GoTo Err
            End If

            ' - Insertion des différents crédits dans le journal
            For i = 0 To _DetailCredits.Count - 1
                If Not EncaissCredit(_DetailCredits.Item(i), _Journal_Piece, _DetailEncaiss.Date_Heure, _
                    _DetailEncaiss.Detail_Vente, _TypeEncaissement, _Hote_Id, _Caution_Id, _Jet_Id) Then
                    GoTo Err
                End If
            Next i

            ' - Insertion du complément d'info pour Encaissement
            If Not InsertJournalEncaiss(Journal_Id, _
            _DetailEncaiss.Etab_Payeur, _
            _DetailEncaiss.Lieu_Compens, _
            _DetailEncaiss.Num_Cheque, _
            _DetailEncaiss.Nom_Tireur, _
            _DetailEncaiss.PaiementService_Id, _
            _DetailEncaiss.Appli_Id, _
            False, _
            "", _
            _DetailEncaiss.Borne) Then
                GoTo Err
            End If

            ' For a deposit, the TSC_Caution row is marked cashed, dated now, inside the same
            ' transaction, so a rollback also clears the mark.
            If _TypeEncaissement = Journal.TypeEncaiss.Caution Then
                ' --> Mise à jour de la caution pour indiquer encaissé
                sSql = "UPDATE TSC_Caution "
                sSql &= "SET "
                sSql &= "	Caution_Date_Enreg = " & Convert.ToDateBDD(Now.ToString) & ", "
                sSql &= "	Caution_Encaisse = True "
                sSql &= "WHERE Caution_Id = " & _Caution_Id & " "
                If Not Variables.BDD.ExecuteUpdate(sSql, False) Then
                    GoTo Err
                End If
            End If

            ' CJ encaissements get no event; their callers pass Hote_Id -1. For ELRETRA the text
            ' gains ' ELRETRA', and a debit account of -2 adds ' par Internet'. The amount passes
            ' through AmountToDecimal, followed by the currency symbol and the piece number.
            If _TypeEncaissement <> Journal.TypeEncaiss.CJ Then
                Dim sEven As String = "Encaissement"

                sEven &= IIf(_TypeEncaissement = Journal.TypeEncaiss.ELRETRA, " ELRETRA", "")
                sEven &= IIf(_Compte_Debit = -2, " par Internet", "")
                sEven &= " de "
                sEven &= Convert.AmountToDecimal(_Mnt_Debit) & " "
                sEven = sEven & Environnement.Environnement.GetCurrencySymbol() & " (Pièce : " & _Journal_Piece & ")"

                ' The event goes on _Hote_Id, the payer, even when the credits name other people.
                Evenement.SetEvenFiche(_Hote_Id, Acte.Encaissement, sEven)
            End If

            ' - Fin transaction
            If _Connect AndAlso Not Variables.BDD.CommitTransaction(False) Then GoTo Err

            ' A failed Close skips the rollback, since the data is already committed, yet the
            ' method still returns False.
            If _Connect AndAlso Not Variables.BDD.Close Then GoTo ErrClose

            Return True
        Else
            Return False
        End If

' Reached by GoTo from any failed step. The rollback runs whether or not this call began the
' transaction, and the connection is not closed here.
Err:
        Variables.BDD.RollbackTransaction()

' Reached directly only when Close fails after a successful commit, so the caller sees False while
' the rows are saved.
ErrClose:
        Return False
    End Function

    ''' <summary>
    ''' Shared payment. One piece number covers every row. Each entry of _lst_Mnt_Debit then gets
    ''' its own debit row, TSC_JournalEncaiss row and event, and all credits are written once after
    ''' the loop. Entries are read late-bound, .Code as the person's Hote_Id and .Libelle as the
    ''' amount in lower units. For example, entries (12, 3000) and (15, 2000) give debits of 3000 on
    ''' person 12 and 2000 on person 15 under one piece, followed by the credits.
    ''' </summary>
    Public Shared Function InsertEncaissPartage(ByVal _DetailCredits As ArrayList, ByVal _DetailEncaiss As DetailEncaiss, ByVal _Compte_Debit As Integer, _
    ByVal _lst_Mnt_Debit As ArrayList, ByVal _TypeEncaissement As Journal.TypeEncaiss, ByVal _Hote_Id As Integer, ByVal _Caution_Id As Integer, ByVal _Jet_Id As Integer, Optional ByVal _Connect As Boolean = True) As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim ds_Result As DataSet
        Dim ds_Retour As DataSet
        Dim Journal_Id As Integer
        Dim Journal_Piece As Integer
        Dim sSql As String

        ds_Retour = New DataSet()
        ds_Result = New DataSet()

        ' Same guard as InsertEncaiss: an empty credit list, or a first item of another type,
        ' returns False before the connection is touched.
        If _DetailCredits.Count > 0 AndAlso _DetailCredits.Item(0).GetType Is GetType(Journal.DetailCredit) Then

            If _Connect AndAlso Not Variables.BDD.Open Then GoTo Err
            If _Connect AndAlso Not Variables.BDD.BeginTransaction(False) Then GoTo Err

            '-----------------------------------------
            'Récupération de la prochaine valeur de Piece (stockée dans Valeur))
            If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", ds_Result, False) Then GoTo Err
            Journal_Piece = ds_Result.Tables(0).Rows(0).Item(0)

            ' An empty debit list writes no debit, no detail row and no event, only the credits.
            For j = 0 To _lst_Mnt_Debit.Count - 1

                'INSERTION DANS TSC_JOURNAL d'1 enregistrement de DEBIT
                '-----------------------------------------
                'Récupération de Journal_Id
                If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", ds_Retour, False) Then GoTo Err
                ' Each share draws its own Journal_Id first, because its TSC_JournalEncaiss row is
                ' tied to that id.
                Journal_Id = ds_Retour.Tables(0).Rows(0).Item(0)

                '-----------------------------------------
                If Not EncaissDebit(Journal_Id, _Compte_Debit, Journal_Piece, CInt(_lst_Mnt_Debit.Item(j).Libelle), _DetailEncaiss.Date_Heure, _
                _DetailEncaiss.Detail_Vente, _TypeEncaissement, CInt(_lst_Mnt_Debit.Item(j).Code), _Caution_Id, _Jet_Id) Then
                    GoTo Err
                End If

                ' - Insertion du complément d'info pour Encaissement
                If Not InsertJournalEncaiss(Journal_Id, _
                _DetailEncaiss.Etab_Payeur, _
                _DetailEncaiss.Lieu_Compens, _
                _DetailEncaiss.Num_Cheque, _
                _DetailEncaiss.Nom_Tireur, _
                _DetailEncaiss.PaiementService_Id, _
                _DetailEncaiss.Appli_Id, _
                False, _
                "", 0) Then
                    GoTo Err
                End If

                If _TypeEncaissement <> Journal.TypeEncaiss.CJ Then
                    ' Each person sees an event naming only their own share, written as 'partagé
                    ' dont' plus the amount and the piece number. CJ shares get none.
                    Evenement.SetEvenFiche(CLng(_lst_Mnt_Debit.Item(j).Code), Acte.Encaissement, "Encaissement" & _
                    IIf(_TypeEncaissement = Journal.TypeEncaiss.ELRETRA, " ELRETRA", "") & _
                    " partagé dont " & Convert.AmountToDecimal(_lst_Mnt_Debit.Item(j).Libelle) & " " & Environnement.Environnement.GetCurrencySymbol() & _
                    " sur cette personne (Pièce : " & Journal_Piece & ")")
                End If

            Next j

            ' - Insertion des différents crédits dans le journal
            For i = 0 To _DetailCredits.Count - 1
                If Not EncaissCredit(_DetailCredits.Item(i), Journal_Piece, _DetailEncaiss.Date_Heure, _
                    _DetailEncaiss.Detail_Vente, _TypeEncaissement, _Hote_Id, _Caution_Id, _Jet_Id) Then
                    GoTo Err
                End If
            Next i

            ' Same deposit update as InsertEncaiss, inside the transaction. No event is written
            ' for the credits on this path.
            If _TypeEncaissement = Journal.TypeEncaiss.Caution Then
                ' --> Mise à jour de la caution pour indiquer encaissé
                sSql = "UPDATE TSC_Caution "
                sSql &= "SET "
                sSql &= "	Caution_Date_Enreg = " & Convert.ToDateBDD(Now.ToString) & ", "
                sSql &= "	Caution_Encaisse = True "
                sSql &= "WHERE Caution_Id = " & _Caution_Id & " "
                If Not Variables.BDD.ExecuteUpdate(sSql, False) Then
                    GoTo Err
                End If
            End If

            ' - Fin transaction
            If _Connect AndAlso Not Variables.BDD.CommitTransaction(False) Then GoTo Err

            If _Connect AndAlso Not Variables.BDD.Close Then GoTo ErrClose

            Return True
        Else
            Return False
        End If

' The rollback runs even when the caller owns the transaction, which undoes everything the caller
' wrote in it.
Err:
        Variables.BDD.RollbackTransaction()

' As above, this is reached directly only after a committed write whose Close failed.
ErrClose:
        Return False
    End Function

#End Region

    ''' <summary>
    ''' Refund written as two rows under a fresh piece, both for the same person with acte
    ''' Remboursement. The debit goes on Compte_A_Debiter and the credit on Compte_A_Crediter. The
    ''' method returns the piece number, or -1 when the piece or either row fails. It opens no
    ''' transaction, so a failed credit leaves the debit row in place unless the caller rolls back.
    ''' </summary>
    Public Shared Function InsertRemboursementSimple(ByVal _Hote_Id As Integer, ByVal MontantRemboursement As Integer, _
                                                     ByVal HoteMode As Integer, ByVal Detail As String, ByVal DateAction As Date, _
                                                     ByVal Compte_A_Debiter As Integer, ByVal Compte_A_Crediter As Integer) As Integer
        Dim ds_ResultRemb As New DataSet()
        Dim iJournalPiece As Integer
        Dim iJournal_Id_Debit As Integer
        Dim iJournal_Id_Credit As Integer

        ' Récupération du numéro de pièce
        If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", ds_ResultRemb, False) Then
            Return -1
        End If
        ' The piece is taken from the first cell of the first row and converted to Integer on
        ' assignment.
        iJournalPiece = ds_ResultRemb.Tables(0).Rows(0).Item(0)


        ' Remboursement -- INSERT DEBIT sur compte de la borne - CREDIT sur compte de la state
        iJournal_Id_Debit = InsertDebitJournal(_Hote_Id, iJournalPiece, MontantRemboursement, HoteMode, Acte.Remboursement, Detail, _
            DateAction, Compte_A_Debiter, 31683, 0)
        ' InsertJournal returns 0 or -1 on failure, so below 1 covers both cases.
        If iJournal_Id_Debit < 1 Then
            Return -1
        End If

        ' The credit's action date is Now rather than DateAction, so the two rows of one refund
        ' can carry different action dates.
        iJournal_Id_Credit = InsertCreditJournal(_Hote_Id, iJournalPiece, MontantRemboursement, HoteMode, Acte.Remboursement, Detail, _
            Now, Compte_A_Crediter, 31683, 0)
        If iJournal_Id_Credit < 1 Then
            Return -1
        End If

        ' Event text example: 'Remboursement de ' with the amount from AmountToDecimal, the
        ' currency symbol and the piece number in brackets.
        Evenement.SetEvenFiche(_Hote_Id, Acte.Remboursement, "Remboursement de " & _
            Convert.AmountToDecimal(MontantRemboursement) & " " & Environnement.Environnement.GetCurrencySymbol() & " (Pièce : " & iJournalPiece & ")")

        ' Returns the piece, not a Journal_Id. It covers both rows.
        Return iJournalPiece
    End Function

    ''' <summary>
    ''' Moves an amount from one person to another as four rows under one piece: a debit and a
    ''' credit for the giver, then a debit and a credit for the receiver. For a transfer of 2000,
    ''' the giver is debited 2000 on _Compte_Id_Donat and credited 2000 on account 0. The receiver
    ''' is debited 2000 on account 0 and credited 2000 on _Compte_Id_Benef, so account 0 nets to
    ''' zero. The method returns the piece or -1 and opens no transaction.
    ''' </summary>
    Public Shared Function InsertTransfertSimple(ByVal _Hote_Id_Donat As Integer, ByVal _Compte_Id_Donat As Integer, _
                                                 ByVal HoteMode_Donat As Integer, ByVal Detail_Donat As String, _
                                                 ByVal _Hote_Id_Benef As Integer, ByVal _Compte_Id_Benef As Integer, _
                                                 ByVal HoteMode_Benef As Integer, ByVal Detail_Benef As String, _
                                                 ByVal MontantTransfert As Integer, ByVal DateAction As Date) As Integer
        Dim ds_ResultTransf As New DataSet()
        Dim iJournalPiece As Integer
        Dim iJournal_Id_Debit As Integer
        Dim iJournal_Id_Credit As Integer

        ' Zero or a negative amount returns -1 before any database call.
        If MontantTransfert <= 0 Then
            Return -1
        Else
            ' Both texts are cut to their first 50 characters: a 72-character detail keeps
            ' characters 0 to 49, and a shorter one is kept whole. The cut text is used for both
            ' the rows and the events.
            Detail_Donat = Detail_Donat.Substring(0, Math.Min(Detail_Donat.Length, 50))
            Detail_Benef = Detail_Benef.Substring(0, Math.Min(Detail_Benef.Length, 50))

            ' Récupération du numéro de pièce
            If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", ds_ResultTransf, False) Then
                Return -1
            End If
            iJournalPiece = ds_ResultTransf.Tables(0).Rows(0).Item(0)

            ' INSERT DEBIT pour donateur
            iJournal_Id_Debit = InsertDebitJournal(_Hote_Id_Donat, iJournalPiece, MontantTransfert, HoteMode_Donat, Acte.Transfert, Detail_Donat, DateAction, _Compte_Id_Donat)
            If iJournal_Id_Debit < 1 Then
                Return -1
            End If

            ' INSERT CREDIT pour donateur
            iJournal_Id_Debit = InsertCreditJournal(_Hote_Id_Donat, iJournalPiece, MontantTransfert, HoteMode_Donat, Acte.Transfert, Detail_Donat, DateAction, 0)
            If iJournal_Id_Debit < 1 Then
                Return -1
            End If

            ' INSERT DEBIT pour bénéficiaire
            iJournal_Id_Debit = InsertDebitJournal(_Hote_Id_Benef, iJournalPiece, MontantTransfert, HoteMode_Benef, Acte.Transfert, Detail_Benef, DateAction, 0)
            If iJournal_Id_Debit < 1 Then
                Return -1
            End If

            ' INSERT CREDIT pour bénéficiaire
            iJournal_Id_Credit = InsertCreditJournal(_Hote_Id_Benef, iJournalPiece, MontantTransfert, HoteMode_Benef, Acte.Transfert, Detail_Benef, DateAction, _Compte_Id_Benef)
            If iJournal_Id_Credit < 1 Then
                Return -1
            End If

            ' Each person gets an event built from their own cut detail and the shared piece
            ' number.
            Evenement.SetEvenFiche(_Hote_Id_Donat, Acte.Transfert, Detail_Donat & " (Pièce : " & iJournalPiece & ")")
            Evenement.SetEvenFiche(_Hote_Id_Benef, Acte.Transfert, Detail_Benef & " (Pièce : " & iJournalPiece & ")")

            Return iJournalPiece
        End If
    End Function

#Region " Affichage "

    ''' <summary>
    ''' Builds the data for an encaissement receipt as three named tables in one DataSet.
    ''' 'Encaissement' holds the establishment, the person, the payer and the total debit of the
    ''' piece. 'LignesDetailEncaissement' holds each credit row of the piece, and 'ArticlesAchetes'
    ''' holds articles sold alongside. Any failed select shows the error and returns Nothing,
    ''' discarding the tables already read.
    ''' </summary>
    Public Shared Function EditionReçuEncaissement(ByVal iJournalId As Integer, ByVal iJournalPiece As Integer, ByVal iHoteId As Integer, ByVal eTypeEncaissement As TypeEncaiss) As DataSet
        Dim sSql As String = String.Empty
        Dim ds_Edition As DataSet = New DataSet()

        'Informations générales
        sSql = " SELECT "
        sSql &= " TSF_Etab.Etab_Nom, "
        sSql &= " TSF_EtabInfos.EtabInfos_Adr1, TSF_EtabInfos.EtabInfos_Adr2, "
        sSql &= " TSF_EtabInfos.EtabInfos_Cp, TSF_EtabInfos.EtabInfos_Ville, "
        sSql &= " TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Carte, "
        sSql &= " TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, "
        ' When Hote_Elecom is TypeHote.Eleve, the payer name columns take the person's own name;
        ' otherwise they come from TSF_HoteInfos.
        sSql &= " CASE Hote_Elecom"
        sSql &= "   WHEN " & TypeHote.Eleve & " THEN Hote_Elenom"
        sSql &= "   ELSE TSF_HoteInfos.HoteInfos_Erenom"
        sSql &= " END AS HoteInfos_Erenom,"
        sSql &= " CASE Hote_Elecom"
        sSql &= "   WHEN " & TypeHote.Eleve & " THEN Hote_Elepre"
        sSql &= "   ELSE TSF_HoteInfos.HoteInfos_Erepre"
        sSql &= " END AS HoteInfos_Erepre,"
        sSql &= " TSF_HoteInfos.HoteInfos_Ereadr1, TSF_HoteInfos.HoteInfos_Ereadr2, "
        sSql &= " TSF_HoteInfos.HoteInfos_Erecld, TSF_HoteInfos.HoteInfos_Erelcom, "

        ' The total covers every debit of the piece, so a shared encaissement shows the sum of all
        ' shares. Casting to FLOAT8 before dividing by 100 turns 2550 into 25.5 rather than an
        ' integer quotient.
        sSql &= " (SELECT FLOAT8(Sum(TSC_Journal.Journal_Mnt_Debit))/100 AS Journal_Mnt_Debit "
        sSql &= " FROM TSC_Journal "
        sSql &= " WHERE	TSC_Journal.Journal_Piece = " & iJournalPiece & ") As Journal_Mnt_Debit,"

        ' The account label and the action date come from the single row iJournalId, whatever
        ' other rows the piece holds.
        sSql &= " (SELECT Compte_Lib "
        sSql &= " FROM TSC_Journal "
        sSql &= "	INNER JOIN TSC_Compte ON TSC_Compte.Compte_Id = TSC_Journal.Compte_Id "
        sSql &= " WHERE	TSC_Journal.Journal_Id = " & iJournalId & ") As Compte_Lib,"

        sSql &= " (SELECT Journal_Date_Heure_Action "
        sSql &= " FROM TSC_Journal "
        sSql &= " WHERE	TSC_Journal.Journal_Id = " & iJournalId & ") As Date_Heure,"

        sSql &= " TSC_JournalEncaiss.Journal_Id, JournalEncaiss_Etab_Payeur, "
        sSql &= " JournalEncaiss_Lieu_Compens, JournalEncaiss_Num_Chq, JournalEncaiss_Tireur"
        sSql &= " FROM TSF_Hote"
        ' The detail row is LEFT JOINed on iJournalId alone, with no link to TSF_Hote. The
        ' person's row therefore comes back, with Null cheque fields, even when no detail row
        ' exists.
        sSql &= "	LEFT JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Journal_Id = " & iJournalId
        ' These three joins are INNER, so a person with no HoteInfos, Etab or EtabInfos row gives
        ' an empty 'Encaissement' table.
        sSql &= "	INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sSql &= "	INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        sSql &= "	INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        sSql &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSql &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "

        ' The single row returned is the person iHoteId. The piece and the journal id enter only
        ' through the subqueries and the detail join.
        sSql &= " WHERE	TSF_Hote.Hote_Id = " & iHoteId


        If Not Variables.BDD.ExecuteSelect(sSql, "Encaissement", ds_Edition) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        'Lignes détail de l'encaissement
        sSql = "  SELECT TSC_Journal.Journal_Id, TSC_Journal.Journal_Piece, TSC_Journal.Hote_Id,"
        ' Compte_Cpt_Affect is selected because the lines are ordered by it below.
        sSql &= " TSC_Journal.Compte_Id, TSC_Compte.Compte_Cpt_Affect, "
        ' For ELRETRA the line label is the creance label, which needs the two joins on
        ' TSC_JournalCreance below. A ELRETRA credit with no creance link would not be listed.
        If eTypeEncaissement = TypeEncaiss.ELRETRA Then
            sSql &= " ELRETRA_Creance.Creance_Lib AS Compte_Lib, "
        Else
            sSql &= " TSC_Compte.Compte_Lib AS Compte_Lib, "
        End If
        ' With a Null Hote_Id, as on CJ rows, the LEFT JOIN leaves the name parts Null, and the
        ' concatenation yields Null.
        sSql &= " Hote_Elenom || ' ' || Hote_Elepre As NomPrenom, "
        ' Each amount is divided the same way as the total, so 1234 is shown as 12.34.
        sSql &= " FLOAT8(TSC_Journal.Journal_Solde_Avant)/100 AS Journal_Solde_Avant, "
        sSql &= " FLOAT8(TSC_Journal.Journal_Mnt_Credit)/100 AS Journal_Mnt_Credit, "
        ' In SQL, arithmetic with a Null balance gives Null. So a line with no balance before,
        ' like the ELRETRA RA line, shows no balance after.
        sSql &= " FLOAT8((Journal_Solde_Avant + Journal_Mnt_Credit))/100 AS Journal_Solde_Apres "
        sSql &= " FROM TSC_Journal "
        sSql &= "	INNER JOIN TSC_Compte ON TSC_Compte.Compte_Id = TSC_Journal.Compte_Id "
        If eTypeEncaissement = TypeEncaiss.ELRETRA Then
            sSql &= " INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
            sSql &= " INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id "
        End If
        sSql &= "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        ' Debit rows are the ones with a non-Null Journal_Mnt_Debit, so this filter lists only the
        ' credit rows of the piece.
        sSql &= " WHERE Journal_Piece = " & iJournalPiece
        sSql &= "   AND TSC_Journal.Journal_Mnt_Debit Is Null"
        ' Lines are sorted by accounting code, not by the order in which they were written.
        sSql &= " ORDER BY TSC_Compte.Compte_Cpt_affect "

        If Not Variables.BDD.ExecuteSelect(sSql, "LignesDetailEncaissement", ds_Edition) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        ' Reqûete pour les articles achetés lors de la caution
        sSql = "  SELECT Article_Id, Article_Nom, COUNT(Conso_Id) as NbArticles "
        sSql &= " FROM TSC_Journal "
        sSql &= "   INNER JOIN ART_Conso USING (Journal_Id) "
        sSql &= "   INNER JOIN ART_Article USING (Article_Id) "
        sSql &= " WHERE Journal_Acte = " & CInt(Acte.VenteDirecte)
        ' The row comparison with IN never matches when Hote_Id is Null, so encaissement rows
        ' written for CJ bring no articles.
        sSql &= "   AND (Journal_Date_Heure_Action, Compte_Id, Hote_Id) IN (" _
            & "SELECT Journal_Date_Heure_Action, Compte_Id, Hote_Id FROM TSC_Journal WHERE Journal_Acte = " & CInt(Acte.Encaissement) & " AND Journal_Piece = " & iJournalPiece & ") "
        sSql &= " GROUP BY Article_Id, Article_Nom "
        sSql &= " ORDER BY Article_Nom "

        'Requête pour l'achat des articles de Caution eventuels
        If Not Variables.BDD.ExecuteSelect(sSql, "ArticlesAchetes", ds_Edition) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return ds_Edition

    End Function

    ''' <summary>
    ''' Finds today's latest passage at terminal Num_Borne for the usage and acte. It deletes every
    ''' journal row sharing that passage's serial through DeletePassage and hands back the serial
    ''' and whether the passage was a card one, that is, one with a Null Hote_Id. It returns False
    ''' when the select fails or finds no passage.
    ''' </summary>
    Public Shared Function DeleteLastPassage(ByVal Num_Borne As Integer, ByVal _Usage As Usage, ByVal _Acte As Acte, ByRef _NumSerie As Long, ByRef _bCJ As Boolean) As Boolean
        'Suppression du dernier passage de la borne
        Dim ds_Passage As New DataSet()
        Dim iAnomalieExclue As Integer = 4096
        Dim sSql As String

        sSql = "SELECT Journal_Num_Serie, Hote_Id "
        ' The latest passage is the row with the highest Journal_Id among the matches, and its
        ' serial and person are then read from it.
        sSql &= "   FROM TSC_Journal WHERE Journal_Id = ("
        sSql &= "       SELECT Max(TSC_Journal.Journal_Id) "
        sSql &= "           FROM TSC_Journal "
        sSql &= "       INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
        ' Rows whose Journal_Anomalie has bit 4096 set are left out. A Null anomaly is kept
        ' explicitly, since Null & 4096 is Null, not 0.
        sSql &= "           WHERE ((Journal_Anomalie & " & iAnomalieExclue.ToString & ") = 0  or Journal_Anomalie  is null)"
        ' Date(...) compares calendar days, so only passages with an action date of today count.
        sSql &= "               AND Date(Journal_Date_Heure_Action) = Date(" & Convert.ToDateBDD(Now.ToShortDateString) & ")"
        sSql &= "               AND Journal_Usage = " & CInt(_Usage)
        ' Only passages with a TSC_JournalResto row are looked at, because the terminal number is
        ' read from that table.
        sSql &= "               AND JournalResto_Borne = " & Num_Borne
        sSql &= "               AND Journal_Acte = " & CInt(_Acte)
        sSql &= " )"
        If Not Variables.BDD.ExecuteSelect(sSql, "Passage", ds_Passage) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If ds_Passage.Tables(0).Rows.Count > 0 Then
            ' The deletion comes before the ByRef values are set. A Null Hote_Id is passed as -1,
            ' so every row with that serial is removed, whatever its person.
            DeletePassage(ds_Passage.Tables(0).Rows(0).Item("Journal_Num_Serie").ToString, _
                IIf(IsDBNull(ds_Passage.Tables(0).Rows(0).Item("Hote_Id")), -1, ds_Passage.Tables(0).Rows(0).Item("Hote_Id")), _Acte)
            _NumSerie = ds_Passage.Tables(0).Rows(0).Item("Journal_Num_Serie")
            ' True means the passage had no person, which is how card passages are stored.
            _bCJ = IsDBNull(ds_Passage.Tables(0).Rows(0).Item("Hote_Id"))
        Else
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Deletes by serial alone: Hote_Id -1 removes the person filter, and with no person no event
    ''' is written, so the acte -1 is never used.
    ''' </summary>
    Public Shared Sub DeletePassage(ByVal _NumSerie As String)
        'Suppression d'un passage
        Journal.DeletePassage(_NumSerie, -1, CType(-1, Acte))
    End Sub

    ''' <summary>
    ''' Reads the passage's action date first, then deletes every TSC_Journal row with that serial,
    ''' limited to Hote_Id when it is not -1. An event is added only when a person is given, and it
    ''' names the date when one was read. Failures show a message and return nothing to the caller.
    ''' </summary>
    Public Shared Sub DeletePassage(ByVal _NumSerie As String, ByVal Hote_Id As Integer, ByVal _Acte As Acte)
        'Suppression d'un passage
        Dim ds_Retour As New DataSet()
        Dim sSql As String

        sSql = "  SELECT Journal_Date_Heure_Action "
        sSql &= " FROM TSC_Journal "
        ' _NumSerie goes into the SQL without quotes, so it must be numeric text.
        sSql &= " WHERE Journal_Num_Serie = " & _NumSerie
        If Hote_Id <> -1 Then
            sSql &= " AND Hote_Id = " & Hote_Id
        End If
        ' A failed select only shows a message. The delete still runs, and the event then falls
        ' back to the text without a date.
        If Not Variables.BDD.ExecuteSelect(sSql, "Passage", ds_Retour) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        sSql = "DELETE "
        sSql &= "FROM TSC_Journal "
        sSql &= "WHERE Journal_Num_Serie = " & _NumSerie & " "
        If Hote_Id <> -1 Then
            sSql &= " AND Hote_Id = " & Hote_Id
        End If

        ' ExecuteDelete is called without the second argument the other calls pass. The event is
        ' written only when the delete succeeds.
        If Not Variables.BDD.ExecuteDelete(sSql) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If Hote_Id <> -1 Then
                ' Each check guards one way of having no date: no DataSet, no table, no row, or a
                ' Null value.
                If Not ds_Retour Is Nothing AndAlso ds_Retour.Tables.Contains("Passage") _
                    AndAlso ds_Retour.Tables("Passage").Rows.Count > 0 _
                    AndAlso Not IsDBNull(ds_Retour.Tables("Passage").Rows(0).Item("Journal_Date_Heure_Action")) Then
                    'Affichage à la fiche d'un nouvel évènement
                    Dim dt_Date As Date
                    dt_Date = ds_Retour.Tables("Passage").Rows(0).Item("Journal_Date_Heure_Action")

                    Evenement.SetEvenFiche(Hote_Id, _Acte, "Suppression d'un passage du " & dt_Date.ToShortDateString)
                Else
                    Evenement.SetEvenFiche(Hote_Id, _Acte, "Suppression d'un passage")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the ByRef values with the person and establishment of the latest successful meal
    ''' passage (Acte.Passage) on _DateRepas for the usage. Only named persons count, since card
    ''' rows with a Jet_Id are excluded. With no passage, each value gets an empty or zero default
    ''' and the type TypeHote.Eleve.
    ''' </summary>
    Public Shared Sub GetLastPassage(ByVal _DateRepas As Date, ByVal _Usage As Usage, ByVal _Borne As Integer, ByRef _Hote_EleNom As String, ByRef _Hote_ElePre As String, ByRef _Hote_Carte As Integer, ByRef _Hote_Carte2 As String, ByRef _Hote_EleCom As TypeHote, ByRef _Etab_Nom As String, ByRef _Division_Divcod As String)
        Dim ds_Passage As DataSet
        Dim dr_Row As DataRow
        Dim sSql As String

        'Passage déjà réalisé
        sSql = "SELECT TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Carte, TSF_Hote.Hote_Carte2, TSF_Hote.Hote_EleCom, TSF_Etab.Etab_Nom, TSF_Division.Division_Divcod "
        sSql &= "FROM TSC_Journal "
        sSql &= "INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sSql &= "INNER JOIN TSF_Etab ON TSF_Hote.Etab_Id = TSF_Etab.Etab_Id "
        sSql &= "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        ' Journal_Passage_Ok is used as a Boolean on its own, so rows with a false or Null flag
        ' are left out.
        sSql &= "WHERE TSC_Journal.Journal_Passage_Ok "
        sSql &= "AND TSC_Journal.Jet_Id IS Null "
        sSql &= "AND TSC_Journal.Journal_Acte = " & CInt(Acte.Passage) & " "
        sSql &= "AND TSC_Journal.Journal_Usage = " & CInt(_Usage) & " "
        ' The day runs from midnight of _DateRepas up to, but not including, midnight of the next
        ' day. Descending order puts the latest first, and only Rows(0) is read.
        sSql &= "AND TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(_DateRepas.ToShortDateString) & " "
        sSql &= "AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(_DateRepas.AddDays(1).ToShortDateString) & " "
        sSql &= "ORDER BY TSC_Journal.Journal_Date_Heure_Action DESC "

        ds_Passage = New DataSet
        If Not Variables.BDD.ExecuteSelect(sSql, "Passage", ds_Passage) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        If ds_Passage.Tables(0).Rows.Count = 0 Then
            _Hote_EleNom = ""
            _Hote_ElePre = ""
            _Hote_Carte = 0
            _Hote_Carte2 = ""
            _Hote_EleCom = TypeHote.Eleve
            _Etab_Nom = ""
            _Division_Divcod = ""
        Else
            dr_Row = ds_Passage.Tables(0).Rows(0)

            _Hote_EleNom = IIf(IsDBNull(dr_Row.Item("Hote_EleNom")), "", dr_Row.Item("Hote_EleNom"))
            _Hote_ElePre = IIf(IsDBNull(dr_Row.Item("Hote_ElePre")), "", dr_Row.Item("Hote_ElePre"))
            ' A Null card number or type is returned as Nothing. Assigned through IIf, that
            ' becomes 0 for the Integer and the zero value of TypeHote.
            _Hote_Carte = IIf(IsDBNull(dr_Row.Item("Hote_Carte")), Nothing, dr_Row.Item("Hote_Carte"))
            _Hote_Carte2 = IIf(IsDBNull(dr_Row.Item("Hote_Carte2")), "", dr_Row.Item("Hote_Carte2"))
            _Hote_EleCom = IIf(IsDBNull(dr_Row.Item("Hote_EleCom")), Nothing, dr_Row.Item("Hote_EleCom"))
            _Etab_Nom = IIf(IsDBNull(dr_Row.Item("Etab_Nom")), "", dr_Row.Item("Etab_Nom"))
            _Division_Divcod = IIf(IsDBNull(dr_Row.Item("Division_Divcod")), "", dr_Row.Item("Division_Divcod"))
        End If

    End Sub

    ''' <summary>
    ''' Creates an account with the code sCptAffect when it is free and bTenterSansSousNumerotation
    ''' is True. Otherwise the code is sCptAffect plus the first free number 1, 2 and so on. The new
    ''' account is then linked to every establishment in TSF_Etab. Returns the new Compte_Id, or -1
    ''' after showing the error. With codes 4718 and 47181 taken and a first try without a suffix,
    ''' 4718 fails, 47181 fails, and 47182 is used.
    ''' </summary>
    Public Shared Function InsertCompte(ByVal sNomCompte As String, ByVal sCptAffect As String, ByVal bTenterSansSousNumerotation As Boolean) As Integer
        Dim ds_Retour As New DataSet()
        Dim sSql As String
        Dim bNumCptDispo As Boolean
        Dim iCptNum As Integer
        Dim iNouveauId As Integer
        Dim sSsNumerot As String

        sSql = "  SELECT Compte_Cpt_Affect "
        sSql &= " FROM TSC_Compte "
        ' Codes are fetched by prefix, so the list already holds every suffixed code the loop may
        ' test. Quotes are doubled for the SQL literal.
        sSql &= " WHERE Compte_Cpt_Affect LIKE '" & sCptAffect.Replace("'", "''") & "%' "
        sSql &= " ORDER BY Compte_Cpt_Affect "
        If Not Variables.BDD.ExecuteSelect(sSql, "CompteNumDispo", ds_Retour, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        ' When the plain code is not tried, bNumCptDispo stays False and the loop always adds a
        ' suffix, starting at 1.
        bNumCptDispo = False
        sSsNumerot = ""
        If bTenterSansSousNumerotation Then
            bNumCptDispo = True
            sSsNumerot = ""
            For Each dr_Row As DataRow In ds_Retour.Tables("CompteNumDispo").Rows
                ' The comparison is on the full code. A longer code sharing the prefix, such as
                ' 47185, does not block the plain one.
                If dr_Row.Item("Compte_Cpt_Affect") = sCptAffect Then
                    bNumCptDispo = False
                    Exit For
                End If
            Next dr_Row
        End If
        ' Rechercher numéro de compte affectation dispo
        iCptNum = 0
        ' The loop stops at the first free suffix. It always ends, because the fetched list is
        ' finite and the number keeps growing.
        Do Until bNumCptDispo
            iCptNum += 1
            bNumCptDispo = True
            ' Assigning the Integer to a String turns 3 into '3', which is then appended to the
            ' code.
            sSsNumerot = iCptNum
            For Each dr_Row As DataRow In ds_Retour.Tables("CompteNumDispo").Rows
                If dr_Row.Item("Compte_Cpt_Affect") = sCptAffect & sSsNumerot Then
                    bNumCptDispo = False
                    Exit For
                End If
            Next dr_Row
        Loop

        ' Trouver un nouvel ID
        If Not Variables.BDD.ExecuteSelect(" SELECT NextId('TSC_Compte') ", "Compte_Id", ds_Retour, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        ' The new id is read from its own named table, since ds_Retour also holds the code list.
        iNouveauId = CInt(ds_Retour.Tables("Compte_Id").Rows(0).Item(0))

        ' Si le compte existe deja, on met un point a la fin du nom
        sSql = "  SELECT * "
        sSql &= " FROM TSC_Compte "
        sSql &= " WHERE Compte_Lib = " & Convert.ToTxtBDD(sNomCompte)
        If Not Variables.BDD.ExecuteSelect(sSql, "CompteNomExistant", ds_Retour, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        ' Only the exact label is checked: if 'Cartes Jetables' exists, the new account is named
        ' 'Cartes Jetables.'.
        If ds_Retour.Tables("CompteNomExistant").Rows.Count > 0 Then
            sNomCompte &= "."
        End If

        ' Insertion
        sSql = "INSERT INTO TSC_Compte "
        sSql &= "(Compte_Id, Compte_Lib, Compte_Cpt_Affect, Appli_Id) "
        sSql &= "VALUES ("
        sSql &= iNouveauId & ", "
        sSql &= Convert.ToTxtBDD(sNomCompte) & ", "
        sSql &= Convert.ToTxtBDD(sCptAffect & sSsNumerot) & ", "
        ' Appli_Id is always Null for accounts created here. GetSolde's aid filter keeps them
        ' because it lets a Null Appli_Id through.
        sSql &= "Null "
        sSql &= ")"
        If Not Variables.BDD.ExecuteInsert(sSql, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        ' Insertion du compte dans tous les établissements autorisés
        sSql = "INSERT INTO TSC_CompteEtab "
        sSql &= " SELECT " & iNouveauId & ", TSF_Etab.Etab_Id FROM TSF_Etab "
        If Not Variables.BDD.ExecuteInsert(sSql, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        Return iNouveauId

    End Function

    ''' <summary>
    ''' A journal date is modifiable only after the establishment's last BFM closing. With no
    ''' closing, where GetLastDateBFM gives the empty Date, everything is modifiable. Otherwise the
    ''' date must be strictly later, so a date equal to the closing is refused.
    ''' </summary>
    Public Shared Function IsModifiable(ByVal _DateJournal As Date, ByVal _Etab_Id As Integer) As Boolean
        Dim dt_LastBFM As Date
        dt_LastBFM = Data.GetLastDateBFM(_Etab_Id)

        If dt_LastBFM = Nothing Then
            Return True
        Else
            If _DateJournal > dt_LastBFM Then
                Return True
            End If
        End If

        Return False
    End Function

#End Region

#Region " Journalisation modifs "

    ''' <summary>
    ''' Migrates the disposable-card data. It creates a class 4 'Cartes Jetables' account under code
    ''' 4718, links it for the Self, Cafeteria, Acces and Photocopie applications, and deletes card
    ''' transfer rows. It then fixes each card's Tarif_Mnt and makes the column NOT NULL, moves card
    ''' encaissement credits onto the new account, gives every successful card passage its own piece
    ''' with a matching credit row, and ties card rows to their monthly BFM. Each failed step shows
    ''' the error and returns False, and earlier steps stay applied since no transaction is opened
    ''' here.
    ''' </summary>
    Public Shared Function MajJournalClasse4CJ() As Object
        Dim ds_Consos As DataSet
        Dim ds_Piece As DataSet
        Dim iCompteDebit As Integer
        Dim iCpt4Cj As Integer
        Dim iJournalPiece As Integer
        Dim sSql As String

        ' Création du compte de classe 4 des cartes jetables
        iCpt4Cj = InsertCompte("Cartes Jetables", "4718", False)
        If iCpt4Cj = -1 Then
            Return False
        End If
        ' The link must exist before the passages are reprocessed, because the default accounts
        ' looked up there come from TSC_CptAffect.
        If Not AjouterLiaisonCpt4CJ(iCpt4Cj) Then
            Return False
        End If

        ' Every transfer row tied to a card is removed, whatever its account or date.
        sSql = "  DELETE FROM TSC_Journal "
        sSql &= " WHERE Jet_Id IS NOT Null "
        sSql &= "   AND Journal_Acte = " & CInt(Acte.Transfert)
        If Not Variables.BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Each card's Tarif_Mnt becomes the first price, by Prix_Id, of its tariff for its quota
        ' usage. A card with no matching price gets Null, and the ALTER below then fails.
        sSql = "  UPDATE TSF_Jet "
        sSql &= " SET "
        sSql &= "   Tarif_Mnt = (SELECT TSC_Prix.Prix_Montant "
        sSql &= "                FROM TSC_Prix "
        sSql &= "                WHERE TSC_Prix.Tarif_Id = TSF_Jet.Tarif_Id "
        sSql &= "                  AND TSC_Prix.Prix_Usage = (SELECT TSF_Quota.Quota_Usage FROM TSF_Quota WHERE TSF_Quota.Jet_Id = TSF_Jet.Jet_Id) "
        sSql &= "                ORDER BY Prix_Id "
        sSql &= "                LIMIT 1) "
        If Not Variables.BDD.ExecuteUpdate(sSql, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' A schema change run through ExecuteCommand. After it, every Tarif_Mnt update must
        ' produce a value, which the COALESCE further down ensures.
        sSql = " ALTER TABLE tsf_jet ALTER COLUMN tarif_mnt SET NOT NULL;" & vbCrLf
        If Not Variables.BDD.ExecuteCommand(sSql, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Card encaissement credits move onto the new account. This must come before the next
        ' update, which finds them by that account.
        sSql = "  UPDATE TSC_Journal "
        sSql &= " SET "
        sSql &= "   Compte_Id = " & iCpt4Cj
        sSql &= " WHERE Journal_Acte = " & CInt(Acte.Encaissement)
        sSql &= "   AND Jet_Id Is Not NULL "
        sSql &= "   AND Journal_Mnt_Credit Is Not NULL "
        If Not Variables.BDD.ExecuteUpdate(sSql, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Recomputes Tarif_Mnt from the card's encaissement credit on the new account, per unit
        ' when the quota has a quantity. A credit of 1200 with Quota_Qte 4 gives 300 through the
        ' int4 cast, and with no quota, or a quantity of 1, it stays 1200. COALESCE keeps the old
        ' price when the card has no such credit.
        sSql = "  UPDATE TSF_Jet "
        sSql &= " SET "
        sSql &= "   Tarif_Mnt = COALESCE((SELECT "
        sSql &= "                           CASE COALESCE(Quota_Qte, 1) = 1 "
        sSql &= "                             WHEN True  THEN Journal_Mnt_Credit "
        sSql &= "                             WHEN False THEN (Journal_Mnt_Credit/COALESCE(Quota_Qte, 1))::int4 "
        sSql &= "                           END AS New_Tarif_Mnt "
        sSql &= "                         FROM TSC_Journal "
        sSql &= "                           LEFT JOIN TSF_Quota ON TSF_Quota.Jet_Id = TSC_Journal.Jet_Id "
        sSql &= "                         WHERE TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        sSql &= "                           AND TSC_Journal.Journal_Acte = " & CInt(Acte.Encaissement)
        sSql &= "                           AND TSC_Journal.Compte_Id = " & iCpt4Cj
        sSql &= "                           AND TSC_Journal.Journal_Mnt_Credit Is Not NULL "
        sSql &= "                         )"
        sSql &= "                        , TSF_Jet.Tarif_Mnt)"
        If Not Variables.BDD.ExecuteUpdate(sSql, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Card meal passages whose debit differs from the new Tarif_Mnt take that price. Rows with
        ' a Null debit are left as they are.
        sSql = "  UPDATE TSC_Journal "
        sSql &= " SET "
        sSql &= "   Journal_Mnt_Debit = (SELECT TSF_Jet.Tarif_Mnt FROM TSF_Jet WHERE TSF_Jet.Jet_Id = TSC_Journal.Jet_Id) "
        sSql &= " WHERE Journal_Acte = " & CInt(Acte.Passage)
        sSql &= "   AND Journal_Mnt_Debit IS NOT NULL "
        sSql &= "   AND Journal_Mnt_Debit <> (SELECT TSF_Jet.Tarif_Mnt FROM TSF_Jet WHERE TSF_Jet.Jet_Id = TSC_Journal.Jet_Id) "
        If Not Variables.BDD.ExecuteUpdate(sSql, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Consommations réalisées par cartes jetables
        ds_Consos = New DataSet
        ' Reads every successful card passage of the four applications with its card price and its
        ' distributor's establishment. Each one becomes its own piece below.
        sSql = "  SELECT J.*, TSF_Jet.Tarif_Mnt, TSF_JetDistrib.Etab_Id "
        sSql &= " FROM TSC_Journal AS J "
        sSql &= "   INNER JOIN TSF_Jet ON TSF_Jet.Jet_Id = J.Jet_Id "
        sSql &= "   INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        sSql &= " WHERE J.Jet_Id IS NOT Null"
        sSql &= "   AND J.Journal_Acte IN (" & CInt(Acte.Passage) & "," & CInt(Acte.PassageCafet) & "," & CInt(Acte.PassageAcces) & "," & CInt(Acte.PassagePhotocop) & " ) "
        sSql &= "   AND J.Journal_Passage_Ok = True "
        If Not Variables.BDD.ExecuteSelect(sSql, "ConsosParCj", ds_Consos, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ds_Piece = New DataSet
        iJournalPiece = 0
        iCompteDebit = 0
        For Each dr_Conso As DataRow In ds_Consos.Tables("ConsosParCj").Rows
            ' Récupération du numéro de pièce
            ds_Piece = New DataSet
            If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", ds_Piece, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            iJournalPiece = ds_Piece.Tables(0).Rows(0).Item(0)
            ' A piece of 0 or less stops the whole update and returns False without a message.
            If iJournalPiece <= 0 Then
                Return False
            End If

            ' Compte de débit selon l'application
            iCompteDebit = -1
            ' The four cases match the four actes selected above. Each looks up the
            ' establishment's default account for that application's card account code, and the
            ' result is used as the account of the new credit row.
            Select Case CInt(dr_Conso.Item("Journal_Acte"))
                Case Acte.Passage
                    iCompteDebit = Data.GetDefaultCompte(CInt(dr_Conso.Item("Etab_Id")), Data.GetCompteAffect(Appli.Self, TypeHote.Jetable), 7)
                Case Acte.PassageCafet
                    iCompteDebit = Data.GetDefaultCompte(CInt(dr_Conso.Item("Etab_Id")), Data.GetCompteAffect(Appli.Cafeteria, TypeHote.Jetable), 7)
                Case Acte.PassageAcces
                    iCompteDebit = Data.GetDefaultCompte(CInt(dr_Conso.Item("Etab_Id")), Data.GetCompteAffect(Appli.Acces, TypeHote.Jetable), 7)
                Case Acte.PassagePhotocop
                    iCompteDebit = Data.GetDefaultCompte(CInt(dr_Conso.Item("Etab_Id")), Data.GetCompteAffect(Appli.Photocopie, TypeHote.Jetable), 7)
            End Select
            ' An account id of 0 or less stops the update with a configuration message.
            If iCompteDebit <= 0 Then
                MessageBox.Show("Configuration de la liaison des comptes incomplète." & vbCrLf & vbCrLf & "Veuillez contacter la Hot-Line du service technique au 01.02.03.04.05", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' Mise à jour du débit sur le compte de classe 4
            sSql = "  UPDATE TSC_Journal "
            sSql &= " SET "
            sSql &= "   Journal_Piece = " & iJournalPiece & ", "
            sSql &= "   Compte_Id = " & iCpt4Cj & " "
            sSql &= " WHERE Journal_Id = " & dr_Conso.Item("Journal_Id")
            If Not Variables.BDD.ExecuteUpdate(sSql, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' Insertion du crédit correspondant
            sSql = "  INSERT INTO TSC_Journal "
            sSql &= "(Journal_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Acte, Journal_Detail, Journal_Mnt_Credit, Compte_Id, Journal_Date_Heure, Journal_Date_Heure_Action, Jet_Id, Hote_Id, Journal_Anomalie, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok, Bfm_Id) "
            sSql &= " VALUES ( "
            sSql &= " NextId('TSC_Journal') , "
            sSql &= Convert.ToTxtBDD(dr_Conso.Item("Journal_User")) & ", "
            sSql &= iJournalPiece & ", "
            sSql &= IIf(IsDBNull(dr_Conso.Item("Journal_Num_Tarif")), "Null", dr_Conso.Item("Journal_Num_Tarif")) & ", "
            sSql &= Convert.ToTxtBDD(dr_Conso.Item("Journal_Lib_Tarif")) & ", "
            sSql &= dr_Conso.Item("Journal_Usage") & ", "
            sSql &= dr_Conso.Item("Journal_Acte") & ", "
            sSql &= Convert.ToTxtBDD(dr_Conso.Item("Journal_Detail")) & ", "
            ' A Null debit on the passage gives a Null credit here, so that piece holds no
            ' amounts.
            sSql &= IIf(IsDBNull(dr_Conso.Item("Journal_Mnt_Debit")), "Null", dr_Conso.Item("Journal_Mnt_Debit")) & ", "
            sSql &= iCompteDebit & ", "
            sSql &= Convert.ToDateBDD(dr_Conso.Item("Journal_Date_Heure")) & ", "
            sSql &= Convert.ToDateBDD(dr_Conso.Item("Journal_Date_Heure_Action")) & ", "
            sSql &= dr_Conso.Item("Jet_Id") & ", "
            sSql &= Convert.SiDbNull(dr_Conso.Item("Hote_Id"), Convert.RetourDbNull.Null) & ", "
            sSql &= Convert.SiDbNull(dr_Conso.Item("Journal_Anomalie"), Convert.RetourDbNull.Null) & ", "
            sSql &= Convert.SiDbNull(dr_Conso.Item("Journal_Local"), Convert.RetourDbNull.Null) & ", "
            sSql &= Convert.SiDbNull(dr_Conso.Item("Journal_Num_Serie"), Convert.RetourDbNull.Null) & ", "
            ' The Boolean is concatenated as the text True or False.
            sSql &= dr_Conso.Item("Journal_Passage_Ok") & ", "
            sSql &= Convert.SiDbNull(dr_Conso.Item("Bfm_Id"), Convert.RetourDbNull.Null) & " "
            sSql &= " ) "
            If Not Variables.BDD.ExecuteInsert(sSql, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Next dr_Conso

        ' Rattachement des écritures aux BFM
        sSql = "  UPDATE TSC_Journal "
        sSql &= " SET "
        sSql &= "   Bfm_Id = COALESCE(Bfm_Id, ( SELECT TSC_BFM.Bfm_Id "
        sSql &= "                               FROM TSC_BFM "
        sSql &= "                                 LEFT JOIN TSF_JetDistrib on TSC_BFM.Etab_Id = TSF_JetDistrib.Etab_Id "
        sSql &= "                                 LEFT JOIN TSF_Jet on TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        sSql &= "                               WHERE TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
        sSql &= "                                 AND TO_CHAR(Bfm_Date, 'YYYY-mm') = TO_CHAR(Journal_Date_Heure_Action, 'YYYY-mm') "
        sSql &= "                              ) "
        sSql &= "                     ) "
        ' Only card rows that have both a piece and an account are attached.
        sSql &= " WHERE Journal_Piece IS NOT NULL "
        sSql &= "   AND Compte_Id IS NOT NULL "
        sSql &= "   AND Jet_Id Is Not NULL "
        If Not Variables.BDD.ExecuteUpdate(sSql, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Adds a TSC_CptAffect row pointing at iCpt4Cj for each existing row of the Self, Cafeteria,
    ''' Acces or Photocopie application, keeping its establishment and application. An establishment
    ''' with two rows for one application gets two new rows. It returns False at the first failed
    ''' insert.
    ''' </summary>
    Private Shared Function AjouterLiaisonCpt4CJ(ByVal iCpt4Cj As Integer) As Boolean

        Dim ds_Retour As New DataSet
        Dim sSql As String

        sSql = "  SELECT Etab_Id, CptAffect_Application "
        sSql &= " FROM TSC_CptAffect "
        sSql &= " WHERE CptAffect_Application IN ("
        sSql &= CInt(Appli.Self) & ", "
        sSql &= CInt(Appli.Cafeteria) & ", "
        sSql &= CInt(Appli.Acces) & ", "
        sSql &= CInt(Appli.Photocopie) & " "
        sSql &= " ) "

        If Not Variables.BDD.ExecuteSelect(sSql, "CptAffect_Application", ds_Retour, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        For Each dr_CptAffect As DataRow In ds_Retour.Tables(0).Rows
            sSql = "  INSERT INTO TSC_CptAffect "
            sSql &= " (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) "
            sSql &= " VALUES ("

            sSql &= " NextId('TSC_CptAffect'), "
            sSql &= dr_CptAffect.Item("Etab_Id") & ", "
            sSql &= iCpt4Cj & ", "
            sSql &= dr_CptAffect.Item("CptAffect_Application") & " "
            sSql &= " )"

            If Not Variables.BDD.ExecuteInsert(sSql, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Next

        Return True
    End Function

#End Region

#Region " Quotas - Soldes - Historiques "

    ''' <summary>
    ''' Checks recorded usage only: with quantity and amount 0, a quantity quota of 3 with 3
    ''' passages already fails, since 3 + 0 &gt;= 3.
    ''' </summary>
    Public Shared Function IsQuotaOK(ByVal _Hote_Id As Integer, ByVal _Jour As Date, ByVal _Appli As Appli, ByVal _Usage As Usage, ByVal _NumBorne As Integer) As Boolean
        Return IsQuotaOK(_Hote_Id, _Jour, _Appli, _Usage, _NumBorne, 0, 0)
    End Function

    ''' <summary>
    ''' Adds a quantity or amount about to be used, without counting future bookings.
    ''' </summary>
    Public Shared Function IsQuotaOK(ByVal _Hote_Id As Integer, ByVal _Jour As Date, ByVal _Appli As Appli, ByVal _Usage As Usage, ByVal _NumBorne As Integer, ByVal _Qte As Integer, ByVal _Montant As Integer) As Boolean
        Return IsQuotaOK(_Hote_Id, _Jour, _Appli, _Usage, _NumBorne, _Qte, _Montant, False)
    End Function

    ''' <summary>
    ''' Walks every TSF_Quota row of the person for the application. It returns False at the first
    ''' one that applies and is reached, after adding the anomaly text to Variables.Rapport. A row
    ''' applies when its terminal setting matches, GetPeriodeQuota finds it active on _Jour, and its
    ''' usage is Tous or _Usage. With quotas switched off, or no rows, it returns True; a failed
    ''' select shows the error and ends without a Return, which yields False. sSolde describes the
    ''' last applying quota it checked.
    ''' </summary>
    Public Shared Function IsQuotaOK(ByVal _Hote_Id As Integer, ByVal _Jour As Date, ByVal _Appli As Appli, ByVal _Usage As Usage, ByVal _NumBorne As Integer, ByVal _Qte As Integer, _
                                         ByVal _Montant As Integer, ByVal _bTenirCompteReservFutures As Boolean, Optional ByVal _QteTous As Integer = 0, Optional ByVal _MontantTous As Integer = 0, Optional ByRef sSolde As String = "") As Boolean
        Dim ds_Quota As DataSet
        Dim dr_Row As DataRow
        Dim sSql As String

        Dim bBorneOK As Boolean
        Dim iNbPassages As Integer
        Dim dt_DebutQuota As Date
        Dim dt_FinQuota As Date
        Dim iTotPassages As Integer

        ds_Quota = New DataSet

        ' The parameter's value is used directly as a Boolean switch.
        If Variables.ListParametre("UseQuota").Parametre_Valeur Then
            sSql = "SELECT * "
            sSql &= " FROM TSF_Quota "
            sSql &= " WHERE Hote_Id = " & _Hote_Id
            sSql &= "	AND Appli_Id = " & CInt(_Appli)

            If Not Variables.BDD.ExecuteSelect(sSql, "Liste", ds_Quota) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If ds_Quota.Tables(0).Rows.Count > 0 Then
                    For Each dr_Row In ds_Quota.Tables(0).Rows
                        bBorneOK = False
                        ' A Null or 0 Quota_Borne means any terminal. Self, Cafeteria, Retard and
                        ' Photocopie read it as a terminal bit mask through Convert.IsBitTrue,
                        ' while Acces needs the exact reader id. Any other application leaves
                        ' bBorneOK False, so its quotas never apply when a terminal is set.
                        If IsDBNull(dr_Row.Item("Quota_Borne")) OrElse dr_Row.Item("Quota_Borne") = 0 Then
                            bBorneOK = True
                        Else
                            Select Case _Appli
                                Case Appli.Self, Appli.Cafeteria, Appli.Retard, Appli.Photocopie
                                    'Autorisation par bornes multiples
                                    bBorneOK = Convert.IsBitTrue(CInt(dr_Row.Item("Quota_Borne")), _NumBorne)
                                Case Appli.Acces
                                    'Autorisation par lecteur spécifique )
                                    bBorneOK = CInt(dr_Row.Item("Quota_Borne")) = _NumBorne
                            End Select
                        End If
                        If bBorneOK Then
                            'Vérification que le quota est actif par la fréquence
                            bBorneOK = GetPeriodeQuota(_Jour, dr_Row.Item("Quota_Frequence"), dr_Row.Item("Quota_Debut"), dr_Row.Item("Quota_Fin"), dt_DebutQuota, dt_FinQuota)
                        End If

                        Dim eUsage As Usage = CType(dr_Row.Item("Quota_Usage"), Usage)
                        ' Usage.Tous is mapped to -1 so that one test covers quotas for every
                        ' usage. The same -1 is passed on to the counters.
                        eUsage = IIf(eUsage = Usage.Tous, CType(-1, Usage), eUsage)

                        If bBorneOK Then
                            If eUsage = CType(-1, Usage) OrElse eUsage = _Usage Then
                                'Quota actif
                                If Not IsDBNull(dr_Row.Item("Quota_Qte")) Then
                                    'Quota en passages
                                    iNbPassages = GetNbPassages(_Appli, _Hote_Id, eUsage, dt_DebutQuota, dt_FinQuota, dr_Row.Item("Quota_Borne"))
                                    ' Future bookings are added from now, or from the period start
                                    ' when that is later, up to the period end. For a Tous quota
                                    ' on Self, each meal kind enabled in ConfigGeneral is counted:
                                    ' with lunch and dinner on and 2 and 1 bookings, 3 are added.
                                    If _bTenirCompteReservFutures Then
                                        If eUsage = CType(-1, Usage) AndAlso _Appli = Appli.Self Then
                                            If Variables.ConfigGeneral.Config_Pdj_Use Then
                                                iNbPassages += Reserv.GetNbReservFutur(_Hote_Id, CDate(IIf(Now < dt_DebutQuota, dt_DebutQuota, Now)), dt_FinQuota, _Appli, Usage.Petit_Dejeuner, CInt(dr_Row.Item("Quota_Borne")))
                                            End If
                                            If Variables.ConfigGeneral.Config_Coll_Use Then
                                                iNbPassages += Reserv.GetNbReservFutur(_Hote_Id, CDate(IIf(Now < dt_DebutQuota, dt_DebutQuota, Now)), dt_FinQuota, _Appli, Usage.Collation, CInt(dr_Row.Item("Quota_Borne")))
                                            End If
                                            If Variables.ConfigGeneral.Config_Dej_Use Then
                                                iNbPassages += Reserv.GetNbReservFutur(_Hote_Id, CDate(IIf(Now < dt_DebutQuota, dt_DebutQuota, Now)), dt_FinQuota, _Appli, Usage.Dejeuner, CInt(dr_Row.Item("Quota_Borne")))
                                            End If
                                            If Variables.ConfigGeneral.Config_Gout_Use Then
                                                iNbPassages += Reserv.GetNbReservFutur(_Hote_Id, CDate(IIf(Now < dt_DebutQuota, dt_DebutQuota, Now)), dt_FinQuota, _Appli, Usage.Gouter, CInt(dr_Row.Item("Quota_Borne")))
                                            End If
                                            If Variables.ConfigGeneral.Config_Din_Use Then
                                                iNbPassages += Reserv.GetNbReservFutur(_Hote_Id, CDate(IIf(Now < dt_DebutQuota, dt_DebutQuota, Now)), dt_FinQuota, _Appli, Usage.Diner, CInt(dr_Row.Item("Quota_Borne")))
                                            End If
                                        Else
                                            iNbPassages += Reserv.GetNbReservFutur(_Hote_Id, CDate(IIf(Now < dt_DebutQuota, dt_DebutQuota, Now)), dt_FinQuota, _Appli, _Usage, CInt(dr_Row.Item("Quota_Borne")))
                                        End If
                                    End If
                                    If eUsage = CType(-1, Usage) Then
                                        ' For a Tous quota the larger of _Qte and _QteTous is
                                        ' used: with _Qte 1 and _QteTous 3, 3 is counted.
                                        _Qte = Math.Max(_Qte, _QteTous)
                                    End If
                                    If eUsage = CType(-1, Usage) OrElse eUsage = _Usage Then
                                        ' Remaining over total: Quota_Qte 10 with 7 passages and
                                        ' _Qte 1 gives '2/10'. A negative remainder shows as is.
                                        sSolde = (dr_Row.Item("Quota_Qte") - (iNbPassages + _Qte)).ToString & "/" & dr_Row.Item("Quota_Qte")
                                    End If
                                    ' The test is >=: with Quota_Qte 10, 8 passages plus _Qte 1
                                    ' make 9 and pass, while 9 plus 1 make 10 and fail.
                                    If (iNbPassages + _Qte) >= dr_Row.Item("Quota_Qte") Then
                                        Variables.Rapport.Add(String.Format("{0} ({1})", rmAnomalie.GetString(CInt(Anomalie.Q_Quota_atteint)), (iNbPassages + _Qte).ToString & "/" & dr_Row.Item("Quota_Qte")), System.Drawing.Color.Red)
                                        IsQuotaOK = False
                                        Exit Function
                                    End If
                                Else
                                    'Quota en montant
                                    iTotPassages = GetTotal(_Appli, _Hote_Id, _Usage, dt_DebutQuota, dt_FinQuota, dr_Row.Item("Quota_Borne"))
                                    If eUsage = CType(-1, Usage) Then
                                        ' For a Tous quota the larger of _Montant and _MontantTous
                                        ' is used, as with quantities.
                                        _Montant = Math.Max(_Montant, _MontantTous)
                                    End If
                                    If eUsage = CType(-1, Usage) OrElse eUsage = _Usage Then
                                        ' The values stay in lower units: Quota_Mnt 5000 with a
                                        ' total of 3200 and _Montant 500 gives '1300', the symbol,
                                        ' '/5000' and the symbol.
                                        sSolde = (dr_Row.Item("Quota_Mnt") - (iTotPassages + _Montant)).ToString & Environnement.Environnement.GetCurrencySymbol() & "/" & dr_Row.Item("Quota_Mnt") & Environnement.Environnement.GetCurrencySymbol()
                                    End If
                                    ' Strictly greater: 4500 plus 500 against 5000 passes, and
                                    ' only a total above the limit fails. The report converts both
                                    ' numbers with AmountToDecimal.
                                    If (iTotPassages + _Montant) > dr_Row.Item("Quota_Mnt") Then
                                        Variables.Rapport.Add(String.Format("{0} ({1})", rmAnomalie.GetString(CInt(Anomalie.Q_Quota_atteint)), (Convert.AmountToDecimal(iTotPassages + _Montant) & "/" & Convert.AmountToDecimal(dr_Row.Item("Quota_Mnt")))), System.Drawing.Color.Red)
                                        IsQuotaOK = False
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                    Next dr_Row
                    Return True
                Else
                    Return True
                End If
            End If
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Counts passages between _DateDebut and _DateFin by calling the application's own counter.
    ''' With a terminal mask, it sums the counts of each terminal from 1 to the application's
    ''' Appli_Nb_Bornes_Used whose bit IsBitTrue reports set. Retard ignores the mask, and
    ''' applications not listed give 0.
    ''' </summary>
    Private Shared Function GetNbPassages(ByVal _Appli As Appli, ByVal _Hote_Id As Integer, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Quota_Borne As Object) As Integer
        Dim iNbPassages As Integer

        iNbPassages = 0

        Select Case _Appli
            Case Appli.Self, Appli.Cafeteria
                ' Self and Cafeteria share the same counter; the acte from Data.GetActe tells them
                ' apart.
                Dim etActe As Acte = Data.GetActe(_Appli)
                'Pour Resto
                If IsDBNull(_Quota_Borne) OrElse _Quota_Borne = 0 Then
                    iNbPassages = Resto.GetNbPassages(_Hote_Id, etActe, _Usage, _DateDebut, _DateFin)
                Else
                    'Autorisation par bornes multiples
                    For i As Integer = 1 To Variables.ListAppli(_Appli).Appli_Nb_Bornes_Used
                        If Convert.IsBitTrue(CInt(_Quota_Borne), i) Then
                            iNbPassages += Resto.GetNbPassages(_Hote_Id, etActe, _Usage, _DateDebut, _DateFin, i)
                        End If
                    Next i
                End If
            Case Appli.Acces
                'Pour ACCES
                If IsDBNull(_Quota_Borne) OrElse _Quota_Borne = 0 Then
                    iNbPassages = Acces.GetNbPassages(_Hote_Id, _DateDebut, _DateFin)
                Else
                    'Néant pour ACCES
                    iNbPassages = Acces.GetNbPassages(_Hote_Id, _DateDebut, _DateFin, CInt(_Quota_Borne))
                End If
            Case Appli.Retard
                'Pour RETARD
                iNbPassages = Retard.GetNbPassages(_Hote_Id, _DateDebut, _DateFin)
            Case Appli.Photocopie
                'Pour PHOTOCOP
                If IsDBNull(_Quota_Borne) OrElse _Quota_Borne = 0 Then
                    iNbPassages = Photocop.GetQuantitePhotocop(_Hote_Id, Acte.Photocopie, _Usage, _DateDebut, _DateFin)
                Else
                    'Autorisation par bornes multiples
                    For i As Integer = 1 To Variables.ListAppli(_Appli).Appli_Nb_Bornes_Used
                        If Convert.IsBitTrue(CInt(_Quota_Borne), i) Then
                            iNbPassages += Photocop.GetQuantitePhotocop(_Hote_Id, Acte.Photocopie, _Usage, _DateDebut, _DateFin, i)
                        End If
                    Next i
                End If
        End Select

        Return iNbPassages
    End Function

    ''' <summary>
    ''' Sums Journal_Mnt_Debit of the person's successful passages for the application's acte, usage
    ''' and period. It joins the application's detail table to filter by terminal. A Null sum gives
    ''' 0; a failed select shows the error and ends without a Return, which also gives 0.
    ''' </summary>
    Private Shared Function GetTotal(ByVal _Appli As Appli, ByVal _Hote_Id As Integer, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Quota_Borne As Object) As Integer
        Dim dsRetour As New DataSet
        Dim iBorne As Integer
        Dim sSql As String
        Dim sSqlDebit As String
        Dim sSqlBorne As String

        sSqlDebit = ""
        sSqlBorne = ""

        Select Case _Appli
            Case Appli.Self, Appli.Cafeteria
                'Pour Resto
                sSqlDebit &= "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
                If IsDBNull(_Quota_Borne) OrElse _Quota_Borne = 0 Then
                    sSqlBorne = ""
                Else
                    'Autorisation par bornes multiples dont propres à la borne
                    For iBorne = 1 To Variables.ListAppli(_Appli).Appli_Nb_Bornes_Used
                        If Convert.IsBitTrue(CInt(_Quota_Borne), iBorne) Then
                            If sSqlBorne = "" Then
                                ' Terminals are ORed inside one bracket: terminals 1 and 3 give '
                                ' AND (...Borne = 1 OR ...Borne = 3 ) '.
                                sSqlBorne = " AND (TSC_JournalResto.JournalResto_Borne = " & iBorne & " "
                            Else
                                sSqlBorne &= " OR TSC_JournalResto.JournalResto_Borne = " & iBorne & " "
                            End If
                        End If
                    Next iBorne
                    ' The closing bracket is added only if a terminal opened the list. With no bit
                    ' set the filter stays empty, so all terminals count.
                    sSqlBorne &= IIf(sSqlBorne = "", "", ") ")
                End If
            Case Appli.Acces
                'Pour ACCES
                sSqlDebit &= "	INNER JOIN ACC_Passage ON TSC_Journal.Journal_Num_Serie = ACC_Passage.Passage_Num_Serie "
                If IsDBNull(_Quota_Borne) OrElse _Quota_Borne = 0 Then
                    sSqlBorne = ""
                Else
                    'Néant pour ACCES
                    sSqlBorne = "	AND ACC_Passage.Lecteur_Id = " & _Quota_Borne & " "
                End If
            Case Appli.Photocopie
                'Pour PHOTOCOP
                sSqlDebit &= "	INNER JOIN TSC_JournalPhotocopie ON TSC_Journal.Journal_Id = TSC_JournalPhotocopie.Journal_Id "
                If IsDBNull(_Quota_Borne) OrElse _Quota_Borne = 0 Then
                    sSqlBorne = ""
                Else
                    'Autorisation par bornes multiples dont propres à la borne
                    For iBorne = 1 To Variables.ListAppli(_Appli).Appli_Nb_Bornes_Used
                        If Convert.IsBitTrue(CInt(_Quota_Borne), iBorne) Then
                            If sSqlBorne = "" Then
                                sSqlBorne = " AND (TSC_JournalPhotocopie.JournalPhotocopie_Borne = " & iBorne & " "
                            Else
                                sSqlBorne &= " OR TSC_JournalPhotocopie.JournalPhotocopie_Borne = " & iBorne & " "
                            End If
                        End If
                    Next iBorne
                    sSqlBorne &= IIf(sSqlBorne = "", "", ") ")
                End If
        End Select

        sSql = "SELECT SUM(Journal_Mnt_Debit) As TotalPassage "
        sSql &= "FROM TSC_Journal "
        sSql &= sSqlDebit
        sSql &= "WHERE TSC_Journal.Journal_Passage_Ok "
        sSql &= "	AND TSC_Journal.Hote_Id = " & _Hote_Id & " "

        ' Retard has no acte filter and no join, so its sum covers every successful row of the
        ' person in the period.
        Select Case _Appli
            Case Appli.Cafeteria
                sSql &= " AND TSC_Journal.Journal_Acte = " & CInt(Acte.PassageCafet)
            Case Appli.Self
                sSql &= " AND TSC_Journal.Journal_Acte = " & CInt(Acte.Passage)
            Case Appli.Photocopie
                sSql &= " AND TSC_Journal.Journal_Acte = " & CInt(Acte.PassagePhotocop)
            Case Appli.Acces
                sSql &= " AND TSC_Journal.Journal_Acte = " & CInt(Acte.PassageAcces)
        End Select

        ' Both -1 and Usage.Tous mean no usage filter.
        If _Usage <> -1 AndAlso _Usage <> Usage.Tous Then
            sSql &= "	AND TSC_Journal.Journal_Usage = " & CInt(_Usage) & " "
        End If
        sSql &= "	AND TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(_DateDebut.ToString) & " "
        ' An empty end date leaves the period open-ended.
        If _DateFin <> Nothing Then
            sSql &= "	AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(_DateFin.ToString) & " "
        End If

        sSql &= sSqlBorne

        If Not Variables.BDD.ExecuteSelect(sSql, "TotalPassage", dsRetour) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Return CType(Convert.SiDbNull(dsRetour.Tables(0).Rows(0).Item("TotalPassage"), Convert.RetourDbNull.Zero), Integer)
        End If

    End Function

    ''' <summary>
    ''' Période [début, fin[ du quota qui contient _Jour, selon sa fréquence. Retourne False quand
    ''' le quota n'est pas actif ce jour-là : hors de Quota_Debut..Quota_Fin (bornes incluses, Null
    ''' pour sans limite), autre jour de la semaine pour une fréquence Lundi..Dimanche, fréquence
    ''' inconnue. Sans fréquence, le quota court sur ses dates (quota continu de frmHoteQuota).
    ''' </summary>
    Public Shared Function GetPeriodeQuota(ByVal _Jour As Date, ByVal _Quota_Frequence As Object, ByVal _Quota_Debut As Object, ByVal _Quota_Fin As Object, ByRef _DebutPeriode As Date, ByRef _FinPeriode As Date) As Boolean
        ' The bounds compare calendar dates only, so a quota ending on a given day still applies
        ' at any hour of that day.
        If Not IsDBNull(_Quota_Debut) AndAlso _Quota_Debut IsNot Nothing AndAlso _Jour.Date < CDate(_Quota_Debut).Date Then Return False
        If Not IsDBNull(_Quota_Fin) AndAlso _Quota_Fin IsNot Nothing AndAlso _Jour.Date > CDate(_Quota_Fin).Date Then Return False
        If IsDBNull(_Quota_Frequence) OrElse _Quota_Frequence Is Nothing Then
            If IsDBNull(_Quota_Debut) OrElse _Quota_Debut Is Nothing OrElse IsDBNull(_Quota_Fin) OrElse _Quota_Fin Is Nothing Then Return False
            ' With both bounds set, the period is the whole quota span, from midnight of Debut to
            ' midnight after Fin, end excluded.
            _DebutPeriode = CDate(_Quota_Debut).Date : _FinPeriode = CDate(_Quota_Fin).Date.AddDays(1)
            Return True
        End If

        Dim Jour As Date = _Jour.Date
        Select Case CType(CInt(_Quota_Frequence), Frequence)
            Case Frequence.Matin
                ' Matin runs from midnight to noon and ApresMidi from noon to the next midnight,
                ' so a passage at exactly 12:00 counts in the afternoon, given the >= start and <
                ' end tests in the counters.
                _DebutPeriode = Jour : _FinPeriode = Jour.AddHours(12)
            Case Frequence.ApresMidi
                _DebutPeriode = Jour.AddHours(12) : _FinPeriode = Jour.AddDays(1)
            Case Frequence.Journee
                _DebutPeriode = Jour : _FinPeriode = Jour.AddDays(1)
            Case Frequence.Lundi To Frequence.Dimanche
                ' Lundi (4) est le jour 1 de DayOfWeek, Dimanche (10) le jour 0.
                If (CInt(_Quota_Frequence) - Frequence.Lundi + 1) Mod 7 <> Jour.DayOfWeek Then Return False
                ' A matching weekday gives a one-day period. The other weekdays returned False
                ' above.
                _DebutPeriode = Jour : _FinPeriode = Jour.AddDays(1)
            Case Frequence.Semaine
                ' Weeks start on Monday: (DayOfWeek + 6) Mod 7 is 0 for Monday and 6 for Sunday,
                ' so a Thursday (4) steps back 3 days.
                _DebutPeriode = Jour.AddDays(-((Jour.DayOfWeek + 6) Mod 7)) : _FinPeriode = _DebutPeriode.AddDays(7)
            Case Frequence.Mois
                ' The month runs from the 1st to the 1st of the next month, so lengths of 28 to 31
                ' days follow from AddMonths.
                _DebutPeriode = New Date(Jour.Year, Jour.Month, 1) : _FinPeriode = _DebutPeriode.AddMonths(1)
            Case Frequence.Trimestre
                ' Quarters start in months 1, 4, 7 and 10: for month 8, (8 - 1) \ 3 is 2, and 2 *
                ' 3 + 1 gives 7.
                _DebutPeriode = New Date(Jour.Year, ((Jour.Month - 1) \ 3) * 3 + 1, 1) : _FinPeriode = _DebutPeriode.AddMonths(3)
            Case Frequence.Semestre
                ' Half-years start in months 1 and 7: month 8 gives (8 - 1) \ 6 = 1, then 7.
                _DebutPeriode = New Date(Jour.Year, ((Jour.Month - 1) \ 6) * 6 + 1, 1) : _FinPeriode = _DebutPeriode.AddMonths(6)
            Case Frequence.AnneeScolaire
                ' The school year starts on the date given by Data.GetDateDebutAnneeScolaire and
                ' lasts exactly one year.
                _DebutPeriode = Data.GetDateDebutAnneeScolaire(Jour) : _FinPeriode = _DebutPeriode.AddYears(1)
            Case Frequence.AnneeCivile
                _DebutPeriode = New Date(Jour.Year, 1, 1) : _FinPeriode = _DebutPeriode.AddYears(1)
            Case Else
                ' An unknown frequency makes the quota inactive rather than raising an error.
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Gives a text state for one quota row: 'Inactif' when GetPeriodeQuota says it does not apply
    ''' on _Jour, 'Quota atteint' when the count or amount is reached, and otherwise what remains.
    ''' Quota_Qte 10 with 4 passages gives 'Reste 6/10'. Unlike IsQuotaOK, it neither checks the
    ''' terminal setting nor adds bookings, and both of its tests use &gt;=.
    ''' </summary>
    Public Shared Function GetEtatQuota(ByVal _Jour As Date, ByVal _Hote_Id As Integer, ByVal _Appli As Appli, ByVal _Usage As Usage, ByVal _Quota_Frequence As Object, ByVal _Quota_Debut As Object, ByVal _Quota_Fin As Object, ByVal _Quota_Qte As Object, ByVal _Quota_Mnt As Object, ByVal _Quota_Borne As Object) As String
        Dim dt_DebutQuota As Date
        Dim dt_FinQuota As Date
        Dim iNbPassages As Integer
        Dim iTotPassages As Integer

        If GetPeriodeQuota(_Jour, _Quota_Frequence, _Quota_Debut, _Quota_Fin, dt_DebutQuota, dt_FinQuota) Then
            If Not IsDBNull(_Quota_Qte) Then
                iNbPassages = GetNbPassages(_Appli, _Hote_Id, _Usage, dt_DebutQuota, dt_FinQuota, _Quota_Borne)
                If iNbPassages >= _Quota_Qte Then
                    Return "Quota atteint"
                Else
                    Return String.Format("Reste {0}/{1}", _Quota_Qte - iNbPassages, _Quota_Qte)
                End If
            Else
                iTotPassages = GetTotal(_Appli, _Hote_Id, _Usage, dt_DebutQuota, dt_FinQuota, _Quota_Borne)
                ' Amount quotas are reached at equality here: a total of 5000 against 5000 reports
                ' 'Quota atteint'.
                If iTotPassages >= _Quota_Mnt Then
                    Return "Quota atteint"
                Else
                    ' Both figures go through AmountToDecimal, so 1250 left out of 5000 shows in
                    ' the currency unit, followed by the symbol.
                    Return String.Format("Reste {0}" & Environnement.Environnement.GetCurrencySymbol() & "/{1}" & Environnement.Environnement.GetCurrencySymbol(), Convert.AmountToDecimal(_Quota_Mnt - iTotPassages), Convert.AmountToDecimal(_Quota_Mnt))
                End If
            End If
        Else
            Return "Inactif"
        End If

    End Function

    ''' <summary>
    ''' Computes a person's balance in lower units over accounts whose code starts with 4. It starts
    ''' from the saved closing balances, taking each account's latest closing before _DateSolde for
    ''' the no-period row and for each period. It then adds credits and subtracts debits from the
    ''' day after the latest closing up to _DateSolde. Aid accounts are excluded unless _bAideInclus
    ''' is set, and _lstCompte, a comma-separated id list, narrows the accounts. The method opens
    ''' and closes the shared connection itself.
    ''' </summary>
    Public Shared Function GetSolde(ByVal _HoteId As Integer, ByVal _DateSolde As Date, Optional ByVal _bAideInclus As Boolean = False, Optional ByVal _lstCompte As String = "") As Integer
        Dim sSql As String
        Dim ds_Date As DataSet
        Dim ds_Solde As DataSet
        Dim iSolde As Integer

        ' RECHERCHE DU DERNIER ARRET DES COMPTES
        sSql = "  SELECT MAX(HoteCompte_Date) "
        sSql &= "   FROM TSC_HoteCompte "
        sSql &= "   INNER JOIN TSC_Compte ON TSC_Compte.Compte_Id = TSC_HoteCompte.Compte_Id "
        sSql &= " WHERE Hote_Id = " & _HoteId

        If Not _bAideInclus Then
            sSql &= " AND (TSC_Compte.Appli_Id IS Null OR TSC_Compte.Appli_Id <> " & CInt(Appli.Aide) & " ) "
        End If
        If _lstCompte.Length > 0 Then
            sSql &= " AND TSC_Compte.Compte_Id IN (" & _lstCompte & ") "
        End If
        ' An empty _DateSolde means no upper bound, which gives the current balance.
        If _DateSolde <> Nothing Then
            sSql &= " AND HoteCompte_Date < " & Convert.ToDateBDD(_DateSolde)
        End If

        ds_Date = New DataSet
        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fermeture
        End If
        If Not Variables.BDD.ExecuteSelect(sSql, "Date", ds_Date, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fermeture
        End If

        ' With no closing at all the start is 0, and every journal row counts.
        If IsDBNull(ds_Date.Tables(0).Rows(0).Item(0)) Then
            ' Aucun arrêt des comptes
            iSolde = 0
        Else
            sSql = "  SELECT HoteCompte_Solde, TSC_HoteCompte.Compte_Id "
            sSql &= "   FROM TSC_HoteCompte "
            sSql &= "   INNER JOIN TSC_Compte ON TSC_Compte.Compte_Id = TSC_HoteCompte.Compte_Id "
            sSql &= " WHERE Hote_Id = " & _HoteId

            ' Pas de période (normalement)
            sSql &= "   AND TSC_HoteCompte.Periode_Id IS Null "

            ' On ne veut que les comptes de moyens de paiement (commençant par 4)
            sSql &= "   AND TSC_Compte.Compte_Cpt_Affect LIKE '4%' "

            If Not _bAideInclus Then
                sSql &= " AND (TSC_Compte.Appli_Id IS Null OR TSC_Compte.Appli_Id <> " & CInt(Appli.Aide) & " ) "
            End If
            If _lstCompte.Length > 0 Then
                sSql &= " AND TSC_Compte.Compte_Id IN (" & _lstCompte & ") "
            End If

            ' On doit recalculer le solde de chaque compte depuis l'arrêt de chacun d'eux
            sSql &= "   AND HoteCompte_Date = (   SELECT MAX(HC.HoteCompte_Date) "
            sSql &= "                             FROM TSC_HoteCompte AS HC "
            sSql &= "                             WHERE HC.Hote_Id = TSC_HoteCompte.Hote_Id "
            sSql &= "                               AND HC.Periode_Id IS Null "
            sSql &= "                               AND HC.Compte_Id = TSC_HoteCompte.Compte_Id "
            ' Dernier arrêt avant la date demandée sur chacun des comptes
            If _DateSolde <> Nothing Then
                sSql &= " AND HC.HoteCompte_Date < " & Convert.ToDateBDD(_DateSolde)
            End If
            sSql &= "                         )"
            ' UNION ALL adds per-period closings to the no-period ones. The second half compares
            ' Periode_Id with =, so rows with a Null period do not match there and are not counted
            ' twice.
            sSql &= " UNION ALL "
            sSql &= " SELECT HoteCompte_Solde, TSC_HoteCompte.Compte_Id "
            sSql &= "   FROM TSC_HoteCompte "
            sSql &= "   INNER JOIN TSC_Compte ON TSC_Compte.Compte_Id = TSC_HoteCompte.Compte_Id "
            sSql &= " WHERE Hote_Id = " & _HoteId

            ' On ne veut que les comptes de moyens de paiement (commençant par 4)
            sSql &= "   AND TSC_Compte.Compte_Cpt_Affect LIKE '4%' "

            If Not _bAideInclus Then
                sSql &= " AND (TSC_Compte.Appli_Id IS Null OR TSC_Compte.Appli_Id <> " & CInt(Appli.Aide) & " ) "
            End If
            If _lstCompte.Length > 0 Then
                sSql &= " AND TSC_Compte.Compte_Id IN (" & _lstCompte & ") "
            End If

            ' On doit recalculer le solde de chaque compte depuis l'arrêt de chacun d'eux
            sSql &= "   AND HoteCompte_Date = (   SELECT MAX(HC.HoteCompte_Date) "
            sSql &= "                             FROM TSC_HoteCompte AS HC "
            sSql &= "                             WHERE HC.Hote_Id = TSC_HoteCompte.Hote_Id "
            sSql &= "                               AND HC.Periode_Id = TSC_HoteCompte.Periode_Id "
            sSql &= "                               AND HC.Compte_Id = TSC_HoteCompte.Compte_Id "
            ' Dernier arrêt avant la date demandée sur chacun des comptes
            If _DateSolde <> Nothing Then
                sSql &= " AND HC.HoteCompte_Date < " & Convert.ToDateBDD(_DateSolde)
            End If
            sSql &= "                         )"

            ds_Solde = New DataSet
            If Not Variables.BDD.ExecuteSelect(sSql, "Solde", ds_Solde, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fermeture
            End If
            For Each dr As DataRow In ds_Solde.Tables(0).Rows
                If Not IsDBNull(dr("HoteCompte_Solde")) Then
                    ' Closings are summed across accounts and periods: 1500 on one account and
                    ' -300 on another start the balance at 1200.
                    iSolde += dr("HoteCompte_Solde")
                End If
            Next
        End If

        ' CALCUL DES SOMMES QUI SE SONT PASSEES DEPUIS L'ARRET DES COMPTES
        sSql = "  SELECT SUM(Journal_Mnt_Credit) AS Credit, SUM(Journal_Mnt_Debit) AS Debit "
        sSql &= " FROM TSC_Journal "
        sSql &= "   INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id   "
        sSql &= " WHERE TSC_Journal.Hote_Id = " & _HoteId

        sSql &= "   AND Compte_Cpt_Affect like '4%' "

        If Not _bAideInclus Then
            sSql &= " AND (TSC_Compte.Appli_Id IS Null OR TSC_Compte.Appli_Id <> " & CInt(Appli.Aide) & " ) "
        End If
        If _lstCompte.Length > 0 Then
            sSql &= " AND TSC_Compte.Compte_Id IN (" & _lstCompte & ") "
        End If
        If _DateSolde <> Nothing Then
            sSql &= " AND Journal_Date_Heure_Action < " & Convert.ToDateBDD(_DateSolde)
        End If
        If Not IsDBNull(ds_Date.Tables(0).Rows(0).Item(0)) Then
            ' Movements are counted from midnight of the day after the date found by the first
            ' query. A closing on day D counts rows from D + 1.
            sSql &= " AND Journal_Date_Heure_Action >= " & Convert.ToDateBDD(CDate(ds_Date.Tables(0).Rows(0).Item(0)).AddDays(1)) & " "
        End If

        ds_Solde = New DataSet
        If Not Variables.BDD.ExecuteSelect(sSql, "DebitCredit", ds_Solde, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If ds_Solde.Tables(0).Rows.Count > 0 Then
                If Not IsDBNull(ds_Solde.Tables(0).Rows(0).Item("Credit")) Then
                    ' Credits add and debits subtract. Null sums, meaning no movement of that
                    ' kind, leave the balance unchanged.
                    iSolde += ds_Solde.Tables(0).Rows(0).Item("Credit")
                End If
                If Not IsDBNull(ds_Solde.Tables(0).Rows(0).Item("Debit")) Then
                    iSolde -= ds_Solde.Tables(0).Rows(0).Item("Debit")
                End If
            End If
        End If

Fermeture:
        ' Close is retried until it succeeds, with each failure shown. The method only returns
        ' after a successful close.
        Do Until Variables.BDD.Close
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Loop

        ' On an earlier error, the result is whatever iSolde held at the jump: 0 if nothing had
        ' been added yet.
        GetSolde = iSolde

    End Function

    Public Shared Function GetSoldeCompte(ByVal _CompteId As Integer, ByVal _HoteId As Integer) As Integer
        ' An empty date and period select the fast path of the full overload.
        Return GetSoldeCompte(_CompteId, _HoteId, Nothing)
    End Function

    Public Shared Function GetSoldeCompte(ByVal _CompteId As Integer, ByVal _HoteId As Integer, ByVal _DateSolde As Date) As Integer
        ' Passing Nothing as the Integer period gives 0, which the full overload treats as no
        ' period.
        Return GetSoldeCompte(_CompteId, _HoteId, _DateSolde, Nothing)
    End Function

    ''' <summary>
    ''' Balance of one account for one person. With no date and no period it reads the stored
    ''' TSC_HoteCompteSolde value directly. Otherwise it takes the latest closing of that account
    ''' and period before _DateSolde and adds credits minus debits from the next day. A failed
    ''' select shows the error and returns 0 through Exit Function.
    ''' </summary>
    Public Shared Function GetSoldeCompte(ByVal _CompteId As Integer, ByVal _HoteId As Integer, ByVal _DateSolde As Date, ByVal _PeriodeId As Integer) As Integer
        Dim sSql As String
        Dim ds_Date As DataSet
        Dim ds_Solde As DataSet

        Dim iSolde As Integer = 0

        ' _PeriodeId = Nothing is true for 0, so period 0 also means no period here.
        If _DateSolde = Nothing AndAlso _PeriodeId = Nothing Then
            'Gain de performance si pas d'antériorité et pas de période
            Dim ds_SoldeGlobal As DataSet
            ds_SoldeGlobal = New DataSet

            sSql = " SELECT HoteCompteSolde_Solde FROM TSC_HoteCompteSolde "
            sSql &= " WHERE Hote_Id = " & _HoteId & " AND Compte_Id = " & _CompteId

            If Not Variables.BDD.ExecuteSelect(sSql, "Date", ds_SoldeGlobal) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If

            If ds_SoldeGlobal.Tables(0).Rows.Count > 0 Then
                ' The stored value is returned as it is; when the row is missing the answer is 0.
                Return ds_SoldeGlobal.Tables(0).Rows(0).Item(0)
            Else
                Return 0
            End If
        End If

        ' RECHERCHE DU DERNIER ARRET DES COMPTES
        sSql = "  SELECT HoteCompte_Date, HoteCompte_Solde " _
            & " FROM TSC_HoteCompte " _
            & " WHERE Hote_Id = " & _HoteId & " " _
            & "   AND Compte_Id = " & _CompteId & " "

        ' The closing must match the period exactly. With no period, only closings with a Null
        ' Periode_Id are read.
        If _PeriodeId = Nothing Then
            sSql &= " AND Periode_Id Is Null "
        Else
            sSql &= " AND Periode_Id = " & _PeriodeId
        End If
        If _DateSolde <> Nothing Then
            sSql &= " AND HoteCompte_Date < " & Convert.ToDateBDD(_DateSolde) & " "
        End If
        sSql &= " ORDER BY HoteCompte_Date DESC "
        sSql &= " LIMIT 1 "

        ds_Date = New DataSet
        If Not Variables.BDD.ExecuteSelect(sSql, "Date", ds_Date) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        ' CALCUL DES SOMMES QUI SE SONT PASSEES DEPUIS L'ARRET DES COMPTES
        sSql = "  SELECT SUM(COALESCE(Journal_Mnt_Credit,0)) - SUM(COALESCE(Journal_Mnt_Debit,0)) AS Mvt " _
            & " FROM TSC_Journal " _
            & "   LEFT JOIN (TSC_JournalCreance INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id) ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id " _
            & " WHERE TSC_Journal.Hote_Id = " & _HoteId & " " _
            & "   AND TSC_Journal.Compte_Id = " & _CompteId & " "
        ' Rows are filtered on the creance's period through the LEFT JOIN. With no period, rows
        ' with no creance link pass, since their joined Periode_Id is Null.
        If _PeriodeId = Nothing Then
            sSql &= " AND ELRETRA_Creance.Periode_Id Is Null "
        Else
            sSql &= " AND ELRETRA_Creance.Periode_Id = " & _PeriodeId
        End If
        If _DateSolde <> Nothing Then
            sSql &= " AND Journal_Date_Heure_Action < " & Convert.ToDateBDD(_DateSolde) & " "
        End If
        If ds_Date.Tables(0).Rows.Count > 0 Then
            ' With no closing before the date, iSolde stays 0 and every matching row counts.
            iSolde = CInt(ds_Date.Tables(0).Rows(0).Item("HoteCompte_Solde"))
            ' Item(0) is HoteCompte_Date, the first column selected. Movements start at midnight
            ' of the following day.
            sSql &= " AND Journal_Date_Heure_Action >= " & Convert.ToDateBDD(CDate(ds_Date.Tables(0).Rows(0).Item(0)).AddDays(1)) & " "
        End If
        ds_Solde = New DataSet
        If Not Variables.BDD.ExecuteSelect(sSql, "DebitCredit", ds_Solde) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If ds_Solde.Tables(0).Rows.Count > 0 AndAlso Not IsDBNull(ds_Solde.Tables(0).Rows(0).Item("Mvt")) Then
                iSolde += ds_Solde.Tables(0).Rows(0).Item("Mvt")
            End If
        End If

        Return iSolde
    End Function

    ''' <summary>
    ''' Returns one table, 'SoldeGlobal', of Hote_Id, Compte_Id, Periode_Id and SoldeCompte for many
    ''' persons, accounts and periods at once. Block 1 takes each latest closing before _DateSolde,
    ''' block 2 sums the movements after it, and the outer GROUP BY adds the two for each key. Id
    ''' lists are comma-separated text placed in IN clauses. A failed select returns Nothing.
    ''' </summary>
    Public Shared Function GetSoldeCompteTable(ByVal _sCompteId As String, ByVal _sHoteId As String, ByVal _DateSolde As Date, ByVal _sPeriodeId As String, ByVal _sFilterHote As String) As DataSet
        Dim sSql As String
        Dim ds_Solde As DataSet

        sSql = "  SELECT GetSoldeCompte.Hote_Id, GetSoldeCompte.Compte_Id, GetSoldeCompte.Periode_Id, SUM(GetSoldeCompte.SoldeCompte) as SoldeCompte "
        sSql &= " FROM( "

        ' BLOC 1 : Récupération du solde via la table d'arrêt TSC_HoteCompte
        sSql &= " SELECT Distinct TSC_HoteCompte.Hote_Id, Compte_Id, Periode_Id, HoteCompte_Solde AS SoldeCompte "
        sSql &= " FROM TSC_HoteCompte "
        sSql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_HoteCompte.Hote_Id "

        ' Restriction sur les COMPTE
        sSql &= " WHERE Compte_Id IN (" & _sCompteId & ") "

        ' Restriction sur les HOTES
        If _sHoteId IsNot Nothing AndAlso _sHoteId.Length > 0 Then
            sSql &= " AND TSC_HoteCompte.Hote_Id IN (" & _sHoteId & ") "
        Else
            If _sFilterHote Is Nothing OrElse _sFilterHote.Trim.Length = 0 Then
                sSql &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            Else
                sSql &= _sFilterHote
            End If
        End If

        ' Period rule: empty means no period, '0' means any non-Null period, and any other text is
        ' an id list.
        If _sPeriodeId Is Nothing OrElse _sPeriodeId.Length = 0 Then
            sSql &= " AND Periode_Id IS Null "
        ElseIf _sPeriodeId = "0" Then
            sSql &= " AND Periode_Id IS NOT Null "
        Else
            sSql &= " AND Periode_Id IN (" & _sPeriodeId & ") "
        End If
        If _DateSolde <> Nothing Then
            sSql &= " AND HoteCompte_Date < " & Convert.ToDateBDD(_DateSolde)
        End If
        sSql &= "   AND HoteCompte_Date = (SELECT MAX(HC.HoteCompte_Date) "
        sSql &= " 			FROM TSC_HoteCompte AS HC "
        sSql &= " 			WHERE HC.Compte_Id = TSC_HoteCompte.Compte_Id "
        sSql &= " 			  AND HC.Hote_Id = TSC_HoteCompte.Hote_Id "
        If _DateSolde <> Nothing Then
            sSql &= "       AND HC.HoteCompte_Date < " & Convert.ToDateBDD(_DateSolde)
        End If
        ' COALESCE(..., 0) lets a Null period match a Null period, so closings without a period
        ' are found too.
        sSql &= " 			  AND (COALESCE(HC.Periode_Id,0) = COALESCE(TSC_HoteCompte.Periode_Id,0)) "
        sSql &= " 			) "

        sSql &= " UNION ALL "

        ' BLOC 2 : On fait le delta depuis la dernière table d'arrêt
        sSql &= " SELECT TSC_Journal.Hote_Id, TSC_Journal.Compte_Id, ELRETRA_Creance.Periode_Id, SUM(COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0)) AS SoldeCompte "
        sSql &= " FROM TSC_Journal "
        sSql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
        sSql &= "   LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        sSql &= "   LEFT JOIN ELRETRA_Creance ON TSC_JournalCreance.Creance_Id = ELRETRA_Creance.Creance_Id "

        ' Restriction sur les COMPTE
        sSql &= " WHERE TSC_Journal.Compte_Id IN (" & _sCompteId & ") "

        ' Restriction sur les HOTES
        If _sHoteId IsNot Nothing AndAlso _sHoteId.Length > 0 Then
            sSql &= " AND TSC_Journal.Hote_Id IN (" & _sHoteId & ") "
        Else
            If _sFilterHote Is Nothing OrElse _sFilterHote.Trim.Length = 0 Then
                sSql &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            Else
                sSql &= _sFilterHote
            End If
        End If

        If _sPeriodeId Is Nothing OrElse _sPeriodeId.Length = 0 Then
            sSql &= " AND ELRETRA_Creance.Periode_Id IS Null "
        ElseIf _sPeriodeId = "0" Then
            sSql &= " AND ELRETRA_Creance.Periode_Id IS NOT Null "
        Else
            sSql &= " AND ELRETRA_Creance.Periode_Id IN (" & _sPeriodeId & ") "
        End If
        If _DateSolde <> Nothing Then
            sSql &= " AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(_DateSolde)
        End If
        ' MAX(date) + 1 is the day after the latest closing for that person, account and period.
        ' With no closing, COALESCE falls back to the earliest date, so all rows count.
        sSql &= "   AND TSC_Journal.Journal_Date_Heure_Action >= COALESCE( "
        sSql &= " 						(SELECT MAX(HC.HoteCompte_Date)+1 "
        sSql &= " 						FROM TSC_HoteCompte AS HC "
        sSql &= " 						WHERE HC.Compte_Id = TSC_Journal.Compte_Id "
        sSql &= " 						  AND HC.Hote_Id = TSC_Journal.Hote_Id "
        If _DateSolde <> Nothing Then
            sSql &= "             AND HC.HoteCompte_Date < " & Convert.ToDateBDD(_DateSolde)
        End If
        sSql &= " 						  AND (COALESCE(HC.Periode_Id,0) = COALESCE(ELRETRA_Creance.Periode_Id,0)) "
        sSql &= " 						) "
        sSql &= " 						, '0001-01-01 00:00:00') "
        sSql &= " GROUP BY TSC_Journal.Hote_Id, TSC_Journal.Compte_Id, ELRETRA_Creance.Periode_Id "
        ' FIN BLOC 2 : On fait le delta depuis la dernière table d'arrêt

        sSql &= " ) AS GetSoldeCompte "
        ' The outer sum merges the closing and the movements of one key. A key that only has
        ' movements still gets a row.
        sSql &= " GROUP BY GetSoldeCompte.Hote_Id, GetSoldeCompte.Compte_Id, GetSoldeCompte.Periode_Id "
        sSql &= " ORDER BY Hote_Id, Compte_Id, Periode_Id "

        ds_Solde = New DataSet
        If Not Variables.BDD.ExecuteSelect(sSql, "SoldeGlobal", ds_Solde) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Else
            Return ds_Solde
        End If
    End Function

    ''' <summary>
    ''' Returns, as DataRows, each class 4 account the person used outside aids, with its credit and
    ''' debit sums. There is one row per account for rows with no creance link and one row per
    ''' account and creance for linked rows. The label reads 'Compte_Lib - Compte_Cpt_Affect'. The
    ''' result is Nothing on error or when there are no rows.
    ''' </summary>
    Public Shared Function GetListCompteUsed(ByVal _Hote_Id As Integer) As ArrayList
        Dim ds_Compte As DataSet
        Dim sSql As String
        Dim dr_Row As DataRow
        Dim al_ListCompte As ArrayList

        ds_Compte = New DataSet
        al_ListCompte = New ArrayList

        ' UNION, not UNION ALL, so identical rows from the two halves appear once.
        sSql = "  (SELECT (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) As Compte_Lib, TSC_Compte.Compte_Id, " _
            & "         SUM(Journal_Mnt_Credit) AS Credit, SUM(Journal_Mnt_Debit) AS Debit " _
            & " FROM TSC_Journal " _
            & "   INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id " _
            & "   LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id " _
            & " WHERE Compte_Cpt_Affect LIKE '4%' " _
            & "   AND Aide_Id IS Null " _
            & "   AND Hote_Id = " & _Hote_Id & " " _
            & "   AND JournalCreance_Id IS Null " _
            & " GROUP BY Compte_Lib, TSC_Compte.Compte_Id, Compte_Cpt_Affect, Compte_Lib) " _
            & " UNION " _
            & " (SELECT (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) As Compte_Lib, TSC_Compte.Compte_Id, " _
            & "         SUM(Journal_Mnt_Credit) AS Credit, SUM(Journal_Mnt_Debit) AS Debit " _
            & " FROM TSC_Journal " _
            & "   INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id " _
            & "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id " _
            & " WHERE Compte_Cpt_Affect LIKE '4%' " _
            & "   AND Aide_Id IS Null " _
            & "   AND Hote_Id = " & _Hote_Id & " " _
            & "   AND JournalCreance_Id IS NOT Null " _
            & " GROUP BY Compte_Lib, TSC_Compte.Compte_Id, Compte_Cpt_Affect, Compte_Lib, Creance_Id) "

        If Not Variables.BDD.ExecuteSelect(sSql, "ListeCompte", ds_Compte) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        For Each dr_Row In ds_Compte.Tables(0).Rows
            al_ListCompte.Add(dr_Row)
        Next dr_Row

        ' Nothing stands for an empty result, so callers test for Nothing rather than a zero
        ' count.
        Return IIf(al_ListCompte.Count = 0, Nothing, al_ListCompte)

    End Function

    ''' <summary>
    ''' Shows an error box when the query fails, by calling the full overload with True.
    ''' </summary>
    Public Shared Function GetTotalAide(ByVal _Aide_Id As Integer, ByVal _Hote_Id As Integer, ByVal _Date_Debut As Date, ByVal _Date_Fin As Date) As Integer
        Return GetTotalAide(_Aide_Id, _Hote_Id, _Date_Debut, _Date_Fin, True)
    End Function

    ''' <summary>
    ''' Sums the debits paid by one aid for a person over successful passages only. The window runs
    ''' from midnight of _Date_Debut to midnight after _Date_Fin, end excluded, so a passage at
    ''' 23:59 on _Date_Fin counts. An empty _Date_Fin leaves the window open. The method returns 0
    ''' on error or when no rows match.
    ''' </summary>
    Public Shared Function GetTotalAide(ByVal _Aide_Id As Integer, ByVal _Hote_Id As Integer, ByVal _Date_Debut As Date, ByVal _Date_Fin As Date, ByVal _bAfficheMessageBox As Boolean) As Integer
        Dim ds_Total As DataSet
        Dim sSql As String

        sSql = "SELECT SUM(Journal_Mnt_Debit) AS TotalAide "
        sSql &= "FROM TSC_Journal "
        sSql &= "WHERE Journal_Passage_Ok "
        sSql &= "AND Aide_Id = " & _Aide_Id & " "
        sSql &= "AND Hote_Id = " & _Hote_Id & " "
        ' ToShortDateString drops the time, so any time on _Date_Debut is ignored.
        sSql &= "AND Journal_Date_Heure_Action >= " & Convert.ToDateBDD(_Date_Debut.ToShortDateString) & " "
        If _Date_Fin <> Nothing Then
            sSql &= "AND Journal_Date_Heure_Action < " & Convert.ToDateBDD(_Date_Fin.AddDays(1).ToShortDateString) & " "
        End If

        ds_Total = New DataSet()
        If Not Variables.BDD.ExecuteSelect(sSql, "TotalAide", ds_Total) Then
            If _bAfficheMessageBox Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return 0
        Else
            ' A Null sum, when no row matches, becomes 0 through SiDbNull.
            Return Convert.SiDbNull(ds_Total.Tables(0).Rows(0).Item("TotalAide"), Convert.RetourDbNull.Zero)
        End If

    End Function

#End Region

#End Region

End Class
