' Models one meal passage at a self-service or cafeteria terminal for a single host, found either
' from a card string read by the terminal or from a host identifier. Each constructor stamps the
' passage time and loads the host row through SelectHote and SelectHoteSQL. If a host was found,
' it then loads the establishment settings, the tariff and the pair of accounts used for the
' debit. Callers run the Is... checks, which read those fields; several of them cache database
' results in instance fields until IsRepasReservSurUneBorneASimuler switches terminal and clears
' those caches. SauvePassage or SauveAnomalie writes the outcome to the local database, optionally
' to the server database, and to the meal file, and ImprimerTicket prints from the same fields.
Imports VELRELIA
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.DataClass
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.IO

Public Class PassageSelf
    ''' <summary>
    ''' Processing steps a caller can record through the Etape property; this class only stores the
    ''' value and takes no decision on it.
    ''' </summary>
    Public Enum EtapeTraitement
        Fiche = 0
        LimiteCouvert = 1
        Opposition = 2
        Present = 3
        Prevu = 4
        Borne = 5
        PlageHoraire = 6
        MultiPassage = 7
        Quota = 8
        Reservation = 9
        Solde = 10
        Seuil = 11
        Fin = 12
        Sauvegarde = 13
    End Enum
    ''' <summary>
    ''' Meal service of this passage; it goes to every tariff, quota, passage-count and save call,
    ''' and its integer value is also the bit index tested in the reservation configuration.
    ''' </summary>
    Private _Usage As Usage

    ''' <summary>
    ''' Birth date plus the blocked, deleted and hidden flags copied from the host row;
    ''' IsAnniversaire and IsFicheValide pass them on, and nothing else in the class reads them.
    ''' </summary>
    Private _Hote_Naissance As Date
    Private _Hote_Fiche_Bloque As Boolean
    Private _Hote_Supprime As Boolean
    Private _Hote_Cache As Boolean

    ''' <summary>
    ''' Tariff number, label and amount filled by GetTarif in the constructors and again when a
    ''' simulated terminal is chosen; a tariff number of 0 makes both terminal-authorisation checks
    ''' fail, except on a package day.
    ''' </summary>
    Private _Tarif_Num_Tarif As Integer
    Private _Tarif_Lib As String
    Private _Prix_Montant As Integer
    Private _Regime_Id As Integer
    ''' <summary>
    ''' Account pair filled by GetCompteSelf or GetCompteCafet. GetSoldeArgent reads the balance of
    ''' _Compte_Id4. SauvePassage refuses to save when the two are equal, which includes both still
    ''' being 0.
    ''' </summary>
    Private _Compte_Id4 As Integer
    Private _Compte_Id7 As Integer

    ''' <summary>
    ''' Each flag records whether the field after it holds a loaded value; clearing the flag makes
    ''' the next getter reload from the database.
    ''' </summary>
    Private bSoldeArgent As Boolean
    Private _SoldeArgent As Integer = 0
    Private bSoldeRepas As Boolean
    Private _SoldeRepas As Integer = 0
    ''' <summary>
    ''' Assigned only through the GetNbRepas call in GetSoldeRepas and exposed read-only.
    ''' </summary>
    Private _SoldeReliquat As Integer
    ''' <summary>
    ''' Cached meal price. 0 (Nothing for an Integer) means not loaded, so a real price of 0 is
    ''' fetched again on every GetPrixRepas call.
    ''' </summary>
    Private _PrixRepas As Integer
    ''' <summary>
    ''' Price recorded by the last SauvePassage, taken from the cache or freshly computed when the
    ''' cash application is active.
    ''' </summary>
    Private _PrixDernierRepas As Integer
    ''' <summary>
    ''' Card expiry date; stays Nothing (Date.MinValue) when the host row has no value, and
    ''' IsCarteValide compares it with the passage date.
    ''' </summary>
    Private _Hote_Carte_Expiration As Date = Nothing
    ''' <summary>
    ''' Matched against CarteRemplace_Imprimee in the card queries, so it must be set before
    ''' SelectHote runs; the host-id constructor leaves it False.
    ''' </summary>
    Private _TicketRemplaceImprime As Boolean = False
    ''' <summary>
    ''' Reservation configuration of the host's establishment; IsRepasReserv tests its Config_Active
    ''' bits with the usage number.
    ''' </summary>
    Private _ConfigReserv As RSV_Config


    Private aResult As IAsyncResult
    Private sampleDelegate As SampSyncSqrDelegate


    Delegate Function SampSyncSqrDelegate(ByVal CompteId4 As Integer, ByVal HoteId As Integer) As Integer


    ''' <summary>
    ''' Card-based constructor without the printed-replacement flag; it delegates with False, so
    ''' only replacement cards stored as not printed can match.
    ''' </summary>
    Public Sub New(ByVal CarteS As String, ByVal Etabs As String, ByVal Usage As Usage, ByVal PIC As DriverPIC.CartePIC)
        Me.New(CarteS, Etabs, Usage, PIC, False)
    End Sub
    ''' <summary>
    ''' Order matters: _Usage, _PicUsed, _Borne and _TicketRemplaceImprime must be set before
    ''' SelectHote, because the card queries, the multi-row passage counts and SetDroitsPassage read
    ''' them. Settings, tariff and accounts load only when a host id other than 0 was found. An
    ''' unknown card therefore leaves the accounts at their defaults, and SauvePassage would stop on
    ''' the equal accounts.
    ''' </summary>
    Public Sub New(ByVal CarteS As String, ByVal Etabs As String, ByVal Usage As Usage, ByVal PIC As DriverPIC.CartePIC, ByVal bTicketRemplaceImprime As Boolean)
        _Usage = Usage
        _PicUsed = PIC
        ' In test mode the passage time comes from the shared modMain.datePassage. Otherwise the
        ' current time is taken and written back there, keeping the shared value equal to the
        ' latest passage time.
        If LigneDeCmd.ModeTest Then
            _Date_Passage = modMain.datePassage
        Else
            _Date_Passage = Date.Now
            modMain.datePassage = Date.Now
        End If
        ' _Borne starts as the physical terminal number; IsRepasReservSurUneBorneASimuler may
        ' later replace it with a simulated terminal, while _PicUsed.Borne stays unchanged.
        _Borne = _PicUsed.Borne

        _TicketRemplaceImprime = bTicketRemplaceImprime
        _CtrlPassage = HtCtrlAff(_PicUsed.Borne)
        SelectHote(CarteS, Etabs)
        If _Hote_Id <> 0 Then
            ' The symbol is prefixed with a space so it can be appended directly after an amount.
            _Monnaie = " " & Environnement.Environnement.GetCurrencySymbol
            _ExploitSelf = ListExploitSelf(_Etab_Id)
            _ConfigReserv = ListConfigReserv(_Etab_Id)
            VELRELIA.Global.Data.GetTarif(_Hote_Id, getAppli(), _Usage, _Borne, _Tarif_Num_Tarif, _Tarif_Lib, _Prix_Montant)
            ' getAppli maps application 22 to Appli.Cafeteria, so the cafeteria accounts are
            ' loaded for it; every other application uses the self accounts.
            If _PicUsed.Application = 22 Then
                Resto.GetCompteCafet(_Hote_TypeHote, _Etab_Id, _Compte_Id4, _Compte_Id7)
            Else
                Resto.GetCompteSelf(_Hote_TypeHote, _Etab_Id, _Compte_Id4, _Compte_Id7)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Host-id constructor. It follows the same sequence as the card constructor, but selects by
    ''' Hote_Id with no establishment filter and no replacement-card join.
    ''' </summary>
    Public Sub New(ByVal HoteId As Integer, ByVal Usage As Usage, ByVal PIC As DriverPIC.CartePIC)
        _Usage = Usage
        _PicUsed = PIC
        If LigneDeCmd.ModeTest Then
            _Date_Passage = modMain.datePassage
        Else
            _Date_Passage = Date.Now
            modMain.datePassage = Date.Now
        End If
        _Borne = _PicUsed.Borne
        _CtrlPassage = HtCtrlAff(_PicUsed.Borne)
        SelectHote(HoteId)
        If _Hote_Id <> 0 Then
            _Monnaie = " " & Environnement.Environnement.GetCurrencySymbol
            _ExploitSelf = ListExploitSelf(_Etab_Id)
            _ConfigReserv = ListConfigReserv(_Etab_Id)
            VELRELIA.Global.Data.GetTarif(_Hote_Id, getAppli(), _Usage, _Borne, _Tarif_Num_Tarif, _Tarif_Lib, _Prix_Montant)
            If _PicUsed.Application = 22 Then
                Resto.GetCompteCafet(_Hote_TypeHote, _Etab_Id, _Compte_Id4, _Compte_Id7)
            Else
                Resto.GetCompteSelf(_Hote_TypeHote, _Etab_Id, _Compte_Id4, _Compte_Id7)
            End If
        End If
    End Sub

    Public ReadOnly Property DatePassage() As Date
        Get
            Return _Date_Passage
        End Get
    End Property
    Public ReadOnly Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
    End Property
    Public ReadOnly Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
    End Property
    Public ReadOnly Property Hote_EleCom() As TypeHote
        Get
            Return _Hote_TypeHote
        End Get
    End Property
    Public ReadOnly Property Hote_EleNom() As String
        Get
            Return _Hote_EleNom
        End Get
    End Property
    Public ReadOnly Property Hote_ElePre() As String
        Get
            Return _Hote_ElePre
        End Get
    End Property
    Public ReadOnly Property Hote_Sexe() As String
        Get
            Return _Hote_Sexe
        End Get
    End Property
    Public ReadOnly Property Hote_Carte() As String
        Get
            Return _Hote_Carte
        End Get
    End Property
    Public ReadOnly Property Hote_Carte2() As String
        Get
            Return _Hote_Carte2
        End Get
    End Property
    Public ReadOnly Property CarteRemplace_Carte() As String
        Get
            Return _CarteRemplace_Carte
        End Get
    End Property
    Public ReadOnly Property Hote_Mode() As Mode
        Get
            Return _Hote_Mode
        End Get
    End Property
    Public ReadOnly Property HoteProfil_Self() As Integer
        Get
            Return _HoteProfil_Self
        End Get
    End Property
    Public ReadOnly Property HoteProfil_Cafeteria() As Integer
        Get
            Return _HoteProfil_Cafeteria
        End Get
    End Property
    Public ReadOnly Property ExploitSelf() As TSF_ExploitSelf
        Get
            Return _ExploitSelf
        End Get
    End Property
    Public ReadOnly Property HoteProfil_Forfait_Module() As Integer
        Get
            Return _HoteProfil_Forfait_Module
        End Get
    End Property
    Public ReadOnly Property HoteProfil_Reserve() As Integer
        Get
            Return _HoteProfil_Reserve
        End Get
    End Property
    Public ReadOnly Property Hote_Carte_Pass() As Boolean
        Get
            Return _Hote_Carte_Pass
        End Get
    End Property
    Public ReadOnly Property Hote_Cas_Particulier() As Boolean
        Get
            Return _Hote_Cas_Particulier
        End Get
    End Property
    Public ReadOnly Property Hote_Photo() As String
        Get
            Return _Hote_Photo
        End Get
    End Property
    ''' <summary>
    ''' Flag 19 of ExploitSelf_Autorisations bypasses the check and reports the meal as planned;
    ''' otherwise it returns the value stored at host selection, with no new query.
    ''' </summary>
    Public ReadOnly Property IsRepasPrevu() As Boolean
        Get
            If IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 19) Then
                Return True
            Else
                Return _IsRepasPrevu
            End If
        End Get
    End Property
    ''' <summary>
    ''' Cached variant of IsBorneAutorisee2. On a package day (IsJourForfait) only the stored
    ''' terminal right counts. On other days a tariff number of 0 also refuses: tariff 0 with a
    ''' stored right of True gives False.
    ''' </summary>
    Public ReadOnly Property IsBorneAutorisee() As Boolean
        Get
            If IsJourForfait() Then
                Return _IsBorneAutorisee
            Else
                Return _Tarif_Num_Tarif <> 0 AndAlso _IsBorneAutorisee
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same flag-19 bypass as IsRepasPrevu, falling back to the time-slot right stored at host
    ''' selection.
    ''' </summary>
    Public ReadOnly Property IsInPlageHoraire() As Boolean
        Get
            If IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 19) Then
                Return True
            Else
                Return _IsInPlageHoraire
            End If
        End Get
    End Property
    Public ReadOnly Property Regime_Lib() As String
        Get
            Return _Regime_Lib
        End Get
    End Property
    Public ReadOnly Property Division_Divcod() As String
        Get
            Return _Division_Divcod
        End Get
    End Property
    Public ReadOnly Property Etab_Nom() As String
        Get
            Return _Etab_Nom
        End Get
    End Property
    Public ReadOnly Property ErreurSauvegarde() As Boolean
        Get
            Return _ErreurSauvegarde
        End Get
    End Property
    Public ReadOnly Property Message_Lib() As String
        Get
            Return _Message_Lib
        End Get
    End Property
    Public ReadOnly Property Hote_Date_Sortie() As Date
        Get
            Return _Hote_Date_Sortie
        End Get
    End Property
    ''' <summary>
    ''' Goes through GetSoldeArgent: the first read queries the account and adds the unused help
    ''' amounts, and later reads return the cached figure.
    ''' </summary>
    Public ReadOnly Property SoldeArgent() As Integer
        Get
            Return GetSoldeArgent()
        End Get
    End Property
    ''' <summary>
    ''' Goes through GetSoldeRepas, which queries again on every read while the cash application is
    ''' active.
    ''' </summary>
    Public ReadOnly Property SoldeRepas() As Integer
        Get
            Return GetSoldeRepas()
        End Get
    End Property
    Public Property NewSoldeArgent() As String
        Get
            Return _NewSoldeArgent
        End Get
        Set(ByVal Value As String)
            _NewSoldeArgent = Value
        End Set
    End Property
    Public Property MntEncaissAttente() As Integer
        Get
            Return _MntEncaissAttente
        End Get
        Set(ByVal Value As Integer)
            _MntEncaissAttente = Value
        End Set
    End Property
    Public Property NewSoldeRepas() As String
        Get
            Return _NewSoldeRepas
        End Get
        Set(ByVal Value As String)
            _NewSoldeRepas = Value
        End Set
    End Property
    Public ReadOnly Property PrixDernierRepas() As Integer
        Get
            Return _PrixDernierRepas
        End Get
    End Property
    ''' <summary>
    ''' Goes through GetPrixRepas, so the price is fetched lazily and refreshed on each read while
    ''' the cash application is active.
    ''' </summary>
    Public ReadOnly Property PrixRepas() As Integer
        Get
            Return GetPrixRepas()
        End Get
    End Property
    Public ReadOnly Property PicUsed() As DriverPIC.CartePIC
        Get
            Return _PicUsed
        End Get
    End Property
    ''' <summary>
    ''' Anomaly codes gathered by the caller. Each element must convert with CInt, because
    ''' IsSoldeSuffisant, SauvePassage and SauveAnomalie encode them into one Long bit mask.
    ''' </summary>
    Public Property ListeAnomalie() As ArrayList
        Get
            Return _ListeAnomalie
        End Get
        Set(ByVal Value As ArrayList)
            _ListeAnomalie = Value
        End Set
    End Property
    ''' <summary>
    ''' IsRepasReserv also sets this when it finds a reservation, to the inverse of flag 34.
    ''' </summary>
    Public Property RepasReserve() As Boolean
        Get
            Return _RepasReserve
        End Get
        Set(ByVal Value As Boolean)
            _RepasReserve = Value
        End Set
    End Property
    Public ReadOnly Property SoldeReliquat() As Integer
        Get
            Return _SoldeReliquat
        End Get
    End Property
    Public ReadOnly Property TicketRemplaceImprime() As Boolean
        Get
            Return _TicketRemplaceImprime
        End Get
    End Property
    ''' <summary>
    ''' Filled in the constructors from HtCtrlAff for the physical terminal; callers may replace it
    ''' through the setter.
    ''' </summary>
    Public Property CtrlPassage() As TS_PassageHote
        Get
            Return _CtrlPassage
        End Get
        Set(ByVal Value As TS_PassageHote)
            _CtrlPassage = Value
        End Set
    End Property
    Public Property Etape() As EtapeTraitement
        Get
            Return _Etape
        End Get
        Set(ByVal Value As EtapeTraitement)
            _Etape = Value
        End Set
    End Property
    Public ReadOnly Property Monnaie() As String
        Get
            Return _Monnaie
        End Get
    End Property
    Public ReadOnly Property Borne() As Integer
        Get
            Return _Borne
        End Get
    End Property
#Region " Functions - Controls "

    ''' <summary>
    ''' -1 means not counted yet; once computed, the count is kept for the life of the instance,
    ''' even if _Borne changes later.
    ''' </summary>
    Private _iNbPassagesHote As Integer = -1
    ''' <summary>
    ''' Counts the host's passages from midnight of the passage date to midnight of the next day: a
    ''' passage at 12:05 counts from 00:00 that day to 00:00 the next. The self count uses
    ''' UsageActuel. The cafeteria count, added only when the cafeteria application is active, uses
    ''' this instance's _Usage.
    ''' </summary>
    Public Function GetNbPassagesHote() As Integer
        If _iNbPassagesHote = -1 Then
            _iNbPassagesHote = Resto.GetNbPassages(_Hote_Id, Acte.Passage, UsageActuel, CDate(_Date_Passage.ToShortDateString), CDate(_Date_Passage.AddDays(1).ToShortDateString))
            If ListAppli(Appli.Cafeteria).IsActivate Then
                Dim iNbPassage_Serie As Integer = Resto.GetNbPassages(_Hote_Id, Acte.PassageCafet, _Usage, CDate(_Date_Passage.ToShortDateString), CDate(_Date_Passage.AddDays(1).ToShortDateString), -1, _Hote_TypeHote, True)
                _iNbPassagesHote += iNbPassage_Serie
            End If
        End If
        Return _iNbPassagesHote
    End Function
    ''' <summary>
    ''' CInt fails on an empty or non-numeric replacement card, and any exception is swallowed, so
    ''' the caller gets "???" instead of an error.
    ''' </summary>
    Public Function GetNomPrenomParrain() As String
        'On essaie de récupérer le nom prénom du détenteur de la carte
        Try
            Return VELRELIA.Global.Data.GetNomPrenomDetenteurCarte(CInt(_CarteRemplace_Carte))
        Catch
        End Try
        Return "???"
    End Function
    Public Function IsAnniversaire() As Boolean
        Return VELRELIA.Global.Data.IsAnniversaire(_Hote_Naissance)
    End Function
    ''' <summary>
    ''' The pre-control count is gathered only for applications 19 and 22. On the cafeteria, a snack
    ''' usage (Gouter) is never a multi-passage anomaly; otherwise any cafeteria passage or
    ''' pre-control count is one, so 0 journal passages plus 1 pre-control gives True. Other
    ''' applications hand the pre-control figure plus GetNbPassagesHote, with the host profile and
    ''' settings, to IsAnomaliePassageMultiple2.
    ''' </summary>
    Public Function IsAnomaliePassageMultiple() As Boolean
        Dim iNbPassage_Multiple As Integer = 0
        Dim iPassageIndice As Integer = 0
        If PicUsed.Application = 19 OrElse PicUsed.Application = 22 Then
            PassagePreControl(iNbPassage_Multiple, iPassageIndice, Hote_Id, False)
        End If
        If PicUsed.Application = 22 Then
            If _Usage = Usage.Gouter Then Return False
            Dim iNbPassagePrevus As Integer = Resto.GetNbPassages(_Hote_Id, Acte.PassageCafet, _Usage, CDate(_Date_Passage.ToShortDateString), CDate(_Date_Passage.AddDays(1).ToShortDateString), -1, _Hote_TypeHote, True)
            Return (iNbPassagePrevus + iNbPassage_Multiple) > 0
        Else
            Return Resto.IsAnomaliePassageMultiple2(_Hote_Id, _Hote_TypeHote, _Hote_Mode, _HoteProfil_Self, _Date_Passage, _Usage, _ExploitSelf, _HoteProfil_Forfait_Module, iNbPassage_Multiple + GetNbPassagesHote)
        End If
    End Function
    ''' <summary>
    ''' Live variant of the IsBorneAutorisee property. It queries the terminal right with the
    ''' current week setting instead of using the value cached at host selection, and applies the
    ''' same tariff-0 rule outside package days.
    ''' </summary>
    Public Function IsBorneAutorisee2() As Boolean
        If IsJourForfait() Then
            Return Resto.IsBorneAutorisee(Hote_Id, _Date_Passage, getAppli(), _Usage, Borne, ConfigGeneral.Config_Semaine_Actuel)
        Else
            Return _Tarif_Num_Tarif <> 0 AndAlso Resto.IsBorneAutorisee(Hote_Id, _Date_Passage, getAppli(), _Usage, Borne, ConfigGeneral.Config_Semaine_Actuel)
        End If
    End Function
    ''' <summary>
    ''' A limit of 0 or less disables the check. While _Borne is still the physical terminal, that
    ''' terminal's in-memory meal total is used; after a switch to a simulated terminal, the total
    ''' is read from the journal. A limit of 200 with 200 meals served gives True.
    ''' </summary>
    Public Function IsLimiteCouvert() As Boolean
        Dim CouvertLimit As Integer = CInt(HtLimiteCouvert(_Borne))
        If CouvertLimit > 0 Then
            Dim iTotalRepas As Integer
            If _Borne = _PicUsed.Borne Then
                iTotalRepas = BorneSelf(_PicUsed.Borne).TotalRepas
            Else
                iTotalRepas = Resto.GetTotalRepas(_Date_Passage, Acte.Passage, UsageActuel, _Borne)
            End If
            Return iTotalRepas >= CouvertLimit
        End If
        Return False
    End Function
    Public Function IsFicheValide() As Boolean
        Return VELRELIA.Global.Data.IsFicheValide(_Hote_Fiche_Bloque, _Hote_Supprime, _Hote_Cache)
    End Function
    ''' <summary>
    ''' A host with no expiry in its row is passed as Date.MinValue.
    ''' </summary>
    Public Function IsCarteValide() As Boolean
        Return VELRELIA.Global.Data.IsCarteValide(_Hote_Carte_Expiration, _Date_Passage)
    End Function
    Public Function HasCarteRemplaceValide() As Boolean
        Return VELRELIA.Global.Data.HasCarteRemplaceValide(_Hote_Id, _Date_Passage)
    End Function
    ''' <summary>
    ''' Flag 18 of ExploitSelf_Autorisations disables the opposition check; in that case sRaison is
    ''' left as the caller passed it.
    ''' </summary>
    Public Function IsInOpposition(ByRef sRaison As String) As Boolean
        If IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 18) Then
            Return False
        Else
            Return VELRELIA.Global.Data.IsInOpposition(_Hote_Id, _Date_Passage, getAppli(), _Usage, _Borne, sRaison)
        End If
    End Function
    ''' <summary>
    ''' True for Dinner mode, or for Program mode on a day whose bit in the package module is clear.
    ''' The bit index is DayOfWeek + 1, so Sunday tests bit 1 and Monday bit 2: a Program host on a
    ''' Monday with bit 2 clear is on a package day.
    ''' </summary>
    Public Function IsJourForfait() As Boolean
        If _Hote_Mode = Mode.Dinner Or (_Hote_Mode = Mode.Program And Not IsBitTrue(_HoteProfil_Forfait_Module, _Date_Passage.DayOfWeek + 1)) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Live variant of the IsInPlageHoraire property, with the same flag-19 bypass; otherwise it
    ''' queries the time slot for the current, possibly simulated, terminal.
    ''' </summary>
    Public Function IsInPlageHoraire2() As Boolean
        If IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 19) Then
            Return True
        Else
            Return Resto.IsInPlageHoraire(_Hote_Id, _Date_Passage, getAppli(), _Usage, _Borne, -1)
        End If
    End Function
    ''' <summary>
    ''' True when this passage's terminal, possibly a simulated one, equals the configured
    ''' replacement terminal; when the setting is absent, the default 0 is compared.
    ''' </summary>
    Public Function IsPassageBorneRemplacement() As Boolean
        Return _Borne = ConfigEVROTEC.Value("iSelfBorneRemplacement", 0)
    End Function
    Public Function IsPresent() As Boolean
        Return VELRELIA.Global.Data.IsPresent(_Hote_Id, _Hote_Date_Sortie, _Etab_Id, _Date_Passage)
    End Function
    ''' <summary>
    ''' Pre-control figures are collected only for applications 19 and 22; for the others both stay
    ''' 0. The last argument is the pre-control index plus the meal price from GetPrixRepas, so this
    ''' check can trigger the price query.
    ''' </summary>
    Public Function IsQuotaOK() As Boolean
        Dim iNbPassage_Multiple As Integer = 0
        Dim iPassageIndice As Integer = 0
        If PicUsed.Application = 19 OrElse PicUsed.Application = 22 Then
            PassagePreControl(iNbPassage_Multiple, iPassageIndice, Hote_Id, False)
        End If
        Return Journal.IsQuotaOK(_Hote_Id, _Date_Passage, getAppli(), _Usage, _Borne, iNbPassage_Multiple, iPassageIndice + GetPrixRepas)
    End Function
    ''' <summary>
    ''' Live variant of the IsRepasPrevu property. Unless flag 19 bypasses it, it queries with
    ''' Appli.Cafeteria for application 22 and Appli.Self otherwise.
    ''' </summary>
    Public Function IsRepasPrevu2() As Boolean
        If IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 19) Then
            Return True
        Else
            Return Resto.IsRepasPrevu(_Hote_Id, _Date_Passage, _Usage, _Borne, ConfigGeneral.Config_Semaine_Actuel, IIf(PicUsed.Application = 22, Appli.Cafeteria, Appli.Self))
        End If
    End Function
    ''' <summary>
    ''' Checks the reservation against the physical terminal, never against a simulated _Borne.
    ''' </summary>
    Public Function IsRepasReserv() As Boolean
        Return IsRepasReserv(_PicUsed.Borne)
    End Function
    ''' <summary>
    ''' Returns True, meaning no reservation is required, whenever a precondition fails: reservation
    ''' application inactive or cafeteria terminal, usage bit off in Config_Active, reservation not
    ''' active for the host profile on that date, or flag 17 set. IgnorerReserv or a dispensed
    ''' profile also passes. Otherwise a reservation is looked up, under Appli.Self, for the given
    ''' terminal; finding one also sets _RepasReserve, True unless flag 34 is set.
    ''' </summary>
    Public Function IsRepasReserv(ByVal iBorne As Integer) As Boolean
        If ListAppli(Appli.Reservation).IsActivate And (_PicUsed.Application <> 22) Then
            If IsBitTrue(_ConfigReserv.Config_Active, _Usage) Then
                If Reserv.IsReservActive(_Etab_Id, _Hote_TypeHote, _Hote_Mode, _HoteProfil_Forfait_Module, _Date_Passage) Then
                    If Not IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 17) Then
                        If IgnorerReserv OrElse Reserv.IsReservDispense(_HoteProfil_Reserve) Then
                            Return True
                        Else
                            If Reserv.IsRepasReserv(_Hote_Id, _Date_Passage, Appli.Self, _Usage, iBorne) Then
                                _RepasReserve = Not IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 34)
                                Return True
                            Else
                                Return False
                            End If
                        End If
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' The setting key carries the physical terminal on two digits: terminal 3 reads
    ''' iSelfSimulationBorne_03. Terminals after the physical one, up to 15, are scanned in order.
    ''' The first one whose bit is set and whose IsRepasReserv passes becomes _Borne. Since
    ''' IsRepasReserv also passes when no reservation is required, that can simply be the first
    ''' flagged terminal. The tariff is then reloaded and the money, meal and price caches are
    ''' cleared.
    ''' </summary>
    Public Function IsRepasReservSurUneBorneASimuler() As Boolean
        Dim iBorneASimuler As Integer = ConfigEVROTEC.Value("iSelfSimulationBorne_" & String.Format("{0:00}", _PicUsed.Borne), 0)
        For iBorne As Integer = _PicUsed.Borne + 1 To 15
            If IsBitTrue(iBorneASimuler, iBorne) Then
                If IsRepasReserv(iBorne) Then
                    _Borne = iBorne
                    VELRELIA.Global.Data.GetTarif(_Hote_Id, getAppli(), _Usage, _Borne, _Tarif_Num_Tarif, _Tarif_Lib, _Prix_Montant)
                    bSoldeArgent = False
                    bSoldeRepas = False
                    _PrixRepas = Nothing
                    Return True
                End If
            End If
        Next iBorne
        Return False
    End Function
    ''' <summary>
    ''' Decides whether the host can pay for this meal. On the cafeteria (application 22), profile
    ''' bit 3 makes it free; otherwise any positive balance is enough. For other applications, the
    ''' price plus the surcharges for the listed anomalies is compared with the balance. The check
    ''' passes when that total is 0 or when self profile bit 6 is set.
    ''' </summary>
    Public Function IsSoldeSuffisant() As Boolean
        Select Case PicUsed.Application
            Case 22
                If IsBitTrue(HoteProfil_Cafeteria, 3) Then   'Gratuite ?
                    Return True
                Else
                    Dim SoldeArgent As Integer = GetSoldeArgent()
                    Return SoldeArgent > 0
                End If
            Case Else
                Dim SoldeArgent As Integer = GetSoldeArgent()
                Dim PrixRepas As Integer = GetPrixRepas()

                'Calcul du montant des majorations
                If _ListeAnomalie.Count > 0 Then
                    Dim TotalAno As Long = 0
                    For i As Integer = 0 To _ListeAnomalie.Count - 1
                        TotalAno += EncodeToBit(CInt(_ListeAnomalie(i)))
                    Next i
                    Dim iMontantMajoration As Integer = VELRELIA.Global.Data.GetMontantMajorations(_Hote_Id, _Usage, PrixRepas, _Date_Passage, TotalAno)
                    PrixRepas += iMontantMajoration
                End If

                If PrixRepas = 0 Then
                    Return True
                Else
                    ' NbRepasNeg is the price multiplier the balance must reach: 1 minus the
                    ' number of negative meals allowed for the host type. A pupil with 2 allowed
                    ' and a price of 350 gives 1 - 2 = -1, so a balance of -350 still passes. With
                    ' 0 allowed, the balance must be at least 350. A host type outside the three
                    ' cases keeps 1.
                    Dim NbRepasNeg As Integer = 1
                    Dim TweakNegEnable As Boolean = False
                    Select Case _Hote_TypeHote
                        Case TypeHote.Eleve
                            NbRepasNeg -= _ExploitSelf.ExploitSelf_NbRepasNeg_Elv
                            TweakNegEnable = (_ExploitSelf.ExploitSelf_NbRepasNeg_Elv > 0)
                        Case TypeHote.Commensal
                            NbRepasNeg -= _ExploitSelf.ExploitSelf_NbRepasNeg_Com
                            TweakNegEnable = (_ExploitSelf.ExploitSelf_NbRepasNeg_Com > 0)
                        Case TypeHote.Stagiaire
                            NbRepasNeg -= _ExploitSelf.ExploitSelf_NbRepasNeg_Stg
                            TweakNegEnable = (_ExploitSelf.ExploitSelf_NbRepasNeg_Stg > 0)
                    End Select
                    If IsBitTrue(HoteProfil_Self, 6) Then    'Gratuite ?
                        Return True
                    Else
                        ' When the type's setting is not positive, the multiplier is forced back
                        ' to 1. This includes a negative setting, which would otherwise have
                        ' raised it above 1.
                        NbRepasNeg = IIf(TweakNegEnable, NbRepasNeg, 1)
                        Return SoldeArgent >= (PrixRepas * NbRepasNeg)
                    End If
                End If
        End Select
    End Function
    ''' <summary>
    ''' Maps each anomaly, per host type, to the ExploitSelf_Autorisations flag that lets it be
    ''' forced. Confirmation is never forcible, and for pupils neither is Gratuite. For Autorise,
    ''' the flag differs between package days and other days. Any anomaly or host type not listed
    ''' falls through to True.
    ''' </summary>
    Public Function IsAnomalieForcable(ByVal anomalie As Anomalie) As Boolean
        Select Case _Hote_TypeHote
            Case TypeHote.Eleve
                Select Case anomalie
                    Case Anomalie.Confirmation : Return False
                    Case Anomalie.Gratuite : Return False
                    Case Anomalie.Majoration_3 : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 15)
                    Case Anomalie.Majoration_1, Anomalie.Majoration_2 : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 5)
                    Case Anomalie.Majoration_Fixe : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 31)
                    Case Anomalie.Majoration_Montant_Max : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 11)
                    Case Anomalie.Majoration_Nombre_Max_Sur_Periode : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 13)
                    Case Anomalie.Majoration_Paliers : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 28)
                    Case Anomalie.Eleve_Non_Present : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 7)
                    Case Anomalie.Personnel_Non_Autorise : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 9)
                    Case Anomalie.Autorise
                        If IsJourForfait() Then
                            Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 2)
                        Else
                            Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 1)
                        End If
                End Select
            Case TypeHote.Commensal
                Select Case anomalie
                    Case Anomalie.Confirmation : Return False
                    Case Anomalie.Majoration_3 : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 16)
                    Case Anomalie.Majoration_1, Anomalie.Majoration_2 : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 6)
                    Case Anomalie.Majoration_Fixe : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 32)
                    Case Anomalie.Majoration_Montant_Max : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 12)
                    Case Anomalie.Majoration_Nombre_Max_Sur_Periode : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 14)
                    Case Anomalie.Majoration_Paliers : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 29)
                    Case Anomalie.Eleve_Non_Present : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 8)
                    Case Anomalie.Personnel_Non_Autorise : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 10)
                    Case Anomalie.Autorise
                        If IsJourForfait() Then
                            Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 4)
                        Else
                            Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 3)
                        End If
                End Select
            Case TypeHote.Stagiaire
                Select Case anomalie
                    Case Anomalie.Confirmation : Return False
                    Case Anomalie.Majoration_3 : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 27)
                    Case Anomalie.Majoration_1, Anomalie.Majoration_2 : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 22)
                    Case Anomalie.Majoration_Fixe : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 33)
                    Case Anomalie.Majoration_Montant_Max : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 25)
                    Case Anomalie.Majoration_Nombre_Max_Sur_Periode : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 26)
                    Case Anomalie.Majoration_Paliers : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 30)
                    Case Anomalie.Eleve_Non_Present : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 23)
                    Case Anomalie.Personnel_Non_Autorise : Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 24)
                    Case Anomalie.Autorise
                        If IsJourForfait() Then
                            Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 21)
                        Else
                            Return IsBitTrue(_ExploitSelf.ExploitSelf_Autorisations, 20)
                        End If
                End Select
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Looks up the host's surcharges that are marked to auto-force a self anomaly. If one maps to
    ''' iAno through GetAnomalie, the result is whether that anomaly is forcible for the host type.
    ''' No match gives False; so does a query error, after its message box.
    ''' </summary>
    Public Function IsAnomalieAutoForceeParMajoration(ByVal iAno As Anomalie) As Boolean
        Dim sSQL As String = "SELECT TSC_Majoration.Majoration_Objet "
        sSQL += " FROM TSC_HoteMajoration "
        sSQL += "   LEFT JOIN TSC_Majoration ON TSC_HoteMajoration.Majoration_Id = TSC_Majoration.Majoration_Id"
        sSQL += " WHERE Hote_Id = " & _Hote_Id
        sSQL += "   AND TSC_Majoration.Majoration_AutoForcer_Anomalie_Self = True "
        Dim ds As New DataSet
        If Not BDD.ExecuteSelect(sSQL, "MajoAutoForcee", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            If ds.Tables("MajoAutoForcee").Rows.Count > 0 Then
                For Each dr As DataRow In ds.Tables("MajoAutoForcee").Rows
                    If VELRELIA.Global.Data.GetAnomalie(CType(CInt(dr("Majoration_Objet")), Majoration)) = iAno Then Return IsAnomalieForcable(iAno)
                Next
            End If
            Return False
        End If
    End Function
    ''' <summary>
    ''' Writes the passage. It stops with _ErreurSauvegarde when both accounts are equal, and does
    ''' nothing in test mode. A local transaction is opened with BEGIN before any write. Without
    ''' semi-real-time, the passage goes to the local base and is committed at once. With it, the
    ''' server base is written first when reachable, then the local save follows with flag False
    ''' after a server success and True otherwise. Replacement-card marking, the meal file,
    ''' pre-control cleanup and the display update come last.
    ''' </summary>
    Public Sub SauvePassage()
        If _Compte_Id4 = _Compte_Id7 Then
            _ErreurSauvegarde = True    'Il semblerait que l'on n'ait pas trouvé les bons comptes !
            Exit Sub
        End If

        If LigneDeCmd.ModeTest Then Exit Sub
        Dim bErreurConnexion As Boolean = False
        Try
            If Not BDD.Open Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                _ErreurSauvegarde = True
                Exit Sub
            End If
            If Not BDD.ExecuteCommand("BEGIN", False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                _ErreurSauvegarde = True
                Exit Sub
            End If
            ' Set only once the transaction has begun, so the exception handler rolls back only a
            ' transaction that exists; it is cleared again after the final commit.
            bErreurConnexion = True

            'Depuis la 3.1, les anomalies sont stockées sous forme de bits additionnés et encodés dans un Long
            Dim iListAnomalie As Long = EncodeToBit(_ListeAnomalie)


            ' One serial number is used for every record of this passage, so the server, local,
            ' meal-file and display entries all carry the same number.
            Dim NumSerie As Long = Utils.GetNumSerie
            Dim NumSerieSt As String = NumSerie.ToString

            'Request 6851- Prix change - pass the price change without anomalies
            If _PrixRepas = Nothing OrElse (ListAppli.ContainsKey(Appli.Caisse) AndAlso ListAppli(Appli.Caisse).IsActivate) Then
                _PrixDernierRepas = GetPrixRepas()
            Else
                _PrixDernierRepas = _PrixRepas
            End If

            ' When this setting is enabled and the passage is on the replacement terminal, the
            ' earlier passage of the same day and usage is removed before the new one is written.
            If ConfigEVROTEC.Value("bSelfSuppPassageBorne", False) Then
                'Suppression du passage existant à la borne de remplacement
                If Not DelPassageSelfBorneRemplacement() Then
                End If
            End If
            ' In this branch the local transaction is committed and closed right after the save;
            ' the later COMMIT block only runs while BDD.IsOpen reports an open connection.
            If Not ConfigEVROTEC.Value("bSemiTempsReel", False) Then
                If Not Resto.SavePassageSelf(_Hote_Id, Acte.Passage, _Usage, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Borne, _Compte_Id4, _Compte_Id7, GetSoldeArgent(), _Tarif_Num_Tarif.ToString, _Tarif_Lib, iListAnomalie, "", JournalLocal, NumSerieSt, True, _HoteProfil_Forfait_Module) Then
                    _ErreurSauvegarde = True
                    Exit Sub
                ElseIf Not BDD.ExecuteCommand("COMMIT", False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _ErreurSauvegarde = True
                    Exit Sub
                ElseIf Not BDD.Close Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _ErreurSauvegarde = True
                    Exit Sub
                End If

            Else
                ' Server path. The server write runs in its own BEGIN/COMMIT on BDDServeur, and
                ' the local copy is written only after the server commit and close succeed. A
                ' server open or BEGIN failure exits with an error and no local save.
                If Not ConfigEVROTEC.Value("bNoSynchroRepas", False) AndAlso BDDServeur.IsConnectable Then
                    If Not BDDServeur.Open Then
                        msgBox.Show(BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _ErreurSauvegarde = True
                        Exit Sub
                    ElseIf Not BDDServeur.ExecuteCommand("BEGIN", False) Then
                        msgBox.Show(BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _ErreurSauvegarde = True
                        Exit Sub
                    Else
                        Dim iIdJournal As Integer = 0
                        If Resto.SavePassageSelf(BDDServeur, False, _Hote_Id, Acte.Passage, _Usage, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Borne, _Compte_Id4, _Compte_Id7, GetSoldeArgent(), CStr(_Tarif_Num_Tarif), _Tarif_Lib, iListAnomalie, "", False, NumSerieSt, True, _HoteProfil_Forfait_Module, True, iIdJournal, -1, -1, False, Nothing) Then
                            If Not BDDServeur.ExecuteCommand("COMMIT", False) Then
                                msgBox.Show(BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                _ErreurSauvegarde = True
                                Exit Sub
                            Else
                                If Not BDDServeur.Close Then
                                    msgBox.Show(BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    _ErreurSauvegarde = True
                                    Exit Sub
                                Else
                                    ' Local copy after a committed server save, with the flag
                                    ' False.
                                    Resto.SavePassageSelf(_Hote_Id, Acte.Passage, _Usage, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Borne, _Compte_Id4, _Compte_Id7, GetSoldeArgent(), _Tarif_Num_Tarif.ToString, _Tarif_Lib, iListAnomalie, "", False, NumSerieSt, True, _HoteProfil_Forfait_Module)
                                End If
                            End If
                        Else
                            ' The server save failed, so the local save uses the flag True.
                            Resto.SavePassageSelf(_Hote_Id, Acte.Passage, _Usage, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Borne, _Compte_Id4, _Compte_Id7, GetSoldeArgent(), _Tarif_Num_Tarif.ToString, _Tarif_Lib, iListAnomalie, "", True, NumSerieSt, True, _HoteProfil_Forfait_Module)
                        End If
                    End If
                Else
                    ' Server synchronisation disabled or server unreachable: the local save uses
                    ' the flag True.
                    Resto.SavePassageSelf(_Hote_Id, Acte.Passage, _Usage, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Borne, _Compte_Id4, _Compte_Id7, GetSoldeArgent(), _Tarif_Num_Tarif.ToString, _Tarif_Lib, iListAnomalie, "", True, NumSerieSt, True, _HoteProfil_Forfait_Module)
                End If
            End If
            ' Applies only when the passage was matched through a replacement card. The card is
            ' marked as used for Appli.Self, and a failure stops with _ErreurSauvegarde. For card
            ' numbers under 65525, the host whose Hote_Carte equals that number is looked up, and
            ' an event is logged on both that host's record and the passing host's record.
            If _CarteRemplace_Carte.Length > 0 Then
                If Not VELRELIA.Global.Data.MarquerCarteRemplaceCommeUtilisee(Appli.Self, _Hote_Id, CInt(_CarteRemplace_Carte), Date.Today) Then
                    _ErreurSauvegarde = True
                    Exit Sub
                ElseIf CInt(_CarteRemplace_Carte) < 65525 Then
                    Dim dsParrain As New DataSet
                    Dim sSQLParrain As String
                    sSQLParrain = "  SELECT Hote_Id, ' (' || Hote_Elenom || ' ' || Hote_Elepre || ')' AS NomParrain "
                    sSQLParrain += " FROM TSF_Hote "
                    sSQLParrain += " WHERE Hote_Carte = " & _CarteRemplace_Carte
                    If Not BDD.ExecuteSelect(sSQLParrain, "Parrain", dsParrain) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        _ErreurSauvegarde = True
                        Exit Sub
                    Else
                        Dim sNomParrain As String = ""
                        If dsParrain.Tables(0).Rows.Count > 0 Then
                            sNomParrain = dsParrain.Tables(0).Rows(0).Item("NomParrain")
                            ' The holder's event names the passing host; the passing host's event
                            ' appends the holder's name in parentheses when one was found, and
                            ' nothing otherwise.
                            Evenement.SetEvenFiche(CLng(dsParrain.Tables(0).Rows(0).Item("Hote_Id")), Acte.CarteParrainage, "Parrainage du passage Self (" & rmUsage.GetString(CStr(CInt(UsageActuel))) & ") de " & _Hote_EleNom & " " & _Hote_ElePre)
                        End If
                        Evenement.SetEvenFiche(_Hote_Id, Acte.CarteParrainage, "Passage Self (" & rmUsage.GetString(CStr(CInt(UsageActuel))) & ") parrainé par la carte " & _CarteRemplace_Carte & sNomParrain)
                    End If
                End If
            End If

            ' The meal file receives the same serial, tariff and anomaly mask, plus the names,
            ' division, host type and terminal totaliser.
            FichierRepas.AddPassage(_Hote_Id, Acte.Passage, _Usage, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Borne, _Compte_Id4, _Compte_Id7, GetSoldeArgent(), CStr(_Tarif_Num_Tarif), _Tarif_Lib, iListAnomalie, "", True, NumSerieSt, _Hote_EleNom, _Hote_ElePre, _Division_Divcod, CStr(CInt(_Hote_TypeHote)), CStr(_PicUsed.Totalisateur))
            ' Commits the local transaction only if it is still open; the non-semi-real-time
            ' branch has already closed it.
            If BDD.IsOpen Then
                If Not BDD.ExecuteCommand("COMMIT", False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _ErreurSauvegarde = True
                    Exit Sub
                ElseIf Not BDD.Close Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _ErreurSauvegarde = True
                    Exit Sub
                End If
                _ErreurSauvegarde = False
            End If
            bErreurConnexion = False
            ' After saving, the host's pre-control entry is removed and the passage is added to
            ' the main form's list.
            Resto.DeletePassagePreControl(_Hote_Id, False)
            fMain.VisuPassage.AddPassage(_Hote_EleNom, _Hote_ElePre, _Tarif_Num_Tarif & "-" & _Tarif_Lib, _Division_Divcod, _Date_Passage.ToString, _Borne, NumSerieSt, CStr(CInt(_Hote_TypeHote)), _PicUsed.Totalisateur)

            _ErreurSauvegarde = False

        Catch ex As Exception
            ' Every failure is logged with the host's name. Rollback and close are attempted only
            ' when a transaction was started, each in its own Try so one failing does not skip the
            ' other, and their exceptions are ignored.
            FileRW.AddToLogFile(FICHIER_LOG, "Erreur lors de la sauvegarde du passage de " & _Hote_EleNom & " " & _Hote_ElePre & " (Détail : " & ex.Message & ")")
            If bErreurConnexion Then
                _ErreurSauvegarde = True
                Try
                    If BDD.IsOpen Then
                        Try
                            If Not BDD.ExecuteCommand("ROLLBACK", False) Then msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Catch ex5 As Exception
                        End Try
                        Try
                            If Not BDD.Close Then msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Catch ex8 As Exception
                        End Try
                    End If
                Catch ex11 As Exception
                End Try
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Records the anomaly without price or accounts, with the same database routing as
    ''' SauvePassage. Without semi-real-time it is local only. Otherwise the server comes first when
    ''' reachable, then local, with flag False after a server success and True otherwise. Returns
    ''' False as soon as a needed local save fails; a failed server save only changes the flag. The
    ''' meal-file entry is added last, only when no save failed.
    ''' </summary>
    Public Function SauveAnomalie() As Boolean
        'Depuis la 3.1, les anomalies sont stockées sous forme de bits additionnés et encodés dans un Long (Capacité de 64 anomalies)
        Dim iListAnomalie As Long = EncodeToBit(_ListeAnomalie)

        Dim NumSerie As Long = Utils.GetNumSerie
        If Not ConfigEVROTEC.Value("bSemiTempsReel", False) Then
            If Not Resto.SaveAnomalie(_Hote_Id, Acte.Passage, _Usage, _Date_Passage, _Hote_Mode, _Regime_Id, _Borne, iListAnomalie, JournalLocal, CStr(NumSerie)) Then
                Return False
            End If
        Else
            If Not ConfigEVROTEC.Value("bNoSynchroRepas", False) AndAlso BDDServeur.IsConnectable Then
                If Resto.SaveAnomalie(BDDServeur, False, _Hote_Id, Acte.Passage, _Usage, _Date_Passage, _Hote_Mode, _Regime_Id, _Borne, iListAnomalie, False, CStr(NumSerie)) Then
                    If Not Resto.SaveAnomalie(_Hote_Id, Acte.Passage, _Usage, _Date_Passage, _Hote_Mode, _Regime_Id, _Borne, iListAnomalie, False, CStr(NumSerie)) Then Return False
                Else
                    If Not Resto.SaveAnomalie(_Hote_Id, Acte.Passage, _Usage, _Date_Passage, _Hote_Mode, _Regime_Id, _Borne, iListAnomalie, True, CStr(NumSerie)) Then Return False
                End If
            ElseIf Not Resto.SaveAnomalie(_Hote_Id, Acte.Passage, _Usage, _Date_Passage, _Hote_Mode, _Regime_Id, _Borne, iListAnomalie, True, CStr(NumSerie)) Then
                Return False
            End If
        End If
        FichierRepas.AddAnomalie(_Hote_Id, Acte.Passage, _Usage, _Date_Passage, _Hote_Mode, _Regime_Id, _Borne, iListAnomalie, JournalLocal, CStr(NumSerie))
        Return True
    End Function
    ''' <summary>
    ''' Builds the ticket fields in a Hashtable keyed by the ticket field enum; each key is added
    ''' once, since Hashtable.Add throws on a duplicate. Values come from the cached fields, so the
    ''' balances are whatever earlier getter calls loaded. The money balance goes through
    ''' AmountToDecimal, while the meal balance is passed as is. Commensal hosts get an empty
    ''' regime.
    ''' </summary>
    Public Sub ImprimerTicket()
        Dim ht As New Hashtable
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Usage, rmUsage.GetString(CStr(CInt(UsageActuel))))
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.UsageAbrev, rmUsageAbrev.GetString(CStr(CInt(UsageActuel))))
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.EleCom, _Hote_TypeHote)
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Nom, _Hote_EleNom)
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Prenom, _Hote_ElePre)
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Division, _Division_Divcod)
        If _Hote_TypeHote = TypeHote.Commensal Then
            ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Regime, "")
        Else
            ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Regime, _Regime_Lib)
        End If
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Mode, _Hote_Mode)
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Carte1, _Hote_Carte)
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Carte2, _Hote_Carte2)
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Tarif, _Tarif_Lib)
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Etablissement, _Etab_Nom)
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.NumeroSerie, fMain.Compteur.Valeur)
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.BornePassage, _Borne)
        Try
            ' A failure looking up the terminal label is ignored, so the ticket prints without it.
            ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.LibelleBorne, ListLibBorne.GetLibBorne(Appli.Self, _Borne, LibBorne.TypeAffichage.LibSeul))
        Catch ex As Exception
        End Try
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.SoldeRepas, _SoldeRepas)
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.SoldeArgent, AmountToDecimal(_SoldeArgent))
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.NewSoldeRepas, _NewSoldeRepas)
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.NewSoldeArgent, _NewSoldeArgent)
        Trans.ImprimerTicketSelf(_PicUsed.Imprimante, ht)
    End Sub
    ''' <summary>
    ''' Minimal ticket for a card with no host: usage, the raw card number and the terminal only.
    ''' </summary>
    Public Sub ImprimerTicketCarteInconnue(ByVal NumCarte As String)
        Dim ht As New Hashtable
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Usage, rmUsage.GetString(CStr(CInt(UsageActuel))))
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Carte1, NumCarte)
        ht.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.BornePassage, _Borne)
        Trans.ImprimerTicketCarteInconnue(_PicUsed.Imprimante, ht)
    End Sub
#End Region

#Region " Functions - Self "
    ''' <summary>
    ''' Acts only when this passage's terminal is the replacement terminal; otherwise it returns
    ''' True with nothing deleted. The subquery takes the smallest serial among today's successful
    ''' passage rows for the host and usage, limited to the pre-control terminal when one is
    ''' configured. Every TSC_Journal row with that serial is then deleted. With no such passage,
    ''' the subquery yields nothing and no row matches.
    ''' </summary>
    Private Function DelPassageSelfBorneRemplacement() As Boolean
        If _Borne = ConfigEVROTEC.Value("iSelfBorneRemplacement", 0) Then
            Dim sSQLDelBorneRemplacement As String = "DELETE FROM TSC_Journal"
            sSQLDelBorneRemplacement += " WHERE Journal_Num_Serie = ("
            sSQLDelBorneRemplacement += "   SELECT Min(Journal_Num_Serie) "
            sSQLDelBorneRemplacement += "       FROM TSC_Journal"
            sSQLDelBorneRemplacement += "           INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
            sSQLDelBorneRemplacement += "   WHERE Hote_Id = " & _Hote_Id
            sSQLDelBorneRemplacement += "       AND Journal_Usage = " & CInt(_Usage)
            If ConfigEVROTEC.Value("iSelfBornePreControl", 0) > 0 Then
                sSQLDelBorneRemplacement += "     AND JournalResto_Borne = " & ConfigEVROTEC.Value("iSelfBornePreControl", 0)
            End If
            sSQLDelBorneRemplacement += "       AND Date(Journal_Date_Heure_Action) = " & ToDateBDD(CStr(_Date_Passage))
            sSQLDelBorneRemplacement += "       AND Journal_Acte = " & CInt(Acte.Passage)
            sSQLDelBorneRemplacement += "       AND Journal_Passage_Ok "
            sSQLDelBorneRemplacement += "   GROUP BY Journal_Num_Serie "
            sSQLDelBorneRemplacement += "   LIMIT 1)"
            If Not BDD.ExecuteDelete(sSQLDelBorneRemplacement, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Loads the first personal message whose display window includes the passage date, both ends
    ''' inclusive; no row gives an empty message. The setting can skip the query entirely. On a
    ''' query error, the message box is shown and _Message_Lib keeps its previous value.
    ''' </summary>
    Private Sub SelectMessage()
        If Not ConfigEVROTEC.Value("bSelfAfficheMessagePerso", True) Then
            _Message_Lib = ""
            Exit Sub
        End If

        Dim sSQL As String = "SELECT TSF_Message.Message_Lib "
        sSQL += "FROM TSF_Message "
        sSQL += "WHERE TSF_Message.Hote_Id = " & _Hote_Id & " "
        sSQL += "AND TSF_Message.Message_Aff_Debut <= " & ToDateBDD(_Date_Passage.ToString) & " "
        sSQL += "AND TSF_Message.Message_Aff_Fin >= " & ToDateBDD(_Date_Passage.ToString) & " "
        Dim ds As New DataSet
        If Not BDD.ExecuteSelect(sSQL, "Liste", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If ds.Tables(0).Rows.Count = 0 Then
            _Message_Lib = ""
        Else
            _Message_Lib = ds.Tables(0).Rows(0).Item("Message_Lib")
        End If
    End Sub
    ''' <summary>
    ''' Loads the balance of account _Compte_Id4 once per instance, then adds unused help
    ''' allowances. The flag is set even when the help query fails, so the unadjusted balance then
    ''' stays cached.
    ''' </summary>
    Private Function GetSoldeArgent() As Integer
        If Not bSoldeArgent Then
            _SoldeArgent = Journal.GetSoldeCompte(_Compte_Id4, _Hote_Id)
            ModifSoldeAvecMntMaxAide()
            bSoldeArgent = True
        End If
        Return _SoldeArgent
    End Function
    ''' <summary>
    ''' Runs only with the cash application active. For each host help that started by the passage
    ''' date and has a maximum, the amount used since its start is compared with the maximum, and
    ''' the unused part is added to _SoldeArgent. A maximum of 500 with 320 used adds 180; 600 used
    ''' adds nothing.
    ''' </summary>
    Private Function ModifSoldeAvecMntMaxAide() As Integer
        If ListAppli.ContainsKey(Appli.Caisse) AndAlso ListAppli(Appli.Caisse).IsActivate Then
            Dim TotalAide As Integer = 0
            Dim MntMaxAide As Integer = 0
            Dim SoldeSupplementaire As Integer = 0
            Dim sSQL As String = " SELECT Aide_Id, HoteAide_Montant_Max, HoteAide_Date_Debut "
            sSQL += " FROM AID_HoteAide"
            sSQL += " WHERE Hote_Id = " & _Hote_Id
            sSQL += " AND HoteAide_Date_Debut <= " & ToDateBDD(_Date_Passage.ToShortDateString)
            sSQL += " AND HoteAide_Montant_Max Is Not Null"
            Dim ds As New DataSet
            If Not BDD.ExecuteSelect(sSQL, "Aide", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            Else
                For Each row As DataRow In ds.Tables(0).Rows
                    TotalAide = Journal.GetTotalAide(CInt(row.Item("Aide_Id")), _Hote_Id, CDate(row.Item("HoteAide_Date_Debut")), Date.MinValue)
                    MntMaxAide = row.Item("HoteAide_Montant_Max")
                    If TotalAide < MntMaxAide Then
                        SoldeSupplementaire += (MntMaxAide - TotalAide)
                    End If
                Next
                _SoldeArgent = _SoldeArgent + SoldeSupplementaire
            End If
        End If
    End Function
    ''' <summary>
    ''' Meal count for the host, recomputed on every call while the cash application is active. It
    ''' passes the _SoldeArgent field as it stands, which holds the account balance only after
    ''' GetSoldeArgent has run; before that, the field is 0.
    ''' </summary>
    Private Function GetSoldeRepas() As Integer
        If Not bSoldeRepas OrElse (ListAppli.ContainsKey(Appli.Caisse) AndAlso ListAppli(Appli.Caisse).IsActivate) Then
            _SoldeRepas = Resto.GetNbRepas(_Hote_Id, _Hote_TypeHote, getAppli(), _Usage, _Borne, _SoldeReliquat, _SoldeArgent)
            bSoldeRepas = True
        End If
        Return _SoldeRepas
    End Function
    ''' <summary>
    ''' Fetches the price for the current terminal and tariff amount when the cache is 0, and on
    ''' every call while the cash application is active.
    ''' </summary>
    Private Function GetPrixRepas() As Integer
        If _PrixRepas = Nothing OrElse (ListAppli.ContainsKey(Appli.Caisse) AndAlso ListAppli(Appli.Caisse).IsActivate) Then
            _PrixRepas = Resto.GetPrixRepas(_Hote_Id, getAppli(), _Usage, _Borne, True, _Prix_Montant)
        End If
        Return _PrixRepas
    End Function
    ''' <summary>
    ''' Application 22 maps to Appli.Cafeteria and every other application to Appli.Self; the result
    ''' drives tariffs, rights, oppositions and quotas.
    ''' </summary>
    Private Function getAppli() As Appli
        Return IIf(_PicUsed.Application = 22, Appli.Cafeteria, Appli.Self)
    End Function
    ''' <summary>
    ''' Picks one of three queries from the first card in the comma-separated string. A non-numeric
    ''' card is matched on Hote_Carte2 only. A numeric card of at most five characters and a value
    ''' of 65525 or more is matched on the host's cards or any replacement card, keeping one row.
    ''' Any other numeric card uses a union of direct matches and replacement cards valid today. An
    ''' Etabs of "" or "0" means no establishment filter.
    ''' </summary>
    Private Sub SelectHote(ByVal CarteS As String, ByVal Etabs As String)
        Dim CarteSText As String = ListNumToText(CarteS.Replace("'", ""))
        Dim CarteSNum As String = ListeCartesNumeriques(CarteS)

        Dim CarteIndexStr As String
        Try
            'Dans le DPM des cartes avec test de blocage en mode Mixte étendu, les cartes secondaires sont écrites sous la forme 
            'Carte_Principale, Carte2, Carte3...
            'Lors de la lecture de la carte retournée par le PIC, on voit donc une chaine de caractère dont il faut récupèrer la 
            'première sous chaine. L'index de carte représente le début du champ de1er index = 1 mais il
            'faut pointer sur le char 0 donc Index_de=1-1=0 (début) et longueur =Indexcarte2-1
            If CarteS.Contains(",") Then
                CarteIndexStr = CarteS.Substring(0, CarteS.IndexOf(","))
            Else
                CarteIndexStr = CarteS
            End If
        Catch ex As Exception
            CarteIndexStr = CarteS
        End Try

        Dim CarteIndex As Long
        ' For example, "A12" fails to parse and takes this branch; "70000" takes the next (five
        ' characters, at least 65525); "123" or "123456" takes the last.
        If Not Long.TryParse(CarteIndexStr, CarteIndex) Then      ' Test adaptée pour carte sous Cl@ss
            Dim sSQL As String = " SELECT HoteSelf.*"
            sSQL += " FROM HoteSelf"
            If CarteIndexStr.StartsWith("Q") Then       ' Test adaptée pour carte sous Cl@ss
                ' A leading Q on the first card strips every Q and semicolon from the text list
                ' before it is matched against Hote_Carte2.
                CarteSText = CarteSText.Replace("Q", "").Replace(";", "")
            End If
            sSQL += " WHERE (Trim(Hote_Carte2) IN (" & CarteSText & "))"
            If Not (Etabs = "" OrElse Etabs = "0") Then sSQL += " AND Etab_Id IN (" & Etabs & ")"
            SelectHoteSQL(sSQL)

        ElseIf (CarteIndexStr.Length <= 5) AndAlso (CDbl(CarteIndexStr) >= 65525) Then
            ' The CASE yields NULL when the host matched by its own card, so CarteRemplace_Carte
            ' then stays empty. Rows are sorted by usage application and then by distribution
            ' date, both descending, and LIMIT 1 keeps the first.
            Dim sSQL As String = "  SELECT HoteSelf.*, CASE Hote_Carte IN (" & CarteSNum & ") OR Trim(Hote_Carte2) IN (" & CarteSText & ") WHEN True THEN NULL ELSE TSF_CarteRemplace.CarteRemplace_Carte END AS CarteRemplace_Carte "
            sSQL += " FROM HoteSelf"
            sSQL += "   LEFT JOIN TSF_CarteRemplace ON TSF_CarteRemplace.Hote_Id = HoteSelf.Hote_Id "
            sSQL += " WHERE (   Hote_Carte          IN (" & CarteSNum & ")"
            sSQL += "        OR Trim(Hote_Carte2)   IN (" & CarteSText & ")"
            sSQL += "        OR (CarteRemplace_Carte IN (" & CarteSNum & ") AND CarteRemplace_Imprimee = " & _TicketRemplaceImprime.ToString & ")"
            sSQL += "       )"
            If Not (Etabs = "" OrElse Etabs = "0") Then sSQL += " AND Etab_Id IN (" & Etabs & ")"
            sSQL += " ORDER BY CarteRemplace_UtiliseAppli DESC, CarteRemplace_DateDistrib DESC "
            sSQL += " LIMIT 1 "

            SelectHoteSQL(sSQL)
        Else
            'PFC#4797 on utilise la table TSF_CarteRemplace dans tous les cas (au lieu de faire une première requette où on rajouterait un dont on a besoin de connaitre le résultat pour gérer si on lance la 1ère requète ou les 2 séquentiellement)
            '3.3.1	Correctif PFC#5750 - Jeu d'E/S - Une carte remplacement doit être utilisable dans la période indiquée de l'application choisie
            'et dans ce cas de requête unique, on sélectionne aussi la dernière carte remplacement pour un utilisateur pour lui éditer une nouvelle carte le cas échéant (pour ne pas qu'il ait une carte valide mais qui un jour remplace la carte distribuée)
            Dim sSQL As String = "  SELECT HoteSelf.*, Null AS CarteRemplace_Carte "
            sSQL += " FROM HoteSelf"
            sSQL += " WHERE (   Hote_Carte        IN (" & CarteSNum & ")"
            sSQL += "        OR Trim(Hote_Carte2) IN (" & CarteSText & ")"
            sSQL += "       )"
            If Not (Etabs = "" OrElse Etabs = "0") Then sSQL += " AND Etab_Id IN (" & Etabs & ")"
            sSQL += " UNION ALL "
            sSQL += " SELECT DISTINCT HoteSelf.*, TSF_CarteRemplace.CarteRemplace_Carte "
            sSQL += " FROM HoteSelf"
            sSQL += "   INNER JOIN TSF_CarteRemplace ON TSF_CarteRemplace.Hote_Id = HoteSelf.Hote_Id "
            sSQL += " WHERE CarteRemplace_Carte IN (" & CarteSNum & ")"
            sSQL += "   AND CarteRemplace_DateDebut <= " & ToDateBDD(CStr(Date.Today))
            sSQL += "   AND CarteRemplace_DateFin >= " & ToDateBDD(CStr(Date.Today))
            sSQL += "   AND CarteRemplace_Imprimee = " & _TicketRemplaceImprime.ToString
            sSQL += "   AND ( CarteRemplace_UtiliseAppli IS NULL"
            sSQL += "         OR"
            sSQL += "         ("
            sSQL += "            NOT EXISTS (SELECT *"
            sSQL += "                        FROM TSF_CarteRemplace CR2"
            sSQL += "                        WHERE CR2.CarteRemplace_UtiliseAppli IS NULL"
            sSQL += "                          AND CR2.Hote_Id = TSF_CarteRemplace.Hote_Id"
            sSQL += "                          AND CR2.CarteRemplace_DateDebut <= " & ToDateBDD(CStr(Date.Today))
            sSQL += "                          AND CR2.CarteRemplace_DateFin >= " & ToDateBDD(CStr(Date.Today))
            sSQL += "                          AND CR2.CarteRemplace_Imprimee = " & _TicketRemplaceImprime.ToString
            sSQL += "                       )"
            sSQL += "            AND"
            sSQL += "            CarteRemplace_DateDistrib = (SELECT MAX(CR2.CarteRemplace_DateDistrib)"
            sSQL += "                                         FROM TSF_CarteRemplace CR2"
            sSQL += "                                         WHERE CR2.Hote_Id = TSF_CarteRemplace.Hote_Id"
            sSQL += "                                           AND CR2.CarteRemplace_DateDebut <= " & ToDateBDD(CStr(Date.Today))
            sSQL += "                                           AND CR2.CarteRemplace_DateFin >= " & ToDateBDD(CStr(Date.Today))
            sSQL += "                                           AND CR2.CarteRemplace_Imprimee = " & _TicketRemplaceImprime.ToString
            sSQL += "                                        )"
            sSQL += "         )"
            sSQL += "       )"
            If Not (Etabs = "" OrElse Etabs = "0") Then sSQL += " AND Etab_Id IN (" & Etabs & ")"
            sSQL += " ORDER BY CarteRemplace_Carte DESC "
            SelectHoteSQL(sSQL)

        End If
    End Sub

    ''' <summary>
    ''' Keeps only the comma-separated parts that parse as Long and rewrites them in invariant form:
    ''' "007,abc,42" gives "7,42", so leading zeros and non-numeric parts disappear.
    ''' </summary>
    Private Function ListeCartesNumeriques(ByVal CarteS As String) As String
        Dim lstCartes As New System.Collections.Generic.List(Of String)
        For Each sCarte As String In CarteS.Split(","c)
            Dim iCarte As Long
            If Long.TryParse(sCarte, iCarte) Then lstCartes.Add(iCarte.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        Return String.Join(",", lstCartes)
    End Function

    ''' <summary>
    ''' Selects by host id alone, with no establishment filter and no replacement-card join.
    ''' </summary>
    Private Sub SelectHote(ByVal HoteId As Integer)
        Dim sSQL As String = " SELECT *"
        sSQL += " FROM HoteSelf"
        sSQL += " WHERE Hote_Id = " & HoteId
        SelectHoteSQL(sSQL)
    End Sub

    ''' <summary>
    ''' Loads the chosen host row into the fields. With several rows, the first is kept unless it
    ''' already has passages today; then the first other row with none is taken, and if all have
    ''' passages the first row stays. An unauthorised establishment sets _Hote_Id to -1 and loads
    ''' nothing else. No row leaves _Hote_Id at 0. The personal message is loaded whenever the query
    ''' succeeds.
    ''' </summary>
    Private Sub SelectHoteSQL(ByVal sSQL As String)
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Work)
        Dim ds As New DataSet
        If Not BDD.ExecuteSelect(sSQL, "Liste", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If ds.Tables(0).Rows.Count > 0 Then

                Dim drHote As DataRow = ds.Tables(0).Rows(0)
                ' Each passage count adds any pre-control figure (applications 19 and 22 only) to
                ' today's journal passages: cafeteria passages for application 22, self passages
                ' otherwise.
                If ds.Tables(0).Rows.Count > 1 Then
                    Dim PremierePassage As Integer = 0
                    Dim iNbPassage_Multiple As Integer = 0
                    If PicUsed.Application = 19 OrElse PicUsed.Application = 22 Then
                        PassagePreControl(PremierePassage, iNbPassage_Multiple, CInt(drHote.Item("Hote_Id")), False)
                    End If
                    If PicUsed.Application = 22 Then
                        PremierePassage += Resto.GetNbPassages(CInt(drHote.Item("Hote_Id")), Acte.PassageCafet, _Usage, CDate(_Date_Passage.ToShortDateString), CDate(_Date_Passage.AddDays(1).ToShortDateString), -1, CType(CInt(drHote.Item("Hote_Elecom")), TypeHote))
                    Else
                        PremierePassage += Resto.GetNbPassages(CInt(drHote.Item("Hote_Id")), Acte.Passage, _Usage, CDate(_Date_Passage.ToShortDateString), CDate(_Date_Passage.AddDays(1).ToShortDateString), -1, CType(CInt(drHote.Item("Hote_Elecom")), TypeHote))
                    End If
                    If PremierePassage > 0 Then
                        For IndexHote As Integer = 1 To ds.Tables(0).Rows.Count - 1
                            Dim iValue As Integer = 0
                            If PicUsed.Application = 19 OrElse PicUsed.Application = 22 Then
                                PassagePreControl(iValue, iNbPassage_Multiple, CInt(ds.Tables(0).Rows(IndexHote).Item("Hote_Id")), False)
                            End If
                            If PicUsed.Application = 22 Then
                                iValue += Resto.GetNbPassages(CInt(ds.Tables(0).Rows(IndexHote).Item("Hote_Id")), Acte.PassageCafet, _Usage, CDate(_Date_Passage.ToShortDateString), CDate(_Date_Passage.AddDays(1).ToShortDateString), -1, CType(CInt(ds.Tables(0).Rows(IndexHote).Item("Hote_Elecom")), TypeHote))
                            Else
                                iValue += Resto.GetNbPassages(CInt(ds.Tables(0).Rows(IndexHote).Item("Hote_Id")), Acte.Passage, _Usage, CDate(_Date_Passage.ToShortDateString), CDate(_Date_Passage.AddDays(1).ToShortDateString), -1, CType(CInt(ds.Tables(0).Rows(IndexHote).Item("Hote_Elecom")), TypeHote))
                            End If
                            If iValue = 0 Then
                                'L'hote n'a pas fait l'objet d'une recherche parmi plusieurs hotes avec meme carte 2 et/ou carte remplacement
                                '=> On lance alors le passage sans anomalie de multi-passage pour cet hote
                                drHote = ds.Tables(0).Rows(IndexHote)
                                Exit For
                            End If
                        Next IndexHote
                    End If
                End If

                'Test Etablissement Autorise
                If Not Autorisation.IsEtabAutorised(CInt(drHote.Item("Etab_Id"))) Then
                    ' -1 distinguishes a host in an unauthorised establishment from a card with no
                    ' host (0); the cursor is restored here because this exit skips the restore at
                    ' the end.
                    _Hote_Id = -1
                    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
                    Exit Sub
                End If

                ' Null columns become Nothing, an empty string or False; for Integer and Date
                ' fields, Nothing means 0 and Date.MinValue.
                _Hote_Id = IIf(IsDBNull(drHote.Item("Hote_Id")), Nothing, drHote.Item("Hote_Id"))
                _Hote_TypeHote = IIf(IsDBNull(drHote.Item("Hote_EleCom")), Nothing, drHote.Item("Hote_EleCom"))
                _Hote_Mode = IIf(IsDBNull(drHote.Item("Hote_Mode")), Nothing, drHote.Item("Hote_Mode"))
                _Hote_EleNom = IIf(IsDBNull(drHote.Item("Hote_EleNom")), "", drHote.Item("Hote_EleNom"))
                _Hote_ElePre = IIf(IsDBNull(drHote.Item("Hote_ElePre")), "", drHote.Item("Hote_ElePre"))
                _Hote_Sexe = IIf(IsDBNull(drHote.Item("Hote_EleSexe")), "", drHote.Item("Hote_EleSexe"))
                _Hote_Carte = IIf(IsDBNull(drHote.Item("Hote_Carte")), "", drHote.Item("Hote_Carte"))
                _Hote_Carte2 = IIf(IsDBNull(drHote.Item("Hote_Carte2")), "", drHote.Item("Hote_Carte2"))

                ' Assigned only when the result has this column; otherwise the field keeps its
                ' empty initial value.
                If ds.Tables(0).Columns.Contains("CarteRemplace_Carte") Then
                    '3.3.1	Correctif PFC#5750 - Jeu d'E/S - Une carte remplacement doit être utilisable dans la période indiquée de l'application choisie
                    'et donc on sélectionne aussi la dernière carte remplacement pour un utilisateur pour lui éditer une nouvelle la cas échant (pour ne pas qu'il ait une carte valide mais qui un jour remplace la carte distribuée)
                    _CarteRemplace_Carte = IIf(IsDBNull(drHote.Item("CarteRemplace_Carte")), "", drHote.Item("CarteRemplace_Carte"))
                End If

                _Hote_Carte_Pass = IIf(IsDBNull(drHote.Item("Hote_Carte_Pass")), False, drHote.Item("Hote_Carte_Pass"))
                _Hote_Cas_Particulier = IIf(IsDBNull(drHote.Item("Hote_Cas_Particulier")), False, drHote.Item("Hote_Cas_Particulier"))
                _Hote_Photo = IIf(IsDBNull(drHote.Item("Hote_Photo")), "", drHote.Item("Hote_Photo"))

                _Hote_Naissance = IIf(IsDBNull(drHote.Item("Hote_Naissance")), Nothing, drHote.Item("Hote_Naissance"))
                _Hote_Fiche_Bloque = IIf(IsDBNull(drHote.Item("Hote_Fiche_Bloque")), False, drHote.Item("Hote_Fiche_Bloque"))
                _Hote_Supprime = IIf(IsDBNull(drHote.Item("Hote_Supprime")), False, drHote.Item("Hote_Supprime"))
                _Hote_Cache = IIf(IsDBNull(drHote.Item("Hote_Cache")), False, drHote.Item("Hote_Cache"))


                _Regime_Id = IIf(IsDBNull(drHote.Item("Regime_Id")), Nothing, drHote.Item("Regime_Id"))
                _Regime_Lib = IIf(IsDBNull(drHote.Item("Regime_Lib")), "", drHote.Item("Regime_Lib"))
                _Division_Divcod = IIf(IsDBNull(drHote.Item("Division_Divcod")), "", drHote.Item("Division_Divcod"))
                _Etab_Id = IIf(IsDBNull(drHote.Item("Etab_Id")), Nothing, drHote.Item("Etab_Id"))
                _Etab_Nom = IIf(IsDBNull(drHote.Item("Etab_Nom")), "", drHote.Item("Etab_Nom"))

                _HoteProfil_Self = IIf(IsDBNull(drHote.Item("HoteProfil_Self")), Nothing, drHote.Item("HoteProfil_Self"))
                _HoteProfil_Cafeteria = IIf(IsDBNull(drHote.Item("HoteProfil_Cafeteria")), Nothing, drHote.Item("HoteProfil_Cafeteria"))
                _HoteProfil_Forfait_Module = IIf(IsDBNull(drHote.Item("HoteProfil_Forfait_Module")), Nothing, drHote.Item("HoteProfil_Forfait_Module"))
                _HoteProfil_Reserve = IIf(IsDBNull(drHote.Item("HoteProfil_Reserve")), Nothing, drHote.Item("HoteProfil_Reserve"))
                _Hote_Date_Sortie = IIf(IsDBNull(drHote.Item("Hote_Date_Sortie")), Nothing, drHote.Item("Hote_Date_Sortie"))
                _Hote_Carte_Expiration = IIf(IsDBNull(drHote.Item("Hote_Carte_Expiration")), Nothing, drHote.Item("Hote_Carte_Expiration"))

                ' No other code in the class assigns the three right fields passed last, so
                ' IsRepasPrevu, IsBorneAutorisee and IsInPlageHoraire report whatever this call
                ' leaves in them.
                Resto.SetDroitsPassage(_Hote_Id, _Date_Passage, getAppli(), _Usage, _Borne, -1, _IsRepasPrevu, _IsBorneAutorisee, _IsInPlageHoraire)

            End If
            SelectMessage()
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

#End Region

#Region " Functions - Privates Variables"
    Private _Date_Passage As Date
    Private _Hote_Id As Integer
    Private _Etab_Id As Integer
    Private _Hote_TypeHote As TypeHote
    Private _Hote_EleNom As String
    Private _Hote_ElePre As String
    Private _Hote_Sexe As String
    Private _Hote_Carte As String
    Private _Hote_Carte2 As String
    ''' <summary>
    ''' Initialised empty because SauvePassage reads its Length and SelectHoteSQL does not always
    ''' assign it.
    ''' </summary>
    Private _CarteRemplace_Carte As String = ""
    Private _Hote_Mode As Mode
    Private _HoteProfil_Self As Integer
    Private _HoteProfil_Cafeteria As Integer
    Private _ExploitSelf As TSF_ExploitSelf
    Private _HoteProfil_Forfait_Module As Integer
    ''' <summary>
    ''' Reservation dispensation profile passed to Reserv.IsReservDispense; unlike its neighbours,
    ''' it is declared Friend.
    ''' </summary>
    Friend _HoteProfil_Reserve As Integer
    Private _Hote_Carte_Pass As Boolean
    Private _Hote_Cas_Particulier As Boolean
    Private _Hote_Photo As String
    Private _IsRepasPrevu As Boolean
    Private _IsBorneAutorisee As Boolean
    Private _IsInPlageHoraire As Boolean
    Private _Regime_Lib As String
    Private _Division_Divcod As String
    Private _Etab_Nom As String
    ''' <summary>
    ''' Set back to False at the end of a successful SauvePassage and to True on each failure path;
    ''' callers read it through ErreurSauvegarde.
    ''' </summary>
    Private _ErreurSauvegarde As Boolean = False
    Private _Message_Lib As String
    Private _Hote_Date_Sortie As Date
    Private _NewSoldeArgent As String
    Private _MntEncaissAttente As Integer
    Private _NewSoldeRepas As String
    Private _PicUsed As DriverPIC.CartePIC
    ''' <summary>
    ''' Created empty so IsSoldeSuffisant and the save methods can read it before the caller adds
    ''' anomalies.
    ''' </summary>
    Private _ListeAnomalie As New ArrayList
    Private _RepasReserve As Boolean
    Private _CtrlPassage As TS_PassageHote
    Private _Etape As EtapeTraitement
    Private _Monnaie As String
    ''' <summary>
    ''' Terminal used for tariff, rights, limits and saves; equal to _PicUsed.Borne unless a
    ''' simulated terminal was chosen.
    ''' </summary>
    Private _Borne As Integer
#End Region

End Class
