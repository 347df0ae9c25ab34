' Event handlers for the host form: subsidy rate, amount and reason controls; edition choices;
' history and event-sheet printing; a debug panel; and the configuration tabs. Each of the five
' subsidy slots (Z, A, B, C, D) has a rate combo, an amount editor and a reason combo. Their
' handlers copy the choice into per-slot fields (_Num, TA_, Source_, Compte_) and then recompute
' either the total before RP (Z, A, B) or the total after RP (C, D). The flag
' NePasEnchainerLesActualiser suppresses that recompute. The three edition option sets share the
' guard bModifOptEdition so that only one of them holds a value at a time. Database work in the
' test rebalance runs inside a lock on the creance and a BDD transaction.
Imports System.Data.SqlClient
Imports VELRELIA.Data
Imports VELRELIA.Global
Imports VELRELIA.Global.Controls
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Microsoft.VisualBasic.ControlChars
Imports System.Resources
Imports VELRELIA.Affichage
Imports VELRELIA.Ressources
Imports VELRELIA.Affichage.Fichiers
Imports VELRELIA.Crystal
Imports VELRELIA.Global.Variables


Partial Public Class frmHote
  Inherits VELRELIA.Forms.FormTS

#Region "Procedures d'initialisation"

#End Region

#Region "Procedures d'action sur les donnees (select,update,insert,delete)"

  ''' <summary>
  ''' Shared handler for the five rate combos, with no Handles clause of its own. The first Select
  ''' finds the reason combo, amount editor and separate-payment checkbox that belong to the
  ''' sender's slot. It also sets avantRP, which is True for Z, A and B and False for C and D. The
  ''' sender must be one of these five names, because the three control references are set only
  ''' here.
  ''' </summary>
  Private Sub cboSubventionTaux_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
    Dim cbo As UltraCombo = DirectCast(sender, UltraCombo)
    Dim cboMotif As UltraCombo = Nothing
    Dim chk As UltraCheckEditor = Nothing
    Dim txt As UltraCurrencyEditor = Nothing
    Dim value As Integer = 0

    ' These defaults (ta = -1, source = 0, compte = 0) are what the slot fields receive when the
    ' rate is cleared, since InitSubventionTaux is not called on that path.
    Dim ta As Integer = -1
    Dim source As Integer = 0
    Dim compte As Integer = 0

    Dim avantRP As Boolean = True

    Select Case cbo.Name
      Case "cboSubventionTauxZ"
        cboMotif = cboSubventionTauxZMotif
        txt = txtSubventionTauxZ
        chk = chkSubventionTauxZPaiementSepare
        avantRP = True
      Case "cboSubventionTauxA"
        cboMotif = cboSubventionTauxAMotif
        txt = txtSubventionTauxA
        chk = chkSubventionTauxAPaiementSepare
        avantRP = True
      Case "cboSubventionTauxB"
        cboMotif = cboSubventionTauxBMotif
        txt = txtSubventionTauxB
        chk = chkSubventionTauxBPaiementSepare
        avantRP = True
      Case "cboSubventionTauxC"
        cboMotif = cboSubventionTauxCMotif
        txt = txtSubventionTauxC
        chk = chkSubventionTauxCPaiementSepare
        avantRP = False
      Case "cboSubventionTauxD"
        cboMotif = cboSubventionTauxDMotif
        txt = txtSubventionTauxD
        chk = chkSubventionTauxDPaiementSepare
        avantRP = False
    End Select
    ' A Value of -1 or Nothing means no rate is chosen. The amount is forced to 0, the checkbox is
    ' unticked, and the dependent controls are disabled, so no amount can be typed without a rate.
    If cbo.Value = -1 OrElse cbo.Value Is Nothing Then
      value = 0
      txt.Value = 0
      chk.Checked = False
      cboMotif.Enabled = False
      txt.Enabled = False
      chk.Enabled = False
    Else
      ' The locals value, ta, source and compte are copied into the slot fields just below, so
      ' they carry whatever InitSubventionTaux leaves in them. The dependent controls copy the
      ' combo's own Enabled state, so a disabled combo keeps its reason, amount and checkbox
      ' disabled too.
      InitSubventionTaux(cbo, value, txt, chk, ta, source, compte)
      cboMotif.Enabled = cbo.Enabled
      txt.Enabled = cbo.Enabled
      chk.Enabled = cbo.Enabled
    End If

    ' This Select must use the same names as the first one. Each slot writes only its own four
    ' fields, so changing slot B leaves the stored values of A, C and D untouched.
    Select Case cbo.Name
      Case "cboSubventionTauxZ"
        txtSubventionTauxZ_Num = value
        TA_SubvTauxZ = ta
        Source_SubvTauxZ = source
        Compte_SubvTauxZ = compte
      Case "cboSubventionTauxA"
        txtSubventionTauxA_Num = value
        TA_SubvTauxA = ta
        Source_SubvTauxA = source
        Compte_SubvTauxA = compte
      Case "cboSubventionTauxB"
        txtSubventionTauxB_Num = value
        TA_SubvTauxB = ta
        Source_SubvTauxB = source
        Compte_SubvTauxB = compte
      Case "cboSubventionTauxC"
        txtSubventionTauxC_Num = value
        TA_SubvTauxC = ta
        Source_SubvTauxC = source
        Compte_SubvTauxC = compte
      Case "cboSubventionTauxD"
        txtSubventionTauxD_Num = value
        TA_SubvTauxD = ta
        Source_SubvTauxD = source
        Compte_SubvTauxD = compte
    End Select

    ' While NePasEnchainerLesActualiser is True, no total is recomputed here. Otherwise only the
    ' side of RP that this slot belongs to is refreshed.
    If NOT NePasEnchainerLesActualiser Then
      If avantRP Then
        ActualiserTotalSubventionAvantRP(Nothing, Nothing)
      Else
        ActualiserTotalSubventionApresRP(Nothing, Nothing)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Runs when a reason combo loses validation focus. If the typed text already exists, nothing
  ''' happens. If not, InsertSubventionMotif is called, and the lists are rebuilt only when it
  ''' leaves motifAjouter False.
  ''' </summary>
  Private Sub cboSubventionTauxMotif_Validated(ByVal sender As Object, ByVal e As EventArgs)
    Dim motif As String = DirectCast(sender, UltraCombo).Text

    If IsSubventionMotifExistant(motif) Then Exit Sub

    Dim motifAjouter As Boolean = False

    InsertSubventionMotif(motif, motifAjouter)

    If motifAjouter Then Exit Sub

    ' The grid's reason column gets a fresh value list only if the band has that column, so a grid
    ' laid out without it does not throw here.
    If grdSubvention.Bands(0).Columns.Exists("SubventionMotif_Lib") Then
      grdSubvention.Bands(0).Columns("SubventionMotif_Lib").ValueList = ListSubventionMotif()
    End If

    ' ListSubventionMotif is called again for each of these combos, so each one gets its own
    ' freshly built list.
    VELRELIA.Global.Controls.RempliCombo(ListSubventionMotif, cboSubventionTauxAMotif)
    VELRELIA.Global.Controls.RempliCombo(ListSubventionMotif, cboSubventionTauxBMotif)
    VELRELIA.Global.Controls.RempliCombo(ListSubventionMotif, cboSubventionTauxCMotif)
    VELRELIA.Global.Controls.RempliCombo(ListSubventionMotif, cboSubventionTauxDMotif)
  End Sub

  ''' <summary>
  ''' Shared handler for the five amount editors. The amount is converted with AmountToInteger and
  ''' stored in the slot's _Num field only while that slot's rate combo has a value other than
  ''' Nothing or -1; otherwise the field is set to 0. For example, typing 150 into slot C with no
  ''' rate chosen leaves txtSubventionTauxC_Num at 0.
  ''' </summary>
  Private Sub txtSubventionTaux_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
    Dim cbo As UltraCombo = Nothing
    Dim txt As UltraCurrencyEditor = DirectCast(sender, UltraCurrencyEditor)
    Dim value As Integer = Conversion.Convert.AmountToInteger(txt.Value)

    Dim avantRP As Boolean = True

    Select Case txt.Name
      Case "txtSubventionTauxZ"
        If cboSubventionTauxZ.Value Is Nothing OrElse _
           cboSubventionTauxZ.Value = -1 Then
          txtSubventionTauxZ_Num = 0
        Else
          txtSubventionTauxZ_Num = value
        End If
        avantRP = True
      Case "txtSubventionTauxA"
        If cboSubventionTauxA.Value Is Nothing OrElse _
           cboSubventionTauxA.Value = -1 Then
          txtSubventionTauxA_Num = 0
        Else
          txtSubventionTauxA_Num = value
        End If
        avantRP = True
      Case "txtSubventionTauxB"
        If cboSubventionTauxB.Value Is Nothing OrElse _
           cboSubventionTauxB.Value = -1 Then
          txtSubventionTauxB_Num = 0
        Else
          txtSubventionTauxB_Num = value
        End If
        avantRP = True
      Case "txtSubventionTauxC"
        If cboSubventionTauxC.Value Is Nothing OrElse _
           cboSubventionTauxC.Value = -1 Then
          txtSubventionTauxC_Num = 0
        Else
          txtSubventionTauxC_Num = value
        End If
        avantRP = False
      Case "txtSubventionTauxD"
        If cboSubventionTauxD.Value Is Nothing OrElse _
           cboSubventionTauxD.Value = -1 Then
          txtSubventionTauxD_Num = 0
        Else
          txtSubventionTauxD_Num = value
        End If
        avantRP = False
    End Select

    ' Same rule as the rate handler: the refresh is skipped while the flag is set, and Z, A and B
    ' go to the total before RP while C and D go to the total after.
    If NOT NePasEnchainerLesActualiser Then
      If avantRP Then
        ActualiserTotalSubventionAvantRP(Nothing, Nothing)
      Else
        ActualiserTotalSubventionApresRP(Nothing, Nothing)
      End If
    End If
  End Sub

#End Region

#Region "Procedures d'action en cliquant sur un bouton de commande (chercher,creer,effacer...)"


#Region "Gestion Financière / Historique"

#Region "Action sur Menu Contextuel"

#Region "Debug"

  ''' <summary>
  ''' Toggles the debug panel. On showing, the advance list is reloaded and CalculAvance is run
  ''' before the group becomes visible, so the panel opens with current figures. Hiding only hides
  ''' the panel and changes the link text.
  ''' </summary>
  Private Sub lnkDebug_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkDebug.LinkClicked
    bModeDebug = NOT bModeDebug
    If NOT bModeDebug Then
      grpDebuggage.Visible = False
      lnkDebug.Text = "Afficher infos de debuggage"
    Else
      SelectListeAvance()
      CalculAvance()
      grpDebuggage.Visible = True
      lnkDebug.Text = "Masquer infos de debuggage"
    End If
  End Sub

#End Region

#End Region

  ''' <summary>
  ''' Debug action that rebalances the current creance. It first takes a lock on the creance, and a
  ''' result of -1 means no lock was obtained. The ElseIf chain stops at the first failing step and
  ''' shows its message. Those steps are: the period is closed, the connection won't open, the
  ''' transaction won't begin, the rebalance fails, the commit fails, or the close fails.
  ''' CalculAvance runs only when every step succeeds.
  ''' </summary>
  Private Sub cmdTestReequilibrerCreance_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTestReequilibrerCreance.Click
    Cursor.Current = Curseur(Curseurs.Attente)
    Dim blocage_Id As Integer = GererBlocage1Creance(Creance.Creance_Id, "Test de rééquilibrage de la créance - DEBUG", True)
    If blocage_Id <> -1 Then
      If IsPeriodeCloturee(Creance.Creance_Id) Then
        msgBox.Show("Cette période est cloturée. Impossible de modifier la créance", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      ElseIf NOT BDD.Open() Then
        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      ElseIf NOT BDD.BeginTransaction Then
        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      ElseIf NOT ReequilibrerCreance(Creance.Creance_Id) Then
        Erreur("Erreur dans cette vérification des comptes de la créance")
      ElseIf NOT BDD.CommitTransaction Then
        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      ElseIf NOT BDD.Close Then
        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Else
        CalculAvance()
      End If
    End If
    ' DebloquerCreance is called after every branch, including when blocage_Id is -1. If it
    ' returns False, the method returns before the default cursor is restored.
    If NOT DebloquerCreance(blocage_Id, True) Then Exit Sub
    Cursor.Current = Curseur(Curseurs.Defaut)
  End Sub

  ''' <summary>
  ''' The grid background is set to white only for the print preview and then put back. The title
  ''' holds the pupil's last and first names and the school year. The second argument is the
  ''' selected establishment.
  ''' </summary>
  Private Sub cmdHistoriqueImprimer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdHistoriqueImprimer.Click
    Dim couleurOriginalDuFond As System.Drawing.Color = grdHistorique.Appearance.BackColor
    grdHistorique.Appearance.BackColor = System.Drawing.Color.White
    grdHistorique.PrintPreview("Historique des créances de " & ControlChars.NewLine & txtEleNom.Text & " " & txtElePre.Text & ControlChars.NewLine & "pour l'année scolaire " & cboHistoriqueAnneeScolaire.Text, CInt(cboEtab.Value))
    grdHistorique.Appearance.BackColor = couleurOriginalDuFond
  End Sub

  ''' <summary>
  ''' Reloads the history grid for the school year the user picked.
  ''' </summary>
  Private Sub cboHistoriqueAnneeScolaire_RowSelected(ByVal sender As Object, ByVal e As RowSelectedEventArgs) Handles cboHistoriqueAnneeScolaire.RowSelected
    SelectListeHistorique(CInt(cboHistoriqueAnneeScolaire.Value))
  End Sub

  ''' <summary>
  ''' The button cells show "Activer" or "Désactiver", compared without regard to case. Each grid
  ''' column stands for one creance, and row 19 holds its id. For example, clicking the button in
  ''' column 3 reads Rows(19).Cells(3). Both actions need Creer access to the contentieux right;
  ''' without it, a message is loaded from resources. The host is reloaded only when
  ''' GererCreanceContentieux returns True. Any exception raised in here is caught and ignored.
  ''' </summary>
  Private Sub grdHistorique_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdHistorique.ClickCellButton
    Try
      Select Case e.Cell.Value.ToString.ToLower
        Case "Activer".ToLower
          If msgBox.Show("Etes-vous sûr de vouloir passer cette créance au contentieux ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            If Autorisation.TypeAcces(Droit.ELRETRA_Autres_Contentieux) = TypeAcces.Creer Then
              If GererCreanceContentieux(_Hote_Id, CInt(grdHistorique.Rows(19).Cells(e.Cell.Column.Index).Value), True) Then SelectListeHote(_Hote_Id)
            Else
              Dim rm As New ResourceManager("VELRELIA.Ressources.Message_Global", GetType(Ressources.Ressources).Assembly)
              msgBox.Show(rm.GetString("Droit.MsgBoxAcces"), Application.ProductName, MessageBoxButtons.OK)
            End If
          End If
        Case "Désactiver".ToLower
          If msgBox.Show("Etes-vous sûr de vouloir retirer cette créance du contentieux ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            If Autorisation.TypeAcces(Droit.ELRETRA_Autres_Contentieux) = TypeAcces.Creer Then
              If GererCreanceContentieux(_Hote_Id, CInt(grdHistorique.Rows(19).Cells(e.Cell.Column.Index).Value), False) Then SelectListeHote(_Hote_Id)
            Else
              Dim rm As New ResourceManager("VELRELIA.Ressources.Message_Global", GetType(Ressources.Ressources).Assembly)
              msgBox.Show(rm.GetString("Droit.MsgBoxAcces"), Application.ProductName, MessageBoxButtons.OK)
            End If
          End If
      End Select
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' EditionImpression runs through StartTraitement with the main progress bar. Focus then goes
  ''' back to the notice options only if one of them has a value.
  ''' </summary>
  Private Sub cmdEditionImprimer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditionImprimer.Click
    ErrorProvider.Clear()
    StartTraitement(AddressOf EditionImpression, fMain.ProgressBar)
    If optEditionAvis.Value IsNot Nothing AndAlso optEditionAvis.Value.ToString.Trim.Length > 0 Then optEditionAvis.Focus()
  End Sub

  ''' <summary>
  ''' The notice, payment-call and RIB-request option sets act as one exclusive choice. Setting the
  ''' other two to Nothing fires their own ValueChanged handlers. Those handlers return at once
  ''' because bModifOptEdition is True, and they would also return on Nothing. For example, choosing
  ''' Relance2 calls InitChoixEdition with its name and number, shows only grpRelance2, and hides
  ''' the payment-call and detailed-notice option groups.
  ''' </summary>
  Private Sub optEditionAvis_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optEditionAvis.ValueChanged
    If bModifOptEdition Then Exit Sub
    If optEditionAvis.Value = Nothing Then Exit Sub

    bModifOptEdition = True

    optEditionAppelPaiement.Value = Nothing
    optEditionDemandeRIB.Value = Nothing
    grpAppelPaiement.Visible = False
    grpAvisDetailleOptions.Visible = False

    If optEditionAvis.Value <> Nothing Then
      Select Case optEditionAvis.Value.ToString.ToLower
        ' Each case compares the edition enum's name in lower case with the option's value in
        ' lower case, so the option values must be those enum names.
        Case VELRELIA.Edition.ELRETRA.Avis1.ToString.ToLower
          InitChoixEdition(VELRELIA.Edition.ELRETRA.Avis1.ToString, VELRELIA.Edition.ELRETRA.Avis1)
          grpAvisDetailleEleves.Visible = True
          grpAvisDetailleOptions.Visible = True
          grpRelance1.Visible = False
          grpRelance2.Visible = False
          grpRelance3.Visible = False
          grpFacture.Visible = False
          grpEditionAppelPmt.Visible = False
        Case VELRELIA.Edition.ELRETRA.Relance1.ToString.ToLower
          InitChoixEdition(VELRELIA.Edition.ELRETRA.Relance1.ToString, VELRELIA.Edition.ELRETRA.Relance1)
          grpAvisDetailleEleves.Visible = False
          grpRelance1.Visible = True
          grpRelance2.Visible = False
          grpRelance3.Visible = False
          grpFacture.Visible = False
          grpEditionAppelPmt.Visible = False
        Case VELRELIA.Edition.ELRETRA.Relance2.ToString.ToLower
          InitChoixEdition(VELRELIA.Edition.ELRETRA.Relance2.ToString, VELRELIA.Edition.ELRETRA.Relance2)
          grpAvisDetailleEleves.Visible = False
          grpRelance1.Visible = False
          grpRelance2.Visible = True
          grpRelance3.Visible = False
          grpFacture.Visible = False
          grpEditionAppelPmt.Visible = False
        Case VELRELIA.Edition.ELRETRA.Relance3.ToString.ToLower
          InitChoixEdition(VELRELIA.Edition.ELRETRA.Relance3.ToString, VELRELIA.Edition.ELRETRA.Relance3)
          grpAvisDetailleEleves.Visible = False
          grpRelance1.Visible = False
          grpRelance2.Visible = False
          grpRelance3.Visible = True
          grpFacture.Visible = False
          grpEditionAppelPmt.Visible = False
        Case VELRELIA.Edition.ELRETRA.Facture.ToString.ToLower
          InitChoixEdition(VELRELIA.Edition.ELRETRA.Facture.ToString, VELRELIA.Edition.ELRETRA.Facture)
          grpAvisDetailleEleves.Visible = False
          grpRelance1.Visible = False
          grpRelance2.Visible = False
          grpRelance3.Visible = False
          grpFacture.Visible = True
          grpEditionAppelPmt.Visible = False
      End Select
    End If

    bModifOptEdition = False
  End Sub

  ''' <summary>
  ''' Choosing the payment call clears the other two sets, shows grpAppelPaiement and
  ''' grpEditionAppelPmt, and hides every notice and reminder group.
  ''' </summary>
  Private Sub optEditionAppelPaiement_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optEditionAppelPaiement.ValueChanged
    If bModifOptEdition Then Exit Sub
    If optEditionAppelPaiement.Value = Nothing Then Exit Sub

    bModifOptEdition = True

    optEditionAvis.Value = Nothing
    optEditionDemandeRIB.Value = Nothing
    grpAppelPaiement.Visible = True
    grpAvisDetailleOptions.Visible = False

    If optEditionAppelPaiement.Value <> Nothing Then
      Select Case optEditionAppelPaiement.Value.ToString.ToLower
        Case VELRELIA.Edition.ELRETRA.AppelPayement.ToString.ToLower
          InitChoixEdition(VELRELIA.Edition.ELRETRA.AppelPayement.ToString, VELRELIA.Edition.ELRETRA.AppelPayement)
          grpAvisDetailleEleves.Visible = False
          grpRelance1.Visible = False
          grpRelance2.Visible = False
          grpRelance3.Visible = False
          grpFacture.Visible = False
          grpEditionAppelPmt.Visible = True
      End Select
    End If

    bModifOptEdition = False
  End Sub

  ''' <summary>
  ''' Choosing the RIB request clears the other two sets and hides every edition option group,
  ''' because this edition has no options to show.
  ''' </summary>
  Private Sub optEditionDemandeRIB_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optEditionDemandeRIB.ValueChanged
    If bModifOptEdition Then Exit Sub
    If optEditionDemandeRIB.Value = Nothing Then Exit Sub

    bModifOptEdition = True

    optEditionAvis.Value = Nothing
    optEditionAppelPaiement.Value = Nothing
    grpAppelPaiement.Visible = False
    grpAvisDetailleOptions.Visible = False

    If optEditionDemandeRIB.Value <> Nothing Then
      Select Case optEditionDemandeRIB.Value.ToString.ToLower
        ' This edition number comes from TS_Compta, not ELRETRA. It is set directly rather than
        ' through InitChoixEdition.
        Case VELRELIA.Edition.TS_Compta.RelanceRIB.ToString.ToLower
          grpAvisDetailleEleves.Visible = False
          grpRelance1.Visible = False
          grpRelance2.Visible = False
          grpRelance3.Visible = False
          grpFacture.Visible = False
          grpEditionAppelPmt.Visible = False
          iNumEdition = VELRELIA.Edition.TS_Compta.RelanceRIB
      End Select
    End If

    bModifOptEdition = False
  End Sub

  ''' <summary>
  ''' Any change to this checkbox rebuilds the RTF edition preview by calling InitialiserRtfEdition
  ''' with True.
  ''' </summary>
  Private Sub chkAvisDetailleGARSALIX_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAvisDetailleGARSALIX.CheckedChanged
    InitialiserRtfEdition(True)
  End Sub

#End Region

#Region "Fiches Evènements"

  ''' <summary>
  ''' Builds the event sheet. EditionEvenFiche supplies the data, which is written with its schema
  ''' to EditionDir\&lt;etat&gt;.xml, replacing any earlier file of that name. The report is then
  ''' shown in a frmCrystal preview whose title gives the period from dtEvenFiche. A Nothing result,
  ''' or a first table with no rows, shows an information message and restores the cursor before
  ''' returning.
  ''' </summary>
  Private Sub cmdPrintModifFiche_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrintModifFiche.Click
    Cursor.Current = Curseur(Curseurs.Attente)

    Const etat As Integer = VELRELIA.Edition.ELRETRA.EvenFiche
    Dim ExportEVENFICHE As String = EditionDir & "\"
    Dim ds As DataSet = Nothing

    ds = EditionEvenFiche()
    ExportEVENFICHE += etat.ToString & ".xml"

    If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
      msgBox.Show(rmMessage.GetString("frmHote.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
      Cursor.Current = Curseur(Curseurs.Defaut)
      Exit Sub
    End If

    Try
      If System.IO.File.Exists(ExportEVENFICHE) Then System.IO.File.Delete(ExportEVENFICHE)
      ds.WriteXml(ExportEVENFICHE, XmlWriteMode.WriteSchema)

      Dim frmAppercu As New frmCrystal
      Dim Fiche As String = "EVENEMENTS FICHE" & ControlChars.NewLine & _
          "Période du " & dtEvenFiche.DateDebut.ToShortDateString & " au " & dtEvenFiche.DateFin.ToShortDateString

      frmAppercu.PrintEtat(etat, CInt(cboEtab.Value), Fiche, GetHoteInfos(_Hote_Id))
      ' ShowDialog blocks until the preview is closed, so Dispose runs only after the user is done
      ' with it.
      frmAppercu.ShowDialog()
      frmAppercu.Dispose()

    Catch ex As Exception
      ' A failure while deleting or writing the file, or while showing the report, is reported in
      ' a message box, and the cursor is still restored below.
      msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

    Cursor.Current = Curseur(Curseurs.Defaut)
  End Sub

  ''' <summary>
  ''' The event list is reloaded when the date range changes, but only once a host is loaded
  ''' (_Hote_Id &lt;&gt; 0).
  ''' </summary>
  Private Sub dtEvenFiche_ValueChanged() Handles dtEvenFiche.ValueChanged
    If _Hote_Id <> 0 Then SelectListeEvenFiche()
  End Sub

#End Region

#Region "Configuration"

  ''' <summary>
  ''' Loads a configuration tab on demand. A Tag of Nothing or False marks the tab as not yet
  ''' loaded, so ChargeTabConfiguration runs when such a tab is selected for a loaded host.
  ''' </summary>
  Private Sub tabConfiguration_SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs)
    If _Hote_Id <> 0 Then
      If tabConfiguration.SelectedTab.Tag Is Nothing OrElse NOT tabConfiguration.SelectedTab.Tag Then
        ChargeTabConfiguration()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Cancels tab dragging, removal and swapping, so the user cannot reorder or remove the
  ''' configuration tabs.
  ''' </summary>
  Private Sub tabConfiguration_PerformingAction(ByVal sender As Object, ByVal e As PerformingActionEventArgs) Handles tabConfiguration.PerformingAction

    Select Case e.Action
      Case Infragistics.Win.UltraWinTabControl.UltraTabControlAction.TabDragging, Infragistics.Win.UltraWinTabControl.UltraTabControlAction.TabDraggingImmediate, Infragistics.Win.UltraWinTabControl.UltraTabControlAction.TabRemoving, Infragistics.Win.UltraWinTabControl.UltraTabControlAction.SwapTabs
        e.Cancel = True
    End Select

  End Sub

  ''' <summary>
  ''' Opens the RTF editor for the document chosen in the combo. A value of 0 or less means no
  ''' document is chosen, and nothing happens.
  ''' </summary>
  Private Sub cmdEditerAvisBas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditerAvisBas.Click
    If cboEditionAvisBas.Value > 0 Then
      EditerRtf(CInt(cboEditionAvisBas.Value))
    End If
  End Sub

  ''' <summary>
  ''' Same rule for the upper block of the notice: only a positive document id is passed to
  ''' EditerRtf.
  ''' </summary>
  Private Sub cmdEditerAvisHaut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditerAvisHaut.Click
    If cboEditionAvisHaut.Value > 0 Then
      EditerRtf(CInt(cboEditionAvisHaut.Value))
    End If
  End Sub

  ''' <summary>
  ''' Same rule for the notice slip.
  ''' </summary>
  Private Sub cmdEditerAvisTalon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditerAvisTalon.Click
    If cboEditionAvisTalon.Value > 0 Then
      EditerRtf(CInt(cboEditionAvisTalon.Value))
    End If
  End Sub

  ''' <summary>
  ''' Same rule for the lower block of the first reminder.
  ''' </summary>
  Private Sub cmdEditerRelance1Bas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditerRelance1Bas.Click
    If cboEditionRelance1Bas.Value > 0 Then
      EditerRtf(CInt(cboEditionRelance1Bas.Value))
    End If
  End Sub

  ''' <summary>
  ''' Same rule for the first reminder's slip.
  ''' </summary>
  Private Sub cmdEditerRelance1Talon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditerRelance1Talon.Click
    If cboEditionRelance1Talon.Value > 0 Then
      EditerRtf(CInt(cboEditionRelance1Talon.Value))
    End If
  End Sub

  ''' <summary>
  ''' Same rule for the lower block of the second reminder.
  ''' </summary>
  Private Sub cmdEditerRelance2Bas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditerRelance2Bas.Click
    If cboEditionRelance2Bas.Value > 0 Then
      EditerRtf(CInt(cboEditionRelance2Bas.Value))
    End If
  End Sub

#End Region

#End Region

End Class
