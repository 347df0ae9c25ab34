Imports VELRELIA.Global
Imports VELRELIA.DriverPIC

Public Class frmKiosk

    ''' <summary>
    ''' Set only by the end-of-transaction handler; once True, closing is allowed.
    ''' </summary>
    Private bFin As Boolean = False
    ''' <summary>
    ''' Makes sure a close request asks the terminal to abort only once.
    ''' </summary>
    Private bDemandeAbandon As Boolean = False
    Private bSolvabiliteEnCours As Boolean = False


    Public Property CarteTest() As Boolean = False
    Public Property ModeSimulation() As Boolean = False
    Public Property ModuleCB As CAD30

    ' Expose la trans au module
    Public Property Trans As frmTransPIC
        Get
            Return CB.Trans
        End Get
        Set(value As frmTransPIC)
            CB.Trans = value
        End Set
    End Property


    ' ==============================================================
    ' Chargement de la fenêtre de l'EVROTEC
    ' ==============================================================
    Private Sub frmKiosk_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GlobalInit.InitGlobalConfigEVROTEC()


        ' Création de l'interface logicielle CB
        CB.Hote_Id = 1


        CB.ModeDebug_InhiberEcritureBDD = True

        ' These settings are copied to the control before the transaction is started below.
        CB.ModeSimulation = _ModeSimulation
        CB.CarteTest = _CarteTest
        CB.ModuleCB = _ModuleCB

        ' Lancer la procedure de solvabilite
        Me.bSolvabiliteEnCours = True
        ' The flag is set first, so closing is blocked from the start of the card check.
        CB.StartTransaction(100)

    End Sub


    ' ==============================================================
    ' Fermeture de la fenêtre de l'EVROTEC
    ' ==============================================================
    Private Sub frmKiosk_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The payment control is disposed only after the window has closed.
        CB.Dispose()
    End Sub

    ' ==============================================================
    ' Demande de fermeture de la fenêtre de l'EVROTEC
    ' ==============================================================
    Private Sub frmKiosk_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cas d'une abandon clavier sur solvabiltié : pas de fermeture possible 
        If bSolvabiliteEnCours Then
            ' While the card check runs, every close request is refused.
            e.Cancel = True
            Exit Sub
        End If

        ' Demande d'abandon d'une transaction (toujours via le clavier - touche Abandon)
        If bFin = False AndAlso bDemandeAbandon = False Then
            ' The first close request before the end only asks the terminal to abort; the window
            ' stays open until EndTransaction.
            e.Cancel = True
            bDemandeAbandon = True
            CB.AbandonSovabilite()
            Exit Sub
        End If

        ' Autoriser la fermeture quand la transaction est terminée
        If bFin = True Then
            e.Cancel = False
            Exit Sub
        End If

    End Sub


    ' ==============================================================
    ' Fin de sovabilité
    ' ==============================================================
    Private Sub CB_EndSolvabilite(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB.EndSolvabilite
        Me.bSolvabiliteEnCours = False
    End Sub


    ' ==============================================================
    ' Fin de transaction
    ' ==============================================================

    Private Sub CB_EndTransaction(ByVal sender As Object, ByVal e As TransactionEventArgs) Handles CB.EndTransaction

        ' Tout transaction doit se traduire par une fin de transaction de la CB
        Me.bSolvabiliteEnCours = False
        ' Must be set before Close, otherwise FormClosing would cancel and request an abort.
        Me.bFin = True

        ' Fermer la console de CB
        Me.Close()
    End Sub

End Class
