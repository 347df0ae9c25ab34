' Event handlers and private helpers of a UserControl for entering receipts: a grid of account
' lines with credit amounts, plus payment method, payer establishment, clearing place and cheque
' number fields. Changing a line's account recomputes the before and after balances, and changing
' an amount recomputes the after balance and the total. The amount cell gets a drop-down helper
' editor that depends on the account's application. The fields _TypeEncaissement, _HoteId and
' _Etab_Id decide which cells can be entered, which rows may be deleted and which accounts the
' payment-method combo lists. Other helpers drive the C4000 object to read or print a cheque, show
' and hide past receipts, and fill the combos from SQL queries.
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports System.ComponentModel
Imports VELRELIA.DataClass
Imports VELRELIA.Environnement
Imports VELRELIA.Validation
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.LecteurCheque

Partial Public Class TS_Encaissement
  Inherits System.Windows.Forms.UserControl

#Region "Déclarations Module Variables"
#End Region

#Region "Déclarations Propriétés et Enumerations"




#End Region

#Region "Déclarations Variables de Gestion"
#End Region

#Region "Méthodes événements contrôles"
  Private Sub cboMoyPaiement_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMoyPaiement.AfterCloseUp
    ' Reacts only when the drop-down closes, so typing a value without opening the list leaves the
    ' cheque-related fields as they are.
    If cboMoyPaiement.Value = 1 OrElse cboMoyPaiement.Value = 3 Then ' Espèce ou Chèques de Voyage
      txtNumChq.Clear() : cboLieuCompens.Value = Nothing : cboEtabPayeur.Value = Nothing
    End If
  End Sub

  Private Sub cboLieuComp_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles cboLieuCompens.EditorButtonClick
  End Sub

  Private Sub cboEtabPayeur_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles cboEtabPayeur.EditorButtonClick
  End Sub

  Private Sub grdSaisieEncaiss_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdSaisieEncaiss.BeforeCellActivate
    ' In this mode no cell of the grid can be activated, whatever its column.
    If _TypeEncaissement = Journal.TypeEncaiss.CREDIT_COMPTE Then
      e.Cancel = True  ' On bloque l’accès à la cellule
    ElseIf e.Cell.Column.Key.ToUpper = "Encaisseur".ToUpper Or e.Cell.Column.Key.ToUpper = "Journal_Solde_Avant".ToUpper Or e.Cell.Column.Key.ToUpper = "Journal_Solde_Apres".ToUpper Or e.Cell.Column.Key.ToUpper = "Creance_Id".ToUpper Then
      e.Cancel = True  ' On bloque l’accès à la cellule
    ElseIf e.Cell.Column.Key.ToUpper = "Journal_Mnt_Credit".ToUpper Then

      ' Pour gérer l’aide à la saisie, on va afficher un control particulier en fonction de l’AppliId du CompteId
      Dim AppliId As Appli = [Global].Data.GetCompteAffect(Conversion.Convert.ToInt(e.Cell.Row.Cells.Item("Compte_Id").Value))
      Dim dtTarif As DataTable = Nothing


      ' The application tied to the line's account picks the helper editor for the amount cell. A
      ' TS account gets a quantity picker, an ArticleStock account gets an article picker, and any
      ' other account gets a plain cell with no helper.
      If AppliId = Appli.TS Then
        ' Cela équivaut à un vrai achat => Quantite
        If e.Cell.EditorControl Is Nothing OrElse (e.Cell.EditorControl IsNot Nothing AndAlso Not TypeOf CType(CType(e.Cell.EditorControl, UltraTextEditor).ButtonsRight(0), DropDownEditorButton).Control Is TS_EncaissQuantite) Then
          e.Cell.EditorControl = AddEditorControl(ControleAAjouter.TS_EncaissQuantite)
        End If
        Dim EncaissQte As TS_EncaissQuantite = CType(CType(CType(e.Cell.EditorControl, UltraTextEditor).ButtonsRight(0), DropDownEditorButton).Control, TS_EncaissQuantite)

        ' The helper's currently bound table is copied and passed back to Init with the helper's
        ' own Montant, so Init gets a separate table instead of the instance it is already
        ' showing.
        dtTarif = DirectCast(EncaissQte.grdTarif.DataSource, DataTable)
        If dtTarif IsNot Nothing Then dtTarif = dtTarif.Copy()

        ' Host and establishment context is copied from the row and the form before Init, so the
        ' helper works for the host of the line being edited.
        EncaissQte.Hote_Elecom = CType(e.Cell.Row.Cells("Hote_Elecom").Value, TypeHote)
        EncaissQte.Hote_Id = CType(e.Cell.Row.Cells("Hote_Id").Value, Integer)
        EncaissQte.Etab_Id = _Etab_Id
        EncaissQte.Appli_Id = AppliId
        EncaissQte.Init(dtTarif, EncaissQte.Montant)
      ElseIf AppliId = Appli.ArticleStock Then


        If e.Cell.EditorControl Is Nothing OrElse (e.Cell.EditorControl IsNot Nothing AndAlso Not TypeOf CType(CType(e.Cell.EditorControl, UltraTextEditor).ButtonsRight(0), DropDownEditorButton).Control Is TS_EncaissArticleAVendre) Then
          e.Cell.EditorControl = AddEditorControl(ControleAAjouter.TS_EncaissArticleAVendre)
        End If
        Dim EncaissArticleAVendre As TS_EncaissArticleAVendre = CType(CType(CType(e.Cell.EditorControl, UltraTextEditor).ButtonsRight(0), DropDownEditorButton).Control, TS_EncaissArticleAVendre)

        ' Same sequence as the TS branch, but it reads the article grid's table and initialises
        ' the article picker.
        dtTarif = DirectCast(EncaissArticleAVendre.grdArticle.DataSource, DataTable)
        If dtTarif IsNot Nothing Then dtTarif = dtTarif.Copy()

        EncaissArticleAVendre.Hote_Elecom = CType(e.Cell.Row.Cells("Hote_Elecom").Value, TypeHote)
        EncaissArticleAVendre.Hote_Id = CType(e.Cell.Row.Cells("Hote_Id").Value, Integer)
        EncaissArticleAVendre.Etab_Id = _Etab_Id
        EncaissArticleAVendre.Appli_Id = AppliId
        EncaissArticleAVendre.Init(dtTarif, EncaissArticleAVendre.Montant)
      Else
        ' Clearing the editor removes any picker left from an earlier activation of this cell.
        e.Cell.EditorControl = Nothing
      End If
    Else
      ' Dans le cas d’un credit Compte, l’utilisateur doit choisir l’établissement payeur avant de choisir les moyens de paiement. 
      If e.Cell.Column.Key.ToUpper = "Compte_Id".ToUpper And (_TypeEncaissement = Journal.TypeEncaiss.CREDIT_COMPTE_HOTE Or _TypeEncaissement = Journal.TypeEncaiss.CREDIT_COMPTE_CREANCE) Then
        e.Cancel = True  ' On bloque l’accès à la cellule
      End If
    End If

  End Sub

  Private Sub grdSaisieEncaiss_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles grdSaisieEncaiss.BeforeSortChange
    ' Sorting is allowed only in read mode, so the row order stays stable while lines are being
    ' entered.
    e.Cancel = Not (Me.grdSaisieEncaiss.ModeEdit = ModeEdit.Lecture)
  End Sub

  Private Sub grdSaisieEncaiss_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdSaisieEncaiss.CellChange
    If e.Cell.Column.Key.ToUpper = "Compte_Id".ToUpper Then
      ' Both balances depend on the account, so a new account refreshes the before balance first
      ' and then the after balance computed from it.
      CalculSoldeAvant()
      CalculSoldeApres()

      ' ============ >  Si on écrit dans la dernière ligne vide on doit en créer une nouvelle
      If e.Cell.Row.Index = grdSaisieEncaiss.Rows.Count - 1 And e.Cell.Text <> "" And _TypeEncaissement = Journal.TypeEncaiss.VENTE_ET_CREDIT_COMPTE Then
        ' A blank line is added only when the last row gets an account in VENTE_ET_CREDIT_COMPTE
        ' mode, so there is always an empty line to type into next.
        grdSaisieEncaiss.Bands(0).AddNew()
        ' On complette avec les bonnes infos
        If _JetId > 0 Then
          ' These writes target the row just edited, not the new one. A cash-journal identifier
          ' takes priority and is then overridden by the host's data when a host is set.
          grdSaisieEncaiss.Rows(e.Cell.Row.Index).Cells.Item("Jet_Id").Value = CType(_JetId, Integer)
          grdSaisieEncaiss.Rows(e.Cell.Row.Index).Cells.Item("Encaisseur").Value = "CJ"
          grdSaisieEncaiss.Rows(e.Cell.Row.Index).Cells.Item("Hote_Elecom").Value = 3
        End If
        If _HoteId > 0 AndAlso _TypeEncaissement <> Journal.TypeEncaiss.CREDIT_COMPTE Then
          grdSaisieEncaiss.Rows(e.Cell.Row.Index).Cells.Item("Hote_Id").Value = CInt(_HoteId)
          grdSaisieEncaiss.Rows(e.Cell.Row.Index).Cells.Item("Encaisseur").Value = _HoteNomPrenom
          grdSaisieEncaiss.Rows(e.Cell.Row.Index).Cells.Item("Hote_Elecom").Value = CInt(_HoteElecom)
        End If
        ' The added row, now last, starts with a before balance shown as 0.00.
        grdSaisieEncaiss.Rows(grdSaisieEncaiss.Rows.Count - 1).Cells.Item("Journal_Solde_Avant").Value = 0.ToString("0.00")
      End If

      ' ============ >  On se met sur le champ du montant de la ligne active pour saisie
      Try
        ' Focus moves to the amount of the same line and enters edit mode with the text selected.
        ' Any exception raised while moving focus is ignored, so the account change is kept.
        e.Cell.Row.Cells.Item("Journal_Mnt_Credit").Activate()
        Me.grdSaisieEncaiss.PerformAction(UltraGridAction.EnterEditMode)
        e.Cell.Row.Cells.Item("Journal_Mnt_Credit").SelectAll()
        AfficherControlCacheDerriereListeDeroulanteCelluleActive()
      Catch
      End Try

    ElseIf e.Cell.Column.Key.ToUpper = "Journal_Mnt_Credit".ToUpper Then
      ' On recalcule les soldes affichés dans tout encaissement
      CalculSoldeApres()
      CalculTotal()
    Else

    End If
    ' Runs after every cell change, whatever the column, so the article total stays in step with
    ' the grid.
    CalculTotalArticleAVendre()
  End Sub

  Private Sub BoutonsValide_ValiderClick() Handles BoutonsValide.ValiderClick
    ValideEncaissement()
  End Sub

  Private Sub BoutonsValide_AnnulerClick() Handles BoutonsValide.AnnulerClick
    AnnulerEncaissement()
  End Sub
  Private Sub chkToutesLesCreances_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkToutesLesCreances.CheckedChanged
    FiltrerCreances()
  End Sub

  Private Sub grdSaisieEncaiss_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdSaisieEncaiss.KeyPress
    ' Nothing to filter when no cell is active.
    If grdSaisieEncaiss.ActiveCell Is Nothing Then Return

    ' On sort de la cellule en cours d’édition dès la saisie de la touche entrée
    If Asc(e.KeyChar) = Keys.Enter Then
      ' On se positionne direcement sur la liste des moyen de paiement
      cboMoyPaiement.Focus()

    ElseIf e.KeyChar = "." Or e.KeyChar = "," Then
      ' On accepte de saisir un seul des deux séparateur
      If grdSaisieEncaiss.ActiveCell.Text.IndexOf(".") = -1 And grdSaisieEncaiss.ActiveCell.Text.IndexOf(",") = -1 Then
        ' Either key is accepted once and replaced by the system decimal separator. For example,
        ' "12" plus "," becomes "12" plus the local separator, while "12.5" plus "," is rejected.
        e.KeyChar = Environnement.Environnement.GetDecimalSeparator
      Else
        ' A second separator is dropped, whichever of the two characters is already present.
        e.Handled = True
      End If

    ElseIf Asc(e.KeyChar) = Keys.Back Then

    ElseIf Not Validation.Validate.IsValidKey(CShort(Asc(e.KeyChar)), Validation.Validate.TypeSaise.Numerique_Entier) Then
      ' Backspace falls through untouched. Any other key that is not valid for whole-number entry
      ' is discarded.
      e.Handled = True

    End If
  End Sub

  Private Sub cboEtabPayeur_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboEtabPayeur.Validating

    ' Si la valeur saisie n’existe pas dans la liste, on propose à l’utilisateur de l’ajouter
    ' Si l’utilisateur dit non, on poursuit en passant au control suivant
    ' sinon, on relance l’insertion dans la base
    If Not cboEtabPayeur.Text.Trim.Equals(String.Empty) Then

      ' Blank text skips the check. e.Cancel is never set, so focus can always leave the combo
      ' whatever the answer.
      If Not IsEtabPayeurExist(cboEtabPayeur.Text) Then
        If Windows.Forms.MessageBox.Show(rmMessage.GetObject("TS_Encaissement.MsgBoxInsertEtabPayeur1") & ControlChars.NewLine & rmMessage.GetObject("TS_Encaissement.MsgBoxInsertEtabPayeur2"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
          InsertEtabPayeur()

        Else
          ' Refusing to add the entry moves focus on, and the unlisted text stays in the combo.
          SelectNextControl(CType(sender, Control), True, False, False, False)
        End If
      End If
    End If

  End Sub

  Private Sub cboLieuCompens_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboLieuCompens.Validating

    ' Si la valeur saisie n’existe pas dans la liste, on propose à l’utilisateur de l’ajouter
    ' Si l’utilisateur dit non, on poursuit en passant au control suivant
    ' sinon, on relance l’insertion dans la base
    If Not cboLieuCompens.Text.Trim.Equals(String.Empty) Then

      ' Same flow as for the payer establishment, using the clearing place list and its insert
      ' helper.
      If Not IsLieuCompExist(cboLieuCompens.Text) Then
        If Windows.Forms.MessageBox.Show(rmMessage.GetObject("TS_Encaissement.MsgBoxInsertLieuComp1") & ControlChars.NewLine & rmMessage.GetObject("TS_Encaissement.MsgBoxInsertLieuComp2"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
          InsertLieuComp()

        Else
          SelectNextControl(CType(sender, Control), True, False, False, False)
        End If
      End If
    End If
  End Sub

  Private Sub txtNumChq_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtNumChq.EditorButtonClick
    ' Reading is disabled unless the configuration key bChequeActive is true; it defaults to
    ' false.
    If Not Variables.ConfigTS.Value("bChequeActive", False) Then Return

    Dim Lecteur As C4000
    Dim CMC7 As String

    Try
      ' The main form is flagged before the device is opened and gets a short pause; errors raised
      ' by the flag call are ignored.
      Variables.fMain.SetLectureChequeParF11EnCours(True)
      System.Threading.Thread.Sleep(200)
    Catch ex As Exception
    End Try

    ' The serial port number comes from the configuration key iChequeCOM and defaults to 1.
    Lecteur = New C4000(Variables.ConfigTS.Value("iChequeCOM", 1))
    Try
      Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
      CMC7 = Lecteur.Lire()
      ' The length check keeps both substrings in range. With a 31-character string, characters 0
      ' to 6 go to the cheque number and characters 12 to 15 select the payer establishment.
      If Not CMC7.Equals(String.Empty) AndAlso CMC7.Length >= 31 Then
        txtNumChq.Text = CMC7.Substring(0, 7)
        SelectEtabPayeur(CMC7.Substring(12, 4))
        cboMoyPaiement.Value = 2
        SelectLieuCompensation("France")
        ' The association result only ends the Try block, and control goes on to the clean-up
        ' below either way.
        If Not [Global].Data.AssocierCMC7SiBesoin(_HoteId, CMC7) Then Exit Try
      Else
        txtNumChq.Text = String.Empty
      End If
    Catch ex As Exception
      Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

    ' The flag is reset and the cursor restored after success, an empty read or a reported error
    ' alike.
    Try
      Variables.fMain.SetLectureChequeParF11EnCours(False)
    Catch ex As Exception
    End Try
    Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
  End Sub

  Private Sub cmdRemplirChq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemplirChq.Click
    Dim Lecteur As C4000
    Dim Ordre As String

    Try
      Variables.fMain.SetLectureChequeParF11EnCours(True)
      System.Threading.Thread.Sleep(200)
    Catch ex As Exception
    End Try

    Lecteur = New C4000(Variables.ConfigTS.Value("iChequeCOM", 1))
    Try
      Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
      ' The payee text comes from the configuration key sChequeOrdre. When it is blank, the name
      ' of the current establishment is used instead.
      Ordre = Variables.ConfigTS.Value("sChequeOrdre", "")
      If Ordre.Trim.Length = 0 Then
        Ordre = Variables.ListEtabConfig(_Etab_Id).Etab_Nom
      End If
      ' The amount printed is the grid total shown in txtTotalEncaiss, converted to an integer
      ' amount. Unlike reading, printing is not gated by bChequeActive.
      Lecteur.Remplir(Conversion.Convert.AmountToInteger(txtTotalEncaiss.Text), Ordre)
    Catch ex As Exception
      Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

    Try
      Variables.fMain.SetLectureChequeParF11EnCours(False)
    Catch ex As Exception
    End Try
    Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
  End Sub

  Private Sub cmdAjouterHote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAjouterHote.Click
    Dim frmRecherche As New frmHoteRecherche
    frmRecherche.RechercherVisible = False
    frmRecherche.SelectBand = HoteRechercheReponse.Hote
    ' The search dialog opens straight on the host band. In CREDIT_COMPTE_CREANCE mode the chosen
    ' host is added with its receivables, otherwise as a plain host.
    If frmRecherche.ShowDialog() = Windows.Forms.DialogResult.OK Then
      If _TypeEncaissement = Journal.TypeEncaiss.CREDIT_COMPTE_CREANCE Then
        AjouteHoteCreances(frmRecherche.Hote_Id, False)
      Else
        AjouteHote(frmRecherche.Hote_Id)
      End If
    End If
  End Sub

  Private Sub cmdLastEncaiss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLastEncaiss.Click
    pnlLastEncaiss.Visible = True
    pnlLastEncaiss.BringToFront()
  End Sub

  Private Sub cmdAnnulerLastEncaiss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulerLastEncaiss.Click
    pnlLastEncaiss.Visible = False
  End Sub

  Private Sub grdLastEncaiss_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdLastEncaiss.DoubleClick
    Dim Ligne As UltraGridRow
    Dim Element As UIElement
    Dim PointClient As Point = grdLastEncaiss.PointToClient(Control.MousePosition)

    ' A hit test at the mouse position finds the row under the double-click. A click on a header
    ' or an empty area gives no row, and the panel then just closes.
    Element = grdLastEncaiss.UIElement.ElementFromPoint(New Point(PointClient.X, PointClient.Y))
    Ligne = CType(Element.GetContext(GetType(UltraGridRow)), UltraGridRow)
    If Ligne IsNot Nothing Then
      InitInfoEncaiss(Ligne)
    End If
    pnlLastEncaiss.Visible = False
  End Sub

  Private Sub grdSaisieEncaiss_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSaisieEncaiss.KeyUp
    Dim dtEncaiss As DataTable
    Dim Ligne As UltraGridRow
    Dim i As Integer

    Select Case e.KeyCode
      Case Keys.Delete
        ' Deletion is allowed only outside read mode and only when rows are selected.
        If grdSaisieEncaiss.ModeEdit <> ModeEdit.Lecture AndAlso grdSaisieEncaiss.Selected.Rows.Count > 0 Then
          dtEncaiss = DirectCast(grdSaisieEncaiss.DataSource, DataTable)
          ' Rows are removed from last to first, so removing one does not shift the positions of
          ' those still to be processed.
          For i = grdSaisieEncaiss.Selected.Rows.Count - 1 To 0 Step -1
            Ligne = grdSaisieEncaiss.Selected.Rows(i)
            ' A row is removed only if it has a host and that host differs from the current one.
            ' Lines of the current host and lines with no host are kept.
            If Not IsDBNull(Ligne.Cells("Hote_Id").Value) AndAlso _HoteId <> Ligne.Cells("Hote_Id").Value Then
              dtEncaiss.Rows.RemoveAt(Ligne.Index)
            End If
          Next
          CalculTotal()
        End If
    End Select
  End Sub

  Private Sub grdLastEncaiss_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdLastEncaiss.KeyDown
    If e.KeyCode = Keys.Delete Then
      If grdLastEncaiss.Selected Is Nothing OrElse grdLastEncaiss.Selected.Rows.Count = 0 Then
        Windows.Forms.MessageBox.Show("Veuillez sélectionner une ligne.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return
      End If

      If Windows.Forms.MessageBox.Show("Ne plus afficher cet historique ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
        ' Only the first selected row is processed.
        Dim Ligne As UltraGridRow = grdLastEncaiss.Selected.Rows(0)
        ' Nothing is deleted: the matching journal entries get an asterisk prefixed to their
        ' detail text. The match uses payer establishment, drawer, clearing place, detail, account
        ' and the current host.
        Dim SQL As String = "UPDATE TSC_Journal SET Journal_Detail = '*' || Journal_Detail"
        SQL &= " FROM TSC_JournalEncaiss WHERE TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id"
        SQL &= " AND JournalEncaiss_Etab_Payeur = " & Conversion.Convert.ToTxtBDD(Ligne.Cells("JournalEncaiss_Etab_Payeur").Text)
        SQL &= " AND JournalEncaiss_Tireur = " & Conversion.Convert.ToTxtBDD(Ligne.Cells("JournalEncaiss_Tireur").Text)
        SQL &= " AND JournalEncaiss_Lieu_Compens = " & Conversion.Convert.ToTxtBDD(Ligne.Cells("JournalEncaiss_Lieu_Compens").Text)
        SQL &= " AND Journal_Detail = " & Conversion.Convert.ToTxtBDD(Ligne.Cells("Journal_Detail").Text)
        SQL &= " AND Compte_Id = " & Ligne.Cells("Compte_Id").Value
        SQL &= " AND Hote_Id = " & _HoteId
        ' On failure the database error is shown and the list is not reloaded.
        If Not Variables.BDD.ExecuteUpdate(SQL) Then
          Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          Return
        End If
        ' Reloading the list applies the change on screen.
        SelectLastEncaiss()
      End If
    End If
  End Sub

#End Region

#Region "Méthodes publiques Propriétés"

#End Region

#Region "Méthodes publiques"

#End Region

#Region "Méthodes privées"
#Region "Controle en traitement"

#End Region

#Region "Module de sélection de l’appel"
  ''' <summary>
  ''' Called when a helper editor reports a new amount. The value is written into the active row's
  ''' amount cell. The change handler is then invoked by hand so the after balance and the total are
  ''' recomputed as if the amount had been typed.
  ''' </summary>
  Private Sub EncaissXxxx_ChangeMontant(ByVal Montant As Integer)
    If grdSaisieEncaiss.ActiveRow IsNot Nothing Then
      Me.grdSaisieEncaiss.ActiveRow.Cells.Item("Journal_Mnt_Credit").Value = Conversion.Convert.AmountToDecimal(Montant)
      grdSaisieEncaiss_CellChange(grdSaisieEncaiss, New CellEventArgs(Me.grdSaisieEncaiss.ActiveRow.Cells.Item("Journal_Mnt_Credit")))
    End If
  End Sub
#End Region

#Region "Module de chargement des combos"
  Private Sub SelectListeEtabPayeur()
    Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
    Dim SQL As String
    SQL = " SELECT	EtabPayeur_Id,"
    SQL &= "			EtabPayeur_Lib"
    SQL &= " FROM		TSC_EtabPayeur "
    SQL &= " WHERE		EtabPayeur_Actif = True "
    SQL &= " ORDER BY	EtabPayeur_Lib"

    ' The combo uses EtabPayeur_Id as its value and EtabPayeur_Lib as its display text. Only
    ' active entries are listed, in label order.
    [Global].Controls.RempliCombo(SQL, cboEtabPayeur, "EtabPayeur_Id", "EtabPayeur_Lib")
    Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
  End Sub

  Private Sub SelectListeMoyPaiement()
    Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
    Dim SQL As String
    ' Each entry shows the account label and its assignment code, and is keyed by Compte_Id.
    ' Accounts -1 and 0 are always excluded.
    SQL = "SELECT TSC_Compte.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) As Lib "
    SQL &= " FROM TSC_MoyPaiement "
    SQL &= "   INNER JOIN TSC_Compte ON TSC_MoyPaiement.Compte_Id = TSC_Compte.Compte_Id "
    SQL &= " WHERE TSC_MoyPaiement.Compte_Id <> " & -1
    SQL &= "   AND TSC_MoyPaiement.Compte_Id <> " & 0
    SQL &= "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
    SQL &= "               FROM TSC_CompteEtab "
    SQL &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
    ' For an Integer, Nothing is 0. A non-zero establishment limits the list to accounts linked to
    ' it; otherwise it covers every establishment returned by Autorisation.GetListEtab.
    If _Etab_Id <> Nothing Then
      SQL &= "               AND TSC_CompteEtab.Etab_Id = " & _Etab_Id
    Else
      SQL &= "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
    End If
    SQL &= "              ) "
    SQL &= "   ORDER BY Compte_Cpt_Affect "

    ' The current choice is kept before the refill, because filling the combo replaces its items.
    Dim MoyPaiementId As Integer = Nothing
    If cboMoyPaiement.Value IsNot Nothing Then MoyPaiementId = CInt(cboMoyPaiement.Value)

    [Global].Controls.RempliCombo(SQL, cboMoyPaiement, "Compte_Id", "Lib")

    ' The earlier choice comes back only if it is still among the new items and was not 0.
    ' Otherwise the combo stays as the refill left it.
    If MoyPaiementId <> Nothing Then
      Dim item As Infragistics.Win.ValueListItem
      For Each item In cboMoyPaiement.Items
        If item.DataValue = MoyPaiementId Then
          cboMoyPaiement.Value = MoyPaiementId
          Exit For
        End If
      Next
    End If

    Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
  End Sub

  Private Sub SelectListeLieuCompensation()
    Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
    Dim SQL As String
    SQL = " SELECT	LieuCompens_Id,"
    SQL &= "			LieuCompens_Lib"
    SQL &= " FROM		TSC_LieuCompens "
    ' LieuCompens_Actif is used directly as a boolean condition, so only active clearing places
    ' are listed.
    SQL &= " WHERE		LieuCompens_Actif "
    SQL &= " ORDER BY	LieuCompens_Lib"

    [Global].Controls.RempliCombo(SQL, cboLieuCompens, "LieuCompens_Id", "LieuCompens_Lib")
    Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
  End Sub
#End Region

#End Region

End Class
