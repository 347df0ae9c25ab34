' Loads one card row from CJSelf, checks it, records a free cafeteria passage and prints a ticket
' for it. Either constructor first runs a query, by card number and establishment list or by
' Jet_Id, and copies the first returned row into private fields. InitVariables then binds the
' reader, time-stamps the passage and fetches the cafeteria accounts. The check functions,
' SauvePassage and ImprimerTicket all read these fields set at construction. The remaining passage
' balance is computed on demand and cached in _SoldePassage.
Imports System.Text.RegularExpressions
Imports VELRELIA.Global
Imports VELRELIA.DriverPIC
Imports VELRELIA.Affichage

Public Class PassageCafetCJ
    Implements IPassage

    ''' <summary>
    ''' Stays 0 when the query returns no row, and is set to -1 when the row's establishment is not
    ''' authorised; InitVariables tests for -1.
    ''' </summary>
    Private _Jet_Id As Integer
    Private _Etab_Id As Integer
    Private _Jet_Cj As Integer
    Private _Jet_Utilisateur As String
    Private _Etab_Nom As String
    Private _PicUsed As CartePIC
    Private _CtrlPassage As TS_PassageHote
    Private _Etape As EtapeTraitement
    Private _GestionStock As Boolean = False
    Private _Monnaie As String
    ''' <summary>
    ''' Tariff amount from Tarif_Mnt; SauvePassage scales it by _TotalPoints / 100.
    ''' </summary>
    Private _Prix_Montant As Integer = 0
    Private _ListeArticles As DataTable
    Private _Tarif_Lib As String
    Private _Tarif_Num_Tarif As Integer
    Private _TarifSelf As Integer
    Private _TotalPoints As Integer
    Private _Usage As Usage
    Private _UsageCj As Usage
    ''' <summary>
    ''' Set once to Now in InitVariables, so both the quota check and the saved passage use the
    ''' construction time, not the save time.
    ''' </summary>
    Private _Date_Passage As Date
    Private _Jet_Active As Date
    Private _Jet_Brule As Date
    ''' <summary>
    ''' Together with _Compte_Id7, handed to Resto.GetCompteCafet in InitVariables; SauvePassage
    ''' refuses to save when the two are equal.
    ''' </summary>
    Private _Compte_Id4 As Integer
    Private _Compte_Id7 As Integer
    Private _Quota_Qte As Integer
    ''' <summary>
    ''' Cache for GetSoldePassage; 0 means "not computed yet".
    ''' </summary>
    Private _SoldePassage As Integer

    Public ReadOnly Property Jet_Id As Integer
        Get
            Return _Jet_Id
        End Get
    End Property

    Public ReadOnly Property Etab_Id As Integer Implements IPassage.Etab_Id
        Get
            Return _Etab_Id
        End Get
    End Property

    ''' <summary>
    ''' Always reports the card host type, whatever row was loaded.
    ''' </summary>
    Public ReadOnly Property Hote_Elecom As TypeHote
        Get
            Return TypeHote.CJetable
        End Get
    End Property

    Public ReadOnly Property Jet_Cj As Integer
        Get
            Return _Jet_Cj
        End Get
    End Property

    Public ReadOnly Property Jet_Utilisateur As String
        Get
            Return _Jet_Utilisateur
        End Get
    End Property

    Public ReadOnly Property Etab_Nom As String
        Get
            Return _Etab_Nom
        End Get
    End Property

    Public ReadOnly Property SoldeArgent As Integer
        Get
            Return GetSoldePassage()
        End Get
    End Property

    Public ReadOnly Property PicUsed As CartePIC
        Get
            Return _PicUsed
        End Get
    End Property

    ''' <summary>
    ''' Processing steps exposed through Etape; this class only stores the value and never reads it.
    ''' </summary>
    Enum EtapeTraitement
        Usage
        CJ
        Borne
        Quota
        Fin
        Saisie
        Sauvegarde
    End Enum

    Public Property CtrlPassage As TS_PassageHote
        Get
            Return _CtrlPassage
        End Get
        Set(Value As TS_PassageHote)
            _CtrlPassage = Value
        End Set
    End Property

    Public Property Etape As EtapeTraitement
        Get
            Return _Etape
        End Get
        Set(value As EtapeTraitement)
            _Etape = value
        End Set
    End Property

    Public ReadOnly Property GestionStock As Boolean Implements IPassage.GestionStock
        Get
            Return _GestionStock
        End Get
    End Property

    Public ReadOnly Property Monnaie As String
        Get
            Return _Monnaie
        End Get
    End Property

    Public ReadOnly Property Prix_Montant As Integer Implements IPassage.Prix_Montant
        Get
            Return _Prix_Montant
        End Get
    End Property

    Public Property ListeArticles As DataTable
        Get
            Return _ListeArticles
        End Get
        Set(value As DataTable)
            _ListeArticles = value
        End Set
    End Property

    Public ReadOnly Property Tarif_Lib As String Implements IPassage.Tarif_Lib
        Get
            Return _Tarif_Lib
        End Get
    End Property

    Public ReadOnly Property Tarif_Num_Tarif As Integer Implements IPassage.Tarif_Num_Tarif
        Get
            Return _Tarif_Num_Tarif
        End Get
    End Property

    Public ReadOnly Property TarifSelf As Integer
        Get
            Return _TarifSelf
        End Get
    End Property

    Public Property TotalPoints As Integer
        Get
            Return _TotalPoints
        End Get
        Set(value As Integer)
            _TotalPoints = value
        End Set
    End Property


    ''' <summary>
    ''' Looks the card up by its number, limited to the given establishments, then initialises the
    ''' shared fields.
    ''' </summary>
    Sub New(CJ As Integer, Etabs As String, PIC As CartePIC, UsageEnCours As Usage)
        _Usage = UsageEnCours

        SelectCJ(CJ, Etabs)

        InitVariables(PIC)
    End Sub

    ''' <summary>
    ''' Looks the card up by its id, excluding purged cards.
    ''' </summary>
    Sub New(JetId As Integer, PIC As CartePIC, UsageEnCours As Usage)
        _Usage = UsageEnCours

        SelectCJ(JetId)

        InitVariables(PIC)
    End Sub

    ''' <summary>
    ''' Runs after the SQL lookup because it tests _Jet_Id, which SelectCJSQL sets.
    ''' </summary>
    Private Sub InitVariables(PIC As CartePIC)
        _PicUsed = PIC
        _Date_Passage = Now
        _CtrlPassage = fMain.Aff1

        ' Accounts and _TarifSelf are only set up for authorised cards; an empty lookup leaves
        ' _Jet_Id at 0, so it still passes this test with _Etab_Id 0.
        If _Jet_Id <> -1 Then
            Resto.GetCompteCafet(TypeHote.CJetable, _Etab_Id, _Compte_Id4, _Compte_Id7)
            _TarifSelf = 0
        End If

        ' The symbol is stored with a leading space.
        _Monnaie = " " & VELRELIA.Environnement.Environnement.GetCurrencySymbol()
    End Sub

    Public Function IsCJValide() As Boolean
        Return CarteJetable.IsCarteValide(_Jet_Active, _Jet_Brule)
    End Function

    Public Function IsBorneAutorisee() As Boolean
        Return CarteJetable.IsBorneAutorisee(Jet_Id, _Usage, _PicUsed.Borne)
    End Function

    Public Function IsQuotaOK(ByRef iReste As Integer) As Boolean
        Return CarteJetable.IsQuotaOK(_Jet_Id, _Date_Passage, Appli.Cafet, _Usage, _PicUsed.Borne, 0, iReste)
    End Function

    Public Function IsUsageOk() As Boolean
        ' Quota_Usage was stored as -1 when null.
        Return _Usage = _UsageCj
    End Function

    Public Function SauvePassage() As Integer Implements IPassage.SauvePassage
        ' Returns 0 without touching the database when both account ids are equal, including when
        ' both are still 0.
        If _Compte_Id4 = _Compte_Id7 Then Return 0

        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)

            Return 0
        End If

        ' The passage is written inside an explicit transaction; any failure to open, begin,
        ' commit or close shows the error and returns 0.
        If Not Variables.BDD.ExecuteCommand("BEGIN", False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)

            Return 0
        End If

        Dim lNumSerie As Long = fMain.ctrlTicket.NumSerie

        Dim iPassageMontant As Integer
        ' "/" divides as Double and the result is converted to Integer with round-half-to-even:
        ' 450 * 50 / 100 = 225, while 333 * 50 / 100 = 166.5 gives 166.
        iPassageMontant = (_Prix_Montant * _TotalPoints) / 100

        CarteJetable.SavePassage(_Jet_Id, Acte.Gratuit, _Usage, iPassageMontant, _Date_Passage, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, "", _Tarif_Num_Tarif, _Tarif_Lib, 0, False, lNumSerie, _ListeArticles)

        ' Commit and close happen only if the connection is still open after SavePassage;
        ' otherwise the method goes straight on to delete the pre-control record and returns 1.
        If Variables.BDD.IsOpen Then
            If Not Variables.BDD.ExecuteCommand("COMMIT", False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)

                Return 0
            End If

            If Not Variables.BDD.Close() Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)

                Return 0
            End If
        End If

        Resto.DeletePassagePreControl(_Jet_Id, True)

        Return 1
    End Function

    ''' <summary>
    ''' Impression du ticket
    ''' </summary>
    Public Sub ImprimerTicket()
        ' Nothing is printed unless the reader reports a printer; that same value is passed as the
        ' printer to Trans.ImprimerTicketCafet.
        If _PicUsed.Imprimante Then
            Dim TabChamps As Hashtable = New Hashtable

            TabChamps.Add(frmTransPIC.ChampsUtilsTicket.Usage, rmUsage.GetString(_Usage))
            TabChamps.Add(frmTransPIC.ChampsUtilsTicket.UsageAbrev, rmUsageAbrev.GetString(_Usage))
            TabChamps.Add(frmTransPIC.ChampsUtilsTicket.TypeHote, CStr(TypeHote.CJetable))
            TabChamps.Add(frmTransPIC.ChampsUtilsTicket.Nom, rmMessage.GetString("carte_jetable") & " " & _Jet_Cj & " " & _Jet_Utilisateur)
            TabChamps.Add(frmTransPIC.ChampsUtilsTicket.Lib1, "")
            TabChamps.Add(frmTransPIC.ChampsUtilsTicket.Lib2, "")
            TabChamps.Add(frmTransPIC.ChampsUtilsTicket.Credit, "")
            TabChamps.Add(frmTransPIC.ChampsUtilsTicket.SoldeAvant, Nothing)
            TabChamps.Add(frmTransPIC.ChampsUtilsTicket.Carte1, _Jet_Cj)
            TabChamps.Add(frmTransPIC.ChampsUtilsTicket.NumeroSerie, "")
            TabChamps.Add(frmTransPIC.ChampsUtilsTicket.DateExpiration, "")
            TabChamps.Add(frmTransPIC.ChampsUtilsTicket.Etablissement, _Etab_Nom)
            TabChamps.Add(frmTransPIC.ChampsUtilsTicket.NumeroTicket, fMain.Compteur.Valeur)

            Dim SoldeApresOperation As Integer

            ' The ticket shows the balance after this passage: 3 remaining gives 2, and 0 gives
            ' -1, which is clamped to 0.
            SoldeApresOperation = SoldeArgent - 1
            If SoldeApresOperation < 0 Then SoldeApresOperation = 0

            TabChamps.Add(frmTransPIC.ChampsUtilsTicket.NewSoldeArgent, SoldeApresOperation)
            TabChamps.Add(frmTransPIC.ChampsUtilsTicket.Libre, "")

            Trans.ImprimerTicketCafet(_PicUsed.Imprimante, TabChamps, frmTransPIC.TypeTicketCafet.TicketRepas)
        End If
    End Sub

#Region "SelectCJ"
    ''' <summary>
    ''' Receives the card number from the constructor as text, placed directly in the IN list.
    ''' </summary>
    Private Sub SelectCJ(CarteS As String, Etabs As String)
        Dim sReq As String

        sReq = "SELECT * "
        sReq += "FROM CJSelf "
        sReq += "WHERE CJSelf.Jet_CJ IN (" & CarteS & ") "
        ' An empty list or "0" means no establishment filter.
        If Etabs <> "" AndAlso Etabs <> "0" Then
            ' Keeps only digits and commas, so "12, 15;x" becomes "12,15".
            sReq += vbTab & "AND CJSelf.Etab_Id IN (" & Regex.Replace(Etabs, "[^0-9,]", "") & ") "
        End If

        SelectCJSQL(sReq)
    End Sub

    Private Sub SelectCJ(JetId As Integer)
        Dim sReq As String

        sReq = "SELECT * "
        sReq += "FROM CJSelf "
        sReq += "WHERE CJSelf.Jet_Id = " & JetId & " "
        sReq += vbTab & "AND CJSelf.Jet_Purge IS Null "

        SelectCJSQL(sReq)
    End Sub

    Private Sub SelectCJSQL(sSQL As String)
        ' Shows the wait cursor during the query and restores the arrow at the end, on both
        ' success and failure.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        Dim ds As DataSet = New DataSet
        If Not Variables.BDD.ExecuteSelect(sSQL, "Liste", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Else
            If ds.Tables(0).Rows.Count > 0 Then
                ' Only the first returned row is used, even when several cards match.
                With ds.Tables(0).Rows(0)
                    ' An unauthorised establishment marks the card as -1 and leaves every other
                    ' field at its default.
                    If (Not Autorisation.IsEtabAutorised(CInt(.Item("Etab_Id")))) Then
                        _Jet_Id = -1
                    Else
                        ' Null columns become Nothing, which converts to 0 for numbers and to
                        ' Date.MinValue for the dates.
                        _Jet_Id = IIf(IsDBNull(.Item("Jet_Id")), Nothing, .Item("Jet_Id"))
                        _Jet_Cj = IIf(IsDBNull(.Item("Jet_Cj")), Nothing, .Item("Jet_Cj"))
                        _Jet_Utilisateur = IIf(IsDBNull(.Item("Jet_Utilisateur")), "", .Item("Jet_Utilisateur"))
                        _Etab_Id = IIf(IsDBNull(.Item("Etab_Id")), Nothing, .Item("Etab_Id"))
                        _Etab_Nom = IIf(IsDBNull(.Item("Etab_Nom")), "", .Item("Etab_Nom"))
                        _Jet_Active = IIf(IsDBNull(.Item("Jet_Active")), Nothing, .Item("Jet_Active"))
                        _Jet_Brule = IIf(IsDBNull(.Item("Jet_Brule")), Nothing, .Item("Jet_Brule"))
                        _Quota_Qte = IIf(IsDBNull(.Item("Quota_Qte")), Nothing, .Item("Quota_Qte"))
                        _Tarif_Num_Tarif = IIf(IsDBNull(.Item("Tarif_Num_Tarif")), Nothing, .Item("Tarif_Num_Tarif"))
                        _Tarif_Lib = IIf(IsDBNull(.Item("Tarif_Lib")), "", .Item("Tarif_Lib"))
                        _Prix_Montant = IIf(IsDBNull(.Item("Tarif_Mnt")), Nothing, .Item("Tarif_Mnt"))
                        _UsageCj = IIf(IsDBNull(.Item("Quota_Usage")), -1, .Item("Quota_Usage"))

                        _GestionStock = CBool(VELRELIA.Conversion.Convert.SiDbNull(.Item("Config_Stocks"), VELRELIA.Conversion.Convert.RetourDbNull.Booleen))
                    End If
                End With
            End If
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Fleche)
    End Sub

#End Region

    Private Function GetSoldePassage() As Integer
        ' A computed balance of 0 is not distinguishable from "not computed", so an exhausted card
        ' queries the passage count on every call.
        If _SoldePassage = 0 Then
            ' Quota minus free passages already made: a quota of 10 with 4 passages gives 6.
            _SoldePassage = _Quota_Qte - CarteJetable.GetNbPassages(_Jet_Id, Acte.Gratuit)
        End If

        Return _SoldePassage
    End Function

End Class
