Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinMaskedEdit
Imports VELRELIA.ControlsLook

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_HoteArticleAVendre
    Inherits System.Windows.Forms.UserControl

    'UserControl1 remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteArticleAVendre))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Tab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tabPageArticleAVendreHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.txtArticleAVendreSolde = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.grpPeriode = New System.Windows.Forms.GroupBox()
        Me.dtArticleAVendreHisto = New VELRELIA.ControlsLook.TS_Periode()
        Me.grdArticleAVendreHistorique = New VELRELIA.ControlsLook.TS_Grid()
        Me.lblTitreArticleAVendreHistorique = New Infragistics.Win.Misc.UltraLabel()
        Me.BoutonsArticleAVendreHistorique = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.tabPageArticleAVendreieConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tabArticleAVendre = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.tabSharedPageAccesArticleAVendreie = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.lblTitreArticleAVendreie = New Infragistics.Win.Misc.UltraLabel()
        Me.imgTitre = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblTitreArticleAVendreieSolde = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageArticleAVendreHistorique.SuspendLayout()
        CType(Me.txtArticleAVendreSolde, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPeriode.SuspendLayout()
        CType(Me.tabArticleAVendre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabArticleAVendre.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabPageArticleAVendreHistorique
        '
        Me.tabPageArticleAVendreHistorique.Controls.Add(Me.cmdImprimer)
        Me.tabPageArticleAVendreHistorique.Controls.Add(Me.txtArticleAVendreSolde)
        Me.tabPageArticleAVendreHistorique.Controls.Add(Me.UltraLabel2)
        Me.tabPageArticleAVendreHistorique.Controls.Add(Me.UltraPictureBox1)
        Me.tabPageArticleAVendreHistorique.Controls.Add(Me.grpPeriode)
        Me.tabPageArticleAVendreHistorique.Controls.Add(Me.grdArticleAVendreHistorique)
        Me.tabPageArticleAVendreHistorique.Controls.Add(Me.lblTitreArticleAVendreHistorique)
        Me.tabPageArticleAVendreHistorique.Controls.Add(Me.BoutonsArticleAVendreHistorique)
        Me.tabPageArticleAVendreHistorique.Location = New System.Drawing.Point(2, 21)
        Me.tabPageArticleAVendreHistorique.Name = "tabPageArticleAVendreHistorique"
        Me.tabPageArticleAVendreHistorique.Size = New System.Drawing.Size(573, 485)
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(480, 189)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimer.TabIndex = 136
        '
        'txtArticleAVendreSolde
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance1.TextHAlignAsString = "Right"
        Me.txtArticleAVendreSolde.Appearance = Appearance1
        Me.txtArticleAVendreSolde.BackColor = System.Drawing.SystemColors.Window
        Me.txtArticleAVendreSolde.Enabled = False
        Me.txtArticleAVendreSolde.Location = New System.Drawing.Point(480, 296)
        Me.txtArticleAVendreSolde.Name = "txtArticleAVendreSolde"
        Me.txtArticleAVendreSolde.Size = New System.Drawing.Size(76, 22)
        Me.txtArticleAVendreSolde.TabIndex = 0
        '
        'UltraLabel2
        '
        Appearance31.ForeColor = System.Drawing.Color.Black
        Appearance31.ForeColorDisabled = System.Drawing.Color.Black
        Appearance31.TextHAlignAsString = "Left"
        Appearance31.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance31
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(480, 274)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(76, 16)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Solde actuel"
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
        Me.UltraPictureBox1.TabIndex = 135
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.dtArticleAVendreHisto)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriode.Location = New System.Drawing.Point(11, 38)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(458, 61)
        Me.grpPeriode.TabIndex = 1
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'dtArticleAVendreHisto
        '
        Me.dtArticleAVendreHisto.BackColor = System.Drawing.Color.Transparent
        Me.dtArticleAVendreHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtArticleAVendreHisto.HeureVisible = False
        Me.dtArticleAVendreHisto.Location = New System.Drawing.Point(22, 22)
        Me.dtArticleAVendreHisto.MonthPeriode = False
        Me.dtArticleAVendreHisto.Name = "dtArticleAVendreHisto"
        Me.dtArticleAVendreHisto.Size = New System.Drawing.Size(399, 37)
        Me.dtArticleAVendreHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.dtArticleAVendreHisto.TabIndex = 1
        '
        'grdArticleAVendreHistorique
        '
        Me.grdArticleAVendreHistorique.ActiveCell = Nothing
        Me.grdArticleAVendreHistorique.ActiveRow = Nothing
        Me.grdArticleAVendreHistorique.AfficheAjoutPanier = False
        Me.grdArticleAVendreHistorique.AfficheAucuneDonnee = False
        Me.grdArticleAVendreHistorique.AfficheExpand = True
        Me.grdArticleAVendreHistorique.AfficheExportExcel = False
        Me.grdArticleAVendreHistorique.AfficheExportMail = False
        Me.grdArticleAVendreHistorique.AfficheImprimer = False
        Me.grdArticleAVendreHistorique.AfficheLigneActive = False
        Me.grdArticleAVendreHistorique.AfficheNbLigne = True
        Me.grdArticleAVendreHistorique.AfficheNbSelect = False
        Me.grdArticleAVendreHistorique.AfficheRecherche = False
        Me.grdArticleAVendreHistorique.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdArticleAVendreHistorique.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdArticleAVendreHistorique.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdArticleAVendreHistorique.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdArticleAVendreHistorique.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdArticleAVendreHistorique.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdArticleAVendreHistorique.ColonneSelect = Nothing
        Me.grdArticleAVendreHistorique.ColToSearch = Nothing
        Me.grdArticleAVendreHistorique.ColumnsSortedByValue = CType(resources.GetObject("grdArticleAVendreHistorique.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdArticleAVendreHistorique.CreationFilter = Nothing
        Me.grdArticleAVendreHistorique.DataErrorCellAppearance = Appearance2
        Me.grdArticleAVendreHistorique.DataSource = Nothing
        Me.grdArticleAVendreHistorique.DefaultRowHeight = -1
        Me.grdArticleAVendreHistorique.ExpandDetail = True
        Me.grdArticleAVendreHistorique.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdArticleAVendreHistorique.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdArticleAVendreHistorique.LigneActive = 0
        Me.grdArticleAVendreHistorique.Location = New System.Drawing.Point(10, 106)
        Me.grdArticleAVendreHistorique.MarqueeText = ""
        Me.grdArticleAVendreHistorique.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdArticleAVendreHistorique.ModeExpand = VELRELIA.ControlsLook.ModeExpand.default_row
        Me.grdArticleAVendreHistorique.Name = "grdArticleAVendreHistorique"
        Me.grdArticleAVendreHistorique.NbSelect = 0
        Me.grdArticleAVendreHistorique.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdArticleAVendreHistorique.RowSelectorWidth = 0
        Me.grdArticleAVendreHistorique.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdArticleAVendreHistorique.RowSpacingBefore = -1
        Me.grdArticleAVendreHistorique.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdArticleAVendreHistorique.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdArticleAVendreHistorique.Size = New System.Drawing.Size(456, 371)
        Me.grdArticleAVendreHistorique.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdArticleAVendreHistorique.TabIndex = 2
        Me.grdArticleAVendreHistorique.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdArticleAVendreHistorique.ToolTipText = ""
        Me.grdArticleAVendreHistorique.UnSelectRow = True
        Me.grdArticleAVendreHistorique.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreArticleAVendreHistorique
        '
        Appearance33.BackColor = System.Drawing.Color.Transparent
        Appearance33.ForeColor = System.Drawing.Color.Navy
        Appearance33.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreArticleAVendreHistorique.Appearance = Appearance33
        Me.lblTitreArticleAVendreHistorique.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreArticleAVendreHistorique.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreArticleAVendreHistorique.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreArticleAVendreHistorique.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreArticleAVendreHistorique.Name = "lblTitreArticleAVendreHistorique"
        Me.lblTitreArticleAVendreHistorique.Size = New System.Drawing.Size(272, 24)
        Me.lblTitreArticleAVendreHistorique.TabIndex = 0
        Me.lblTitreArticleAVendreHistorique.Text = "Historique des articles vendus"
        '
        'BoutonsArticleAVendreHistorique
        '
        Me.BoutonsArticleAVendreHistorique.Ajout = True
        Me.BoutonsArticleAVendreHistorique.AjoutEnabled = True
        Me.BoutonsArticleAVendreHistorique.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BoutonsArticleAVendreHistorique.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsArticleAVendreHistorique.Cancel = False
        Me.BoutonsArticleAVendreHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsArticleAVendreHistorique.Location = New System.Drawing.Point(480, 101)
        Me.BoutonsArticleAVendreHistorique.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.BoutonsArticleAVendreHistorique.Modification = False
        Me.BoutonsArticleAVendreHistorique.ModificationEnabled = True
        Me.BoutonsArticleAVendreHistorique.Name = "BoutonsArticleAVendreHistorique"
        Me.BoutonsArticleAVendreHistorique.Size = New System.Drawing.Size(78, 66)
        Me.BoutonsArticleAVendreHistorique.Suppression = True
        Me.BoutonsArticleAVendreHistorique.SuppressionEnabled = True
        Me.BoutonsArticleAVendreHistorique.TabIndex = 3
        Me.BoutonsArticleAVendreHistorique.TextAjouter = "Ajouter"
        Me.BoutonsArticleAVendreHistorique.TextAnnuler = "Annuler"
        Me.BoutonsArticleAVendreHistorique.TextModifier = "Modifier"
        Me.BoutonsArticleAVendreHistorique.TextSupprimer = "Supprimer"
        '
        'tabPageArticleAVendreieConfiguration
        '
        Me.tabPageArticleAVendreieConfiguration.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageArticleAVendreieConfiguration.Name = "tabPageArticleAVendreieConfiguration"
        Me.tabPageArticleAVendreieConfiguration.Size = New System.Drawing.Size(573, 485)
        '
        'tabArticleAVendre
        '
        Appearance3.BackColor = System.Drawing.Color.BlanchedAlmond
        Appearance3.BackColor2 = System.Drawing.Color.LightSalmon
        Appearance3.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.tabArticleAVendre.ActiveTabAppearance = Appearance3
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Me.tabArticleAVendre.Appearance = Appearance4
        Appearance8.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabArticleAVendre.ClientAreaAppearance = Appearance8
        Me.tabArticleAVendre.Controls.Add(Me.tabSharedPageAccesArticleAVendreie)
        Me.tabArticleAVendre.Controls.Add(Me.tabPageArticleAVendreHistorique)
        Me.tabArticleAVendre.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabArticleAVendre.InterTabSpacing = New Infragistics.Win.DefaultableInteger(-8)
        Me.tabArticleAVendre.Location = New System.Drawing.Point(1, 45)
        Me.tabArticleAVendre.MinTabWidth = 95
        Me.tabArticleAVendre.Name = "tabArticleAVendre"
        Me.tabArticleAVendre.SharedControlsPage = Me.tabSharedPageAccesArticleAVendreie
        Me.tabArticleAVendre.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabArticleAVendre.Size = New System.Drawing.Size(577, 508)
        Appearance9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabArticleAVendre.TabHeaderAreaAppearance = Appearance9
        Me.tabArticleAVendre.TabIndex = 1
        Tab3.Key = "Historique"
        Tab3.TabPage = Me.tabPageArticleAVendreHistorique
        Tab3.Text = "Historique"
        Tab3.ToolTipText = "Historique des articles vendus"
        Me.tabArticleAVendre.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab3})
        Me.tabArticleAVendre.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.tabArticleAVendre.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'tabSharedPageAccesArticleAVendreie
        '
        Me.tabSharedPageAccesArticleAVendreie.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabSharedPageAccesArticleAVendreie.Name = "tabSharedPageAccesArticleAVendreie"
        Me.tabSharedPageAccesArticleAVendreie.Size = New System.Drawing.Size(573, 485)
        '
        'lblTitreArticleAVendreie
        '
        Appearance34.BackColor = System.Drawing.Color.Transparent
        Appearance34.ForeColor = System.Drawing.Color.MediumBlue
        Appearance34.ForeColorDisabled = System.Drawing.Color.MediumBlue
        Me.lblTitreArticleAVendreie.Appearance = Appearance34
        Me.lblTitreArticleAVendreie.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreArticleAVendreie.Font = New System.Drawing.Font("Trebuchet MS", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreArticleAVendreie.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreArticleAVendreie.Location = New System.Drawing.Point(70, 10)
        Me.lblTitreArticleAVendreie.Name = "lblTitreArticleAVendreie"
        Me.lblTitreArticleAVendreie.Size = New System.Drawing.Size(144, 24)
        Me.lblTitreArticleAVendreie.TabIndex = 0
        Me.lblTitreArticleAVendreie.Text = "Vente d'articles"
        '
        'imgTitre
        '
        Me.imgTitre.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgTitre.Image = CType(resources.GetObject("imgTitre.Image"), Object)
        Me.imgTitre.Location = New System.Drawing.Point(20, 5)
        Me.imgTitre.Name = "imgTitre"
        Me.imgTitre.ScaleImage = Infragistics.Win.ScaleImage.OnlyWhenNeeded
        Me.imgTitre.Size = New System.Drawing.Size(32, 32)
        Me.imgTitre.TabIndex = 0
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'lblTitreArticleAVendreieSolde
        '
        Appearance38.ForeColor = System.Drawing.Color.Black
        Appearance38.ForeColorDisabled = System.Drawing.Color.Black
        Appearance38.TextHAlignAsString = "Left"
        Appearance38.TextVAlignAsString = "Middle"
        Me.lblTitreArticleAVendreieSolde.Appearance = Appearance38
        Me.lblTitreArticleAVendreieSolde.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreArticleAVendreieSolde.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreArticleAVendreieSolde.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreArticleAVendreieSolde.Location = New System.Drawing.Point(38, 37)
        Me.lblTitreArticleAVendreieSolde.Name = "lblTitreArticleAVendreieSolde"
        Me.lblTitreArticleAVendreieSolde.Size = New System.Drawing.Size(76, 16)
        Me.lblTitreArticleAVendreieSolde.TabIndex = 0
        Me.lblTitreArticleAVendreieSolde.Text = "Solde actuel"
        '
        'TS_HoteArticleAVendre
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.imgTitre)
        Me.Controls.Add(Me.tabArticleAVendre)
        Me.Controls.Add(Me.lblTitreArticleAVendreie)
        Me.Name = "TS_HoteArticleAVendre"
        Me.Size = New System.Drawing.Size(585, 550)
        Me.tabPageArticleAVendreHistorique.ResumeLayout(False)
        Me.tabPageArticleAVendreHistorique.PerformLayout()
        CType(Me.txtArticleAVendreSolde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPeriode.ResumeLayout(False)
        CType(Me.tabArticleAVendre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabArticleAVendre.ResumeLayout(False)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabArticleAVendre As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabPageArticleAVendreieConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageArticleAVendreHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dtArticleAVendreHisto As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grdArticleAVendreHistorique As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreArticleAVendreHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsArticleAVendreHistorique As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreArticleAVendreie As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents imgTitre As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents tabSharedPageAccesArticleAVendreie As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents txtArticleAVendreSolde As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreArticleAVendreieSolde As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint

End Class
