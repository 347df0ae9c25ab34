Imports Infragistics.Win

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Libellés des usages (repas) affichés au Kiosk, édités par frmKioskLibUsage.
    ''' </summary>
    Public Class KioskLibUsage
        Public Pdj As String
        Public Coll As String
        Public Dej As String
        Public Gout As String
        Public Din As String
    End Class

    ''' <summary>
    ''' Chargement du tab "Self". Les clés sont celles que lit le Self et que SauveTabPageSelf écrit.
    ''' </summary>
    Private Sub ChargeTabPageSelf()
        chkSelf_LecteurRS232.Checked = ConfigEVROTEC.Value("bSelfLecteurRS232", False)
        txtSelf_BorneRS232.Value = ConfigEVROTEC.Value("iSelfBorneRS232", 1)
        chkSelf_SansLecteur.Checked = ConfigEVROTEC.Value("bSelfSansLecteur", False)
        chkSelf_ModePointage.Checked = ConfigEVROTEC.Value("bSelfModePointage", False)
        chkSelf_ModePointageMultiPassage.Checked = ConfigEVROTEC.Value("bSelfModePointageMultiPassage", False)
        chkSelf_AutoArret.Checked = ConfigEVROTEC.Value("bSelfAutoArret", False)
        chkSelf_AutoStart.Checked = ConfigEVROTEC.Value("bSelfAutoStart", False)
        chkSelf_SysTray.Checked = ConfigEVROTEC.Value("bSelfSysTray", False)
        chkSelf_AvantPlan.Checked = ConfigEVROTEC.Value("bSelfAvantPlan", False)
        chkSelf_Login.Checked = ConfigEVROTEC.Value("bSelfLogin", False)
        chkSelf_ClavierVisuel.Checked = ConfigEVROTEC.Value("bSelfClavierVisuel", False)
        chkSelf_VerrouClavierDemarrage.Checked = ConfigEVROTEC.Value("bSelfVerrouClavierDemarrage", False)
        numSelf_VerrouClavierAuto.Value = ConfigEVROTEC.Value("iSelfVerrouClavierAuto", 0)
        txtSelf_PwdClavier.Text = ConfigEVROTEC.Value("sSelfPwdClavier")
        numSelf_VeillePC.Value = ConfigEVROTEC.Value("iSelfVeillePC", 0)
        chkSelf_AnnivElv.Checked = ConfigEVROTEC.Value("bSelfAnnivElv", False)
        chkSelf_CachePrenomCom.Checked = ConfigEVROTEC.Value("bSelfCachePrenomCom", False)
        chkSelf_AfficheMotifOpp.Checked = ConfigEVROTEC.Value("bSelfAfficheMotifOpp", True)
        chkSelf_AfficheMessagePerso.Checked = ConfigEVROTEC.Value("bSelfAfficheMessagePerso", True)
        chkSelf_NePasAfficherPhoto.Checked = ConfigEVROTEC.Value("bSelfNePasAfficherPhoto", False)
        chkSelf_NoSoldeAfficheur.Checked = ConfigEVROTEC.Value("bNoSoldeAfficheur", False)
        chkSelf_SemiTempsReel.Checked = ConfigEVROTEC.Value("bSemiTempsReel", False)
        chkSelf_TraceTempsTraitement.Checked = ConfigEVROTEC.Value("bSelfTraceTempsTraitement", False)
        chkSelf_TicketCJ.Checked = ConfigEVROTEC.Value("bSelfTicketCJ", False)
        chkSelf_TicketCom.Checked = ConfigEVROTEC.Value("bSelfTicketCom", False)
        chkSelf_TicketElvArg.Checked = ConfigEVROTEC.Value("bSelfTicketElvArg", False)
        chkSelf_TicketElvFor.Checked = ConfigEVROTEC.Value("bSelfTicketElvFor", False)
        chkSelf_TicketStg.Checked = ConfigEVROTEC.Value("bSelfTicketStag", False)
        chkSelf_TicketInconnu.Checked = ConfigEVROTEC.Value("bSelfTicketInconnu", False)
        chkSelf_SoucheCJ.Checked = ConfigEVROTEC.Value("bSelfSoucheCJ", False)
        chkSelf_SoucheCom.Checked = ConfigEVROTEC.Value("bSelfSoucheCom", False)
        chkSelf_SoucheElvArg.Checked = ConfigEVROTEC.Value("bSelfSoucheElvArg", False)
        chkSelf_SoucheElvFor.Checked = ConfigEVROTEC.Value("bSelfSoucheElvFor", False)
        chkSelf_SoucheStg.Checked = ConfigEVROTEC.Value("bSelfSoucheStg", False)
        chkSelf_VerifOpposition.Checked = ConfigEVROTEC.Value("bSelfVerifOpposition", True)
        chkSelf_VerifQuota.Checked = ConfigEVROTEC.Value("bSelfVerifQuota", True)
        chkSelf_VerifSolde.Checked = ConfigEVROTEC.Value("bSelfVerifSolde", True)
        chkSelf_SuppPassageBorne.Checked = ConfigEVROTEC.Value("bSelfSuppPassageBorne", False)
        chkSelf_AutoriseSurEncaisEttenteCOM.Checked = ConfigEVROTEC.Value("bAutoriseSurEncaisEttenteCOM", False)
        chkSelf_AutoriseSurEncaisEttenteELV.Checked = ConfigEVROTEC.Value("bAutoriseSurEncaisEttenteELV", False)
        numSelf_B1.Value = ConfigEVROTEC.Value("iSelfAfficheB1", 1)
        numSelf_B2.Value = ConfigEVROTEC.Value("iSelfAfficheB2", 0)
        cboSelf_AfficheSolde.Value = ConfigEVROTEC.Value("iSelfAfficheSolde", 0)
        chkSelf_ActiverAfficheur.Checked = ConfigEVROTEC.Value("bSelfAfficheurLCD", False)
        numSelf_PortComAfficheur.Value = ConfigEVROTEC.Value("iSelfAfficheurLCDPortCom", 1)
        cboSelf_DureeOuverture.Value = ConfigEVROTEC.Value("iSelfDureeOuverture", 2)
        InitPortCOMValue(cboSelf_PortComImprimante, ConfigEVROTEC.Value("iSelfImpPortCom", 0))

        affSelf_Config.Duree = ConfigEVROTEC.Value("iSelfAffDuree", 0)
        affSelf_Config.BrillanceEnBinaire = ConfigEVROTEC.Value("iSelfAffBrillance", "001")
        affSelf_Config.Veille = ConfigEVROTEC.Value("iSelfAffVeille", 0)
        buzSelf_Duree.Duree = ConfigEVROTEC.Value("iSelfBuzDuree", 500)
        impSelf_Model.ValueImprimante = ConfigEVROTEC.Value("iSelfImpModel", 0)

        tabEVROTEC.Tabs("Self").Tag = True
    End Sub

    Private Sub SauveTabPageSelf()
        SaveValue("bSelfLecteurRS232", chkSelf_LecteurRS232.Checked)
        SaveValue("iSelfBorneRS232", txtSelf_BorneRS232.Value)
        SaveValue("bSelfSansLecteur", chkSelf_SansLecteur.Checked)
        SaveValue("bSelfModePointage", chkSelf_ModePointage.Checked)
        SaveValue("bSelfModePointageMultiPassage", chkSelf_ModePointageMultiPassage.Checked)
        SaveValue("bSelfAutoArret", chkSelf_AutoArret.Checked)
        SaveValue("bSelfAutoStart", chkSelf_AutoStart.Checked)
        SaveValue("bSelfSysTray", chkSelf_SysTray.Checked)
        SaveValue("bSelfAvantPlan", chkSelf_AvantPlan.Checked)
        SaveValue("bSelfLogin", chkSelf_Login.Checked)
        SaveValue("bSelfClavierVisuel", chkSelf_ClavierVisuel.Checked)
        SaveValue("bSelfVerrouClavierDemarrage", chkSelf_VerrouClavierDemarrage.Checked)
        SaveValue("iSelfVerrouClavierAuto", numSelf_VerrouClavierAuto.Value)
        SaveValue("sSelfPwdClavier", txtSelf_PwdClavier.Text)
        SaveValue("iSelfVeillePC", numSelf_VeillePC.Value)
        SaveValue("bSelfAnnivElv", chkSelf_AnnivElv.Checked)
        SaveValue("bSelfCachePrenomCom", chkSelf_CachePrenomCom.Checked)
        SaveValue("bSelfAfficheMotifOpp", chkSelf_AfficheMotifOpp.Checked)
        SaveValue("bSelfAfficheMessagePerso", chkSelf_AfficheMessagePerso.Checked)
        SaveValue("bSelfNePasAfficherPhoto", chkSelf_NePasAfficherPhoto.Checked)
        SaveValue("bNoSoldeAfficheur", chkSelf_NoSoldeAfficheur.Checked)
        SaveValue("bSemiTempsReel", chkSelf_SemiTempsReel.Checked)
        SaveValue("bSelfTraceTempsTraitement", chkSelf_TraceTempsTraitement.Checked)
        SaveValue("bSelfTicketCJ", chkSelf_TicketCJ.Checked)
        SaveValue("bSelfTicketCom", chkSelf_TicketCom.Checked)
        SaveValue("bSelfTicketElvArg", chkSelf_TicketElvArg.Checked)
        SaveValue("bSelfTicketElvFor", chkSelf_TicketElvFor.Checked)
        SaveValue("bSelfTicketStag", chkSelf_TicketStg.Checked)
        SaveValue("bSelfTicketInconnu", chkSelf_TicketInconnu.Checked)
        SaveValue("bSelfSoucheCJ", chkSelf_SoucheCJ.Checked)
        SaveValue("bSelfSoucheCom", chkSelf_SoucheCom.Checked)
        SaveValue("bSelfSoucheElvArg", chkSelf_SoucheElvArg.Checked)
        SaveValue("bSelfSoucheElvFor", chkSelf_SoucheElvFor.Checked)
        SaveValue("bSelfSoucheStg", chkSelf_SoucheStg.Checked)
        SaveValue("bSelfVerifOpposition", chkSelf_VerifOpposition.Checked)
        SaveValue("bSelfVerifQuota", chkSelf_VerifQuota.Checked)
        SaveValue("bSelfVerifSolde", chkSelf_VerifSolde.Checked)
        SaveValue("bSelfSuppPassageBorne", chkSelf_SuppPassageBorne.Checked)
        SaveValue("bAutoriseSurEncaisEttenteCOM", chkSelf_AutoriseSurEncaisEttenteCOM.Checked)
        SaveValue("bAutoriseSurEncaisEttenteELV", chkSelf_AutoriseSurEncaisEttenteELV.Checked)
        SaveValue("iSelfAfficheB1", numSelf_B1.Value)
        SaveValue("iSelfAfficheB2", numSelf_B2.Value)
        SaveValue("iSelfAfficheSolde", cboSelf_AfficheSolde.Value)
        SaveValue("bSelfAfficheurLCD", chkSelf_ActiverAfficheur.Checked)
        SaveValue("iSelfAfficheurLCDPortCom", numSelf_PortComAfficheur.Value)
        SaveValue("iSelfDureeOuverture", cboSelf_DureeOuverture.Value)
        SaveValue("iSelfImpPortCom", cboSelf_PortComImprimante.Value)
        SaveValue("iSelfAffBrillance", affSelf_Config.BrillanceEnBinaire)
        SaveValue("iSelfAffDuree", affSelf_Config.Duree)
        SaveValue("iSelfAffVeille", affSelf_Config.Veille)
        SaveValue("iSelfBuzDuree", buzSelf_Duree.Duree)
        SaveValue("iSelfImpModel", impSelf_Model.ValueImprimante)
    End Sub

    ''' <summary>
    ''' Chargement du tab "Self avancé" : forçage, simulation de bornes, biométrie.
    ''' </summary>
    Private Sub ChargeTabPageSelfAvance()
        numSelf_BorneCarteOublie.Value = ConfigEVROTEC.Value("iBorneCarteOublie", 1)
        numSelf_BornePreControl.Value = ConfigEVROTEC.Value("iSelfBornePreControl", 0)
        numSelf_BorneRemplacement.Value = ConfigEVROTEC.Value("iSelfBorneRemplacement", 0)
        txtSeuilPreControle.Value = ConfigEVROTEC.Value("iSeuilPreControle", 0)
        chkSelf_IgnoreAutreAnomalie.Checked = ConfigEVROTEC.Value("bSelfIgnoreAutreAnomalie", False)
        chkSelf_IgnoreAnomalieRemote.Checked = ConfigEVROTEC.Value("bSelfIgnoreAnomalieRemote", False)
        optSelf_Forcage.Value = ConfigEVROTEC.Value("iToucheForcageB1", CInt(Keys.F8))

        numSelf_NbBornesSimulables.Value = ConfigEVROTEC.Value("iSelfNbBornesSimulables", NB_BORNES_MAX)
        ActualiserListeSimulationBorne()

        chkSelf_BioSvg.Checked = ConfigEVROTEC.Value("bSelfBioSvg", False)
        txtSelf_BioSvgRepertoire.Text = ConfigEVROTEC.Value("sSelfBioSvgRepertoire", "")
        cboSelf_BioSvgFrequence.Value = ConfigEVROTEC.Value("iSelfBioSvgFrequence", 1)
        chkSelf_BioPropagerMains.Checked = ConfigEVROTEC.Value("bSelfBioPropagerMains", False)
        chkSelf_BioAdapterSeuil.Checked = ConfigEVROTEC.Value("bSelfBioAdapterSeuil", False)
        numSelf_BioAdapterSeuilNbJoursAvecSeuilModifie.Value = ConfigEVROTEC.Value("iSelfBioAdapterSeuilNbJoursAvecSeuilModifie", 0)
        numSelf_BioAdapterSeuilNbJoursSansPassage.Value = ConfigEVROTEC.Value("iSelfBioAdapterSeuilNbJoursSansPassage", 0)
        numSelf_BioAdapterSeuilSeuilClassique.Value = ConfigEVROTEC.Value("iSelfBioAdapterSeuilSeuilClassique", 0)
        numSelf_BioAdapterSeuilSeuilModifie.Value = ConfigEVROTEC.Value("iSelfBioAdapterSeuilSeuilModifie", 0)
        ' Les lecteurs biométriques cochés, relus comme le Self les lit (iSelfBio_Pic<i>, iSelfBio_Checked<i>).
        lstSelf_AdrBio.Items.Clear()
        For i As Integer = 0 To ConfigEVROTEC.Value("iSelfBioPotentiels", 0) - 1
            Dim Adr As Object = ConfigEVROTEC.Value("iSelfBio_Pic" & i.ToString, i)
            lstSelf_AdrBio.Items.Add(New ValueListItem(Adr, "Adresse PIC " & Adr), CBool(ConfigEVROTEC.Value("iSelfBio_Checked" & i.ToString, False)))
        Next

        tabEVROTEC.Tabs("SelfAvance").Tag = True
    End Sub

    Private Sub SauveTabPageSelfAvance()
        SaveValue("iBorneCarteOublie", numSelf_BorneCarteOublie.Value)
        SaveValue("iSelfBornePreControl", numSelf_BornePreControl.Value)
        SaveValue("iSelfBorneRemplacement", numSelf_BorneRemplacement.Value)
        SaveValue("iSeuilPreControle", txtSeuilPreControle.Value)
        SaveValue("bSelfIgnoreAutreAnomalie", chkSelf_IgnoreAutreAnomalie.Checked)
        SaveValue("bSelfIgnoreAnomalieRemote", chkSelf_IgnoreAnomalieRemote.Checked)
        SaveValue("iToucheForcageB1", optSelf_Forcage.Value)

        SaveValue("iSelfNbBornesSimulables", numSelf_NbBornesSimulables.Value)
        If grdSelf_SimulationBorne.DataSource IsNot Nothing Then
            grdSelf_SimulationBorne.UpdateData()
            For Each Row As DataRow In CType(grdSelf_SimulationBorne.DataSource, DataTable).Rows
                SaveValue("iSelfSimulationBorne_" & String.Format("{0:00}", Row("Num_Borne")), Row("BornesSimulees_Num"))
            Next
        End If

        SaveValue("bSelfBioSvg", chkSelf_BioSvg.Checked)
        SaveValue("sSelfBioSvgRepertoire", txtSelf_BioSvgRepertoire.Text)
        SaveValue("iSelfBioSvgFrequence", cboSelf_BioSvgFrequence.Value)
        SaveValue("bSelfBioPropagerMains", chkSelf_BioPropagerMains.Checked)
        SaveValue("bSelfBioAdapterSeuil", chkSelf_BioAdapterSeuil.Checked)
        SaveValue("iSelfBioAdapterSeuilNbJoursAvecSeuilModifie", numSelf_BioAdapterSeuilNbJoursAvecSeuilModifie.Value)
        SaveValue("iSelfBioAdapterSeuilNbJoursSansPassage", numSelf_BioAdapterSeuilNbJoursSansPassage.Value)
        SaveValue("iSelfBioAdapterSeuilSeuilClassique", numSelf_BioAdapterSeuilSeuilClassique.Value)
        SaveValue("iSelfBioAdapterSeuilSeuilModifie", numSelf_BioAdapterSeuilSeuilModifie.Value)
        SaveValue("iSelfBioPotentiels", lstSelf_AdrBio.Items.Count)
        For i As Integer = 0 To lstSelf_AdrBio.Items.Count - 1
            SaveValue("iSelfBio_Pic" & i.ToString, CType(lstSelf_AdrBio.Items(i), ValueListItem).DataValue)
            SaveValue("iSelfBio_Checked" & i.ToString, lstSelf_AdrBio.GetItemChecked(i))
        Next
    End Sub

    ''' <summary>
    ''' Une ligne par borne Self de la configuration PIC : les bornes qu'elle peut simuler (un bit par
    ''' borne dans BornesSimulees_Num, lu par le Self sous iSelfSimulationBorne_NN) et une case par borne.
    ''' </summary>
    Private Sub ActualiserListeSimulationBorne()
        Dim dt As New DataTable
        dt.Columns.Add("Num_Borne", GetType(Integer))
        dt.Columns.Add("BornesSimulees_Num", GetType(Integer))
        For i As Integer = 1 To NB_BORNES_MAX
            dt.Columns.Add("BorneSimulee_" & String.Format("{0:00}", i), GetType(Boolean))
        Next
        For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In GridPic.Rows
            If CStr(Row.Cells("Application").Value & "") = CStr(CInt(VELRELIA.Global.Appli.Self)) AndAlso IsNumeric(Row.Cells("Borne").Value) _
                    AndAlso dt.Select("Num_Borne = " & CInt(Row.Cells("Borne").Value)).Length = 0 Then
                Dim r As DataRow = dt.NewRow
                r("Num_Borne") = CInt(Row.Cells("Borne").Value)
                r("BornesSimulees_Num") = CInt(ConfigEVROTEC.Value("iSelfSimulationBorne_" & String.Format("{0:00}", r("Num_Borne")), 0))
                For i As Integer = 1 To NB_BORNES_MAX
                    r(i + 1) = VELRELIA.Conversion.Convert.IsBitTrue(CInt(r("BornesSimulees_Num")), i)
                Next
                dt.Rows.Add(r)
            End If
        Next
        grdSelf_SimulationBorne.DataSource = dt
        ' Les bornes simulées sont relevées pour l'adresse du serveur affichée.
        lblSelf_SimulationBorneIP.Text = CStr(IIf(optGen_CheminReseau.Checked, txtGen_IpReseau.Text, txtGen_IpLocal.Text))
    End Sub

    ''' <summary>
    ''' Restriction de la navigation Internet du Kiosk aux sites saisis : le Kiosk la lit dans
    ''' bKSKRestrictInternet ; le verrou du navigateur dans Windows n'existe pas ici.
    ''' </summary>
    Private Sub VerrouInternet(ByVal bVerrou As Boolean)
    End Sub

End Class
