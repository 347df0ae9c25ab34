' Models one cafeteria passage for a single host, from card lookup to journal entry and printed
' ticket. A constructor first loads the host row, either from a card number list or from an id,
' and only then derives tariff, accounts, the cached money balance and the balance in points,
' because those steps need the loaded host and establishment ids. The checking methods work from
' those fields, the passage date and the shared ticket control (modMain.fMain.ctrlTicket).
' SauvePassage writes everything in one database transaction: standard trays can become self
' passages, the rest becomes a cafeteria passage, and replacement-card use is recorded.
' ImprimerTicket then prints the balances and totals that SauvePassage left in the shared fields.
Imports VELRELIA.Global
Imports VELRELIA.DataClass
Imports VELRELIA.Message
Imports VELRELIA.Forms
Imports VELRELIA.ClientWinSock
Imports DriverPIC = VELRELIA.DriverPIC
Imports Convert = VELRELIA.Conversion.Convert
Imports Affichage = VELRELIA.Affichage.Affichage
Imports Environnement = VELRELIA.Environnement.Environnement

''' <summary>
''' One instance holds one host's state for one passage. Through IPassage it exposes the
''' establishment, tariff, point price, stock flag and SauvePassage. Most balances are computed once
''' and cached, so a caller that changes the ticket total or reprise state must call RecalculerSolde
''' to see fresh values.
''' </summary>
Public Class PassageCafet
       Implements IPassage

       ''' <summary>
       ''' Birth date read from the host row; IsAnniversaire compares it, and a DBNull becomes the
       ''' default Date.
       ''' </summary>
       Private _Hote_Naissance As Date
       ''' <summary>
       ''' Blocked, deleted and hidden flags are passed together to Data.IsFicheValide; each DBNull
       ''' column becomes False.
       ''' </summary>
       Private _Hote_Fiche_Bloque As Boolean
       Private _Hote_Supprime As Boolean
       Private _Hote_Cache As Boolean
       ''' <summary>
       ''' Filled by Data.GetTarif in InitVariables. A value of 0 makes IsBorneAutorisee return
       ''' False without querying.
       ''' </summary>
       Private _Tarif_Num_Tarif As Integer
       Private _Tarif_Lib As String
       Private _Regime_Id As Integer
       ''' <summary>
       ''' Cafeteria account pair from GetCompteCafet. _Compte_Id4 is the account whose journal
       ''' gives the money balance; when both ids are equal, SauvePassage refuses and returns 0.
       ''' </summary>
       Private _Compte_Id4 As Integer
       Private _Compte_Id7 As Integer
       ''' <summary>
       ''' Cache flag for GetSoldeArgent: once True the stored balance is returned without a query,
       ''' until RecalculerSolde clears it.
       ''' </summary>
       Private bSoldeArgent As Boolean
       ''' <summary>
       ''' Money balance in integer hundredths, including any reprise amount and any pending self
       ''' debit that GetSoldeArgent adds.
       ''' </summary>
       Private _SoldeArgent As Integer
       Private bSoldePoints As Boolean
       ''' <summary>
       ''' Balance in hundredths of a point, so 250 means two and a half points; ImprimerTicket
       ''' formats it.
       ''' </summary>
       Private _SoldePoints As Integer
       Private _SoldeReliquat As Integer
       ''' <summary>
       ''' Self account balance before this passage; it equals _SoldeArgent when the self and
       ''' cafeteria accounts are the same.
       ''' </summary>
       Private _SoldeArgentSelf As Integer
       ''' <summary>
       ''' Self balance reread after standard trays are saved as self passages; the ticket prints
       ''' the self block only when it differs from _SoldeArgentSelf.
       ''' </summary>
       Private _NewSoldeArgentSelf As Integer
       Private _SoldeRepasSelf As Integer
       Private _NewSoldeRepasSelf As Integer
       ''' <summary>
       ''' Amount charged to the cafeteria account. SauvePassage sets it to the ticket total, then
       ''' to what remains after trays moved to the self account, and ImprimerTicket subtracts it
       ''' from _SoldeArgent for the new balance.
       ''' </summary>
       Private _TotalConsommeCptCafet As Integer
       ''' <summary>
       ''' Set only by the card constructor; the replacement-code query compares
       ''' CarteRemplace_Imprimee with it.
       ''' </summary>
       Private _TicketRemplaceImprime As Boolean = False
       Private _ConfigReserv As RSV_Config
       ''' <summary>
       ''' Replacement card used for this passage, or empty when the lookup row had none or the
       ''' query had no such column; a non-empty value triggers the marking and sponsor logging in
       ''' SauvePassage.
       ''' </summary>
       Private _CarteRemplace_Carte As String = ""
       ''' <summary>
       ''' Set to Now in InitVariables and passed to every date-based check, so the checks all use
       ''' the same instant.
       ''' </summary>
       Private _Date_Passage As DateTime
       Private _GestionStock As Boolean = False

       Private _Etab_Id As Integer
       Private _Hote_Id As Integer
       Private _Hote_TypeHote As TypeHote
       Private _Hote_EleNom As String
       Private _Hote_ElePre As String
       Private _Hote_Sexe As String
       Private _Hote_Carte As String
       Private _Hote_Carte2 As String
       Private _Hote_Mode As Mode
       Private _HoteProfil_Cafet As Integer
       Private _HoteProfil_Self As Integer
       Private _ExploitSelf As TSF_ExploitSelf
       Private _HoteProfil_Forfait_Module As Integer
       ''' <summary>
       ''' Reservation profile, visible to the whole assembly; IsRepasReserv passes it to
       ''' Reserv.IsReservDispense.
       ''' </summary>
       Friend _HoteProfil_Reserve As Integer

       Private _Hote_Carte_Pass As Boolean
       Private _Hote_Cas_Particulier As Boolean
       Private _Hote_Photo As String

       ''' <summary>
       ''' Both flags start from the establishment's cafeteria config in SelectHoteSQL and can be
       ''' overridden through their properties before SauvePassage reads them.
       ''' </summary>
       Private _IsUsePointsFidelite As Boolean = False
       Private _IsUseSol As Boolean = False
       Private _IsTarifDefiniSelf As Boolean = False

       Private _Regime_Lib As String
       Private _Division_Divcod As String
       Private _Etab_Nom As String
       Private _Message_Lib As String
       Private _Hote_Date_Sortie As Date
       ''' <summary>
       ''' Fidelity points earned by this passage (set by the caller, capped by the property);
       ''' _SoldeFidelite is the stored balance read from HoteInfos.
       ''' </summary>
       Private _PointsFidelite As Integer = 0
       Private _SoldeFidelite As Integer = 0
       ''' <summary>
       ''' -1 means no pre-order; SauvePassage replaces it with the id returned by
       ''' InsertOrUpdatePrecommande when the reservation application is active.
       ''' </summary>
       Private _Precommande_Id As Integer = -1
       Private _Precommande_Num As Integer = -1

       ''' <summary>
       ''' Self meal price used when trays go to the self account; it stays 0 on forfait days or
       ''' when that option is off.
       ''' </summary>
       Private _TarifSelf As Integer
       ''' <summary>
       ''' Ticket quantity in hundredths of a point; GetPrixRepas multiplies it by _Prix_Montant and
       ''' divides by 100.
       ''' </summary>
       Private _TotalPoints As Integer
       Private _TotalArgent As Integer
       ''' <summary>
       ''' Filled by the last out-argument of Data.GetTarif and used as the value of one point in
       ''' every money/points conversion; 0 disables the conversion.
       ''' </summary>
       Private _Prix_Montant As Integer = 0

       ''' <summary>
       ''' Terminal object given to the constructor; its Borne feeds the checks and the ticket, and
       ''' its Imprimante receives the tickets.
       ''' </summary>
       Private _PicUsed As DriverPIC.CartePIC
       ''' <summary>
       ''' Anomalies found during checks; SauvePassage and SauveAnomalie turn the list into a
       ''' bitmask with Convert.EncodeToBit.
       ''' </summary>
       Private _ListeAnomalie As New ArrayList
       ''' <summary>
       ''' Set by IsRepasReserv when a reservation is found, to the inverse of the code-required
       ''' authorisation bit.
       ''' </summary>
       Private _RepasReserve As Boolean
       ''' <summary>
       ''' Ticket lines with Prix_Montant (per unit), Nb_Article, Article_Plateau,
       ''' Article_Nb_Points, Article_Id, Formule and Formule_Id. It must be assigned before the
       ''' ticket helpers or SauvePassage run, since they read it directly.
       ''' </summary>
       Private _ListeArticles As DataTable
       Private _CtrlPassage As TS_PassageHote

       Private _Etape As EtapeTraitement
       ''' <summary>
       ''' Leading space plus currency symbol, only set when a host was found.
       ''' </summary>
       Private _Monnaie As String
       Private _Usage As Usage
       Private _QuotaAtteint As Boolean

       Public Event SaisieArticlePermis()

       Public Event SavePassageOk()

       ''' <summary>
       ''' -1 means today's passages have not been counted yet; GetNbPassagesHote fills it once.
       ''' </summary>
       Private _iNbPassagesHote As Integer = -1

       ''' <summary>
       ''' _Usage and _TicketRemplaceImprime must be set before SelectHote, because the lookup query
       ''' and the multi-row choice use them. InitVariables must run after it, since it needs
       ''' _Hote_Id, _Hote_TypeHote and _Etab_Id.
       ''' </summary>
       Public Sub New(ByVal CarteS As String, ByVal Etabs As String, ByVal PIC As DriverPIC.CartePIC, ByVal UsageEnCours As Usage, ByVal bTicketRemplaceImprime As Boolean)
           _Usage = UsageEnCours
           _TicketRemplaceImprime = bTicketRemplaceImprime
           SelectHote(CarteS, Etabs)
           InitVariables(PIC)
       End Sub

       ''' <summary>
       ''' Lookup by host id. It leaves _TicketRemplaceImprime False and _CarteRemplace_Carte empty,
       ''' because the id query has no replacement-card column.
       ''' </summary>
       Public Sub New(ByVal HoteId As Integer, ByVal PIC As DriverPIC.CartePIC, ByVal UsageEnCours As Usage)
           _Usage = UsageEnCours
           SelectHote(HoteId)
           InitVariables(PIC)
       End Sub

#Region "Proprietes"
       Public ReadOnly Property CarteRemplace_Carte() As String
           Get
               Return (_CarteRemplace_Carte)
           End Get
       End Property

       Public ReadOnly Property Date_Passage() As DateTime
           Get
               Return (_Date_Passage)
           End Get
       End Property

       Public ReadOnly Property GestionStock() As Boolean Implements IPassage.GestionStock
           Get
               Return (_GestionStock)
           End Get
       End Property

       Public ReadOnly Property Etab_Id() As Integer Implements IPassage.Etab_Id
           Get
               Return (_Etab_Id)
           End Get
       End Property

       Public ReadOnly Property Hote_Id() As Integer
           Get
               Return (_Hote_Id)
           End Get
       End Property

       ''' <summary>
       ''' Returns the host type read from the Hote_EleCom column, under the column's name.
       ''' </summary>
       Public ReadOnly Property Hote_EleCom() As TypeHote
           Get
               Return (_Hote_TypeHote)
           End Get
       End Property

       Public ReadOnly Property Hote_EleNom() As String
           Get
               Return (_Hote_EleNom)
           End Get
       End Property

       Public ReadOnly Property Hote_ElePre() As String
           Get
               Return (_Hote_ElePre)
           End Get
       End Property

       Public ReadOnly Property Hote_Sexe() As String
           Get
               Return (_Hote_Sexe)
           End Get
       End Property

       Public ReadOnly Property Hote_Carte() As String
           Get
               Return (_Hote_Carte)
           End Get
       End Property

       Public ReadOnly Property Hote_Carte2() As String
           Get
               Return (_Hote_Carte2)
           End Get
       End Property

       Public ReadOnly Property Hote_Mode() As Mode
           Get
               Return (_Hote_Mode)
           End Get
       End Property

       Public ReadOnly Property HoteProfil_Cafet() As Integer
           Get
               Return (_HoteProfil_Cafet)
           End Get
       End Property

       Public ReadOnly Property HoteProfil_Self() As Integer
           Get
               Return (_HoteProfil_Self)
           End Get
       End Property

       Public ReadOnly Property ExploitSelf() As TSF_ExploitSelf
           Get
               Return _ExploitSelf
           End Get
       End Property

       Public ReadOnly Property HoteProfil_Forfait_Module() As Integer
           Get
               Return (_HoteProfil_Forfait_Module)
           End Get
       End Property

       Public ReadOnly Property HoteProfil_Reserve() As Integer
           Get
               Return (_HoteProfil_Reserve)
           End Get
       End Property

       Public ReadOnly Property Hote_Carte_Pass() As Boolean
           Get
               Return (_Hote_Carte_Pass)
           End Get
       End Property

       Public ReadOnly Property Hote_Cas_Particulier() As Boolean
           Get
               Return (_Hote_Cas_Particulier)
           End Get
       End Property

       Public ReadOnly Property Hote_Photo() As String
           Get
               Return (_Hote_Photo)
           End Get
       End Property

       ''' <summary>
       ''' Starts from Config_PointsFidelite; when True, SauvePassage writes the fidelity balance
       ''' after a successful cafeteria passage.
       ''' </summary>
       Public Property IsUsePointsFidelite As Boolean
           Get
               Return (_IsUsePointsFidelite)
           End Get
           Set(value As Boolean)
               _IsUsePointsFidelite = value
           End Set
       End Property

       ''' <summary>
       ''' Starts from Config_Synchro_SOL; together with an active reservation application and a
       ''' written cafeteria passage it triggers NotificationPassageCaisse.
       ''' </summary>
       Public Property IsUseSol As Boolean
           Get
               Return (_IsUseSol)
           End Get
           Set(value As Boolean)
               _IsUseSol = value
           End Set
       End Property

       ''' <summary>
       ''' Computed by TarifDefiniSelf during the lookup when the standard-tray-to-self option is
       ''' on; otherwise it stays False unless set by a caller.
       ''' </summary>
       Public Property IsTarifDefiniSelf As Boolean
           Get
               Return (_IsTarifDefiniSelf)
           End Get
           Set(value As Boolean)
               _IsTarifDefiniSelf = value
           End Set
       End Property

       Public ReadOnly Property Regime_Lib() As String
           Get
               Return (_Regime_Lib)
           End Get
       End Property

       Public ReadOnly Property Division_Divcod() As String
           Get
               Return (_Division_Divcod)
           End Get
       End Property

       Public ReadOnly Property Etab_Nom() As String
           Get
               Return _Etab_Nom
           End Get
       End Property

       Public ReadOnly Property Message_Lib() As String
           Get
               Return _Message_Lib
           End Get
       End Property

       ''' <summary>
       ''' Collation du convive ce jour (affichée quand l'établissement montre les messages) : prise
       ''' ou non, d'après son dernier passage au repas Collation.
       ''' </summary>
       Public ReadOnly Property Collation_Msg() As String
           Get
               Dim ds As New DataSet
               ' The lower bound is midnight today with no upper bound, so any collation entry
               ' from today counts. A failed query gives an empty string.
               If Not Variables.BDD.ExecuteSelectParam("SELECT MAX(Journal_Date_Heure_Action) AS DateCollation FROM TSC_Journal WHERE Hote_Id = @p0 AND Journal_Usage = @p1 AND Journal_Date_Heure_Action >= @p2", "Collation", ds, _Hote_Id, CInt(Usage.Collation), Date.Today) Then Return ""
               If IsDBNull(ds.Tables(0).Rows(0)("DateCollation")) Then Return rmUsage.GetString(CInt(Usage.Collation).ToString) & " : non prise"
               ' The time of the latest collation entry, formatted as hours and minutes after the
               ' usage label.
               Return rmUsage.GetString(CInt(Usage.Collation).ToString) & " prise à " & CDate(ds.Tables(0).Rows(0)("DateCollation")).ToString("HH:mm")
           End Get
       End Property

       Public ReadOnly Property Hote_Date_Sortie() As Date
           Get
               Return (_Hote_Date_Sortie)
           End Get
       End Property

       ''' <summary>
       ''' The setter caps at Config_PointsFideliteMax: with a maximum of 50, setting 60 stores 50,
       ''' while setting 30 stores 30.
       ''' </summary>
       Public Property PointsFidelite() As Integer
           Get
               Return _PointsFidelite
           End Get
           Set(ByVal value As Integer)
               If value >= Variables.ListConfigCafet(_Etab_Id).Config_PointsFideliteMax Then
                   _PointsFidelite = Variables.ListConfigCafet(_Etab_Id).Config_PointsFideliteMax
               Else
                   _PointsFidelite = value
               End If
           End Set
       End Property

       ''' <summary>
       ''' The getter caps the stored balance at the same maximum and writes the capped value back
       ''' into the field.
       ''' </summary>
       Public ReadOnly Property SoldeFidelite() As Integer
           Get
               If _SoldeFidelite >= Variables.ListConfigCafet(_Etab_Id).Config_PointsFideliteMax Then
                   _SoldeFidelite = Variables.ListConfigCafet(_Etab_Id).Config_PointsFideliteMax
               End If
               Return _SoldeFidelite
           End Get
       End Property
#End Region

#Region "Solde Ar. & Pts."

       ''' <summary>
       ''' Goes through GetSoldeArgent, so the first read queries the journal and later reads return
       ''' the cached value.
       ''' </summary>
       Public ReadOnly Property SoldeArgent() As Integer
           Get
               Return GetSoldeArgent()
           End Get
       End Property

       Public ReadOnly Property SoldeArgentSelf() As Integer
           Get
               Return (_SoldeArgentSelf)
           End Get
       End Property

       ''' <summary>
       ''' Converts money to hundredths of a point with floating division, then rounds when it is
       ''' assigned to an Integer. With a balance of 1000 and a point price of 400, it gives
       ''' 1000/400*100 = 250, i.e. 2.5 points. With a point price of 0, the money value is returned
       ''' unchanged.
       ''' </summary>
       Public ReadOnly Property SoldePoints() As Integer
           Get
               Dim PointsLocaux As Integer

               If _Prix_Montant = 0 Then
                   PointsLocaux = SoldeArgent
               Else
                   PointsLocaux = (SoldeArgent / _Prix_Montant) * 100
               End If
               Return PointsLocaux
           End Get
       End Property

       ''' <summary>
       ''' Reads the field and not GetSoldeArgent, so it reflects the last computed balance minus
       ''' the current ticket price. It can be negative.
       ''' </summary>
       Public ReadOnly Property NewSoldeArgent() As Integer
           Get
               Return (_SoldeArgent - TotalArgent)
           End Get
       End Property

       ''' <summary>
       ''' Same conversion as SoldePoints, applied to NewSoldeArgent: balance 1000, total 600 and
       ''' point price 400 give 100, i.e. one point left.
       ''' </summary>
       Public ReadOnly Property NewSoldePoints() As Integer
           Get
               Dim PointsLocaux As Integer

               If _Prix_Montant = 0 Then
                   PointsLocaux = NewSoldeArgent
               Else
                   PointsLocaux = (NewSoldeArgent / _Prix_Montant) * 100
               End If
               Return PointsLocaux
           End Get
       End Property

       Public Property Precommande_Id() As Integer
           Get
               Return (_Precommande_Id)
           End Get
           Set(value As Integer)
               _Precommande_Id = value
           End Set
       End Property

       Public Property Precommande_Num() As Integer
           Get
               Return (_Precommande_Num)
           End Get
           Set(value As Integer)
               _Precommande_Num = value
           End Set
       End Property

       Public ReadOnly Property SoldeReliquat() As Integer
           Get
               Return _SoldeReliquat
           End Get
       End Property

       Public ReadOnly Property Tarif_Lib() As String Implements IPassage.Tarif_Lib
           Get
               Return _Tarif_Lib
           End Get
       End Property

       Public ReadOnly Property Tarif_Num_Tarif() As Integer Implements IPassage.Tarif_Num_Tarif
           Get
               Return _Tarif_Num_Tarif
           End Get
       End Property

       Public ReadOnly Property TarifSelf() As Integer
           Get
               Return _TarifSelf
           End Get
       End Property

       ''' <summary>
       ''' Set by the caller from the ticket; TotalArgent and NewSoldeArgent follow it at once,
       ''' since neither is cached.
       ''' </summary>
       Public Property TotalPoints() As Integer
           Get
               Return _TotalPoints
           End Get
           Set(ByVal value As Integer)
               _TotalPoints = value
           End Set
       End Property

       ''' <summary>
       ''' Computed each time from _TotalPoints and _Prix_Montant through GetPrixRepas.
       ''' </summary>
       Public ReadOnly Property TotalArgent() As Integer
           Get
               Return GetPrixRepas()
           End Get
       End Property
#End Region

#Region "Proprietes"
       Public ReadOnly Property Prix_Montant() As Integer Implements IPassage.Prix_Montant
           Get
               Return (_Prix_Montant)
           End Get
       End Property

       Public ReadOnly Property PicUsed() As DriverPIC.CartePIC
           Get
               Return _PicUsed
           End Get
       End Property

       Public Property ListeAnomalie() As ArrayList
           Get
               Return _ListeAnomalie
           End Get
           Set(ByVal value As ArrayList)
               _ListeAnomalie = value
           End Set
       End Property

       Public Property RepasReserve() As Boolean
           Get
               Return _RepasReserve
           End Get
           Set(ByVal value As Boolean)
               _RepasReserve = value
           End Set
       End Property

       ''' <summary>
       ''' Several members read this table without a null check (GetDetailTicketPtdStd,
       ''' HasPlateauStandardEtAutre, SauvePassage, ImprimerTicket), so it must be set first.
       ''' </summary>
       Public Property ListeArticles() As DataTable
           Get
               Return _ListeArticles
           End Get
           Set(ByVal value As DataTable)
               _ListeArticles = value
           End Set
       End Property

       Public Property CtrlPassage() As TS_PassageHote
           Get
               Return _CtrlPassage
           End Get
           Set(ByVal value As TS_PassageHote)
               _CtrlPassage = value
           End Set
       End Property

       Public Property Etape() As EtapeTraitement
           Get
               Return _Etape
           End Get
           Set(ByVal value As EtapeTraitement)
               _Etape = value
           End Set
       End Property

       Public ReadOnly Property Monnaie() As String
           Get
               Return _Monnaie
           End Get
       End Property

       Public ReadOnly Property Usage() As Usage
           Get
               Return _Usage
           End Get
       End Property

       Public Property QuotaAtteint() As Boolean
           Get
               Return _QuotaAtteint
           End Get
           Set(ByVal value As Boolean)
               _QuotaAtteint = value
           End Set
       End Property
#End Region

       ''' <summary>
       ''' Counts today's self passages for this usage, from today's date to tomorrow's, and adds
       ''' today's cafeteria passages when the application at index 3 of ListAppli is active. The
       ''' result is cached in _iNbPassagesHote for the object's lifetime, so passages saved later
       ''' are not counted again.
       ''' </summary>
       Public Function GetNbPassagesHote() As Integer
           If (_iNbPassagesHote = -1) Then
               _iNbPassagesHote = VELRELIA.Global.Resto.GetNbPassages(_Hote_Id, Acte.Passage_Self, _Usage, Now.ToShortDateString(), Now.AddDays(1).ToShortDateString())

               If (Variables.ListAppli(3).IsActivate) Then
                   _iNbPassagesHote = _iNbPassagesHote + VELRELIA.Global.Resto.GetNbPassages(_Hote_Id, Acte.Passage_Cafeteria, _Usage, Now.ToShortDateString(), Now.AddDays(1).ToShortDateString(), -1, _Hote_TypeHote, True)
               End If
           End If

           Return _iNbPassagesHote
       End Function

       ''' <summary>
       ''' Looks up the holder of the replacement card. Any exception from the lookup is turned into
       ''' "???" so that display code never fails on it.
       ''' </summary>
       Public Function GetNomPrenomParrain() As String
           Try
               Return VELRELIA.Global.Data.GetNomPrenomDetenteurCarte(_CarteRemplace_Carte)
           Catch ex As Exception
               Return "???"
           End Try
       End Function

       ''' <summary>
       ''' Two ticket totals in integer hundredths: standard trays and everything else.
       ''' </summary>
       Public Structure DetailPtdStd
           Public prixIntPtdStd As Integer
           Public prixIntAutre As Integer
       End Structure

       ''' <summary>
       ''' Rows with a DBNull in any of the four needed columns are skipped and count in neither
       ''' total. A standard tray means Article_Plateau true, points at or above 0 and a positive
       ''' quantity. Any other row, including reversal lines with a negative quantity, goes to
       ''' prixIntAutre. For example, Prix_Montant 3.5 with Nb_Article 2 adds CInt(350)*2 = 700.
       ''' </summary>
       Public Function GetDetailTicketPtdStd() As DetailPtdStd
           Dim d As DetailPtdStd

           d.prixIntPtdStd = 0
           d.prixIntAutre = 0
           For Each row As DataRow In _ListeArticles.Rows
               If (IsDBNull(row("Prix_Montant")) = False _
                           AndAlso
                   IsDBNull(row("Nb_Article")) = False _
                           AndAlso
                   IsDBNull(row("Article_Plateau")) = False _
                           AndAlso
                   IsDBNull(row("Article_Nb_Points")) = False) Then

                   If (CBool(row("Article_Plateau")) = True _
                       AndAlso
                       row("Article_Nb_Points") >= 0 _
                       AndAlso
                       CInt(row("Nb_Article")) > 0) Then
                       d.prixIntPtdStd += CInt(row("Prix_Montant") * 100) * CInt(row("Nb_Article"))
                   Else
                       d.prixIntAutre += CInt(row("Prix_Montant") * 100) * CInt(row("Nb_Article"))
                   End If
               End If
           Next

           Return d
       End Function

       ''' <summary>
       ''' Same standard-tray rule as GetDetailTicketPtdStd. A missing table gives False, and the
       ''' first matching row returns True.
       ''' </summary>
       Public Function HasPlateauStandard() As Boolean
           If (IsNothing(_ListeArticles) = False) Then
               For Each row As DataRow In _ListeArticles.Rows
                   If (CBool(row("Article_Plateau")) = True _
                       AndAlso
                       row("Article_Nb_Points") >= 0 _
                       AndAlso
                       CInt(row("Nb_Article")) > 0) Then
                       Return True
                   End If
               Next
           End If
           Return False
       End Function

       ''' <summary>
       ''' True only when the ticket has at least one standard tray and at least one other line; an
       ''' empty table gives False for both flags.
       ''' </summary>
       Public Function HasPlateauStandardEtAutre() As Boolean
           Dim bHas_PtStd As Boolean = False
           Dim bHas_Autre As Boolean = False

           For Each row As DataRow In _ListeArticles.Rows
               If (CBool(row("Article_Plateau")) = True _
                   AndAlso
                   row("Article_Nb_Points") >= 0 _
                   AndAlso
                   CInt(row("Nb_Article")) > 0) Then
                   bHas_PtStd = True
               Else
                   bHas_Autre = True
               End If
           Next
           Return (bHas_PtStd And bHas_Autre)
       End Function

#Region "Impressions Tickets"
       ''' <summary>
       ''' A forfait host gets a ticket only when bCFTTicketPourForfait is set. The ticket is built
       ''' as a Hashtable keyed by ChampsUtilsTicket and handed to Trans.ImprimerTicketCafet. Since
       ''' the new cafeteria balance uses _TotalConsommeCptCafet, calling this after SauvePassage
       ''' shows the post-passage balance; before it, the new balance equals the old one.
       ''' </summary>
       Public Sub ImprimerTicket()
           Dim oHashTable As Hashtable
           Dim sChampsValeurs As String

           If (_Hote_Mode <> Mode.Forfait _
               OrElse
               CBool(Variables.ConfigEVROTEC.Value("bCFTTicketPourForfait"))) Then

               oHashTable = New Hashtable
               Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

               oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Usage, rmUsage.GetString(_Usage))
               oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.UsageAbrev, rmUsageAbrev.GetString(_Usage))
               ' The running counter value goes under NuméroTicket, while the ticket control's own
               ' number goes under NumeroTicket further down.
               oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.NuméroTicket, modMain.fMain.Compteur.Valeur)

               Dim cConfig As CFT_Config

               cConfig = Variables.ListConfigCafet(_Etab_Id)
               ' Without a cafeteria config for the establishment, the establishment, host,
               ' header, footer and VAT fields are all left out of the ticket.
               If cConfig IsNot Nothing Then
                   oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Etablissement, IIf(cConfig.Config_Data_Etab, _Etab_Nom, ""))

                   ' When host data is not to be printed, only an empty Nom entry is added, so the
                   ' other host fields are absent.
                   If cConfig.Config_Data_Hote Then
                       oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Nom, _Hote_EleNom)
                       oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Prenom, _Hote_ElePre)
                       oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Division, _Division_Divcod)
                       oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Regime, _Regime_Lib)
                       oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Mode, _Hote_Mode)
                       oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Carte1, _Hote_Carte)
                       oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Carte2, _Hote_Carte2)
                       oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Tarif, _Tarif_Lib)

                       ' The fidelity block is a single preformatted text holding the points
                       ' earned and the stored balance, each on its own line.
                       If (Variables.ListConfigCafet(_Etab_Id).Config_PointsFidelite) Then
                           sChampsValeurs = vbLf & "Points fidélité acquis : " & _PointsFidelite & vbLf
                           sChampsValeurs = sChampsValeurs & "Nouveau solde fidélité : " & _SoldeFidelite

                           oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.PointsFidelite, sChampsValeurs)
                       End If
                   Else
                       oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Nom, "")
                   End If

                   oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.EntetePerso, cConfig.Config_Entete.Trim)
                   oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.PiedPerso, cConfig.Config_Pied.Trim)
                   oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.ImprimeTva, cConfig.Config_ImprimeTva)
               End If
               oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.ArticleCafet, _ListeArticles)
               Dim lTotalMontantCentime As Integer
               lTotalMontantCentime = GetPrixRepas()
               ' The printed total comes from the ticket control's TotalArgent (hundredths), not
               ' from TotalPoints.
               sChampsValeurs = Convert.AmountToDecimal(modMain.fMain.ctrlTicket.TotalArgent)
               oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.MontantTotal, sChampsValeurs)
               oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.BornePassage, _PicUsed.Borne)
               oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.NumeroTicket, modMain.fMain.ctrlTicket.NumTicket)
               oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.RepriseTicket, modMain.fMain.ctrlTicket.Reprise)
               oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.PrecommandeNum, _Precommande_Num)

               ' _SoldePoints is in hundredths. An exact multiple of 100 is printed as a whole
               ' number (300 gives 3), and anything else in decimal form (250 goes through
               ' AmountToDecimal). Any non-multiple leaves a non-zero remainder whatever CInt
               ' rounds to.
               If (_SoldePoints - CInt(_SoldePoints / 100) * 100) = 0 Then
                   sChampsValeurs = CInt(_SoldePoints / 100)
               Else
                   sChampsValeurs = Convert.AmountToDecimal(_SoldePoints)
               End If
               ' "pts" is used only beyond one point either way; exactly 100 or -100, or anything
               ' in between, gets "pt".
               sChampsValeurs = sChampsValeurs & " " & IIf(_SoldePoints < -100 OrElse _SoldePoints > 100, "pts", "pt")
               oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.SoldePoints, sChampsValeurs)

               ' Money values get the currency label and an "s" suffix when their magnitude is
               ' above 100 hundredths, the same threshold as for points.
               sChampsValeurs = Convert.AmountToDecimal(_SoldeArgent)
               sChampsValeurs = sChampsValeurs & " " & Convert.GetLibMonnaie(Environnement.GetCurrencySymbol())
               sChampsValeurs = sChampsValeurs & IIf(_SoldeArgent < -100 OrElse _SoldeArgent > 100, "s", "")
               oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.SoldeArgent, sChampsValeurs)

               ' New cafeteria balance: the stored balance minus what SauvePassage charged to the
               ' cafeteria account, so trays moved to the self account do not reduce it.
               Dim iNewSoldeCafet As Integer = _SoldeArgent - _TotalConsommeCptCafet

               ' The self balances before and after, and the meal counts, print only when
               ' SauvePassage changed the self balance away from the starting one.
               If _SoldeArgentSelf <> _NewSoldeArgentSelf Then
                   sChampsValeurs = Convert.AmountToDecimal(_SoldeArgentSelf)
                   sChampsValeurs = sChampsValeurs & " " & Convert.GetLibMonnaie(Environnement.GetCurrencySymbol())
                   sChampsValeurs = sChampsValeurs & IIf(_SoldeArgentSelf < -100 OrElse _SoldeArgentSelf > 100, "s", "")
                   oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.SoldeArgentSelf, sChampsValeurs)
                   oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.SoldeRepasSelf, _SoldeRepasSelf & " " & rmUsageAbrev.GetString(_Usage))

                   sChampsValeurs = Convert.AmountToDecimal(_NewSoldeArgentSelf)
                   sChampsValeurs = sChampsValeurs & " " & Convert.GetLibMonnaie(Environnement.GetCurrencySymbol())
                   sChampsValeurs = sChampsValeurs & IIf(_NewSoldeArgentSelf < -100 OrElse _NewSoldeArgentSelf > 100, "s", "")
                   oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.NewSoldeArgentSelf, sChampsValeurs)
                   oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.NewSoldeRepasSelf, _NewSoldeRepasSelf & " " & rmUsageAbrev.GetString(_Usage))
               End If

               sChampsValeurs = Convert.AmountToDecimal(iNewSoldeCafet)
               sChampsValeurs = sChampsValeurs & " " & Convert.GetLibMonnaie(Environnement.GetCurrencySymbol())
               sChampsValeurs = sChampsValeurs & IIf(iNewSoldeCafet < -100 OrElse iNewSoldeCafet > 100, "s", "")
               oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.NewSoldeArgent, sChampsValeurs)

               Dim iNewSoldePoints As Integer

               ' Same points conversion as NewSoldePoints but on iNewSoldeCafet: 600 left at a
               ' point price of 400 gives 150, printed as a decimal with "pts".
               If _Prix_Montant = 0 Then
                   iNewSoldePoints = iNewSoldeCafet
               Else
                   iNewSoldePoints = (iNewSoldeCafet / _Prix_Montant) * 100 ' * 100 needed : use of integer number
               End If

               If (iNewSoldePoints - CInt(iNewSoldePoints / 100) * 100) = 0 Then
                   sChampsValeurs = CInt(iNewSoldePoints / 100)
               Else
                   sChampsValeurs = Convert.AmountToDecimal(iNewSoldePoints)
               End If
               sChampsValeurs = sChampsValeurs & " " & IIf(iNewSoldePoints < -100 OrElse iNewSoldePoints > 100, "pts", "pt")
               oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.NewSoldePoints, sChampsValeurs)

               oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Monnaie, Convert.GetLibMonnaie(Environnement.GetCurrencySymbol()))
               ' The first print is the original. When bCFTTicketDouble is set, the same table is
               ' reused with only the Duplicata flag switched to True and printed again.
               oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Duplicata, False)

               modMain.Trans.ImprimerTicketCafet(_PicUsed.Imprimante, oHashTable, DriverPIC.frmTransPIC.TypeTicketCafet.TicketRepas)

               If CBool(Variables.ConfigEVROTEC.Value("bCFTTicketDouble")) Then

                   oHashTable.Item(DriverPIC.frmTransPIC.ChampsUtilsTicket.Duplicata) = True
                   modMain.Trans.ImprimerTicketCafet(_PicUsed.Imprimante, oHashTable, DriverPIC.frmTransPIC.TypeTicketCafet.TicketRepas)
               End If

               ' The wait cursor is restored only on the normal path through this block.
               Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

           End If

       End Sub

       ''' <summary>
       ''' Minimal ticket for an unknown card: usage, the card number as read, and the terminal. It
       ''' works even when no host was found, because InitVariables sets _PicUsed before its host
       ''' check.
       ''' </summary>
       Public Sub ImprimerTicketCarteInconnue(ByVal NumCarte As String)
           Dim oHashTable As Hashtable

           Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
           oHashTable = New Hashtable
           oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Usage, rmUsage.GetString(_Usage))
           oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Carte1, NumCarte)
           oHashTable.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.BornePassage, _PicUsed.Borne)
           modMain.Trans.ImprimerTicketCarteInconnue(_PicUsed.Imprimante, oHashTable)
           Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
       End Sub

#End Region

       ''' <summary>
       ''' Decides whether another standard tray may be added. The trays already on the ticket
       ''' (every Article_Plateau row, whatever its points) plus today's passages from
       ''' GetNbPassagesHote form the count given to IsAnomaliePassageMultiple2. With 2 trays on the
       ''' ticket and 1 passage today, it passes 3, and the tray is allowed when no multi-passage
       ''' anomaly results. bForcagePossible is written only in the refusal branches, so the
       ''' caller's value is kept otherwise.
       ''' </summary>
       Public Function IsPlateauStandardSupplementaireAutorise(ByVal dtArticle As DataTable _
                                                               , ByRef bForcagePossible As Boolean) As Boolean
           Dim bOK As Boolean = False

           Try
               Dim nbPtsStandardVoulu As Integer = 0
               Dim nbPtsStandardDejaPris As Integer = 0
               ' Select keeps only tray rows; Nb_Article is summed so that a line with quantity 2
               ' counts twice.
               Dim rDataRows As DataRow() = dtArticle.Select("Article_Plateau = True")

               For Each rRow As DataRow In rDataRows
                   nbPtsStandardDejaPris = nbPtsStandardDejaPris + rRow("Nb_Article")
               Next rRow

               ' The check applies when standard trays go to the self account, on forfait days, or
               ' for aided pupils on other days. In every other case the tray is allowed without a
               ' query.
               If (Variables.ConfigEVROTEC.Value("bCFTPtStdSelf", False) = True _
                   OrElse
                   IsJourForfait() = True _
                   OrElse
                   (IsJourForfait() = False AndAlso VELRELIA.Global.Aide.IsEleveAide(_Hote_Id, Date.Now) = True)) Then

                   bOK = Not VELRELIA.Global.Resto.IsAnomaliePassageMultiple2(_Hote_Id _
                                                        , _Hote_TypeHote _
                                                        , _Hote_Mode _
                                                        , _HoteProfil_Self _
                                                        , _Date_Passage _
                                                        , _Usage _
                                                        , _ExploitSelf _
                                                        , _HoteProfil_Forfait_Module _
                                                        , nbPtsStandardVoulu + nbPtsStandardDejaPris + GetNbPassagesHote())

                   ' Forcing is considered only when trays go to the self account. The
                   ' authorisation bit depends on host type (13 for Eleve, 14 for Pensionnaire, 26
                   ' for Personnel); other types leave bForcagePossible unchanged.
                   If bOK = False _
                       AndAlso
                       Variables.ConfigEVROTEC.Value("bCFTPtStdSelf", False) = True Then

                       ' Savoir si un passage si forcage self
                       Select Case _Hote_TypeHote
                           Case TypeHote.Eleve
                               bForcagePossible = Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 13)

                           Case TypeHote.Pensionnaire
                               bForcagePossible = Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 14)

                           Case TypeHote.Personnel
                               bForcagePossible = Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 26)

                       End Select
                   End If
               Else
                   bOK = True
               End If
           Catch ex As Exception
           End Try

           ' Any exception above leaves bOK False. For an aided pupil on a non-forfait day, a
           ' refusal is final: forcing is cleared even if a bit allowed it.
           If bOK = False _
               AndAlso
              IsJourForfait() = False _
              AndAlso
              VELRELIA.Global.Aide.IsEleveAide(_Hote_Id, Date.Now) = True Then

               bForcagePossible = False
               bOK = False
           End If

           Return (bOK)
       End Function

       Public Function IsAnniversaire() As Boolean
           Return (VELRELIA.Global.Data.IsAnniversaire(_Hote_Naissance))
       End Function

       ''' <summary>
       ''' Midday service consumption is never a multiple passage. For other usages, any cafeteria
       ''' passage already logged today for this usage is.
       ''' </summary>
       Public Function IsAnomaliePassageMultiple() As Boolean
           If (_Usage = Usage.Consommation_Service_Midi) Then
               Return (False)
           End If

           Return (VELRELIA.Global.Resto.GetNbPassages(_Hote_Id, Acte.Passage_Cafeteria, _Usage, Now.ToShortDateString(), Now.AddDays(1).ToShortDateString(), -1, _Hote_TypeHote, True) > 0)
       End Function

       ''' <summary>
       ''' A zero tariff number means no cafeteria tariff for this usage, and that alone refuses the
       ''' terminal.
       ''' </summary>
       Public Function IsBorneAutorisee() As Boolean
           If _Tarif_Num_Tarif <> 0 Then
               Return (VELRELIA.Global.Resto.IsBorneAutorisee(_Hote_Id, _Date_Passage, Appli.TS_CAFETERIA, _Usage, _PicUsed.Borne, Variables.ConfigGeneral.Config_Semaine_Actuel))
           Else
               Return False
           End If
       End Function

       Public Function IsFicheValide() As Boolean
           Return (VELRELIA.Global.Data.IsFicheValide(_Hote_Fiche_Bloque, _Hote_Supprime, _Hote_Cache))
       End Function

       Public Function IsCarteValide() As Boolean
           Return (VELRELIA.Global.Data.IsCarteValide(_Hote_Id, _Date_Passage))
       End Function

       Public Function IsInOpposition(ByRef sRaison As String) As Boolean
           Return (VELRELIA.Global.Data.IsInOpposition(_Hote_Id, _Date_Passage, Appli.TS_CAFETERIA, _Usage, _PicUsed.Borne, sRaison))
       End Function

       ''' <summary>
       ''' A forfait host is always on a forfait day. An internal host is on one only when the bit
       ''' for today is clear in the module mask, the bit index being DayOfWeek+1 (Sunday 1 to
       ''' Saturday 7). On a Wednesday, for example, bit 4 is tested. Other modes are never on a
       ''' forfait day.
       ''' </summary>
       Public Function IsJourForfait() As Boolean
           Return (_Hote_Mode = Mode.Forfait _
                   OrElse
                   (_Hote_Mode = Mode.Interne AndAlso Convert.IsBitTrue(_HoteProfil_Forfait_Module, _Date_Passage.DayOfWeek + 1) = False))
       End Function

       Public Function IsPresent() As Boolean
           Return (VELRELIA.Global.Data.IsPresent(_Hote_Id, _Hote_Date_Sortie, _Etab_Id, _Date_Passage))
       End Function

       ''' <summary>
       ''' The quota check uses the ticket control's current total, so it gives different answers
       ''' before and after items are entered.
       ''' </summary>
       Public Function IsQuotaOK() As Boolean
           Return (VELRELIA.Global.Journal.IsQuotaOK(_Hote_Id, _Date_Passage, Appli.TS_CAFETERIA, _Usage, _PicUsed.Borne, 0, modMain.fMain.ctrlTicket.TotalArgent))
       End Function

       Public Function IsRepasPrevu() As Boolean
           Return (VELRELIA.Global.Resto.IsRepasPrevu(_Hote_Id, _Date_Passage, _Usage, _PicUsed.Borne, Variables.ConfigGeneral.Config_Semaine_Actuel, Appli.TS_CAFETERIA))
       End Function

       Public Function IsRepasReserv() As Boolean
           Return (IsRepasReserv(_PicUsed.Borne))
       End Function

       ''' <summary>
       ''' Returns False in only one case: both reservation applications are active, reservation is
       ''' enabled for this usage's bit, reservation is currently active, the exploitation profile
       ''' gives no dispensation, neither IgnorerReserv nor the host profile exempts the host, and
       ''' Reserv.IsRepasReserv finds no reservation. Every other path allows the passage.
       ''' </summary>
       Public Function IsRepasReserv(ByVal iBorne As Integer) As Boolean
           If Variables.ListAppli(2).IsActivate AndAlso Variables.ListAppli(Appli.TS_RESERV_REPAS).IsActivate Then
               'gestion module reservation activé
               'Si condition réservation activé pour l'établissement
               If Convert.IsBitTrue(_ConfigReserv.Config_Active, _Usage) Then
                   'Si repas reservable actuellement
                   If Reserv.IsReservActive(_Etab_Id, _Hote_TypeHote, _Hote_Mode, _HoteProfil_Forfait_Module, _Date_Passage) Then
                       'Si cette condition n'est pas dispensé par le profil d'exploitation
                       If Not Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Sans_Reservation) Then
                           'Si l'hote est dispensé par son profil d'hote
                           If modMain.IgnorerReserv OrElse Reserv.IsReservDispense(_HoteProfil_Reserve) Then
                               Return (True)
                           Else
                               'Si hote a reservé son repas
                               If Reserv.IsRepasReserv(_Hote_Id, _Date_Passage, Appli.TS_CAFETERIA, _Usage, iBorne) Then
                                   ' The reservation was found. _RepasReserve records it unless
                                   ' the profile requires a code with a reservation.
                                   _RepasReserve = Not Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Avec_Reservation_Avec_Code)
                                   Return (True)
                               End If
                           End If
                       Else
                           'Autorisation : self sans réservation
                           Return (True)
                       End If
                   Else
                       'Reservation non active actuellement
                       Return (True)
                   End If
               Else
                   'Reservation non active sur l'établissement
                   Return (True)
               End If
           Else
               Return (True)
           End If
       End Function

       ''' <summary>
       ''' Strictly positive: a balance of 500 with a 500 total leaves 0 and counts as insufficient.
       ''' </summary>
       Public Function IsSoldeSuffisant() As Boolean
           Return (NewSoldeArgent > 0)
       End Function

       ''' <summary>
       ''' Any HoteTarifPrix row for this host, the cafeteria and this usage counts as a defined
       ''' tariff. A failed query shows the error and returns False.
       ''' </summary>
       Public Function IsTarifDefini() As Boolean
           Dim oDataSet As New DataSet
           Dim sSQL As String

           sSQL = "SELECT * "
           sSQL = sSQL & " FROM HoteTarifPrix "
           sSQL = sSQL & " WHERE Hote_Id = " & _Hote_Id
           sSQL = sSQL & "   AND Appli_Id = " & Appli.TS_CAFETERIA
           sSQL = sSQL & "   AND Prix_Usage = " & _Usage

           If Variables.BDD.ExecuteSelect(sSQL, "Liste", oDataSet) = False Then
               MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               IsTarifDefini = False

           Else
               Return (oDataSet.Tables.Item(0).Rows.Count > 0)

           End If
       End Function

       ''' <summary>
       ''' Ok and ModeDeSecours are never forcible, and DejaPrisSurAutre always is. Every other
       ''' anomaly listed maps to an authorisation bit of the establishment's exploitation profile,
       ''' chosen by host type. VB Select does not fall through, so an anomaly not listed for a type
       ''' (QuotaMenace is listed only for Eleve) or an unlisted host type reaches the final Return
       ''' True.
       ''' </summary>
       Public Function IsAnomalieForcable(ByVal anomalie As Anomalie) As Boolean
           If (anomalie = Anomalie.Ok OrElse anomalie = Anomalie.ModeDeSecours) Then
               Return (False)

           Else
               Select Case _Hote_TypeHote
                   Case TypeHote.Eleve
                       Select Case anomalie

                           Case Anomalie.NouveauTarif
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Eleve_Nouveau_Tarif))

                           Case Anomalie.AuMoinsUnMultiPassage, Anomalie.MultiPassage
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Eleve_Multi_Passage))

                           Case Anomalie.DepassementQuota, Anomalie.QuotaMenace
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Eleve_Depassement_Quota))

                           Case Anomalie.RepasNonPrevu
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Eleve_Repas_Non_Prevu))

                           Case Anomalie.DejaPrisSurAutre
                               Return (True)

                           Case Anomalie.NonPayer
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Insuffisance_de_solde_Eleve))

                           Case Anomalie.ReservationNonRespecte
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Eleve_Non_Respect_Reservation))

                           Case Anomalie.DemiTarifAvecCode
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Eleve_Demi_Tarif_Avec_Code))

                           Case Anomalie.PassageEnDemiTarif
                               ' Half-tariff passages use a different bit on forfait and
                               ' non-forfait days, so the answer depends on the passage date
                               ' through IsJourForfait.
                               If IsJourForfait() Then
                                   Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Eleve_Demi_Tarif_Forfait))
                               Else
                                   Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Eleve_Demi_Tarif_Hors_Forfait))
                               End If
                       End Select

                   Case TypeHote.Pensionnaire
                       Select Case anomalie
                           Case Anomalie.NouveauTarif
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Pensionnaire_Nouveau_Tarif))

                           Case Anomalie.AuMoinsUnMultiPassage, Anomalie.MultiPassage
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Pensionnaire_Multi_Passage))

                           Case Anomalie.DepassementQuota
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Pensionnaire_Depassement_Quota))

                           Case Anomalie.RepasNonPrevu
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Pensionnaire_Repas_Non_Prevu))

                           Case Anomalie.DejaPrisSurAutre
                               Return (True)

                           Case Anomalie.NonPayer
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Insuffisance_de_solde_Pensionnaire))

                           Case Anomalie.ReservationNonRespecte
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Pensionnaire_Non_Respect_Reservation))

                           Case Anomalie.DemiTarifAvecCode
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Pensionnaire_Demi_Tarif_Avec_Code))

                           Case Anomalie.PassageEnDemiTarif
                               If IsJourForfait() Then
                                   Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Pensionnaire_Demi_Tarif_Forfait))
                               Else
                                   Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Pensionnaire_Demi_Tarif_Hors_Forfait))
                               End If
                       End Select
                   Case TypeHote.Personnel
                       Select Case anomalie
                           Case Anomalie.NouveauTarif
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Personnel_Nouveau_Tarif))

                           Case Anomalie.AuMoinsUnMultiPassage, Anomalie.MultiPassage
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Personnel_Multi_Passage))

                           Case Anomalie.DepassementQuota
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Personnel_Depassement_Quota))

                           Case Anomalie.RepasNonPrevu
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Personnel_Repas_Non_Prevu))

                           Case Anomalie.DejaPrisSurAutre
                               Return (True)

                           Case Anomalie.NonPayer
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Insuffisance_de_solde_Personnel))

                           Case Anomalie.ReservationNonRespecte
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Personnel_Non_Respect_Reservation))

                           Case Anomalie.DemiTarifAvecCode
                               Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Personnel_Demi_Tarif_Avec_Code))

                           Case Anomalie.PassageEnDemiTarif
                               If IsJourForfait() Then
                                   Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Personnel_Demi_Tarif_Forfait))
                               Else
                                   Return (Convert.IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, ExploitSelf_Autorisation.Autorisation_Self_Personnel_Demi_Tarif_Hors_Forfait))
                               End If
                       End Select
               End Select

               Return (True)
           End If
       End Function

       ''' <summary>
       ''' Clearing the flag forces GetSoldeArgent to query again. Points are recomputed afterwards
       ''' so they use the new money balance.
       ''' </summary>
       Public Sub RecalculerSolde()
           bSoldeArgent = False
           Me.GetSoldeArgent()
           Me.GetSoldePoints()
       End Sub

       ''' <summary>
       ''' Return codes: 0 for refusal or database failure, -1 for a failed pre-order, 1 for a saved
       ''' passage, 2 for a reprise that fully cancelled an earlier passage. The pre-order is
       ''' written before the transaction opens, so it is not part of the transaction.
       ''' </summary>
       Public Function SauvePassage() As Integer Implements IPassage.SauvePassage
           Dim bCodeAnomalie As Long
           Dim bUpdateOk As Boolean
           Dim iPrixMontantCentimes As Integer
           Dim sJournalNumSerie As String

           ' PC 50750
           ' Interdiction pré-saisi si compte auditeur + pas d'utilisateur connecté à quota
           If _Compte_Id4 = _Compte_Id7 Then
               Return 0
           End If

           ' With reservation active, the ticket lines, from a copy, and the total create or
           ' update the pre-order, and _Precommande_Id takes the returned id, which the cafeteria
           ' save then carries.
           If Variables.ListAppli.Item(Appli.TS_RESERV_REPAS).IsActivate Then
               Try
                   _Precommande_Id = VELRELIA.Global.Resto.InsertOrUpdatePrecommande(_Hote_Id, _ListeArticles.Copy(), _Usage, modMain.fMain.ctrlTicket.TotalArgent, _Date_Passage, _Precommande_Id)
               Catch ex As Exception
                   MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                   Return (-1)
               End Try
           Else
               _Precommande_Id = -1
           End If

           ' The connection is opened and a transaction started; if either fails, the error is
           ' shown and 0 returned before anything is written.
           If Variables.BDD.Open = False Then
               MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               SauvePassage = 0

           ElseIf Variables.BDD.BeginTransaction(False) = False Then
               MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               SauvePassage = 0

           Else
               ' Sauvegarde du passage
               Dim rowsPlateauStandard() As DataRow
               Dim rows() As DataRow
               Dim dtArticleCopy As New DataTable

               bUpdateOk = False
               ' All later removals happen on this copy, so _ListeArticles stays whole for the
               ' printed ticket.
               dtArticleCopy = _ListeArticles.Copy()

               bCodeAnomalie = Convert.EncodeToBit(_ListeAnomalie)
               ' The cafeteria charge starts as the whole ticket total and shrinks as standard
               ' trays move to the self account.
               iPrixMontantCentimes = modMain.fMain.ctrlTicket.TotalArgent
               _TotalConsommeCptCafet = iPrixMontantCentimes

               sJournalNumSerie = modMain.fMain.ctrlTicket.NumSerie

               'Suppression eventuel de(s) passage Self plateau stadard si cummul du passage des deux
               DelPassageSelf()

               ' Reversal lines are those whose Prix_Montant text starts with "-". Positive lines
               ' are matched against them when the ticket is a reprise.
               rowsPlateauStandard = dtArticleCopy.Select("Prix_Montant Like '-*'")
               rows = dtArticleCopy.Select("Prix_Montant Not Like '-*'")

               Dim bPlusieursCycleRestitue As Object = False

               ' In a reprise, every positive line must have a reversal with the same article, the
               ' same absolute points and the same quantity, the counts must match, and the total
               ' must be 0. Then the earlier passage is deleted from the journal and from the
               ' on-screen list, and the code jumps to the commit with result 2. For example, one
               ' sandwich ×2 with its matching -×2 line gives iCpt 1 on both sides and a total of
               ' 0.
               If modMain.fMain.ctrlTicket.Reprise Then
                   If rowsPlateauStandard.Length > 0 AndAlso rowsPlateauStandard.Length = rows.Length Then
                       Dim bHasTrouveSurtaxe As Boolean = False
                       Dim iCpt As Integer = 0

                       For i As Integer = 0 To rows.Length - 1
                           Dim iArticleId As Integer = rows(i).Item("Article_Id")
                           Dim iNbArticle As Integer = rows(i).Item("Nb_Article")
                           Dim iNbPoints As Integer = rows(i).Item("Article_Nb_Points")

                           If bHasTrouveSurtaxe = False Then
                               bHasTrouveSurtaxe = rows(i).Item("Article_Plateau")
                           End If

                           For j As Integer = 0 To rowsPlateauStandard.Length - 1
                               Dim iArticleId2 As Integer = rowsPlateauStandard(j).Item("Article_Id")
                               Dim iNbArticle2 As Integer = rowsPlateauStandard(j).Item("Nb_Article")
                               Dim iNbPoints2 As Integer = rowsPlateauStandard(j).Item("Article_Nb_Points")

                               If iArticleId = iArticleId2 _
                                   AndAlso
                                  Math.Abs(iNbPoints) = Math.Abs(iNbPoints2) _
                                       AndAlso
                                       iNbArticle = iNbArticle2 Then

                                   iCpt = iCpt + 1
                                   Exit For

                               End If
                           Next
                       Next

                       If rows.Length = iCpt _
                           AndAlso
                           rowsPlateauStandard.Length = iCpt _
                           AndAlso
                           iPrixMontantCentimes = 0 Then
                           VELRELIA.Global.Journal.DeletePassage(sJournalNumSerie, Hote_Id, Acte.Passage_Cafeteria)
                           modMain.fMain.ctrlListePassage.DeletePassage(sJournalNumSerie)
                           bPlusieursCycleRestitue = True
                           GoTo SaveOut
                       End If
                   End If
               End If


               ' Plateau standard autorise ?
               If Variables.ConfigEVROTEC.Value("bCFTPtStdSelf", False) = True Then

                   Dim iCompteId As Integer = 0
                   Dim iCompteId7 As Integer = 0

                   VELRELIA.Global.Resto.GetCompteSelf(_Hote_TypeHote, _Etab_Id, iCompteId, iCompteId7)

                   Dim iBorneSelf As Integer = Variables.ConfigEVROTEC.Value("iCFTPtStdSelfBorne", 1)
                   Dim iPrixIdSelf As Integer = 0
                   Dim iNumTarifSelf As Integer = 0
                   Dim sLibTarifSelf As String = ""

                   VELRELIA.Global.Data.GetTarif(_Hote_Id _
                                        , Appli.TS_SELF _
                                        , _Usage _
                                        , iBorneSelf _
                                        , iNumTarifSelf _
                                        , sLibTarifSelf _
                                        , iPrixIdSelf)

                   Dim iPrixMontantCentimesSelf As Integer = VELRELIA.Global.Resto.GetPrixRepas(_Hote_Id _
                                                                          , Appli.TS_SELF _
                                                                          , _Usage _
                                                                          , iBorneSelf _
                                                                          , True _
                                                                          , iPrixIdSelf)
                   Dim iSoldeArgentSelf As Integer = _SoldeArgentSelf
                   Dim dr As DataRow
                   Dim iNbarticle As Integer
                   Dim iStandardeAnomalie As Long = bCodeAnomalie
                   Dim iCpt As Integer

                   ' Scanning from the end, the first DemiTarifAvecCode found is dropped from the
                   ' anomaly code saved with the self passages, but only on a non-forfait day when
                   ' the self balance covers one self price.
                   For i As Integer = _ListeAnomalie.Count - 1 To 0 Step -1
                       If _ListeAnomalie(i) = Anomalie.DemiTarifAvecCode _
                          AndAlso
                          IsJourForfait() = False _
                          AndAlso
                          (_SoldeArgentSelf - iPrixMontantCentimesSelf) >= 0 Then

                           Dim lstAnomaliesSelfPriseEnCompte As New ArrayList
                           Dim lstAnomaliesCafetAvecPrisEnCompte As ArrayList

                           lstAnomaliesCafetAvecPrisEnCompte = _ListeAnomalie.Clone
                           lstAnomaliesCafetAvecPrisEnCompte.Remove(_ListeAnomalie(i))
                           iStandardeAnomalie = Convert.EncodeToBit(lstAnomaliesCafetAvecPrisEnCompte)
                           Exit For
                       End If
                   Next

                   ' A manual index is used because rows are removed while scanning. It advances
                   ' only past non-tray rows, since removing a row slides the next one into the
                   ' same position.
                   With dtArticleCopy

                       iCpt = 0
                       While iCpt < .Rows.Count
                           dr = .Rows(iCpt)
                           iNbarticle = dr("Nb_Article")
                           If CBool(dr("Article_Plateau")) = True _
                               AndAlso
                              dr("Article_Nb_Points") >= 0 Then

                               ' One self passage per unit, each debiting the running self
                               ' balance. For two trays at 4.50 with a self price of 380, a self
                               ' balance of 1000 and a total of 1200, the total becomes 750 then
                               ' 300 and the self balance 620 then 240, after which the row is
                               ' removed.
                               For i As Integer = 0 To iNbarticle - 1
                                   If Resto.SavePassageSelf(_Hote_Id _
                                                           , Acte.Passage_Self _
                                                           , _Usage _
                                                           , iPrixIdSelf _
                                                           , _Date_Passage _
                                                           , _Hote_Mode _
                                                           , _Regime_Id _
                                                           , iBorneSelf _
                                                           , iCompteId _
                                                           , iCompteId7 _
                                                           , iSoldeArgentSelf _
                                                           , iNumTarifSelf _
                                                           , sLibTarifSelf _
                                                           , iStandardeAnomalie _
                                                           , "Passage Cafétéria (Plateau standard)" _
                                                           , False _
                                                           , CStr(VELRELIA.Global.Utils.GetNumSerie())) Then

                                       Evenement.SetEvenFiche(_Hote_Id _
                                                    , Acte.Passage_Cafeteria _
                                                    , "Ajout d'un passage Self (plateau standard Cafétéria) au prix de " & Convert.AmountToDecimal(iPrixMontantCentimesSelf).ToString & " " & Environnement.GetCurrencySymbol)

                                       iPrixMontantCentimes = iPrixMontantCentimes - Convert.AmountToInteger(dr("Prix_Montant").ToString)
                                       iSoldeArgentSelf = iSoldeArgentSelf - iPrixMontantCentimesSelf
                                       iNbarticle = iNbarticle - 1

                                       If iNbarticle = 0 Then
                                           Dim bFormule As Boolean
                                           Dim iFormuleId As Integer

                                           ' When the removed row heads a formula, the rows right
                                           ' after it that are not formula headers and share its
                                           ' Formule_Id are removed too, stopping at the first row
                                           ' that differs.
                                           bFormule = dr("Formule")
                                           iFormuleId = dr("Formule_Id")

                                           .Rows.Remove(dr)

                                           If bFormule Then
                                               While iCpt < .Rows.Count _
                                                   AndAlso CBool(.Rows(iCpt)("Formule")) = False _
                                                   AndAlso .Rows(iCpt)("Formule_Id") = iFormuleId

                                                   dr = .Rows(iCpt)
                                                   .Rows.Remove(dr)
                                               End While
                                           End If

                                       End If
                                   Else
                                       ' The first failed self save ends the method with 0; units
                                       ' saved before it are not undone here.
                                       SauvePassage = 0
                                       Exit Function
                                   End If
                               Next
                           Else
                               iCpt = iCpt + 1
                           End If
                       End While

                       ' The self balance and meal count are reread only when the self account
                       ' differs from the cafeteria one; in that case the cafeteria charge becomes
                       ' the amount left after the trays.
                       If _Compte_Id4 <> iCompteId Then
                           _NewSoldeArgentSelf = VELRELIA.Global.Journal.GetSoldeCompte(iCompteId, _Hote_Id, Now)
                           _NewSoldeRepasSelf = Resto.GetNbRepas(_Hote_Id, _Hote_TypeHote, Appli.TS_SELF, _Usage, iBorneSelf, 0, _NewSoldeArgentSelf)
                           _TotalConsommeCptCafet = iPrixMontantCentimes
                       End If
                   End With
               End If

               ' A cafeteria passage is written only if lines remain, so a ticket of trays alone
               ' leaves bUpdateOk False and no notification follows.
               If dtArticleCopy.Rows.Count > 0 Then

                   'Passage cafétéria
                   Dim iStandardeAnomalie As Long = bCodeAnomalie
                   Dim i As Integer

                   ' Same half-tariff removal as for the self passages, but tested against the
                   ' cafeteria balance and the remaining cafeteria charge.
                   For i = _ListeAnomalie.Count - 1 To 0 Step -1
                       If _ListeAnomalie(i) = Anomalie.DemiTarifAvecCode _
                         AndAlso
                         IsJourForfait() = False _
                         AndAlso
                         (_SoldeArgent - iPrixMontantCentimes) >= 0 Then

                           Dim lstAnomaliesSelfPriseEnCompte As New ArrayList
                           Dim lstAnomaliesCafetAvecPrisEnCompte As ArrayList

                           lstAnomaliesCafetAvecPrisEnCompte = _ListeAnomalie.Clone
                           lstAnomaliesCafetAvecPrisEnCompte.Remove(_ListeAnomalie(i))
                           iStandardeAnomalie = Convert.EncodeToBit(lstAnomaliesCafetAvecPrisEnCompte)
                           Exit For
                       End If
                   Next
                   ' GetSoldeArgent returns the cached balance here. The remaining charge, ticket
                   ' number, service number, reprise flag and pre-order id all travel with the
                   ' passage.
                   If VELRELIA.Global.Resto.SavePassageCafet(_Hote_Id, dtArticleCopy, _Usage, iPrixMontantCentimes, _Date_Passage, _Hote_Mode, _Regime_Id, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, Me.GetSoldeArgent(), _Tarif_Num_Tarif.ToString, _Tarif_Lib, iStandardeAnomalie, "", False, sJournalNumSerie, False, _HoteProfil_Forfait_Module, modMain.fMain.ctrlTicket.NumTicket, modMain.NumService, modMain.fMain.ctrlTicket.Reprise, Precommande_Id) Then
                       If _IsUsePointsFidelite Then

                           ' PC 50750
                           Me.AjoutPointsFidelite()
                       End If

                       Evenement.SetEvenFiche(_Hote_Id, Acte.Passage_Cafeteria, "Ajout d'un passage au prix de " & Convert.AmountToDecimal(iPrixMontantCentimes) & " " & Environnement.GetCurrencySymbol)
                       bUpdateOk = True
                   Else
                       SauvePassage = 0
                       Exit Function
                   End If
               End If

               ' On note que la carte remplacement est utilisée
               If _CarteRemplace_Carte.Length > 0 Then
                   If Not VELRELIA.Global.Data.MarquerCarteRemplaceCommeUtilisee(Appli.TS_CAFETERIA, _Hote_Id, _CarteRemplace_Carte, Date.Today) Then

                       SauvePassage = 0
                       Exit Function
                   End If

                   ' Only numeric card values below 65525 are looked up as another host's main
                   ' card, to log the sponsorship on both records.
                   If CInt(_CarteRemplace_Carte) < 65525 Then
                       Dim sSqlParrain As String
                       Dim dsParrain As New DataSet

                       ' The SQL || operator builds a " (Nom Prenom)" suffix that is appended to
                       ' this host's event text.
                       sSqlParrain = "  SELECT Hote_Id, ' (' || Hote_Elenom || ' ' || Hote_Elepre || ')' AS NomParrain "
                       sSqlParrain = sSqlParrain & " FROM TSF_Hote "
                       sSqlParrain = sSqlParrain & " WHERE Hote_Carte = " & _CarteRemplace_Carte

                       If Variables.BDD.ExecuteSelect(sSqlParrain, "Parrain", dsParrain) = False Then
                           MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                           SauvePassage = 0
                           Exit Function
                       End If

                       Dim sNomParrain As String = ""

                       ' When no holder is found, the suffix stays empty and only this host's
                       ' event is written.
                       If dsParrain.Tables(0).Rows.Count > 0 Then
                           sNomParrain = CStr(dsParrain.Tables(0).Rows(0).Item("NomParrain"))
                           Evenement.SetEvenFiche(CLng(dsParrain.Tables(0).Rows(0).Item("Hote_Id")), Acte.Parrainage, "Parrainage du passage Cafétéria (" & rmUsage.GetString(modMain.UsageActuel) & ") de " & _Hote_EleNom & " " & _Hote_ElePre)
                       End If

                       Evenement.SetEvenFiche(_Hote_Id, Acte.Parrainage, "Passage Cafétéria (" & rmUsage.GetString(modMain.UsageActuel) & ") parrainé par la carte " & _CarteRemplace_Carte & sNomParrain)
                   End If
               End If

' Reached both after a normal save and by the jump from a cancelled reprise. The commit and close
' happen only while the connection is still open.
SaveOut:
               If Variables.BDD.IsOpen Then
                   ' Fin de la transaction
                   If Variables.BDD.CommitTransaction(False) = False Then
                       MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                       SauvePassage = 0
                       Exit Function
                   End If

                   ' Fermeture de la base
                   If Variables.BDD.Close = False Then
                       MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                       SauvePassage = 0
                       Exit Function
                   End If
               End If


               ' The pre-control entry for this host is cleared after the commit, whatever the
               ' result code.
               Resto.DeletePassagePreControl(_Hote_Id, False)

               'Pour le moment, pour gérer la reservation hors passage traditionnel:
               'on supprimera le pre controle apres passage reussi
               If Variables.ListAppli(Appli.TS_RESERV_REPAS).IsActivate Then
                   If bUpdateOk AndAlso IsUseSol Then
                       ' PC 50750
                       NotificationPassageCaisse(sJournalNumSerie)
                   End If
               End If

               ' 2 tells the caller the earlier passage was cancelled rather than a new one saved.
               If CBool(bPlusieursCycleRestitue) = True Then
                   SauvePassage = 2
               Else
                   SauvePassage = 1
               End If
           End If
       End Function

       ''' <summary>
       ''' Sends the journal serial to the remote service on the configured server PC. Any exception
       ''' is caught and logged as an event on the host record with the serial, so a failed
       ''' notification never fails the passage.
       ''' </summary>
       Private Sub NotificationPassageCaisse(ByVal JournalNumSerie As String)
           Try
               Dim oRemote As New Remote(Variables.ConfigGeneral.Nom_PC_Serveur)
               Dim l As New List(Of String)

               l.Add(JournalNumSerie)
               oRemote.NotifyPassageMySodexo(l)
           Catch ex As Exception
               Evenement.SetEvenFiche(Hote_Id, 1352, "Impossible de notifier MySodexo du passage en caisse (série = " & JournalNumSerie & ")")
           End Try
       End Sub

       ''' <summary>
       ''' Writes a refused passage: a fresh serial and the anomaly bitmask, dated with the passage
       ''' date and terminal. It returns whether the save succeeded.
       ''' </summary>
       Public Function SauveAnomalie() As Boolean
           Dim bCodeAnomalie As Long
           Dim lNumSerie As Long

           'Calcul du code anomalie

           bCodeAnomalie = Convert.EncodeToBit(_ListeAnomalie)
           lNumSerie = VELRELIA.Global.Utils.GetNumSerie()

           If VELRELIA.Global.Resto.SaveAnomalie(_Hote_Id, Acte.Passage_Cafeteria, _Usage, _Date_Passage, _Hote_Mode, _Regime_Id, _PicUsed.Borne, bCodeAnomalie, False, lNumSerie.ToString) = False Then
               SauveAnomalie = False
           Else
               SauveAnomalie = True
           End If

       End Function

       ''' <summary>
       ''' Sets _IsTarifDefiniSelf for the configured self terminal. On a forfait day only the
       ''' terminal authorisation counts; otherwise a non-zero self tariff number is also needed.
       ''' The function's own return value is never assigned.
       ''' </summary>
       Private Function TarifDefiniSelf() As Boolean
           Dim numBorne As Integer
           Dim iNumTarif As Integer
           Dim iPrixId As Integer
           Dim sLibTarif As String

           numBorne = Variables.ConfigEVROTEC.Value("iCFTPtStdSelfBorne", 1)

           If IsJourForfait() Then
               _IsTarifDefiniSelf = VELRELIA.Global.Resto.IsBorneAutorisee(_Hote_Id, _Date_Passage, Appli.TS_SELF, _Usage, numBorne, Variables.ConfigGeneral.Config_Semaine_Actuel)
           Else
               iNumTarif = 0
               sLibTarif = ""
               iPrixId = 0
               VELRELIA.Global.Data.GetTarif(_Hote_Id, Appli.TS_SELF, _Usage, numBorne, iNumTarif, sLibTarif, iPrixId)

               _IsTarifDefiniSelf = iNumTarif <> 0 AndAlso VELRELIA.Global.Resto.IsBorneAutorisee(_Hote_Id, _Date_Passage, Appli.TS_SELF, _Usage, numBorne, Variables.ConfigGeneral.Config_Semaine_Actuel)
           End If

       End Function

       Public ReadOnly Property TicketRemplaceImprime As Boolean
           Get
               Return _TicketRemplaceImprime
           End Get
       End Property

       ''' <summary>
       ''' Rereads the raw account balance and the points. Unlike GetSoldeArgent, it adds no reprise
       ''' amount or pending self debit and leaves the cache flag alone.
       ''' </summary>
       Public Sub UpdateSolde()
           Dim iSoldeArgent As Integer

           ' PC 53906
           iSoldeArgent = VELRELIA.Global.Journal.GetSoldeCompte(_Compte_Id4, _Hote_Id)

           _SoldeArgent = iSoldeArgent
           _SoldePoints = VELRELIA.Global.Resto.GetNbPoints(_Hote_Id, _Hote_TypeHote, Appli.TS_CAFETERIA, _Usage, _PicUsed.Borne, _SoldeReliquat, SoldeArgent)
           GetPrixRepas()
       End Sub

       ''' <summary>
       ''' The stored balance plus the points earned, capped at the configured maximum, is written
       ''' with an UPDATE joined through TSF_Hote. With a balance of 45, 8 earned and a maximum of
       ''' 50, 50 is stored. A failure shows the error but does not stop the save.
       ''' </summary>
       Private Sub AjoutPointsFidelite()
           ' PC 50750
           Dim Sql As String
           Dim nbpts As Integer

           nbpts = _SoldeFidelite + _PointsFidelite

           If (nbpts >= Variables.ListConfigCafet(_Etab_Id).Config_PointsFideliteMax) Then
               nbpts = Variables.ListConfigCafet(_Etab_Id).Config_PointsFideliteMax
           End If

           Sql = " UPDATE TSF_HoteInfos "
           Sql = Sql & " SET HoteInfos_Nb_Points_Fidelite = " & nbpts
           Sql = Sql & "   FROM TSF_Hote"
           Sql = Sql & " WHERE TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
           Sql = Sql & " AND Hote_Id = " & _Hote_Id

           If Variables.BDD.ExecuteUpdate(Sql) = False Then
               MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End If
       End Sub

       ''' <summary>
       ''' When self-passage deletion is configured and the usage is not midday consumption, the
       ''' journal rows of today's successful self passage with the lowest serial are deleted, so
       ''' that one self passage is merged into this cafeteria passage.
       ''' </summary>
       Private Sub DelPassageSelf()
           ' PC 48487
           ' Suppression plateau PC si test réuisi pour fusion passage cafet+self
           ' Suppression du plus ancien package Self 

           If Variables.ConfigEVROTEC.Value("bCFTDelPassageSelf", False) = True _
               AndAlso
               _Usage <> Usage.Consommation_Service_Midi Then

               Dim sSql As String

               sSql = "DELETE FROM TSC_Journal"
               sSql = sSql & " WHERE Journal_Num_Serie = ("
               sSql = sSql & "   SELECT Min(Journal_Num_Serie) "
               sSql = sSql & "       FROM TSC_Journal"
               sSql = sSql & "           INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
               sSql = sSql & "   WHERE Hote_Id = " & _Hote_Id
               sSql = sSql & "       AND Journal_Usage = " & _Usage
               sSql = sSql & "       AND Date(Journal_Date_Heure_Action) = " & Convert.ToDateBDD(_Date_Passage)
               sSql = sSql & "       AND Journal_Acte = " & Acte.Passage_Self
               sSql = sSql & "       AND Journal_Passage_Ok "
               sSql = sSql & "   GROUP BY Journal_Num_Serie Limit 1)"

               If Variables.BDD.ExecuteDelete(sSql, False) = False Then
                   MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               End If
           End If
       End Sub

#Region "Private"
       ''' <summary>
       ''' The terminal, passage time and display control are set even when no host was found, so
       ''' that ImprimerTicketCarteInconnue still works. Comparing the Integer with Nothing compares
       ''' it with 0, so only a host id of 0 skips the rest.
       ''' </summary>
       Private Sub InitVariables(ByVal PIC As DriverPIC.CartePIC)
           _SoldeArgent = 0
           _SoldePoints = 0

           _PicUsed = PIC
           _Date_Passage = Now
           _CtrlPassage = modMain.fMain.Aff1

           If _Hote_Id <> Nothing Then
               _Monnaie = " " & Environnement.GetCurrencySymbol()
               ' The tariff comes before the balances, because the points conversion divides by
               ' the _Prix_Montant filled here.
               VELRELIA.Global.Data.GetTarif(_Hote_Id, Appli.TS_CAFETERIA, _Usage, _PicUsed.Borne, _Tarif_Num_Tarif, _Tarif_Lib, _Prix_Montant)
               VELRELIA.Global.Resto.GetCompteCafet(_Hote_TypeHote, _Etab_Id, _Compte_Id4, _Compte_Id7)

               If Variables.ConfigEVROTEC.Value("bCFTPtStdSelf", False) Then
                   Dim iBorneSelf As Integer = Variables.ConfigEVROTEC.Value("iCFTPtStdSelfBorne", 1)

                   _TarifSelf = 0
                   ' The self price is read only on non-forfait days; otherwise _TarifSelf stays
                   ' 0.
                   If Not IsJourForfait() Then _TarifSelf = VELRELIA.Global.Resto.GetPrixRepas(_Hote_Id, Appli.TS_SELF, _Usage, iBorneSelf)
               End If

               ' The money balance must be computed before the points, since GetSoldePoints
               ' converts the cached money balance.
               GetSoldeArgent()
               GetSoldePoints()
           End If
       End Sub

       ''' <summary>
       ''' CarteS may hold several comma-separated numbers; the first one chooses the query. A
       ''' non-numeric first value is matched only against REMPLACE_CARTE2. A numeric value of at
       ''' most five digits and at least 65525 is treated as a replacement code. Any other number is
       ''' matched against the main card and card 2, with a union of replacement cards valid today.
       ''' </summary>
       Private Sub SelectHote(ByVal CarteS As String, ByVal Etabs As String)
           Dim sSql As String
           Dim sCartes As String
           Dim sCartesNum As String
           Dim sEtabs As String

           ' sCartes is the text form compared with REMPLACE_CARTE2, with quotes doubled first;
           ' sCartesNum keeps only the numeric entries for the numeric columns.
           sCartes = Convert.ListNumToText(CarteS.Replace("'", "''"))
           sCartesNum = ListeNumerique(CarteS)
           sEtabs = ListeNumerique(Etabs)

           Dim NumCarte As String

           Try
               ' Without a comma, the whole string is the card. Otherwise the text before the
               ' first comma is used, so "123,456" gives "123".
               If CarteS.IndexOf(",") = -1 Then
                   NumCarte = CarteS
               Else
                   NumCarte = CarteS.Substring(0, (CarteS.IndexOf(",")))
               End If
           Catch ex As Exception
               NumCarte = CarteS
           End Try

           ' PC 47520
           ' Si numéro de code élève (CodeHote seul)
           Dim value As String = NumCarte

           ' Only the success of the parse matters; the parsed value is thrown away.
           If Long.TryParse(value, New Long) = False Then
               sSql = " SELECT HoteSelf.*, TSF_EtabInfos.*"
               sSql = sSql & " FROM HoteSelf"
               sSql = sSql & "   INNER JOIN TSF_Etab ON HoteSelf.Etab_Id = TSF_Etab.Etab_Id "
               sSql = sSql & "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "

               ' Test si numéro de badge donné ... (si zeros devants pose pb en SQL, donc test pas de ',')
               CarteS = CarteS.Replace(NumCarte, "'" & NumCarte & "'")

               ' Ajout 07/03/2007
               sSql = sSql & " WHERE ([REMPLACE_CARTE2] IN (" & sCartes & "))"

               ' An empty or "0" establishment list means no establishment filter.
               If Etabs <> "" AndAlso Etabs <> "0" Then
                   sSql = sSql & " AND HoteSelf.Etab_Id IN (" & sEtabs & ") "
               End If
           ElseIf NumCarte.Length <= 5 AndAlso CDbl(NumCarte) >= 65525 Then

               ' Si le numéro saisi est un code remplaçant
               sSql = "  SELECT HoteSelf.*, TSF_EtabInfos.*, CASE Hote_Carte IN (" & sCartesNum & ") OR [REMPLACE_CARTE2] IN (" & sCartes & ") WHEN True THEN NULL ELSE TSF_CarteRemplace.CarteRemplace_Carte END AS CarteRemplace_Carte "
               sSql = sSql & " FROM HoteSelf"
               sSql = sSql & "   INNER JOIN TSF_Etab ON HoteSelf.Etab_Id = TSF_Etab.Etab_Id "
               sSql = sSql & "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
               sSql = sSql & "   LEFT JOIN TSF_CarteRemplace ON TSF_CarteRemplace.Hote_Id = HoteSelf.Hote_Id "


               sSql = sSql & " WHERE (   Hote_Carte          IN (" & sCartesNum & ")"
               sSql = sSql & "        OR [REMPLACE_CARTE2]         IN (" & sCartes & ")"
               ' Replacement cards must have a printed flag equal to _TicketRemplaceImprime,
               ' written into the SQL as True or False.
               sSql = sSql & "        OR (CarteRemplace_Carte IN (" & sCartesNum & ") AND CarteRemplace_Imprimee = " & _TicketRemplaceImprime.ToString() & ") "
               sSql = sSql & "       )"

               If Etabs <> "" AndAlso Etabs <> "0" Then
                   sSql = sSql & " AND HoteSelf.Etab_Id IN (" & sEtabs & ")"
               End If
               ' One row is kept, preferring cards by last application use and then by latest
               ' distribution.
               sSql = sSql & " ORDER BY CarteRemplace_UtiliseAppli DESC, CarteRemplace_DateDistrib DESC "
               sSql = sSql & " LIMIT 1 "
           Else


               ' Direct matches carry a NULL replacement card. The union adds hosts holding a
               ' printed replacement card valid today. A card that has already been used is
               ' accepted only when the host has no unused valid printed card and it is the most
               ' recently distributed one.
               sSql = "  SELECT HoteSelf.*, TSF_EtabInfos.*, Null AS CarteRemplace_Carte "
               sSql = sSql & " FROM HoteSelf"
               sSql = sSql & "   INNER JOIN TSF_Etab ON HoteSelf.Etab_Id = TSF_Etab.Etab_Id "
               sSql = sSql & "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
               ' Ajout 07/03/2007
               sSql = sSql & " WHERE (   Hote_Carte  IN (" & sCartesNum & ")"
               sSql = sSql & "        OR [REMPLACE_CARTE2] IN (" & sCartes & ")"
               sSql = sSql & "       )"

               If Etabs <> "" AndAlso Etabs <> "0" Then
                   sSql = sSql & " AND HoteSelf.Etab_Id IN (" & sEtabs & ")"
               End If

               ' Union avec Navette si pas trouvé le badge dans les badges principaux
               sSql = sSql & " UNION ALL "
               sSql = sSql & " SELECT DISTINCT HoteSelf.*, TSF_EtabInfos.*, TSF_CarteRemplace.CarteRemplace_Carte "
               sSql = sSql & " FROM HoteSelf"
               sSql = sSql & "   INNER JOIN TSF_Etab ON HoteSelf.Etab_Id = TSF_Etab.Etab_Id "
               sSql = sSql & "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
               sSql = sSql & "   INNER JOIN TSF_CarteRemplace ON TSF_CarteRemplace.Hote_Id = HoteSelf.Hote_Id "
               sSql = sSql & " WHERE CarteRemplace_Carte IN (" & sCartesNum & ")"
               sSql = sSql & "   AND CarteRemplace_DateDebut <= " & Convert.ToDateBDD(Date.Today)
               sSql = sSql & "   AND CarteRemplace_DateFin >= " & Convert.ToDateBDD(Date.Today)
               sSql = sSql & "   AND CarteRemplace_Imprimee"
               sSql = sSql & "   AND ( CarteRemplace_UtiliseAppli IS NULL"
               sSql = sSql & "         OR"
               sSql = sSql & "         ("
               sSql = sSql & "            NOT EXISTS (SELECT *"
               sSql = sSql & "                        FROM TSF_CarteRemplace CR2"
               sSql = sSql & "                        WHERE CR2.CarteRemplace_UtiliseAppli IS NULL"
               sSql = sSql & "                          AND CR2.Hote_Id = TSF_CarteRemplace.Hote_Id"
               sSql = sSql & "                          AND CR2.CarteRemplace_DateDebut <= " & Convert.ToDateBDD(Date.Today)
               sSql = sSql & "                          AND CR2.CarteRemplace_DateFin >= " & Convert.ToDateBDD(Date.Today)
               sSql = sSql & "                          AND CR2.CarteRemplace_Imprimee"
               sSql = sSql & "                       )"
               sSql = sSql & "            AND"
               sSql = sSql & "            CarteRemplace_DateDistrib = (SELECT MAX(CR2.CarteRemplace_DateDistrib)"
               sSql = sSql & "                                         FROM TSF_CarteRemplace CR2"
               sSql = sSql & "                                         WHERE CR2.Hote_Id = TSF_CarteRemplace.Hote_Id"
               sSql = sSql & "                                           AND CR2.CarteRemplace_DateDebut <= " & Convert.ToDateBDD(Date.Today)
               sSql = sSql & "                                           AND CR2.CarteRemplace_DateFin >= " & Convert.ToDateBDD(Date.Today)
               sSql = sSql & "                                           AND CR2.CarteRemplace_Imprimee"
               sSql = sSql & "                                        )"
               sSql = sSql & "         )"
               sSql = sSql & "       )"

               If Etabs <> "" AndAlso Etabs <> "0" Then
                   sSql = sSql & " AND HoteSelf.Etab_Id IN (" & sEtabs & ")"
               End If

               ' Rows are sorted by replacement card, descending. SelectHoteSQL takes the first
               ' row unless that host already passed today.
               sSql = sSql & " ORDER BY CarteRemplace_Carte DESC "
           End If

           ' The full SQL, including the bracketed REMPLACE_CARTE2 token, goes through
           ' Data.ModifRequete_Carte2_Compare8Dernier before it is executed.
           VELRELIA.Global.Data.ModifRequete_Carte2_Compare8Dernier(sSql)

           SelectHoteSQL(sSql)
       End Sub

       ''' <summary>
       ''' Keeps the trimmed entries that parse as Long and keeps their original text, so leading
       ''' zeros survive: " 12, ab ,003" gives "12,003". A null or empty input gives "".
       ''' </summary>
       Private Shared Function ListeNumerique(ByVal sListe As String) As String
           Dim lst As New List(Of String)
           Dim n As Long

           If String.IsNullOrEmpty(sListe) Then
               Return ""
           End If

           For Each s As String In sListe.Split(","c)
               If Long.TryParse(s.Trim(), n) Then
                   lst.Add(s.Trim())
               End If
           Next

           Return String.Join(",", lst)
       End Function

       ''' <summary>
       ''' Lookup by id, without the replacement-card column, so _CarteRemplace_Carte keeps its
       ''' empty default.
       ''' </summary>
       Private Sub SelectHote(ByVal HoteId As Integer)
           Dim sSql As String

           ' PC 49888
           ' pour scan.
           sSql = "SELECT HoteSelf.*, TSF_EtabInfos.* "
           sSql = sSql & " FROM HoteSelf "
           sSql = sSql & " INNER JOIN TSF_Etab ON HoteSelf.Etab_Id = TSF_Etab.Etab_Id "
           sSql = sSql & " INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
           sSql = sSql & " WHERE HoteSelf.Hote_Id = " & HoteId & " "

           SelectHoteSQL(sSql)
       End Sub

       ''' <summary>
       ''' Runs the lookup and copies the chosen row into the fields; the other setup steps depend
       ''' on those fields. No rows leave every field at its default with _Hote_Id 0. A failed query
       ''' shows the error and also skips SelectMessage.
       ''' </summary>
       Private Sub SelectHoteSQL(ByVal sSQL As String)
           Dim oDataSet As New DataSet
           Dim dr As DataRow

           Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

           If Variables.BDD.ExecuteSelect(sSQL, "Liste", oDataSet) = False Then
               MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

           Else
               If oDataSet.Tables.Item(0).Rows.Count > 0 Then
                   dr = oDataSet.Tables.Item(0).Rows(0)

                   ' With several matching rows, if the first host already has a cafeteria passage
                   ' today, the first later host with none is taken; otherwise the first row
                   ' stays.
                   If oDataSet.Tables.Item(0).Rows.Count > 1 Then
                       If Resto.GetNbPassages(dr.Item("Hote_Id"), Acte.Passage_Cafeteria, _Usage, Now.ToShortDateString(), Now.AddDays(1).ToShortDateString(), -1, dr.Item("Hote_Elecom")) > 0 Then
                           Dim i As Integer

                           For i = 1 To oDataSet.Tables.Item(0).Rows.Count - 1
                               If Resto.GetNbPassages(oDataSet.Tables.Item(0).Rows(i).Item("Hote_Id"), Acte.Passage_Cafeteria, _Usage, Now.ToShortDateString(), Now.AddDays(1).ToShortDateString(), -1, oDataSet.Tables.Item(0).Rows(i).Item("Hote_Elecom")) = 0 Then
                                   dr = oDataSet.Tables.Item(0).Rows(i)
                                   Exit For
                               End If
                           Next
                       End If
                   End If

                   ' PC 44776
                   ' Test d'autorisation d'établissement
                   If Autorisation.IsEtabAutorised(dr.Item("Etab_Id")) = False Then
                       _Hote_Id = -1
                       Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
                       Exit Sub
                   End If

                   ' A DBNull in a number column becomes Nothing and so 0, and a date column gets
                   ' the default Date; text columns become empty strings and flags False.
                   _Hote_Id = CType(IIf(IsDBNull(dr.Item("Hote_Id")), Nothing, dr.Item("Hote_Id")), System.Int32)
                   _Hote_TypeHote = CType(IIf(IsDBNull(dr.Item("Hote_EleCom")), Nothing, dr.Item("Hote_EleCom")), TypeHote)
                   _Hote_Mode = CType(IIf(IsDBNull(dr.Item("Hote_Mode")), Nothing, dr.Item("Hote_Mode")), Mode)
                   _Hote_EleNom = CStr(IIf(IsDBNull(dr.Item("Hote_EleNom")), "", dr.Item("Hote_EleNom")))
                   _Hote_ElePre = CStr(IIf(IsDBNull(dr.Item("Hote_ElePre")), "", dr.Item("Hote_ElePre")))
                   _Hote_Sexe = CStr(IIf(IsDBNull(dr.Item("Hote_EleSexe")), "", dr.Item("Hote_EleSexe")))
                   _Hote_Carte = CStr(IIf(IsDBNull(dr.Item("Hote_Carte")), "", dr.Item("Hote_Carte")))
                   _Hote_Carte2 = CStr(IIf(IsDBNull(dr.Item("Hote_Carte2")), "", dr.Item("Hote_Carte2")))
                   ' Only the card queries return this column, so lookup by id leaves the field
                   ' empty.
                   If oDataSet.Tables.Item(0).Columns.Contains("CarteRemplace_Carte") Then
                       _CarteRemplace_Carte = CStr(IIf(IsDBNull(dr.Item("CarteRemplace_Carte")), "", dr.Item("CarteRemplace_Carte")))
                   End If

                   _Hote_Carte_Pass = CBool(IIf(IsDBNull(dr.Item("Hote_Carte_Pass")), False, dr.Item("Hote_Carte_Pass")))
                   _Hote_Cas_Particulier = CBool(IIf(IsDBNull(dr.Item("Hote_Cas_Particulier")), False, dr.Item("Hote_Cas_Particulier")))
                   _Hote_Photo = CType(IIf(IsDBNull(dr.Item("Hote_Photo")), "", dr.Item("Hote_Photo")), System.String)

                   _Hote_Naissance = CType(IIf(IsDBNull(dr.Item("Hote_Naissance")), Nothing, dr.Item("Hote_Naissance")), System.DateTime)

                   _Hote_Fiche_Bloque = CBool(IIf(IsDBNull(dr.Item("Hote_Fiche_Bloque")), False, dr.Item("Hote_Fiche_Bloque")))
                   _Hote_Supprime = CBool(IIf(IsDBNull(dr.Item("Hote_Supprime")), False, dr.Item("Hote_Supprime")))
                   _Hote_Cache = CBool(IIf(IsDBNull(dr.Item("Hote_Cache")), False, dr.Item("Hote_Cache")))

                   _Regime_Id = CType(IIf(IsDBNull(dr.Item("Regime_Id")), Nothing, dr.Item("Regime_Id")), System.Int32)
                   _Regime_Lib = CType(IIf(IsDBNull(dr.Item("Regime_Lib")), "", dr.Item("Regime_Lib")), System.String)
                   _Division_Divcod = CType(IIf(IsDBNull(dr.Item("Division_Divcod")), "", dr.Item("Division_Divcod")), System.String)

                   _Etab_Id = CType(IIf(IsDBNull(dr.Item("Etab_Id")), Nothing, dr.Item("Etab_Id")), System.Int32)

                   _HoteProfil_Cafet = CType(IIf(IsDBNull(dr.Item("HoteProfil_Cafeteria")), Nothing, dr.Item("HoteProfil_Cafeteria")), System.Int32)
                   _HoteProfil_Self = CType(IIf(IsDBNull(dr.Item("HoteProfil_Self")), Nothing, dr.Item("HoteProfil_Self")), System.Int32)
                   _HoteProfil_Forfait_Module = CType(IIf(IsDBNull(dr.Item("HoteProfil_Forfait_Module")), Nothing, dr.Item("HoteProfil_Forfait_Module")), System.Int32)
                   _HoteProfil_Reserve = CType(IIf(IsDBNull(dr.Item("HoteProfil_Reserve")), Nothing, dr.Item("HoteProfil_Reserve")), System.Int32)

                   _Hote_Date_Sortie = CType(IIf(IsDBNull(dr.Item("Hote_Date_Sortie")), Nothing, dr.Item("Hote_Date_Sortie")), System.DateTime)


                   'PC 51792
                   _GestionStock = CBool(Convert.SiDbNull(dr.Item("Config_Stocks"), Convert.RetourDbNull.Faux))
                   _SoldeFidelite = CType(Convert.SiDbNull(dr.Item("HoteInfos_Nb_Points_Fidelite"), Convert.RetourDbNull.Zero), Integer)
                   ' Builds the ticket's establishment block: the name, each non-empty address
                   ' line on its own line, then postcode and town.
                   _Etab_Nom = dr.Item("Etab_Nom").ToString & ControlChars.CrLf
                   If Not IsDBNull(dr.Item("EtabInfos_Adr1")) AndAlso Not dr.Item("EtabInfos_Adr1").ToString.Equals(String.Empty) Then _Etab_Nom &= dr.Item("EtabInfos_Adr1").ToString & ControlChars.CrLf
                   If Not IsDBNull(dr.Item("EtabInfos_Adr2")) AndAlso Not dr.Item("EtabInfos_Adr2").ToString.Equals(String.Empty) Then _Etab_Nom &= dr.Item("EtabInfos_Adr2").ToString & ControlChars.CrLf
                   _Etab_Nom &= dr.Item("EtabInfos_Cp").ToString & " " & dr.Item("EtabInfos_Ville").ToString

                   ' Exploitation profile and reservation config for the host's establishment;
                   ' IsRepasReserv and the forcing checks read them.
                   _ExploitSelf = Variables.ListExploitSelf.Item(_Etab_Id)

                   _ConfigReserv = Variables.ListConfigReserv.Item(CInt(_Etab_Id))

                   ' The self-tariff check runs only when standard trays go to the self account.
                   If Variables.ConfigEVROTEC.Value("bCFTPtStdSelf", False) = True Then
                       TarifDefiniSelf()
                   End If

                   _IsUsePointsFidelite = Variables.ListConfigCafet.Item(_Etab_Id).Config_PointsFidelite
                   _IsUseSol = Variables.ListConfigCafet.Item(_Etab_Id).Config_Synchro_SOL
               End If

               SelectMessage()
           End If

           Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
       End Sub

       ' créer une méthode à part pour éviter des select imbriqués
       Private Sub SelectMessage()
           ' The personal message is shown by default; when the option is off, the message is
           ' cleared without a query.
           If Variables.ConfigEVROTEC.Value("bCFTAfficheMessagePerso", True) = False Then
               _Message_Lib = ""
           Else
               Dim sSql As String = "SELECT TSF_Message.Message_Lib "
               sSql += "FROM TSF_Message "
               sSql += "WHERE TSF_Message.Hote_Id = " & _Hote_Id & " "
               sSql += vbTab & "AND TSF_Message.Message_Aff_Debut <= " & Convert.ToDateBDD(Now.ToString) & " "
               sSql += vbTab & "AND TSF_Message.Message_Aff_Fin >= " & Convert.ToDateBDD(Now.ToString) & " "

               Dim dsMessage As DataSet
               dsMessage = New DataSet

               If Variables.BDD.ExecuteSelect(sSql, "Liste", dsMessage) = False Then
                   MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               Else
                   ' With no message in its display window the text is empty; with several, the
                   ' first row returned is used.
                   If dsMessage.Tables(0).Rows.Count = 0 Then
                       _Message_Lib = ""
                   Else
                       _Message_Lib = dsMessage.Tables(0).Rows(0).Item("Message_Lib")
                   End If
               End If
           End If
       End Sub

       ''' <summary>
       ''' Self account balance at the passage date. When the self and cafeteria accounts are the
       ''' same, the cafeteria balance is reused, including its reprise and self-deletion
       ''' adjustments. The self meal count is derived from that balance.
       ''' </summary>
       Private Sub CalculSoldeArgentSelf()
           'Compter besoin Self
           Dim iCompteId As Integer = 0
           Dim iCompteId7 As Integer = 0

           VELRELIA.Global.Resto.GetCompteSelf(_Hote_TypeHote, _Etab_Id, iCompteId, iCompteId7)

           Dim iBorneSelf As Integer = Variables.ConfigEVROTEC.Value("iCFTPtStdSelfBorne", 1)
           Dim iSoldeArgentSelf As Integer = VELRELIA.Global.Journal.GetSoldeCompte(iCompteId, _Hote_Id, _Date_Passage)

           If _Compte_Id4 = iCompteId Then
               _SoldeArgentSelf = _SoldeArgent
           Else
               _SoldeArgentSelf = iSoldeArgentSelf
           End If

           _SoldeRepasSelf = Resto.GetNbRepas(_Hote_Id, _Hote_TypeHote, Appli.TS_SELF, _Usage, iBorneSelf, 0, _SoldeArgentSelf)
       End Sub

       ''' <summary>
       ''' Computed once per cache cycle. It starts from the account balance, adds the reprise
       ''' amount when the ticket is a reprise, and adds the debit of the self passage that
       ''' DelPassageSelf will delete when that applies. For example, 1000 + 300 reprise + 380
       ''' pending self debit gives 1680.
       ''' </summary>
       Private Function GetSoldeArgent() As Integer
           If Not bSoldeArgent Then
               _SoldeArgent = VELRELIA.Global.Journal.GetSoldeCompte(_Compte_Id4, _Hote_Id)

               If modMain.fMain.ctrlTicket.Reprise Then
                   _SoldeArgent += modMain.fMain.ctrlTicket.RepriseMontant
               End If

               ' PC 48487
               If Variables.ConfigEVROTEC.Value("bCFTDelPassageSelf", False) = True _
                   AndAlso
                   _Usage <> Usage.Consommation_Service_Midi _
                       AndAlso
                       _Compte_Id4 = VELRELIA.Global.Data.GetDefaultCompte(_Etab_Id, VELRELIA.Global.Data.GetCompteAffect(Appli.TS_SELF, _Hote_TypeHote), 4) Then

                   _SoldeArgent += GetMontantEventuelPassageSelfASupprimer()
               End If

               ' The self balance is refreshed in the same cycle, after the cafeteria balance is
               ' final, because CalculSoldeArgentSelf may copy it.
               If Variables.ConfigEVROTEC.Value("bCFTPtStdSelf", False) Then
                   Call CalculSoldeArgentSelf()
               End If

               bSoldeArgent = True
           End If

           Return (_SoldeArgent)
       End Function

       ''' <summary>
       ''' Stores the current conversion of the cached money balance into _SoldePoints, which
       ''' ImprimerTicket formats.
       ''' </summary>
       Private Function GetSoldePoints() As Integer
           _SoldePoints = SoldePoints

           Return _SoldePoints
       End Function

       ''' <summary>
       ''' Floating division rounded to the nearest even integer on return: 150 hundredths of a
       ''' point at a price of 333 gives 499.5, returned as 500.
       ''' </summary>
       Private Function GetPrixRepas() As Integer
           Return (_TotalPoints * _Prix_Montant / 100)
       End Function

       ' PC 48487
       Private Function GetMontantEventuelPassageSelfASupprimer() As Integer
           Dim sSql As String
           Dim oDataSet As New DataSet

           sSql = "  SELECT Journal_Mnt_Debit "
           sSql = sSql & " FROM TSC_Journal"
           sSql = sSql & " WHERE Journal_Num_Serie = ("
           sSql = sSql & "       SELECT Min(Journal_Num_Serie) "
           sSql = sSql & "       FROM TSC_Journal"
           sSql = sSql & "         INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
           sSql = sSql & "       WHERE Hote_Id = " & _Hote_Id
           sSql = sSql & "         AND Journal_Usage = " & _Usage
           sSql = sSql & "         AND Date(Journal_Date_Heure_Action) = " & Convert.ToDateBDD(CStr(_Date_Passage))
           sSql = sSql & "         AND Journal_Acte = " & Acte.Passage_Self
           sSql = sSql & "         AND Journal_Passage_Ok "
           sSql = sSql & "       GROUP BY Journal_Num_Serie Limit 1)"
           sSql = sSql & "   AND Compte_Id = " & _Compte_Id4

           If Variables.BDD.ExecuteSelect(sSql, "PassageSelfADelete", oDataSet, False) = False Then
               MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
           Else
               If oDataSet.Tables.Item(0).Rows.Count > 0 _
                   AndAlso
                   IsDBNull(oDataSet.Tables.Item(0).Rows(0).Item("Journal_Mnt_Debit")) = False Then
                   Return (oDataSet.Tables.Item(0).Rows(0).Item("Journal_Mnt_Debit"))
               End If
           End If

           Return (0)
       End Function

       ''' <summary>
       ''' Processing stages held in the Etape property. The member order sets the numbers, from
       ''' Fiche = 0 to Sauvegarde = 14, so Reservation (13) comes after Fin (12).
       ''' </summary>
       Public Enum EtapeTraitement
           Fiche
           Opposition
           Present
           Prevu
           TarifNonDefini
           Borne
           MultiPassage
           QuotaAvantSaisie
           SoldeAvantSaisie
           Saisie
           SoldeApresSaisie
           QuotaApresSaisie
           Fin
           Reservation
           Sauvegarde
       End Enum


#End Region
   End Class
