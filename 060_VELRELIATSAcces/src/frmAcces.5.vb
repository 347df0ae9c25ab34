Imports System.Data.OleDb
Imports VELRELIA.Comm
Imports VELRELIA.Data
Imports VELRELIA.Data.Structures
Imports VELRELIA.BusinessEntities
Imports VELRELIA.ControlsLook

Imports Infragistics.Win

Imports VELRELIA.Forms

Partial Public Class frmAcces
    Inherits FormTS

#Region " Code généré par le Concepteur Windows Form "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcces))
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboGroupe.Appearance = Appearance8
        Me.cboGroupe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboGroupe.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboGroupe.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboGroupe.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboGroupe.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboGroupe.Location = New System.Drawing.Point(255, 11)
        Me.cboGroupe.Name = "cboGroupe"
        Me.cboGroupe.Size = New System.Drawing.Size(250, 23)
        Me.cboGroupe.TabIndex = 1
        Me.cmdGroupeImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdGroupeImprimer.Location = New System.Drawing.Point(703, 171)
        Me.cmdGroupeImprimer.Name = "cmdGroupeImprimer"
        Me.cmdGroupeImprimer.Size = New System.Drawing.Size(78, 36)
        Me.cmdGroupeImprimer.TabIndex = 6
        Me.BoutonsGroupe.Ajout = False
        Me.BoutonsGroupe.AjoutEnabled = True
        Me.BoutonsGroupe.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsGroupe.Cancel = False
        Me.BoutonsGroupe.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsGroupe.Location = New System.Drawing.Point(703, 53)
        Me.BoutonsGroupe.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.BoutonsGroupe.Modification = True
        Me.BoutonsGroupe.ModificationEnabled = True
        Me.BoutonsGroupe.Name = "BoutonsGroupe"
        Me.BoutonsGroupe.Size = New System.Drawing.Size(78, 77)
        Me.BoutonsGroupe.Suppression = False
        Me.BoutonsGroupe.SuppressionEnabled = True
        Me.BoutonsGroupe.TabIndex = 3
        Me.BoutonsGroupe.TextAjouter = "Ajouter"
        Me.BoutonsGroupe.TextAnnuler = "Annuler"
        Me.BoutonsGroupe.TextModifier = "Modifier"
        Me.BoutonsGroupe.TextSupprimer = "Supprimer"
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Appearance7.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Me.lblTitreGroupe.Appearance = Appearance7
        Me.lblTitreGroupe.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGroupe.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreGroupe.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGroupe.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreGroupe.Name = "lblTitreGroupe"
        Me.lblTitreGroupe.Size = New System.Drawing.Size(477, 24)
        Me.lblTitreGroupe.TabIndex = 0
        Me.lblTitreGroupe.Text = "Lecteurs liés au groupe"
        Me.grdGroupe.ActiveCell = Nothing
        Me.grdGroupe.ActiveRow = Nothing
        Me.grdGroupe.AfficheAjoutPanier = False
        Me.grdGroupe.AfficheAucuneDonnee = False
        Me.grdGroupe.AfficheExpand = False
        Me.grdGroupe.AfficheExportExcel = False
        Me.grdGroupe.AfficheExportMail = False
        Me.grdGroupe.AfficheImprimer = False
        Me.grdGroupe.AfficheLigneActive = False
        Me.grdGroupe.AfficheNbLigne = True
        Me.grdGroupe.AfficheNbSelect = False
        Me.grdGroupe.AfficheRecherche = False
        Me.grdGroupe.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdGroupe.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdGroupe.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdGroupe.BackColor = System.Drawing.SystemColors.Control
        Me.grdGroupe.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdGroupe.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdGroupe.ColonneSelect = Nothing
        Me.grdGroupe.ColToSearch = Nothing
        Me.grdGroupe.ColumnsSortedByValue = CType(resources.GetObject("grdGroupe.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdGroupe.CreationFilter = Nothing
        Me.grdGroupe.DataErrorCellAppearance = Appearance1
        Me.grdGroupe.DataSource = Nothing
        Me.grdGroupe.DefaultRowHeight = -1
        Me.grdGroupe.ExpandDetail = True
        Me.grdGroupe.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Always
        Me.grdGroupe.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdGroupe.LigneActive = 0
        Me.grdGroupe.Location = New System.Drawing.Point(12, 60)
        Me.grdGroupe.MarqueeText = ""
        Me.grdGroupe.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdGroupe.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Standard
        Me.grdGroupe.Name = "grdGroupe"
        Me.grdGroupe.NbSelect = 0
        Me.grdGroupe.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdGroupe.RowSelectorWidth = 0
        Me.grdGroupe.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdGroupe.RowSpacingBefore = -1
        Me.grdGroupe.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdGroupe.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdGroupe.Size = New System.Drawing.Size(680, 470)
        Me.grdGroupe.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdGroupe.TabIndex = 2
        Me.grdGroupe.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdGroupe.ToolTipText = ""
        Me.grdGroupe.UnSelectRow = True
        Me.grdGroupe.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        Me.tabPageGrilleType.Controls.Add(Me.pnlGrilleType)
        Me.tabPageGrilleType.Controls.Add(Me.grdGrilleType)
        Me.tabPageGrilleType.Controls.Add(Me.BoutonsGrilleType)
        Me.tabPageGrilleType.Controls.Add(Me.lblTitreGrilleType)
        Me.tabPageGrilleType.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageGrilleType.Name = "tabPageGrilleType"
        Me.tabPageGrilleType.Size = New System.Drawing.Size(988, 543)
        Me.pnlGrilleType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGrilleType.Controls.Add(Me.GrilleType)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleTypeDim)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleTypeSam)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleTypeVen)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleTypeJeu)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleTypeMer)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleTypeMar)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleTypeLun)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleType0)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleType2)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleType4)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleType6)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleType8)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleType10)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleType12)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleType14)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleType16)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleType18)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleType20)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleType22)
        Me.pnlGrilleType.Controls.Add(Me.lblTitreGrilleType24)
        Me.pnlGrilleType.Location = New System.Drawing.Point(43, 63)
        Me.pnlGrilleType.Name = "pnlGrilleType"
        Me.pnlGrilleType.Size = New System.Drawing.Size(621, 210)
        Me.pnlGrilleType.TabIndex = 3
        Me.GrilleType.AllowDrop = True
        Me.GrilleType.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.GrilleType.BackColor = System.Drawing.Color.Transparent
        Me.GrilleType.BeginTime = "00:00"
        Me.GrilleType.BoutonVisible = True
        Me.GrilleType.Location = New System.Drawing.Point(62, 24)
        Me.GrilleType.Name = "GrilleType"
        Me.GrilleType.NbJours = 7
        Me.GrilleType.NbMinuteSection = 15
        Me.GrilleType.NbSections = 96
        Me.GrilleType.Regroupements = 4
        Me.GrilleType.Size = New System.Drawing.Size(550, 174)
        Me.GrilleType.SpaceGroup = 2
        Me.GrilleType.SpaceJour = 2
        Me.GrilleType.TabIndex = 1
        Me.GrilleType.Valeur = New String() {"", "", "", "", "", "", ""}
        Me.GrilleType.ZoneValide = New String() {"", "", "", "", "", "", ""}
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleTypeDim.Appearance = Appearance2
        Me.lblTitreGrilleTypeDim.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleTypeDim.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleTypeDim.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleTypeDim.Location = New System.Drawing.Point(8, 174)
        Me.lblTitreGrilleTypeDim.Name = "lblTitreGrilleTypeDim"
        Me.lblTitreGrilleTypeDim.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleTypeDim.TabIndex = 0
        Me.lblTitreGrilleTypeDim.Text = "Dimanche"
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleTypeSam.Appearance = Appearance3
        Me.lblTitreGrilleTypeSam.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleTypeSam.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleTypeSam.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleTypeSam.Location = New System.Drawing.Point(8, 149)
        Me.lblTitreGrilleTypeSam.Name = "lblTitreGrilleTypeSam"
        Me.lblTitreGrilleTypeSam.Size = New System.Drawing.Size(44, 18)
        Me.lblTitreGrilleTypeSam.TabIndex = 0
        Me.lblTitreGrilleTypeSam.Text = "Samedi"
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleTypeVen.Appearance = Appearance4
        Me.lblTitreGrilleTypeVen.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleTypeVen.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleTypeVen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleTypeVen.Location = New System.Drawing.Point(8, 124)
        Me.lblTitreGrilleTypeVen.Name = "lblTitreGrilleTypeVen"
        Me.lblTitreGrilleTypeVen.Size = New System.Drawing.Size(52, 18)
        Me.lblTitreGrilleTypeVen.TabIndex = 0
        Me.lblTitreGrilleTypeVen.Text = "Vendredi"
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleTypeJeu.Appearance = Appearance5
        Me.lblTitreGrilleTypeJeu.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleTypeJeu.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleTypeJeu.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleTypeJeu.Location = New System.Drawing.Point(8, 99)
        Me.lblTitreGrilleTypeJeu.Name = "lblTitreGrilleTypeJeu"
        Me.lblTitreGrilleTypeJeu.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleTypeJeu.TabIndex = 0
        Me.lblTitreGrilleTypeJeu.Text = "Jeudi"
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleTypeMer.Appearance = Appearance6
        Me.lblTitreGrilleTypeMer.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleTypeMer.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleTypeMer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleTypeMer.Location = New System.Drawing.Point(8, 74)
        Me.lblTitreGrilleTypeMer.Name = "lblTitreGrilleTypeMer"
        Me.lblTitreGrilleTypeMer.Size = New System.Drawing.Size(49, 18)
        Me.lblTitreGrilleTypeMer.TabIndex = 0
        Me.lblTitreGrilleTypeMer.Text = "Mercredi"
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleTypeMar.Appearance = Appearance9
        Me.lblTitreGrilleTypeMar.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleTypeMar.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleTypeMar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleTypeMar.Location = New System.Drawing.Point(8, 49)
        Me.lblTitreGrilleTypeMar.Name = "lblTitreGrilleTypeMar"
        Me.lblTitreGrilleTypeMar.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleTypeMar.TabIndex = 0
        Me.lblTitreGrilleTypeMar.Text = "Mardi"
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Left"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleTypeLun.Appearance = Appearance10
        Me.lblTitreGrilleTypeLun.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleTypeLun.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleTypeLun.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleTypeLun.Location = New System.Drawing.Point(8, 24)
        Me.lblTitreGrilleTypeLun.Name = "lblTitreGrilleTypeLun"
        Me.lblTitreGrilleTypeLun.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleTypeLun.TabIndex = 0
        Me.lblTitreGrilleTypeLun.Text = "Lundi"
        Appearance11.ForeColor = System.Drawing.Color.Blue
        Appearance11.TextHAlignAsString = "Center"
        Me.lblTitreGrilleType0.Appearance = Appearance11
        Me.lblTitreGrilleType0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitreGrilleType0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleType0.Location = New System.Drawing.Point(50, 1)
        Me.lblTitreGrilleType0.Name = "lblTitreGrilleType0"
        Me.lblTitreGrilleType0.Size = New System.Drawing.Size(27, 24)
        Me.lblTitreGrilleType0.TabIndex = 0
        Me.lblTitreGrilleType0.Text = "0h |"
        Appearance15.TextHAlignAsString = "Center"
        Me.lblTitreGrilleType2.Appearance = Appearance15
        Me.lblTitreGrilleType2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleType2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleType2.Location = New System.Drawing.Point(97, 1)
        Me.lblTitreGrilleType2.Name = "lblTitreGrilleType2"
        Me.lblTitreGrilleType2.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrilleType2.TabIndex = 0
        Me.lblTitreGrilleType2.Text = "2h |"
        Appearance16.TextHAlignAsString = "Center"
        Me.lblTitreGrilleType4.Appearance = Appearance16
        Me.lblTitreGrilleType4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleType4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleType4.Location = New System.Drawing.Point(141, 1)
        Me.lblTitreGrilleType4.Name = "lblTitreGrilleType4"
        Me.lblTitreGrilleType4.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrilleType4.TabIndex = 0
        Me.lblTitreGrilleType4.Text = "4h |"
        Appearance17.TextHAlignAsString = "Center"
        Me.lblTitreGrilleType6.Appearance = Appearance17
        Me.lblTitreGrilleType6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleType6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleType6.Location = New System.Drawing.Point(185, 1)
        Me.lblTitreGrilleType6.Name = "lblTitreGrilleType6"
        Me.lblTitreGrilleType6.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrilleType6.TabIndex = 0
        Me.lblTitreGrilleType6.Text = "6h |"
        Appearance18.TextHAlignAsString = "Center"
        Me.lblTitreGrilleType8.Appearance = Appearance18
        Me.lblTitreGrilleType8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleType8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleType8.Location = New System.Drawing.Point(229, 1)
        Me.lblTitreGrilleType8.Name = "lblTitreGrilleType8"
        Me.lblTitreGrilleType8.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrilleType8.TabIndex = 0
        Me.lblTitreGrilleType8.Text = "8h |"
        Appearance19.TextHAlignAsString = "Center"
        Me.lblTitreGrilleType10.Appearance = Appearance19
        Me.lblTitreGrilleType10.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleType10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleType10.Location = New System.Drawing.Point(268, 1)
        Me.lblTitreGrilleType10.Name = "lblTitreGrilleType10"
        Me.lblTitreGrilleType10.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrilleType10.TabIndex = 0
        Me.lblTitreGrilleType10.Text = "10h |"
        Appearance20.ForeColor = System.Drawing.Color.Blue
        Appearance20.TextHAlignAsString = "Center"
        Me.lblTitreGrilleType12.Appearance = Appearance20
        Me.lblTitreGrilleType12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitreGrilleType12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleType12.Location = New System.Drawing.Point(312, 1)
        Me.lblTitreGrilleType12.Name = "lblTitreGrilleType12"
        Me.lblTitreGrilleType12.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrilleType12.TabIndex = 0
        Me.lblTitreGrilleType12.Text = "12h |"
        Appearance21.TextHAlignAsString = "Center"
        Me.lblTitreGrilleType14.Appearance = Appearance21
        Me.lblTitreGrilleType14.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleType14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleType14.Location = New System.Drawing.Point(356, 1)
        Me.lblTitreGrilleType14.Name = "lblTitreGrilleType14"
        Me.lblTitreGrilleType14.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrilleType14.TabIndex = 0
        Me.lblTitreGrilleType14.Text = "14h |"
        Appearance22.TextHAlignAsString = "Center"
        Me.lblTitreGrilleType16.Appearance = Appearance22
        Me.lblTitreGrilleType16.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleType16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleType16.Location = New System.Drawing.Point(399, 1)
        Me.lblTitreGrilleType16.Name = "lblTitreGrilleType16"
        Me.lblTitreGrilleType16.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrilleType16.TabIndex = 0
        Me.lblTitreGrilleType16.Text = "16h |"
        Appearance23.TextHAlignAsString = "Center"
        Me.lblTitreGrilleType18.Appearance = Appearance23
        Me.lblTitreGrilleType18.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleType18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleType18.Location = New System.Drawing.Point(443, 1)
        Me.lblTitreGrilleType18.Name = "lblTitreGrilleType18"
        Me.lblTitreGrilleType18.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrilleType18.TabIndex = 0
        Me.lblTitreGrilleType18.Text = "18h |"
        Appearance24.TextHAlignAsString = "Center"
        Me.lblTitreGrilleType20.Appearance = Appearance24
        Me.lblTitreGrilleType20.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleType20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleType20.Location = New System.Drawing.Point(487, 1)
        Me.lblTitreGrilleType20.Name = "lblTitreGrilleType20"
        Me.lblTitreGrilleType20.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrilleType20.TabIndex = 0
        Me.lblTitreGrilleType20.Text = "20h |"
        Appearance25.TextHAlignAsString = "Center"
        Me.lblTitreGrilleType22.Appearance = Appearance25
        Me.lblTitreGrilleType22.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitreGrilleType22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleType22.Location = New System.Drawing.Point(530, 1)
        Me.lblTitreGrilleType22.Name = "lblTitreGrilleType22"
        Me.lblTitreGrilleType22.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrilleType22.TabIndex = 0
        Me.lblTitreGrilleType22.Text = "22h |"
        Appearance26.ForeColor = System.Drawing.Color.Blue
        Appearance26.TextHAlignAsString = "Center"
        Me.lblTitreGrilleType24.Appearance = Appearance26
        Me.lblTitreGrilleType24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitreGrilleType24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleType24.Location = New System.Drawing.Point(571, 1)
        Me.lblTitreGrilleType24.Name = "lblTitreGrilleType24"
        Me.lblTitreGrilleType24.Size = New System.Drawing.Size(27, 24)
        Me.lblTitreGrilleType24.TabIndex = 0
        Me.lblTitreGrilleType24.Text = "24h |"
        Me.grdGrilleType.ActiveCell = Nothing
        Me.grdGrilleType.ActiveRow = Nothing
        Me.grdGrilleType.AfficheAjoutPanier = False
        Me.grdGrilleType.AfficheAucuneDonnee = False
        Me.grdGrilleType.AfficheExpand = False
        Me.grdGrilleType.AfficheExportExcel = False
        Me.grdGrilleType.AfficheExportMail = False
        Me.grdGrilleType.AfficheImprimer = True
        Me.grdGrilleType.AfficheLigneActive = False
        Me.grdGrilleType.AfficheNbLigne = True
        Me.grdGrilleType.AfficheNbSelect = False
        Me.grdGrilleType.AfficheRecherche = False
        Me.grdGrilleType.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdGrilleType.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdGrilleType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdGrilleType.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdGrilleType.BackColor = System.Drawing.SystemColors.Control
        Me.grdGrilleType.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdGrilleType.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdGrilleType.ColonneSelect = Nothing
        Me.grdGrilleType.ColToSearch = Nothing
        Me.grdGrilleType.ColumnsSortedByValue = CType(resources.GetObject("grdGrilleType.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdGrilleType.CreationFilter = Nothing
        Me.grdGrilleType.DataErrorCellAppearance = Appearance27
        Me.grdGrilleType.DataSource = Nothing
        Me.grdGrilleType.DefaultRowHeight = -1
        Me.grdGrilleType.ExpandDetail = True
        Me.grdGrilleType.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Always
        Me.grdGrilleType.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdGrilleType.LigneActive = 0
        Me.grdGrilleType.Location = New System.Drawing.Point(12, 60)
        Me.grdGrilleType.MarqueeText = ""
        Me.grdGrilleType.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.grdGrilleType.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Standard
        Me.grdGrilleType.Name = "grdGrilleType"
        Me.grdGrilleType.NbSelect = 0
        Me.grdGrilleType.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdGrilleType.RowSelectorWidth = 0
        Me.grdGrilleType.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdGrilleType.RowSpacingBefore = -1
        Me.grdGrilleType.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdGrilleType.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdGrilleType.Size = New System.Drawing.Size(680, 470)
        Me.grdGrilleType.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdGrilleType.TabIndex = 1
        Me.grdGrilleType.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdGrilleType.ToolTipText = ""
        Me.grdGrilleType.UnSelectRow = True
        Me.grdGrilleType.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        Me.BoutonsGrilleType.Ajout = True
        Me.BoutonsGrilleType.AjoutEnabled = True
        Me.BoutonsGrilleType.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.BoutonsGrilleType.Cancel = False
        Me.BoutonsGrilleType.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsGrilleType.Location = New System.Drawing.Point(704, 53)
        Me.BoutonsGrilleType.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Standard
        Me.BoutonsGrilleType.Modification = True
        Me.BoutonsGrilleType.ModificationEnabled = True
        Me.BoutonsGrilleType.Name = "BoutonsGrilleType"
        Me.BoutonsGrilleType.Size = New System.Drawing.Size(78, 106)
        Me.BoutonsGrilleType.Suppression = True
        Me.BoutonsGrilleType.SuppressionEnabled = True
        Me.BoutonsGrilleType.TabIndex = 2
        Me.BoutonsGrilleType.TextAjouter = "Ajouter"
        Me.BoutonsGrilleType.TextAnnuler = "Annuler"
        Me.BoutonsGrilleType.TextModifier = "Modifier"
        Me.BoutonsGrilleType.TextSupprimer = "Supprimer"
        Me.lblTitreGrilleType.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreGrilleType.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreGrilleType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleType.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreGrilleType.Name = "lblTitreGrilleType"
        Me.lblTitreGrilleType.Size = New System.Drawing.Size(407, 24)
        Me.lblTitreGrilleType.TabIndex = 0
        Me.lblTitreGrilleType.Text = "Définition des grilles types"
        Me.UltraTabPageControl1.Controls.Add(Me.UltraPictureBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraGroupBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.grdRegroupement)
        Me.UltraTabPageControl1.Controls.Add(Me.BoutonsRegroupement)
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(988, 543)
        Appearance28.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance28
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(568, 218)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 16
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.Label6)
        Me.UltraGroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox1.Location = New System.Drawing.Point(550, 229)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(422, 297)
        Me.UltraGroupBox1.TabIndex = 15
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(15, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(429, 271)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = resources.GetString("Label6.Text")
        Me.grdRegroupement.ActiveCell = Nothing
        Me.grdRegroupement.ActiveRow = Nothing
        Me.grdRegroupement.AfficheAjoutPanier = False
        Me.grdRegroupement.AfficheAucuneDonnee = False
        Me.grdRegroupement.AfficheExpand = False
        Me.grdRegroupement.AfficheExportExcel = False
        Me.grdRegroupement.AfficheExportMail = False
        Me.grdRegroupement.AfficheImprimer = True
        Me.grdRegroupement.AfficheLigneActive = False
        Me.grdRegroupement.AfficheNbLigne = True
        Me.grdRegroupement.AfficheNbSelect = False
        Me.grdRegroupement.AfficheRecherche = False
        Me.grdRegroupement.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdRegroupement.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdRegroupement.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdRegroupement.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdRegroupement.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdRegroupement.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdRegroupement.ColonneSelect = Nothing
        Me.grdRegroupement.ColToSearch = Nothing
        Me.grdRegroupement.ColumnsSortedByValue = CType(resources.GetObject("grdRegroupement.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRegroupement.CreationFilter = Nothing
        Me.grdRegroupement.DataErrorCellAppearance = Appearance29
        Me.grdRegroupement.DataSource = Nothing
        Me.grdRegroupement.DefaultRowHeight = -1
        Me.grdRegroupement.ExpandDetail = True
    End Sub

#End Region

End Class
