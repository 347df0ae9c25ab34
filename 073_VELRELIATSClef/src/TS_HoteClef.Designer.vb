<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_HoteClef
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur de composants Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTE: la procédure suivante est requise par le Concepteur de composants Windows Form
    'Elle est utilisable pour modifier le Concepteur de composants Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteClef))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Document attestant de tous les prêts", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Demande restitution des cléfs dont pour les prêts expirés", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Détails des prêts", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.imgTitreRetardConfiguration = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.cmdEditionHoteClefAttestation = New Infragistics.Win.Misc.UltraButton()
        Me.cmdEditionHoteClefRestitution = New Infragistics.Win.Misc.UltraButton()
        Me.cmdHoteClefDetailPret = New Infragistics.Win.Misc.UltraButton()
        Me.grdHotePorte = New VELRELIA.ControlsLook.TS_Grid()
        Me.grdHoteClef = New VELRELIA.ControlsLook.TS_Grid()
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.BoutonsClesCautions = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.TS_Grid4 = New VELRELIA.ControlsLook.TS_Grid()
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel()
        Me.tabCle = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage10 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.lblTitreCle = New Infragistics.Win.Misc.UltraLabel()
        Me.imgCle = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.tabCle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCle.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.imgTitreRetardConfiguration)
        Me.UltraTabPageControl2.Controls.Add(Me.cmdEditionHoteClefAttestation)
        Me.UltraTabPageControl2.Controls.Add(Me.cmdEditionHoteClefRestitution)
        Me.UltraTabPageControl2.Controls.Add(Me.cmdHoteClefDetailPret)
        Me.UltraTabPageControl2.Controls.Add(Me.grdHotePorte)
        Me.UltraTabPageControl2.Controls.Add(Me.grdHoteClef)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel18)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(573, 485)
        '
        'imgTitreRetardConfiguration
        '
        Me.imgTitreRetardConfiguration.BackColor = System.Drawing.Color.Transparent
        Me.imgTitreRetardConfiguration.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitreRetardConfiguration.Image = CType(resources.GetObject("imgTitreRetardConfiguration.Image"), Object)
        Me.imgTitreRetardConfiguration.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgTitreRetardConfiguration.Location = New System.Drawing.Point(10, 3)
        Me.imgTitreRetardConfiguration.Name = "imgTitreRetardConfiguration"
        Me.imgTitreRetardConfiguration.Size = New System.Drawing.Size(32, 32)
        Me.imgTitreRetardConfiguration.TabIndex = 112
        '
        'cmdEditionHoteClefAttestation
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.cmdEditionHoteClefAttestation.Appearance = Appearance1
        Me.cmdEditionHoteClefAttestation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditionHoteClefAttestation.Location = New System.Drawing.Point(244, 150)
        Me.cmdEditionHoteClefAttestation.Name = "cmdEditionHoteClefAttestation"
        Me.cmdEditionHoteClefAttestation.Size = New System.Drawing.Size(89, 35)
        Me.cmdEditionHoteClefAttestation.TabIndex = 111
        Me.cmdEditionHoteClefAttestation.Text = "Attestation de prêts"
        UltraToolTipInfo1.ToolTipText = "Document attestant de tous les prêts"
        Me.ToolTip.SetUltraToolTip(Me.cmdEditionHoteClefAttestation, UltraToolTipInfo1)
        '
        'cmdEditionHoteClefRestitution
        '
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Me.cmdEditionHoteClefRestitution.Appearance = Appearance9
        Me.cmdEditionHoteClefRestitution.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditionHoteClefRestitution.Location = New System.Drawing.Point(244, 109)
        Me.cmdEditionHoteClefRestitution.Name = "cmdEditionHoteClefRestitution"
        Me.cmdEditionHoteClefRestitution.Size = New System.Drawing.Size(89, 35)
        Me.cmdEditionHoteClefRestitution.TabIndex = 110
        Me.cmdEditionHoteClefRestitution.Text = "Demande restitution"
        UltraToolTipInfo2.ToolTipText = "Demande restitution des cléfs dont pour les prêts expirés"
        Me.ToolTip.SetUltraToolTip(Me.cmdEditionHoteClefRestitution, UltraToolTipInfo2)
        '
        'cmdHoteClefDetailPret
        '
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        Me.cmdHoteClefDetailPret.Appearance = Appearance10
        Me.cmdHoteClefDetailPret.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHoteClefDetailPret.Location = New System.Drawing.Point(244, 50)
        Me.cmdHoteClefDetailPret.Name = "cmdHoteClefDetailPret"
        Me.cmdHoteClefDetailPret.Size = New System.Drawing.Size(89, 35)
        Me.cmdHoteClefDetailPret.TabIndex = 107
        Me.cmdHoteClefDetailPret.Text = "Détail prêts"
        UltraToolTipInfo3.ToolTipText = "Détails des prêts"
        Me.ToolTip.SetUltraToolTip(Me.cmdHoteClefDetailPret, UltraToolTipInfo3)
        '
        'grdHotePorte
        '
        Me.grdHotePorte.ActiveCell = Nothing
        Me.grdHotePorte.ActiveRow = Nothing
        Me.grdHotePorte.AfficheAjoutPanier = False
        Me.grdHotePorte.AfficheAucuneDonnee = False
        Me.grdHotePorte.AfficheExpand = False
        Me.grdHotePorte.AfficheExportExcel = False
        Me.grdHotePorte.AfficheExportMail = False
        Me.grdHotePorte.AfficheImprimer = False
        Me.grdHotePorte.AfficheLigneActive = False
        Me.grdHotePorte.AfficheNbLigne = True
        Me.grdHotePorte.AfficheNbSelect = False
        Me.grdHotePorte.AfficheRecherche = False
        Me.grdHotePorte.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHotePorte.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHotePorte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdHotePorte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHotePorte.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHotePorte.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHotePorte.ColonneSelect = Nothing
        Me.grdHotePorte.ColToSearch = Nothing
        Me.grdHotePorte.ColumnsSortedByValue = CType(resources.GetObject("grdHotePorte.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHotePorte.CreationFilter = Nothing
        Me.grdHotePorte.DataErrorCellAppearance = Appearance2
        Me.grdHotePorte.DataSource = Nothing
        Me.grdHotePorte.DefaultRowHeight = -1
        Me.grdHotePorte.ExpandDetail = True
        Me.grdHotePorte.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHotePorte.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHotePorte.LigneActive = 0
        Me.grdHotePorte.Location = New System.Drawing.Point(350, 50)
        Me.grdHotePorte.MarqueeText = ""
        Me.grdHotePorte.ModeEdit = VELRELIA.ControlsLook.ModeEdit.READ
        Me.grdHotePorte.ModeExpand = VELRELIA.ControlsLook.ModeExpand.EXPANDED
        Me.grdHotePorte.Name = "grdHotePorte"
        Me.grdHotePorte.NbSelect = 0
        Me.grdHotePorte.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHotePorte.RowSelectorWidth = 0
        Me.grdHotePorte.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHotePorte.RowSpacingBefore = -1
        Me.grdHotePorte.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHotePorte.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHotePorte.Size = New System.Drawing.Size(211, 422)
        Me.grdHotePorte.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHotePorte.TabIndex = 106
        Me.grdHotePorte.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHotePorte.ToolTipText = ""
        Me.grdHotePorte.UnSelectRow = True
        Me.grdHotePorte.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grdHoteClef
        '
        Me.grdHoteClef.ActiveCell = Nothing
        Me.grdHoteClef.ActiveRow = Nothing
        Me.grdHoteClef.AfficheAjoutPanier = False
        Me.grdHoteClef.AfficheAucuneDonnee = False
        Me.grdHoteClef.AfficheExpand = False
        Me.grdHoteClef.AfficheExportExcel = False
        Me.grdHoteClef.AfficheExportMail = False
        Me.grdHoteClef.AfficheImprimer = False
        Me.grdHoteClef.AfficheLigneActive = False
        Me.grdHoteClef.AfficheNbLigne = True
        Me.grdHoteClef.AfficheNbSelect = False
        Me.grdHoteClef.AfficheRecherche = False
        Me.grdHoteClef.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHoteClef.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHoteClef.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdHoteClef.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHoteClef.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHoteClef.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHoteClef.ColonneSelect = Nothing
        Me.grdHoteClef.ColToSearch = Nothing
        Me.grdHoteClef.ColumnsSortedByValue = CType(resources.GetObject("grdHoteClef.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHoteClef.CreationFilter = Nothing
        Me.grdHoteClef.DataErrorCellAppearance = Appearance3
        Me.grdHoteClef.DataSource = Nothing
        Me.grdHoteClef.DefaultRowHeight = -1
        Me.grdHoteClef.ExpandDetail = True
        Me.grdHoteClef.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHoteClef.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHoteClef.LigneActive = 0
        Me.grdHoteClef.Location = New System.Drawing.Point(10, 50)
        Me.grdHoteClef.MarqueeText = ""
        Me.grdHoteClef.ModeEdit = VELRELIA.ControlsLook.ModeEdit.READ
        Me.grdHoteClef.ModeExpand = VELRELIA.ControlsLook.ModeExpand.EXPANDED
        Me.grdHoteClef.Name = "grdHoteClef"
        Me.grdHoteClef.NbSelect = 0
        Me.grdHoteClef.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHoteClef.RowSelectorWidth = 0
        Me.grdHoteClef.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHoteClef.RowSpacingBefore = -1
        Me.grdHoteClef.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHoteClef.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHoteClef.Size = New System.Drawing.Size(218, 422)
        Me.grdHoteClef.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHoteClef.TabIndex = 105
        Me.grdHoteClef.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHoteClef.ToolTipText = ""
        Me.grdHoteClef.UnSelectRow = True
        Me.grdHoteClef.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'UltraLabel18
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Appearance4.ForeColor = System.Drawing.Color.Navy
        Appearance4.ForeColorDisabled = System.Drawing.Color.Navy
        Me.UltraLabel18.Appearance = Appearance4
        Me.UltraLabel18.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel18.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel18.Location = New System.Drawing.Point(50, 15)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(272, 15)
        Me.UltraLabel18.TabIndex = 50
        Me.UltraLabel18.Text = "Clés / Portes"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraPictureBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.BoutonsClesCautions)
        Me.UltraTabPageControl1.Controls.Add(Me.TS_Grid4)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel16)
        Me.UltraTabPageControl1.Enabled = False
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(573, 485)
        '
        'UltraPictureBox1
        '
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraPictureBox1.Location = New System.Drawing.Point(10, 3)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.UltraPictureBox1.TabIndex = 113
        '
        'BoutonsClesCautions
        '
        Me.BoutonsClesCautions.Ajout = True
        Me.BoutonsClesCautions.AjoutEnabled = True
        Me.BoutonsClesCautions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BoutonsClesCautions.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsClesCautions.Cancel = False
        Me.BoutonsClesCautions.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsClesCautions.Location = New System.Drawing.Point(414, 43)
        Me.BoutonsClesCautions.ModeEdit = VELRELIA.ControlsLook.ModeEdit.READ
        Me.BoutonsClesCautions.Modification = True
        Me.BoutonsClesCautions.ModificationEnabled = True
        Me.BoutonsClesCautions.Name = "BoutonsClesCautions"
        Me.BoutonsClesCautions.Size = New System.Drawing.Size(78, 95)
        Me.BoutonsClesCautions.Suppression = True
        Me.BoutonsClesCautions.SuppressionEnabled = True
        Me.BoutonsClesCautions.TabIndex = 111
        Me.BoutonsClesCautions.TextAjouter = "Ajouter"
        Me.BoutonsClesCautions.TextAnnuler = "Annuler"
        Me.BoutonsClesCautions.TextModifier = "Modifier"
        Me.BoutonsClesCautions.TextSupprimer = "Supprimer"
        '
        'TS_Grid4
        '
        Me.TS_Grid4.ActiveCell = Nothing
        Me.TS_Grid4.ActiveRow = Nothing
        Me.TS_Grid4.AfficheAjoutPanier = False
        Me.TS_Grid4.AfficheAucuneDonnee = False
        Me.TS_Grid4.AfficheExpand = False
        Me.TS_Grid4.AfficheExportExcel = False
        Me.TS_Grid4.AfficheExportMail = False
        Me.TS_Grid4.AfficheImprimer = False
        Me.TS_Grid4.AfficheLigneActive = False
        Me.TS_Grid4.AfficheNbLigne = True
        Me.TS_Grid4.AfficheNbSelect = False
        Me.TS_Grid4.AfficheRecherche = False
        Me.TS_Grid4.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.TS_Grid4.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.TS_Grid4.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.TS_Grid4.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.TS_Grid4.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.TS_Grid4.ColonneSelect = Nothing
        Me.TS_Grid4.ColToSearch = Nothing
        Me.TS_Grid4.ColumnsSortedByValue = CType(resources.GetObject("TS_Grid4.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.TS_Grid4.CreationFilter = Nothing
        Me.TS_Grid4.DataErrorCellAppearance = Appearance11
        Me.TS_Grid4.DataSource = Nothing
        Me.TS_Grid4.DefaultRowHeight = -1
        Me.TS_Grid4.ExpandDetail = True
        Me.TS_Grid4.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.TS_Grid4.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.TS_Grid4.LigneActive = 0
        Me.TS_Grid4.Location = New System.Drawing.Point(10, 50)
        Me.TS_Grid4.MarqueeText = ""
        Me.TS_Grid4.ModeEdit = VELRELIA.ControlsLook.ModeEdit.READ
        Me.TS_Grid4.ModeExpand = VELRELIA.ControlsLook.ModeExpand.EXPANDED
        Me.TS_Grid4.Name = "TS_Grid4"
        Me.TS_Grid4.NbSelect = 0
        Me.TS_Grid4.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.TS_Grid4.RowSelectorWidth = 0
        Me.TS_Grid4.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.TS_Grid4.RowSpacingBefore = -1
        Me.TS_Grid4.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.TS_Grid4.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.TS_Grid4.Size = New System.Drawing.Size(392, 411)
        Me.TS_Grid4.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.TS_Grid4.TabIndex = 110
        Me.TS_Grid4.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.TS_Grid4.Text = "Cautions versées"
        Me.TS_Grid4.ToolTipText = ""
        Me.TS_Grid4.UnSelectRow = True
        Me.TS_Grid4.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'UltraLabel16
        '
        Appearance12.BackColor = System.Drawing.Color.Transparent
        Appearance12.ForeColor = System.Drawing.Color.Navy
        Appearance12.ForeColorDisabled = System.Drawing.Color.Navy
        Me.UltraLabel16.Appearance = Appearance12
        Me.UltraLabel16.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel16.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel16.Location = New System.Drawing.Point(50, 15)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(280, 24)
        Me.UltraLabel16.TabIndex = 109
        Me.UltraLabel16.Text = "Cautions versées"
        '
        'tabCle
        '
        Appearance5.BackColor = System.Drawing.Color.BlanchedAlmond
        Appearance5.BackColor2 = System.Drawing.Color.LightSalmon
        Appearance5.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.tabCle.ActiveTabAppearance = Appearance5
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Me.tabCle.Appearance = Appearance6
        Appearance7.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabCle.ClientAreaAppearance = Appearance7
        Me.tabCle.Controls.Add(Me.UltraTabSharedControlsPage10)
        Me.tabCle.Controls.Add(Me.UltraTabPageControl1)
        Me.tabCle.Controls.Add(Me.UltraTabPageControl2)
        Me.tabCle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabCle.InterTabSpacing = New Infragistics.Win.DefaultableInteger(-8)
        Me.tabCle.Location = New System.Drawing.Point(1, 45)
        Me.tabCle.MinTabWidth = 95
        Me.tabCle.Name = "tabCle"
        Me.tabCle.SharedControlsPage = Me.UltraTabSharedControlsPage10
        Me.tabCle.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabCle.Size = New System.Drawing.Size(577, 508)
        Appearance13.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabCle.TabHeaderAreaAppearance = Appearance13
        Me.tabCle.TabIndex = 1
        UltraTab1.Key = "Cles"
        UltraTab1.TabPage = Me.UltraTabPageControl2
        UltraTab1.Text = "Clés / Portes"
        UltraTab1.ToolTipText = "Clés détenues"
        UltraTab2.Key = "Cautions"
        UltraTab2.TabPage = Me.UltraTabPageControl1
        UltraTab2.Text = "Cautions"
        UltraTab2.ToolTipText = "Cautions versées pour les prêts de clés"
        UltraTab2.Visible = False
        Me.tabCle.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabCle.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.tabCle.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage10
        '
        Me.UltraTabSharedControlsPage10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage10.Name = "UltraTabSharedControlsPage10"
        Me.UltraTabSharedControlsPage10.Size = New System.Drawing.Size(573, 485)
        '
        'lblTitreCle
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Appearance8.ForeColor = System.Drawing.Color.MediumBlue
        Appearance8.ForeColorDisabled = System.Drawing.Color.MediumBlue
        Me.lblTitreCle.Appearance = Appearance8
        Me.lblTitreCle.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCle.Font = New System.Drawing.Font("Trebuchet MS", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCle.Location = New System.Drawing.Point(70, 10)
        Me.lblTitreCle.Name = "lblTitreCle"
        Me.lblTitreCle.Size = New System.Drawing.Size(195, 24)
        Me.lblTitreCle.TabIndex = 0
        Me.lblTitreCle.Text = "Clés"
        '
        'imgCle
        '
        Me.imgCle.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgCle.Image = CType(resources.GetObject("imgCle.Image"), Object)
        Me.imgCle.Location = New System.Drawing.Point(20, 5)
        Me.imgCle.Name = "imgCle"
        Me.imgCle.Size = New System.Drawing.Size(32, 32)
        Me.imgCle.TabIndex = 0
        '
        'ToolTip
        '
        Me.ToolTip.ContainingControl = Me
        '
        'TS_HoteClef
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.tabCle)
        Me.Controls.Add(Me.lblTitreCle)
        Me.Controls.Add(Me.imgCle)
        Me.Name = "TS_HoteClef"
        Me.Size = New System.Drawing.Size(585, 561)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.tabCle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCle.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UltraTabSharedControlsPage10 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BoutonsClesCautions As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents TS_Grid4 As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdHotePorte As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdHoteClef As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgCle As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdHoteClefDetailPret As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdEditionHoteClefAttestation As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdEditionHoteClefRestitution As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents imgTitreRetardConfiguration As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents tabCle As Infragistics.Win.UltraWinTabControl.UltraTabControl
End Class
