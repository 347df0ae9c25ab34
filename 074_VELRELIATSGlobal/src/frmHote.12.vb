' Loads one host record into the form and refreshes the indicators around it. SelectHote runs a
' single joined query on the host, its info row and its memo row, fills the identity fields, hands
' the info and memo ids to ctrlHoteIdentite before asking it to load, then calls helpers that set
' the alert images, the homonym count, button enablement and the basket link. SelectDerniereFiche
' lists recently created records for the same host type and establishment, and AffichSoldeSelf
' fills the self-service balance panel. All of them read _Hote_Id, _Hote_EleCom or cboEtab.Value,
' so these must be set before they run; cboEtab.Value is itself set by SelectHote.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip

Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.Validation
Imports VELRELIA.Config
Imports VELRELIA.IO
Imports VELRELIA.Conversion
Imports VELRELIA.Passe
Imports VELRELIA.Affichage
Imports VELRELIA.DriverPIC
Imports VELRELIA.Environnement
Imports VELRELIA.Edition

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

#Region " Attributes "

#End Region
#Region " Properties "

#End Region
#Region " Methods "

#Region " Méthode privée liée au chargement "

    '*********************************
    'Sélection du de la fiche Hote
    '*********************************
    ' Sélection du Hote et chargement des onglets
    '********************************************
    Private Sub SelectHote()
        Dim MinPers As Date
        Dim MaxPers As Date
        Dim oDs As DataSet
        Dim sSql As String

        MinPers = New Date()
        MaxPers = New Date()

        ' The wait cursor stays on for the query and form filling; it is set back to normal at the
        ' end, after both the error branch and the load branch.
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' The two inner joins mean a host lacking either an info row or a memo row returns no row,
        ' and the form is then left unchanged without any message.
        sSql = "SELECT * "
        sSql &= "FROM TSF_Hote "
        sSql &= vbTab & "INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sSql &= vbTab & "INNER JOIN TSF_HoteMemo ON TSF_Hote.Hote_Id = TSF_HoteMemo.Hote_Id "
        sSql &= "WHERE TSF_Hote.Hote_Id = " & Me._Hote_Id & " "

        oDs = New DataSet()
        ' On a query failure the database error text is shown and no field is touched.
        If Not BDD.ExecuteSelect(sSql, "Liste", oDs) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If oDs.Tables(0).Rows.Count > 0 Then
                With oDs.Tables(0).Rows(0)
                    ' Both ids are given to ctrlHoteIdentite here, so the control holds them by
                    ' the time SelectHoteIdentite is called further down.
                    Me.HoteInfos_Id = .Item("HoteInfos_Id")
                    Me.ctrlHoteIdentite.HoteInfos_Id = Me.HoteInfos_Id

                    Me.HoteMemo_Id = .Item("HoteMemo_Id")
                    Me.ctrlHoteIdentite.HoteMemo_Id = Me.HoteMemo_Id

                    'Onglet Identité
                    Me.txtEleNom.Text = Convert.SiDbNull(.Item("Hote_EleNom"), Convert.RetourDbNull.DBNullToStringEmpty)
                    Me.txtElePre.Text = Convert.SiDbNull(.Item("Hote_ElePre"), Convert.RetourDbNull.DBNullToStringEmpty)
                    ' Null foreign keys become 0 in the combos rather than DBNull.
                    Me.cboEtab.Value = Convert.SiDbNull(.Item("Etab_Id"), Convert.RetourDbNull.DBNullToIntegerZero)

                    Me.cboDivision.Value = Convert.SiDbNull(.Item("Division_Id"), Convert.RetourDbNull.DBNullToIntegerZero)
                    Me.cboRegime.Value = Convert.SiDbNull(.Item("Regime_Id"), Convert.RetourDbNull.DBNullToIntegerZero)
                    If Not .Item("Hote_Mode") Is Nothing Then
                        ' The mode combo is reassigned only when it is empty or its text form
                        ' differs from the stored mode (a null mode counts as 0); for example,
                        ' stored 2 with the combo already on 2 causes no assignment.
                        If Me.cboMode.Value = Nothing OrElse Convert.SiDbNull(.Item("Hote_Mode"), Convert.RetourDbNull.DBNullToIntegerZero).ToString <> Me.cboMode.Value.ToString Then
                            Me.cboMode.Value = Convert.SiDbNull(.Item("Hote_Mode"), Convert.RetourDbNull.DBNullToIntegerZero)
                        End If
                    End If
                    Me.txtCarte.Text = Convert.SiDbNull(.Item("Hote_Carte"), Convert.RetourDbNull.DBNullToStringEmpty)

                    Me.ctrlHoteIdentite.SelectHoteIdentite()
                    Me.optEleSexe.Value = Convert.SiDbNull(.Item("Hote_EleSexe"), Convert.RetourDbNull.DBNullToDecimalZero)
                    Me.dtNaissance.Value = Convert.SiDbNull(.Item("Hote_Naissance"), Convert.RetourDbNull.DBNullToDateEmptyValue)

                    ' Three outcomes: no date goes to the PasPerime branch; a date before today
                    ' turns the field red and shows the expired alert; any other date, including
                    ' today, jumps to PasPerime so colours and alerts are reset from a previous
                    ' host.
                    Me.dtCarteExpiration.Value = Convert.SiDbNull(.Item("Hote_Carte_Expiration"), Convert.RetourDbNull.DBNullToDateEmptyValue)
                    If Not Me.dtCarteExpiration.Value Is Nothing Then
                        If Me.dtCarteExpiration.Value < Now.Date Then
                            Me.dtCarteExpiration.Appearance.BackColor = Color.Red
                            Me.dtCarteExpiration.Appearance.BackColorDisabled = Color.Red
                            Me.imgAlertPerime.Visible = True
                            Me.lblAlertPerime.Visible = True
                        Else
                            GoTo PasPerime
                        End If
                    Else
PasPerime:
                        Me.dtCarteExpiration.Appearance.BackColor = SystemColors.Window
                        Me.dtCarteExpiration.Appearance.BackColorDisabled = SystemColors.Window
                        Me.imgAlertPerime.Visible = False
                        Me.lblAlertPerime.Visible = False
                    End If

                    ' The handler is detached while the stored value is applied, so
                    ' chkFicheBloque_CheckedChanged does not run for this programmatic load; it is
                    ' reattached right after.
                    RemoveHandler chkFicheBloque.CheckedChanged, AddressOf Me.chkFicheBloque_CheckedChanged
                    Me.chkFicheBloque.Checked = Convert.SiDbNull(.Item("Hote_Fiche_Bloque"), Convert.RetourDbNull.DBNullToBoolFalse)
                    AddHandler chkFicheBloque.CheckedChanged, AddressOf Me.chkFicheBloque_CheckedChanged

                    'Photo
                    If ConfigTS.Value("bVisuPhoto") Then
                        If IsDBNull(.Item("Hote_Photo")) OrElse Not File.IsFileExist(.Item("Hote_Photo")) Then
                            Me.LoadHotePhoto("VELRELIA.Ressources.photonondispo.jpg", True)
                        Else
                            ' CartePassChecked is read after SelectHoteIdentite has loaded the
                            ' control above.
                            If ctrlHoteIdentite.CartePassChecked Then
                                Me.LoadHotePhoto("VELRELIA.Ressources.photocartepass.jpg", True) 'Photo carte passe
                            ElseIf File.IsFileExist(.Item("Hote_Photo")) Then
                                Me.LoadHotePhoto(.Item("Hote_Photo").ToString, False)
                            End If
                        End If
                    End If

                    MinPers = .Item("HoteInfos_Creation")
                    MaxPers = .Item("HoteInfos_LastModif")

                    ' Both dates are shown as day/month/four-digit year.
                    Me.lblCreation.Text = Format(MinPers, "dd/MM/yyyy")
                    Me.lblLastModif.Text = Format(MaxPers, "dd/MM/yyyy")
                    Me.lblHote_Id.Text = .Item("Hote_Id")

                    ' These helpers run last because they read values just loaded: SelectNbHote
                    ' uses txtEleNom and cboEtab, and ModeControlHote uses chkFicheBloque.
                    Me.optEleSexeRefresh()
                    Me.SelectNbHote()
                    Me.GererImageOpposition()
                    ' A null card number becomes 0, which makes GererImageBiometrie skip its query
                    ' and show neither image.
                    Me.GererImageBiometrie(Convert.SiDbNull(.Item("Hote_Carte"), Convert.RetourDbNull.DBNullToZero))
                    Me.GererImagePrelev()
                    Me.ModeControlHote()
                    Me.ModeControlPanier()

                End With
            End If
        End If
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Sets one of three states. A current opposition shows the active image and "Opposition".
    ''' Otherwise, if the flag passed to IsInOpposition still reads True after the call, the future
    ''' image and a two-line "à venir" label are shown. In every other case the image and label are
    ''' hidden.
    ''' </summary>
    Private Sub GererImageOpposition()
        Dim bDroitVoirHistoriqueOpposition As Boolean = True

        If VELRELIA.Global.Data.IsInOpposition(Me._Hote_Id, Now, bDroitVoirHistoriqueOpposition) Then
            Me.imgAlertOpposition.Visible = True
            Me.imgAlertOppositionFutur.Visible = False
            Me.lblAlertOpposition.Text = "Opposition"
            Me.lblAlertOpposition.Visible = True
        ElseIf bDroitVoirHistoriqueOpposition Then
            Me.imgAlertOpposition.Visible = False
            Me.imgAlertOppositionFutur.Visible = True
            Me.lblAlertOpposition.Text = "Opposition" & vbNewLine & "à venir"
            Me.lblAlertOpposition.Visible = True
        Else
            Me.imgAlertOpposition.Visible = False
            Me.imgAlertOppositionFutur.Visible = False
            Me.lblAlertOpposition.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Both images are hidden and the default title restored first, so biometrics switched off or a
    ''' card of 0 or less leaves no image. Otherwise the template row for the card number decides
    ''' between the Ok image (row found) and the Ko image (no row), each with its own tooltip.
    ''' </summary>
    Private Sub GererImageBiometrie(ByVal Hote_Carte As Integer)
        Me.imgBiometrieOk.Visible = False
        Me.imgBiometrieKo.Visible = False
        Me.lblTitreCarte.Text = "Carte / Expir."

        If CBool(ListParametre("UseBiometrie").Parametre_Valeur) AndAlso Hote_Carte > 0 Then
            'Si biometrie et carte on ajoute l image Ok ou ko
            Dim dsLecteur As DataSet
            Dim StrSql As String
            Dim oToolTipInfo As UltraToolTipInfo
            Try
                dsLecteur = New DataSet()
                StrSql = " SELECT Gabarit_Valeurs, Gabarit_SeuilRejet, Gabarit_Droits, Gabarit_Date_Heure_Svg, Lecteur_Borne"
                StrSql &= " FROM BIO_Gabarit "
                StrSql &= "   LEFT JOIN BIO_Lecteur ON BIO_Lecteur.Lecteur_Id = BIO_Gabarit.lecteur_lastsvg "
                StrSql &= " WHERE Gabarit_Num = " & Hote_Carte
                If Not BDD.ExecuteSelect(StrSql, "Gabarit", dsLecteur) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' The Exit Sub still runs the Finally block, so the dataset is disposed on
                    ' this path too.
                    Exit Sub
                Else
                    oToolTipInfo = New UltraToolTipInfo()
                    If dsLecteur.Tables("Gabarit").Rows.Count > 0 Then
                        ' The save time is formatted as full weekday name, day/month/year and
                        ' 24-hour hours:minutes.
                        oToolTipInfo.ToolTipText = "Gabarit biométrique datant" & vbCrLf & _
                                        "du " & _
                                        CDate(dsLecteur.Tables("Gabarit").Rows(0).Item("Gabarit_Date_Heure_Svg")).ToString("dddd dd/MM/yyyy HH:mm")
                        If Not IsDBNull(dsLecteur.Tables("Gabarit").Rows(0).Item("Lecteur_Borne")) Then
                            oToolTipInfo.ToolTipText &= vbCrLf & "et issu de la borne n°" & dsLecteur.Tables("Gabarit").Rows(0).Item("Lecteur_Borne")
                        End If
                        ' A threshold of 0 is treated like a null one: no individual rejection
                        ' threshold is mentioned.
                        If Not IsDBNull(dsLecteur.Tables("Gabarit").Rows(0).Item("Gabarit_SeuilRejet")) AndAlso dsLecteur.Tables("Gabarit").Rows(0).Item("Gabarit_SeuilRejet") <> 0 Then
                            oToolTipInfo.ToolTipText &= vbCrLf & "et avec un seuil de rejet individuel de " & dsLecteur.Tables("Gabarit").Rows(0).Item("Gabarit_SeuilRejet")
                        End If

                        Me.imgBiometrieOk.Visible = True
                        'Tooltip
                        If CBool(ListParametre("UseBiometrie").Parametre_Valeur) AndAlso ConfigTS.Value("iBiometriePic", 0) > 0 Then
                            oToolTipInfo.ToolTipText &= vbCrLf & vbCrLf & "Double-click pour enrôler"
                        End If

                        ToolTip.SetUltraToolTip(Me.imgBiometrieOk, oToolTipInfo)
                    Else
                        oToolTipInfo.ToolTipText = "Gabarit biométrique manquant."

                        Me.imgBiometrieKo.Visible = True
                        'Tooltip
                        If CBool(ListParametre("UseBiometrie").Parametre_Valeur) AndAlso ConfigTS.Value("iBiometriePic", 0) > 0 Then
                            oToolTipInfo.ToolTipText &= vbCrLf & vbCrLf & "Double-click pour enrôler"
                        End If

                        ToolTip.SetUltraToolTip(Me.imgBiometrieKo, oToolTipInfo)
                    End If

                    ' The title switches to "Main / Expir." only when the template query
                    ' succeeded, whether or not a template was found.
                    Me.lblTitreCarte.Text = "Main / Expir."
                End If
            Finally
                If Not dsLecteur Is Nothing Then dsLecteur.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The direct-debit alert image and label are both shown exactly when the host is authorised
    ''' for direct debit.
    ''' </summary>
    Private Sub GererImagePrelev()
        If Data.IsAutorisePrelevement(Me._Hote_Id) Then
            Me.imgAlertPrelev.Visible = True
            Me.lblAlertPrelev.Visible = True
        Else
            Me.imgAlertPrelev.Visible = False
            Me.lblAlertPrelev.Visible = False
        End If
    End Sub

    '**************************
    'Droit du menu du Hote
    '**************************
    Private Sub ModeControlHote()
        ' A blocked record shows the blocked alert and, below, disables every button that checks
        ' it, whatever the user's rights.
        Me.imgAlertBloque.Visible = Me.chkFicheBloque.Checked
        Me.lblAlertBloque.Visible = Me.chkFicheBloque.Checked

        'Gestion Ajouter hote
        Select Case Me._Hote_EleCom
            Case TypeHote.Eleve, TypeHote.Professeur
                Me.cmdAjouterHote.Enabled = Autorisation.AccesControl(Droit.Ajouter_Eleve_Prof, Me.cmdAjouterHote) And Not Me.chkFicheBloque.Checked
                Me.cmdModifierHote.Enabled = Autorisation.AccesControl(Droit.Ajouter_Eleve_Prof, Me.cmdModifierHote) AndAlso Not Me.chkFicheBloque.Checked
                Me.cmdSupprimerHote.Enabled = Autorisation.AccesControl(Droit.Ajouter_Eleve_Prof, Me.cmdSupprimerHote) AndAlso Not Me.chkFicheBloque.Checked
            Case TypeHote.Externe
                Me.cmdAjouterHote.Enabled = Autorisation.AccesControl(Droit.Ajouter_Externe, Me.cmdAjouterHote) AndAlso Not Me.chkFicheBloque.Checked
                Me.cmdModifierHote.Enabled = Autorisation.AccesControl(Droit.Ajouter_Externe, Me.cmdModifierHote) AndAlso Not Me.chkFicheBloque.Checked
                Me.cmdSupprimerHote.Enabled = Autorisation.AccesControl(Droit.Ajouter_Externe, Me.cmdSupprimerHote) AndAlso Not Me.chkFicheBloque.Checked
        End Select

        Me.cmdOpposition.Enabled = Autorisation.AccesControl(Droit.Opposition, Me.cmdOpposition) AndAlso Not Me.chkFicheBloque.Checked
        ' Cashing needs full ReadWrite access rather than just any access. The self-history button
        ' ignores the block flag and needs only an access level other than Interdit.
        Me.cmdEncaisser.Enabled = Not Me.chkFicheBloque.Checked AndAlso Autorisation.TypeAcces(VELRELIA.Global.Droit.Encaisser_Acces) = VELRELIA.Global.TypeAcces.ReadWrite
        Me.cmdHistoSelf.Enabled = Autorisation.TypeAcces(Droit.Visualiser_Ecart_Bilan_Caisse_Self) <> TypeAcces.Interdit
        Me.cmdImprimerHote.Enabled = Autorisation.AccesControl(Droit.Imprimer_Etat_Hote, Me.cmdImprimerHote) AndAlso Not Me.chkFicheBloque.Checked
    End Sub

    Private Sub ModeControlPanier()
        ' The link toggles between add and remove according to the shared basket in
        ' Variables.Panier, and the basket image shows only while the host is in it.
        If Variables.Panier.IsHoteIdExiste(Me._Hote_Id) Then
            Me.lnkAjouterPanier.Text = "Retirer du panier"
            Me.lnkAjouterPanier.LinkVisited = True
            Me.imgPanier.Visible = True
        Else
            Me.lnkAjouterPanier.Text = "Ajouter au panier"
            Me.lnkAjouterPanier.LinkVisited = False
            Me.imgPanier.Visible = False
        End If
    End Sub

    Private Sub SelectNbHote()
        Dim ds As DataSet
        Dim NbHote As Integer
        Dim sSql As String

        ds = New DataSet
        ' Calls the database function NbHote with the trimmed surname, host type, establishment
        ' and the bVisuDivisionSortante flag, then reads the single returned cell.
        sSql = "SELECT NbHote("
        sSql &= Convert.ToTxtBDD(Me.txtEleNom.Text.Trim) & ","
        sSql &= Me._Hote_EleCom & ", "
        sSql &= Me.cboEtab.Value & ", "
        sSql &= ConfigTS.Value("bVisuDivisionSortante", False) & ") "
        If Not BDD.ExecuteSelect(sSql, "Hote", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            NbHote = ds.Tables(0).Rows(0)(0)
            ' The count is shown only when there are other records: 3 gives "3" followed by the
            ' resource text keyed by the form name plus ".NbHote", while 0 or 1 clears the
            ' message.
            If NbHote > 1 Then
                Me.NavBarHote.Message = NbHote.ToString + rmMessage.GetString(Me.Name & ".NbHote")
            Else
                Me.NavBarHote.Message = ""
            End If
        End If
    End Sub

    Private Sub SelectDerniereFiche()
        Dim ds As DataSet
        Dim drRow As DataRow
        Dim sSql As String

        ds = New DataSet

        ' Each line reads "surname first-name", plus " (Carte n)" only when the card number is
        ' above 0; a card of 0 gives just the two names.
        sSql = "  SELECT TSF_Hote.Hote_EleNom || ' ' ||  TSF_Hote.Hote_ElePre || (CASE Hote_Carte > 0 WHEN True THEN ' (Carte ' || Hote_Carte || ')' ELSE '' END) "
        sSql &= " FROM TSF_Hote "
        sSql &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sSql &= "   WHERE TSF_Hote.Hote_EleCom = " & Me._Hote_EleCom
        sSql &= "     AND TSF_Hote.Etab_Id = " & Me.cboEtab.Value
        ' Newest creation date first, with the higher HoteInfos_Id breaking ties, capped at three
        ' records.
        sSql &= " ORDER BY TSF_HoteInfos.HoteInfos_Creation DESC, TSF_HoteInfos.HoteInfos_Id DESC "
        sSql &= " LIMIT 3 "
        If Not BDD.ExecuteSelect(sSql, "Hote", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The label is rebuilt from its header on each call, so successive calls do not pile
            ' up entries; on a query error it keeps its previous text.
            Me.lblDerniereFiche.Text = "Dernières  fiches  créées :" & vbNewLine
            For Each drRow In ds.Tables(0).Rows
                Me.lblDerniereFiche.Text &= " - " & drRow(0) & vbNewLine
            Next
        End If
    End Sub

    '*********************************
    'Sélection des infos Self
    '*********************************
    ' Sélection de la Valeur monétaire du compte
    ' et le remplissage du libellé et du nbre de repas restant
    '********************************************
    Private Sub AffichSoldeSelf()
        Dim Compte_Id As Integer
        Dim MontantGlobal As Integer
        Dim Reste As Integer
        Dim Total_Aide As Integer
        Dim Tarif As Integer
        Dim Tarif_Libelle As String
        Dim BaremeId As Integer

        ' Nothing is computed while the balance group is collapsed. The account is the default
        ' self account for the host type; for any other type Compte_Id stays 0.
        If Me.xgrpSoldeRepas.Expanded Then
            Select Case Me._Hote_EleCom
                Case VELRELIA.Global.TypeHote.Eleve
                    Compte_Id = VELRELIA.Global.Data.GetDefaultCompte(Me.cboEtab.Value, VELRELIA.Global.CompteAffecte.Eleve_Self, 4)
                Case VELRELIA.Global.TypeHote.Professeur
                    Compte_Id = VELRELIA.Global.Data.GetDefaultCompte(Me.cboEtab.Value, VELRELIA.Global.CompteAffecte.Professeur_Self, 4)
                Case VELRELIA.Global.TypeHote.Externe
                    Compte_Id = VELRELIA.Global.Data.GetDefaultCompte(Me.cboEtab.Value, VELRELIA.Global.CompteAffecte.Externe_Self, 4)
            End Select

            ' The elapsed time of the balance lookup is written to the console.
            Dim st As New Stopwatch
            st.Start()
            MontantGlobal = VELRELIA.Global.Journal.GetSoldeCompte(Compte_Id, Me._Hote_Id)
            System.Console.WriteLine(st.ElapsedMilliseconds.ToString)
            st.Reset()

            ' Amounts are held as integers and converted by AmountToDecimal only for display.
            Me.lblSoldeSelf.Text = Convert.AmountToDecimal(MontantGlobal)
            Me.lblSoldeNbRepas.Text = VELRELIA.Global.Resto.GetNbRepas(Me._Hote_Id, Me._Hote_EleCom, VELRELIA.Global.Appli.Appli_Self_Accompagnement, VELRELIA.Global.Usage.Consommation, 1, Reste, MontantGlobal)
            ' A meal count of "9999" hides the meal panel.
            Me.pnlSoldeRepas.Visible = (Me.lblSoldeNbRepas.Text <> "9999")
            Me.lblSoldeMode.Text = Me.lblTitreMode.Text & " " & Me.cboMode.Text
            Me.lblSoldeReste.Text = Convert.AmountToDecimal(Reste)

            ' The label is cleared beforehand, so the tariff panel is hidden whenever no tariff
            ' label comes back.
            Tarif_Libelle = ""
            VELRELIA.Global.Data.GetTarif(Me._Hote_Id, VELRELIA.Global.Appli.Appli_Self_Accompagnement, VELRELIA.Global.Usage.Consommation, 1, BaremeId, Tarif_Libelle, Tarif)
            Total_Aide = VELRELIA.Global.Data.GetTotalAide(Me._Hote_Id, VELRELIA.Global.Usage.Consommation)
            ' Displayed price is tariff minus total aid: a tariff of 350 with 100 of aid shows
            ' 250, in blue because the aid is positive.
            Tarif -= Total_Aide
            If Tarif_Libelle <> "" Then
                Me.pnlTarifSelf.Visible = True
                Me.lblTarifSelf.Text = BaremeId & " - " & Tarif_Libelle
                If VELRELIA.Global.Bareme.UseBareme Then
                    ' Group height: 192 when scales are in use, otherwise 176 if application 4 is
                    ' active and 155 if not.
                    Me.xgrpSoldeRepas.Height = 192
                    Me.lblTitreTotalAides.Visible = Variables.ListAppli(4).IsActivate
                    Me.lblTotalAide.Visible = Variables.ListAppli(4).IsActivate
                Else
                    If Variables.ListAppli(4).IsActivate Then
                        Me.xgrpSoldeRepas.Height = 176
                    Else
                        Me.xgrpSoldeRepas.Height = 155
                    End If
                End If

                If Total_Aide > 0 Then
                    Me.lblPrixRepas.Appearance.ForeColor = Color.Blue
                Else
                    Me.lblPrixRepas.Appearance.ForeColor = Color.DimGray
                End If
                Me.lblPrixRepas.Text = Convert.AmountToDecimal(Tarif)
                Me.lblTotalAide.Text = Convert.AmountToDecimal(Total_Aide)
            Else
                Me.pnlTarifSelf.Visible = False
            End If

            Dim Tranche As String
            If VELRELIA.Global.Bareme.UseBareme Then
                Me.lnkTranche.Visible = True
                Me.lblTranche.Visible = True
                Tranche = ""
                Dim InfosFoyer As VELRELIA.Global.Bareme.InfosFoyer = VELRELIA.Global.Bareme.GetInfosFoyerTS(Me._Hote_Id)
                ' The bracket label is looked up only for a scale id above 0; an empty result
                ' shows "-aucune-".
                If InfosFoyer.iBaremeId > 0 Then Tranche = VELRELIA.Global.Bareme.GetLibelle(InfosFoyer.iBaremeId)
                Me.lblTranche.Text = IIf(Tranche.Length = 0, "-aucune-", Tranche)
            Else
                Me.lnkTranche.Visible = False
                Me.lblTranche.Visible = False
            End If
        End If
    End Sub

#End Region

#End Region

End Class
