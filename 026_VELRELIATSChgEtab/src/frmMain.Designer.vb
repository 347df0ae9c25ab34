Imports VELRELIA.Forms

Partial Class frmMain
    Inherits PopupTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid
        Me.lblDescription = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkCarte = New System.Windows.Forms.CheckBox
        Me.chkEspaceNum = New System.Windows.Forms.CheckBox
        Me.cboEtabSource = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblEtabSource = New System.Windows.Forms.Label
        Me.cboEtabDest = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblEtabDest = New System.Windows.Forms.Label
        Me.grpSelection = New System.Windows.Forms.GroupBox
        Me.chkSoldeAcces = New System.Windows.Forms.CheckBox
        Me.chkSoldeCafeteria = New System.Windows.Forms.CheckBox
        Me.chkSoldePhotocopie = New System.Windows.Forms.CheckBox
        Me.chkResponsables = New System.Windows.Forms.CheckBox
        Me.chkIdentite = New System.Windows.Forms.CheckBox
        Me.chkRib = New System.Windows.Forms.CheckBox
        Me.chkSoldeSelf = New System.Windows.Forms.CheckBox
        Me.cmdVisualiser = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.cmdExecuter = New VELRELIA.ControlsLook.TS_BoutonExecuter
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer
        Me.chkAfficherDoublons = New System.Windows.Forms.CheckBox
        Me.chkAfficherDejaTransferes = New System.Windows.Forms.CheckBox
        Me.chkAfficherJamaisTransferes = New System.Windows.Forms.CheckBox
        Me.cmdPrintDoublons = New System.Windows.Forms.Button
        Me.cmdPrintJamaisTransferes = New System.Windows.Forms.Button
        Me.cmdPrintDejaTransferes = New System.Windows.Forms.Button
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grpSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdHote
        '
        Me.grdHote.ActiveCell = Nothing
        Me.grdHote.ActiveRow = Nothing
        Me.grdHote.AfficheAjoutPanier = False
        Me.grdHote.AfficheAucuneDonnee = True
        Me.grdHote.AfficheExpand = True
        Me.grdHote.AfficheExportExcel = True
        Me.grdHote.AfficheExportMail = False
        Me.grdHote.AfficheImprimer = True
        Me.grdHote.AfficheLigneActive = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = True
        Me.grdHote.AfficheRecherche = True
        Me.grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdHote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdHote.ColonneSelect = Nothing
        Me.grdHote.ColToSearch = Nothing
        Me.grdHote.ColumnsSortedByValue = CType(resources.GetObject("grdHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHote.CreationFilter = Nothing
        Me.grdHote.DataErrorCellAppearance = Appearance1
        Me.grdHote.DataSource = Nothing
        Me.grdHote.DefaultRowHeight = -1
        Me.grdHote.ExpandDetail = True
        Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(153, 272)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Normal
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdHote.Size = New System.Drawing.Size(687, 231)
        Me.grdHote.SupportThemes = Infragistics.Win.DefaultableBoolean.Default
        Me.grdHote.TabIndex = 9
        Me.grdHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHote.ToolTipText = ""
        Me.grdHote.UnSelectRow = True
        Me.grdHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDescription.Location = New System.Drawing.Point(150, 11)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(690, 36)
        Me.lblDescription.TabIndex = 1
        Me.lblDescription.Text = "Cet outil permet de transférer certaines informations de la fiche d'un élève dans" & _
            " un établissement vers sa fiche dans son nouvel établissement."
        '
        'chkCarte
        '
        Me.chkCarte.AutoSize = True
        Me.chkCarte.Checked = True
        Me.chkCarte.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCarte.Location = New System.Drawing.Point(13, 21)
        Me.chkCarte.Name = "chkCarte"
        Me.chkCarte.Size = New System.Drawing.Size(321, 17)
        Me.chkCarte.TabIndex = 0
        Me.chkCarte.Text = "Numéros de Carte et de 2nde Carte (si renseignés)"
        Me.ToolTip1.SetToolTip(Me.chkCarte, "Informations à transférer :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Numéro de Carte (si différent de 0)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Numéro" & _
                " de 2nde Carte (si renseigné)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Numéro de Badge spécial (aussi appelé 3ème Carte dans" & _
                " les accès) si utilisé")
        Me.chkCarte.UseVisualStyleBackColor = True
        '
        'chkEspaceNum
        '
        Me.chkEspaceNum.AutoSize = True
        Me.chkEspaceNum.Checked = True
        Me.chkEspaceNum.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEspaceNum.Location = New System.Drawing.Point(13, 101)
        Me.chkEspaceNum.Name = "chkEspaceNum"
        Me.chkEspaceNum.Size = New System.Drawing.Size(208, 17)
        Me.chkEspaceNum.TabIndex = 2
        Me.chkEspaceNum.Text = "Informations Espace numérique"
        Me.ToolTip1.SetToolTip(Me.chkEspaceNum, "Un nouveau Login/MotDePasse sera généré pour accéder au site." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.chkEspaceNum.UseVisualStyleBackColor = True
        Me.chkEspaceNum.Visible = False
        '
        'cboEtabSource
        '
        Me.cboEtabSource.ActiveRow = Nothing
        Me.cboEtabSource.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabSource.ConfigCommune = False
        Me.cboEtabSource.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboEtabSource.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabSource.Location = New System.Drawing.Point(153, 69)
        Me.cboEtabSource.Name = "cboEtabSource"
        Me.cboEtabSource.SelectedRow = Nothing
        Me.cboEtabSource.Size = New System.Drawing.Size(236, 23)
        Me.cboEtabSource.TabIndex = 3
        Me.cboEtabSource.ToujoursVisible = False
        Me.cboEtabSource.Value = Nothing
        '
        'lblEtabSource
        '
        Me.lblEtabSource.AutoSize = True
        Me.lblEtabSource.BackColor = System.Drawing.Color.Transparent
        Me.lblEtabSource.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblEtabSource.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblEtabSource.Location = New System.Drawing.Point(150, 53)
        Me.lblEtabSource.Name = "lblEtabSource"
        Me.lblEtabSource.Size = New System.Drawing.Size(233, 13)
        Me.lblEtabSource.TabIndex = 2
        Me.lblEtabSource.Text = "Etablissement d'où les hôtes sont partis"
        '
        'cboEtabDest
        '
        Me.cboEtabDest.ActiveRow = Nothing
        Me.cboEtabDest.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabDest.ConfigCommune = False
        Me.cboEtabDest.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboEtabDest.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabDest.Location = New System.Drawing.Point(460, 69)
        Me.cboEtabDest.Name = "cboEtabDest"
        Me.cboEtabDest.SelectedRow = Nothing
        Me.cboEtabDest.Size = New System.Drawing.Size(236, 23)
        Me.cboEtabDest.TabIndex = 5
        Me.cboEtabDest.ToujoursVisible = False
        Me.cboEtabDest.Value = Nothing
        '
        'lblEtabDest
        '
        Me.lblEtabDest.AutoSize = True
        Me.lblEtabDest.BackColor = System.Drawing.Color.Transparent
        Me.lblEtabDest.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblEtabDest.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblEtabDest.Location = New System.Drawing.Point(457, 53)
        Me.lblEtabDest.Name = "lblEtabDest"
        Me.lblEtabDest.Size = New System.Drawing.Size(227, 13)
        Me.lblEtabDest.TabIndex = 4
        Me.lblEtabDest.Text = "Etablissement vers lequel ils sont allés"
        '
        'grpSelection
        '
        Me.grpSelection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSelection.Controls.Add(Me.chkSoldeAcces)
        Me.grpSelection.Controls.Add(Me.chkSoldeCafeteria)
        Me.grpSelection.Controls.Add(Me.chkSoldePhotocopie)
        Me.grpSelection.Controls.Add(Me.chkResponsables)
        Me.grpSelection.Controls.Add(Me.chkEspaceNum)
        Me.grpSelection.Controls.Add(Me.chkIdentite)
        Me.grpSelection.Controls.Add(Me.chkRib)
        Me.grpSelection.Controls.Add(Me.chkSoldeSelf)
        Me.grpSelection.Controls.Add(Me.chkCarte)
        Me.grpSelection.Location = New System.Drawing.Point(153, 134)
        Me.grpSelection.Name = "grpSelection"
        Me.grpSelection.Size = New System.Drawing.Size(687, 125)
        Me.grpSelection.TabIndex = 7
        Me.grpSelection.TabStop = False
        Me.grpSelection.Text = "Sélection des données à transférer"
        '
        'chkSoldeAcces
        '
        Me.chkSoldeAcces.AutoSize = True
        Me.chkSoldeAcces.Location = New System.Drawing.Point(417, 81)
        Me.chkSoldeAcces.Name = "chkSoldeAcces"
        Me.chkSoldeAcces.Size = New System.Drawing.Size(216, 17)
        Me.chkSoldeAcces.TabIndex = 7
        Me.chkSoldeAcces.Text = "Soldes 'Accès' (à péage) restants"
        Me.chkSoldeAcces.UseVisualStyleBackColor = True
        '
        'chkSoldeCafeteria
        '
        Me.chkSoldeCafeteria.AutoSize = True
        Me.chkSoldeCafeteria.Location = New System.Drawing.Point(417, 61)
        Me.chkSoldeCafeteria.Name = "chkSoldeCafeteria"
        Me.chkSoldeCafeteria.Size = New System.Drawing.Size(177, 17)
        Me.chkSoldeCafeteria.TabIndex = 6
        Me.chkSoldeCafeteria.Text = "Soldes 'Cafétéria' restants"
        Me.chkSoldeCafeteria.UseVisualStyleBackColor = True
        '
        'chkSoldePhotocopie
        '
        Me.chkSoldePhotocopie.AutoSize = True
        Me.chkSoldePhotocopie.Location = New System.Drawing.Point(417, 41)
        Me.chkSoldePhotocopie.Name = "chkSoldePhotocopie"
        Me.chkSoldePhotocopie.Size = New System.Drawing.Size(186, 17)
        Me.chkSoldePhotocopie.TabIndex = 5
        Me.chkSoldePhotocopie.Text = "Soldes 'Photocopie' restants"
        Me.chkSoldePhotocopie.UseVisualStyleBackColor = True
        '
        'chkResponsables
        '
        Me.chkResponsables.AutoSize = True
        Me.chkResponsables.Checked = True
        Me.chkResponsables.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkResponsables.Location = New System.Drawing.Point(13, 61)
        Me.chkResponsables.Name = "chkResponsables"
        Me.chkResponsables.Size = New System.Drawing.Size(202, 17)
        Me.chkResponsables.TabIndex = 2
        Me.chkResponsables.Text = "Informations des responsables"
        Me.chkResponsables.UseVisualStyleBackColor = True
        '
        'chkIdentite
        '
        Me.chkIdentite.AutoSize = True
        Me.chkIdentite.Checked = True
        Me.chkIdentite.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIdentite.Location = New System.Drawing.Point(13, 41)
        Me.chkIdentite.Name = "chkIdentite"
        Me.chkIdentite.Size = New System.Drawing.Size(383, 17)
        Me.chkIdentite.TabIndex = 1
        Me.chkIdentite.Text = "Informations individuelles (photo, adresse mail, mdp kiosk ...)"
        Me.chkIdentite.UseVisualStyleBackColor = True
        '
        'chkRib
        '
        Me.chkRib.AutoSize = True
        Me.chkRib.Checked = True
        Me.chkRib.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRib.Location = New System.Drawing.Point(13, 81)
        Me.chkRib.Name = "chkRib"
        Me.chkRib.Size = New System.Drawing.Size(288, 17)
        Me.chkRib.TabIndex = 3
        Me.chkRib.Text = "Informations bancaires (RIB, pistes CMC7 ...)"
        Me.chkRib.UseVisualStyleBackColor = True
        '
        'chkSoldeSelf
        '
        Me.chkSoldeSelf.AutoSize = True
        Me.chkSoldeSelf.Location = New System.Drawing.Point(417, 21)
        Me.chkSoldeSelf.Name = "chkSoldeSelf"
        Me.chkSoldeSelf.Size = New System.Drawing.Size(146, 17)
        Me.chkSoldeSelf.TabIndex = 4
        Me.chkSoldeSelf.Text = "Soldes 'Self' restants"
        Me.chkSoldeSelf.UseVisualStyleBackColor = True
        '
        'cmdVisualiser
        '
        Me.cmdVisualiser.BackColor = System.Drawing.Color.Transparent
        Me.cmdVisualiser.Location = New System.Drawing.Point(152, 265)
        Me.cmdVisualiser.Name = "cmdVisualiser"
        Me.cmdVisualiser.SetText = "Visualiser"
        Me.cmdVisualiser.Size = New System.Drawing.Size(78, 33)
        Me.cmdVisualiser.TabIndex = 8
        '
        'cmdExecuter
        '
        Me.cmdExecuter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExecuter.BackColor = System.Drawing.Color.Transparent
        Me.cmdExecuter.Enabled = False
        Me.cmdExecuter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExecuter.Location = New System.Drawing.Point(763, 510)
        Me.cmdExecuter.Name = "cmdExecuter"
        Me.cmdExecuter.Size = New System.Drawing.Size(82, 32)
        Me.cmdExecuter.TabIndex = 17
        '
        'filterHote
        '
        Me.filterHote.Appli = CType(0, VELRELIA.Global.Appli)
        Me.filterHote.Checked = False
        Me.filterHote.DateDebut = New Date(CType(0, Long))
        Me.filterHote.DateFin = New Date(CType(0, Long))
        Me.filterHote.Detail = True
        Me.filterHote.Etab_Id = 0
        Me.filterHote.FicheBloque = False
        Me.filterHote.FicheCache = False
        Me.filterHote.FicheSupprime = False
        Me.filterHote.Fichier = ""
        Me.filterHote.FiltreBorne = False
        Me.filterHote.FiltreFicheBloque = False
        Me.filterHote.FiltreFicheCache = False
        Me.filterHote.FiltreFicheSupprime = False
        Me.filterHote.FiltreHistorique = False
        Me.filterHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHote.Location = New System.Drawing.Point(201, 98)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(140, 28)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Droite
        Me.filterHote.TabIndex = 6
        Me.filterHote.WhereValue = ""
        '
        'chkAfficherDoublons
        '
        Me.chkAfficherDoublons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAfficherDoublons.AutoSize = True
        Me.chkAfficherDoublons.Checked = True
        Me.chkAfficherDoublons.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAfficherDoublons.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAfficherDoublons.ForeColor = System.Drawing.Color.Red
        Me.chkAfficherDoublons.Location = New System.Drawing.Point(465, 522)
        Me.chkAfficherDoublons.Name = "chkAfficherDoublons"
        Me.chkAfficherDoublons.Size = New System.Drawing.Size(166, 17)
        Me.chkAfficherDoublons.TabIndex = 14
        Me.chkAfficherDoublons.Text = "Doublons détectés : 0"
        Me.chkAfficherDoublons.UseVisualStyleBackColor = True
        '
        'chkAfficherDejaTransferes
        '
        Me.chkAfficherDejaTransferes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAfficherDejaTransferes.AutoSize = True
        Me.chkAfficherDejaTransferes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAfficherDejaTransferes.ForeColor = System.Drawing.Color.Blue
        Me.chkAfficherDejaTransferes.Location = New System.Drawing.Point(152, 532)
        Me.chkAfficherDejaTransferes.Name = "chkAfficherDejaTransferes"
        Me.chkAfficherDejaTransferes.Size = New System.Drawing.Size(227, 17)
        Me.chkAfficherDejaTransferes.TabIndex = 12
        Me.chkAfficherDejaTransferes.Text = "Personnes déjà transférées : 0"
        Me.chkAfficherDejaTransferes.UseVisualStyleBackColor = True
        '
        'chkAfficherJamaisTransferes
        '
        Me.chkAfficherJamaisTransferes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAfficherJamaisTransferes.AutoSize = True
        Me.chkAfficherJamaisTransferes.Checked = True
        Me.chkAfficherJamaisTransferes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAfficherJamaisTransferes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAfficherJamaisTransferes.ForeColor = System.Drawing.Color.Black
        Me.chkAfficherJamaisTransferes.Location = New System.Drawing.Point(152, 509)
        Me.chkAfficherJamaisTransferes.Name = "chkAfficherJamaisTransferes"
        Me.chkAfficherJamaisTransferes.Size = New System.Drawing.Size(242, 17)
        Me.chkAfficherJamaisTransferes.TabIndex = 10
        Me.chkAfficherJamaisTransferes.Text = "Personnes jamais transférées : 0"
        Me.chkAfficherJamaisTransferes.UseVisualStyleBackColor = True
        '
        'cmdPrintDoublons
        '
        Me.cmdPrintDoublons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdPrintDoublons.Image = CType(resources.GetObject("cmdPrintDoublons.Image"), System.Drawing.Image)
        Me.cmdPrintDoublons.Location = New System.Drawing.Point(640, 518)
        Me.cmdPrintDoublons.Name = "cmdPrintDoublons"
        Me.cmdPrintDoublons.Size = New System.Drawing.Size(26, 23)
        Me.cmdPrintDoublons.TabIndex = 15
        Me.cmdPrintDoublons.UseVisualStyleBackColor = True
        '
        'cmdPrintJamaisTransferes
        '
        Me.cmdPrintJamaisTransferes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdPrintJamaisTransferes.Image = CType(resources.GetObject("cmdPrintJamaisTransferes.Image"), System.Drawing.Image)
        Me.cmdPrintJamaisTransferes.Location = New System.Drawing.Point(416, 505)
        Me.cmdPrintJamaisTransferes.Name = "cmdPrintJamaisTransferes"
        Me.cmdPrintJamaisTransferes.Size = New System.Drawing.Size(26, 23)
        Me.cmdPrintJamaisTransferes.TabIndex = 11
        Me.cmdPrintJamaisTransferes.UseVisualStyleBackColor = True
        '
        'cmdPrintDejaTransferes
        '
        Me.cmdPrintDejaTransferes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdPrintDejaTransferes.Enabled = False
        Me.cmdPrintDejaTransferes.Image = CType(resources.GetObject("cmdPrintDejaTransferes.Image"), System.Drawing.Image)
        Me.cmdPrintDejaTransferes.Location = New System.Drawing.Point(416, 528)
        Me.cmdPrintDejaTransferes.Name = "cmdPrintDejaTransferes"
        Me.cmdPrintDejaTransferes.Size = New System.Drawing.Size(26, 23)
        Me.cmdPrintDejaTransferes.TabIndex = 13
        Me.cmdPrintDejaTransferes.UseVisualStyleBackColor = True
        '
        'cmdImprimer
        '
        Me.cmdImprimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Location = New System.Drawing.Point(675, 510)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(77, 33)
        Me.cmdImprimer.TabIndex = 16
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(852, 561)
        Me.Controls.Add(Me.cmdImprimer)
        Me.Controls.Add(Me.cmdPrintDejaTransferes)
        Me.Controls.Add(Me.cmdPrintJamaisTransferes)
        Me.Controls.Add(Me.cmdPrintDoublons)
        Me.Controls.Add(Me.chkAfficherJamaisTransferes)
        Me.Controls.Add(Me.chkAfficherDejaTransferes)
        Me.Controls.Add(Me.chkAfficherDoublons)
        Me.Controls.Add(Me.filterHote)
        Me.Controls.Add(Me.cmdExecuter)
        Me.Controls.Add(Me.cmdVisualiser)
        Me.Controls.Add(Me.grpSelection)
        Me.Controls.Add(Me.cboEtabDest)
        Me.Controls.Add(Me.lblEtabDest)
        Me.Controls.Add(Me.cboEtabSource)
        Me.Controls.Add(Me.lblEtabSource)
        Me.Controls.Add(Me.grdHote)
        Me.Controls.Add(Me.lblDescription)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.MinimumSize = New System.Drawing.Size(790, 570)
        Me.Name = "frmMain"
        Me.ShowIcon = True
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Faire le lien entre des élèves ayant changé d'établissement"
        Me.Titre = "Changement Etabliss."
        Me.Controls.SetChildIndex(Me.lblDescription, 0)
        Me.Controls.SetChildIndex(Me.grdHote, 0)
        Me.Controls.SetChildIndex(Me.lblEtabSource, 0)
        Me.Controls.SetChildIndex(Me.cboEtabSource, 0)
        Me.Controls.SetChildIndex(Me.lblEtabDest, 0)
        Me.Controls.SetChildIndex(Me.cboEtabDest, 0)
        Me.Controls.SetChildIndex(Me.grpSelection, 0)
        Me.Controls.SetChildIndex(Me.cmdVisualiser, 0)
        Me.Controls.SetChildIndex(Me.cmdExecuter, 0)
        Me.Controls.SetChildIndex(Me.filterHote, 0)
        Me.Controls.SetChildIndex(Me.chkAfficherDoublons, 0)
        Me.Controls.SetChildIndex(Me.chkAfficherDejaTransferes, 0)
        Me.Controls.SetChildIndex(Me.chkAfficherJamaisTransferes, 0)
        Me.Controls.SetChildIndex(Me.cmdPrintDoublons, 0)
        Me.Controls.SetChildIndex(Me.cmdPrintJamaisTransferes, 0)
        Me.Controls.SetChildIndex(Me.cmdPrintDejaTransferes, 0)
        Me.Controls.SetChildIndex(Me.cmdImprimer, 0)
        Me.grpSelection.ResumeLayout(False)
        Me.grpSelection.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
