' Loads the settings of several configuration tab pages into their controls and writes them back,
' and fills two checked lists. Each ChargeTabPage method reads keys from Variables.ConfigEVROTEC,
' passing a per-key default, and sets its tab's Tag to True once the page is filled. The matching
' SauveTabPage method sends the same controls back through SaveValue under the same key names.
' SelectListeAdrBio rebuilds the address list from the GridPic rows and keeps earlier checks.
' ActualiserListeAppliCompte lists active applications and unassigned accounts, then restores
' their checks from a comma-separated setting.
Imports VELRELIA.Affichage
Imports VELRELIA.[Global]

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds lstSelf_AdrBio from the rows of GridPic. Items that were checked before the rebuild
    ''' come back checked when a row still carries the same address.
    ''' </summary>
    Private Sub SelectListeAdrBio()

        ' Shows the loading cursor while the grid is walked. The arrow cursor is restored once the
        ' loop is done.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Chargement)

        ' The checked values must be captured before the list is cleared, because clearing loses
        ' the check state. Each value is wrapped in asterisks so a later Contains test matches
        ' whole values only. For example, checked 3 and 12 give "*3**12*". That string contains
        ' "*3*" but not "*1*", so address 1 is not taken as checked because of 12.
        Dim sChamp$ = ""
        For Each Champ As Infragistics.Win.ValueListItem In lstSelf_AdrBio.CheckedItems
            sChamp &= "*" & Champ.DataValue & "*"
        Next

        lstSelf_AdrBio.Items.Clear()

        ' On rempli maintenant avec les valeurs
        For Each rGrille As Infragistics.Win.UltraWinGrid.UltraGridRow In GridPic.Rows
            ' Any exception while reading a row skips that row only, and the loop moves on to the
            ' next one.
            Try
                Dim blnSelect As Boolean = False
                ' Rows of type CBDEPIL, CBRS232, CBAFF, CBTOT and CBTTL are left out. BLUETOOTH,
                ' CBHYBRIDE and every other type value are listed.
                Select Case rGrille.Cells("Type").Value
                    Case VELRELIA.GridPIC.GridPic.TypePeriph.CBDEPIL : blnSelect = False
                    Case VELRELIA.GridPIC.GridPic.TypePeriph.BLUETOOTH : blnSelect = True
                    Case VELRELIA.GridPIC.GridPic.TypePeriph.CBRS232 : blnSelect = False
                    Case VELRELIA.GridPIC.GridPic.TypePeriph.CBAFF : blnSelect = False
                    Case VELRELIA.GridPIC.GridPic.TypePeriph.CBTOT : blnSelect = False
                    Case VELRELIA.GridPIC.GridPic.TypePeriph.CBTTL : blnSelect = False
                    Case VELRELIA.GridPIC.GridPic.TypePeriph.CBHYBRIDE : blnSelect = True
                    Case Else : blnSelect = True
                End Select
                If blnSelect Then
                    ' The AdressePic cell gives both the item value and its label. For example,
                    ' address 5 gives the text "Adresse PIC 5", checked if "*5*" was in the
                    ' captured string. Two rows with the same address each add an item, and both
                    ' get the same check state.
                    Dim Champ As New Infragistics.Win.ValueListItem(rGrille.Cells("AdressePic").Value, "Adresse PIC " & rGrille.Cells("AdressePic").Value)
                    lstSelf_AdrBio.Items.Add(Champ, sChamp.Contains("*" & Champ.DataValue & "*"))
                End If
            Catch ex As Exception
            End Try
        Next

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Fleche)

    End Sub

    ''' <summary>
    ''' Fills the Cafeteria page controls from the stored configuration. The second argument of each
    ''' Value call is that key's default, for example True for bCFTAfficheMotifOpp and bCafetLogin.
    ''' SauveTabPageCafeteria must use exactly the same key names.
    ''' </summary>
    Private Sub ChargeTabPageCafeteria()
        chkCFT_LecteurRS232.Checked = Variables.ConfigEVROTEC.Value("bCFTLecteurRS232", False)
        txtCFT_BorneRS232.Value = Variables.ConfigEVROTEC.Value("iCFTBorneRS232", 1)
        chkCFT_ActiverAfficheur.Checked = Variables.ConfigEVROTEC.Value("bCFTActiverAfficheur", False)
        chkCFT_ActiverTiroir.Checked = Variables.ConfigEVROTEC.Value("bCFTActiverTiroir", False)
        chkCFT_CachePrenomCom.Checked = Variables.ConfigEVROTEC.Value("bCFTCachePrenomCom", False)
        chkCFT_AfficheMotifOpp.Checked = Variables.ConfigEVROTEC.Value("bCFTAfficheMotifOpp", True)
        chkCFT_OpenAutoTiroir.Checked = Variables.ConfigEVROTEC.Value("bCFTOpenAutoTiroir", False)
        chkCFT_SansLecteur.Checked = Variables.ConfigEVROTEC.Value("bCFTSansLecteur", False)
        chkCFT_TicketAuto.Checked = Variables.ConfigEVROTEC.Value("bCFTTicketAuto", False)
        chkCFT_TicketDouble.Checked = Variables.ConfigEVROTEC.Value("bCFTTicketDouble", False)
        chkCFT_TicketPourForfait.Checked = Variables.ConfigEVROTEC.Value("bCFTTicketPourForfait", False)
        chkCFT_TicketInconnu.Checked = Variables.ConfigEVROTEC.Value("bCFTTicketInconnu", False)
        chkCFT_ClavierVisuel.Checked = Variables.ConfigEVROTEC.Value("bCFTClavierVisuel", False)
        chkCFT_AutoStart.Checked = Variables.ConfigEVROTEC.Value("bCFTAutoStart", False)
        chkCFT_Login.Checked = Variables.ConfigEVROTEC.Value("bCafetLogin", True)

        chkCFT_DelPassageSelf.Checked = Variables.ConfigEVROTEC.Value("bCFTDelPassageSelf", False) ' Delai Passage pour carte bloquée en self-service
        chkCFT_AfficherEnPoints.Checked = Variables.ConfigEVROTEC.Value("bCFTAfficherEnPoints", False)
        chkCFT_PtStdSelf.Checked = Variables.ConfigEVROTEC.Value("bCFTPtStdSelf", False)
        spnCFT_PtStdSelfBorne.Value = Variables.ConfigEVROTEC.Value("iCFTPtStdSelfBorne", 1)
        ' The panel's enabled state follows the checkbox only at this point. Here it is set once
        ' from the loaded value.
        pnlCFT_PtStdSelf.Enabled = chkCFT_PtStdSelf.Checked

        chkCFT_AfficheMessagePerso.Checked = Variables.ConfigEVROTEC.Value("bCFTAfficheMessagePerso", True)
        chkCFT_NePasAfficherPhoto.Checked = Variables.ConfigEVROTEC.Value("bCFTNePasAfficherPhoto", False)
        optCFT_Mode.Value = Variables.ConfigEVROTEC.Value("iCFTModeFonctionnement", 0)
        ' Both port selectors go through InitPortCOMValue rather than a direct assignment, each
        ' with a stored default of 1.
        InitPortCOMValue(cboCFT_PortComAfficheur, Variables.ConfigEVROTEC.Value("iCFTAffClientPortCom", 1))
        InitPortCOMValue(cboCFT_PortComImprimante, Variables.ConfigEVROTEC.Value("iCFTImpPortCom", 1))
        ' No default is passed for the keyboard password key, unlike every other key on this page.
        txtCFT_PwdClavier.Text = Variables.ConfigEVROTEC.Value("sCFTPwdClavier")
        ' The checkbox shows the opposite of the stored bCFTUseF3 flag. A missing or False value
        ' shows the box checked. The save path negates it again, so both negations must change
        ' together.
        chkCFT_UseF3.Checked = Not Variables.ConfigEVROTEC.Value("bCFTUseF3", False)


        affCFT_Config.Duree = Variables.ConfigEVROTEC.Value("iCFTAffDuree", 0)
        ' The brightness is read as a binary string with default "001", while the duration and
        ' standby values are numbers with default 0.
        affCFT_Config.BrillanceEnBinaire = Variables.ConfigEVROTEC.Value("iCFTAffBrillance", "001")
        affCFT_Config.Veille = Variables.ConfigEVROTEC.Value("iCFTAffVeille", 0)

        ' The buzzer duration defaults to 500 here, as on every other tab page in this class.
        buzCFT_Duree.Duree = Variables.ConfigEVROTEC.Value("iCFTBuzDuree", 500)

        impCFT_Model.ValueImprimante = Variables.ConfigEVROTEC.Value("iCFTImpModel", 0)

        tabEVROTEC.Tabs.Item("Cafeteria").Tag = True

    End Sub

    ''' <summary>
    ''' Writes every Cafeteria control back under the key it was loaded from. A key renamed on one
    ''' side only would save under one name and load from another.
    ''' </summary>
    Private Sub SauveTabPageCafeteria()
        SaveValue("bCFTLecteurRS232", chkCFT_LecteurRS232.Checked)
        SaveValue("iCFTBorneRS232", txtCFT_BorneRS232.Value)
        SaveValue("bCFTActiverAfficheur", chkCFT_ActiverAfficheur.Checked)
        SaveValue("bCFTActiverTiroir", chkCFT_ActiverTiroir.Checked)
        SaveValue("bCFTCachePrenomCom", chkCFT_CachePrenomCom.Checked)
        SaveValue("bCFTAfficheMotifOpp", chkCFT_AfficheMotifOpp.Checked)
        SaveValue("bCFTOpenAutoTiroir", chkCFT_OpenAutoTiroir.Checked)
        SaveValue("bCFTSansLecteur", chkCFT_SansLecteur.Checked)
        SaveValue("bCFTTicketAuto", chkCFT_TicketAuto.Checked)
        SaveValue("bCFTTicketDouble", chkCFT_TicketDouble.Checked)
        SaveValue("bCFTTicketPourForfait", chkCFT_TicketPourForfait.Checked)
        SaveValue("bCFTTicketInconnu", chkCFT_TicketInconnu.Checked)
        SaveValue("bCFTAutoStart", chkCFT_AutoStart.Checked)
        SaveValue("bCafetLogin", chkCFT_Login.Checked)
        SaveValue("bCFTDelPassageSelf", chkCFT_DelPassageSelf.Checked)
        SaveValue("bCFTAfficherEnPoints", chkCFT_AfficherEnPoints.Checked)
        SaveValue("bCFTPtStdSelf", chkCFT_PtStdSelf.Checked)
        ' The spinner value is passed as a string, while the other controls pass their values as
        ' they are.
        SaveValue("iCFTPtStdSelfBorne", spnCFT_PtStdSelfBorne.Value.ToString())
        SaveValue("bCFTAfficheMessagePerso", chkCFT_AfficheMessagePerso.Checked)
        SaveValue("bCFTNePasAfficherPhoto", chkCFT_NePasAfficherPhoto.Checked)
        SaveValue("bCFTClavierVisuel", chkCFT_ClavierVisuel.Checked)
        ' Negates the checkbox back, so a checked box stores False and matches the inversion done
        ' on load.
        SaveValue("bCFTUseF3", Not chkCFT_UseF3.Checked)

        ' The option set, the two port selectors and the password are saved as their raw control
        ' values.
        SaveValue("iCFTModeFonctionnement", optCFT_Mode.Value)
        SaveValue("iCFTAffClientPortCom", cboCFT_PortComAfficheur.Value)
        SaveValue("iCFTImpPortCom", cboCFT_PortComImprimante.Value)
        SaveValue("sCFTPwdClavier", txtCFT_PwdClavier.Text)
        SaveValue("iCFTAffBrillance", affCFT_Config.BrillanceEnBinaire)
        SaveValue("iCFTAffDuree", affCFT_Config.Duree)
        SaveValue("iCFTAffVeille", affCFT_Config.Veille)
        SaveValue("iCFTBuzDuree", buzCFT_Duree.Duree)
        SaveValue("iCFTImpModel", impCFT_Model.ValueImprimante)
    End Sub


    ''' <summary>
    ''' Loads the Reservation page: the stub and ticket options per category, the balance display
    ''' choice, the self-service option, then the display, buzzer and printer settings with the same
    ''' defaults as the other pages.
    ''' </summary>
    Private Sub ChargeTabPageReservation()
        chkRSV_SoucheCJ.Checked = Variables.ConfigEVROTEC.Value("bRSVSoucheCJ", False)
        chkRSV_SoucheCom.Checked = Variables.ConfigEVROTEC.Value("bRSVSoucheCom", False)
        chkRSV_SoucheElvArg.Checked = Variables.ConfigEVROTEC.Value("bRSVSoucheElvArg", False)
        chkRSV_SoucheElvFor.Checked = Variables.ConfigEVROTEC.Value("bRSVSoucheElvFor", False)
        chkRSV_SoucheStag.Checked = Variables.ConfigEVROTEC.Value("bRSVSoucheStag", False)
        chkRSV_TicketCJ.Checked = Variables.ConfigEVROTEC.Value("bRSVTicketCJ", False)
        chkRSV_TicketCom.Checked = Variables.ConfigEVROTEC.Value("bRSVTicketCom", False)
        chkRSV_TicketElvArg.Checked = Variables.ConfigEVROTEC.Value("bRSVTicketElvArg", False)
        chkRSV_TicketElvFor.Checked = Variables.ConfigEVROTEC.Value("bRSVTicketElvFor", False)
        chkRSV_TicketStag.Checked = Variables.ConfigEVROTEC.Value("bRSVTicketStag", False)
        cboRSV_AfficheSolde.Value = Variables.ConfigEVROTEC.Value("iRSVAfficheSolde", 0)
        chkRSV_PasReservSelf.Checked = Variables.ConfigEVROTEC.Value("bRSVPasReservSelf", False)
        affRSV_Config.Duree = Variables.ConfigEVROTEC.Value("iRSVAffDuree", 0)
        affRSV_Config.BrillanceEnBinaire = Variables.ConfigEVROTEC.Value("iRSVAffBrillance", "001")
        affRSV_Config.Veille = Variables.ConfigEVROTEC.Value("iRSVAffVeille", 0)
        buzRSV_Duree.Duree = Variables.ConfigEVROTEC.Value("iRSVBuzDuree", 500)
        impRSV_Model.ValueImprimante = Variables.ConfigEVROTEC.Value("iRSVImpModel", 0)

        ' Sets the tab's Tag to True once every control on the page has been filled, as each
        ' ChargeTabPage method does for its own tab.
        tabEVROTEC.Tabs.Item("Reservation").Tag = True

    End Sub

    ''' <summary>
    ''' Saves the Reservation page under the same keys ChargeTabPageReservation reads.
    ''' </summary>
    Private Sub SauveTabPageReservation()
        SaveValue("bRSVSoucheCJ", chkRSV_SoucheCJ.Checked)
        SaveValue("bRSVSoucheCom", chkRSV_SoucheCom.Checked)
        SaveValue("bRSVSoucheElvArg", chkRSV_SoucheElvArg.Checked)
        SaveValue("bRSVSoucheElvFor", chkRSV_SoucheElvFor.Checked)
        SaveValue("bRSVSoucheStag", chkRSV_SoucheStag.Checked)
        SaveValue("bRSVTicketCJ", chkRSV_TicketCJ.Checked)
        SaveValue("bRSVTicketCom", chkRSV_TicketCom.Checked)
        SaveValue("bRSVTicketElvArg", chkRSV_TicketElvArg.Checked)
        SaveValue("bRSVTicketElvFor", chkRSV_TicketElvFor.Checked)
        SaveValue("bRSVTicketStag", chkRSV_TicketStag.Checked)
        SaveValue("iRSVAfficheSolde", cboRSV_AfficheSolde.Value)
        SaveValue("bRSVPasReservSelf", chkRSV_PasReservSelf.Checked)
        SaveValue("iRSVAffBrillance", affRSV_Config.BrillanceEnBinaire)
        SaveValue("iRSVAffDuree", affRSV_Config.Duree)
        SaveValue("iRSVAffVeille", affRSV_Config.Veille)
        SaveValue("iRSVBuzDuree", buzRSV_Duree.Duree)
        SaveValue("iRSVImpModel", impRSV_Model.ValueImprimante)
    End Sub

    ''' <summary>
    ''' Loads the Retard page. The two ticket options for bRTDTicketProf and bRTDTicketEleve default
    ''' to True, while the one for bRTDTicketCommensaux defaults to False.
    ''' </summary>
    Private Sub ChargeTabPageRetard()
        chkRTD_TicketProf.Checked = Variables.ConfigEVROTEC.Value("bRTDTicketProf", True)
        chkRTD_TicketEleve.Checked = Variables.ConfigEVROTEC.Value("bRTDTicketEleve", True)
        chkRTD_TicketCommensaux.Checked = Variables.ConfigEVROTEC.Value("bRTDTicketCommensaux", False)
        affRTD_Config.Duree = Variables.ConfigEVROTEC.Value("iRTDAffDuree", 0)
        affRTD_Config.BrillanceEnBinaire = Variables.ConfigEVROTEC.Value("iRTDAffBrillance", "001")
        affRTD_Config.Veille = Variables.ConfigEVROTEC.Value("iRTDAffVeille", 0)
        buzRTD_Duree.Duree = Variables.ConfigEVROTEC.Value("iRTDBuzDuree", 500)
        impRTD_Model.ValueImprimante = Variables.ConfigEVROTEC.Value("iRTDImpModel", 0)

        tabEVROTEC.Tabs.Item("Retard").Tag = True

    End Sub

    ''' <summary>
    ''' Saves the Retard ticket options, then the display, buzzer and printer settings, under the
    ''' keys used on load.
    ''' </summary>
    Private Sub SauveTabPageRetard()
        SaveValue("bRTDTicketProf", chkRTD_TicketProf.Checked)
        SaveValue("bRTDTicketEleve", chkRTD_TicketEleve.Checked)
        SaveValue("bRTDTicketCommensaux", chkRTD_TicketCommensaux.Checked)

        SaveValue("iRTDAffBrillance", affRTD_Config.BrillanceEnBinaire)
        SaveValue("iRTDAffDuree", affRTD_Config.Duree)
        SaveValue("iRTDAffVeille", affRTD_Config.Veille)
        SaveValue("iRTDBuzDuree", buzRTD_Duree.Duree)
        SaveValue("iRTDImpModel", impRTD_Model.ValueImprimante)
    End Sub

    ''' <summary>
    ''' Loads the Acces page. The pass-back number defaults to 0, the opening-duration combo to 2,
    ''' and the personal message option to True.
    ''' </summary>
    Private Sub ChargeTabPageAcces()
        chkACC_UseRelaisRC3.Checked = Variables.ConfigEVROTEC.Value("bACCUseRelaisRC3", False)
        chkACC_UseOuverturePermanente.Checked = Variables.ConfigEVROTEC.Value("bACCUseOuverturePermanente", False)
        numACC_PassBack.Value = Variables.ConfigEVROTEC.Value("iACCPassBack", 0)
        chkACC_AfficheMessagePerso.Checked = Variables.ConfigEVROTEC.Value("bACCAfficheMessagePerso", True)
        cboACC_DureeOuverture.Value = Variables.ConfigEVROTEC.Value("iACCDureeOuverture", 2)
        affACC_Config.Duree = Variables.ConfigEVROTEC.Value("iACCAffDuree", 0)
        affACC_Config.BrillanceEnBinaire = Variables.ConfigEVROTEC.Value("iACCAffBrillance", "001")
        affACC_Config.Veille = Variables.ConfigEVROTEC.Value("iACCAffVeille", 0)
        buzACC_Duree.Duree = Variables.ConfigEVROTEC.Value("iACCBuzDuree", 500)
        impACC_Model.ValueImprimante = Variables.ConfigEVROTEC.Value("iACCImpModel", 0)

        tabEVROTEC.Tabs.Item("Acces").Tag = True

    End Sub

    ''' <summary>
    ''' Saves the Acces page. The numeric and combo values are stored as the controls return them.
    ''' </summary>
    Private Sub SauveTabPageAcces()
        SaveValue("bACCUseRelaisRC3", chkACC_UseRelaisRC3.Checked)
        SaveValue("bACCUseOuverturePermanente", chkACC_UseOuverturePermanente.Checked)
        SaveValue("iACCPassBack", numACC_PassBack.Value)
        SaveValue("bACCAfficheMessagePerso", chkACC_AfficheMessagePerso.Checked)
        SaveValue("iACCDureeOuverture", cboACC_DureeOuverture.Value)
        SaveValue("iACCAffBrillance", affACC_Config.BrillanceEnBinaire)
        SaveValue("iACCAffDuree", affACC_Config.Duree)
        SaveValue("iACCAffVeille", affACC_Config.Veille)
        SaveValue("iACCBuzDuree", buzACC_Duree.Duree)
        SaveValue("iACCImpModel", impACC_Model.ValueImprimante)
    End Sub

    ''' <summary>
    ''' Loads the Photocopie page. Each of the three pulse-count fields defaults to 1.
    ''' </summary>
    Private Sub ChargeTabPagePhotocopie()
        affCPY_Config.Duree = Variables.ConfigEVROTEC.Value("iCPYAffDuree", 0)
        affCPY_Config.BrillanceEnBinaire = Variables.ConfigEVROTEC.Value("iCPYAffBrillance", "001")
        affCPY_Config.Veille = Variables.ConfigEVROTEC.Value("iCPYAffVeille", 0)
        cboCPY_AfficheSolde.Value = Variables.ConfigEVROTEC.Value("iCPYAfficheSolde", 0)
        chkCPYConvertirImpulsionsEnA4.Checked = Variables.ConfigEVROTEC.Value("bCPYConvertirImpulsionsEnA4", False)
        numCPYNbImpulsionsA4PourA3.Value = Variables.ConfigEVROTEC.Value("iCPYNbImpulsionsA4PourA3", 1)
        numCPYNbImpulsionsA4PourA4_Couleur.Value = Variables.ConfigEVROTEC.Value("iCPYNbImpulsionsA4PourA4_Couleur", 1)
        numCPYNbImpulsionsA4PourA3_Couleur.Value = Variables.ConfigEVROTEC.Value("iCPYNbImpulsionsA4PourA3_Couleur", 1)

        buzCPY_Duree.Duree = Variables.ConfigEVROTEC.Value("iCPYBuzDuree", 500)

        impCPY_Model.ValueImprimante = Variables.ConfigEVROTEC.Value("iCPYImpModel", 0)

        tabEVROTEC.Tabs.Item("Photocopie").Tag = True

    End Sub

    ''' <summary>
    ''' Saves the Photocopie page: display, balance choice, pulse conversion flag and counts, buzzer
    ''' and printer model.
    ''' </summary>
    Private Sub SauveTabPagePhotocopie()
        SaveValue("iCPYAffBrillance", affCPY_Config.BrillanceEnBinaire)
        SaveValue("iCPYAffDuree", affCPY_Config.Duree)
        SaveValue("iCPYAffVeille", affCPY_Config.Veille)
        SaveValue("iCPYAfficheSolde", cboCPY_AfficheSolde.Value)
        SaveValue("bCPYConvertirImpulsionsEnA4", chkCPYConvertirImpulsionsEnA4.Checked)
        SaveValue("iCPYNbImpulsionsA4PourA3", numCPYNbImpulsionsA4PourA3.Value)
        SaveValue("iCPYNbImpulsionsA4PourA4_Couleur", numCPYNbImpulsionsA4PourA4_Couleur.Value)
        SaveValue("iCPYNbImpulsionsA4PourA3_Couleur", numCPYNbImpulsionsA4PourA3_Couleur.Value)
        SaveValue("iCPYBuzDuree", buzCPY_Duree.Duree)
        SaveValue("iCPYImpModel", impCPY_Model.ValueImprimante)
    End Sub

    ''' <summary>
    ''' Loads the Consultation page, whose keys use the CLT prefix rather than the page name.
    ''' </summary>
    Private Sub ChargeTabPageConsultation()
        cboConsult_AfficheSolde.Value = Variables.ConfigEVROTEC.Value("iCLTAfficheSolde", 0)
        affConsult_Config.Duree = Variables.ConfigEVROTEC.Value("iCLTAffDuree", 0)
        affConsult_Config.BrillanceEnBinaire = Variables.ConfigEVROTEC.Value("iCLTAffBrillance", "001")
        affConsult_Config.Veille = Variables.ConfigEVROTEC.Value("iCLTAffVeille", 0)
        buzConsult_Duree.Duree = Variables.ConfigEVROTEC.Value("iCLTBuzDuree", 500)
        impConsult_Model.ValueImprimante = Variables.ConfigEVROTEC.Value("iCLTImpModel", 0)

        tabEVROTEC.Tabs.Item("Consultation").Tag = True
    End Sub

    ''' <summary>
    ''' Saves the Consultation page under the CLT keys read by ChargeTabPageConsultation.
    ''' </summary>
    Private Sub SauveTabPageConsultation()
        SaveValue("iCLTAfficheSolde", cboConsult_AfficheSolde.Value)
        SaveValue("iCLTAffBrillance", affConsult_Config.BrillanceEnBinaire)
        SaveValue("iCLTAffDuree", affConsult_Config.Duree)
        SaveValue("iCLTAffVeille", affConsult_Config.Veille)
        SaveValue("iCLTBuzDuree", buzConsult_Duree.Duree)
        SaveValue("iCLTImpModel", impConsult_Model.ValueImprimante)
    End Sub

    ''' <summary>
    ''' Fills lstKSK_AppliCompte, where positive values are application ids and negative values are
    ''' account ids, so the two kinds never share a value. It then checks the items named in
    ''' sListeAppliCompte, or in the stored setting when the argument is omitted.
    ''' </summary>
    Private Sub ActualiserListeAppliCompte(Optional sListeAppliCompte As String = Nothing)

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Chargement)
        Try
            ' The list is emptied first, so each call rebuilds it rather than adding to it.
            lstKSK_AppliCompte.Items.Clear()

            ' When PreparerConnexionBDD returns True, parameters and applications are initialised
            ' again before Variables.ListAppli is read. If InitParametre fails, the method returns
            ' with the list still empty.
            If PreparerConnexionBDD() Then
                If Not GlobalInit.InitParametre() Then Exit Sub
                GlobalInit.InitAppli()
            End If

            For Each Appli As Infragistics.Win.ValueListItem In Variables.ListAppliTarif.ValueListItems
                ' Each tariff entry's value is used as an index into Variables.ListAppli, and only
                ' active applications are added, all unchecked.
                If Variables.ListAppli(CInt(Appli.DataValue)).IsActivate Then
                    Dim appli1 As New Infragistics.Win.ValueListItem()
                    appli1.DataValue = Appli.DataValue
                    appli1.DisplayText = Appli.DisplayText
                    lstKSK_AppliCompte.Items.Add(appli1, False)
                End If
            Next
            ' Application 11 is added on its own, after the tariff entries, with a fixed label and
            ' only if it is active.
            If Variables.ListAppli(11).IsActivate Then
                ' Forfait Cantine/Hébergement (11)
                Dim appli1 As New Infragistics.Win.ValueListItem()
                appli1.DataValue = 11
                appli1.DisplayText = "Forfait Cantine/Héberg."
                lstKSK_AppliCompte.Items.Add(appli1, False)
            End If

            Dim dt As New DataTable()
            Dim ds As New DataSet()

            Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Chargement)

            ' Selects accounts whose Compte_Cpt_Affect starts with 4 and that have no joined
            ' assignment row, or whose joined row has both Appli_Id and CptAffect_Application
            ' null. DISTINCT removes repeats produced by the join, and the rows come back sorted
            ' by label.
            Dim Select1 = " SELECT DISTINCT TSC_Compte.Compte_Id, Compte_Lib"
            Select1 &= " FROM TSC_Compte"
            Select1 &= "   LEFT JOIN TSC_Cptaffect ON TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id"
            Select1 &= " WHERE Compte_Cpt_Affect like '4%'"
            Select1 &= "   AND Appli_Id Is Null AND CptAffect_Application Is Null"
            Select1 &= " ORDER BY Compte_Lib"
            ' If the query fails, the method returns with only the applications in the list and no
            ' checks restored.
            If Not Variables.BDD.ExecuteSelect(Select1, "Liste", ds) Then Exit Sub

            For Each rAppli As DataRow In ds.Tables(0).Rows
                Dim appli1 As New Infragistics.Win.ValueListItem()
                ' The account id is negated so it cannot collide with an application id. For
                ' example, account 7 is stored as -7.
                appli1.DataValue = -CInt(rAppli.Item("Compte_Id"))
                appli1.DisplayText = rAppli.Item("Compte_Lib").ToString
                lstKSK_AppliCompte.Items.Add(appli1, False)
            Next

            ' A string compared with = Nothing is also true when it is empty. Without a caller
            ' value, the stored list is used, defaulting to "1,11", which selects application 1
            ' and the item with value 11.
            If sListeAppliCompte = Nothing Then sListeAppliCompte = Variables.ConfigEVROTEC.Value("sKSK_AppliCompte", (1) & "," & (11))
            ' The checks are applied only after every application and account item exists, so any
            ' listed value can find its item.
            SetListeAppliCompteCoches(sListeAppliCompte)

        Catch ex As Exception
            ' On any error the list is cleared completely rather than left partly filled, and the
            ' message is shown to the user.
            lstKSK_AppliCompte.Items.Clear()
            MessageBox.Show("Erreur lors du remplissage du tableau des comptes sur lesquels encaisser." & vbNewLine & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Fleche)

    End Sub

End Class
