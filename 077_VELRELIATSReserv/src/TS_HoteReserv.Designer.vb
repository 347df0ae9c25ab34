Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinToolTip

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_HoteReserv
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ResourceManager As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteReserv))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Liste des tentatives de passage.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Liste des passages avec accès autorisé.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Répète la réservation sélectionnée pour les" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "jours à venir jus" & _
                "qu'à la date de votre choix." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cliquez sur ce bouton pour plus de détails.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Tab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim Tab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPageReservationConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkHoteProfilReservation1 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.grpConfigReserv = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkHoteProfilReservation5 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkHoteProfilReservation2 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkHoteProfilReservation4 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkHoteProfilReservation6 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkHoteProfilReservation3 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.lnkPropagerProfil = New VELRELIA.ControlsLook.TS_LinkPropager
        Me.cmdAccesPermis = New Infragistics.Win.Misc.UltraButton
        Me.imgTitreProfil = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.BoutonsReservationConfiguration = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblTitreReservationConfiguration = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageReservationListe = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkReservPassageRefuse = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkReservPassageValide = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cmdPrintHistoReserv = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cmdRepeter = New Infragistics.Win.Misc.UltraButton
        Me.imgTitreHisto = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.dtReservHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.grdReservationPassage = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreReservationListe = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsReservationPassage = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblTitreReservation = New Infragistics.Win.Misc.UltraLabel
        Me.tabReservation = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.tabSharedReservation = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.imgReservation = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.tabPageReservationConfiguration.SuspendLayout()
        CType(Me.grpConfigReserv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConfigReserv.SuspendLayout()
        Me.tabPageReservationListe.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        CType(Me.tabReservation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabReservation.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPageReservationConfiguration
        '
        Me.tabPageReservationConfiguration.Controls.Add(Me.chkHoteProfilReservation1)
        Me.tabPageReservationConfiguration.Controls.Add(Me.grpConfigReserv)
        Me.tabPageReservationConfiguration.Controls.Add(Me.lnkPropagerProfil)
        Me.tabPageReservationConfiguration.Controls.Add(Me.cmdAccesPermis)
        Me.tabPageReservationConfiguration.Controls.Add(Me.imgTitreProfil)
        Me.tabPageReservationConfiguration.Controls.Add(Me.BoutonsReservationConfiguration)
        Me.tabPageReservationConfiguration.Controls.Add(Me.lblTitreReservationConfiguration)
        Me.tabPageReservationConfiguration.Location = New System.Drawing.Point(2, 21)
        Me.tabPageReservationConfiguration.Name = "tabPageReservationConfiguration"
        Me.tabPageReservationConfiguration.Size = New System.Drawing.Size(573, 485)
        '
        'chkHoteProfilReservation1
        '
        Me.chkHoteProfilReservation1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkHoteProfilReservation1.Location = New System.Drawing.Point(32, 68)
        Me.chkHoteProfilReservation1.Name = "chkHoteProfilReservation1"
        Me.chkHoteProfilReservation1.Size = New System.Drawing.Size(179, 18)
        Me.chkHoteProfilReservation1.TabIndex = 1
        Me.chkHoteProfilReservation1.Text = "Dispensé de réservation"
        '
        'grpConfigReserv
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.grpConfigReserv.Appearance = Appearance1
        Me.grpConfigReserv.Controls.Add(Me.chkHoteProfilReservation5)
        Me.grpConfigReserv.Controls.Add(Me.chkHoteProfilReservation2)
        Me.grpConfigReserv.Controls.Add(Me.chkHoteProfilReservation4)
        Me.grpConfigReserv.Controls.Add(Me.chkHoteProfilReservation6)
        Me.grpConfigReserv.Controls.Add(Me.chkHoteProfilReservation3)
        Appearance10.ForeColor = System.Drawing.Color.Blue
        Appearance10.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpConfigReserv.HeaderAppearance = Appearance10
        Me.grpConfigReserv.Location = New System.Drawing.Point(10, 76)
        Me.grpConfigReserv.Name = "grpConfigReserv"
        Me.grpConfigReserv.Size = New System.Drawing.Size(384, 165)
        Me.grpConfigReserv.TabIndex = 137
        '
        'chkHoteProfilReservation5
        '
        Me.chkHoteProfilReservation5.BackColor = System.Drawing.Color.Transparent
        Me.chkHoteProfilReservation5.Location = New System.Drawing.Point(22, 126)
        Me.chkHoteProfilReservation5.Name = "chkHoteProfilReservation5"
        Me.chkHoteProfilReservation5.Size = New System.Drawing.Size(275, 18)
        Me.chkHoteProfilReservation5.TabIndex = 5
        Me.chkHoteProfilReservation5.Text = "Débiter le repas lors de la réservation"
        Me.chkHoteProfilReservation5.Visible = False
        '
        'chkHoteProfilReservation2
        '
        Me.chkHoteProfilReservation2.BackColor = System.Drawing.Color.Transparent
        Me.chkHoteProfilReservation2.Location = New System.Drawing.Point(22, 30)
        Me.chkHoteProfilReservation2.Name = "chkHoteProfilReservation2"
        Me.chkHoteProfilReservation2.Size = New System.Drawing.Size(296, 18)
        Me.chkHoteProfilReservation2.TabIndex = 1
        Me.chkHoteProfilReservation2.Text = "Doit réserver ses repas à l'Intendance"
        '
        'chkHoteProfilReservation4
        '
        Me.chkHoteProfilReservation4.BackColor = System.Drawing.Color.Transparent
        Me.chkHoteProfilReservation4.Location = New System.Drawing.Point(22, 78)
        Me.chkHoteProfilReservation4.Name = "chkHoteProfilReservation4"
        Me.chkHoteProfilReservation4.Size = New System.Drawing.Size(320, 18)
        Me.chkHoteProfilReservation4.TabIndex = 3
        Me.chkHoteProfilReservation4.Text = "Autorisé à réserver un repas non prévu"
        '
        'chkHoteProfilReservation6
        '
        Me.chkHoteProfilReservation6.BackColor = System.Drawing.Color.Transparent
        Me.chkHoteProfilReservation6.Location = New System.Drawing.Point(22, 102)
        Me.chkHoteProfilReservation6.Name = "chkHoteProfilReservation6"
        Me.chkHoteProfilReservation6.Size = New System.Drawing.Size(306, 18)
        Me.chkHoteProfilReservation6.TabIndex = 4
        Me.chkHoteProfilReservation6.Text = "Autoriser à réserver sur solde insuffisant"
        '
        'chkHoteProfilReservation3
        '
        Me.chkHoteProfilReservation3.BackColor = System.Drawing.Color.Transparent
        Me.chkHoteProfilReservation3.Location = New System.Drawing.Point(22, 54)
        Me.chkHoteProfilReservation3.Name = "chkHoteProfilReservation3"
        Me.chkHoteProfilReservation3.Size = New System.Drawing.Size(350, 18)
        Me.chkHoteProfilReservation3.TabIndex = 2
        Me.chkHoteProfilReservation3.Text = "Autoriser la réservation multiple pour un même repas"
        '
        'lnkPropagerProfil
        '
        Me.lnkPropagerProfil.Location = New System.Drawing.Point(376, 11)
        Me.lnkPropagerProfil.Name = "lnkPropagerProfil"
        Me.lnkPropagerProfil.Size = New System.Drawing.Size(82, 20)
        Me.lnkPropagerProfil.TabIndex = 136
        Me.lnkPropagerProfil.Text = "Propager"
        Me.lnkPropagerProfil.ToolTipText = "Diffuse ce profile vers une sélection d'individus."
        '
        'cmdAccesPermis
        '
        Appearance3.Image = CType(ResourceManager.GetObject("Appearance3.Image"), Object)
        Me.cmdAccesPermis.Appearance = Appearance3
        Me.cmdAccesPermis.Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.cmdAccesPermis.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAccesPermis.Location = New System.Drawing.Point(433, 76)
        Me.cmdAccesPermis.Name = "cmdAccesPermis"
        Me.cmdAccesPermis.Size = New System.Drawing.Size(78, 28)
        Me.cmdAccesPermis.TabIndex = 3
        Me.cmdAccesPermis.Text = "l'accès est-il permis ?"
        '
        'imgTitreProfil
        '
        Me.imgTitreProfil.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreProfil.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitreProfil.Image = CType(ResourceManager.GetObject("imgTitreProfil.Image"), Object)
        Me.imgTitreProfil.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgTitreProfil.Location = New System.Drawing.Point(10, 3)
        Me.imgTitreProfil.Name = "imgTitreProfil"
        Me.imgTitreProfil.Size = New System.Drawing.Size(32, 32)
        Me.imgTitreProfil.TabIndex = 0
        '
        'BoutonsReservationConfiguration
        '
        Me.BoutonsReservationConfiguration.Ajout = False
        Me.BoutonsReservationConfiguration.AjoutEnabled = True
        Me.BoutonsReservationConfiguration.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsReservationConfiguration.Cancel = False
        Me.BoutonsReservationConfiguration.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsReservationConfiguration.Location = New System.Drawing.Point(433, 106)
        Me.BoutonsReservationConfiguration.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsReservationConfiguration.Modification = True
        Me.BoutonsReservationConfiguration.ModificationEnabled = True
        Me.BoutonsReservationConfiguration.Name = "BoutonsReservationConfiguration"
        Me.BoutonsReservationConfiguration.Size = New System.Drawing.Size(83, 98)
        Me.BoutonsReservationConfiguration.Suppression = False
        Me.BoutonsReservationConfiguration.SuppressionEnabled = True
        Me.BoutonsReservationConfiguration.TabIndex = 5
        Me.BoutonsReservationConfiguration.TextAjouter = "Ajouter"
        Me.BoutonsReservationConfiguration.TextAnnuler = "Annuler"
        Me.BoutonsReservationConfiguration.TextModifier = "Modifier"
        Me.BoutonsReservationConfiguration.TextSupprimer = "Supprimer"
        '
        'lblTitreReservationConfiguration
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Appearance2.ForeColor = System.Drawing.Color.Navy
        Appearance2.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreReservationConfiguration.Appearance = Appearance2
        Me.lblTitreReservationConfiguration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreReservationConfiguration.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreReservationConfiguration.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreReservationConfiguration.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreReservationConfiguration.Name = "lblTitreReservationConfiguration"
        Me.lblTitreReservationConfiguration.Size = New System.Drawing.Size(356, 16)
        Me.lblTitreReservationConfiguration.TabIndex = 0
        Me.lblTitreReservationConfiguration.Text = "Profil personnel pour les réservations de repas"
        '
        'tabPageReservationListe
        '
        Me.tabPageReservationListe.Controls.Add(Me.chkReservPassageRefuse)
        Me.tabPageReservationListe.Controls.Add(Me.chkReservPassageValide)
        Me.tabPageReservationListe.Controls.Add(Me.cmdPrintHistoReserv)
        Me.tabPageReservationListe.Controls.Add(Me.cmdRepeter)
        Me.tabPageReservationListe.Controls.Add(Me.imgTitreHisto)
        Me.tabPageReservationListe.Controls.Add(Me.grpPeriode)
        Me.tabPageReservationListe.Controls.Add(Me.grdReservationPassage)
        Me.tabPageReservationListe.Controls.Add(Me.lblTitreReservationListe)
        Me.tabPageReservationListe.Controls.Add(Me.BoutonsReservationPassage)
        Me.tabPageReservationListe.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageReservationListe.Name = "tabPageReservationListe"
        Me.tabPageReservationListe.Size = New System.Drawing.Size(573, 485)
        '
        'chkReservPassageRefuse
        '
        Me.chkReservPassageRefuse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkReservPassageRefuse.BackColor = System.Drawing.Color.Transparent
        Me.chkReservPassageRefuse.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkReservPassageRefuse.Location = New System.Drawing.Point(244, 106)
        Me.chkReservPassageRefuse.Name = "chkReservPassageRefuse"
        Me.chkReservPassageRefuse.Size = New System.Drawing.Size(229, 18)
        Me.chkReservPassageRefuse.TabIndex = 23
        Me.chkReservPassageRefuse.Text = "Afficher les tentatives de passage"
        UltraToolTipInfo5.ToolTipText = "Liste des tentatives de passage."
        Me.ToolTip.SetUltraToolTip(Me.chkReservPassageRefuse, UltraToolTipInfo5)
        '
        'chkReservPassageValide
        '
        Me.chkReservPassageValide.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkReservPassageValide.BackColor = System.Drawing.Color.Transparent
        Me.chkReservPassageValide.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkReservPassageValide.Checked = True
        Me.chkReservPassageValide.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReservPassageValide.Location = New System.Drawing.Point(13, 106)
        Me.chkReservPassageValide.Name = "chkReservPassageValide"
        Me.chkReservPassageValide.Size = New System.Drawing.Size(224, 18)
        Me.chkReservPassageValide.TabIndex = 22
        Me.chkReservPassageValide.Text = "Afficher tous les passages valides"
        UltraToolTipInfo6.ToolTipText = "Liste des passages avec accès autorisé."
        Me.ToolTip.SetUltraToolTip(Me.chkReservPassageValide, UltraToolTipInfo6)
        '
        'cmdPrintHistoReserv
        '
        Me.cmdPrintHistoReserv.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrintHistoReserv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrintHistoReserv.Location = New System.Drawing.Point(482, 252)
        Me.cmdPrintHistoReserv.Name = "cmdPrintHistoReserv"
        Me.cmdPrintHistoReserv.Size = New System.Drawing.Size(78, 33)
        Me.cmdPrintHistoReserv.TabIndex = 21
        '
        'cmdRepeter
        '
        Appearance4.Image = CType(ResourceManager.GetObject("Appearance10.Image"), Object)
        Me.cmdRepeter.Appearance = Appearance4
        Me.cmdRepeter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRepeter.Location = New System.Drawing.Point(482, 207)
        Me.cmdRepeter.Name = "cmdRepeter"
        Me.cmdRepeter.Size = New System.Drawing.Size(78, 28)
        Me.cmdRepeter.TabIndex = 7
        Me.cmdRepeter.Text = "Répéter"
        UltraToolTipInfo7.ToolTipText = "Répète la réservation sélectionnée pour les" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "jours à venir jus" & _
            "qu'à la date de votre choix." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cliquez sur ce bouton pour plus de détails."
        Me.ToolTip.SetUltraToolTip(Me.cmdRepeter, UltraToolTipInfo7)
        '
        'imgTitreHisto
        '
        Me.imgTitreHisto.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreHisto.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitreHisto.Image = CType(ResourceManager.GetObject("imgTitreHisto.Image"), Object)
        Me.imgTitreHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgTitreHisto.Location = New System.Drawing.Point(10, 3)
        Me.imgTitreHisto.Name = "imgTitreHisto"
        Me.imgTitreHisto.Size = New System.Drawing.Size(32, 32)
        Me.imgTitreHisto.TabIndex = 0
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.dtReservHisto)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriode.Location = New System.Drawing.Point(10, 38)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(460, 61)
        Me.grpPeriode.TabIndex = 1
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'dtReservHisto
        '
        Me.dtReservHisto.BackColor = System.Drawing.Color.Transparent
        Me.dtReservHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtReservHisto.HeureVisible = False
        Me.dtReservHisto.Location = New System.Drawing.Point(22, 22)
        Me.dtReservHisto.MonthPeriode = False
        Me.dtReservHisto.Name = "dtReservHisto"
        Me.dtReservHisto.Size = New System.Drawing.Size(399, 37)
        Me.dtReservHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Manuelle
        Me.dtReservHisto.TabIndex = 1
        '
        'grdReservationPassage
        '
        Me.grdReservationPassage.ActiveCell = Nothing
        Me.grdReservationPassage.ActiveRow = Nothing
        Me.grdReservationPassage.AfficheAjoutPanier = False
        Me.grdReservationPassage.AfficheAucuneDonnee = False
        Me.grdReservationPassage.AfficheExpand = False
        Me.grdReservationPassage.AfficheExportExcel = True
        Me.grdReservationPassage.AfficheExportMail = False
        Me.grdReservationPassage.AfficheImprimer = False
        Me.grdReservationPassage.AfficheLigneActive = False
        Me.grdReservationPassage.AfficheNbLigne = True
        Me.grdReservationPassage.AfficheNbSelect = False
        Me.grdReservationPassage.AfficheRecherche = False
        Me.grdReservationPassage.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdReservationPassage.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdReservationPassage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdReservationPassage.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdReservationPassage.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdReservationPassage.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdReservationPassage.ColonneSelect = Nothing
        Me.grdReservationPassage.ColToSearch = Nothing
        Me.grdReservationPassage.ColumnsSortedByValue = CType(ResourceManager.GetObject("grdReservationPassage.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdReservationPassage.CreationFilter = Nothing
        Me.grdReservationPassage.DataErrorCellAppearance = Appearance14
        Me.grdReservationPassage.DataSource = Nothing
        Me.grdReservationPassage.DefaultRowHeight = -1
        Me.grdReservationPassage.ExpandDetail = True
        Me.grdReservationPassage.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdReservationPassage.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdReservationPassage.LigneActive = 0
        Me.grdReservationPassage.Location = New System.Drawing.Point(10, 127)
        Me.grdReservationPassage.MarqueeText = ""
        Me.grdReservationPassage.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.grdReservationPassage.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdReservationPassage.Name = "grdReservationPassage"
        Me.grdReservationPassage.NbSelect = 0
        Me.grdReservationPassage.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdReservationPassage.RowSelectorWidth = 0
        Me.grdReservationPassage.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdReservationPassage.RowSpacingBefore = -1
        Me.grdReservationPassage.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdReservationPassage.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.grdReservationPassage.Size = New System.Drawing.Size(460, 350)
        Me.grdReservationPassage.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdReservationPassage.TabIndex = 2
        Me.grdReservationPassage.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdReservationPassage.ToolTipText = ""
        Me.grdReservationPassage.UnSelectRow = True
        Me.grdReservationPassage.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreReservationListe
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.ForeColor = System.Drawing.Color.Navy
        Appearance5.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreReservationListe.Appearance = Appearance5
        Me.lblTitreReservationListe.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreReservationListe.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreReservationListe.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreReservationListe.Name = "lblTitreReservationListe"
        Me.lblTitreReservationListe.Size = New System.Drawing.Size(208, 16)
        Me.lblTitreReservationListe.TabIndex = 0
        Me.lblTitreReservationListe.Text = "Historique des réservations"
        '
        'BoutonsReservationPassage
        '
        Me.BoutonsReservationPassage.Ajout = True
        Me.BoutonsReservationPassage.AjoutEnabled = True
        Me.BoutonsReservationPassage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BoutonsReservationPassage.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsReservationPassage.Cancel = False
        Me.BoutonsReservationPassage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsReservationPassage.Location = New System.Drawing.Point(482, 100)
        Me.BoutonsReservationPassage.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        Me.BoutonsReservationPassage.Modification = True
        Me.BoutonsReservationPassage.ModificationEnabled = True
        Me.BoutonsReservationPassage.Name = "BoutonsReservationPassage"
        Me.BoutonsReservationPassage.Size = New System.Drawing.Size(78, 97)
        Me.BoutonsReservationPassage.Suppression = True
        Me.BoutonsReservationPassage.SuppressionEnabled = True
        Me.BoutonsReservationPassage.TabIndex = 3
        Me.BoutonsReservationPassage.TextAjouter = "Ajouter"
        Me.BoutonsReservationPassage.TextAnnuler = "Annuler"
        Me.BoutonsReservationPassage.TextModifier = "Modifier"
        Me.BoutonsReservationPassage.TextSupprimer = "Supprimer"
        '
        'lblTitreReservation
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.ForeColor = System.Drawing.Color.MediumBlue
        Appearance6.ForeColorDisabled = System.Drawing.Color.MediumBlue
        Me.lblTitreReservation.Appearance = Appearance6
        Me.lblTitreReservation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreReservation.Font = New System.Drawing.Font("Trebuchet MS", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreReservation.Location = New System.Drawing.Point(70, 10)
        Me.lblTitreReservation.Name = "lblTitreReservation"
        Me.lblTitreReservation.Size = New System.Drawing.Size(240, 24)
        Me.lblTitreReservation.TabIndex = 0
        Me.lblTitreReservation.Text = "Réservations de repas"
        '
        'tabReservation
        '
        Appearance7.BackColor = System.Drawing.Color.BlanchedAlmond
        Appearance7.BackColor2 = System.Drawing.Color.LightSalmon
        Appearance7.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.tabReservation.ActiveTabAppearance = Appearance7
        Me.tabReservation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance8.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Me.tabReservation.Appearance = Appearance8
        Appearance9.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabReservation.ClientAreaAppearance = Appearance9
        Me.tabReservation.Controls.Add(Me.tabSharedReservation)
        Me.tabReservation.Controls.Add(Me.tabPageReservationConfiguration)
        Me.tabReservation.Controls.Add(Me.tabPageReservationListe)
        Me.tabReservation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabReservation.InterTabSpacing = New Infragistics.Win.DefaultableInteger(-8)
        Me.tabReservation.Location = New System.Drawing.Point(1, 45)
        Me.tabReservation.MinTabWidth = 95
        Me.tabReservation.Name = "tabReservation"
        Me.tabReservation.SharedControlsPage = Me.tabSharedReservation
        Me.tabReservation.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabReservation.Size = New System.Drawing.Size(577, 508)
        Appearance11.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabReservation.TabHeaderAreaAppearance = Appearance11
        Me.tabReservation.TabIndex = 1
        Tab4.Key = "Configuration"
        Tab4.TabPage = Me.tabPageReservationConfiguration
        Tab4.Text = "Profil"
        Tab4.ToolTipText = "Profil de configuration des droits pour la Réservation de repas"
        Tab5.Key = "Historique"
        Tab5.TabPage = Me.tabPageReservationListe
        Tab5.Text = "Historique"
        Tab5.ToolTipText = "Historique des Réservations de repas"
        Me.tabReservation.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab4, Tab5})
        Me.tabReservation.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.tabReservation.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'tabSharedReservation
        '
        Me.tabSharedReservation.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabSharedReservation.Name = "tabSharedReservation"
        Me.tabSharedReservation.Size = New System.Drawing.Size(573, 485)
        '
        'imgReservation
        '
        Me.imgReservation.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgReservation.Image = CType(ResourceManager.GetObject("imgReservation.Image"), Object)
        Me.imgReservation.Location = New System.Drawing.Point(20, 5)
        Me.imgReservation.Name = "imgReservation"
        Me.imgReservation.Size = New System.Drawing.Size(32, 32)
        Me.imgReservation.TabIndex = 0
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 20000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 200
        '
        'TS_HoteReserv
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.lblTitreReservation)
        Me.Controls.Add(Me.tabReservation)
        Me.Controls.Add(Me.imgReservation)
        Me.Name = "TS_HoteReserv"
        Me.Size = New System.Drawing.Size(579, 550)
        Me.tabPageReservationConfiguration.ResumeLayout(False)
        CType(Me.grpConfigReserv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConfigReserv.ResumeLayout(False)
        Me.tabPageReservationListe.ResumeLayout(False)
        Me.grpPeriode.ResumeLayout(False)
        CType(Me.tabReservation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabReservation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents cmdRepeter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lnkPropagerProfil As VELRELIA.ControlsLook.TS_LinkPropager
    Friend WithEvents grpConfigReserv As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdPrintHistoReserv As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents imgTitreProfil As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgTitreHisto As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdAccesPermis As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitreReservation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabReservation As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabPageReservationConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BoutonsReservationConfiguration As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreReservationConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkHoteProfilReservation1 As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents chkHoteProfilReservation5 As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents chkHoteProfilReservation4 As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents chkHoteProfilReservation3 As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents chkHoteProfilReservation6 As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents chkHoteProfilReservation2 As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents tabPageReservationListe As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dtReservHisto As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grdReservationPassage As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreReservationListe As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsReservationPassage As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents imgReservation As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents tabSharedReservation As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents chkReservPassageRefuse As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkReservPassageValide As Infragistics.Win.UltraWinEditors.UltraCheckEditor

End Class
