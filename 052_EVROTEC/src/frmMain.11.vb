' Saves the kiosk and complement option pages, fills and restores the checked lists used on the
' kiosk page, and switches the form into or out of the APLON layout. SauveTabPageKiosk writes each
' kiosk control under its own key through SaveValue, including the establishment list that
' SelectEtab loads from the database and the account-application list that
' GetListeAppliCompteCoches turns into text. SetListeAppliCompteCoches reads that same text back
' into the list. GererModeAplon forces some values when the mode is on and then sets which
' controls and tabs are visible. ChargeTabPageComplement and SauveTabPageComplement load and save
' the screen saver option, and SaveEcranVeille applies it to the registry.
Imports VELRELIA.Global.Variables
Imports VELRELIA.Conversion
Imports VELRELIA.Validation
Imports VELRELIA.Environnement.Windows
Imports VELRELIA.Affichage
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Two writes rely on an earlier step. The network path is normalised before it is saved, and
    ''' the internet restriction may be turned off before VerrouInternet is called and the flag is
    ''' saved.
    ''' </summary>
    Private Sub SauveTabPageKiosk()
        SaveValue("bKSKLecteurRS232", chkKSK_LecteurRS232.Checked)
        SaveValue("iKSKBorne", txtKSK_Borne.Value)
        SaveValue("bKSKRS232Hybride", chkKSK_Rs232Hybride.Checked)
        SaveValue("bKSKModeAPLON", chkKSK_ModeAPLON.Checked)
        SaveValue("iKSKCarteMaintenance", numKSK_CarteMaintenance.Text)
        SaveValue("iKSKCarteCaisse", numKSK_CarteCaisse.Text)
        'Nettoie le chemin pour ajouter une \ a la fin si elle n existe pas 
        With txtKSKCheminReseau
            ' Adds a trailing backslash only when one is missing. "\\srv\share" becomes
            ' "\\srv\share\", a path that already ends with a backslash is unchanged, and an empty
            ' box becomes "\". The result goes back into the text box, so the saved value and the
            ' displayed value match.
            .Text &= IIf(txtKSKCheminReseau.Text.EndsWith("\"), "", "\")
        End With
        SaveValue("sKSKCheminReseau", txtKSKCheminReseau.Text)
        SaveValue("sKSKLogoPub", txtKSKLogoPub.Text)
        SaveValue("iKSKDelaiTimeOut", numKSK_DelaiTimeOut.Text)
        SaveValue("iKSKIdentificationViaPwd", chkKSK_IdentificationViaPwd.Checked)
        SaveValue("iKSKWebTjrsAccessible", chkKSK_WebTjrsAccessible.Checked)
        SaveValue("iKSKModifPwd", chkKSK_ModifPwd.Checked)
        SaveValue("iKSKImpPortCom", cboKSK_PortComImprimante.Value)
        SaveValue("sKSKModel", cboKSK_ModelKiosk.Value)
        SaveValue("bKSKEtatTG2460", chkKSK_EtatTG2460.Checked)
        SaveValue("sKSKNomSiteInternet1", txtKSK_NomSiteInternet1.Value)
        SaveValue("sKSKNomSiteInternet2", txtKSK_NomSiteInternet2.Value)
        SaveValue("sKSKNomSiteInternet3", txtKSK_NomSiteInternet3.Value)
        SaveValue("sKSKUrlSiteInternet1", txtKSK_UrlSiteInternet1.Value)
        SaveValue("sKSKUrlSiteInternet2", txtKSK_UrlSiteInternet2.Value)
        SaveValue("sKSKUrlSiteInternet3", txtKSK_UrlSiteInternet3.Value)
        ' The restriction is unchecked only when all three URL boxes are blank or hold only
        ' spaces. Because this runs before VerrouInternet and before the flag is saved, the lock
        ' and the stored flag both see False. A single non-blank URL keeps the user's choice.
        If (txtKSK_UrlSiteInternet1.Text.Trim.Length = 0 _
            AndAlso txtKSK_UrlSiteInternet2.Text.Trim.Length = 0 _
            AndAlso txtKSK_UrlSiteInternet3.Text.Trim.Length = 0 _
            ) _
        Then chkKSK_RestrictInternet.Checked = False
        VerrouInternet(chkKSK_RestrictInternet.Checked)
        SaveValue("bKSKRestrictInternet", chkKSK_RestrictInternet.Checked)
        SaveValue("bKSKConsultation", chkKSK_Consultation.Checked)
        SaveValue("bKSKConsultationImprimer", chkKSK_ConsultationImprimer.Checked)
        SaveValue("bKSKMenu", chkKSK_Menu.Checked)
        SaveValue("bKSKCartePerdue", chkKSK_CartePerdue.Checked)
        SaveValue("sKSKSendMailTo", txtKSK_SendMailTo.Text)
        SaveValue("bKSKAfficheMessagePerso", chkKSK_AfficheMessagePerso.Checked)
        SaveValue("bKSKReservation", chkKSK_Reservation.Checked)
        SaveValue("iKSKBorneReserv", numKSK_BorneReserv.Text)
        SaveValue("iKSKReservElv", cboKSK_ReservElv.Value)
        SaveValue("iKSKReservCom", cboKSK_ReservCom.Value)
        SaveValue("iKSKReservStg", cboKSK_ReservStg.Value)
        SaveValue("sKSKReservTicket", cboKSK_ReservTicket.Value)
        SaveValue("iKSKSemainesReserv", numKSK_SemainesReserv.Text)
        SaveValue("iKSKBloqueReserv", numKSK_BloqueReserv.Text)
        SaveValue("sKSKHeureLimiteJPlus1", txtKSK_HeureLimiteJPlus1.Value)
        SaveValue("bKSKReservFlash", chkKSK_ReservFlash.Checked)
        SaveValue("sKSKFlashDebut", txtKSK_FlashDebut.Value)
        SaveValue("sKSKFlashFin", txtKSK_FlashFin.Value)
        SaveValue("bKSKRetard", chkKSK_Retard.Checked)
        SaveValue("bKSKRetardMotif", chkKSK_RetardMotif.Checked)
        SaveValue("bKSKRetardMotifObligatoire", chkKSK_RetardMotifObligatoire.Checked)
        SaveValue("bKSKPresence", chkKSK_Presence.Checked)
        SaveValue("bKSKPresenceAccesDirect", chkKSK_PresenceAccesDirect.Checked)
        SaveValue("iKSKPresenceEntree", numKSK_PresenceEntree.Text)
        SaveValue("iKSKPresenceSortie", numKSK_PresenceSortie.Text)
        SaveValue("bKSKPhoto", chkKSK_Photo.Checked)
        SaveValue("bKSKDepotCheque", chkKSK_DepotCheque.Checked)
        SaveValue("sKSKCBModel", cboKSK_ModelCB.Value)
        ' The card flag comes from the combo position, not its value. Index 0 gives False, any
        ' other index gives True, and so does -1 when nothing is selected, because -1 <> 0.
        SaveValue("bKSKCarteBancaire", cboKSK_ModelCB.SelectedIndex <> 0)
        SaveValue("iKSKPortComCAD30", cboKSK_PortComCB.Value)
        SaveValue("bKSKCBMinMaxAutorise", chkKSK_CBMinMaxAutorise.Checked)
        SaveValue("iKSKNbMiniRepas", numKSK_NbMiniRepas.Text)
        SaveValue("iKSKNbMaxRepas", numKSK_NbMaxRepas.Text)
        ' The amount is stored as the result of Convert.AmountToInteger, not as the raw text of
        ' the box.
        SaveValue("iKSKCBMaxMontant", Convert.AmountToInteger(txtKSK_CBMaxMontant.Text))
        SaveValue("iKSKCBMinMontant", Convert.AmountToInteger(txtKSK_CBMinMontant.Text))
        SaveValue("txtKSKCBTypeAutorisation", optKSK_TypeAutorisation.Value)
        SaveValue("bKSKGererErrI1", chkKSK_GererErrI1.Checked)
        SaveValue("bKSKMonnayeur", chkKSK_Monnayeur.Checked)
        SaveValue("bKSKMonnayeurMinMaxAutorise", chkKSK_MonnayeurMinMaxAutorise.Checked)
        SaveValue("iKSKMonnayeurNbMiniRepas", numKSK_MonnayeurNbMiniRepas.Text)
        SaveValue("iKSKMonnayeurNbMaxRepas", numKSK_MonnayeurNbMaxRepas.Text)
        SaveValue("iKSKMonnayeurMaxMontant", Convert.AmountToInteger(txtKSK_MonnayeurMaxMontant.Text))
        SaveValue("iKSKMonnayeurMinMontant", Convert.AmountToInteger(txtKSK_MonnayeurMinMontant.Text))
        SaveValue("txtKSKMonnayeurTypeAutorisation", optKSK_MonnayeurTypeAutorisation.Value)
        SaveValue("iKSKMonnayeurType", cboKSK_MonnayeurType.Value)
        SaveValue("iKSKMonnayeurTypeEncaiss", cboKSK_MonnayeurTypeEncaiss.Value)
        SaveValue("iKSKMonnayeurFonctionnement", cboKSK_MonnayeurFonctionnement.Value)
        SaveValue("bKSKSaisieComplement", chkKSK_DepotChequeSaisieComplement.Checked)
        SaveValue("bKSKNumChqObligatoire", chkKSK_NumChqObligatoire.Checked)
        SaveValue("bKSKOrdrePrelev", chkKSK_OrdrePrelev.Checked)
        SaveValue("bKSKPrintRecuCheque", chkKSK_DepotChequePrint.Checked)
        SaveValue("bKSKCJ", chkKSK_CJ.Checked)
        SaveValue("iKSKCJTarif", numKSK_TarifCJ.Text)
        SaveValue("txtKSKCJType", optKSK_CJ.Value)
        SaveValue("iKSKCJLimite", numKSK_LimiteCJ.Text)
        SaveValue("bKSKCJEspece", chkKSK_CJEspece.Checked)
        SaveValue("bKSKCJCB", chkKSK_CJCB.Checked)
        SaveValue("bKSKCarteOublie", chkKSK_CarteOublie.Checked)
        SaveValue("bKSKCarteOublieParrain", chkKSK_CarteOublieParrain.Checked)
        SaveValue("bKSKCarteOublieTemporaire", chkKSK_CarteOublieTemporaire.Checked)
        SaveValue("txtKSKOubliType", optKSK_CarteOublieTemporaire.Value)
        SaveValue("iKSKOubliLimite", numKSK_LimiteOubli.Text)
        SaveValue("bKSKCarteOublieMajo", chkKSK_CarteOublieMajo.Checked)
        SaveValue("bKSKCarteOublieTemporaireRAZ", chkKSK_CarteOublieTemporaireRAZ.Checked)
        SaveValue("iKSKImpModel", impKSK_Model.ValueImprimante)
        SaveValue("sKSKAplonCheminFichierEleves", txtKSK_AplonCheminFichierEleves.Text)
        SaveValue("sKSKAplonCheminFichierMotifsRetard", txtKSK_AplonCheminFichierMotifsRetard.Text)
        SaveValue("sKSKAplonCheminFichierRetards", txtKSK_AplonCheminFichierRetards.Text)
        SaveValue("sKSKAplonCheminFichierEchangeRetard", txtKSK_AplonCheminFichierEchangeRetard.Text)
        SaveValue("iKSKAplonDelaiSynchro", numKSK_AplonDelaiSynchro.Text)
        SaveValue("iKSKAplonQuotaNombre", numKSK_AplonQuotaNombre.Text)
        SaveValue("iKSKAplonQuotaFrequence", cboKSK_AplonQuotaFrequence.Value)
        SaveValue("bKSKAplonCartesLorbeVo", chkKSK_AplonCartesLorbeVo.Checked)

        'Etablissements autorisés (ou non) pour carte ETAB Externe 
        SaveValue("iKSKEtabAutorise", lstKSK_Etab.Items.Count)
        Dim i As Integer
        Dim vl As ValueListItem
        For i = 0 To lstKSK_Etab.Items.Count - 1
            vl = CType(lstKSK_Etab.Items(i), ValueListItem)
            SaveValue("iKSKEtab_Id" & i.ToString, vl.DataValue)
            SaveValue("iKSKEtab_Lib" & i.ToString, vl.DisplayText)
            ' The checked state is found by looking for this same item in CheckedItems.
            SaveValue("iKSKEtab_Checked" & i.ToString, lstKSK_Etab.CheckedItems.Contains(vl))
        Next

        'Liste des appli compte a afficher sur le kiosk
        SaveValue("sKSK_AppliCompte", GetListeAppliCompteCoches())
    End Sub

    ''' <summary>
    ''' Clears the establishment list and refills it only when PreparerConnexionBDD returns True.
    ''' Rows are taken in Etab_Id order, so the saved index suffixes follow that order.
    ''' </summary>
    Private Sub SelectEtab()
        Dim ds As New DataSet
        Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        lstKSK_Etab.Items.Clear()

        Dim item As ValueListItem
        If PreparerConnexionBDD() Then
            ' If the select fails, the method leaves with the list already emptied.
            If Not BDD.ExecuteSelect("SELECT Etab_Id, Etab_Nom FROM TSF_Etab ORDER BY Etab_Id", "Etab", ds) Then Exit Sub
            For Each row As DataRow In ds.Tables(0).Rows
                ' DataValue keeps Etab_Id as returned by the query, and the display text is
                ' Etab_Nom converted with CStr.
                item = New ValueListItem(row.Item("Etab_Id"), CStr(row.Item("Etab_Nom")))
                ' Every establishment is added checked, so each is allowed until the user unchecks
                ' it.
                lstKSK_Etab.Items.Add(item, True)
            Next
            Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
        End If

    End Sub

    ''' <summary>
    ''' Turning the mode on overwrites several settings, such as synchronisation mode "0", timeout
    ''' 10, model "mural", no card model, lateness with a mandatory motive, and blank sites. Turning
    ''' it off does not restore them; only visibility goes back.
    ''' </summary>
    Private Sub GererModeAplon()
        If chkKSK_ModeAPLON.Checked Then
            optGen_CheminLocalement.Checked = True
            optGen_ModeSynchro.Value = "0"
            numKSK_DelaiTimeOut.Value = 10
            chkKSK_IdentificationViaPwd.Checked = False
            chkKSK_ModifPwd.Checked = False
            cboKSK_ModelKiosk.Value = "mural"
            cboKSK_ModelCB.Value = Nothing
            ' Unchecks the controls on the Forcage page, the page at index 2 and the Internet
            ' page.
            DecocherTout(tabKiosk.Tabs("Forcage").TabPage.Controls)
            chkKSK_Retard.Checked = True
            chkKSK_RetardMotif.Checked = True
            chkKSK_RetardMotifObligatoire.Checked = True
            DecocherTout(tabKiosk.Tabs(2).TabPage.Controls)
            DecocherTout(tabKiosk.Tabs("Internet").TabPage.Controls)
            ' With every URL blank, the next SauveTabPageKiosk also forces the internet
            ' restriction off.
            txtKSK_NomSiteInternet1.Text = ""
            txtKSK_UrlSiteInternet1.Text = ""
            txtKSK_NomSiteInternet2.Text = ""
            txtKSK_UrlSiteInternet2.Text = ""
            txtKSK_NomSiteInternet3.Text = ""
            txtKSK_UrlSiteInternet3.Text = ""
        End If
        ' bVisible is the inverse of the mode checkbox. Controls it drives are shown in normal
        ' mode and hidden in APLON mode.
        Dim bVisible As Boolean = Not chkKSK_ModeAPLON.Checked
        For Each tab As UltraTab In tabEVROTEC.Tabs
            ' Keys are compared in lower case, so the case used in a tab key does not matter.
            Select Case tab.Key.ToLower
                Case "General".ToLower
                    optGen_CheminUSB.Visible = bVisible
                    txtGen_CheminUSB.Visible = bVisible
                    optGen_CheminURL.Visible = bVisible
                    txtGen_CheminURL.Visible = bVisible
                    optGen_ModeSynchro.Visible = bVisible
                    numGen_PeriodeRefresh.Visible = bVisible
                    Label39.Visible = bVisible
                    grpGen_Synchro.Visible = bVisible
                Case "Pic".ToLower
                    pnlCOMSelf.Visible = bVisible
                    pnlCOMCafet.Visible = bVisible
                    pnlCOMCentrale.Visible = bVisible
                Case "Kiosk".ToLower
                    ' Every control on the Forcage page is hidden in both modes, and grpKSKRetard
                    ' is then made visible again.
                    For Each ctl As Control In tabKiosk.Tabs("Forcage").TabPage.Controls
                        ctl.Visible = False
                    Next
                    grpKSKRetard.Visible = True
                    tabKiosk.Tabs(2).Visible = bVisible
                    tabKiosk.Tabs("Internet").Visible = bVisible
                    ' The Aplon tab follows the opposite rule and shows only while the mode is on.
                    tabKiosk.Tabs("Aplon").Visible = Not bVisible
                    chkKSK_IdentificationViaPwd.Visible = bVisible
                    chkKSK_ModifPwd.Visible = bVisible
                ' The Retard tab is left with whatever visibility it already has.
                Case "Retard".ToLower
                Case "EVROTECSimple".ToLower
                    ' EVROTECSimple is hidden whatever the mode.
                    tab.Visible = False
                ' Any tab not named above follows bVisible.
                Case Else
                    tab.Visible = bVisible
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Joins the DataValue of each checked item in list order. Checked values 3 and 7 give "3,7",
    ''' and no checked item gives "".
    ''' </summary>
    Private Function GetListeAppliCompteCoches() As String
        Dim sList As String = ""
        Dim vl As ValueListItem

        For Each vl In lstKSK_AppliCompte.CheckedItems
            If sList.Length > 0 Then sList &= ","
            sList &= vl.DataValue
        Next

        Return sList
    End Function

    ''' <summary>
    ''' Unchecks every item first, so a value that is not in the text ends up unchecked. Each token
    ''' that parses as an Integer then checks every item whose DataValue equals it. For "3,x,7",
    ''' items 3 and 7 are checked, "x" is skipped, and numbers with no matching item change nothing.
    ''' </summary>
    Private Sub SetListeAppliCompteCoches(ByVal sListeAppliCompte As String)
        Dim iParam, i As Integer
        'Décoche toutes les appli compte
        For i = 0 To lstKSK_AppliCompte.Items.Count - 1
            lstKSK_AppliCompte.SetItemChecked(i, False)
        Next
        'Coche les appli compte en mémoire
        If sListeAppliCompte.Length > 0 Then
            For Each sParam As String In sListeAppliCompte.Split(","c)
                iParam = 0
                If Integer.TryParse(sParam, iParam) Then
                    For i = 0 To lstKSK_AppliCompte.Items.Count - 1
                        ' This compares an Object DataValue with an Integer, so it depends on the
                        ' stored value converting to a number.
                        If CType(lstKSK_AppliCompte.Items(i), ValueListItem).DataValue = iParam Then
                            lstKSK_AppliCompte.SetItemChecked(i, True)
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads the option from ConfigEVROTEC, with False as the default, and enables the two screen
    ''' saver buttons to match. The handler is attached only after Checked is set, so loading the
    ''' value does not run it.
    ''' </summary>
    Private Sub ChargeTabPageComplement()
        chkCPTVeilleTS.Checked = ConfigEVROTEC.Value("bCPTSreenSaverTS", False)
        cmdCPTConfigurerVeille.Enabled = chkCPTVeilleTS.Checked
        cmdCPTTesterVeille.Enabled = chkCPTVeilleTS.Checked
        AddHandler chkCPTVeilleTS.CheckedChanged, AddressOf chkCPTVeilleTS_CheckedChanged
        ' Marks the Complement tab with Tag = True once its page has been loaded.
        tabEVROTEC.Tabs("Complement").Tag = True
    End Sub

    ''' <summary>
    ''' Returns True when the file exists. Otherwise it shows an error built from the resource text
    ''' with [FILE] replaced by the path, and returns False.
    ''' </summary>
    Private Function IsFileExist(ByVal sFile As String) As Boolean
        If Not File.Exists(sFile) Then
            Dim sMessage As String = rmMessage.GetString("frmOptions.MsgBoxFileNotFound")
            sMessage = sMessage.Replace("[FILE]", sFile)
            MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function

    Private Sub SauveTabPageComplement()
        ' The flag is saved before the registry is changed, so an error in SaveEcranVeille does
        ' not stop the flag from being saved.
        SaveValue("bCPTSreenSaverTS", chkCPTVeilleTS.Checked)
        SaveEcranVeille()
    End Sub

    Private Sub SaveEcranVeille()
        Try
            If chkCPTVeilleTS.Checked Then
                ' Uses the FileSystemObject COM object to get the short path form of the .scr
                ' under AppDir\Bin. That short path is then written as SCRNSAVE.EXE. If the file
                ' is missing, GetFile raises an error, which the Catch below reports.
                With CreateObject("Scripting.FileSystemObject")
                    Dim objFolder = .GetFile(AppDir & "\Bin\VeilleTURBO-Self.scr")
                    My.Computer.Registry.SetValue( _
                        "HKEY_CURRENT_USER\Control Panel\Desktop", "SCRNSAVE.EXE", objFolder.ShortPath)
                End With
            Else
                ' The screen saver is cleared only when ConfigEVROTECSave still reports the option as
                ' on. A screen saver set while the option was off is left in place.
                If ConfigEVROTECSave.Value("bCPTSreenSaverTS", False) Then
                    ' Writes a single space as the screen saver value.
                    My.Computer.Registry.SetValue( _
                        "HKEY_CURRENT_USER\Control Panel\Desktop", "SCRNSAVE.EXE", " ")
                End If
            End If
        Catch ex As Exception
            ' Any failure, whether from the COM object, a missing file or the registry write, is
            ' shown in a message box and not rethrown, so the save carries on.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
