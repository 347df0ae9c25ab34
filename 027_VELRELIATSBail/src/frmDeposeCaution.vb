' Dialog that records a deposit payment: an amount, a payment account, a payer establishment, a
' clearing place and a free-text detail. On load it fills the three combo boxes from database
' queries and puts the focus on the amount. When OK passes validation, it builds fresh
' DetailEncaiss and DetailCredit objects and keeps the chosen account id. It then closes with
' DialogResult.OK. The caller should read the read-only properties only after an OK result; until
' then they stay Nothing and 0.
Imports VELRELIA.Global.Journal
Imports VELRELIA.Config.Config
Imports VELRELIA.Affichage.Affichage

Public Class frmDeposeCaution

#Region "Attributes"
    Private _DetailEncaiss As DetailEncaiss = Nothing
    Private _DetailCredit As DetailCredit = Nothing
    ''' <summary>
    ''' Holds the Compte_Id of the chosen payment account, since the payment combo is filled with
    ''' TSC_Compte ids.
    ''' </summary>
    Private _Compte5_Id As Integer
#End Region

#Region "Property"
    Public ReadOnly Property DetailEncaiss() As DetailEncaiss
        Get
            Return Me._DetailEncaiss
        End Get
    End Property

    Public ReadOnly Property DetailCredit() As DetailCredit
        Get
            Return Me._DetailCredit
        End Get
    End Property

    Public ReadOnly Property Compte5_Id() As Integer
        Get
            Return Me._Compte5_Id
        End Get
    End Property
#End Region

#Region "Evènements"
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If IsSaisieValide() = True Then
            ' New objects are created only on a valid OK, so a cancelled dialog leaves both
            ' properties Nothing.
            Me._DetailEncaiss = New DetailEncaiss
            Me._DetailCredit = New DetailCredit
            Me._DetailEncaiss.Etab_Payeur = Me.cboEtabPayeur.Text
            Me._DetailEncaiss.Lieu_Compens = Me.cboLieuCompens.Text
            Me._DetailEncaiss.MoyPaiement_Lib = Me.cboMoyPaiement.Text
            ' The amount goes on the credit object, converted through AmountToInteger, not on the
            ' collection object.
            Me._DetailCredit.Mnt_Credit = VELRELIA.Conversion.Convert.AmountToInteger(Me.txtMontant.Value)
            Me._DetailEncaiss.Detail_Vente = CStr(Me.txtDetail.Value)
            ' Timestamp is taken at confirmation time, not when the form opened.
            Me._DetailEncaiss.Date_Heure = Now
            Me._Compte5_Id = CInt(Me.cboMoyPaiement.Value)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub frmDeposeCaution_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SelectListeMoyPaiement()
        SelectListeEtabPayeur()
        SelectListeLieuCompensation()
        ' Focus and selection follow the combo loading, so the user can type an amount straight
        ' away.
        Me.txtMontant.Select()
        Me.txtMontant.SelectAll()
    End Sub

    Private Sub frmDeposeCaution_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                ' Enter reuses the OK handler, so validation still applies and an invalid entry
                ' keeps the form open.
                Me.cmdOk.PerformClick()
            Case Windows.Forms.Keys.Escape
                Me.cmdAnnuler.PerformClick()
        End Select
    End Sub
#End Region

#Region "Méthodes privées"
    Private Function IsSaisieValide() As Boolean
        ' Clears earlier marks first; checks then stop at the first failure, so at most one
        ' control is flagged, the amount before the payment method.
        ErrProvider.Clear()
        If Me.txtMontant.Value = 0 Then
            ErrProvider.SetError(Me.txtMontant, "Un montant doit être saisie")
            Return False
        End If
        If Me.cboMoyPaiement.Value = 0 Then
            ErrProvider.SetError(Me.cboMoyPaiement, "Un mode de paiement doit être sélectionné")
            Return False
        End If
        Return True
    End Function

    Private Sub SelectListeEtabPayeur()
        Cursor.Current = Curseur(Curseurs.Attente)
        Dim sSQL As String
        sSQL = "SELECT EtabPayeur_Id, EtabPayeur_Lib "
        sSQL += "FROM TSC_EtabPayeur "
        sSQL += "ORDER BY EtabPayeur_Lib "
        ' The id column becomes each item's value and the label column its displayed text.
        VELRELIA.Global.Controls.RempliCombo(sSQL, Me.cboEtabPayeur, "EtabPayeur_Id", "EtabPayeur_Lib")
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    Private Sub SelectListeLieuCompensation()
        Cursor.Current = Curseur(Curseurs.Attente)
        Dim sSQL As String
        sSQL = "SELECT LieuCompens_Id, LieuCompens_Lib "
        sSQL += "FROM TSC_LieuCompens "
        sSQL += "ORDER BY LieuCompens_Lib "
        VELRELIA.Global.Controls.RempliCombo(sSQL, Me.cboLieuCompens, "LieuCompens_Id", "LieuCompens_Lib")
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    Private Sub SelectListeMoyPaiement()
        Dim DernierModifie As Integer = 0
        Cursor.Current = Curseur(Curseurs.Attente)
        ' || is SQL string concatenation, giving labels such as "Compte_Lib - Compte_Cpt_Affect".
        Dim sSQL As String = "SELECT TSC_Compte.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) As Lib "
        sSQL += "FROM TSC_MoyPaiement "
        sSQL += vbTab & "INNER JOIN TSC_Compte ON TSC_MoyPaiement.Compte_Id = TSC_Compte.Compte_Id "
        ' The subquery keeps only accounts linked to at least one establishment returned by
        ' GetListEtab.
        sSQL += " WHERE      (SELECT COUNT(DISTINCT TSC_CompteEtab.Etab_Id) "
        sSQL += "             FROM TSC_CompteEtab "
        sSQL += "             WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        ' That list is pasted verbatim inside IN (...), so it must already be comma-separated SQL
        ' values.
        sSQL = sSQL + "               AND TSC_CompteEtab.Etab_Id IN (" + VELRELIA.Global.Autorisation.GetListEtab() + ") "
        sSQL += "           ) > 0 "
        sSQL += " ORDER BY Compte_Cpt_Affect "
        VELRELIA.Global.Controls.RempliCombo(sSQL, Me.cboMoyPaiement, "Compte_Id", "Lib")
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub
#End Region

End Class
