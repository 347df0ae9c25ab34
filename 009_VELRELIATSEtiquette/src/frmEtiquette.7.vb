' Loads, edits and saves label-sheet settings and field layouts for three label kinds: cards (in a
' VELRELIA or a Perso format), address labels and card prints. Geometry values are kept in
' cfgEtiquette at ten times the figure shown in the text boxes, so the loaders divide by 10 and
' SaveConfigurationCarte multiplies by 10 before cfgEtiquette.Save. One set of txt*Carte boxes and
' one pair of field lists serve every label kind; the outer tabEtiquette tab, plus optFormatCarte
' for cards, decides which configuration block they are read from or written to. Each ChargeTab*
' method loads the page selected in the inner tabCarte, then calls its ModeControl* method with
' False, which enables every sub-tab and hides the card-format controls.
Imports Infragistics.Win

Partial Public Class frmEtiquette
    Inherits VELRELIA.Forms.FormTS

#Region "Configuration"
    ''' <summary>
    ''' Fills the shared boxes from the card block picked by optFormatCarte, dividing geometry by 10
    ''' (a stored EspaceH of 35 shows as 3.5 in the current culture's format) and copying quantities
    ''' unscaled. A format value matching neither case leaves the boxes unchanged, and a null Value
    ''' makes ToString throw.
    ''' </summary>
    Private Sub InitConfigurationCarte()
        Select Case optFormatCarte.Value.ToString
            Case "VELRELIA"
                txtEspaceHCarte.Text = cfgEtiquette.CarteVELRELIA.EspaceH / 10
                txtEspaceVCarte.Text = cfgEtiquette.CarteVELRELIA.EspaceV / 10
                txtHauteurCarte.Text = cfgEtiquette.CarteVELRELIA.Hauteur / 10
                txtLargeurCarte.Text = cfgEtiquette.CarteVELRELIA.Largeur / 10
                txtMargeHCarte.Text = cfgEtiquette.CarteVELRELIA.MargeH / 10
                txtMargeVCarte.Text = cfgEtiquette.CarteVELRELIA.MargeV / 10
                txtQuantiteHCarte.Text = cfgEtiquette.CarteVELRELIA.QuantiteH
                txtQuantiteVCarte.Text = cfgEtiquette.CarteVELRELIA.QuantiteV
                ' The reset-to-default button is offered only for the VELRELIA format; the Perso
                ' branch hides it.
                cmdDefautCarteTS.Visible = True
            Case "Perso"
                txtEspaceHCarte.Text = cfgEtiquette.CartePerso.EspaceH / 10
                txtEspaceVCarte.Text = cfgEtiquette.CartePerso.EspaceV / 10
                txtHauteurCarte.Text = cfgEtiquette.CartePerso.Hauteur / 10
                txtLargeurCarte.Text = cfgEtiquette.CartePerso.Largeur / 10
                txtMargeHCarte.Text = cfgEtiquette.CartePerso.MargeH / 10
                txtMargeVCarte.Text = cfgEtiquette.CartePerso.MargeV / 10
                txtQuantiteHCarte.Text = cfgEtiquette.CartePerso.QuantiteH
                txtQuantiteVCarte.Text = cfgEtiquette.CartePerso.QuantiteV
                cmdDefautCarteTS.Visible = False
        End Select
        ' Shown after either branch; the ModeControl* methods hide it again on every call.
        optFormatCarte.Visible = True

    End Sub

    ''' <summary>
    ''' Returns True on every path, so it never blocks a save; the Carte and Adresse cases do
    ''' nothing.
    ''' </summary>
    Private Function IsSaisieValideConfiguration() As Boolean
        Select Case tabEtiquette.SelectedTab.Key
            Case "Carte"
                Select Case optFormatCarte.Value.ToString
                    Case "VELRELIA"

                    Case "Perso"

                End Select
            Case "Adresse"

            Case "ImpressionCarte"
                ' Whatever was typed, the card-print quantities become 1 across and 1 down, and
                ' SaveConfigurationCarte stores those values if it runs afterwards.
                txtQuantiteHCarte.Text = 1
                txtQuantiteVCarte.Text = 1
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Writes the shared boxes into the block picked by the outer tab, multiplying geometry by 10
    ''' (a typed 3.5 is stored as 35) and converting quantities with CInt, which rounds a fraction
    ''' to even (2.5 becomes 2). Text that does not convert makes CDbl or CInt throw partway
    ''' through, leaving the earlier fields of that block changed in memory but not saved. Save
    ''' still runs when the tab key matches no case.
    ''' </summary>
    Private Sub SaveConfigurationCarte()
        Select Case tabEtiquette.SelectedTab.Key
            Case "Carte"
                ' Inside the Carte tab, the format option rather than the tab selects between the
                ' two card blocks.
                Select Case optFormatCarte.Value.ToString
                    Case "VELRELIA"
                        cfgEtiquette.CarteVELRELIA.EspaceH = CDbl(txtEspaceHCarte.Text) * 10
                        cfgEtiquette.CarteVELRELIA.EspaceV = CDbl(txtEspaceVCarte.Text) * 10
                        cfgEtiquette.CarteVELRELIA.Hauteur = CDbl(txtHauteurCarte.Text) * 10
                        cfgEtiquette.CarteVELRELIA.Largeur = CDbl(txtLargeurCarte.Text) * 10
                        cfgEtiquette.CarteVELRELIA.MargeH = CDbl(txtMargeHCarte.Text) * 10
                        cfgEtiquette.CarteVELRELIA.MargeV = CDbl(txtMargeVCarte.Text) * 10
                        cfgEtiquette.CarteVELRELIA.QuantiteH = CInt(txtQuantiteHCarte.Text)
                        cfgEtiquette.CarteVELRELIA.QuantiteV = CInt(txtQuantiteVCarte.Text)
                    Case "Perso"
                        cfgEtiquette.CartePerso.EspaceH = CDbl(txtEspaceHCarte.Text) * 10
                        cfgEtiquette.CartePerso.EspaceV = CDbl(txtEspaceVCarte.Text) * 10
                        cfgEtiquette.CartePerso.Hauteur = CDbl(txtHauteurCarte.Text) * 10
                        cfgEtiquette.CartePerso.Largeur = CDbl(txtLargeurCarte.Text) * 10
                        cfgEtiquette.CartePerso.MargeH = CDbl(txtMargeHCarte.Text) * 10
                        cfgEtiquette.CartePerso.MargeV = CDbl(txtMargeVCarte.Text) * 10
                        cfgEtiquette.CartePerso.QuantiteH = CInt(txtQuantiteHCarte.Text)
                        cfgEtiquette.CartePerso.QuantiteV = CInt(txtQuantiteVCarte.Text)
                End Select
            Case "Adresse"
                cfgEtiquette.Adresse.EspaceH = CDbl(txtEspaceHCarte.Text) * 10
                cfgEtiquette.Adresse.EspaceV = CDbl(txtEspaceVCarte.Text) * 10
                cfgEtiquette.Adresse.Hauteur = CDbl(txtHauteurCarte.Text) * 10
                cfgEtiquette.Adresse.Largeur = CDbl(txtLargeurCarte.Text) * 10
                cfgEtiquette.Adresse.MargeH = CDbl(txtMargeHCarte.Text) * 10
                cfgEtiquette.Adresse.MargeV = CDbl(txtMargeVCarte.Text) * 10
                cfgEtiquette.Adresse.QuantiteH = CInt(txtQuantiteHCarte.Text)
                cfgEtiquette.Adresse.QuantiteV = CInt(txtQuantiteVCarte.Text)
            Case "ImpressionCarte"
                cfgEtiquette.ImpressionCarte.EspaceH = CDbl(txtEspaceHCarte.Text) * 10
                cfgEtiquette.ImpressionCarte.EspaceV = CDbl(txtEspaceVCarte.Text) * 10
                cfgEtiquette.ImpressionCarte.Hauteur = CDbl(txtHauteurCarte.Text) * 10
                cfgEtiquette.ImpressionCarte.Largeur = CDbl(txtLargeurCarte.Text) * 10
                cfgEtiquette.ImpressionCarte.MargeH = CDbl(txtMargeHCarte.Text) * 10
                cfgEtiquette.ImpressionCarte.MargeV = CDbl(txtMargeVCarte.Text) * 10
                cfgEtiquette.ImpressionCarte.QuantiteH = CInt(txtQuantiteHCarte.Text)
                cfgEtiquette.ImpressionCarte.QuantiteV = CInt(txtQuantiteVCarte.Text)
        End Select
        cfgEtiquette.Save()
    End Sub
#End Region

#Region "Adresse"
    ''' <summary>
    ''' Loads only the sub-tab currently selected in tabCarte; a key matching none of the three
    ''' cases loads nothing, but edit mode is still reset.
    ''' </summary>
    Private Sub ChargeTabAdresse()
        tabCarte.SelectedTab.Tag = True
        Select Case tabCarte.SelectedTab.Key
            Case "Edition"
                ChargeTabPageEditionAdresse()
            Case "MiseEnPage"
                ChargeTabPageMiseEnPageAdresse()
            Case "Configuration"
                ChargeTabPageConfigurationAdresse()
        End Select
        ' False leaves every sub-tab enabled, so the user can switch pages freely after loading.
        ModeControlAdresse(False)
    End Sub

    ''' <summary>
    ''' With Saisie True, every sub-tab except the selected one is disabled so only one page can be
    ''' in edit mode; with False all are re-enabled. The selected tab stays enabled either way.
    ''' </summary>
    Private Sub ModeControlAdresse(ByVal Saisie As Boolean)
        'Gere le mode des amcontrole pour permettre à un seul mode a la fois
        'ie passage mode saisie pour tout les onglets
        Dim onglet As UltraWinTabControl.UltraTab

        For Each onglet In tabCarte.Tabs
            If onglet.Selected = True Then
                onglet.Enabled = True
            Else
                onglet.Enabled = Not Saisie
            End If
        Next

        ' en fonction de l'onglet actif
        ' passage des control en mode de saisie
        Select Case tabCarte.SelectedTab.Key
            ' The Edition page has no controls to switch, so only the tab locking above applies to
            ' it.
            Case "Edition"

            Case "MiseEnPage"
                ModeControlMiseEnPage(Saisie)

            Case "Configuration"
                ModeControlConfiguration(Saisie)

        End Select
        ' Hidden on every call whatever Saisie is; InitConfigurationCarte is where they are shown
        ' again.
        cmdDefautCarteTS.Visible = False
        optFormatCarte.Visible = False
    End Sub

    Private Sub ChargeTabPageEditionAdresse()
        ' Prepares the print page: sort options, printer list, then the filter file path, built
        ' from FilterDir, a backslash, "TS" and a fixed number, before MaxColLine.
        InitTriCarte()
        SelectPrinterCarte.Charger()
        filtreCarte.Fichier = VELRELIA.[Global].Variables.FilterDir & "\" & "TS" & 6
        MaxColLine()
    End Sub

    Private Sub ChargeTabPageMiseEnPageAdresse()
        ' Both lists are detached from their data sources first so Items.Clear acts on unbound
        ' lists; DisplayMember and ValueMember are set before each new DataSource so items show
        ' Libelle and carry Code.
        lstChampsDispoCarte.DataSource = Nothing
        lstChampsSelectCarte.DataSource = Nothing

        lstChampsDispoCarte.Items.Clear()
        lstChampsSelectCarte.Items.Clear()

        lstChampsDispoCarte.DisplayMember = "Libelle"
        lstChampsDispoCarte.ValueMember = "Code"
        ' The available list starts from a new lstChampsAdresse, while the selected list comes
        ' from the saved cfgEtiquette.ListeChampsAdresse.
        lstChampsDispoCarte.DataSource = SetListeChamps(New lstChampsAdresse, rmChampsEtiquetteAdresse)

        lstChampsSelectCarte.DisplayMember = "Libelle"
        lstChampsSelectCarte.ValueMember = "Code"
        lstChampsSelectCarte.DataSource = SetListeChamps(cfgEtiquette.ListeChampsAdresse, rmChampsEtiquetteAdresse)

        txtTaillePoliceCarte.Value = cfgEtiquette.PoliceAdresse
        ' Drawn last because ApercuAdresse walks lstChampsSelectCarte, which must already hold the
        ' saved selection.
        ApercuAdresse()
    End Sub

    ''' <summary>
    ''' Lays out the preview labels in selection order, one line per field, 15 pixels apart from top
    ''' 4 and left 4. Three pairs share a line (name and first name, responsible name and first
    ''' name, postcode and town): the second member of a pair takes its partner's Y and decrements
    ''' intNumLigne, so the increment at the end of the loop cancels and no line is used. A field
    ''' code with no case still uses a line.
    ''' </summary>
    Private Sub ApercuAdresse()
        Dim ctrl As Control
        ' Everything is hidden first so the Visible checks below see only fields already placed in
        ' this pass.
        For Each ctrl In pnlApercuCarte.Controls
            ctrl.Visible = False
        Next
        Dim intIndex As Integer
        Dim intNumLigne As Integer = 1
        Dim intTop As Integer
        Dim intLeft As Integer
        For intIndex = 0 To lstChampsSelectCarte.Items.Count - 1
            intLeft = 4
            intTop = 4 + (intNumLigne - 1) * 15

            Select Case CInt(lstChampsSelectCarte.Items(intIndex).Code)
                ' Example for Elenom, Elepre, Adr1: Elenom goes to (4,4) and the line becomes 2;
                ' Elepre finds Elenom visible, takes left 4 plus the name width and top 4, and the
                ' line drops to 1 then returns to 2; Adr1 lands at (4,19).
                Case ChampsEtiquetteAdresse.Hote_Elenom
                    lblApercuErenom.Left = intLeft
                    lblApercuErenom.Top = IIf(lblApercuErepre.Visible, lblApercuErepre.Location.Y, intTop)
                    lblApercuErenom.Visible = True
                    ' Moves the first name to the right of the name even if it was placed earlier,
                    ' so the name ends up on the left whatever the selection order.
                    lblApercuErepre.Left = intLeft + lblApercuErenom.Width
                    intNumLigne = IIf(lblApercuErepre.Visible, intNumLigne - 1, intNumLigne)

                Case ChampsEtiquetteAdresse.Hote_Elepre
                    lblApercuErepre.Left = IIf(lblApercuErenom.Visible, intLeft + lblApercuErenom.Width, intLeft)
                    lblApercuErepre.Top = IIf(lblApercuErenom.Visible, lblApercuErenom.Location.Y, intTop)
                    lblApercuErepre.Visible = True
                    intNumLigne = IIf(lblApercuErenom.Visible, intNumLigne - 1, intNumLigne)

                Case ChampsEtiquetteAdresse.HoteInfos_Erenom, ChampsEtiquetteAdresse.HoteInfos_Erenom_Bis
                    lblApercuNomResp.Left = intLeft
                    lblApercuNomResp.Top = IIf(lblApercuPrenomResp.Visible, lblApercuPrenomResp.Location.Y, intTop)
                    lblApercuNomResp.Visible = True
                    lblApercuPrenomResp.Left = intLeft + lblApercuNomResp.Width
                    intNumLigne = IIf(lblApercuPrenomResp.Visible, intNumLigne - 1, intNumLigne)
                    ' The plain field gives suffix 1 and the _Bis field gives 2. Both variants
                    ' drive the same label, so selecting both leaves it showing the later field's
                    ' suffix.
                    lblApercuNomResp.Text = "NomResp" & IIf(CInt(lstChampsSelectCarte.Items(intIndex).Code) = ChampsEtiquetteAdresse.HoteInfos_Erenom, "1", "2")

                Case ChampsEtiquetteAdresse.HoteInfos_Erepre, ChampsEtiquetteAdresse.HoteInfos_Erepre_Bis
                    lblApercuPrenomResp.Left = IIf(lblApercuNomResp.Visible, intLeft + lblApercuNomResp.Width, intLeft)
                    lblApercuPrenomResp.Top = IIf(lblApercuNomResp.Visible, lblApercuNomResp.Location.Y, intTop)
                    lblApercuPrenomResp.Visible = True
                    intNumLigne = IIf(lblApercuNomResp.Visible, intNumLigne - 1, intNumLigne)
                    lblApercuPrenomResp.Text = "PrénomResp" & IIf(CInt(lstChampsSelectCarte.Items(intIndex).Code) = ChampsEtiquetteAdresse.HoteInfos_Erepre, "1", "2")

                Case ChampsEtiquetteAdresse.Division_Divcod
                    ' Single-line fields take the current line's position directly.
                    lblApercuDivision.Location = New Point(intLeft, intTop)
                    lblApercuDivision.Visible = True

                Case ChampsEtiquetteAdresse.HoteInfos_Ereadr1, ChampsEtiquetteAdresse.HoteInfos_Ereadr1_Bis
                    lblApercuAdr1.Location = New Point(intLeft, intTop)
                    lblApercuAdr1.Visible = True

                Case ChampsEtiquetteAdresse.HoteInfos_Ereadr2, ChampsEtiquetteAdresse.HoteInfos_Ereadr2_Bis
                    lblApercuAdr2.Location = New Point(intLeft, intTop)
                    lblApercuAdr2.Visible = True

                Case ChampsEtiquetteAdresse.HoteInfos_Erecld, ChampsEtiquetteAdresse.HoteInfos_Erecld_Bis
                    lblApercuCP.Left = intLeft
                    lblApercuCP.Top = IIf(lblApercuVille.Visible, lblApercuVille.Location.Y, intTop)
                    lblApercuCP.Visible = True
                    lblApercuVille.Left = intLeft + lblApercuCP.Width
                    intNumLigne = IIf(lblApercuVille.Visible, intNumLigne - 1, intNumLigne)

                Case ChampsEtiquetteAdresse.HoteInfos_Erelcom, ChampsEtiquetteAdresse.HoteInfos_Erelcom_Bis
                    lblApercuVille.Left = IIf(lblApercuCP.Visible, intLeft + lblApercuCP.Width, intLeft)
                    lblApercuVille.Top = IIf(lblApercuCP.Visible, lblApercuCP.Location.Y, intTop)
                    lblApercuVille.Visible = True
                    intNumLigne = IIf(lblApercuCP.Visible, intNumLigne - 1, intNumLigne)

            End Select
            intNumLigne += 1
        Next

    End Sub

    ''' <summary>
    ''' Same tenths scaling as InitConfigurationCarte, read from the Adresse block; no format option
    ''' applies here.
    ''' </summary>
    Private Sub ChargeTabPageConfigurationAdresse()
        txtEspaceHCarte.Text = cfgEtiquette.Adresse.EspaceH / 10
        txtEspaceVCarte.Text = cfgEtiquette.Adresse.EspaceV / 10
        txtHauteurCarte.Text = cfgEtiquette.Adresse.Hauteur / 10
        txtLargeurCarte.Text = cfgEtiquette.Adresse.Largeur / 10
        txtMargeHCarte.Text = cfgEtiquette.Adresse.MargeH / 10
        txtMargeVCarte.Text = cfgEtiquette.Adresse.MargeV / 10
        txtQuantiteHCarte.Text = cfgEtiquette.Adresse.QuantiteH
        txtQuantiteVCarte.Text = cfgEtiquette.Adresse.QuantiteV
    End Sub
#End Region

#Region " Carte Impression "
    ''' <summary>
    ''' Same flow as ChargeTabAdresse, for the card-print label kind.
    ''' </summary>
    Private Sub ChargeTabImpressionCarte()
        tabCarte.SelectedTab.Tag = True
        Select Case tabCarte.SelectedTab.Key
            Case "Edition"
                ChargeTabPageEditionImpressionCarte()
            Case "MiseEnPage"
                ChargeTabPageMiseEnPageImpressionCarte()
            Case "Configuration"
                ChargeTabPageConfigurationImpressionCarte()
        End Select
        ModeControlImpressionCarte(False)
    End Sub

    ''' <summary>
    ''' Same locking rule as ModeControlAdresse: with Saisie True only the selected sub-tab stays
    ''' enabled, and with False all of them are enabled.
    ''' </summary>
    Private Sub ModeControlImpressionCarte(ByVal Saisie As Boolean)
        'Gere le mode des amcontrole pour permettre à un seul mode a la fois
        'ie passage mode saisie pour tout les onglets
        Dim onglet As UltraWinTabControl.UltraTab

        For Each onglet In tabCarte.Tabs
            If onglet.Selected = True Then
                onglet.Enabled = True
            Else
                onglet.Enabled = Not Saisie
            End If
        Next

        ' en fonction de l'onglet actif
        ' passage des control en mode de saisie
        Select Case tabCarte.SelectedTab.Key
            Case "Edition"

            Case "MiseEnPage"
                ModeControlMiseEnPage(Saisie)

            Case "Configuration"
                ModeControlConfiguration(Saisie)

        End Select
        ' Hidden here too whatever Saisie is.
        cmdDefautCarteTS.Visible = False
        optFormatCarte.Visible = False
    End Sub

    Private Sub ChargeTabPageEditionImpressionCarte()
        ' Same print-page preparation as for address labels, except that the filter number comes
        ' from [Global].Filtre.EtiquetteImpressionCarte converted with CInt.
        InitTriCarte()
        SelectPrinterCarte.Charger()
        ' The filter file is FilterDir\TS27.
        filtreCarte.Fichier = VELRELIA.[Global].Variables.FilterDir & "\" & "TS" & CInt([Global].Filtre.EtiquetteImpressionCarte)
        MaxColLine()
    End Sub

    Private Sub ChargeTabPageMiseEnPageImpressionCarte()
        ' Same binding as the address layout, with the card-print fields.
        lstChampsDispoCarte.DataSource = Nothing
        lstChampsSelectCarte.DataSource = Nothing

        lstChampsDispoCarte.Items.Clear()
        lstChampsSelectCarte.Items.Clear()

        lstChampsDispoCarte.DisplayMember = "Libelle"
        lstChampsDispoCarte.ValueMember = "Code"
        ' The available card-print fields come from a new generic lstChamps over
        ' ChampsEtiquetteImpressionCarte, and the selected ones from the saved configuration.
        lstChampsDispoCarte.DataSource = SetListeChamps(New lstChamps(Of ChampsEtiquetteImpressionCarte), rmChampsEtiquetteImpressionCarte)

        lstChampsSelectCarte.DisplayMember = "Libelle"
        lstChampsSelectCarte.ValueMember = "Code"
        lstChampsSelectCarte.DataSource = SetListeChamps(cfgEtiquette.ListeChampsImpressionCarte, rmChampsEtiquetteImpressionCarte)

        ' Font size and logo are shown unscaled, unlike the barcode sizes below.
        txtTaillePoliceCarte.Value = cfgEtiquette.PoliceImpressionCarte
        txtLogoEtab.Value = cfgEtiquette.LogoEtabImpressionCarte
        ' The barcode sizes are stored times ten (SaveMiseEnPageCarte).
        txtImpressionCarteLargeurCodeBarre.Value = cfgEtiquette.LargeurCodeBarreImpressionCarte / 10
        txtImpressionCarteHauteurCodeBarre.Value = cfgEtiquette.HauteurCodeBarreImpressionCarte / 10
        ApercuImpressionCarte()
    End Sub

    ''' <summary>
    ''' Draws the card with the selected fields and sample values into imgApercu, scaled to its
    ''' width.
    ''' </summary>
    Private Sub ApercuImpressionCarte()
        ' A new bitmap the size of imgApercu is drawn on each call. The Graphics is disposed by
        ' Using before the bitmap is handed to imgApercu, which keeps it as its image.
        Dim bmp As New Bitmap(imgApercu.Width, imgApercu.Height)
        Using g As Graphics = Graphics.FromImage(bmp)
            PrintEtiquetteImpressionCarte(g, Nothing, 0, 0, True)
        End Using
        imgApercu.Image = bmp
    End Sub

    ''' <summary>
    ''' Loaded when the card-print Configuration sub-tab is selected; SaveConfigurationCarte writes
    ''' the same block back when the outer tab is ImpressionCarte.
    ''' </summary>
    Private Sub ChargeTabPageConfigurationImpressionCarte()
        ' Same tenths scaling as InitConfigurationCarte, here read from the ImpressionCarte block.
        txtEspaceHCarte.Text = cfgEtiquette.ImpressionCarte.EspaceH / 10
        txtEspaceVCarte.Text = cfgEtiquette.ImpressionCarte.EspaceV / 10
        txtHauteurCarte.Text = cfgEtiquette.ImpressionCarte.Hauteur / 10
        txtLargeurCarte.Text = cfgEtiquette.ImpressionCarte.Largeur / 10
        txtMargeHCarte.Text = cfgEtiquette.ImpressionCarte.MargeH / 10
        txtMargeVCarte.Text = cfgEtiquette.ImpressionCarte.MargeV / 10
        ' Quantities are copied unscaled; IsSaisieValideConfiguration forces them to 1 before a
        ' save from this tab.
        txtQuantiteHCarte.Text = cfgEtiquette.ImpressionCarte.QuantiteH
        txtQuantiteVCarte.Text = cfgEtiquette.ImpressionCarte.QuantiteV
    End Sub

#End Region

End Class
