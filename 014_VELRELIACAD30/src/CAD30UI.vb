Imports VELRELIA.Global
Imports VELRELIA.DriverPIC

''' <summary>
''' Console de paiement CB de la borne (module CAD30) : demande de solvabilité du montant, puis
''' enregistrement de la transaction, avec l'afficheur et le ticket du module.
''' EndSolvabilite marque la fin de la solvabilité, EndTransaction la fin de toute transaction.
''' </summary>
Public Class CAD30UI
    Inherits System.Windows.Forms.UserControl

    Public Event EndSolvabilite(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event EndTransaction(ByVal sender As Object, ByVal e As TransactionEventArgs)

    Private WithEvents lblAfficheur As New Label
    Private WithEvents lblMontant As New Label
    Private WithEvents txtTicket As New TextBox
    Private _ModuleCB As CAD30

    Public Property AppliCompte As Byte
    Public Property CarteTest As Boolean
    Public Property Division_Divcod As String
    Public Property Etab_Id As Byte
    Public Property Hote_Carte As String
    Public Property Hote_Elecom As TypeHote
    Public Property Hote_EleNom As String
    Public Property Hote_ElePre As String
    Public Property Hote_Id As Integer
    Public Property ModeDebug_InhiberCB As Boolean
    Public Property ModeDebug_InhiberEcritureBDD As Boolean
    Public Property ModeSimulation As Boolean
    Public Property Montant As Integer
    Public Property MontantDecimal As String
    Public Property PIC As CartePIC
    Public Property Trans As frmTransPIC
    Public Property TypeEncaissement As Journal.TypeEncaiss

    Public Sub New()
        lblAfficheur.Font = New Font("Courier New", 20.0!, FontStyle.Bold)
        lblAfficheur.TextAlign = ContentAlignment.MiddleCenter
        lblAfficheur.BackColor = Color.Black
        lblAfficheur.ForeColor = Color.Lime
        lblAfficheur.SetBounds(40, 60, 640, 120)
        lblMontant.Font = New Font("Microsoft Sans Serif", 16.0!, FontStyle.Bold)
        lblMontant.TextAlign = ContentAlignment.MiddleCenter
        lblMontant.BackColor = Color.Transparent
        lblMontant.SetBounds(40, 10, 640, 40)
        txtTicket.Multiline = True
        txtTicket.ReadOnly = True
        txtTicket.ScrollBars = ScrollBars.Vertical
        txtTicket.Font = New Font("Courier New", 9.0!)
        txtTicket.SetBounds(40, 200, 640, 360)
        Controls.AddRange(New Control() {lblMontant, lblAfficheur, txtTicket})
    End Sub

    ''' <summary>
    ''' Module CB qui porte la transaction ; la console en reçoit les réponses tant qu'elle l'a.
    ''' </summary>
    Public Property ModuleCB As CAD30
        Get
            Return _ModuleCB
        End Get
        Set(ByVal value As CAD30)
            Detacher()
            _ModuleCB = value
            If value Is Nothing Then Exit Property
            AddHandler value.EtatCAD30, AddressOf CB_EtatCAD30
            AddHandler value.Erreur, AddressOf CB_Erreur
            AddHandler value.Afficheur, AddressOf CB_Afficheur
            AddHandler value.Ticket, AddressOf CB_Ticket
        End Set
    End Property

    ''' <summary>
    ''' Ouvre le module et lance la solvabilité du montant (en centimes).
    ''' </summary>
    Public Sub StartTransaction(ByVal iMontant As Integer)
        Montant = iMontant
        lblMontant.Text = (iMontant / 100).ToString("C")
        If Not _ModuleCB.IsOpen AndAlso Not _ModuleCB.Open() Then Exit Sub
        _ModuleCB.DemandeSolvabilite(iMontant, CarteTest)
    End Sub

    Public Sub AbandonSovabilite()
        _ModuleCB.DemandeAbandon()
    End Sub

    Private Sub CB_EtatCAD30(ByVal sender As Object, ByVal e As EtatCAD30EventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New CAD30.EtatCAD30Handler(AddressOf CB_EtatCAD30), sender, e)
            Exit Sub
        End If
        Select Case e.Demande
            Case DemandeCAD30.NumDemande.Solvabilite
                RaiseEvent EndSolvabilite(Me, EventArgs.Empty)
                If e.Etat = EMVBase.CREtat.Disponible AndAlso e.Solvabilite.SolvabiliteAboutie Then
                    ' Seule une carte de paiement est débitée ; une autre carte annule (montant 0).
                    _ModuleCB.startDemandeWithTempo(New DemandeCAD30(DemandeCAD30.NumDemande.Enregistrement), _
                                                    IIf(e.Solvabilite.TypeCarte = EMVSolvabilite.CRTypeCarte.CarteDePaiement, Montant, 0))
                Else
                    Terminer(New TransactionEventArgs(False, True))
                End If
            Case DemandeCAD30.NumDemande.Enregistrement
                Terminer(New TransactionEventArgs(e.Enregistrement.EnregistrementAbouti, False, e.Enregistrement.InfosEnregistrement))
            Case DemandeCAD30.NumDemande.Abandon
                Terminer(New TransactionEventArgs(False, True))
        End Select
    End Sub

    Private Sub CB_Erreur(ByVal sender As Object, ByVal e As InfosEventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New CAD30.ErreurHandler(AddressOf CB_Erreur), sender, e)
            Exit Sub
        End If
        lblAfficheur.Text = e.InfosMessage
        RaiseEvent EndSolvabilite(Me, EventArgs.Empty)
        Terminer(New TransactionEventArgs(False, True))
    End Sub

    Private Sub CB_Afficheur(ByVal sender As Object, ByVal e As AfficheurEventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New CAD30.AfficheurHandler(AddressOf CB_Afficheur), sender, e)
        Else
            lblAfficheur.Text = e.OriginalText
        End If
    End Sub

    Private Sub CB_Ticket(ByVal sender As Object, ByVal e As InfosEventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New CAD30.TicketHandler(AddressOf CB_Ticket), sender, e)
        Else
            txtTicket.AppendText(e.InfosMessage & vbCrLf)
        End If
    End Sub

    Private Sub Terminer(ByVal e As TransactionEventArgs)
        Detacher()
        RaiseEvent EndTransaction(Me, e)
    End Sub

    Private Sub Detacher()
        If _ModuleCB Is Nothing Then Exit Sub
        RemoveHandler _ModuleCB.EtatCAD30, AddressOf CB_EtatCAD30
        RemoveHandler _ModuleCB.Erreur, AddressOf CB_Erreur
        RemoveHandler _ModuleCB.Afficheur, AddressOf CB_Afficheur
        RemoveHandler _ModuleCB.Ticket, AddressOf CB_Ticket
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then Detacher()
        MyBase.Dispose(disposing)
    End Sub
End Class
