' Hosts the coin-acceptor screen that concrete acceptor types build on: it shows the fixed or free
' amount to pay, switches buttons between setup, debug and ready states, and closes a transaction.
' The Load handler must run first, because InitControl does nothing until it has run, and it also
' saves the min/max label positions that InitControl later restores. On success, FinTransaction
' prints a receipt through the PIC board, writes the payment to the journal, pauses, and then
' raises EndTransaction. Overridable members (HasCredit, OpenDialogue, CloseDialogue, WaitOpenCom,
' FinTransaction) form the hooks a specific acceptor fills in.
Imports System.ComponentModel

'''<Summary>
'''Classe "socle" pour les différents fabricants de monnayeurs
'''Elle contient le code commun à toutes le marques de monnayeurs, propose les méthodes à implémenter pour la gestion d'un monnayeur spécifique. Initalise également les variables générales à tous les monnayeurs.
'''</Summary>
Public Class MonnayeurBase

    Event EndTransaction(ByVal sender As Object, ByVal e As EndTransactionEventArgs)
    Event ErrorMessage(ByVal ErrorMessage As String)
    Event StateChange(ByVal sender As Object, ByVal e As modData.EtatMonnayeur)

    ''' <summary>
    ''' Amount inserted, in euros. This class only reads it, to print the receipt, to compute the
    ''' journal credit in cents and to fill EndTransactionEventArgs.
    ''' </summary>
    Protected _MntInsere As Decimal

    ''' <summary>
    ''' Control width in each state of ShowBillets. The extra width makes room for the visible
    ''' banknote panel.
    ''' </summary>
    Const WIDTH_WITH_BILLET = 767
    Const WIDTH_WITHOUT_BILLET = 640

    Private _FormLoaded As Boolean

    Protected Const defaultText As String = "Insérez les espèces..."
    Protected Const annuleText As String = "Opération annulée..." & vbCrLf & "Retour monnaie : "

    ''' <summary>
    ''' Starts as NonDisponible and is exposed read-only through StateMonnayeur.
    ''' </summary>
    Protected _EtatMonnayeur As modData.EtatMonnayeur = modData.EtatMonnayeur.NonDisponible

    '--------------------------------------------------------------------------------------------------------
    ' Paramètres de la cartouche monétique
    '--------------------------------------------------------------------------------------------------------
    ' Application concernée
    Public _Appli_Id As VELRELIA.[Global].Appli

    ' Identifiant de l'établissement concerné
    Public _Etab_Id As Integer

    ' Numéro de PAN de la carte à créditer
    Public _Hote_Carte As String
    Public _Hote_Id As Integer

    ' Type d'hôte saisi
    Public _Hote_Elecom As VELRELIA.[Global].TypeHote

    ' Nom de l'hote
    Public _Hote_EleNom As String = "BOND"
    ' Prénom de l'hote
    Public _Hote_ElePre As String = "James"

    ' Mode de recherche utilisé pour identifier l'hôte
    Public _Hote_Mode As Integer

    '--------------------------------------------------------------------------------------------------------
    ' Flags permettant d'inhiber certaines fonctions pendant les phases de debug
    '--------------------------------------------------------------------------------------------------------
    ' Indique qu'il faut "oublier" le monnayeur connecté
    Public _ModeDebug_InhiberMonnayeur As Boolean = False

    ' Indique qu'il faut "oublier" la requête d'écriture dans la BDD
    Public _ModeDebug_InhiberEcritureBDD As Boolean = False

    ' Type d'encaissement à réaliser
    Public _TypeEncaissement As VELRELIA.[Global].Journal.TypeEncaiss

    ' Objet transaction à utiliser pour les crédits monétique
    Public _Trans As VELRELIA.DriverPIC.frmTransPIC

    ' Carte pic qui héberge le monnayeur
    Public _PIC As VELRELIA.DriverPIC.CartePIC

    Public Sub New()
        InitializeComponent()
    End Sub

    '--------------------------------------------------------------------------------------------------------
    ' Propriétés Publiques
    '--------------------------------------------------------------------------------------------------------
    <Browsable(False)> _
    Public Property Appli_Id() As VELRELIA.[Global].Appli
        Get
            Return _Appli_Id
        End Get
        Set(ByVal Value As VELRELIA.[Global].Appli)
            _Appli_Id = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            _Etab_Id = Value
        End Set
    End Property

    Public ReadOnly Property StateMonnayeur() As modData.EtatMonnayeur
        Get
            Return _EtatMonnayeur
        End Get
    End Property

    <Browsable(False)> _
    Public Property Hote_Carte() As String
        Get
            Return _Hote_Carte
        End Get
        Set(ByVal Value As String)
            _Hote_Carte = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property Hote_Elecom() As VELRELIA.[Global].TypeHote
        Get
            Return _Hote_Elecom
        End Get
        Set(ByVal Value As VELRELIA.[Global].TypeHote)
            _Hote_Elecom = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property Hote_EleNom() As String
        Get
            Return _Hote_EleNom
        End Get
        Set(ByVal Value As String)
            _Hote_EleNom = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property Hote_ElePre() As String
        Get
            Return _Hote_ElePre
        End Get
        Set(ByVal Value As String)
            _Hote_ElePre = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property Hote_Mode() As Integer
        Get
            Return _Hote_Mode
        End Get
        Set(ByVal Value As Integer)
            _Hote_Mode = Value
        End Set
    End Property


    Public Property ModeDebug_InhiberMonnayeur() As Boolean
        Get
            Return _ModeDebug_InhiberMonnayeur
        End Get
        Set(ByVal Value As Boolean)
            _ModeDebug_InhiberMonnayeur = Value
        End Set
    End Property

    Public Property ModeDebug_InhiberEcritureBDD() As Boolean
        Get
            Return _ModeDebug_InhiberEcritureBDD
        End Get
        Set(ByVal Value As Boolean)
            _ModeDebug_InhiberEcritureBDD = Value
        End Set
    End Property

    <Description("Montant du produit en Euros"), Browsable(True), DefaultValue("0,80")> _
    Public Property Montant() As Decimal
        Get
            ' Reads and writes the spinner directly, so the shown amount and the property always
            ' agree. Setting it fires spnMntArticle_ValueChanged.
            Return spnMntArticle.Value
        End Get
        Set(ByVal Value As Decimal)
            spnMntArticle.Value = Value
        End Set
    End Property

    <Description("Montant maximum de la transaction en centimes d'Euros"), Browsable(True), DefaultValue(3)> _
    Public Property MontantMax() As Integer
        Get
            ' Backed by the max spinner, which InitControl also reads to choose the min/max
            ' display.
            Return spnMntMax.Value
        End Get
        Set(ByVal Value As Integer)
            spnMntMax.Value = Value
        End Set
    End Property

    <Description("Affiche ou cache les boutons de maintenance"), Browsable(True), DefaultValue(True)> _
    Public Property ShowBoutons() As Boolean
        Get
            Return pnlBouton.Visible
        End Get
        Set(ByVal Value As Boolean)
            pnlBouton.Visible = Value
        End Set
    End Property

    <Description("Affiche ou cache les billets acceptés"), Browsable(True), DefaultValue(True)> _
    Public Overloads Property ShowBillets() As Boolean
        Get
            Return pnlBillet.Visible
        End Get
        Set(ByVal Value As Boolean)
            pnlBillet.Visible = Value
            ' Resizes with the banknote panel: True gives 767 pixels, False gives 640.
            Me.Width = IIf(Value, WIDTH_WITH_BILLET, WIDTH_WITHOUT_BILLET)
        End Set
    End Property


    Public Property TypeEncaissement() As VELRELIA.[Global].Journal.TypeEncaiss
        Get
            Return _TypeEncaissement
        End Get
        Set(ByVal Value As VELRELIA.[Global].Journal.TypeEncaiss)
            _TypeEncaissement = Value
        End Set
    End Property

    'Objet Transaction à utiliser pour l'ecriture des crédits monétique
    <Browsable(False)> _
    Public Property Trans() As VELRELIA.DriverPIC.frmTransPIC
        Get
            Return _Trans
        End Get
        Set(ByVal Value As VELRELIA.DriverPIC.frmTransPIC)
            _Trans = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property PIC() As VELRELIA.DriverPIC.CartePIC
        Get
            Return _PIC
        End Get
        Set(ByVal Value As VELRELIA.DriverPIC.CartePIC)
            _PIC = Value
        End Set
    End Property

    '--------------------------------------------------------------------------------------------------------
    ' Procedures protegées
    '----------------------------------------------------------------------------------------------------
    'Prepare l'affichage du controle
    Protected Sub InitControl()

        ' Property setters or spinner events can call this before Load has set the labels and
        ' saved their positions, so it does nothing until then.
        If Not _FormLoaded Then Exit Sub

        ' The "fixe" option shows the article price as the amount due. Any other value is treated
        ' as free entry, where the counter starts at zero.
        If Me.optTypePaiement.Value = "fixe" Then
            Me.lblTypePaiement.Text = "MONTANT A PAYER :"
            Me.lblReste.Text = "RESTE A PAYER"
            Me.lblMntAPayer.Visible = True
            Me.lblMntAPayer.Text = Me.spnMntArticle.Value.ToString("0.00 " + VELRELIA.Environnement.Environnement.GetCurrencySymbol())
            Me.lblMntAPayer.Text = Me.spnMntArticle.Value.ToString("0.00 " + VELRELIA.Environnement.Environnement.GetCurrencySymbol())
            Me.pnlMinMax.Visible = False
            Me.lblMnt.Text = CDec(Me.spnMntArticle.Value).ToString("0.00 " + VELRELIA.Environnement.Environnement.GetCurrencySymbol())
        Else
            Me.lblTypePaiement.Text = "INSÉRER UN MONTANT LIBRE"
            Me.lblReste.Text = "MONTANT  INSÉRÉ"
            Me.lblMntAPayer.Visible = False
            Me.lblMnt.Text = CInt(0).ToString("0.00 " + VELRELIA.Environnement.Environnement.GetCurrencySymbol())
            ' Four cases follow. No bounds hides the panel. A max only or a min only shows one
            ' label, moved beside the caption. Both bounds show both labels back at their saved
            ' positions.
            If Me.spnMntMin.Value = 0 AndAlso Me.spnMntMax.Value = 0 Then
                Me.pnlMinMax.Visible = False
            ElseIf Me.spnMntMin.Value = 0 AndAlso Me.spnMntMax.Value > 0 Then
                Me.pnlMinMax.Visible = True
                Me.lblMntMax.Text = Me.spnMntMax.Value.ToString("0.00 " + VELRELIA.Environnement.Environnement.GetCurrencySymbol())
                Me.lblMntMinMax.Text = "Montant maximum autorisé : "
                ' Puts the single visible label right after the caption text, since the caption
                ' changes length from case to case.
                Me.lblMntMax.Location = New Point(Me.lblMntMinMax.Right, Me.lblMntMinMax.Top)
                Me.lblMntMin.Visible = False
                Me.lblMntMax.Visible = True
            ElseIf Me.spnMntMin.Value > 0 AndAlso Me.spnMntMax.Value = 0 Then
                Me.pnlMinMax.Visible = True
                Me.lblMntMin.Text = Me.spnMntMin.Value.ToString("0.00 " & VELRELIA.Environnement.Environnement.GetCurrencySymbol())
                Me.lblMntMinMax.Text = "Montant minimum autorisé : "
                Me.lblMntMin.Location = New System.Drawing.Point(Me.lblMntMinMax.Right, Me.lblMntMinMax.Top)
                Me.lblMntMin.Visible = True
                Me.lblMntMax.Visible = False
            ElseIf Me.spnMntMin.Value > Me.spnMntMax.Value Then
                'Corrige le montant minimum
                Me.spnMntMax.Value = Me.spnMntMin.Value
            Else
                Me.pnlMinMax.Visible = True
                Me.lblMntMin.Text = Me.spnMntMin.Value.ToString("0.00 " & VELRELIA.Environnement.Environnement.GetCurrencySymbol())
                Me.lblMntMax.Text = Me.spnMntMax.Value.ToString("0.00 " & VELRELIA.Environnement.Environnement.GetCurrencySymbol())
                Me.lblMntMinMax.Text = "Compris entre"
                ' Restores the positions saved by Load in each label's Tag. This undoes any move
                ' made by the one-bound branches.
                Me.lblMntMin.Location = Me.lblMntMin.Tag
                Me.lblMntMax.Location = Me.lblMntMax.Tag
                Me.lblMntMin.Visible = True
                Me.lblMntMax.Visible = True
            End If
        End If

    End Sub

    'Prépare le controle à la Fin de Transaction
    Protected Sub PrepareFinTransaction(ByVal Info As String)

        Me.cmdValider.Enabled = False
        Me.cmdAnnuler.Enabled = False
        ' Enlarges lblInfo to hold a long end-of-transaction message. The buttons are disabled
        ' first so the user cannot validate or cancel twice.
        Me.lblInfo.Top = Me.Top + 5
        Me.lblInfo.Height = 250
        Me.lblInfo.Text = Info
        ' Repaints at once, so the message is visible even if the caller then blocks the UI
        ' thread.
        Me.Refresh()

    End Sub

    '--------------------------------------------------------------------------------------------------------
    ' Procedures privées
    '----------------------------------------------------------------------------------------------------
    Private Sub MonnayeurBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Placeholder amounts shown until InitControl writes real values.
        Me.lblMntMin.Text = "..,.. " & VELRELIA.Environnement.Environnement.GetCurrencySymbol()
        Me.lblMntMax.Text = "..,.. " & VELRELIA.Environnement.Environnement.GetCurrencySymbol()
        Me.lblMnt.Text = "0 " & VELRELIA.Environnement.Environnement.GetCurrencySymbol()
        Me.lblMntAPayer.Text = "..,.. " & VELRELIA.Environnement.Environnement.GetCurrencySymbol()

        ' Set before ChangeTypePaiement below, so that its call to InitControl actually updates
        ' the display.
        _FormLoaded = True
        'Sauvegarde la position des labels min et max apres le initialize component, 
        'pour les replacer correctement apres avoir ete modifiés par le périférique
        Me.lblMntMin.Tag = Me.lblMntMin.Location
        Me.lblMntMax.Tag = Me.lblMntMax.Location

        'On affiche par défaut le control en mode debug
        Me.ModeControlDebug(True)
        'Specifie que le monnayeur est en cours d'initialisation
        Me.ModeControlInit(True)

        Me.ChangeTypePaiement()

        ' The "init in progress" label is shown only at run time, so it does not cover the
        ' designer surface.
        If Not Me.DesignMode Then
            Me.lblInitEnCours.BringToFront()
            Me.lblInitEnCours.Visible = True
        End If

    End Sub


    Private Sub optTypePaiement_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTypePaiement.ValueChanged

        Me.ChangeTypePaiement()

    End Sub

    Private Sub spnMntArticle_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnMntArticle.ValueChanged

        ' The base HasCredit returns False, the default Boolean, so these spinner handlers only
        ' act in a type that overrides it.
        If Not Me.HasCredit Then Exit Sub

        Me.lblMnt.Text = Me.spnMntArticle.Value.ToString("0.00 " & VELRELIA.Environnement.Environnement.GetCurrencySymbol())
        ' Keeps the amount due in step with the counter while the price changes.
        Me.lblMntAPayer.Text = Me.lblMnt.Text

    End Sub

    Private Sub spnMntMin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnMntMin.ValueChanged

        If Not Me.HasCredit Then Exit Sub

        Me.InitControl()

    End Sub

    Private Sub spnMntMax_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnMntMax.ValueChanged

        If Not Me.HasCredit Then Exit Sub

        Me.InitControl()

    End Sub

    Private Sub ChangeTypePaiement()

        Me.InitControl()
        ' Enables only the panel whose inputs belong to the selected payment mode. InitControl
        ' runs first so the labels match the new mode.
        Me.pnlLibre.Enabled = Me.optTypePaiement.Value = "libre"
        Me.pnlFixe.Enabled = Me.optTypePaiement.Value = "fixe"

    End Sub


    Private Sub ImprimerTicket()
        Dim ChampsValeurs As Hashtable
        Dim Montant As String
        Dim Detail As VELRELIA.[Global].Journal.DetailEncaiss

        ' The prompt is shown even in debug mode, which returns just after it without printing.
        Me.lblInfo.Text = "PRENEZ  VOTRE  REÇU"
        Me.Refresh()

        If Me.ModeDebug_InhiberMonnayeur Then Exit Sub

        ChampsValeurs = New Hashtable

        'Recuperation du monnayeur physique
        '==================================

        'Paramétre l'imprimante du recu de rechargement (forcement la même que celle du Monnayeur car le montant est insere physiquement)
        If Me._PIC Is Nothing Then
            If Me.Trans IsNot Nothing Then
                Me._PIC = Me.Trans.GetFirstLecteurPic
            Else
                Exit Sub
            End If
        End If

        ChampsValeurs.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.LibelleTicket, "Reçu pour l'achat de repas")
        ChampsValeurs.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.NomTitulaire, Me._Hote_EleNom)
        ChampsValeurs.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.PrenomTitulaire, Me._Hote_ElePre)
        ' Formatted without a currency symbol. The currency name is added as a separate field
        ' below.
        Montant = Me._MntInsere.ToString("0.00")
        ChampsValeurs.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.Total_Cash, Montant)

        Detail = New VELRELIA.[Global].Journal.DetailEncaiss
        Detail.Etab_Payeur = ""
        Detail.Lieu_Compens = ""
        Detail.Num_Cheque = ""
        Detail.Nom_Tireur = ""
        Detail.Detail_Vente = "KIOSK"
        Detail.Date_Heure = Now
        Detail.MoyPaiement_Lib = "Espèces"


        ChampsValeurs.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.DetailEncaissement, Detail)

        ' Pluralises the currency name by appending "s" to the name returned for the current
        ' symbol.
        ChampsValeurs.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.CurrencySymbol, VELRELIA.Conversion.Convert.GetLibMonnaie(VELRELIA.Environnement.Environnement.GetCurrencySymbol()) + "s")

        Me.Trans.ImprimerTicketRecu(Me._PIC.Imprimante, ChampsValeurs)

    End Sub

    'Insertion de l'encaissement dans la BD
    Private Sub InsererEncaiss()
        Dim CpteId As Integer
        Dim Detail_Cred As VELRELIA.[Global].Journal.DetailCredit
        Dim Detail_Enc As VELRELIA.[Global].Journal.DetailEncaiss
        Dim CreanceId As Integer

        If Me.ModeDebug_InhiberEcritureBDD Then Exit Sub

        ' Writes to the journal only when the maintenance buttons are hidden, meaning normal
        ' operation. With the buttons shown, nothing is written.
        If Not Me.pnlBouton.Visible Then

            ' Employer-type hosts are never debited here and return before any lookup.
            If Me._Hote_Elecom = VELRELIA.[Global].TypeHote.Employeur Then Exit Sub

            'Récuperation du compte de credit par defaut pour les transactions affecté à l'application Ventes
            System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attendre)

            Detail_Cred = New VELRELIA.[Global].Journal.DetailCredit
            Detail_Enc = New VELRELIA.[Global].Journal.DetailEncaiss
            CreanceId = 0

            Detail_Enc.Etab_Payeur = ""
            Detail_Enc.Lieu_Compens = ""
            Detail_Enc.Num_Cheque = ""
            Detail_Enc.Nom_Tireur = ""
            Detail_Enc.Detail_Vente = "Kiosk"
            Detail_Enc.Date_Heure = Date.Now

            ' For the flat-rate application it first looks for a debt to settle. Any lookup
            ' exception is swallowed and leaves CreanceId at 0, which sends the payment to the
            ' self account.
            If Me._Appli_Id = VELRELIA.[Global].Appli.App_Forfait Then

                Try
                    CreanceId = VELRELIA.[Global].ELRETRA.GetCreanceSurLaquelleEncaisser(Me._Hote_Id, Me._Etab_Id)
                Catch ex As Exception

                End Try

                'Si une ou plusieurs créances ont été trouvées,on utilise la première (la plus ancienne) pour établir le FIFO (premier rentré, premier payé)
                'puis on informe l'hote de l'utilisation du credit
                If CreanceId > 0 Then
                    Me._TypeEncaissement = VELRELIA.[Global].Journal.TypeEncaiss.ELRETRA
                    ' A payment against a debt uses no default account, so the account id is -1
                    ' and the type becomes ELRETRA.
                    CpteId = -1

                    'Si la creance n'a pas pu être trouvée alors on impute l'encaissement au compte Self
                Else
                    Windows.Forms.MessageBox.Show("L'encaissement n'a pu être fait au titre du forfait. Il a été transformé en encaissement au titre du self.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me._TypeEncaissement = VELRELIA.[Global].Journal.TypeEncaiss.Self

                    'Recuperation du compte à créditer
                    CpteId = VELRELIA.[Global].Data.GetDefaultCompte(_Etab_Id, VELRELIA.[Global].Data.GetCompteAffect(VELRELIA.[Global].Appli.App_Self, _Hote_Elecom), 4)

                End If

            Else
                ' For other applications, the default account for the establishment and the
                ' account assigned to the application and host type. The last argument is 4 in
                ' both calls.
                CpteId = VELRELIA.[Global].Data.GetDefaultCompte(_Etab_Id, VELRELIA.[Global].Data.GetCompteAffect(_Appli_Id, _Hote_Elecom), 4)
            End If

            Detail_Cred.Compte_Credit_Id = CpteId
            ' The journal takes cents. For example, 2.50 euros inserted becomes 250.
            Detail_Cred.Mnt_Credit = Me._MntInsere * 100
            Detail_Cred.Hote_Id = Me._Hote_Id
            Detail_Cred.Creance_Id = CreanceId

            'Insertion de l'encaissement
            If VELRELIA.[Global].Journal.InsertEncaiss(Detail_Cred, Detail_Enc, 1, Detail_Cred.Mnt_Credit, Me._TypeEncaissement, Me._Hote_Id, -1) Then
            Else
                ' On success nothing is shown. On failure, ELRETRA payments get a " ELRETRA" suffix in
                ' the message.
                System.Windows.Forms.MessageBox.Show("Erreur lors de l'insertion de l'encaissement" & IIf(Me._TypeEncaissement = VELRELIA.[Global].Journal.TypeEncaiss.ELRETRA, " ELRETRA", ""), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' Restores the normal cursor after both the success and failure outcomes of the
            ' insert.
            System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)
        End If

    End Sub

#Region " GESTION DES BOUTONS SELON LE MODE "

    Protected Sub ModeControlDebug(ByVal Saisie As Boolean)

        ' Device callbacks can arrive on another thread, so the call is re-sent to the UI thread
        ' through the delegate declared at the end of the class.
        If Me.InvokeRequired Then
            Me.Invoke(New ModeControlDelegate(AddressOf ModeControlDebug), New Object() {Saisie})
        Else
            ' Saisie=True means setup mode: Start is red and disabled, and only Open is available.
            ' False turns Start green and enables the device commands.
            Me.cmdStart.BackColor = IIf(Saisie, Color.Red, Color.Green)
            Me.cmdStart.Enabled = Not Saisie
            Me.cmdClose.Enabled = Not Saisie
            Me.cmdOpen.Enabled = Saisie
            Me.cmdGetMntTubes.Enabled = Not Saisie
            Me.optTypePaiement.Enabled = Not Saisie
        End If

    End Sub

    Protected Sub ModeControlInit(ByVal Saisie As Boolean, Optional ByVal ShowInitEnCours As Boolean = True)

        ' During init, Validate and Cancel are disabled. The waiting label can be hidden even
        ' while init is still running.
        Me.lblInitEnCours.Visible = Saisie AndAlso ShowInitEnCours
        Me.cmdValider.Enabled = Not Saisie
        Me.cmdAnnuler.Enabled = Not Saisie

    End Sub

#End Region

    Public Overridable Sub CloseDialogue()

    End Sub

    ''' <summary>
    ''' The order matters. The receipt prints before the journal insert, and the 4-second pause on
    ''' the calling thread leaves the change display visible before EndTransaction tells listeners
    ''' the transaction is over.
    ''' </summary>
    Protected Overridable Sub FinTransaction(ByVal Succes As Boolean)

        Try
            Me.cmdValider.Enabled = False
            Me.cmdAnnuler.Enabled = False

            If Succes Then
                ' Appending here also triggers txtDebug_TextChanged, which copies this line to the
                ' log file.
                Me.txtDebug.AppendText("_Hote_Id=" & _Hote_Id & " _MntInsere=" & _MntInsere & " spnMntArticle.Value=" & spnMntArticle.Value & vbCrLf)

                ImprimerTicket()
                'Insertion de l'encaissement dans la BD
                InsererEncaiss()
                'Affichage retour monnaie
                Threading.Thread.Sleep(4000)
            End If

            ' Raised on failure too, with Succes False and the amount inserted so far. If anything
            ' above throws, ErrorMessage is raised in its place and EndTransaction is not.
            RaiseEvent EndTransaction(Me, New EndTransactionEventArgs(Me._MntInsere, Succes))

        Catch ex As Exception
            RaiseEvent ErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' With no body this returns False. Derived acceptors override it to allow the amount handlers
    ''' above to run.
    ''' </summary>
    Protected Overridable Function HasCredit() As Boolean

    End Function

    Public Overridable Sub OpenDialogue()

        'Initialisation control
        Me.lblInfo.Top = Me.lblMnt.Bottom
        ' Fits the info label into the gap between the amount counter and the empty-tube label.
        Me.lblInfo.Height = Me.lblTubeVide.Top - Me.lblMnt.Bottom
        Me.Refresh()

    End Sub

    Public Overridable Function WaitOpenCom(ByVal TimeOut As Integer) As Boolean

        ' The base version reports the port as open immediately and ignores the timeout.
        Return True

    End Function

    Private Sub txtDebug_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDebug.TextChanged

        Try
            ' AppendText lines end with CrLf, so the last entry in Lines is empty and the one
            ' before it is the text just added. Any failure, such as too few lines or a file
            ' error, is ignored.
            VELRELIA.IO.FileRW.AddToLogFile(VELRELIA.[Global].Variables.AppDir & "\LogMonnayeur.txt", Me.txtDebug.Lines(Me.txtDebug.Lines.Length - 2))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Matches ModeControlDebug's signature so that method can re-invoke itself on the UI thread.
    ''' </summary>
    Private Delegate Sub ModeControlDelegate(ByVal Saisie As Boolean)

End Class
