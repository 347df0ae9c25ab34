<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecapInstall
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRecapInstall))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tabPageGeneral = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpAdministrationServeur = New System.Windows.Forms.GroupBox
        Me.pnlAdministrationServeur = New System.Windows.Forms.Panel
        Me.lblConnexionBackupOnLine = New System.Windows.Forms.Label
        Me.lblConnexionPaiementEnLigne = New System.Windows.Forms.Label
        Me.imgConnexionPaiementEnLigne = New System.Windows.Forms.PictureBox
        Me.lblTitreConnexionBackupOnLine = New Infragistics.Win.Misc.UltraLabel
        Me.imgConnexionBackupOnLine = New System.Windows.Forms.PictureBox
        Me.lblTitreConnexionPaiementEnLigne = New Infragistics.Win.Misc.UltraLabel
        Me.lblEtatServicePostgreSql = New Infragistics.Win.Misc.UltraLabel
        Me.cmdEtatServicePostgreSql = New Infragistics.Win.Misc.UltraButton
        Me.txtEtatServicePostgreSql = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblEtatServiceLorbeVo = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdRecherchePatchDispo = New System.Windows.Forms.Button
        Me.lblRecherchePatchDispo = New System.Windows.Forms.Label
        Me.imgRecherchePatchDispo = New System.Windows.Forms.PictureBox
        Me.cmdEtatServiceLorbeVo = New Infragistics.Win.Misc.UltraButton
        Me.lblIpServerBDD = New System.Windows.Forms.Label
        Me.txtEtatServiceLorbeVo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblCheminReseau = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblVersionTS = New System.Windows.Forms.Label
        Me.lblCodage = New System.Windows.Forms.Label
        Me.lblCodeEtab = New System.Windows.Forms.Label
        Me.lblDateVersion = New System.Windows.Forms.Label
        Me.tabPageRessource = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label9 = New System.Windows.Forms.Label
        Me.grdRessource = New VELRELIA.ControlsLook.TS_Grid
        Me.tabRecap = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.lblTitreMarge = New Infragistics.Win.Misc.UltraLabel
        Me.imgForm = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdFermer = New System.Windows.Forms.Button
        Me.tabPageGeneral.SuspendLayout()
        Me.grpAdministrationServeur.SuspendLayout()
        Me.pnlAdministrationServeur.SuspendLayout()
        CType(Me.imgConnexionPaiementEnLigne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConnexionBackupOnLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEtatServicePostgreSql, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgRecherchePatchDispo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEtatServiceLorbeVo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageRessource.SuspendLayout()
        CType(Me.tabRecap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRecap.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPageGeneral
        '
        Me.tabPageGeneral.Controls.Add(Me.cmdRecherchePatchDispo)
        Me.tabPageGeneral.Controls.Add(Me.grpAdministrationServeur)
        Me.tabPageGeneral.Controls.Add(Me.lblEtatServiceLorbeVo)
        Me.tabPageGeneral.Controls.Add(Me.Label3)
        Me.tabPageGeneral.Controls.Add(Me.lblRecherchePatchDispo)
        Me.tabPageGeneral.Controls.Add(Me.imgRecherchePatchDispo)
        Me.tabPageGeneral.Controls.Add(Me.cmdEtatServiceLorbeVo)
        Me.tabPageGeneral.Controls.Add(Me.lblIpServerBDD)
        Me.tabPageGeneral.Controls.Add(Me.txtEtatServiceLorbeVo)
        Me.tabPageGeneral.Controls.Add(Me.lblCheminReseau)
        Me.tabPageGeneral.Controls.Add(Me.Label7)
        Me.tabPageGeneral.Controls.Add(Me.Label6)
        Me.tabPageGeneral.Controls.Add(Me.Label5)
        Me.tabPageGeneral.Controls.Add(Me.lblVersionTS)
        Me.tabPageGeneral.Controls.Add(Me.lblCodage)
        Me.tabPageGeneral.Controls.Add(Me.lblCodeEtab)
        Me.tabPageGeneral.Controls.Add(Me.lblDateVersion)
        Me.tabPageGeneral.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPageGeneral.Location = New System.Drawing.Point(1, 23)
        Me.tabPageGeneral.Name = "tabPageGeneral"
        Me.tabPageGeneral.Size = New System.Drawing.Size(810, 450)
        '
        'grpAdministrationServeur
        '
        Me.grpAdministrationServeur.BackColor = System.Drawing.Color.Transparent
        Me.grpAdministrationServeur.Controls.Add(Me.pnlAdministrationServeur)
        Me.grpAdministrationServeur.Controls.Add(Me.Label1)
        Me.grpAdministrationServeur.Location = New System.Drawing.Point(17, 219)
        Me.grpAdministrationServeur.Name = "grpAdministrationServeur"
        Me.grpAdministrationServeur.Size = New System.Drawing.Size(540, 219)
        Me.grpAdministrationServeur.TabIndex = 191
        Me.grpAdministrationServeur.TabStop = False
        Me.grpAdministrationServeur.Text = "Administration du serveur LorbeVo"
        '
        'pnlAdministrationServeur
        '
        Me.pnlAdministrationServeur.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAdministrationServeur.BackColor = System.Drawing.Color.Transparent
        Me.pnlAdministrationServeur.Controls.Add(Me.lblConnexionBackupOnLine)
        Me.pnlAdministrationServeur.Controls.Add(Me.lblConnexionPaiementEnLigne)
        Me.pnlAdministrationServeur.Controls.Add(Me.imgConnexionPaiementEnLigne)
        Me.pnlAdministrationServeur.Controls.Add(Me.lblTitreConnexionBackupOnLine)
        Me.pnlAdministrationServeur.Controls.Add(Me.imgConnexionBackupOnLine)
        Me.pnlAdministrationServeur.Controls.Add(Me.lblTitreConnexionPaiementEnLigne)
        Me.pnlAdministrationServeur.Controls.Add(Me.lblEtatServicePostgreSql)
        Me.pnlAdministrationServeur.Controls.Add(Me.cmdEtatServicePostgreSql)
        Me.pnlAdministrationServeur.Controls.Add(Me.txtEtatServicePostgreSql)
        Me.pnlAdministrationServeur.Location = New System.Drawing.Point(2, 16)
        Me.pnlAdministrationServeur.Name = "pnlAdministrationServeur"
        Me.pnlAdministrationServeur.Size = New System.Drawing.Size(536, 200)
        Me.pnlAdministrationServeur.TabIndex = 192
        Me.pnlAdministrationServeur.Visible = False
        '
        'lblConnexionBackupOnLine
        '
        Me.lblConnexionBackupOnLine.AutoSize = True
        Me.lblConnexionBackupOnLine.BackColor = System.Drawing.Color.Transparent
        Me.lblConnexionBackupOnLine.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnexionBackupOnLine.Location = New System.Drawing.Point(246, 88)
        Me.lblConnexionBackupOnLine.Name = "lblConnexionBackupOnLine"
        Me.lblConnexionBackupOnLine.Size = New System.Drawing.Size(158, 16)
        Me.lblConnexionBackupOnLine.TabIndex = 193
        Me.lblConnexionBackupOnLine.Text = "Connexion en cours ..."
        Me.lblConnexionBackupOnLine.Visible = False
        '
        'lblConnexionPaiementEnLigne
        '
        Me.lblConnexionPaiementEnLigne.AutoSize = True
        Me.lblConnexionPaiementEnLigne.BackColor = System.Drawing.Color.Transparent
        Me.lblConnexionPaiementEnLigne.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnexionPaiementEnLigne.Location = New System.Drawing.Point(246, 52)
        Me.lblConnexionPaiementEnLigne.Name = "lblConnexionPaiementEnLigne"
        Me.lblConnexionPaiementEnLigne.Size = New System.Drawing.Size(158, 16)
        Me.lblConnexionPaiementEnLigne.TabIndex = 192
        Me.lblConnexionPaiementEnLigne.Text = "Connexion en cours ..."
        Me.lblConnexionPaiementEnLigne.Visible = False
        '
        'imgConnexionPaiementEnLigne
        '
        Me.imgConnexionPaiementEnLigne.BackColor = System.Drawing.Color.Transparent
        Me.imgConnexionPaiementEnLigne.Image = CType(resources.GetObject("imgConnexionPaiementEnLigne.Image"), System.Drawing.Image)
        Me.imgConnexionPaiementEnLigne.Location = New System.Drawing.Point(410, 43)
        Me.imgConnexionPaiementEnLigne.Name = "imgConnexionPaiementEnLigne"
        Me.imgConnexionPaiementEnLigne.Size = New System.Drawing.Size(32, 32)
        Me.imgConnexionPaiementEnLigne.TabIndex = 191
        Me.imgConnexionPaiementEnLigne.TabStop = False
        Me.imgConnexionPaiementEnLigne.Visible = False
        '
        'lblTitreConnexionBackupOnLine
        '
        Me.lblTitreConnexionBackupOnLine.AutoSize = True
        Me.lblTitreConnexionBackupOnLine.Location = New System.Drawing.Point(7, 88)
        Me.lblTitreConnexionBackupOnLine.Name = "lblTitreConnexionBackupOnLine"
        Me.lblTitreConnexionBackupOnLine.Size = New System.Drawing.Size(225, 18)
        Me.lblTitreConnexionBackupOnLine.TabIndex = 190
        Me.lblTitreConnexionBackupOnLine.Text = "Service Sauvegarde par Internet"
        '
        'imgConnexionBackupOnLine
        '
        Me.imgConnexionBackupOnLine.BackColor = System.Drawing.Color.Transparent
        Me.imgConnexionBackupOnLine.Image = CType(resources.GetObject("imgConnexionBackupOnLine.Image"), System.Drawing.Image)
        Me.imgConnexionBackupOnLine.Location = New System.Drawing.Point(410, 80)
        Me.imgConnexionBackupOnLine.Name = "imgConnexionBackupOnLine"
        Me.imgConnexionBackupOnLine.Size = New System.Drawing.Size(32, 32)
        Me.imgConnexionBackupOnLine.TabIndex = 189
        Me.imgConnexionBackupOnLine.TabStop = False
        Me.imgConnexionBackupOnLine.Visible = False
        '
        'lblTitreConnexionPaiementEnLigne
        '
        Me.lblTitreConnexionPaiementEnLigne.AutoSize = True
        Me.lblTitreConnexionPaiementEnLigne.Location = New System.Drawing.Point(7, 52)
        Me.lblTitreConnexionPaiementEnLigne.Name = "lblTitreConnexionPaiementEnLigne"
        Me.lblTitreConnexionPaiementEnLigne.Size = New System.Drawing.Size(183, 18)
        Me.lblTitreConnexionPaiementEnLigne.TabIndex = 188
        Me.lblTitreConnexionPaiementEnLigne.Text = "Service Paiement en Ligne"
        '
        'lblEtatServicePostgreSql
        '
        Me.lblEtatServicePostgreSql.AutoSize = True
        Me.lblEtatServicePostgreSql.Location = New System.Drawing.Point(7, 16)
        Me.lblEtatServicePostgreSql.Name = "lblEtatServicePostgreSql"
        Me.lblEtatServicePostgreSql.Size = New System.Drawing.Size(226, 18)
        Me.lblEtatServicePostgreSql.TabIndex = 185
        Me.lblEtatServicePostgreSql.Text = "Etat du Service Base de données"
        '
        'cmdEtatServicePostgreSql
        '
        Me.cmdEtatServicePostgreSql.Location = New System.Drawing.Point(419, 13)
        Me.cmdEtatServicePostgreSql.Name = "cmdEtatServicePostgreSql"
        Me.cmdEtatServicePostgreSql.Size = New System.Drawing.Size(104, 23)
        Me.cmdEtatServicePostgreSql.TabIndex = 187
        Me.cmdEtatServicePostgreSql.Text = "Démarrer"
        '
        'txtEtatServicePostgreSql
        '
        Me.txtEtatServicePostgreSql.Location = New System.Drawing.Point(249, 12)
        Me.txtEtatServicePostgreSql.Name = "txtEtatServicePostgreSql"
        Me.txtEtatServicePostgreSql.ReadOnly = True
        Me.txtEtatServicePostgreSql.Size = New System.Drawing.Size(275, 25)
        Me.txtEtatServicePostgreSql.TabIndex = 186
        Me.txtEtatServicePostgreSql.TabStop = False
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(131, 103)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(319, 16)
        Me.Label1.TabIndex = 192
        Me.Label1.Text = "Cet ordinateur n'est pas le serveur LorbeVo"
        '
        'lblEtatServiceLorbeVo
        '
        Me.lblEtatServiceLorbeVo.AutoSize = True
        Me.lblEtatServiceLorbeVo.BackColor = System.Drawing.Color.Transparent
        Me.lblEtatServiceLorbeVo.Location = New System.Drawing.Point(23, 169)
        Me.lblEtatServiceLorbeVo.Name = "lblEtatServiceLorbeVo"
        Me.lblEtatServiceLorbeVo.Size = New System.Drawing.Size(192, 16)
        Me.lblEtatServiceLorbeVo.TabIndex = 3
        Me.lblEtatServiceLorbeVo.Text = "Etat du Service LorbeVo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(23, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(164, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Adresse IP du serveur :"
        '
        'cmdRecherchePatchDispo
        '
        Me.cmdRecherchePatchDispo.Location = New System.Drawing.Point(707, 5)
        Me.cmdRecherchePatchDispo.Name = "cmdRecherchePatchDispo"
        Me.cmdRecherchePatchDispo.Size = New System.Drawing.Size(97, 25)
        Me.cmdRecherchePatchDispo.TabIndex = 190
        Me.cmdRecherchePatchDispo.Text = "Télécharger"
        Me.cmdRecherchePatchDispo.UseVisualStyleBackColor = True
        Me.cmdRecherchePatchDispo.Visible = False
        '
        'lblRecherchePatchDispo
        '
        Me.lblRecherchePatchDispo.AutoSize = True
        Me.lblRecherchePatchDispo.BackColor = System.Drawing.Color.Transparent
        Me.lblRecherchePatchDispo.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecherchePatchDispo.Location = New System.Drawing.Point(481, 11)
        Me.lblRecherchePatchDispo.Name = "lblRecherchePatchDispo"
        Me.lblRecherchePatchDispo.Size = New System.Drawing.Size(211, 16)
        Me.lblRecherchePatchDispo.TabIndex = 189
        Me.lblRecherchePatchDispo.Text = "Recherche de patch disponible"
        Me.lblRecherchePatchDispo.Visible = False
        '
        'imgRecherchePatchDispo
        '
        Me.imgRecherchePatchDispo.BackColor = System.Drawing.Color.Transparent
        Me.imgRecherchePatchDispo.Image = CType(resources.GetObject("imgRecherchePatchDispo.Image"), System.Drawing.Image)
        Me.imgRecherchePatchDispo.Location = New System.Drawing.Point(707, 3)
        Me.imgRecherchePatchDispo.Name = "imgRecherchePatchDispo"
        Me.imgRecherchePatchDispo.Size = New System.Drawing.Size(32, 32)
        Me.imgRecherchePatchDispo.TabIndex = 188
        Me.imgRecherchePatchDispo.TabStop = False
        Me.imgRecherchePatchDispo.Visible = False
        '
        'cmdEtatServiceLorbeVo
        '
        Me.cmdEtatServiceLorbeVo.Location = New System.Drawing.Point(438, 166)
        Me.cmdEtatServiceLorbeVo.Name = "cmdEtatServiceLorbeVo"
        Me.cmdEtatServiceLorbeVo.Size = New System.Drawing.Size(104, 23)
        Me.cmdEtatServiceLorbeVo.TabIndex = 184
        Me.cmdEtatServiceLorbeVo.Text = "Démarrer"
        '
        'lblIpServerBDD
        '
        Me.lblIpServerBDD.AutoSize = True
        Me.lblIpServerBDD.BackColor = System.Drawing.Color.Transparent
        Me.lblIpServerBDD.ForeColor = System.Drawing.Color.Blue
        Me.lblIpServerBDD.Location = New System.Drawing.Point(193, 57)
        Me.lblIpServerBDD.Name = "lblIpServerBDD"
        Me.lblIpServerBDD.Size = New System.Drawing.Size(71, 16)
        Me.lblIpServerBDD.TabIndex = 3
        Me.lblIpServerBDD.Text = "127.0.0.1"
        '
        'txtEtatServiceLorbeVo
        '
        Me.txtEtatServiceLorbeVo.Location = New System.Drawing.Point(268, 165)
        Me.txtEtatServiceLorbeVo.Name = "txtEtatServiceLorbeVo"
        Me.txtEtatServiceLorbeVo.ReadOnly = True
        Me.txtEtatServiceLorbeVo.Size = New System.Drawing.Size(275, 25)
        Me.txtEtatServiceLorbeVo.TabIndex = 183
        Me.txtEtatServiceLorbeVo.TabStop = False
        '
        'lblCheminReseau
        '
        Me.lblCheminReseau.AutoSize = True
        Me.lblCheminReseau.BackColor = System.Drawing.Color.Transparent
        Me.lblCheminReseau.Location = New System.Drawing.Point(221, 85)
        Me.lblCheminReseau.Name = "lblCheminReseau"
        Me.lblCheminReseau.Size = New System.Drawing.Size(43, 16)
        Me.lblCheminReseau.TabIndex = 3
        Me.lblCheminReseau.Text = "c:\..."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(23, 141)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(215, 16)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Codage utilisé pour les cartes :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(23, 113)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(129, 16)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Code client VELRELIA :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(23, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(192, 16)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Chemin VELRELIA sur le réseau :"
        '
        'lblVersionTS
        '
        Me.lblVersionTS.AutoSize = True
        Me.lblVersionTS.BackColor = System.Drawing.Color.Transparent
        Me.lblVersionTS.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionTS.Location = New System.Drawing.Point(9, 11)
        Me.lblVersionTS.Name = "lblVersionTS"
        Me.lblVersionTS.Size = New System.Drawing.Size(124, 16)
        Me.lblVersionTS.TabIndex = 3
        Me.lblVersionTS.Text = "LorbeVo V...."
        '
        'lblCodage
        '
        Me.lblCodage.AutoSize = True
        Me.lblCodage.BackColor = System.Drawing.Color.Transparent
        Me.lblCodage.ForeColor = System.Drawing.Color.Green
        Me.lblCodage.Location = New System.Drawing.Point(244, 141)
        Me.lblCodage.Name = "lblCodage"
        Me.lblCodage.Size = New System.Drawing.Size(0, 16)
        Me.lblCodage.TabIndex = 3
        '
        'lblCodeEtab
        '
        Me.lblCodeEtab.AutoSize = True
        Me.lblCodeEtab.BackColor = System.Drawing.Color.Transparent
        Me.lblCodeEtab.ForeColor = System.Drawing.Color.Green
        Me.lblCodeEtab.Location = New System.Drawing.Point(158, 113)
        Me.lblCodeEtab.Name = "lblCodeEtab"
        Me.lblCodeEtab.Size = New System.Drawing.Size(0, 16)
        Me.lblCodeEtab.TabIndex = 3
        '
        'lblDateVersion
        '
        Me.lblDateVersion.AutoSize = True
        Me.lblDateVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblDateVersion.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateVersion.Location = New System.Drawing.Point(182, 11)
        Me.lblDateVersion.Name = "lblDateVersion"
        Me.lblDateVersion.Size = New System.Drawing.Size(45, 16)
        Me.lblDateVersion.TabIndex = 3
        Me.lblDateVersion.Text = "Du ..."
        '
        'tabPageRessource
        '
        Me.tabPageRessource.Controls.Add(Me.Label9)
        Me.tabPageRessource.Controls.Add(Me.grdRessource)
        Me.tabPageRessource.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageRessource.Name = "tabPageRessource"
        Me.tabPageRessource.Size = New System.Drawing.Size(810, 450)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(7, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(214, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Fichiers installés dans  C:\VELRELIA\BIN"
        '
        'grdRessource
        '
        Me.grdRessource.ActiveCell = Nothing
        Me.grdRessource.ActiveRow = Nothing
        Me.grdRessource.AfficheAjoutPanier = False
        Me.grdRessource.AfficheAucuneDonnee = False
        Me.grdRessource.AfficheExpand = False
        Me.grdRessource.AfficheExportExcel = False
        Me.grdRessource.AfficheExportMail = False
        Me.grdRessource.AfficheImprimer = False
        Me.grdRessource.AfficheLigneActive = False
        Me.grdRessource.AfficheNbLigne = True
        Me.grdRessource.AfficheNbSelect = False
        Me.grdRessource.AfficheRecherche = False
        Me.grdRessource.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdRessource.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdRessource.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdRessource.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdRessource.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdRessource.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdRessource.ColonneSelect = Nothing
        Me.grdRessource.ColToSearch = Nothing
        Me.grdRessource.ColumnsSortedByValue = CType(resources.GetObject("grdRessource.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRessource.CreationFilter = Nothing
        Me.grdRessource.DataErrorCellAppearance = Appearance3
        Me.grdRessource.DataSource = Nothing
        Me.grdRessource.DefaultRowHeight = -1
        Me.grdRessource.ExpandDetail = True
        Me.grdRessource.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdRessource.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdRessource.LigneActive = 0
        Me.grdRessource.Location = New System.Drawing.Point(10, 38)
        Me.grdRessource.MarqueeText = ""
        Me.grdRessource.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Update
        Me.grdRessource.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Simple
        Me.grdRessource.Name = "grdRessource"
        Me.grdRessource.NbSelect = 0
        Me.grdRessource.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRessource.RowSelectorWidth = 0
        Me.grdRessource.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdRessource.RowSpacingBefore = -1
        Me.grdRessource.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdRessource.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdRessource.Size = New System.Drawing.Size(791, 406)
        Me.grdRessource.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdRessource.TabIndex = 1
        Me.grdRessource.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdRessource.ToolTipText = ""
        Me.grdRessource.UnSelectRow = True
        Me.grdRessource.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabRecap
        '
        Me.tabRecap.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabRecap.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tabRecap.Controls.Add(Me.tabPageGeneral)
        Me.tabRecap.Controls.Add(Me.tabPageRessource)
        Me.tabRecap.Location = New System.Drawing.Point(167, 22)
        Me.tabRecap.MinTabWidth = 120
        Me.tabRecap.Name = "tabRecap"
        Me.tabRecap.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tabRecap.Size = New System.Drawing.Size(814, 476)
        Me.tabRecap.TabIndex = 2
        UltraTab1.Key = "General"
        UltraTab1.TabPage = Me.tabPageGeneral
        UltraTab1.Text = "Général"
        UltraTab2.Key = "Ressource"
        UltraTab2.TabPage = Me.tabPageRessource
        UltraTab2.Text = "Ressources locales"
        Me.tabRecap.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(810, 450)
        '
        'lblTitreMarge
        '
        Appearance4.ForeColor = System.Drawing.Color.White
        Appearance4.TextHAlignAsString = "Center"
        Me.lblTitreMarge.Appearance = Appearance4
        Me.lblTitreMarge.BackColorInternal = System.Drawing.Color.LightSlateGray
        Me.lblTitreMarge.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreMarge.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMarge.Location = New System.Drawing.Point(4, 2)
        Me.lblTitreMarge.Name = "lblTitreMarge"
        Me.lblTitreMarge.Size = New System.Drawing.Size(152, 54)
        Me.lblTitreMarge.TabIndex = 0
        Me.lblTitreMarge.Text = "Administration LorbeVo"
        '
        'imgForm
        '
        Me.imgForm.BackColor = System.Drawing.Color.LightSlateGray
        Me.imgForm.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgForm.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgForm.Image = CType(resources.GetObject("imgForm.Image"), Object)
        Me.imgForm.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgForm.Location = New System.Drawing.Point(0, 0)
        Me.imgForm.Name = "imgForm"
        Me.imgForm.Size = New System.Drawing.Size(161, 500)
        Me.imgForm.TabIndex = 0
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.Image = CType(resources.GetObject("cmdFermer.Image"), System.Drawing.Image)
        Me.cmdFermer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFermer.Location = New System.Drawing.Point(900, 8)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 3
        Me.cmdFermer.Text = "&Fermer"
        Me.cmdFermer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'frmRecapInstall
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(984, 500)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.lblTitreMarge)
        Me.Controls.Add(Me.imgForm)
        Me.Controls.Add(Me.tabRecap)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRecapInstall"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Administration de LorbeVo"
        Me.tabPageGeneral.ResumeLayout(False)
        Me.tabPageGeneral.PerformLayout()
        Me.grpAdministrationServeur.ResumeLayout(False)
        Me.grpAdministrationServeur.PerformLayout()
        Me.pnlAdministrationServeur.ResumeLayout(False)
        Me.pnlAdministrationServeur.PerformLayout()
        CType(Me.imgConnexionPaiementEnLigne, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConnexionBackupOnLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEtatServicePostgreSql, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgRecherchePatchDispo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEtatServiceLorbeVo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageRessource.ResumeLayout(False)
        Me.tabPageRessource.PerformLayout()
        CType(Me.tabRecap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRecap.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tabRecap As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageGeneral As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageRessource As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreMarge As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgForm As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grdRessource As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents lblCheminReseau As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblVersionTS As System.Windows.Forms.Label
    Friend WithEvents lblCodeEtab As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblIpServerBDD As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblCodage As System.Windows.Forms.Label
    Friend WithEvents lblDateVersion As System.Windows.Forms.Label
    Friend WithEvents cmdEtatServicePostgreSql As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtEtatServicePostgreSql As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblEtatServicePostgreSql As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdEtatServiceLorbeVo As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtEtatServiceLorbeVo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents imgRecherchePatchDispo As System.Windows.Forms.PictureBox
    Friend WithEvents cmdRecherchePatchDispo As System.Windows.Forms.Button
    Friend WithEvents lblRecherchePatchDispo As System.Windows.Forms.Label
    Friend WithEvents grpAdministrationServeur As System.Windows.Forms.GroupBox
    Friend WithEvents pnlAdministrationServeur As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblEtatServiceLorbeVo As System.Windows.Forms.Label
    Friend WithEvents imgConnexionPaiementEnLigne As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitreConnexionBackupOnLine As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgConnexionBackupOnLine As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitreConnexionPaiementEnLigne As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConnexionBackupOnLine As System.Windows.Forms.Label
    Friend WithEvents lblConnexionPaiementEnLigne As System.Windows.Forms.Label

End Class
