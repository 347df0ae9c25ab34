' Handles the events and helper routines of the label editing screen: building the ordered list of
' fields printed on a card, an address label or a card print, with live previews, and switching
' tabs between view and edit mode. The chosen fields live in lstChampsSelectCarte's data source;
' each add, remove or move edits a copy of that list, rebinds it, then calls the preview routine
' matching the selected tabEtiquette key. Settings live in cfgEtiquette, loaded from an XML file
' by RecupParam; validate buttons save before leaving edit mode, while cancel buttons reload the
' file and the current tab. ModeControlEtiquette and ModeControlCarte lock the other tabs while
' editing and show the panels suited to the selected tab.
Option Strict Off
Option Explicit On
Imports VELRELIA.Global
Partial Public Class frmEtiquette
    Inherits VELRELIA.Forms.FormTS

#Region "Code event form"

#Region "Gestion de la miniature de carte"

    Private Sub cmdAjouterChampsCarte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAjouterChampsCarte.Click
        ' Without a selected available field nothing happens.
        If lstChampsDispoCarte.SelectedIndex <> -1 Then

            Dim arlListe As ArrayList
            ' The bound list is cloned and edited, then bound again, so the list box is never
            ' bound to a list that is changing under it.
            arlListe = (lstChampsSelectCarte.DataSource.Clone)

            Dim bAjout As Boolean

            ' Line-break fields skip the duplicate and conflict checks below, so they can be added
            ' any number of times.
            If (tabEtiquette.SelectedTab.Key = "Carte" And lstChampsDispoCarte.SelectedItem.Code = ChampsEtiquetteCarte.SautLigne) OrElse _
            (tabEtiquette.SelectedTab.Key = "Adresse" And lstChampsDispoCarte.SelectedItem.Code = ChampsEtiquetteAdresse.SautLigne) Then
                bAjout = True
            Else

                ' The addition is allowed unless the loop finds the same code already selected or,
                ' on the Adresse tab, a conflicting field.
                bAjout = True
                ' Est-ce qu'un hôte de la table est sélectionné ?
                Dim bChampHoteEleSelect As Boolean = (lstChampsDispoCarte.SelectedItem.Code = ChampsEtiquetteAdresse.Hote_Elenom) OrElse (lstChampsDispoCarte.SelectedItem.Code = ChampsEtiquetteAdresse.Hote_Elepre)
                Dim bChampHoteEle As Boolean = (lstChampsDispoCarte.SelectedItem.Code = ChampsEtiquetteAdresse.HoteInfos_Erenom) OrElse (lstChampsDispoCarte.SelectedItem.Code = ChampsEtiquetteAdresse.HoteInfos_Erepre)
                Dim bChampHoteEleBis As Boolean = (lstChampsDispoCarte.SelectedItem.Code = ChampsEtiquetteAdresse.HoteInfos_Erenom_Bis) OrElse (lstChampsDispoCarte.SelectedItem.Code = ChampsEtiquetteAdresse.HoteInfos_Erepre_Bis)
                ' Est-ce qu'un champ de l'adresse de facturation est sélectionné ?
                Dim bChampAdresse As Boolean = ((lstChampsDispoCarte.SelectedItem.Code >= ChampsEtiquetteAdresse.HoteInfos_Ereadr1) AndAlso (lstChampsDispoCarte.SelectedItem.Code <= ChampsEtiquetteAdresse.HoteInfos_Erecld))
                Dim bChampAdresseBis As Boolean = ((lstChampsDispoCarte.SelectedItem.Code >= ChampsEtiquetteAdresse.HoteInfos_Ereadr1_Bis) AndAlso (lstChampsDispoCarte.SelectedItem.Code <= ChampsEtiquetteAdresse.HoteInfos_Erecld_Bis))

                ' The loop stops at the first reason to refuse. Example: with code 10 already
                ' selected on the Adresse tab, choosing HoteInfos_Erenom refuses it because 10
                ' lies in 9–14.
                For Each Item As VELRELIA.Global.Item In arlListe
                    If Item.Code = lstChampsDispoCarte.SelectedItem.Code Then
                        bAjout = False
                        Exit For
                    End If

                    ' On the Adresse tab the non-Bis name and address fields cannot sit beside any
                    ' selected code from 9 to 14, and the Bis fields cannot sit beside any code
                    ' from 3 to 8.
                    If tabEtiquette.SelectedTab.Key = "Adresse" Then
                        If bChampHoteEle Then
                            If Item.Code >= 9 And Item.Code <= 14 Then
                                bAjout = False
                                Exit For
                            End If
                        ElseIf bChampHoteEleBis Then
                            If Item.Code >= 3 And Item.Code <= 8 Then
                                bAjout = False
                                Exit For
                            End If
                        ElseIf bChampAdresse Then
                            If Item.Code >= 9 AndAlso Item.Code <= 14 Then
                                bAjout = False
                                Exit For
                            End If
                        ElseIf bChampAdresseBis Then
                            If Item.Code >= 3 AndAlso Item.Code <= 8 Then
                                bAjout = False
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If

            If bAjout Then
                arlListe.Add(lstChampsDispoCarte.SelectedItem)
                ' Clearing DataSource and setting the members before assigning the new list makes
                ' the list box rebuild its items from the copy, showing Libelle and keeping Code
                ' as the value.
                lstChampsSelectCarte.DataSource = Nothing
                lstChampsSelectCarte.DisplayMember = "Libelle"
                lstChampsSelectCarte.ValueMember = "Code"
                lstChampsSelectCarte.DataSource = arlListe
                ' The preview for the selected tab is redrawn so it matches the new field list at
                ' once.
                Select Case tabEtiquette.SelectedTab.Key
                    Case "Carte"
                        ApercuCarte()
                    Case "Adresse"
                        ApercuAdresse()
                    Case "ImpressionCarte"
                        ApercuImpressionCarte()
                End Select
            End If
        End If
    End Sub

    Private Sub lstChampsSelectCarte_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstChampsSelectCarte.DoubleClick
        ' Double-clicking a chosen field runs the remove button's handler, so removal logic lives
        ' in one place.
        cmdRetirerChampsCarte.PerformClick()
    End Sub

    Private Sub cmdRetirerChampsCarte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRetirerChampsCarte.Click
        If lstChampsSelectCarte.SelectedIndex <> -1 Then
            Dim arlListe As ArrayList
            ' Same clone, edit and rebind sequence as adding; Remove drops the selected item from
            ' the copy.
            arlListe = lstChampsSelectCarte.DataSource.Clone
            arlListe.Remove(lstChampsSelectCarte.SelectedItem)
            lstChampsSelectCarte.DataSource = Nothing
            lstChampsSelectCarte.DisplayMember = "Libelle"
            lstChampsSelectCarte.ValueMember = "Code"
            lstChampsSelectCarte.DataSource = arlListe
            Select Case tabEtiquette.SelectedTab.Key
                Case "Carte"
                    ApercuCarte()
                Case "Adresse"
                    ApercuAdresse()
                Case "ImpressionCarte"
                    ApercuImpressionCarte()
            End Select
        End If
    End Sub

    Private Sub cmdRemonterChamp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemonterChamp.Click
        ' Moves the selected field one place toward the top; DeplacerChamp ignores a move past
        ' either end.
        DeplacerChamp(-1)
    End Sub

    Private Sub cmdDescendreChamp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDescendreChamp.Click
        DeplacerChamp(1)
    End Sub

    Private Sub BoutonsMiseEnPageCarte_ValiderClick() Handles BoutonsMiseEnPageCarte.ValiderClick
        ' Layout is saved before edit mode ends, so the tabs are only unlocked once the data is
        ' stored.
        SaveMiseEnPageCarte()
        ModeControlEtiquette(False)
    End Sub

    Private Sub BoutonsMiseEnPageCarte_AnnulerClick() Handles BoutonsMiseEnPageCarte.AnnulerClick
        ' Cancelling discards unsaved edits: RecupParam rebuilds cfgEtiquette from the XML file,
        ' then ChargeTabEtiquette reloads the tab's controls from it.
        ModeControlEtiquette(False)
        RecupParam()
        ChargeTabEtiquette()
    End Sub

    Private Sub ConfigChampApercu_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
    txtTaillePoliceCarte.ValueChanged, _
    txtLogoEtab.ValueChanged, _
    txtImpressionCarteLargeurCodeBarre.ValueChanged, _
    txtImpressionCarteHauteurCodeBarre.ValueChanged
        ' Only the ImpressionCarte tab redraws its preview when these values change; on Carte and
        ' Adresse the change has no immediate effect. With no tab selected the handler does
        ' nothing.
        If Not tabEtiquette.SelectedTab Is Nothing Then
            Select Case tabEtiquette.SelectedTab.Key
                Case "Carte"
                Case "Adresse"
                Case "ImpressionCarte"
                    ApercuImpressionCarte()
            End Select
        End If
    End Sub

    Private Sub txtLogoEtab_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtLogoEtab.EditorButtonClick
        Select Case e.Button.Key
            ' Button keys decide the action: "delete" empties the logo path, "fileLogo" lets the
            ' user pick an image file.
            Case "delete"
                txtLogoEtab.Clear()
            Case "fileLogo"
                Dim dlg As New OpenFileDialog
                dlg.Title = "Sélectionnez un logo..."
                dlg.Filter = "Fichiers image (*.png; *.jpg; *.gif)|*.png;*.jpg;*.gif"

                If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Setting Value raises txtLogoEtab.ValueChanged, which
                    ' ConfigChampApercu_ValueChanged handles to refresh the card print preview.
                    txtLogoEtab.Value = dlg.FileName
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Keeps photo width to height at 25 to 31 while chkConserverProportion is checked: the sender
    ''' decides which box is recomputed from the other.
    ''' </summary>
    Private Sub txtHauteurPhoto_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim HauteurCadrePhoto As Single = 25
        Dim LargeurCadrePhoto As Single = 31

        If chkConserverProportion.Checked Then
            Try
                ' Both sizes are computed but only one is used; Size takes integers, so results
                ' are rounded. Example: height 50 gives width 50 × 25 / 31 ≈ 40.3, stored as 40;
                ' width 40 gives height 40 / 25 × 31 = 49.6, stored as 50.
                Dim tieuTaille As New Size(txtHauteurPhoto.Value * (HauteurCadrePhoto / LargeurCadrePhoto),
                                           txtLargeurPhoto.Value / HauteurCadrePhoto * LargeurCadrePhoto)
                If sender Is txtHauteurPhoto Then
                    txtLargeurPhoto.Value = tieuTaille.Width
                Else
                    txtHauteurPhoto.Value = tieuTaille.Height
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub chkConserverProportion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkConserverProportion.Checked Then
            ' Checking the box recomputes the height from the current width, since passing
            ' txtLargeurPhoto as sender selects the Else branch.
            txtHauteurPhoto_ValueChanged(txtLargeurPhoto, Nothing)
        End If
    End Sub

    Private Sub cmdDefautCarteTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefautCarteTS.Click
        ' Fills the sheet layout with fixed default values: margins, spacing between cards, card
        ' size, and 4 cards across by 8 down.
        txtMargeVCarte.Value = 1.45
        txtMargeHCarte.Value = 0.7
        txtEspaceVCarte.Value = 0.35
        txtEspaceHCarte.Value = 0.5
        txtLargeurCarte.Value = 4.5
        txtHauteurCarte.Value = 3.0
        txtQuantiteHCarte.Value = 4.0
        txtQuantiteVCarte.Value = 8.0
    End Sub

    Private Sub cmdTesterCarte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTesterCarte.Click
        ' PageTest is set before printing so ImprimeEtiquette sees it; it is not reset here.
        Imprime.PageTest = True
        ImprimeEtiquette()
    End Sub

#End Region

#Region "Gestion de la configuration"

    Private Sub BoutonsConfigurationCarte_ModifierClick() Handles BoutonsConfigurationCarte.ModifierClick
        ' Entering edit mode locks every tab except the selected one.
        ModeControlEtiquette(True)
    End Sub

    Private Sub optFormatCarte_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFormatCarte.ValueChanged
        ' The chosen format is written to cfgEtiquette straight away, so InitConfigurationCarte
        ' and InitCarte read the new value.
        cfgEtiquette.FormatCarte = optFormatCarte.Value
        InitConfigurationCarte()
    End Sub

    Private Sub BoutonsConfigurationCarte_ValiderClick() Handles BoutonsConfigurationCarte.ValiderClick
        If IsSaisieValideConfiguration() Then
            SaveConfigurationCarte()
            ModeControlEtiquette(False)
        Else
            ' When input is invalid, Cancel is set and ModeControlEtiquette is not called, so the
            ' screen stays in edit mode for correction.
            BoutonsConfigurationCarte.Cancel = True
        End If
    End Sub

    Private Sub BoutonsConfigurationCarte_AnnulerClick() Handles BoutonsConfigurationCarte.AnnulerClick
        ModeControlEtiquette(False)
        RecupParam()
        ChargeTabEtiquette()
    End Sub

#End Region

#End Region

#Region "Code sous routine form"

#Region "Récupère les champs des étiquettes en base de données"

    Private Sub RecupParam()
        ' The path is built from the application directory, so the configuration file must exist
        ' under Editions beside the program.
        Dim NomFichier As String = Variables.AppDir & "\Editions\Etiquette.xml"

        ' Replacing cfgEtiquette discards any setting changed in memory but not saved.
        cfgEtiquette = New ParamEtiquette(NomFichier)

        SelectHote()
        MaxColLine()
    End Sub

#End Region

#Region "Gestion de l'interface"

#Region "Chargement de l'interface"

    ''' <summary>
    ''' Loads only the selected tab, then leaves edit mode, which also redraws that tab's preview.
    ''' </summary>
    Private Sub ChargeTabEtiquette()
        tabEtiquette.SelectedTab.Tag = True
        Select Case tabEtiquette.SelectedTab.Key
            Case "Carte"
                ChargeTabCarte()
            Case "Adresse"
                ChargeTabAdresse()
            Case "ImpressionCarte"
                ChargeTabImpressionCarte()
        End Select
        ModeControlEtiquette(False)
    End Sub

    Private Sub ChargeTabCarte()
        ' Loads only the selected sub-tab, then unlocks all sub-tabs.
        tabCarte.SelectedTab.Tag = True
        Select Case tabCarte.SelectedTab.Key
            Case "Edition"
                ChargeTabPageEditionCarte()
            Case "MiseEnPage"
                ChargeTabPageMiseEnPageCarte()
            Case "Configuration"
                ChargeTabPageConfigurationCarte()
        End Select
        ModeControlCarte(False)
    End Sub

    Private Sub ChargeTabPageEditionCarte()

        InitTriCarte()
        SelectPrinterCarte.Charger()

        ' The number is appended as text, giving a file named TS3 under the filter directory.
        filtreCarte.Fichier = Variables.FilterDir & "\TS" & 3
        MaxColLine()
    End Sub

    ''' <summary>
    ''' Points Imprime.Carte at the layout object for the current tab; on Carte the format picks
    ''' CarteVELRELIA or CartePerso, and any other format value leaves Imprime.Carte unchanged.
    ''' </summary>
    Private Sub InitCarte()
        Select Case tabEtiquette.SelectedTab.Key
            Case "Carte"
                Select Case cfgEtiquette.FormatCarte
                    Case "VELRELIA"
                        Imprime.Carte = cfgEtiquette.CarteVELRELIA
                    Case "Perso"
                        Imprime.Carte = cfgEtiquette.CartePerso
                End Select
            Case "Adresse"
                Imprime.Carte = cfgEtiquette.Adresse
            Case "ImpressionCarte"
                Imprime.Carte = cfgEtiquette.ImpressionCarte
        End Select
    End Sub

    Private Sub InitTriCarte()
        Dim vlTri As New Infragistics.Win.ValueList
        ' Sort labels are read from the Tri resources using each sort key as the resource name.
        Dim rm As New System.Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(VELRELIA.Ressources.Ressources).Assembly)

        vlTri.ValueListItems.Add(Tri.Nom, rm.GetObject(Tri.Nom))
        vlTri.ValueListItems.Add(Tri.Division, rm.GetObject(Tri.Division))
        vlTri.ValueListItems.Add(Tri.NumCarte, rm.GetObject(Tri.NumCarte))

        cboTriCarte.ValueList = vlTri
        ' The division is the default sort, ascending (the sort button only swaps the two
        ' directions).
        cboTriCarte.DataValue = Tri.Division
        cboTriCarte.Ordre = OrdreTri.Croissant
    End Sub

#End Region

#Region "Gestion de l'affichage"

    Private Sub ModeControlEtiquette(ByVal Saisie As Boolean)
        ' While editing only the selected tab stays enabled; outside edit mode all tabs are
        ' enabled.
        For Each Tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabEtiquette.Tabs
            If Tab.Selected Then
                Tab.Enabled = True
            Else
                Tab.Enabled = Not Saisie
            End If
        Next

        ModeControlCarte(Saisie)

        ' Each tab shows its own preview surface: Carte and Adresse use the card panel,
        ' ImpressionCarte the print panel and image; only Carte offers the
        ' include-hosts-without-card option.
        Select Case tabEtiquette.SelectedTab.Key
            Case "Carte"
                pnlImpressionCarte.Visible = False
                imgApercu.Visible = False
                pnlApercuCarte.Visible = True
                chkInclureHoteSansCarte.Visible = True
                ModifierAffichageConfiguration(False)
                ApercuCarte()
            Case "Adresse"
                pnlImpressionCarte.Visible = False
                imgApercu.Visible = False
                pnlApercuCarte.Visible = True
                chkInclureHoteSansCarte.Visible = False
                ModifierAffichageConfiguration(False)
                ApercuAdresse()
            Case "ImpressionCarte"
                pnlImpressionCarte.Visible = True
                imgApercu.Visible = True
                pnlApercuCarte.Visible = False
                chkInclureHoteSansCarte.Visible = False
                ModifierAffichageConfiguration(True)
                ApercuImpressionCarte()
        End Select
        ' ModeSaisie is updated last, after the controls and preview reflect the new mode.
        ModeSaisie = Saisie
    End Sub

    ''' <summary>
    ''' Same tab locking as ModeControlAdresse, for whichever label tab is selected: only the
    ''' selected page stays usable while editing, and its controls follow Saisie.
    ''' </summary>
    Private Sub ModeControlCarte(ByVal Saisie As Boolean)
        For Each onglet As Infragistics.Win.UltraWinTabControl.UltraTab In tabCarte.Tabs
            onglet.Enabled = onglet.Selected OrElse Not Saisie
        Next

        ' Only the MiseEnPage and Configuration sub-tabs have their controls switched between view
        ' and edit.
        Select Case tabCarte.SelectedTab.Key
            Case "MiseEnPage"
                ModeControlMiseEnPage(Saisie)
            Case "Configuration"
                ModeControlConfiguration(Saisie)
        End Select
    End Sub

    ''' <summary>
    ''' Switches the configuration drawing between a sheet of labels and a single card print.
    ''' </summary>
    Private Sub ModifierAffichageConfiguration(ByVal bModeImpressionCarte As Boolean)
        pnlSeparateurImpressionCarte1.Visible = bModeImpressionCarte
        pnlSeparateurImpressionCarte2.Visible = bModeImpressionCarte
        flecheImpressionCarte1.Visible = bModeImpressionCarte
        flecheImpressionCarte2.Visible = bModeImpressionCarte
        pnlSeparateurEtiquette1.Visible = Not bModeImpressionCarte
        pnlSeparateurEtiquette2.Visible = Not bModeImpressionCarte
        flecheEtiquette1.Visible = Not bModeImpressionCarte
        flecheEtiquette2.Visible = Not bModeImpressionCarte

        'Afficher ou non le quadrillage de la carte
        lblCarte2.Visible = Not bModeImpressionCarte
        lblCarte3.Visible = Not bModeImpressionCarte
        ' Afficher ou non la quantité de cartes par feuille A4
        lblTitreQuantiteHCarte.Visible = Not bModeImpressionCarte
        txtQuantiteHCarte.Visible = Not bModeImpressionCarte
        lblTitreQuantiteVCarte.Visible = Not bModeImpressionCarte
        txtQuantiteVCarte.Visible = Not bModeImpressionCarte

        ' The height and width boxes move to fixed pixel positions matching each drawing; a change
        ' to the form layout needs both coordinate pairs updated.
        If bModeImpressionCarte Then
            txtHauteurCarte.Location = New Point(426, 114)
            txtLargeurCarte.Location = New Point(249, 252)
            lblTitreBordPlancheCarte.Text = "Bord de la carte"
        Else
            txtHauteurCarte.Location = New Point(543, 111)
            txtLargeurCarte.Location = New Point(441, 180)
            lblTitreBordPlancheCarte.Text = "Bord de la feuille"
        End If
    End Sub

#End Region

#Region "Gestion globale des données"

    ''' <summary>
    ''' Turns a list of field codes into Item objects whose label is the resource text named by each
    ''' code; the input list is not modified and an empty list gives an empty result.
    ''' </summary>
    Private Function SetListeChamps(ByRef lstChamps As ArrayList, ByVal rm As System.Resources.ResourceManager) As ArrayList
        ' Rendre les champs de la BD disponibles pour la sélection
        Dim lstDispo As New ArrayList
        Dim champ As Item
        Dim i As Integer

        For i = 0 To lstChamps.Count - 1
            champ = New Item
            champ.Code = lstChamps(i)
            champ.Libelle = rm.GetObject(lstChamps(i))
            lstDispo.Add(champ)
        Next

        Return lstDispo
    End Function

    Private Sub SelectHote()
        Dim row As New DataSet
        Dim strQuery As String

        ' The host id is joined into the SQL text directly; the query reads the host's last and
        ' first name.
        strQuery = " SELECT Hote_Elenom, Hote_Elepre, Hote_Carte " & _
                   "From TSF_Hote Where Hote_Id = " & _Hote_Id

        ' On a database error the message is shown and the option label stays unchanged.
        If Not Variables.BDD.ExecuteSelect(strQuery, "Hote", row) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' With a row found, option 3 shows its Tag followed by the name in brackets; for
            ' example, Tag "X" with names "A" and "B" gives "X (A B)". With no row the label is
            ' left as it is.
            If row.Tables(0).Rows.Count > 0 Then
                Me.optEditionCarte.Items(3).DisplayText = optEditionCarte.Items(3).Tag & " (" & _
                row.Tables(0).Rows(0).Item("Hote_Elenom") & " " & _
                row.Tables(0).Rows(0).Item("Hote_Elepre") & ")"
            End If
        End If
    End Sub

#End Region

#Region "Gestion des étiquettes"

#Region "Gestion de la miniature de carte"

    ''' <summary>
    ''' Moves the selected field by iDecalage places in the chosen list, then redraws the preview.
    ''' </summary>
    Private Sub DeplacerChamp(ByVal iDecalage As Integer)
        If lstChampsSelectCarte.SelectedIndex <> -1 Then
            Dim iIndex As Integer
            iIndex = lstChampsSelectCarte.SelectedIndex + iDecalage

            ' A move past either end is ignored, such as moving the first field up.
            If iIndex >= 0 AndAlso iIndex < lstChampsSelectCarte.Items.Count Then
                Dim SelItem As Object
                SelItem = lstChampsSelectCarte.SelectedItem

                Dim arlListe As ArrayList
                arlListe = lstChampsSelectCarte.DataSource.Clone

                ' Removing then inserting at the target index puts the field exactly there.
                ' Example: [A, B, C] with B selected and offset -1 gives iIndex 0, [A, C] after
                ' removal, then [B, A, C]; offset +1 gives iIndex 2 and [A, C, B].
                arlListe.Remove(SelItem)
                arlListe.Insert(iIndex, SelItem)
                lstChampsSelectCarte.DataSource = Nothing
                lstChampsSelectCarte.DisplayMember = "Libelle"
                lstChampsSelectCarte.ValueMember = "Code"
                lstChampsSelectCarte.DataSource = arlListe
                Select Case tabEtiquette.SelectedTab.Key
                    Case "Carte"
                        ApercuCarte()
                    Case "Adresse"
                        ApercuAdresse()
                    Case "ImpressionCarte"
                        ApercuImpressionCarte()
                End Select
                ' The selection is set again after rebinding so the moved field stays selected and
                ' can be moved repeatedly.
                lstChampsSelectCarte.SelectedIndex = iIndex
            End If
        End If
    End Sub

#End Region

#End Region

#End Region

#End Region

End Class
