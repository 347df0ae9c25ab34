' Manages articles sold to hosts through three tabs: a consumption history with a collective
' manual debit, printed editions, and editing of the ART_Article catalogue. A tab is loaded only
' the first time it is selected, using its Tag as a loaded flag. ResetTab clears that flag on
' every tab after a change so that the other tabs reload on their next visit. The history grid is
' filled from three queries that share one WHERE fragment and are linked by DataRelations into a
' day, journal entry and article hierarchy. A collective debit copies the dialog's choices into
' the shared DMM structure, then runs DebitManuelCollectif, which calls InsertConsoArticle once
' per host inside one transaction that is committed or rolled back as a whole.
Imports System.Resources
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmArticleAVendre
    Inherits Forms.FormTS

    'Ressources
    Private rmMessage As New ResourceManager("VELRELIA.Ressources.Message_TSArticleAVendre", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Column headers on both grids are looked up in this set using the key form name, then a dot,
    ''' then the column key.
    ''' </summary>
    Private rmLibelle As New ResourceManager("VELRELIA.Ressources.Libelle_TSArticleAVendre", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Supplies the display labels that are written as literals into the SQL CASE expressions
    ''' translating Hote_EleCom codes in the history and edition queries.
    ''' </summary>
    Private rmTypeHote As New ResourceManager("VELRELIA.Ressources.TypeHote", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Provides the SupprConsoArticleOk and SupprConsoArticleKo texts that prefix each line of the
    ''' deletion report.
    ''' </summary>
    Private rmErreur As New ResourceManager("VELRELIA.Ressources.Rapport", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Supplies the labels for Hote_Mode values, which are written into the CASE expression of the
    ''' consumed-articles edition query.
    ''' </summary>
    Private rmMode As New ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)

    'Variables pour DMM
    Public Structure DebitManuelMultiple
        ''' <summary>
        ''' Host ids taken from the dialog's comma-separated Valeur string, one per entry; each
        ''' entry is converted with CInt when it is processed, so each one must be numeric.
        ''' </summary>
        Public Values() As String
        Public Date_Action As Date
        ''' <summary>
        ''' Number of identical sales to record for each host; InsertConsoArticle loops from 1 to
        ''' this value, so a value of 0 records no sale.
        ''' </summary>
        Public Nombre As Integer
        Public Detail As String
        ''' <summary>
        ''' Starts False for every run and becomes True only after the transaction is committed and
        ''' the connection is closed; the click handler refreshes the grid only when it is True.
        ''' </summary>
        Public Succes As Boolean

        ''' <summary>
        ''' Amount of one sale as an integer; it is shown through Conversion.Convert.AmountToDecimal
        ''' and is multiplied by Nombre for the amount paid by each host.
        ''' </summary>
        Public Montant As Integer
        Public ListeArticles As DataTable

        ''' <summary>
        ''' The next three fields are copied from the dialog only when this flag is True; otherwise
        ''' they keep their default values and are not read.
        ''' </summary>
        Public EncaisserEnMemeTemps As Boolean
        ''' <summary>
        ''' When True and more than one host is debited, the per-host credits are gathered and
        ''' posted as one shared payment after the loop, not one payment per host.
        ''' </summary>
        Public EncaisserEn1UniqueEncaissement As Boolean
        ''' <summary>
        ''' Debit account passed to both the individual and the shared payment calls.
        ''' </summary>
        Public CompteDebit_Id As Integer
        Public InfoEncaiss As VELRELIA.Global.Journal.DetailEncaiss

        ''' <summary>
        ''' Collects one DetailCredit per host; it is recreated for each host when payments are
        ''' individual, and holds every host's entry when one shared payment is made.
        ''' </summary>
        Public arrayCredit As ArrayList
        ''' <summary>
        ''' Used only for the shared payment: one Item per host, with Code holding the host id and
        ''' Libelle holding the amount paid.
        ''' </summary>
        Public arrayDebit As ArrayList
    End Structure
    ''' <summary>
    ''' State shared between the debit button handler, DebitManuelCollectif and InsertConsoArticle;
    ''' the handler replaces it with a new value on each use.
    ''' </summary>
    Public DMM As DebitManuelMultiple

    'Liste des taux de TVA
    Private ListTva As New ValueList

#Region "Evénements de la feuille"

    ''' <summary>
    ''' The tab-change handler is attached here with AddHandler rather than a Handles clause; the
    ''' first tab is loaded directly by ChargeFeuille.
    ''' </summary>
    Private Sub frmArticleAVendre_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Evénements
        AddHandler tabArticleAVendre.SelectedTabChanged, AddressOf tabArticleAVendre_SelectedTabChanged
    End Sub

    ''' <summary>
    ''' A Tag of Nothing or False means the tab has not been loaded since the last ResetTab, so a
    ''' tab already loaded is left as it is when the user returns to it.
    ''' </summary>
    Private Sub tabArticleAVendre_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        'Charge l'onglet charger uniquement la premiere fois
        If tabArticleAVendre.SelectedTab.Tag Is Nothing OrElse tabArticleAVendre.SelectedTab.Tag = False Then
            ' Sets the selected tab's Tag to True before loading it, so later visits skip the
            ' reload until ResetTab runs.
            ChargeTabArticleAVendre()
        End If
    End Sub

#End Region

#Region "Evénement TabPageHistorique"

    ''' <summary>
    ''' Any change of period only clears the grid; the data is queried again when the user presses
    ''' Apply, whose button the Cleared handler shows again.
    ''' </summary>
    Private Sub tsPeriodeHisto_ValueChanged() Handles tsPeriodeHisto.ValueChanged
        InitGridHisto()
    End Sub

    ''' <summary>
    ''' Same rule as for the period: changing the selection filter only clears the grid until Apply
    ''' is pressed.
    ''' </summary>
    Private Sub filterHistorique_SelectChanged() Handles filterHistorique.SelectChanged
        InitGridHisto()
    End Sub

    ''' <summary>
    ''' Value 0 is the "all establishments" entry set up by InitTous. Debit and delete need one
    ''' specific establishment, because both pass cboHistoEtab.Value as an establishment id.
    ''' </summary>
    Private Sub cboHistoEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboHistoEtab.RowSelected
        If cboHistoEtab.Value = 0 Then
            cmdDebitManuelMultiple.Enabled = False
            BoutonsHistoSupprimer.Enabled = False
        Else
            ' With a specific establishment chosen, both buttons are enabled only for users whose
            ' access to the article-sales right is write access.
            cmdDebitManuelMultiple.Enabled = [Global].Autorisation.TypeAcces([Global].Droit.TSArticleAVendre) = [Global].TypeAcces.Ecriture
            BoutonsHistoSupprimer.Enabled = [Global].Autorisation.TypeAcces([Global].Droit.TSArticleAVendre) = [Global].TypeAcces.Ecriture
        End If
        ' Clears the grid because the establishment is part of the WHERE clause built by
        ' RequeteWhere.
        InitGridHisto()
    End Sub

    ''' <summary>
    ''' Runs the three history queries, then hides Apply and enables printing until the grid is
    ''' cleared again.
    ''' </summary>
    Private Sub cmdHistoAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHistoAppliquer.Click
        SelectHistoArticleAVendre()
        cmdHistoAppliquer.Visible = False
        cmdHistoImprimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Clearing the grid marks the data as stale: Apply is shown again and printing is disabled, so
    ''' a printout can only come from a grid that was filled by Apply.
    ''' </summary>
    Private Sub grdHistoArticleAVendre_Cleared() Handles grdHistoArticleAVendre.Cleared
        cmdHistoAppliquer.Visible = True
        cmdHistoImprimer.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens the host consumption dialog in multiple-debit mode for the chosen establishment, then
    ''' performs the debit for each host it returns.
    ''' </summary>
    Private Sub cmdDebitManuelMultiple_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDebitManuelMultiple.Click
        Dim MonForm As New frmHoteConso(Nothing)
        MonForm.DebitMultiple = True
        MonForm.Etab_Id = CInt(cboHistoEtab.Value)
        ' Nothing is done when the dialog is cancelled or when it returns no host, which is an
        ' empty or blank Valeur.
        If MonForm.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso MonForm.Valeur.Trim <> "" Then
            '
            'Remplissage de la stucture
            '
            DMM = New DebitManuelMultiple
            ' A Valeur of "12,45,78" gives three entries, so three hosts will be debited in that
            ' order.
            DMM.Values = MonForm.Valeur.Split(","c)

            DMM.Date_Action = MonForm.Date_Action
            DMM.Nombre = MonForm.Nombre
            DMM.Detail = MonForm.Detail
            DMM.Montant = MonForm.Montant
            DMM.ListeArticles = MonForm.ListeArticles

            DMM.EncaisserEnMemeTemps = MonForm.EncaisserEnMemeTemps
            ' Payment details are copied only when the user asked to take payment at the same time
            ' as the debit.
            If DMM.EncaisserEnMemeTemps Then
                DMM.EncaisserEn1UniqueEncaissement = MonForm.EncaisserEn1UniqueEncaissement
                DMM.CompteDebit_Id = MonForm.CompteDebit_Id
                DMM.InfoEncaiss = MonForm.InfoEncaiss
            End If

            ' New, empty lists for each run, because InsertConsoArticle appends to them and the
            ' shared payment reads everything gathered for this run.
            DMM.arrayCredit = New Collections.ArrayList
            DMM.arrayDebit = New Collections.ArrayList
            ' Reset before the worker runs; the check after StartTraitement relies on this value
            ' changing only when the work succeeded.
            DMM.Succes = False

            ' DebitManuelCollectif runs with the grid's progress bar; once this call returns, the
            ' result is read from DMM.Succes and TraitementAnnule.
            StartTraitement(AddressOf DebitManuelCollectif, grdHistoArticleAVendre.ProgressBar)

            ' The refresh happens only when the database work committed and the user did not
            ' cancel; otherwise the grid is left as it was.
            If DMM.Succes AndAlso Not TraitementAnnule Then
                SelectHistoArticleAVendre()
                cmdHistoAppliquer.Visible = False
                ' Marks the other tabs for reloading, because the edition data now includes the
                ' new sales.
                ResetTab()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the consumption entries selected in the middle band after the user confirms.
    ''' </summary>
    Private Sub BoutonsHistoSupprimer_SupprimerClick() Handles BoutonsHistoSupprimer.SupprimerClick

        Dim szMessage As String

        ' Only the first selected row's band is checked. Band 1 is required because
        ' DeleteConsoArticle reads Journal_Num_Serie and Hote_Id, which only the middle band has;
        ' day rows and article rows lead to the "select an entry" message.
        If grdHistoArticleAVendre.Selected.Rows.Count > 0 AndAlso grdHistoArticleAVendre.Selected.Rows(0).Band.Index = 1 Then
            'Message de confirmation
            If grdHistoArticleAVendre.Selected.Rows.Count = 1 Then
                ' With one row selected, the host's last name and first name are appended to the
                ' question.
                szMessage = rmMessage.GetString(Me.Name & ".MsgBoxSuppr1ConsoArticle")
                szMessage += grdHistoArticleAVendre.Selected.Rows(0).Cells("Hote_Elenom").Text & " "
                szMessage += grdHistoArticleAVendre.Selected.Rows(0).Cells("Hote_Elepre").Text & " ?"
            Else
                ' With several rows, the placeholder [NBCONSOARTICLE] is replaced by the number of
                ' rows, for example 3.
                szMessage = rmMessage.GetString(Me.Name & ".MsgBoxSupprNConsoArticle").Replace("[NBCONSOARTICLE]", grdHistoArticleAVendre.Selected.Rows.Count.ToString)
            End If

            ' Deletion and tab reset happen only when the user answers Yes.
            If MessageBox.Show(szMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                DeleteConsoArticle()
                ResetTab()
            End If
        Else
            'Selectionnez un article à supprimer
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectConsoArticle"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Prints the grid's current DataSet through StartTraitement, using the main form's progress
    ''' bar.
    ''' </summary>
    Private Sub cmdHistoImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHistoImprimer.Click
        StartTraitement(AddressOf HistoriqueImpression, [Global].Variables.fMain.ProgressBar)
    End Sub

#End Region

#Region "Evénements TabPageEdition"

    ''' <summary>
    ''' The article selection group is shown only for the "ArticleConsomme" edition, which is the
    ''' one edition whose query reads it.
    ''' </summary>
    Private Sub optEdition_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEdition.ValueChanged
        grpEditionArticleConsomme.Visible = optEdition.Value.ToString = "ArticleConsomme"
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        StartTraitement(AddressOf EditionImpression, [Global].Variables.fMain.ProgressBar)
    End Sub

#End Region

#Region "Evénements TabPageConfig"

    ''' <summary>
    ''' Limits typing in the two price columns while the grid is in add or modify mode: digits and
    ''' backspace are allowed, plus one decimal separator.
    ''' </summary>
    Private Sub grdArticleAVendre_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdArticleAVendre.KeyPress
        If grdArticleAVendre.ModeEdit <> ControlsLook.ModeEdit.Aucun Then
            ' Column keys are compared in lower case, so the check works whatever the case of the
            ' key.
            Select Case grdArticleAVendre.ActiveCell.Column.Key.ToLower
                Case "article_prix_vente", "article_prix_revient"
                    ' Either "." or "," is accepted as the separator. It is replaced by the system
                    ' separator if the cell has neither yet, for example typing "," after "12"
                    ' gives 12 followed by the system separator; a second separator is dropped.
                    If e.KeyChar = "." Or e.KeyChar = "," Then
                        If grdArticleAVendre.ActiveCell.Text.IndexOf(".") = -1 And grdArticleAVendre.ActiveCell.Text.IndexOf(",") = -1 Then
                            e.KeyChar = Environnement.Environnement.GetDecimalSeparator
                        Else
                            e.Handled = True
                        End If
                    ElseIf Asc(e.KeyChar) <> 8 Then
                        ' Any other key except backspace (code 8) is dropped unless IsValidKey
                        ' accepts it as numeric input.
                        If Not Validation.Validate.IsValidKey(Asc(e.KeyChar), Validation.Validate.TypeSaise.Numerique) Then
                            e.Handled = True
                        End If
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' While the code is being typed, the name cell is overwritten with the code text on each key
    ''' release, so a new article's name defaults to its code until the name is edited.
    ''' </summary>
    Private Sub grdArticleAVendre_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdArticleAVendre.KeyUp
        If Not grdArticleAVendre.ActiveCell Is Nothing AndAlso grdArticleAVendre.ActiveCell.Column.Key.ToUpper = "ARTICLE_CODE" Then
            grdArticleAVendre.ActiveRow.Cells("Article_Nom").Value = grdArticleAVendre.ActiveRow.Cells("Article_Code").Text
        End If
    End Sub

    ''' <summary>
    ''' Adds a new empty row and puts the grid into add mode; InsertArticleAVendre later reads the
    ''' new article from the last row of the grid.
    ''' </summary>
    Private Sub BoutonsArticleAVendre_AjouterClick() Handles BoutonsArticleAVendre.AjouterClick
        Dim _Row As UltraWinGrid.UltraGridRow
        Dim cpp As ColorPickerEditor
        Dim ueos As Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings

        ' The grid's edit mode gates the KeyPress filter on the price columns.
        grdArticleAVendre.ModeEdit = ControlsLook.ModeEdit.Ajouter
        ModeControlArticleAVendre(True)

        'J'ajoute une ligne a vide a la grid
        _Row = grdArticleAVendre.Bands(0).AddNew
        ' Pushes the new row into the bound DataSet before its cells are filled.
        grdArticleAVendre.UpdateData()

        'Force window forme a créer un object ColorPickerEditor
        ueos = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
        ueos.DataType = GetType(Color)
        cpp = New ColorPickerEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(ueos))

        ' Defaults the TVA to the first entry of ListTva, so ListTva must already hold at least
        ' one item; it is filled when the Configuration tab loads.
        _Row.Cells("Tva_Id").Value = ListTva.ValueListItems(0).DataValue
        'Focus sur la premièere cellule
        grdArticleAVendre.CellFocus(_Row.Index, "Article_Code")
    End Sub

    ''' <summary>
    ''' Switches to modify mode only when there is at least one article, and puts the focus on the
    ''' sale price of the active row.
    ''' </summary>
    Private Sub BoutonsArticleAVendre_ModifierClick() Handles BoutonsArticleAVendre.ModifierClick
        If grdArticleAVendre.Rows.Count > 0 Then
            grdArticleAVendre.ModeEdit = ControlsLook.ModeEdit.Modifier
            ModeControlArticleAVendre(True)
            If Not grdArticleAVendre.ActiveRow Is Nothing Then
                grdArticleAVendre.CellFocus(grdArticleAVendre.ActiveRow.Index, "Article_Prix_Vente")
            End If
        Else
            ' With an empty grid, Cancel is set on the button control so the modify action does
            ' not go ahead.
            BoutonsArticleAVendre.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected article after confirmation, but only if no consumption refers to it.
    ''' </summary>
    Private Sub BoutonsArticleAVendre_SupprimerClick() Handles BoutonsArticleAVendre.SupprimerClick
        'Verifie qu'il y a une ligne de selectionné
        If grdArticleAVendre.Selected.Rows.Count > 0 Then
            'Vérifie si un article est utilisé pour pouvoir être supprimé
            If IsSupprimableArticleAVendre() Then
                ' IsSupprimableArticleAVendre has just checked ART_Conso for rows using this
                ' article; the delete is run only after the user also confirms.
                If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprArticleAVendre"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    DeleteArticleAVendre()
                    ResetTab()
                End If
            Else
                ' Shown when the article is in use and also when the usage query failed, because
                ' the check returns False in both cases.
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxNonSupprArticleAVendre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            'Veuillez selectionner un article à supprimer
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectArticleAVendre"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Validates every row and, if all pass, saves the data according to the mode of the button
    ''' control, then leaves edit mode and marks the other tabs for reloading.
    ''' </summary>
    Private Sub BoutonsArticleAVendre_ValiderClick() Handles BoutonsArticleAVendre.ValiderClick
        If IsSaisieValideArticleAVendre() Then
            ' The button control's mode chooses between inserting the new last row and updating
            ' every changed row.
            If BoutonsArticleAVendre.ModeEdit = ControlsLook.ModeEdit.Ajouter Then
                InsertArticleAVendre()
            ElseIf BoutonsArticleAVendre.ModeEdit = ControlsLook.ModeEdit.Modifier Then
                UpdateArticleAVendre()
            End If
            grdArticleAVendre.ModeEdit = ControlsLook.ModeEdit.Aucun
            ModeControlArticleAVendre(False)
            ResetTab()
        Else
            ' On a validation failure, Cancel keeps the controls in edit mode;
            ' IsSaisieValideArticleAVendre has already put the focus on the faulty cell.
            BoutonsArticleAVendre.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Leaves edit mode and reloads the list from the database, which discards unsaved edits,
    ''' including a row added but not yet saved.
    ''' </summary>
    Private Sub BoutonsArticleAVendre_AnnulerClick() Handles BoutonsArticleAVendre.AnnulerClick
        ModeControlArticleAVendre(False)
        grdArticleAVendre.ModeEdit = ControlsLook.ModeEdit.Aucun
        ' Reloading is what removes the unsaved row, because the grid is bound to a new DataSet.
        SelectListeArticleAVendre()
    End Sub

#End Region

#Region "Fonctions chargement des onglets"

    ''' <summary>
    ''' Loads the selected tab according to its key; the Tag is set first so that a tab-change event
    ''' raised while loading does not start a second load.
    ''' </summary>
    Private Sub ChargeTabArticleAVendre()
        'Choix de l'onglet chargé
        tabArticleAVendre.SelectedTab.Tag = True
        ' An unknown key loads nothing, but the Tag stays True and edit mode is still turned off.
        Select Case tabArticleAVendre.SelectedTab.Key
            Case "Historique"
                ChargeTabPageHistorique()
            Case "Edition"
                ChargeTabPageEdition()
            Case "Configuration"
                ChargeTabPageConfiguration()
        End Select
        'Mode non édition des onglets
        ModeControlArticleAVendre(False)
    End Sub

    'Remet tous les onglets a non chargés 
    Private Sub ResetTab()
        ' Marks every tab as not loaded, so each one queries its data again on its next visit.
        For Each t As Infragistics.Win.UltraWinTabControl.UltraTab In tabArticleAVendre.Tabs
            t.Tag = False
        Next
        ' The current tab is marked loaded again, because its caller has already refreshed it, and
        ' reselecting it must not reload it.
        tabArticleAVendre.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' Applies rights to the tab and its buttons, sets the period to today, restores the last saved
    ''' selection, then fills the grid.
    ''' </summary>
    Private Sub ChargeTabPageHistorique()

        ' Utilisateur
        Const _DroitId As [Global].Droit = [Global].Droit.TSArticleAVendre

        'L'utilisateur a t'il le droit de voir cette feuille ???
        [Global].Autorisation.AccesTab(_DroitId, tabArticleAVendre.Tabs("Historique"))

        'Droits sur les boutons
        cmdDebitManuelMultiple.AccesBoutons([Global].Droit.TSArticleAVendre)
        ' Both the debit button and the delete button depend on the article-sales right; the
        ' establishment handler later narrows them to write access.
        BoutonsHistoSupprimer.AccesBoutons([Global].Droit.TSArticleAVendre)

        ' The period starts on today; a saved selection read below may replace it.
        tsPeriodeHisto.InitPeriode(ControlsLook.TS_Periode.InitDate.Aujourdhui)

        filterHistorique.Appli = [Global].Appli.TSSurveillante
        cboHistoEtab.InitTous()

        ' The filter's file and the saved selection read below use the same path under FilterDir.
        filterHistorique.Fichier = [Global].Variables.FilterDir & "\" & 2701


        cmdHistoImprimer.Visible = False

        'Lecture de la dernière selection utilisateur
        Dim xml As Edition.XMLEdit = New Edition.XMLEdit([Global].Variables.FilterDir & "\" & 2701)
        ' Restores the controls of the history page from the saved file, which can change the
        ' period, filter and establishment before the first query.
        xml.ReadSelect(tabPageHistorique)

        ' Presses Apply through code, so the grid is filled as soon as the tab loads.
        cmdHistoAppliquer.PerformClick()

    End Sub

    ''' <summary>
    ''' Prepares the period, filter, sort list, printers and article list, then restores the
    ''' controls from the file that EditionImpression writes before each print.
    ''' </summary>
    Private Sub ChargeTabPageEdition()

        ' Utilisateur
        Const _DroitId As [Global].Droit = [Global].Droit.TSArticleAVendreEdition

        'L'utilisateur a t'il le droit de voir cette feuille ???
        [Global].Autorisation.AccesTab(_DroitId, tabArticleAVendre.Tabs("Edition"))

        tsPeriodeEdition.InitPeriode(ControlsLook.TS_Periode.InitDate.Aujourdhui)

        ' Filter and sort must be set up before the saved selection is read, so that the restored
        ' values have controls to go into.
        InitFiltreEdition()

        InitTriEdition()

        cboImprimante.Charger()

        ' The article list must be loaded before ReadSelect, so the saved article choices can be
        ' applied to it.
        SelectListeEditionArticleConsomme()

        'Lecture de la dernière selection utilisateur
        Dim xml As Edition.XMLEdit = New Edition.XMLEdit([Global].Variables.EditionDir & "\" & 2700)
        ' EditionImpression writes this same file with WriteSelect, so the tab comes back with the
        ' user's last print settings.
        xml.ReadSelect(tabPageEdition)

    End Sub

    ''' <summary>
    ''' Applies rights, leaves edit mode, then loads the TVA list and the articles.
    ''' </summary>
    Private Sub ChargeTabPageConfiguration()

        ' Utilisateur
        Const _DroitId As [Global].Droit = [Global].Droit.TSArticleAVendreConfiguration

        'L'utilisateur a t'il le droit de voir cette feuille ???
        [Global].Autorisation.AccesTab(_DroitId, tabArticleAVendre.Tabs("Configuration"))

        'Droits d'accès sur les boutons
        BoutonsArticleAVendre.AccesBoutons([Global].Droit.TSArticleAVendreConfiguration)
        ' Both the button control and the grid start outside edit mode, which also turns off the
        ' KeyPress price filter.
        BoutonsArticleAVendre.ModeEdit = ControlsLook.ModeEdit.Aucun

        'Mode non édition
        grdArticleAVendre.ModeEdit = ControlsLook.ModeEdit.Aucun

        ' Must come before SelectListeArticleAVendre, because ModifGridArticleAVendre binds
        ' ListTva to the Tva_Id column.
        SelectListeTva()

        ' Binds the grid to a new DataSet, which replaces any unsaved edits.
        SelectListeArticleAVendre()
    End Sub

#End Region

#Region "Fonctions Historique"

    ''' <summary>
    ''' Fills the history grid from three queries that share RequeteWhere: totals per day, one row
    ''' per journal entry with its host, and the articles of each entry. They are loaded into one
    ''' DataSet and linked as bands 0, 1 and 2.
    ''' </summary>
    Private Sub SelectHistoArticleAVendre()
        Dim _DsHisto As New DataSet
        Dim szRequete As String
        Dim _Relation As DataRelation

        ' Shows the wait cursor; it is set back to normal at the end whatever the result.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Each step runs only if the previous one succeeded; the first failure shows the database
        ' error and leaves the grid unchanged.
        If Not [Global].Variables.BDD.Open Then
            'Une erreur s'est produit, impossible d'afficher les données
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            '
            'Récupère le total par jour
            '
            szRequete = "SELECT TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour, "
            ' Counts distinct pieces rather than rows, so a piece that spans several journal rows
            ' counts once in the day's total.
            szRequete += vbTab & "COUNT(DISTINCT TSC_Journal.Journal_Piece) AS Total_Jour "
            szRequete += "FROM TSC_Journal "
            szRequete += vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            szRequete += vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
            ' "WHERE True" lets every clause from RequeteWhere begin with AND.
            szRequete += "WHERE True "
            szRequete += RequeteWhere()
            szRequete += "GROUP BY Jour "
            szRequete += "ORDER BY Jour "

            If Not [Global].Variables.BDD.ExecuteSelect(szRequete, "Jour", _DsHisto, False) Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                '
                'Récupère les hôtes
                '
                szRequete = "  SELECT COALESCE(TSF_Hote.Hote_Id, TSF_Jet.Jet_Id) AS Hote_Id, COALESCE(TSF_Hote.Hote_Elenom, 'Carte Jetable ' || TSF_Jet.Jet_Utilisateur) AS Hote_Elenom, TSF_Hote.Hote_Elepre, "
                szRequete += "   COUNT(Conso_Id) AS NbArticles, "
                ' Prices are summed as integers and divided by 100 for display, so a sum of 1250
                ' shows as 12 with the locale decimal mark and 50, using the '9990D99' format.
                szRequete += "   TO_CHAR(FLOAT4(SUM(ART_Conso.Conso_Prix_Vente)) / 100 , '9990D99') AS TotalConso, "
                ' A missing Hote_EleCom is treated as NonDefini, so disposable-card rows also get
                ' a type label.
                szRequete += vbTab & "CASE COALESCE(TSF_Hote.Hote_EleCom, " & [Global].TypeHote.NonDefini & ") "
                szRequete += vbTab & vbTab & "WHEN " & [Global].TypeHote.HotelLocal & " THEN '" & rmTypeHote.GetString(CStr([Global].TypeHote.HotelLocal)) & "' "
                szRequete += vbTab & vbTab & "WHEN " & [Global].TypeHote.CorpsDiplomatique & " THEN '" & rmTypeHote.GetString(CStr([Global].TypeHote.CorpsDiplomatique)) & "' "
                szRequete += vbTab & vbTab & "WHEN " & [Global].TypeHote.Personnel & " THEN '" & rmTypeHote.GetString(CStr([Global].TypeHote.Personnel)) & "' "
                szRequete += vbTab & vbTab & "WHEN " & [Global].TypeHote.NonDefini & " THEN '" & rmTypeHote.GetString(CStr([Global].TypeHote.NonDefini)) & "' "
                szRequete += vbTab & "END AS Hote_EleCom, "
                szRequete += vbTab & "TSF_Division.Division_Divcod, "
                szRequete += vbTab & "COALESCE(TSF_Hote.Hote_Carte, TSF_Jet.Jet_CJ) AS Hote_Carte, "
                szRequete += vbTab & "TSC_Journal.Journal_Num_Serie, TSC_Journal.Journal_Piece, "
                szRequete += vbTab & "TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour, "
                szRequete += vbTab & "TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'HH24:MI:SS') AS Heure, "
                szRequete += vbTab & "TSC_Journal.Journal_Id "
                szRequete += " FROM TSC_Journal "
                ' The INNER JOIN keeps only journal entries that have at least one consumption.
                szRequete += vbTab & "INNER JOIN ART_Conso ON TSC_Journal.Journal_Id = ART_Conso.Journal_Id "
                szRequete += vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                szRequete += vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                ' The LEFT JOIN on TSF_Jet supplies the card fields that the COALESCE expressions
                ' fall back to.
                szRequete += vbTab & "LEFT JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
                szRequete += " WHERE True "
                szRequete += RequeteWhere()
                ' Journal_Id is among the grouping columns, so there is one row per journal entry,
                ' and NbArticles and TotalConso are the count and the total for that entry.
                szRequete += " GROUP BY TSF_Hote.Hote_Id, TSF_Jet.Jet_Id, TSF_Hote.Hote_Elenom, TSF_Jet.Jet_Utilisateur, TSF_Hote.Hote_Elepre, TSF_Hote.Hote_EleCom, "
                szRequete += "    TSF_Division.Division_Divcod, TSF_Hote.Hote_Carte, TSF_Jet.Jet_CJ, "
                szRequete += "    TSC_Journal.Journal_Num_Serie, TSC_Journal.Journal_Piece, TSC_Journal.Journal_Date_Heure_Action, TSC_Journal.Journal_Id "
                ' Rows are sorted by last name, then first name, then card number, then time.
                szRequete += " ORDER BY Hote_Elenom, Hote_Elepre, TSF_Jet.Jet_CJ, TSC_Journal.Journal_Date_Heure_Action "


                If Not [Global].Variables.BDD.ExecuteSelect(szRequete, "Hote", _DsHisto, False) Then
                    MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    '
                    'Récupère les Articles consommés
                    '
                    szRequete = "  SELECT TSC_Journal.Journal_Id, TSC_Journal.Journal_Piece, "
                    ' One row per article in each journal entry, with its quantity and total
                    ' amount formatted the same way as TotalConso.
                    szRequete += "   ART_Conso.Article_Id, ART_Article.Article_Nom, COUNT(Conso_Id) AS Conso_Qte, TO_CHAR(FLOAT4(SUM(ART_Conso.Conso_Prix_Vente)) / 100 , '9990D99') AS Conso_Mnt "
                    szRequete += " FROM ART_Conso "
                    szRequete += "   INNER JOIN ART_Article ON ART_Conso.Article_Id = ART_Article.Article_Id "
                    szRequete += "   INNER JOIN TSC_Journal ON ART_Conso.Journal_Id = TSC_Journal.Journal_Id "
                    szRequete += vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                    szRequete += vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    szRequete += vbTab & "LEFT JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
                    szRequete += " WHERE True "
                    szRequete += RequeteWhere()
                    szRequete += " GROUP BY TSC_Journal.Journal_Id, TSC_Journal.Journal_Piece, ART_Conso.Article_Id, ART_Article.Article_Nom "
                    szRequete += " ORDER BY ART_Article.Article_Nom "

                    If Not [Global].Variables.BDD.ExecuteSelect(szRequete, "Conso", _DsHisto, False) Then
                        MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' The connection is closed before binding; the grid works only on the
                        ' DataSet from here on.
                        If Not [Global].Variables.BDD.Close Then
                            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            ' Days and journal entries are linked on the 'DD/MM/YY' text. Both
                            ' queries format Jour the same way, so the values match.
                            _Relation = New DataRelation("relA", _DsHisto.Tables("Jour").Columns("Jour"), _DsHisto.Tables("Hote").Columns("Jour"))
                            _DsHisto.Relations.Add(_Relation)
                            ' Journal entries and their articles are linked on Journal_Id, which
                            ' becomes the third band.
                            _Relation = New DataRelation("relB", _DsHisto.Tables("Hote").Columns("Journal_Id"), _DsHisto.Tables("Conso").Columns("Journal_Id"))
                            _DsHisto.Relations.Add(_Relation)

                            ' BeginUpdate and EndUpdate surround binding and layout so the grid
                            ' redraws once.
                            grdHistoArticleAVendre.BeginUpdate()
                            grdHistoArticleAVendre.DataSource = _DsHisto
                            grdHistoArticleAVendre.DataBind()
                            ModifGridHistoArticleAVendre()
                            grdHistoArticleAVendre.EndUpdate()
                        End If
                    End If
                End If
            End If
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Builds the WHERE clause shared by the three history queries: period, act type, and an
    ''' establishment test that accepts either the host's establishment or the establishment of the
    ''' distributor that issued the disposable card.
    ''' </summary>
    Private Function RequeteWhere() As String
        Dim _Where As String
        Dim _Etab As String

        ' Value 0 means all establishments, so the list of establishments the user is allowed to
        ' see is used instead.
        If cboHistoEtab.Value = 0 Then
            _Etab = "Etab_Id IN (" & [Global].Autorisation.GetListEtab & ") "
        Else
            ' For example, establishment 3 gives "Etab_Id = 3", which is used after both the
            ' TSF_Hote and the TSF_JetDistrib prefixes below.
            _Etab = "Etab_Id = " & cboHistoEtab.Value & " "
        End If

        '
        ' Période
        '
        _Where = vbTab & "AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(tsPeriodeHisto.DateDebut.ToShortDateString) & " "
        ' The end date is moved one day later and compared with a strict "<", so every time on the
        ' last day is included: a period ending on day D stops just before midnight at the start
        ' of D+1.
        _Where += vbTab & "AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(tsPeriodeHisto.DateFin.AddDays(1).ToShortDateString) & " "
        ' Only journal rows with the ArticleMenuSeul act are kept.
        _Where += vbTab & "AND TSC_Journal.Journal_Acte = " & [Global].Acte.ArticleMenuSeul
        ' Opens two parentheses: the outer one groups the host test with the card test, and the
        ' inner one holds the host test with the optional filter.
        _Where += vbTab & "AND ((TSF_Hote." & _Etab & " "

        '
        ' Sélection
        '
        If filterHistorique.Checked Then
            ' The user's selection filter is added only to the host test, so entries made with a
            ' disposable card are not narrowed by it.
            _Where += filterHistorique.WhereValue
        End If
        _Where += ") "
        ' The card test keeps entries whose card comes from a distributor of the chosen
        ' establishments.
        _Where += vbTab & "OR ( TSC_Journal.Jet_Id IN ("
        _Where += vbTab & vbTab & vbTab & "SELECT Jet_Id "
        _Where += vbTab & vbTab & vbTab & "FROM TSF_Jet "
        _Where += vbTab & vbTab & vbTab & vbTab & "INNER JOIN TSF_JetDistrib ON Tsf_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        ' Closes the subquery and the card test; the next line closes the outer parentheses.
        _Where += vbTab & vbTab & vbTab & "WHERE TSF_JetDistrib." & _Etab & ")) "
        _Where += ") "

        Return _Where
    End Function

    ''' <summary>
    ''' Lays out the three bands built by SelectHistoArticleAVendre: headers from resources, hidden
    ''' key columns, alignment, widths and selection rules.
    ''' </summary>
    Private Sub ModifGridHistoArticleAVendre()
        Dim _ParentBand As UltraWinGrid.UltraGridBand = grdHistoArticleAVendre.Bands(0)
        Dim _MiddleBand As UltraWinGrid.UltraGridBand = grdHistoArticleAVendre.Bands(1)
        Dim _ChildBand As UltraWinGrid.UltraGridBand = grdHistoArticleAVendre.Bands(2)
        Dim _Band As UltraWinGrid.UltraGridBand
        Dim _Colonne As UltraWinGrid.UltraGridColumn

        ' Every column header in every band comes from rmLibelle, so each column key needs an
        ' entry under this form's name.
        For Each _Band In grdHistoArticleAVendre.Bands
            For Each _Colonne In _Band.Columns
                _Colonne.Header.Caption = rmLibelle.GetString(Me.Name & "." & _Colonne.Key)
            Next
        Next

        ' Hote_Id, Journal_Id and Journal_Num_Serie are hidden but stay in the rows, because
        ' DeleteConsoArticle reads them from the selected rows.
        _MiddleBand.Columns("Hote_Id").Hidden = True
        _MiddleBand.Columns("Journal_Id").Hidden = True
        _MiddleBand.Columns("Jour").Hidden = True
        _MiddleBand.Columns("Journal_Num_Serie").Hidden = True

        ' Key columns of the article band are hidden; they are used only by the relation.
        _ChildBand.Columns("Journal_Id").Hidden = True
        _ChildBand.Columns("Journal_Piece").Hidden = True
        _ChildBand.Columns("Article_Id").Hidden = True

        _ParentBand.Columns("Total_Jour").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        _MiddleBand.Columns("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        _MiddleBand.Columns("Journal_Piece").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        _MiddleBand.Columns("NbArticles").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        _MiddleBand.Columns("TotalConso").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        _ChildBand.Columns("Conso_Qte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        _ChildBand.Columns("Conso_Mnt").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' Only the day band's cells are centred vertically.
        For Each _Colonne In _ParentBand.Columns
            _Colonne.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        Next

        ' Columns can be resized freely after the starting widths below.
        grdHistoArticleAVendre.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        _ParentBand.Columns("Jour").Width = 75
        _ParentBand.Columns("Total_Jour").Width = 80
        _MiddleBand.Columns("Hote_Elenom").Width = 110
        _MiddleBand.Columns("Hote_Elepre").Width = 110
        _MiddleBand.Columns("NbArticles").Width = 70
        _MiddleBand.Columns("TotalConso").Width = 70
        _MiddleBand.Columns("Hote_EleCom").Width = 80
        _MiddleBand.Columns("Division_Divcod").Width = 70
        _MiddleBand.Columns("Hote_Carte").Width = 60
        _MiddleBand.Columns("Journal_Piece").Width = 60
        _MiddleBand.Columns("Heure").Width = 60
        _ChildBand.Columns("Article_Nom").Width = 200
        _ChildBand.Columns("Conso_Qte").Width = 70
        _ChildBand.Columns("Conso_Mnt").Width = 70

        ' Single selection for the grid as a whole, but extended selection on the journal band, so
        ' several entries of one band can be selected for a batch delete.
        grdHistoArticleAVendre.SelectTypeRow = UltraWinGrid.SelectType.Single
        _MiddleBand.Override.SelectTypeRow = UltraWinGrid.SelectType.Extended

        ' Commits pending grid changes, then applies the alternating row style.
        grdHistoArticleAVendre.UpdateData()
        grdHistoArticleAVendre.Pyjama()

    End Sub

    ''' <summary>
    ''' Clearing instead of querying again makes the user confirm a new selection with Apply; the
    ''' Cleared handler shows that button again.
    ''' </summary>
    Private Sub InitGridHisto()
        grdHistoArticleAVendre.Clear()
    End Sub

    ''' <summary>
    ''' In one transaction, deletes each selected journal entry whose day can still be changed for
    ''' the chosen establishment, records one report line per row, then reloads the grid and shows
    ''' the report.
    ''' </summary>
    Private Sub DeleteConsoArticle()
        Dim prc As Decimal

        ' The report window starts as a success, and any row that is refused marks it as failed.
        Dim _Rapport As New Forms.frmRapport

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' The shared report is emptied first, so only this run's lines are shown.
        [Global].Variables.Rapport.Clear()

        If Not [Global].Variables.BDD.Open Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not [Global].Variables.BDD.BeginTransaction Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Affiche ProgessBar
            grdHistoArticleAVendre.ProgressBar.Position = 0
            ' The grid's own progress bar shows progress through the selected rows.
            grdHistoArticleAVendre.ProgressBar.Visible = True

            prc = 0
            Dim _Row As UltraWinGrid.UltraGridRow
            ' Iterates the selected rows; the delete handler has made sure they belong to the
            ' journal band.
            For Each _Row In grdHistoArticleAVendre.Selected.Rows
                ' The day is checked with CDate on the 'DD/MM/YY' text of the Jour cell, together
                ' with the establishment chosen in the combo.
                If [Global].Journal.IsModifiable(CDate(_Row.Cells("Jour").Value), CInt(cboHistoEtab.Value)) Then

                    ' The entry is deleted by its serial number and its host id, both read from
                    ' hidden cells.
                    [Global].ArticleAVendre.DeleteConsoArticleAVendre(_Row.Cells("Journal_Num_Serie").Text, CInt(_Row.Cells("Hote_Id").Text))

                    ' A successful row adds a line with the day, last name and first name.
                    [Global].Variables.Rapport.Add(rmErreur.GetString("SupprConsoArticleOk") & " (" & _Row.Cells("Jour").Text & " - " & _Row.Cells("Hote_EleNom").Text & " " & _Row.Cells("Hote_ElePre").Text & ")")
                Else
                    ' A row whose day can no longer be changed is skipped and reported in red; the
                    ' other rows are still processed.
                    [Global].Variables.Rapport.Add(rmErreur.GetString("SupprConsoArticleKo") & " (" & _Row.Cells("Jour").Text & " - " & _Row.Cells("Hote_EleNom").Text & " " & _Row.Cells("Hote_ElePre").Text & ")", Color.Red)
                    ' Marks the whole report as failed.
                    _Rapport.Succes = False
                End If

                ' Each row adds an equal share: with 4 rows the bar goes to 25, 50, 75 and 100,
                ' shown with one decimal, for example "25.0%".
                prc += (100 / grdHistoArticleAVendre.Selected.Rows.Count)
                grdHistoArticleAVendre.ProgressBar.Position = prc
                grdHistoArticleAVendre.ProgressBar.LabelMessage = prc.ToString("0.0") & "%"
            Next

            'Enlève ProgressBar
            grdHistoArticleAVendre.ProgressBar.Visible = False

            ' Refused rows deleted nothing, so the commit holds only the accepted deletions.
            If Not [Global].Variables.BDD.CommitTransaction Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If Not [Global].Variables.BDD.Close Then
                    MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' The active row is saved before the reload and restored after it, so the user
                    ' keeps their place.
                    grdHistoArticleAVendre.ActiveRowSave()
                    SelectHistoArticleAVendre()
                    grdHistoArticleAVendre.ActiveRowRestaure()
                End If
            End If
        End If

        ' The report is shown even if opening, committing or closing failed.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

        '
        ' Ajoute les résultats au rapport
        '
        _Rapport.AfficheRapport([Global].Variables.Rapport.Rtf)
    End Sub

    ''' <summary>
    ''' Worker run by StartTraitement: inside one transaction, records the sales for each host in
    ''' DMM.Values and, if requested, a shared payment, then commits, or rolls back on cancellation
    ''' or failure, and shows the report.
    ''' </summary>
    Private Sub DebitManuelCollectif()
        ' Becomes False only on cancellation, which suppresses the report; failures still show it.
        Dim _RetourSucces As Boolean = True
        ' Stays True from BeginTransaction until the commit succeeds; the cleanup below rolls back
        ' whenever it is still True.
        Dim _InTransaction As Boolean = False
        ' Set on cancellation, on the first host that fails, or when the shared payment fails; any
        ' of these stops the run before the commit.
        Dim _Interrompu As Boolean = False
        Dim prc As Decimal
        Dim i As Integer
        Dim _Rapport As New [Global].clsRapport
        Dim _Rapporter As Forms.frmRapport

        ' The cursor is set back to normal after cleanup, unless the rollback or the close after
        ' it fails.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        If Not [Global].Variables.BDD.Open Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not [Global].Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' From here on, any exit path that skips the commit must reach the rollback block.
            _InTransaction = True

            'Affiche ProgessBar
            grdHistoArticleAVendre.ProgressBar.Position = 0
            grdHistoArticleAVendre.ProgressBar.Visible = True

            prc = 0

            ' Hosts are processed in the order the dialog returned them.
            For i = 0 To DMM.Values.Length - 1

                'Si annulation 
                If TraitementAnnule Then
                    ' Cancellation is checked before each host, so a request to cancel stops at
                    ' the next host and the work already done is rolled back.
                    _RetourSucces = False
                    _Interrompu = True
                    Exit For
                End If

                ' The first host that fails stops the loop; InsertConsoArticle has already added a
                ' red line to the report.
                If Not InsertConsoArticle(CInt(DMM.Values(i)), _Rapport) Then
                    _Interrompu = True
                    Exit For
                End If

                ' With 3 hosts the bar shows 33.3, 66.7 and then 100.0 percent.
                prc += (100 / DMM.Values.Length)
                grdHistoArticleAVendre.ProgressBar.Position = prc
                grdHistoArticleAVendre.ProgressBar.LabelMessage = prc.ToString("0.0") & "%"
            Next

            ' Payment and the summary event are handled only when every host was processed and
            ' there was at least one host.
            If Not _Interrompu AndAlso DMM.Values.Length > 0 Then
                'Encaissements
                If DMM.EncaisserEnMemeTemps AndAlso DMM.EncaisserEn1UniqueEncaissement AndAlso DMM.Values.Length > 1 AndAlso Not [Global].Journal.InsertEncaissPartage(DMM.arrayCredit, DMM.InfoEncaiss, DMM.CompteDebit_Id, DMM.arrayDebit, [Global].Journal.TypeEncaiss.Journal, CInt(DMM.Values(0)), -1, -1, False) Then
                    ' The total shown is Montant × Nombre × hosts: for 250, 2 and 3 this is 1500,
                    ' displayed through AmountToDecimal.
                    _Rapport.Add("Erreur lors de l'ajout de l'encaissement global pour " & DMM.Values.Length & " hôtes (pour un total de " & Conversion.Convert.AmountToDecimal(DMM.Montant * DMM.Nombre * DMM.Values.Length) & " " & Environnement.Environnement.GetCurrencySymbol & ")", Color.Red)
                    _Interrompu = True
                Else
                    ' Logged whenever no shared payment failed. Plurals follow the counts: one
                    ' sale gives "vente" and three hosts give "hôtes".
                    [Global].Evenement.SetEvenSoft([Global].Acte.SaisieMultipleConsoArticle, "Débit de " & DMM.Nombre & " vente" & IIf(DMM.Nombre = 1, "", "s") & " d'articles sur " & DMM.Values.Length.ToString & " hôte" & IIf(DMM.Values.Length > 1, "s", "") & " le " & DMM.Date_Action.ToShortDateString)
                End If
            End If

            ' Cancellation is checked again just before the commit, so a request made after the
            ' last host is still honoured.
            If Not _Interrompu Then
                If TraitementAnnule Then
                    _RetourSucces = False
                Else
                    ' If the commit fails, _InTransaction stays True and the block below rolls
                    ' back.
                    If Not [Global].Variables.BDD.CommitTransaction(False) Then
                        MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        _InTransaction = False

                        If Not [Global].Variables.BDD.Close Then
                            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            ' Success is recorded only after both commit and close succeed.
                            DMM.Succes = True
                        End If
                    End If
                End If
            End If
        End If

        'Enlève ProgressBar
        grdHistoArticleAVendre.ProgressBar.Visible = False

        ' Reached after cancellation, a host failure, a failed shared payment or a failed commit;
        ' all of the run's work is undone.
        If _InTransaction Then
            ' If the rollback or the close fails, the run stops at once without the report and
            ' without setting the cursor back.
            If Not [Global].Variables.BDD.RollbackTransaction(False) Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If
            If Not [Global].Variables.BDD.Close() Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

        ' A cancelled run shows no report; a run that failed still shows one, with its red lines.
        If _RetourSucces Then

            ' StopAnnulation is called before the report window is shown.
            StopAnnulation()

            '
            ' Ajoute les résultats au rapport
            '
            _Rapporter = New Forms.frmRapport
            ' The report lists one line per recorded sale, any red error lines, and no line for
            ' hosts that were never reached.
            _Rapporter.AfficheRapport(_Rapport.Rtf)
        End If

        ' Called on every path that reaches the end of the method.
        StopTraitement()
    End Sub

    ''' <summary>
    ''' Records DMM.Nombre sales for one host inside the caller's transaction, then either posts
    ''' that host's payment or adds the host to the shared payment, as DMM requires. Returns False
    ''' on the first failure after adding a red report line.
    ''' </summary>
    Private Function InsertConsoArticle(ByVal _Hote_Id As Integer, ByVal _Rapport As [Global].clsRapport) As Boolean
        Dim _Source As String
        Dim _DsHote As DataSet
        Dim _Hote_EleCom As [Global].TypeHote
        Dim _Etab_Id As Integer
        Dim _Mode As [Global].Mode
        Dim _CompteCredit_Id As Integer
        Dim _CompteDebitGlobal_Id As Integer

        '
        ' Sélectionne le type de l'hote
        '
        _Source = "SELECT Hote_EleCom, Hote_Mode, Hote_Elenom, Hote_Elepre, Etab_Id "
        ' Reads the type, mode, names and establishment of the host; the host is expected to
        ' exist, because the first row is read without a count check.
        _Source += " FROM TSF_Hote "
        _Source += " WHERE TSF_Hote.Hote_Id = " & _Hote_Id
        _DsHote = New DataSet
        ' A failed read shows the error and makes the caller stop the whole run.
        If Not [Global].Variables.BDD.ExecuteSelect(_Source, "Hote", _DsHote, False) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            ' These values choose the accounts and the sale mode for every sale recorded for this
            ' host.
            _Hote_EleCom = _DsHote.Tables(0).Rows(0)("Hote_EleCom")
            _Mode = _DsHote.Tables(0).Rows(0)("Hote_Mode")
            _Etab_Id = _DsHote.Tables(0).Rows(0)("Etab_Id")
        End If

        '
        ' Sélectionne le numéro de compte de débit normal ou manuel
        '
        [Global].ArticleAVendre.GetCompteArticleAVendre(_Hote_EleCom, _Etab_Id, _CompteCredit_Id, _CompteDebitGlobal_Id)

        '
        ' Débit manuel
        '
        For i As Integer = 1 To DMM.Nombre
            ' The credit and debit account ids filled for this host's type and establishment are
            ' used for every sale. Each of the Nombre sales gets its own serial number from
            ' GetNumSerie, an event on the host record, and a report line with the amount.
            If [Global].ArticleAVendre.SaveConsoArticleAVendre(_Hote_Id, DMM.ListeArticles, DMM.Montant, DMM.Date_Action, _Mode, _CompteCredit_Id, _CompteDebitGlobal_Id, DMM.Detail, [Global].Utils.GetNumSerie, _Rapport) Then
                [Global].Evenement.SetEvenFiche(_Hote_Id, [Global].Acte.ArticleMenuSeul, "Ajout d'une vente d'articles (collective) pour le " & DMM.Date_Action.ToShortDateString & " (" & Conversion.Convert.AmountToDecimal(DMM.Montant) & " " & Environnement.Environnement.GetCurrencySymbol & ")")
                _Rapport.Add(_DsHote.Tables(0).Rows(0)("Hote_Elenom") & " " & _DsHote.Tables(0).Rows(0)("Hote_Elepre") & " (" & Conversion.Convert.AmountToDecimal(DMM.Montant) & " " & Environnement.Environnement.GetCurrencySymbol & ")")
            Else
                _Rapport.Add("Erreur lors de l'ajout d'une vente d'articles pour " & _DsHote.Tables(0).Rows(0)("Hote_Elenom") & " " & _DsHote.Tables(0).Rows(0)("Hote_Elepre") & " (" & Conversion.Convert.AmountToDecimal(DMM.Montant) & " " & Environnement.Environnement.GetCurrencySymbol & ")", Color.Red)
                ' The first failing sale stops this host; sales already recorded stay in the
                ' transaction, which the caller then rolls back.
                Return False
            End If
        Next

        '
        ' Encaissement
        '
        If DMM.EncaisserEnMemeTemps Then

            ' For individual payments the lists are recreated for each host, so each InsertEncaiss
            ' only sees this host's credit; for a shared payment they keep growing across hosts.
            If Not DMM.EncaisserEn1UniqueEncaissement Then
                DMM.arrayCredit = New Collections.ArrayList
                DMM.arrayDebit = New Collections.ArrayList
            End If
            ' Amount this host pays: Montant × Nombre, for example 250 × 2 = 500.
            Dim _MontantGlobal As Integer = DMM.Montant * DMM.Nombre

            '
            ' Crédit
            '
            Dim _Credit As [Global].Journal.DetailCredit
            ' A credit entry on the host's credit account for the full amount, with the account's
            ' balance read before the payment.
            _Credit = New [Global].Journal.DetailCredit
            _Credit.Compte_Credit_Id = _CompteCredit_Id
            _Credit.Mnt_Credit = _MontantGlobal
            ' Read inside the same transaction, so the balance already includes the sales just
            ' recorded above.
            _Credit.Solde_Avant = [Global].Journal.GetSoldeCompte(_CompteCredit_Id, _Hote_Id)
            _Credit.Hote_Id = _Hote_Id
            DMM.arrayCredit.Add(_Credit)

            ' An individual payment is posted now when payments are separate, or when there is
            ' only one host, because the caller's shared payment needs more than one.
            If Not DMM.EncaisserEn1UniqueEncaissement OrElse DMM.Values.Length = 1 Then

                ' A failed payment adds a red line and returns False, which makes the caller roll
                ' back every host.
                If Not [Global].Journal.InsertEncaiss(DMM.arrayCredit, DMM.InfoEncaiss, DMM.CompteDebit_Id, _MontantGlobal, [Global].Journal.TypeEncaiss.Journal, _Hote_Id, -1, -1, -1, False) Then
                    _Rapport.Add("Erreur lors de l'ajout de l'encaissement pour " & _DsHote.Tables(0).Rows(0)("Hote_Elenom") & " " & _DsHote.Tables(0).Rows(0)("Hote_Elepre") & " (" & Conversion.Convert.AmountToDecimal(_MontantGlobal) & " " & Environnement.Environnement.GetCurrencySymbol & ")", Color.Red)
                    Return False
                End If
            Else
                ' For a shared payment, the host and its amount are added to arrayDebit; the
                ' caller posts everything after the last host.
                Dim _itemHote As New [Global].Item
                _itemHote.Code = _Hote_Id
                _itemHote.Libelle = _Credit.Mnt_Credit
                DMM.arrayDebit.Add(_itemHote)
            End If
        End If

        ' True means every sale and any payment for this host succeeded.
        Return True
    End Function

    ''' <summary>
    ''' Prints the history by writing the grid's current DataSet, with its schema and relations, to
    ''' an XML file and passing the edition id to the report viewer, with a title built from the
    ''' period.
    ''' </summary>
    Private Sub HistoriqueImpression()
        Dim _EtatName As String = [Global].Variables.EditionDir & "\"
        Dim _DataSet As DataSet = Nothing
        Dim _IdEdit As Integer = -1
        Dim _Title As String = String.Empty

        ' The same id also names the XML file that PrintEtat receives through _IdEdit.
        _IdEdit = 2701
        _EtatName &= _IdEdit.ToString & ".xml"
        _Title = "ArticleAVendres"

        ' The data printed is exactly what the last Apply loaded into the grid, not a new query.
        _DataSet = CType(grdHistoArticleAVendre.DataSource, DataSet)

        ' Stops quietly if the user cancelled before printing started.
        If TraitementAnnule Then Exit Sub

        ' A one-day period gives a "Journée du" title with the day written out; otherwise the
        ' title gives both dates of the period.
        If tsPeriodeHisto.DateDebut.ToShortDateString = tsPeriodeHisto.DateFin.ToShortDateString Then
            _Title &= vbCrLf & "Journée du " & VELRELIA.DateTime.DateTime.ToShortDateString(tsPeriodeHisto.DateDebut, True)
        Else
            _Title &= vbCrLf & "Période du " & tsPeriodeHisto.DateDebut.ToShortDateString & " au " & tsPeriodeHisto.DateFin.ToShortDateString
        End If

        ' With no grid data, or no day rows, the work is stopped and a "no data" message is shown.
        If _DataSet Is Nothing OrElse _DataSet.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim _frm As Crystal.frmCrystal
            Try
                ' From here the work can no longer be cancelled.
                StopAnnulation()
                ' Any earlier file is deleted first, so WriteXml creates a new file with the
                ' current data.
                If System.IO.File.Exists(_EtatName) Then System.IO.File.Delete(_EtatName)
                ' WriteSchema keeps column types and relations in the file along with the rows.
                _DataSet.WriteXml(_EtatName, XmlWriteMode.WriteSchema)
                _frm = New Crystal.frmCrystal
                ' The text of the selection filter is passed with the title.
                _frm.PrintEtat(_IdEdit, 1, _Title, filterHistorique.WhereValueToText)
                ' The work is stopped before the modal viewer opens, so the progress display does
                ' not stay up while the viewer is open.
                StopTraitement()
                _frm.ShowDialog()
                _frm.Dispose()
            Catch ex As Exception
                StopTraitement()
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

#End Region

#Region "Fonctions Edition"

    ''' <summary>
    ''' Links the consumed-articles filter to its application and its saved filter file under
    ''' FilterDir.
    ''' </summary>
    Private Sub InitFiltreEdition()
        Dim r As String = [Global].Variables.FilterDir & "\"
        filterArticleConsomme.Appli = [Global].Appli.TSSurveillante

        ' The filter file path uses the same id as the consumed-articles edition.
        filterArticleConsomme.Fichier = r & 2702
    End Sub

    ''' <summary>
    ''' Fills the sort combo with a blank entry and the alphabetical and card-number sorts, taking
    ''' labels from the Tri resources.
    ''' </summary>
    Private Sub InitTriEdition()
        Dim _cleRessources As New Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(Ressources.Ressources).Assembly)

        Dim tli As New ValueList
        ' The blank entry has value -1; in EditionArticleConsomme it falls through to the Case
        ' Else, which sorts by name.
        tli.ValueListItems.Add(-1, " ")
        tli.ValueListItems.Add([Global].Tri.Alphabetique, _cleRessources.GetString(CStr([Global].Tri.Alphabetique)))
        tli.ValueListItems.Add([Global].Tri.NumCJ, _cleRessources.GetString(CStr([Global].Tri.NumCJ)))
        ' The combo's value is converted to Tri in both EditionImpression and
        ' EditionArticleConsomme.
        triArticleConsomme.ValueList = tli
    End Sub

    ''' <summary>
    ''' Saves the edition settings, builds the dataset and title for the chosen edition, writes the
    ''' dataset to XML, and opens the report viewer on the chosen printer, using the PrintEtat call
    ''' that matches the sort and filter present.
    ''' </summary>
    Private Sub EditionImpression()

        ' This settings file is the one ChargeTabPageEdition reads back when the tab loads.
        Dim xml As Edition.XMLEdit = New Edition.XMLEdit([Global].Variables.EditionDir & "\" & 2700)

        Dim _EtatName As String = [Global].Variables.EditionDir & "\"
        Dim _DataSet As DataSet = Nothing
        Dim _filter As VELRELIA.ControlsActif.TS_Filtrer = Nothing
        Dim _tri As ControlsLook.TS_ComboTri = Nothing
        Dim _IdEdit As Integer = -1
        Dim _Title As String = String.Empty
        Dim _UseStagiaire As Boolean
        Dim _UseCJ As Boolean
        Dim _hParam As New Hashtable

        'Sauvegarde la dernière selection utilisateur
        xml.WriteSelect(tabPageEdition, False)

        ' Two application settings are passed to the report as bUseStagiaire and bUseCJ; each must
        ' be present in ListParametre and convertible with CBool.
        _UseStagiaire = CBool([Global].Variables.ListParametre("UseStagiaire").Parametre_Valeur)
        _UseCJ = CBool([Global].Variables.ListParametre("UseCarteJetable").Parametre_Valeur)
        ' The same hashtable is passed to every PrintEtat call.
        _hParam.Add("bUseStagiaire", _UseStagiaire)
        _hParam.Add("bUseCJ", _UseCJ)

        ' Only "ArticleConsomme" is handled; any other value leaves the dataset empty, which leads
        ' to the "no data" message.
        Select Case optEdition.Value.ToString
            Case "ArticleConsomme"
                _DataSet = EditionArticleConsomme()

                _IdEdit = 2702
                _Title = "ARTICLES CONSOMMES"
                _filter = filterArticleConsomme
                _tri = triArticleConsomme

                ' The title mentions the articles only when some, but not all, are checked.
                If grdEditionArticleConsomme.Valeur <> "" AndAlso grdEditionArticleConsomme.Valeur <> grdEditionArticleConsomme.AllValeur Then
                    ' With one checked article its display name is added to the title; with
                    ' several only their count is given, for example "Sur une sélection de 3
                    ' articles".
                    If grdEditionArticleConsomme.ValeurArray.Count = 1 Then
                        _Title &= vbCrLf & "Uniquement l'article '" & grdEditionArticleConsomme.ValeurValueList.ValueListItems(0).DisplayText & "'"
                    Else
                        _Title &= vbCrLf & "Sur une sélection de " & grdEditionArticleConsomme.ValeurArray.Count & " articles"
                    End If
                End If
        End Select

        ' The dataset query has already run, so cancelling here only skips writing the file and
        ' printing.
        If TraitementAnnule Then Exit Sub

        ' An unhandled option keeps _IdEdit at -1, but that case never gets past the empty-data
        ' check.
        _EtatName &= _IdEdit.ToString & ".xml"

        If tsPeriodeEdition.DateDebut.ToShortDateString = tsPeriodeEdition.DateFin.ToShortDateString Then
            _Title &= vbCrLf & "Journée du " & VELRELIA.DateTime.DateTime.ToShortDateString(tsPeriodeEdition.DateDebut, True)
        Else
            _Title &= vbCrLf & "Période du " & tsPeriodeEdition.DateDebut.ToShortDateString & " au " & tsPeriodeEdition.DateFin.ToShortDateString
        End If

        ' No rows means the "no data" message and no file is written.
        If _DataSet Is Nothing OrElse _DataSet.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim _frm As Crystal.frmCrystal

            Try
                StopAnnulation()

                If System.IO.File.Exists(_EtatName) Then System.IO.File.Delete(_EtatName)

                _DataSet.WriteXml(_EtatName, XmlWriteMode.WriteSchema)


                ' The viewer is opened on the printer chosen in cboImprimante.
                _frm = New Crystal.frmCrystal(cboImprimante.PrinterName)
                ' Four PrintEtat calls cover the combinations of sort set or not and filter
                ' present or not; a sort value of Nothing counts as no sort.
                If _tri Is Nothing OrElse _tri.DataValue Is Nothing Then
                    If _filter Is Nothing Then

                        _frm.PrintEtat(_IdEdit, 1, _Title, _hParam)
                    Else

                        _frm.PrintEtat(_IdEdit, 1, _Title, _filter.WhereValueToText, _hParam)
                    End If
                Else
                    If _filter Is Nothing Then

                        _frm.PrintEtat(_IdEdit, 1, _Title, _tri.DataValue, _hParam)
                    Else

                        _frm.PrintEtat(_IdEdit, 1, _Title, _filter.WhereValueToText, CType(_tri.DataValue, [Global].Tri), _hParam)
                    End If
                End If
                StopTraitement()
                _frm.ShowDialog()
                _frm.Dispose()
            Catch ex As Exception
                StopTraitement()
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds and runs the consumed-articles query: one row per host, day and article with the
    ''' number of consumptions, limited to the period, the checked articles and either the filter or
    ''' the user's establishments. Returns Nothing on a database error.
    ''' </summary>
    Private Function EditionArticleConsomme() As DataSet
        Dim _RetDs As DataSet = Nothing
        Dim _row As UltraWinGrid.UltraGridRow
        Dim _Requete As String
        Dim _filtre As String = ""
        Dim _order As String

        '
        ' 1. Requetes
        '

        '
        ' WHERE
        '
        For Each _row In grdEditionArticleConsomme.Rows
            ' Only checked rows are added to the id list.
            If grdEditionArticleConsomme.RowChecked(_row) Then

                ' A comma is added before every id except the first.
                If Not _filtre.Equals(String.Empty) Then
                    _filtre &= ","
                End If

                ' With articles 4 and 7 checked, the list becomes "4,7".
                _filtre &= _row.Cells("Article_Id").Text

            End If
        Next

        ' The host columns are read directly from TSF_Hote; disposable-card entries have no host
        ' row and are excluded by the INNER JOIN below.
        _Requete = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, TSF_Division.Division_Divcod, "
        _Requete += vbTab & "TSF_Hote.Hote_Carte, "
        ' Casting to date lets the GROUP BY below group entries by day.
        _Requete += "   Journal_Date_Heure_Action::date as JourPassage,"
        _Requete += vbTab & "CASE TSF_Hote.Hote_Mode "
        _Requete += vbTab & vbTab & "WHEN " & [Global].Mode.Paiement & " THEN '" & rmMode.GetString(CStr([Global].Mode.Paiement)) & "' "
        _Requete += vbTab & vbTab & "WHEN " & [Global].Mode.ChefDeSer & " THEN '" & rmMode.GetString(CStr([Global].Mode.ChefDeSer)) & "' "
        _Requete += vbTab & vbTab & "WHEN " & [Global].Mode.Signature & " THEN '" & rmMode.GetString(CStr([Global].Mode.Signature)) & "' "
        _Requete += vbTab & "END AS Hote_Mode_Lib, "
        _Requete += vbTab & "Regime_Lib,"
        _Requete += vbTab & "Hote_Elecom,"
        _Requete += vbTab & "CASE COALESCE(TSF_Hote.Hote_EleCom, " & [Global].TypeHote.NonDefini & ") "
        _Requete += vbTab & vbTab & "WHEN " & [Global].TypeHote.HotelLocal & " THEN '" & rmTypeHote.GetString(CStr([Global].TypeHote.HotelLocal)) & "' "
        _Requete += vbTab & vbTab & "WHEN " & [Global].TypeHote.CorpsDiplomatique & " THEN '" & rmTypeHote.GetString(CStr([Global].TypeHote.CorpsDiplomatique)) & "' "
        _Requete += vbTab & vbTab & "WHEN " & [Global].TypeHote.Personnel & " THEN '" & rmTypeHote.GetString(CStr([Global].TypeHote.Personnel)) & "' "
        _Requete += vbTab & vbTab & "WHEN " & [Global].TypeHote.NonDefini & " THEN '" & rmTypeHote.GetString(CStr([Global].TypeHote.NonDefini)) & "' "
        _Requete += vbTab & "END AS Hote_EleCom_Lib, "
        ' Missing article codes and names are replaced with defaults, so the report always has
        ' text for them.
        _Requete += "   ART_Article.Article_Id, Coalesce(Article_Code,'-Sans Article (Manuel)-') As Article_Code, COALESCE(Article_Nom, '') AS Article_Nom, "
        ' Counts distinct consumptions in each host, day and article group.
        _Requete += "   Count(DISTINCT Conso_Id) As NbArticle "
        _Requete += " FROM TSC_Journal "
        _Requete += "   INNER JOIN ART_Conso ON TSC_Journal.Journal_Id = ART_Conso.Journal_Id "
        _Requete += "   INNER JOIN ART_Article ON ART_Article.Article_Id = ART_Conso.Article_Id"
        ' INNER JOINs on the host and its regime drop entries without a host, or whose host has no
        ' regime.
        _Requete += vbTab & "INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        _Requete += vbTab & "INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
        _Requete += vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        ' Same act and the same end-of-period rule as the history: the last day is included by
        ' using "<" on the following day.
        _Requete += " WHERE TSC_Journal.Journal_Acte = " & [Global].Acte.ArticleMenuSeul
        _Requete += vbTab & "AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateDebut.ToShortDateString) & " "
        _Requete += vbTab & "AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).ToShortDateString) & " "

        ' When no article is checked, every article is included.
        If Not _filtre.Equals(String.Empty) Then
            _Requete += " AND ART_Conso.Article_Id In (" & _filtre & ")"
        End If

        ' When the filter is active its condition is used instead of the establishment
        ' restriction; otherwise results are limited to the user's establishments.
        If filterArticleConsomme.Checked Then
            _Requete += filterArticleConsomme.WhereValue
        Else
            _Requete += " AND TSF_Hote.Etab_Id IN (" & [Global].Autorisation.GetListEtab & ") "
        End If

        'Requete de groupement
        _Requete += " GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, "
        ' Grouping on the cast date gives one row per host, day and article.
        _Requete += "          TSF_Division.Division_Divcod, TSF_Hote.Hote_Carte, Journal_Date_Heure_Action::date, "
        _Requete += vbTab & "       TSF_Hote.Hote_Mode, Regime_Lib, Hote_Elecom, "
        _Requete += "          ART_Article.Article_Id, Article_Code, Article_Nom"

        '
        ' ORDER BY
        '
        _order = String.Empty

        ' The blank sort entry, -1, is not in the Select Case and goes to the alphabetical
        ' default.
        Select Case CType(triArticleConsomme.DataValue, [Global].Tri)
            Case [Global].Tri.NumCJ
                ' Card-number sort follows the chosen direction on the card only; names and
                ' Hote_Id break ties.
                _order = " ORDER BY Hote_Carte " & triArticleConsomme.Ordre.ToString & ", Hote_Elenom, Hote_Elepre, Hote_Id "
            Case [Global].Tri.Alphabetique
                _order = " ORDER BY Hote_Elenom " & triArticleConsomme.Ordre.ToString & ", Hote_Elepre " & triArticleConsomme.Ordre.ToString & ", Hote_Id"
            ' Same as the alphabetical sort: last name and first name in the chosen direction,
            ' then Hote_Id.
            Case Else
                _order = " ORDER BY Hote_Elenom " & triArticleConsomme.Ordre.ToString & ", Hote_Elepre " & triArticleConsomme.Ordre.ToString & ", Hote_Id"
        End Select
        _Requete &= _order


        '
        ' 2. Executions
        '
        If Not [Global].Variables.BDD.ExecuteSelect(_Requete, "ArticleConso", _RetDs) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Else
            Return _RetDs
        End If

    End Function

    ''' <summary>
    ''' Loads every article into the checkable grid used to narrow the consumed-articles edition,
    ''' ordered by code.
    ''' </summary>
    Private Sub SelectListeEditionArticleConsomme()
        Dim _szRequete As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        _szRequete = "  SELECT Article_Id, Article_Code, Article_Nom "
        _szRequete += " FROM ART_Article "
        _szRequete += " ORDER BY Article_Code "

        ' Charger receives the form name and rmLibelle along with the query.
        grdEditionArticleConsomme.Charger(_szRequete, Me.Name, rmLibelle)

        'Modification de la grid
        ModifGridEditionArticleConsomme()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    Private Sub ModifGridEditionArticleConsomme()
        Dim band As UltraWinGrid.UltraGridBand = grdEditionArticleConsomme.Bands(0)

        ' Article_Id is hidden but stays in the rows, because EditionArticleConsomme reads it to
        ' build the id list.
        band.Columns("Article_Id").Hidden = True
    End Sub

#End Region

#Region "Fonctions Configuration"

    ''' <summary>
    ''' Loads the TVA rates into ListTva, with one extra empty entry so an article can be saved
    ''' without a TVA.
    ''' </summary>
    Private Sub SelectListeTva()
        Dim _szRequete As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Tva_Id is used as the value and Tva_Taux as the text shown in the drop-down.
        _szRequete = "SELECT Tva_Id, Tva_Taux "
        _szRequete += "FROM TSC_Tva "
        ' The UNION adds a row of Nulls; InsertArticleAVendre and UpdateArticleAVendre write Null
        ' when that entry is chosen.
        _szRequete += " UNION "
        _szRequete += " SELECT Null, Null "
        _szRequete += "ORDER BY Tva_Taux ASC"
        ' ListTva is replaced with a new list, so ModifGridArticleAVendre must run after this to
        ' pick it up.
        ListTva = [Global].Controls.RempliValueList(_szRequete, "Tva_Id", "Tva_Taux", True)
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Loads the catalogue into the configuration grid, with prices converted to decimals for
    ''' editing.
    ''' </summary>
    Private Sub SelectListeArticleAVendre()
        Dim _szRequete As String
        Dim _Ds As New DataSet

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        _szRequete = "  SELECT Article_Id, Article_Code, Article_Nom, "
        ' Prices are stored as integers in hundredths: 1250 is shown as 12.5. InsertArticleAVendre
        ' and UpdateArticleAVendre convert back with AmountToInteger.
        _szRequete += "   (FLOAT4(Article_Prix_Vente) / 100) AS Article_Prix_Vente, "
        _szRequete += "   (FLOAT4(Article_Prix_Revient) / 100) AS Article_Prix_Revient, "
        _szRequete += "   Tva_Id "
        _szRequete += " FROM ART_Article "
        _szRequete += " ORDER BY Article_Code "

        ' On failure the method exits straight away and the cursor stays on wait.
        If Not [Global].Variables.BDD.ExecuteSelect(_szRequete, "ArticleAVendre", _Ds, False) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            grdArticleAVendre.BeginUpdate()
            grdArticleAVendre.DataSource = _Ds
            grdArticleAVendre.DataBind()

            'Modification de la grid pour la rendre editable
            ModifGridArticleAVendre()

            grdArticleAVendre.EndUpdate()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Sets up the catalogue grid for editing: headers, the TVA drop-down, price masks and limits,
    ''' widths and text lengths.
    ''' </summary>
    Private Sub ModifGridArticleAVendre()
        Dim band As UltraWinGrid.UltraGridBand = grdArticleAVendre.Bands(0)
        Dim _Colonne As UltraWinGrid.UltraGridColumn

        For Each _Colonne In band.Columns
            _Colonne.Header.Caption = rmLibelle.GetString(Me.Name & "." & _Colonne.Key)
        Next

        band.Columns("Article_Id").Hidden = True
        ' The TVA column shows rate labels from ListTva, while its cells keep the Tva_Id values.
        band.Columns("Tva_Id").ValueList = ListTva
        band.Columns("Tva_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        band.Columns("Tva_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        ' The mask and maximum limit prices to four digits before the decimal point and two after,
        ' up to 9999.99.
        band.Columns("Article_Prix_Vente").MaskInput = "nnnn.nn"
        band.Columns("Article_Prix_Vente").MaxValue = 9999.99
        band.Columns("Article_Prix_Revient").MaskInput = "nnnn.nn"
        band.Columns("Article_Prix_Revient").MaxValue = 9999.99

        band.Columns("Article_Prix_Vente").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Article_Prix_Revient").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Tva_Id").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        grdArticleAVendre.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        band.Columns("Article_Code").Width = 200
        band.Columns("Article_Nom").Width = 200
        band.Columns("Article_Prix_Vente").Width = 90
        band.Columns("Article_Prix_Revient").Width = 90
        band.Columns("Tva_Id").Width = 90

        ' Code and name are limited to 50 characters each.
        band.Columns("Article_Code").MaxLength = 50
        band.Columns("Article_Nom").MaxLength = 50

        ' Single row selection, so DeleteArticleAVendre and IsSupprimableArticleAVendre work on
        ' one article at a time.
        grdArticleAVendre.SelectTypeRow = UltraWinGrid.SelectType.Single

        grdArticleAVendre.UpdateData()
        grdArticleAVendre.Pyjama()
    End Sub

    ''' <summary>
    ''' Inserts the article from the grid's last row, which BoutonsArticleAVendre_AjouterClick
    ''' added, using an id taken from NextId, inside a transaction, then reloads the list.
    ''' </summary>
    Private Sub InsertArticleAVendre()
        Dim _Requete As String
        Dim _DsARV As New DataSet
        Dim idTva As Integer

        Dim _InTransaction As Boolean = False

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        If Not [Global].Variables.BDD.Open Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not [Global].Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            _InTransaction = True

            'Ligne ajoutée en fin de grid
            Dim _row As UltraWinGrid.UltraGridRow
            ' The new row is expected to be the last one, where AddNew put it.
            _row = grdArticleAVendre.Rows(grdArticleAVendre.Rows.Count - 1)


            ' créer la requete pour avoir LE NUMérO.
            If Not [Global].Variables.BDD.ExecuteStoredProcedure("SELECT NextId('ART_Article')", _DsARV, False) Then
                ' If the id cannot be fetched, nothing is inserted and the rollback block below
                ' runs.
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Despite its name, idTva holds the new Article_Id returned by NextId.
                idTva = _DsARV.Tables(0).Rows(0).Item(0)
                'initialisation de la requete
                _Requete = "INSERT INTO ART_Article "
                _Requete &= (vbTab & "(Article_Id, Article_Code, Article_Nom, Article_Prix_Vente, Article_Prix_Revient, Tva_Id) ")
                _Requete &= ("VALUES (")
                ' Code and name go through ToTxtBDD; the sale price is converted to hundredths, so
                ' 12.5 is stored as 1250.
                _Requete &= idTva & ", "
                _Requete &= Conversion.Convert.ToTxtBDD(_row.Cells("Article_Code").Value) & ", "
                _Requete &= Conversion.Convert.ToTxtBDD(_row.Cells("Article_Nom").Value) & ", "
                _Requete &= Conversion.Convert.AmountToInteger(_row.Cells("Article_Prix_Vente").Value) & ", "
                ' An empty cost price is written as SQL Null rather than converted.
                _Requete &= IIf(IsDBNull(_row.Cells("Article_Prix_Revient").Value), "Null", Conversion.Convert.AmountToInteger(_row.Cells("Article_Prix_Revient").Value)) & ", "
                ' The blank TVA choice is written as Null through SiDbNull.
                _Requete &= Conversion.Convert.SiDbNull(_row.Cells("Tva_Id").Value, Conversion.Convert.RetourDbNull.Null) & " "
                _Requete += ")"

                ' A failed insert leaves _InTransaction True, so the block below rolls back.
                If Not [Global].Variables.BDD.ExecuteInsert(_Requete, False) Then
                    MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    If Not [Global].Variables.BDD.CommitTransaction(False) Then
                        MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        _InTransaction = False
                        If Not [Global].Variables.BDD.Close() Then
                            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If

                End If
            End If
        End If

        ' If the rollback or the close fails, the method exits without reloading the list and
        ' without setting the cursor back.
        If _InTransaction Then
            If Not [Global].Variables.BDD.RollbackTransaction(False) Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If Not [Global].Variables.BDD.Close() Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        'Reset la liste
        SelectListeArticleAVendre()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Writes every row changed since binding in one transaction; the first failing UPDATE rolls
    ''' all of them back. The list is reloaded afterwards.
    ''' </summary>
    Private Sub UpdateArticleAVendre()
        Dim _InTransaction As Boolean = False
        Dim _Erreur As Boolean = False

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        If Not [Global].Variables.BDD.Open Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not [Global].Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            _InTransaction = True

            'Modifie les ligne de la grid
            Dim _row As UltraWinGrid.UltraGridRow
            Dim _Requete As String

            ' All rows are checked, but only rows with DataChanged set produce an UPDATE.
            For Each _row In grdArticleAVendre.Rows
                ' Code and name are read as text here, and the prices and TVA as values, using the
                ' same conversions as the insert.
                If _row.DataChanged Then
                    _Requete = "UPDATE ART_Article "
                    _Requete += "SET "
                    _Requete += vbTab & "Article_Code = " & Conversion.Convert.ToTxtBDD(_row.Cells("Article_Code").Text) & ", "
                    _Requete += vbTab & "Article_Nom = " & Conversion.Convert.ToTxtBDD(_row.Cells("Article_Nom").Text) & ", "
                    _Requete += vbTab & "Article_Prix_Vente = " & Conversion.Convert.AmountToInteger(_row.Cells("Article_Prix_Vente").Value) & ", "
                    _Requete += vbTab & "Article_Prix_Revient = " & IIf(IsDBNull(_row.Cells("Article_Prix_Revient").Value), "Null", Conversion.Convert.AmountToInteger(_row.Cells("Article_Prix_Revient").Value)) & ", "
                    _Requete += vbTab & "Tva_Id = " & Conversion.Convert.SiDbNull(_row.Cells("Tva_Id").Value, Conversion.Convert.RetourDbNull.Null) & " "
                    ' Each row is matched on its hidden Article_Id.
                    _Requete += "WHERE Article_Id = " & _row.Cells("Article_Id").Text & " "

                    If Not [Global].Variables.BDD.ExecuteUpdate(_Requete, False) Then
                        MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' The error flag skips the commit, so _InTransaction stays True and the
                        ' block below rolls back.
                        _Erreur = True
                        Exit For
                    End If
                End If
            Next
            ' The commit covers every changed row together.
            If Not _Erreur Then
                If Not [Global].Variables.BDD.CommitTransaction(False) Then
                    MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    _InTransaction = False
                    If Not [Global].Variables.BDD.Close() Then
                        MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
        End If

        ' rollback
        If _InTransaction Then
            ' Rollback and close failures exit without reloading or setting the cursor back, as in
            ' the insert.
            If Not [Global].Variables.BDD.RollbackTransaction(False) Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If Not [Global].Variables.BDD.Close() Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        'Reset la liste
        SelectListeArticleAVendre()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Deletes the first selected article by id and reloads the list on success; it is called only
    ''' after IsSupprimableArticleAVendre found no consumption using it.
    ''' </summary>
    Private Sub DeleteArticleAVendre()
        Dim _Requete As String
        Dim _Row As UltraWinGrid.UltraGridRow

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        ' Selection is single, so the first selected row is the article to delete.
        _Row = grdArticleAVendre.Selected.Rows(0)

        '
        'Supprime l'article
        '
        _Requete = "  DELETE "
        _Requete += " FROM ART_Article "
        _Requete += " WHERE Article_Id = " & _Row.Cells("Article_Id").Value & " "

        ' On failure the list is not reloaded and the grid still shows the article.
        If Not [Global].Variables.BDD.ExecuteDelete(_Requete) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Reset la liste
            SelectListeArticleAVendre()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Checks every row in grid order and stops at the first problem, putting the focus on the cell
    ''' with a message. A code and a name are required, a sale price must be present, and codes and
    ''' names must not repeat across rows.
    ''' </summary>
    Private Function IsSaisieValideArticleAVendre() As Boolean
        Dim _Row1 As UltraWinGrid.UltraGridRow
        Dim _Row2 As UltraWinGrid.UltraGridRow
        Dim i As Integer
        Dim j As Integer

        ' Every row is validated, not only the rows that changed, so an existing duplicate also
        ' blocks saving.
        For i = 0 To grdArticleAVendre.Rows.Count - 1
            _Row1 = grdArticleAVendre.Rows(i)

            'Verifie code de l'article
            If _Row1.Cells("Article_Code").Text.Trim.Equals(String.Empty) Then
                ' Trimmed text is checked, so a code of only spaces counts as empty.
                grdArticleAVendre.CellFocus(_Row1.Cells("Article_Code"), "Veuillez saisir un code pour cet article")
                Return False
            End If

            'Vérifie le nom de l'article
            If _Row1.Cells("Article_Nom").Text.Trim.Equals(String.Empty) Then
                grdArticleAVendre.CellFocus(_Row1.Cells("Article_Nom"), "Veuillez saisir un nom pour cet article")
                Return False
            End If

            'Vérifie si Prix de vente
            If IsDBNull(_Row1.Cells("Article_Prix_Vente").Value) Then
                ' Only the sale price is required; an empty cost price is allowed and saved as
                ' Null.
                grdArticleAVendre.CellFocus(_Row1.Cells("Article_Prix_Vente"), "Veuillez saisir un prix de vente pour cet article")
                Return False
            End If

            ' Each row is compared with every earlier row only, so the later of two duplicates
            ' gets the focus. With codes "CAFE", "THE" and "CAFE", the third row fails when
            ' compared with the first.
            For j = 0 To i - 1
                _Row2 = grdArticleAVendre.Rows(j)
                'verifie si le code existe déjà
                If _Row1.Cells("Article_Code").Text.Trim.Equals(_Row2.Cells("Article_Code").Text.Trim) Then
                    ' Codes are compared after trimming and are case-sensitive, so "cafe" and
                    ' "CAFE" count as different.
                    grdArticleAVendre.CellFocus(_Row1.Cells("Article_Code"), "Ce code existe déjà")
                    Return False
                End If
                ' Names follow the same uniqueness rule as codes.
                If _Row1.Cells("Article_Nom").Text.Trim.Equals(_Row2.Cells("Article_Nom").Text.Trim) Then
                    grdArticleAVendre.CellFocus(_Row1.Cells("Article_Nom"), "Ce nom existe déjà")
                    Return False
                End If
            Next
        Next

        Return True

    End Function

    ''' <summary>
    ''' An article can be deleted only if no ART_Conso row refers to its id.
    ''' </summary>
    Private Function IsSupprimableArticleAVendre() As Boolean
        Dim _Requete As String = ""
        Dim _DsAchatConso As New DataSet

        'initialisation de la requete
        _Requete = "  SELECT * "
        _Requete &= " FROM ART_Conso "
        ' Reads the id of the first selected row; the caller has already made sure a row is
        ' selected.
        _Requete &= " WHERE Article_Id = " & grdArticleAVendre.Selected.Rows(0).Cells("Article_Id").Text
        If Not [Global].Variables.BDD.ExecuteSelect(_Requete, "ArticleUtilise", _DsAchatConso) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A failed query returns False, so the caller shows the "cannot delete" message
            ' instead of deleting.
            IsSupprimableArticleAVendre = False
        Else
            ' True only when the usage query returned no rows.
            IsSupprimableArticleAVendre = _DsAchatConso.Tables("ArticleUtilise").Rows.Count = 0
        End If
    End Function

#End Region

#Region "Fonctions de la feuille"

    ''' <summary>
    ''' Selecting the tab raises SelectedTabChanged, which loads the tab unless it is already marked
    ''' as loaded.
    ''' </summary>
    Public Sub AfficheHisto()
        tabArticleAVendre.SelectedTab = tabArticleAVendre.Tabs("Historique")
    End Sub

    ''' <summary>
    ''' Same as AfficheHisto, for the edition tab.
    ''' </summary>
    Public Sub AfficheEdit()
        tabArticleAVendre.SelectedTab = tabArticleAVendre.Tabs("Edition")
    End Sub

    ''' <summary>
    ''' Same as AfficheHisto, for the configuration tab.
    ''' </summary>
    Public Sub AfficheConfig()
        tabArticleAVendre.SelectedTab = tabArticleAVendre.Tabs("Configuration")
    End Sub

    ''' <summary>
    ''' Opens the form on the history tab, loading that tab directly while the form is hidden.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        ' Hidden during loading so the user does not see the controls being filled.
        Me.Visible = False

        'Affichage de la feuille à partir de l'historique
        Me.tabArticleAVendre.Tabs("Historique").Tag = True
        ' The Tag is set to True before selecting, so a tab-change event raised by the selection
        ' finds the tab marked as loaded and does not start a second load.
        Me.tabArticleAVendre.Tabs("Historique").Selected = True

        ' Loads the history tab directly, which also applies rights and fills the grid through
        ' Apply.
        ChargeTabArticleAVendre()
        ' Marks the other two tabs as not loaded, so each loads on its first visit.
        ResetTab()

        ' The form is shown again and given the focus once the history tab is ready.
        Me.Visible = True
        Me.Focus()
    End Sub

#End Region

End Class
