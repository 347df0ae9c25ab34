' Event handlers for a form that manages disposable cards: selling, consuming, burning and
' searching cards on the detail tab, plus history, listing and printing, distributor setup and
' purge tabs. Most card actions follow the same chain: an establishment-rights gate, an IsPossible
' check of the card's current state, then a confirmation box, and only then the class's own worker
' method (DeleteVente, ConsommerCJ, BrulerCJ, DeleteSelfPassage, PurgerCJ). Filter changes on the
' history and listing tabs reset their grids. The grid's Cleared event shows the Apply button
' again, and applying hides it until the next change. The distributor tab keeps the button bar's
' ModeEdit and the grid's ModeEdit in step, and sets Cancel on the bar whenever an action is
' refused.
#Region " Imports "

Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Crystal
Imports VELRELIA.Affichage.Affichage
Imports Infragistics.Win.UltraWinGrid
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO

#End Region

Partial Public Class frmJet
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Cancels the current card's sale only when all three gates pass: the establishment right,
    ''' IsPossible for AnnulerVente, and IsModifiableEncaiss. A Yes answer to the confirmation is
    ''' also needed.
    ''' </summary>
    Private Sub cmdAnnulerVente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulerVente.Click

        'Teste si le filtre sur établissement est allumé et que l'utilisateur a le bon profil (cj non limité à l'étab par établissement)
        If Me.cboFicheFiltreEtab.ConfigCommune AndAlso Not Me.IsDroitsUtilisateurAutoriseCJ Then
            Exit Sub
        End If

        'Contrôle si la vente est possible
        Dim nbVenteCumulables As Integer = IsVenteValidee()
        Dim msg As String = String.Empty
        ' No journal serial is needed to check a sale, so an empty string is passed; AnnulerConso
        ' passes the selected row's serial instead.
        If Not Me.IsPossible(OperationCj.AnnulerVente, "") Then
            msg = "Impossible d'annuler la vente de la carte {0}." & vbCrLf
            msg &= "Elle n'existe plus ou la vente a déjà été supprimée." & vbCrLf
            msg &= "Veuillez actualiser les données par la touche F5."
            ' The card number fills the {0} placeholder of the three-line warning.
            msg = String.Format(msg, Me.txtCarte.Text)
            MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If Not Me.IsModifiableEncaiss() Then
            Exit Sub
        End If

        ' Example: 3 cumulable sales turns "[NBCJ]" in the resource text into "3", and a line
        ' break is added before the standard text.
        If nbVenteCumulables > 1 Then
            msg = rmMessage.GetString(Name & ".MsgBoxSupprVenteCumul") & vbCrLf
            msg = msg.Replace("[NBCJ]", nbVenteCumulables.ToString)
        End If

        ' msg is either empty or holds the cumulative warning at this point, so the standard
        ' deletion question is always appended last.
        msg &= rmMessage.GetString(Name & ".MsgBoxSupprVente")
        If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
            DeleteVente()
        End If

    End Sub
    ''' <summary>
    ''' Consumes the current card. After the rights and IsPossible checks, the consumption dialog
    ''' gets the card number and establishment; ConsommerCJ runs only when the dialog returns Yes,
    ''' using the date chosen in it.
    ''' </summary>
    Private Sub cmdConsommer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConsommer.Click

        'Teste si le filtre sur établissement est allumé et que l'utilisateur a le bon profil (cj non limité à l'étab par établissement)
        If Me.cboFicheFiltreEtab.ConfigCommune AndAlso Not Me.IsDroitsUtilisateurAutoriseCJ Then
            Exit Sub
        End If

        'Contrôle si la consommation est possible
        If Not Me.IsPossible(OperationCj.Consommer, "") Then
            Dim msg As String = "Impossible de consommer la carte {0}." & vbCrLf
            msg &= "Elle n'existe plus ou est déjà consommée." & vbCrLf & vbCrLf
            msg &= "Veuillez actualiser les données par la touche F5."
            msg = String.Format(msg, Me.txtCarte.Text)
            MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim dlgConso As New frmJetConso()
        dlgConso.NumCarte = txtCarte.Text
        dlgConso.Etab_Id = CInt(Me.cboFicheEtab.Value)
        ' The dialog's result is compared with Yes, not OK, so any other way of closing it leaves
        ' the card untouched.
        If dlgConso.ShowDialog = DialogResult.Yes Then
            Me.ConsommerCJ(dlgConso.DateConsommation)
        End If

    End Sub
    ''' <summary>
    ''' Burns the current card after the rights gate and a check that the card still exists; the
    ''' question shows the trimmed card number followed by " ?".
    ''' </summary>
    Private Sub cmdBruler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBruler.Click

        'Teste si le filtre sur établissement est allumé et que l'utilisateur a le bon profil (cj non limité à l'étab par établissement)
        If Me.cboFicheFiltreEtab.ConfigCommune AndAlso Not IsDroitsUtilisateurAutoriseCJ() Then
            Exit Sub
        End If

        'Controle si la suppression de la CJ est possible
        If Not Me.IsPossible(OperationCj.Bruler, "") Then
            Dim message As String = "Impossible de brûler la carte {0}." & vbCrLf
            message &= "Elle a été supprimée depuis un autre poste." & vbCrLf & vbCrLf
            message &= "Veuillez actualiser les données par la touche F5."
            message = String.Format(message, txtCarte.Text)
            MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxBrulerCJ") & txtCarte.Text.Trim & " ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            BrulerCJ()
        End If

    End Sub
    ''' <summary>
    ''' Asks for a search key and picks the search from its shape. Text that parses wholly as a
    ''' Long, for example "0123", is looked up as a card key. Anything else, for example "Dup", is
    ''' matched as contained text in the user-name field.
    ''' </summary>
    Private Sub cmdRecherche_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRecherche.Click

        'Initialisation des variables
        Dim strText As String = String.Empty

        'On efface les messages
        ClearMessage()

        'Saisie de la clé de recherche
        strText = InputBox("Indiquez au choix :" & vbCrLf & " - un numéro de carte" & vbCrLf & " - un texte contenu dans le champ Nom", "Rechercher une carte jetable")
        Dim val As String = strText
        Dim code As Long

        ' The original text is passed on, not the parsed number, so leading zeros such as in
        ' "0123" reach the navigation bar unchanged.
        If Long.TryParse(val, code) Then

            'Recherche sur le Cj, par clé numérique
            If Not Me.NavBarCJ.DeplaceBy("Jet_Cj", strText, True) Then
                ' Shows the no-record panel and lets the timer hide it after 2.5 seconds through
                ' tmrCloseMsg_Tick and ClearMessage.
                pnlMsgAucunEnreg.Visible = True
                tmrCloseMsg.Interval = 2500
                tmrCloseMsg.Start()
            End If

        Else

            'Recherche sur les TEXTES CONTENUS
            If Not Me.NavBarCJ.DeplaceLike("Jet_Utilisateur", strText) Then
                ' Same 2.5-second no-record message as the numeric search.
                pnlMsgAucunEnreg.Visible = True
                tmrCloseMsg.Interval = 2500
                tmrCloseMsg.Start()
            End If

        End If

    End Sub
    ''' <summary>
    ''' The handler sits on the containers, so it converts the screen MousePosition into each text
    ''' box's client coordinates. The search opens only when the double click lands over the card
    ''' number box or the user box.
    ''' </summary>
    Private Sub tabPageFiche_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabPageFiche.DoubleClick, UltraExpandableGroupBoxPanel1.DoubleClick

        'Recherche une carte jetable lors d'un double clic sur les zones non numeriques 
        If Me.txtCarte.ClientRectangle.Contains(Me.txtCarte.PointToClient(MousePosition)) OrElse _
            Me.txtUtilisateur.ClientRectangle.Contains(Me.txtUtilisateur.PointToClient(MousePosition)) Then
            Me.cmdRecherche.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Record navigation keys act only outside entry mode. End goes to the last record, Home to the
    ''' first, PageUp to the next and PageDown to the previous.
    ''' </summary>
    Private Sub frmJet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not Me.ModeSaisie Then
            Select Case e.KeyCode
                Case Keys.End
                    Me.AtteindreLast()
                Case Keys.Home
                    Me.AtteindreFirst()
                Case Keys.PageUp
                    Me.AtteindreNext()
                Case Keys.PageDown
                    Me.AtteindrePrevious()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Prints the receipt. With a valid ticket printer, a print dialog opens; thermal output prints
    ''' the chosen number of copies of the same ticket and returns, and desk output returns at once.
    ''' Example: NbCopies 2 calls ImprimeTicket twice with one NumTicket.
    ''' </summary>
    Private Sub cmdImprimerRecu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerRecu.Click

        Dim NumTicket As Integer = 0
        Dim i As Integer

        Try
            If DriverPIC.frmTransPIC.IsImprimanteTicketValide Then
                Dim Dlg As New Forms.frmImpression
                Dlg.AfficheOptions = False
                Dlg.NbCopies = 1
                Dlg.DefaultPrinter = frmImpression.Edition.Thermique
                Dlg.ShowDialog()
                NumTicket = Dlg.NumTicket
                Select Case Dlg.TypeEdition
                    Case frmImpression.Edition.Thermique
                        For i = 1 To Dlg.NbCopies
                            ImprimeTicket(NumTicket)
                        Next
                        Exit Sub
                    Case frmImpression.Edition.Bureau
                        Exit Sub
                End Select
            End If
        Catch ex As Exception
            ' The error is shown with an information icon, and execution then continues to the
            ' threaded printing below.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        ' Reached when the ticket printer is not valid, when the dialog's type matches neither
        ' case, or after an exception. EncaissImpression runs through StartTraitement with the
        ' main form's progress bar.
        StartTraitement(New System.Threading.ThreadStart(AddressOf EncaissImpression), Variables.fMain.ProgressBar)

    End Sub
    ''' <summary>
    ''' Switches the detail tab into group invoicing: the card detail, host group and ticket labels
    ''' are hidden, and the active-card sale panel is shown in Modifier mode. CurrentOperation
    ''' becomes Facturer, so later steps treat the panel as invoicing.
    ''' </summary>
    Private Sub cmdImprimerRecuGroupe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerRecuGroupe.Click

        ModeControlJet(True)
        pnlFicheCJ.Visible = False
        expHote.Visible = False
        lblNumTicket.Visible = False
        lblTicket.Visible = False
        pnlVenteCarteActive.Visible = True
        BoutonsFicheCJ.ModeEdit = ModeEdit.Modifier
        lblInfoSupOuVente.Text = rmLibelle.GetString(Name & ".infofacture")
        grdCarte.Clear()
        pnlFicheCJ.Refresh()
        pnlVenteCarteActive.Refresh()
        CurrentOperation = frmJet.TypeOperation.Facturer
        ' With no application chosen yet, the combo is given the value 1; otherwise the billable
        ' card list is loaded directly for the current choice.
        If cboAppliCarteActive.Value Is Nothing OrElse IsDBNull(cboAppliCarteActive.Value) Then
            cboAppliCarteActive.Value = 1
        Else
            SelectListeCarteFacturable()
        End If

    End Sub
    ''' <summary>
    ''' Cancels one consumption of the current card. The row is picked as follows: a grid with
    ''' exactly one row uses it; otherwise the first selected row is used; with, say, three rows and
    ''' none selected, a warning is shown and nothing changes.
    ''' </summary>
    Private Sub cmdAnnulerConso_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulerConso.Click

        'Teste si le filtre sur établissement est allumé et que l'utilisateur a le bon profil (cj non limité à l'étab par établissement)
        If Me.cboFicheFiltreEtab.ConfigCommune AndAlso Not Me.IsDroitsUtilisateurAutoriseCJ Then
            Exit Sub
        End If

        'On sélectionne la carte à annuler sa consommation
        Dim ugr As UltraGridRow
        If grdConsommation.Rows.Count = 1 Then
            ugr = grdConsommation.Rows(0)
        Else
            If grdConsommation.Selected.Rows.Count > 0 Then
                ugr = grdConsommation.Selected.Rows(0)
            Else
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectSelfPassageCJ"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If

        'Contrôle si la consommation est possible
        Dim msg As String = String.Empty
        ' The row's journal serial lets IsPossible check this particular consumption, not just the
        ' card.
        If Not IsPossible(OperationCj.AnnulerConso, ugr.Cells("Journal_Num_Serie").Text) Then
            msg = "Impossible d'annuler la consommation de la carte {0}." & vbCrLf
            msg &= "Elle n'existe plus ou n'a plus de consommation." & vbCrLf & vbCrLf
            msg &= "Veuillez actualiser les données par la touche F5."
            msg = String.Format(msg, txtCarte.Text)
            MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        msg = rmMessage.GetString(Name & ".MsgBoxSupprSelfPassageCJ") & Me.txtCarte.Text.Trim & " ?"
        ' The consumption date and the detail establishment decide whether that journal period can
        ' still be changed; a closed period only gets a warning.
        If Journal.IsModifiable(CDate(ugr.Cells("Jet_Consomme").Value), CInt(cboFicheEtab.Value)) Then
            If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                'Suppression de la consommation
                DeleteSelfPassage(ugr)
                ' Resets the tab so the grids reflect the deleted consumption.
                ResetTab()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxAnnuleConso"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub
    ''' <summary>
    ''' Hides the no-record message once the timer interval ends.
    ''' </summary>
    Private Sub tmrCloseMsg_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCloseMsg.Tick
        ClearMessage()
    End Sub

    Private Sub cboTri_TriChanged() Handles cboTri.TriChanged
        ' Reloads the card list with the new sort order, passing _Jet_Id so the current card stays
        ' the target.
        SelectListeCJ(_Jet_Id)
    End Sub

    ''' <summary>
    ''' Opens the detail tab and moves to the card of the active listing row; with no active row
    ''' only the tab changes.
    ''' </summary>
    Private Sub grdEditionCJ_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdEditionCJ.DoubleClick
        tabJet.Tabs("Fiche").Selected = True
        If Not grdEditionCJ.ActiveRow Is Nothing Then
            NavBarCJ.DeplaceById(CInt(grdEditionCJ.ActiveRow.Cells("Jet_Id").Value))
        End If
    End Sub

#Region " Historique "

    ''' <summary>
    ''' Any change to a history filter (establishment, activity checkboxes, period) resets the
    ''' history grid through InitGridHisto.
    ''' </summary>
    Private Sub cboHistoEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboHistoEtab.RowSelected
        InitGridHisto()
    End Sub
    ''' <summary>
    ''' Loads the history and hides Apply; the grid's Cleared event shows Apply again when a filter
    ''' resets it.
    ''' </summary>
    Private Sub cmdHistoAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHistoAppliquer.Click
        SelectHistoCJ()
        Me.cmdHistoAppliquer.Visible = False
    End Sub
    Private Sub grdHistoCJ_Cleared() Handles grdHistoCJ.Cleared
        Me.cmdHistoAppliquer.Visible = True
    End Sub
    Private Sub chkHistoCafet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHistoSelf.CheckedChanged, chkHistoPhotocopie.CheckedChanged, chkHistoCafet.CheckedChanged
        InitGridHisto()
    End Sub
    Private Sub tsPeriodeHisto_ValueChanged() Handles tsPeriodeHisto.ValueChanged
        Me.InitGridHisto()
    End Sub
    ''' <summary>
    ''' Deletes card passages from history. The first selected row must be in band 2, the passage
    ''' level. Every selected row is then checked: its day must be in a period still open for the
    ''' chosen establishment, and its card must not be recycled. The first failure shows a message
    ''' and stops before any deletion, so either all selected passages are deleted or none are.
    ''' </summary>
    Private Sub BoutonsHistoSupprimer_SupprimerClick() Handles BoutonsHistoSupprimer.SupprimerClick

        'Controle les sélections éligibles à la suppression
        If Me.grdHistoCJ.Selected.Rows.Count > 0 AndAlso Me.grdHistoCJ.Selected.Rows(0).Band.Index = 2 Then
            'Demande de confirmation de la suppression
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprCJPassage"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                'Test si les passages à supprimer sont dans une période non validée
                Dim ugr As UltraGridRow
                For Each ugr In Me.grdHistoCJ.Selected.Rows
                    If Not Journal.IsModifiable(CDate(ugr.Cells("Jour").Value), CInt(Me.cboHistoEtab.Value)) Then
                        MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxEcritureValide"), Application.ProductName, MessageBoxButtons.OK)
                        Exit Sub
                    End If
                    If CarteJetable.IsCarteRecyclee(CInt(ugr.Cells("Jet_Id").Value)) Then
                        MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxConsoNonSupprimableCarCarteRecyclee"), Application.ProductName, MessageBoxButtons.OK)
                        Exit Sub
                    End If
                Next
                'Suppression du passage
                Me.DeleteCJPassage()
                Me.ResetTab()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectCJPassage"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

#End Region

#Region " Edition "

    ''' <summary>
    ''' Resets the listing grid and sets the period label from the chosen option. Option values
    ''' other than the three tested ones, such as "tous" or "active", get the "activées" label.
    ''' </summary>
    Private Sub optEditionCJ_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEditionCJ.ValueChanged
        Me.InitGridEdition()
        Select Case Me.optEditionCJ.Value
            Case "consomme" : Me.lblInfoPeriode.Text = "Cartes jetables consommées"
            Case "vendu" : Me.lblInfoPeriode.Text = "Cartes jetables vendues"
            Case "brule" : Me.lblInfoPeriode.Text = "Cartes jetables brûlées"
            Case Else : Me.lblInfoPeriode.Text = "Cartes jetables activées"
        End Select
        ' Sold/unsold filters only apply to the consumption listing, and consumed/unconsumed
        ' filters only to the sales listing. The recycled filter is disabled only for the
        ' activated-cards listing.
        Me.chkEditionVendu.Enabled = Me.optEditionCJ.Value = "consomme"
        Me.chkEditionNonVendu.Enabled = Me.optEditionCJ.Value = "consomme"
        Me.chkEditionConso.Enabled = Me.optEditionCJ.Value = "vendu"
        Me.chkEditionNonConso.Enabled = Me.optEditionCJ.Value = "vendu"
        Me.chkEditionRecycle.Enabled = Me.optEditionCJ.Value <> "active"
    End Sub
    ''' <summary>
    ''' Loads the listing, hides Apply, and enables printing only when at least one row came back.
    ''' </summary>
    Private Sub cmdEditionAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditionAppliquer.Click
        Me.SelectEditionCJ()
        Me.cmdEditionAppliquer.Visible = False
        Me.cmdImprimer.Enabled = Me.grdEditionCJ.Rows.Count > 0
    End Sub
    ''' <summary>
    ''' A reset grid needs Apply again and has nothing to print.
    ''' </summary>
    Private Sub grdEditionCJ_Cleared() Handles grdEditionCJ.Cleared
        Me.cmdEditionAppliquer.Visible = True
        Me.cmdImprimer.Enabled = False
    End Sub

#Region " Méthodes d'édition "

    ''' <summary>
    ''' Prints the listing through report 109. The title starts as "CARTES JETABLES" and is built
    ''' from the option and checkboxes. The option also gives typeEdition: tous 0, active 1, vendu
    ''' 2, consomme 3, brule 4. The data set is written as XML with its schema to the edition
    ''' directory, and the report dialog opens.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click

        Cursor.Current = Curseur(Curseurs.Attendre)

        'Liste les cj à imprimer et édition au format crystal report
        Dim filePath As String = Variables.EditionDir & "\"
        Dim rtpEdition As String = "CARTES JETABLES"
        Dim ds As DataSet = Me.EditionCartesJetables
        Dim numEtat As Integer = 109

        Dim param As New Hashtable
        Select Case optEditionCJ.Value.ToString
            Case "tous"
                rtpEdition &= vbCrLf & "TOUTES"
                param.Add("typeEdition", 0)
            Case "active"
                rtpEdition &= vbCrLf & "ACTIVEES SEULEMENT"
                param.Add("typeEdition", 1)
            Case "vendu"
                ' Example: vendu with Conso checked and NonConso unchecked gives "VENTES DE", a
                ' line break, then "CARTES JETABLES CONSOMMEES". When both or neither are checked,
                ' no suffix is added.
                If Me.chkEditionConso.Checked AndAlso Not Me.chkEditionNonConso.Checked Then
                    rtpEdition = "VENTES DE " & vbCrLf & rtpEdition & " CONSOMMEES"
                ElseIf Not Me.chkEditionConso.Checked AndAlso Me.chkEditionNonConso.Checked Then
                    rtpEdition = "VENTES DE " & vbCrLf & rtpEdition & " NON CONSOMMEES"
                Else
                    rtpEdition = "VENTES DE " & vbCrLf & rtpEdition
                End If
                param.Add("typeEdition", 2)
            Case "consomme"
                If Me.chkEditionVendu.Checked AndAlso Not Me.chkEditionNonVendu.Checked Then
                    rtpEdition = "CONSOMMATIONS DE " & vbCrLf & rtpEdition & " VENDUES"
                ElseIf Not Me.chkEditionVendu.Checked AndAlso Me.chkEditionNonVendu.Checked Then
                    rtpEdition = "CONSOMMATIONS DE " & vbCrLf & rtpEdition & " NON VENDUES"
                Else
                    rtpEdition = "CONSOMMATIONS DE " & vbCrLf & rtpEdition
                End If
                param.Add("typeEdition", 3)
            Case "brule"
                rtpEdition &= vbCrLf & "BRULEES"
                param.Add("typeEdition", 4)
        End Select
        ' The file name comes from the report number, giving "109.xml" in the edition directory.
        filePath &= numEtat.ToString & ".xml"

        'En cas de DataSet nul
        If ds Is Nothing Then
            ' A null data set only shows the no-data message; no file or report is produced.
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else

            Try
                'Création du xml et de l'édition
                If File.Exists(filePath) Then File.Delete(filePath)
                ' An existing file is deleted first, so the report always reads the current data
                ' set with its schema.
                ds.WriteXml(filePath, XmlWriteMode.WriteSchema)

                ' The two dates are compared as short date strings, so a period starting and
                ' ending on the same day gets "Journée du" whatever the times.
                If Me.tsPeriodeEdition.DateDebut.ToShortDateString = Me.tsPeriodeEdition.DateFin.ToShortDateString Then
                    rtpEdition &= vbCrLf & "Journée du " & VELRELIA.DateTime.DateTime.ToShortDateString(Me.tsPeriodeEdition.DateDebut, True)
                Else
                    rtpEdition &= vbCrLf & "Période du " & Me.tsPeriodeEdition.DateDebut.ToShortDateString & " au " & Me.tsPeriodeEdition.DateFin.ToShortDateString
                End If

                Dim cri As New frmCrystal()
                ' An establishment value of 0 is sent to the report as 1; any other value is
                ' passed as it is.
                cri.PrintEtat(numEtat, CInt(IIf(Me.cboEditionEtab.Value = 0, 1, Me.cboEditionEtab.Value)), rtpEdition, param)
                cri.ShowDialog()
                cri.Dispose()
            Catch ex As Exception
                ' Any failure while writing the file or building the report is shown as an error
                ' box, and the cursor is still restored below.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

#End Region

    ''' <summary>
    ''' Changing the listing establishment, period or any filter checkbox resets the listing grid.
    ''' </summary>
    Private Sub cboEditionEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEditionEtab.RowSelected
        Me.InitGridEdition()
    End Sub
    Private Sub tsPeriodeEdition_ValueChanged() Handles tsPeriodeEdition.ValueChanged
        Me.InitGridEdition()
    End Sub
    Private Sub chkEdition_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEditionVendu.CheckedChanged, chkEditionNonVendu.CheckedChanged, chkEditionConso.CheckedChanged, chkEditionNonConso.CheckedChanged, chkEditionRecycle.CheckedChanged
        Me.InitGridEdition()
    End Sub
    Private Sub chkEditionIgnoreDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEditionIgnoreDate.CheckedChanged
        ' Ignoring dates disables the period selector before the grid is reset.
        Me.grpPeriodeEdition.Enabled = Not Me.chkEditionIgnoreDate.Checked
        Me.InitGridEdition()
    End Sub

#End Region

#Region " Jets distributeurs "

    ''' <summary>
    ''' Keeps cell editing in line with the button bar. In Aucun mode no cell can be activated. In
    ''' Ajouter mode only the last row, the new one, can be edited. Example: with 5 rows, clicking
    ''' row index 2 is cancelled, and row index 4's JetDistrib_Lib cell gets focus in edit mode.
    ''' </summary>
    Private Sub grdJetDistrib_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdJetDistrib.BeforeCellActivate
        If Me.BoutonsJetDistrib.ModeEdit = ModeEdit.Aucun Then
            e.Cancel = True
        ElseIf Me.BoutonsJetDistrib.ModeEdit = ModeEdit.Ajouter Then
            If e.Cell.Row.Index <> Me.grdJetDistrib.Rows.Count - 1 Then
                e.Cancel = True
                Me.grdJetDistrib.Rows(Me.grdJetDistrib.Rows.Count - 1).Cells("JetDistrib_Lib").Activate()
                Me.grdJetDistrib.PerformAction(UltraGridAction.EnterEditMode)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds a distributor row whose Etab_Id defaults to the first entry of that column's value
    ''' list, then puts the new row's Etab_Id cell into edit mode. Setting Cancel on the button bar
    ''' when rights are missing keeps the bar from switching mode.
    ''' </summary>
    Private Sub BoutonsJetDistrib_AjouterClick() Handles BoutonsJetDistrib.AjouterClick

        'Teste si le filtre sur établissement est allumé et que l'utilisateur a le bon profil (cj non limité à l'étab par établissement)
        If Me.cboConfigEtab.ConfigCommune AndAlso Not Me.IsDroitsUtilisateurAutoriseCJ Then
            Me.BoutonsJetDistrib.Cancel = True
            Exit Sub
        End If

        ' The grid's own ModeEdit is set apart from the button bar's; BeforeCellActivate reads the
        ' bar's mode.
        Me.grdJetDistrib.ModeEdit = ModeEdit.Ajouter
        Me.ModeControlJet(True)
        Dim uRow As UltraGridRow = Me.grdJetDistrib.Bands(0).AddNew()
        Dim Etab_Id As Integer = CInt(uRow.Band.Columns("Etab_Id").ValueList.GetValue(0))
        uRow.Cells("Etab_Id").Value = Etab_Id
        Me.grdJetDistrib.Rows(Me.grdJetDistrib.Rows.Count - 1).Cells("Etab_Id").Activate()
        Me.grdJetDistrib.PerformAction(UltraGridAction.EnterEditMode)

    End Sub
    ''' <summary>
    ''' Puts the grid into Modifier mode after the same rights gate as adding.
    ''' </summary>
    Private Sub BoutonsJetDistrib_ModifierClick() Handles BoutonsJetDistrib.ModifierClick

        'Teste si le filtre sur établissement est allumé et que l'utilisateur a le bon profil (cj non limité à l'étab par établissement)
        If Me.cboConfigEtab.ConfigCommune AndAlso Not Me.IsDroitsUtilisateurAutoriseCJ Then
            Me.BoutonsJetDistrib.Cancel = True
            Exit Sub
        End If

        Me.grdJetDistrib.ModeEdit = ModeEdit.Modifier
        Me.ModeControlJet(True)

    End Sub
    ''' <summary>
    ''' Deleting needs a selected row and IsSupprimeDistrib to pass; a refusal shows the
    ''' linked-cards warning. After deletion, ResetTab reloads the tab.
    ''' </summary>
    Private Sub BoutonsJetDistrib_SupprimerClick() Handles BoutonsJetDistrib.SupprimerClick

        'Teste si le filtre sur établissement est allumé et que l'utilisateur a le bon profil (cj non limité à l'étab par établissement)
        If Me.cboConfigEtab.ConfigCommune AndAlso Not Me.IsDroitsUtilisateurAutoriseCJ Then
            Me.BoutonsJetDistrib.Cancel = True
            Exit Sub
        End If

        If Me.grdJetDistrib.Selected.Rows.Count > 0 Then
            'Supprime
            If IsSupprimeDistrib() Then
                If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprJetDistrib"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    Me.DeleteJetDistrib()
                    Me.ResetTab()
                End If
            Else
                'Refus car linké aux cj de type distributeur
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprImpossibleDistrib"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectJetDistrib"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub
    ''' <summary>
    ''' Saves by the button bar's mode, inserting or updating, then leaves edit mode. An invalid
    ''' entry sets Cancel so the bar stays in edit mode.
    ''' </summary>
    Private Sub BoutonsJetDistrib_ValiderClick() Handles BoutonsJetDistrib.ValiderClick

        If IsSaisieValideJetDistrib() Then
            If Me.BoutonsJetDistrib.ModeEdit = ModeEdit.Ajouter Then
                Me.InsertJetDistrib()
            ElseIf Me.BoutonsJetDistrib.ModeEdit = ModeEdit.Modifier Then
                Me.UpdateJetDistrib()
            End If
            Me.grdJetDistrib.ModeEdit = ModeEdit.Aucun
            Me.ModeControlJet(False)
            Me.ResetTab()
        Else
            Me.BoutonsJetDistrib.Cancel = True
        End If

    End Sub
    ''' <summary>
    ''' Cancelling reloads the distributor list, which drops unsaved grid edits.
    ''' </summary>
    Private Sub BoutonsJetDistrib_AnnulerClick() Handles BoutonsJetDistrib.AnnulerClick
        Me.grdJetDistrib.ModeEdit = ModeEdit.Aucun
        Me.ModeControlJet(False)
        Me.SelectListeJetDistrib()
    End Sub
    ''' <summary>
    ''' The distributor list follows the configuration establishment.
    ''' </summary>
    Private Sub cboEtab_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboConfigEtab.ValueChanged
        Me.SelectListeJetDistrib()
    End Sub

#End Region

#Region " Purge "

    ''' <summary>
    ''' Counts the cards to purge with a SQL COUNT over TSF_Jet, using the WHERE clause built from
    ''' the eligible card list, then asks before PurgerCJ runs.
    ''' </summary>
    Private Sub cmdPurger_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPurger.Click

        'Teste si le filtre sur établissement est allumé et que l'utilisateur a le bon profil (cj non limité à l'étab par établissement)
        If Me.cboConfigEtab.ConfigCommune AndAlso Not Me.IsDroitsUtilisateurAutoriseCJ Then
            Exit Sub
        End If

        'Recherche liste des CJ éligibles à la purge
        Dim strListeCarte As String = Me.GetListeCarteAPurger

        'Compte le nombre de carte à purger
        Dim ds As New DataSet
        Dim sql As String = "SELECT Count(Jet_Cj)"
        sql &= " FROM TSF_Jet"
        sql &= " WHERE " & Me.RequeteWherePurge(strListeCarte)
        If Not Variables.BDD.ExecuteSelect(sql, "CompteCarte", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim nbCarte As Integer = 0
        ' The count is used only when the first attribution option is chosen or the card list is
        ' not empty; otherwise nbCarte stays 0 and the nothing-to-purge message shows.
        If Me.optCarteAttribution.CheckedIndex = 0 OrElse strListeCarte.Length > 0 Then
            nbCarte = CInt(ds.Tables(0).Rows(0)(0))
        End If
        If nbCarte = 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucunePurgeCJ"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'Demande confirmation
        Dim msg As String = rmMessage.GetString(Me.Name & ".MsgBoxPurgerCJ")
        msg = msg.Replace("[NBCJ]", nbCarte.ToString)
        ' Plural suffix: 1 card gives "", 4 cards give "s".
        msg = msg.Replace("[S]", IIf(nbCarte = 1, "", "s"))
        If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Me.PurgerCJ(strListeCarte)
        End If

    End Sub

#End Region

    Private Sub txtBorne1_BeforeEnterEditMode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBorne1.BeforeEnterEditMode, txtBorne2.BeforeEnterEditMode
        ' Both bound fields select their whole content on entering edit mode; SelectAll is called
        ' late-bound on sender.
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' Keeps the series field to digits, "-", ";" and Backspace, so input such as "12-15;20" is
    ''' accepted and any other key is discarded.
    ''' </summary>
    Private Sub txtSerieAttribution_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSerieAttribution.KeyPress

        ' N'autorise que la saisie numériques
        e.Handled = Not (IsNumeric(e.KeyChar) OrElse e.KeyChar = "-" OrElse e.KeyChar = ";" OrElse Asc(e.KeyChar) = Keys.Back)

    End Sub

End Class
