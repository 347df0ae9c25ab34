<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOR
    Inherits VELRELIA.Forms.FormTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOR))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.tabPageEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblTexteInfo1 = New System.Windows.Forms.Label()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer()
        Me.grdEditionOR = New VELRELIA.ControlsLook.TS_Grid()
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.grpImprimer = New System.Windows.Forms.GroupBox()
        Me.cmdEditionDefinitive = New VELRELIA.ControlsLook.TS_Bouton()
        Me.cmdEditerRTFVisa = New VELRELIA.ControlsLook.TS_BoutonEditer()
        Me.cmdImprimer = New Infragistics.Win.Misc.UltraButton()
        Me.SelectPrinter = New VELRELIA.ControlsLook.TS_SelectPrinter()
        Me.lblTitreEdition = New System.Windows.Forms.Label()
        Me.grpSelectionEdition = New System.Windows.Forms.GroupBox()
        Me.spnNumOR = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.lblTitreNumBe = New System.Windows.Forms.Label()
        Me.cboMois = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.BoutonsHistorique = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.grdHistoDetailOR = New VELRELIA.ControlsLook.TS_Grid()
        Me.cmdDuplicata = New Infragistics.Win.Misc.UltraButton()
        Me.lblTitreHistorique = New System.Windows.Forms.Label()
        Me.grdHistoOR = New VELRELIA.ControlsLook.TS_Grid()
        Me.tabOR = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode()
        Me.pnlForm.SuspendLayout()
        Me.tabPageEdition.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpImprimer.SuspendLayout()
        Me.grpSelectionEdition.SuspendLayout()
        CType(Me.cboMois, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageHistorique.SuspendLayout()
        CType(Me.tabOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOR.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabOR)
        Me.pnlForm.Size = New System.Drawing.Size(1006, 579)
        Me.pnlForm.Controls.SetChildIndex(Me.tabOR, 0)
        '
        'tabPageEdition
        '
        Me.tabPageEdition.Controls.Add(Me.GroupBox1)
        Me.tabPageEdition.Controls.Add(Me.cmdAppliquer)
        Me.tabPageEdition.Controls.Add(Me.grdEditionOR)
        Me.tabPageEdition.Controls.Add(Me.cboEtab)
        Me.tabPageEdition.Controls.Add(Me.grpImprimer)
        Me.tabPageEdition.Controls.Add(Me.lblTitreEdition)
        Me.tabPageEdition.Controls.Add(Me.grpSelectionEdition)
        Me.tabPageEdition.Location = New System.Drawing.Point(2, 34)
        Me.tabPageEdition.Name = "tabPageEdition"
        Me.tabPageEdition.Size = New System.Drawing.Size(1002, 543)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblTexteInfo1)
        Me.GroupBox1.Controls.Add(Me.UltraPictureBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(364, 126)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        '
        'lblTexteInfo1
        '
        Me.lblTexteInfo1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexteInfo1.ForeColor = System.Drawing.Color.Blue
        Me.lblTexteInfo1.Location = New System.Drawing.Point(9, 35)
        Me.lblTexteInfo1.Name = "lblTexteInfo1"
        Me.lblTexteInfo1.Size = New System.Drawing.Size(348, 74)
        Me.lblTexteInfo1.TabIndex = 8
        Me.lblTexteInfo1.Text = "L'ordre de recette ne concerne que les consommations  des élèves / commensaux (st" & _
            "agiaires)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Les cartes jetables ne sont pas représentées ici (voir FQE)."
        '
        'UltraPictureBox1
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance1
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(6, 0)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 9
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(8, 182)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Visualiser"
        Me.cmdAppliquer.Size = New System.Drawing.Size(77, 35)
        Me.cmdAppliquer.TabIndex = 5
        '
        'grdEditionOR
        '
        Me.grdEditionOR.ActiveCell = Nothing
        Me.grdEditionOR.ActiveRow = Nothing
        Me.grdEditionOR.AfficheAjoutPanier = False
        Me.grdEditionOR.AfficheAucuneDonnee = True
        Me.grdEditionOR.AfficheExpand = False
        Me.grdEditionOR.AfficheExportExcel = True
        Me.grdEditionOR.AfficheExportMail = False
        Me.grdEditionOR.AfficheImprimer = True
        Me.grdEditionOR.AfficheLigneActive = False
        Me.grdEditionOR.AfficheNbLigne = True
        Me.grdEditionOR.AfficheNbSelect = False
        Me.grdEditionOR.AfficheRecherche = True
        Me.grdEditionOR.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdEditionOR.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdEditionOR.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEditionOR.BackColor = System.Drawing.SystemColors.Control
        Me.grdEditionOR.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdEditionOR.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdEditionOR.ColonneSelect = Nothing
        Me.grdEditionOR.ColToSearch = Nothing
        Me.grdEditionOR.ColumnsSortedByValue = CType(resources.GetObject("grdEditionOR.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdEditionOR.CreationFilter = Nothing
        Me.grdEditionOR.DataErrorCellAppearance = Appearance2
        Me.grdEditionOR.DataSource = Nothing
        Me.grdEditionOR.DefaultRowHeight = -1
        Me.grdEditionOR.ExpandDetail = True
        Me.grdEditionOR.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdEditionOR.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdEditionOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdEditionOR.LigneActive = 0
        Me.grdEditionOR.Location = New System.Drawing.Point(9, 187)
        Me.grdEditionOR.MarqueeText = ""
        Me.grdEditionOR.ModeEdit = VELRELIA.ControlsLook.ModeEdit.EditTout
        Me.grdEditionOR.ModeExpand = VELRELIA.ControlsLook.ModeExpand.ExpandAutomatique
        Me.grdEditionOR.Name = "grdEditionOR"
        Me.grdEditionOR.NbSelect = 0
        Me.grdEditionOR.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdEditionOR.RowSelectorWidth = 0
        Me.grdEditionOR.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdEditionOR.RowSpacingBefore = -1
        Me.grdEditionOR.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdEditionOR.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdEditionOR.Size = New System.Drawing.Size(982, 343)
        Me.grdEditionOR.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEditionOR.TabIndex = 6
        Me.grdEditionOR.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdEditionOR.ToolTipText = ""
        Me.grdEditionOR.UnSelectRow = True
        Me.grdEditionOR.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(202, 12)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(245, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'grpImprimer
        '
        Me.grpImprimer.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimer.Controls.Add(Me.cmdEditionDefinitive)
        Me.grpImprimer.Controls.Add(Me.cmdEditerRTFVisa)
        Me.grpImprimer.Controls.Add(Me.cmdImprimer)
        Me.grpImprimer.Controls.Add(Me.SelectPrinter)
        Me.grpImprimer.Location = New System.Drawing.Point(722, 12)
        Me.grpImprimer.Name = "grpImprimer"
        Me.grpImprimer.Size = New System.Drawing.Size(269, 162)
        Me.grpImprimer.TabIndex = 7
        Me.grpImprimer.TabStop = False
        Me.grpImprimer.Text = "Imprimer"
        '
        'cmdEditionDefinitive
        '
        Appearance9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Me.cmdEditionDefinitive.Appearance = Appearance9
        Me.cmdEditionDefinitive.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionDefinitive.Enabled = False
        Me.cmdEditionDefinitive.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdEditionDefinitive.Location = New System.Drawing.Point(170, 61)
        Me.cmdEditionDefinitive.Name = "cmdEditionDefinitive"
        Me.cmdEditionDefinitive.Size = New System.Drawing.Size(80, 40)
        Me.cmdEditionDefinitive.TabIndex = 7
        Me.cmdEditionDefinitive.Text = "Edition définitive"
        Me.cmdEditionDefinitive.UltraToolTipInfo = Nothing
        '
        'cmdEditerRTFVisa
        '
        Me.cmdEditerRTFVisa.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFVisa.ForeColor = System.Drawing.Color.Black
        Me.cmdEditerRTFVisa.Location = New System.Drawing.Point(18, 107)
        Me.cmdEditerRTFVisa.Name = "cmdEditerRTFVisa"
        Me.cmdEditerRTFVisa.SetText = "Modifier le visa"
        Me.cmdEditerRTFVisa.Size = New System.Drawing.Size(85, 40)
        Me.cmdEditerRTFVisa.TabIndex = 6
        Me.cmdEditerRTFVisa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdEditerRTFVisa.UseAnchor = True
        '
        'cmdImprimer
        '
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        Me.cmdImprimer.Appearance = Appearance10
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimer.Location = New System.Drawing.Point(18, 66)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(85, 35)
        Me.cmdImprimer.TabIndex = 2
        Me.cmdImprimer.Text = "Imprimer Brouillard"
        '
        'SelectPrinter
        '
        Me.SelectPrinter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SelectPrinter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectPrinter.Location = New System.Drawing.Point(18, 25)
        Me.SelectPrinter.Name = "SelectPrinter"
        Me.SelectPrinter.PrinterName = ""
        Me.SelectPrinter.PrinterSelectedIsDefault = False
        Me.SelectPrinter.Size = New System.Drawing.Size(232, 23)
        Me.SelectPrinter.TabIndex = 1
        '
        'lblTitreEdition
        '
        Me.lblTitreEdition.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEdition.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreEdition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEdition.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreEdition.Name = "lblTitreEdition"
        Me.lblTitreEdition.Size = New System.Drawing.Size(285, 24)
        Me.lblTitreEdition.TabIndex = 0
        Me.lblTitreEdition.Text = "Ordre de recette"
        '
        'grpSelectionEdition
        '
        Me.grpSelectionEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpSelectionEdition.Controls.Add(Me.tsPeriode)
        Me.grpSelectionEdition.Controls.Add(Me.spnNumOR)
        Me.grpSelectionEdition.Controls.Add(Me.lblTitreNumBe)
        Me.grpSelectionEdition.Controls.Add(Me.cboMois)
        Me.grpSelectionEdition.Controls.Add(Me.Label2)
        Me.grpSelectionEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSelectionEdition.Location = New System.Drawing.Point(393, 48)
        Me.grpSelectionEdition.Name = "grpSelectionEdition"
        Me.grpSelectionEdition.Size = New System.Drawing.Size(312, 126)
        Me.grpSelectionEdition.TabIndex = 4
        Me.grpSelectionEdition.TabStop = False
        Me.grpSelectionEdition.Text = "Paramètres"
        '
        'spnNumOR
        '
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance11.FontData.BoldAsString = "True"
        Appearance11.FontData.Name = "Verdana"
        Appearance11.FontData.SizeInPoints = 10.0!
        Appearance11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance11.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance11.TextHAlignAsString = "Right"
        Me.spnNumOR.Appearance = Appearance11
        Me.spnNumOR.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.spnNumOR.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.NumericNonNegative
        Me.spnNumOR.InputMask = "nnnnnnn"
        Me.spnNumOR.Location = New System.Drawing.Point(75, 60)
        Me.spnNumOR.MaxValue = "9999999"
        Me.spnNumOR.MinValue = "1"
        Me.spnNumOR.Name = "spnNumOR"
        Me.spnNumOR.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.spnNumOR.Size = New System.Drawing.Size(214, 24)
        Me.spnNumOR.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.spnNumOR.TabIndex = 10
        Me.spnNumOR.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.spnNumOR.Text = "9999999"
        '
        'lblTitreNumBe
        '
        Me.lblTitreNumBe.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreNumBe.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreNumBe.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNumBe.Location = New System.Drawing.Point(20, 65)
        Me.lblTitreNumBe.Name = "lblTitreNumBe"
        Me.lblTitreNumBe.Size = New System.Drawing.Size(53, 18)
        Me.lblTitreNumBe.TabIndex = 9
        Me.lblTitreNumBe.Text = "Numéro"
        '
        'cboMois
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboMois.Appearance = Appearance12
        Me.cboMois.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboMois.Location = New System.Drawing.Point(75, 30)
        Me.cboMois.Name = "cboMois"
        Me.cboMois.Size = New System.Drawing.Size(214, 22)
        Me.cboMois.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(20, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 14)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Mois"
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.BoutonsHistorique)
        Me.tabPageHistorique.Controls.Add(Me.grdHistoDetailOR)
        Me.tabPageHistorique.Controls.Add(Me.cmdDuplicata)
        Me.tabPageHistorique.Controls.Add(Me.lblTitreHistorique)
        Me.tabPageHistorique.Controls.Add(Me.grdHistoOR)
        Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(1002, 543)
        '
        'BoutonsHistorique
        '
        Me.BoutonsHistorique.Ajout = False
        Me.BoutonsHistorique.AjoutEnabled = True
        Me.BoutonsHistorique.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsHistorique.Cancel = False
        Me.BoutonsHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsHistorique.Location = New System.Drawing.Point(672, 84)
        Me.BoutonsHistorique.ModeEdit = VELRELIA.ControlsLook.ModeEdit.EditTout
        Me.BoutonsHistorique.Modification = False
        Me.BoutonsHistorique.ModificationEnabled = True
        Me.BoutonsHistorique.Name = "BoutonsHistorique"
        Me.BoutonsHistorique.Size = New System.Drawing.Size(78, 34)
        Me.BoutonsHistorique.Suppression = True
        Me.BoutonsHistorique.SuppressionEnabled = True
        Me.BoutonsHistorique.TabIndex = 5
        Me.BoutonsHistorique.TextAjouter = "Ajouter"
        Me.BoutonsHistorique.TextAnnuler = "Annuler"
        Me.BoutonsHistorique.TextModifier = "Modifier"
        Me.BoutonsHistorique.TextSupprimer = "Supprimer"
        '
        'grdHistoDetailOR
        '
        Me.grdHistoDetailOR.ActiveCell = Nothing
        Me.grdHistoDetailOR.ActiveRow = Nothing
        Me.grdHistoDetailOR.AfficheAjoutPanier = False
        Me.grdHistoDetailOR.AfficheAucuneDonnee = False
        Me.grdHistoDetailOR.AfficheExpand = False
        Me.grdHistoDetailOR.AfficheExportExcel = True
        Me.grdHistoDetailOR.AfficheExportMail = False
        Me.grdHistoDetailOR.AfficheImprimer = False
        Me.grdHistoDetailOR.AfficheLigneActive = False
        Me.grdHistoDetailOR.AfficheNbLigne = True
        Me.grdHistoDetailOR.AfficheNbSelect = False
        Me.grdHistoDetailOR.AfficheRecherche = True
        Me.grdHistoDetailOR.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHistoDetailOR.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHistoDetailOR.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHistoDetailOR.BackColor = System.Drawing.SystemColors.Control
        Me.grdHistoDetailOR.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHistoDetailOR.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHistoDetailOR.ColonneSelect = Nothing
        Me.grdHistoDetailOR.ColToSearch = Nothing
        Me.grdHistoDetailOR.ColumnsSortedByValue = CType(resources.GetObject("grdHistoDetailOR.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHistoDetailOR.CreationFilter = Nothing
        Me.grdHistoDetailOR.DataErrorCellAppearance = Appearance4
        Me.grdHistoDetailOR.DataSource = Nothing
        Me.grdHistoDetailOR.DefaultRowHeight = -1
        Me.grdHistoDetailOR.ExpandDetail = True
        Me.grdHistoDetailOR.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHistoDetailOR.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHistoDetailOR.LigneActive = 0
        Me.grdHistoDetailOR.Location = New System.Drawing.Point(10, 240)
        Me.grdHistoDetailOR.MarqueeText = ""
        Me.grdHistoDetailOR.ModeEdit = VELRELIA.ControlsLook.ModeEdit.EditTout
        Me.grdHistoDetailOR.ModeExpand = VELRELIA.ControlsLook.ModeExpand.ExpandAutomatique
        Me.grdHistoDetailOR.Name = "grdHistoDetailOR"
        Me.grdHistoDetailOR.NbSelect = 0
        Me.grdHistoDetailOR.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHistoDetailOR.RowSelectorWidth = 0
        Me.grdHistoDetailOR.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHistoDetailOR.RowSpacingBefore = -1
        Me.grdHistoDetailOR.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHistoDetailOR.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHistoDetailOR.Size = New System.Drawing.Size(946, 296)
        Me.grdHistoDetailOR.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHistoDetailOR.TabIndex = 4
        Me.grdHistoDetailOR.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHistoDetailOR.Text = "Contenu de l'ordre de recette"
        Me.grdHistoDetailOR.ToolTipText = ""
        Me.grdHistoDetailOR.UnSelectRow = True
        Me.grdHistoDetailOR.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdDuplicata
        '
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Me.cmdDuplicata.Appearance = Appearance5
        Me.cmdDuplicata.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDuplicata.Location = New System.Drawing.Point(672, 50)
        Me.cmdDuplicata.Name = "cmdDuplicata"
        Me.cmdDuplicata.Size = New System.Drawing.Size(78, 28)
        Me.cmdDuplicata.TabIndex = 2
        Me.cmdDuplicata.Text = "Duplicata"
        '
        'lblTitreHistorique
        '
        Me.lblTitreHistorique.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHistorique.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHistorique.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHistorique.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreHistorique.Name = "lblTitreHistorique"
        Me.lblTitreHistorique.Size = New System.Drawing.Size(634, 26)
        Me.lblTitreHistorique.TabIndex = 0
        Me.lblTitreHistorique.Text = "Historique des ordres de recette (Editions définitives)"
        '
        'grdHistoOR
        '
        Me.grdHistoOR.ActiveCell = Nothing
        Me.grdHistoOR.ActiveRow = Nothing
        Me.grdHistoOR.AfficheAjoutPanier = False
        Me.grdHistoOR.AfficheAucuneDonnee = False
        Me.grdHistoOR.AfficheExpand = False
        Me.grdHistoOR.AfficheExportExcel = False
        Me.grdHistoOR.AfficheExportMail = False
        Me.grdHistoOR.AfficheImprimer = False
        Me.grdHistoOR.AfficheLigneActive = False
        Me.grdHistoOR.AfficheNbLigne = True
        Me.grdHistoOR.AfficheNbSelect = False
        Me.grdHistoOR.AfficheRecherche = True
        Me.grdHistoOR.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHistoOR.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHistoOR.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdHistoOR.BackColor = System.Drawing.SystemColors.Control
        Me.grdHistoOR.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHistoOR.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHistoOR.ColonneSelect = Nothing
        Me.grdHistoOR.ColToSearch = Nothing
        Me.grdHistoOR.ColumnsSortedByValue = CType(resources.GetObject("grdHistoOR.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHistoOR.CreationFilter = Nothing
        Me.grdHistoOR.DataErrorCellAppearance = Appearance6
        Me.grdHistoOR.DataSource = Nothing
        Me.grdHistoOR.DefaultRowHeight = -1
        Me.grdHistoOR.ExpandDetail = True
        Me.grdHistoOR.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHistoOR.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHistoOR.LigneActive = 0
        Me.grdHistoOR.Location = New System.Drawing.Point(10, 50)
        Me.grdHistoOR.MarqueeText = ""
        Me.grdHistoOR.ModeEdit = VELRELIA.ControlsLook.ModeEdit.EditTout
        Me.grdHistoOR.ModeExpand = VELRELIA.ControlsLook.ModeExpand.ExpandAutomatique
        Me.grdHistoOR.Name = "grdHistoOR"
        Me.grdHistoOR.NbSelect = 0
        Me.grdHistoOR.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHistoOR.RowSelectorWidth = 0
        Me.grdHistoOR.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHistoOR.RowSpacingBefore = -1
        Me.grdHistoOR.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHistoOR.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdHistoOR.Size = New System.Drawing.Size(650, 177)
        Me.grdHistoOR.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHistoOR.TabIndex = 1
        Me.grdHistoOR.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHistoOR.Text = "Ordres de recette validés"
        Me.grdHistoOR.ToolTipText = ""
        Me.grdHistoOR.UnSelectRow = True
        Me.grdHistoOR.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabOR
        '
        Appearance7.FontData.BoldAsString = "True"
        Me.tabOR.ActiveTabAppearance = Appearance7
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabOR.Appearance = Appearance8
        Me.tabOR.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabOR.ClientAreaAppearance = Appearance3
        Me.tabOR.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabOR.Controls.Add(Me.tabPageHistorique)
        Me.tabOR.Controls.Add(Me.tabPageEdition)
        Me.tabOR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabOR.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabOR.Location = New System.Drawing.Point(0, 0)
        Me.tabOR.MinTabWidth = 130
        Me.tabOR.Name = "tabOR"
        Appearance13.BackColor = System.Drawing.Color.White
        Appearance13.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance13.FontData.BoldAsString = "True"
        Appearance13.FontData.Name = "Trebuchet MS"
        Appearance13.FontData.SizeInPoints = 10.0!
        Me.tabOR.SelectedTabAppearance = Appearance13
        Me.tabOR.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabOR.Size = New System.Drawing.Size(1006, 579)
        Me.tabOR.TabIndex = 1
        UltraTab1.Key = "Edition"
        UltraTab1.TabPage = Me.tabPageEdition
        UltraTab1.Text = "Edition"
        UltraTab2.Key = "Historique"
        UltraTab2.TabPage = Me.tabPageHistorique
        UltraTab2.Text = "Historique"
        Me.tabOR.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabOR.TabSize = New System.Drawing.Size(0, 30)
        Me.tabOR.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1002, 543)
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 10000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 200
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(19, 57)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(274, 36)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Dates
        Me.tsPeriode.TabIndex = 161
        '
        'frmOR
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1014, 608)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmOR"
        Me.RefreshAuto = False
        Me.Text = "Ordre de recette"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageEdition.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpImprimer.ResumeLayout(False)
        Me.grpSelectionEdition.ResumeLayout(False)
        Me.grpSelectionEdition.PerformLayout()
        CType(Me.cboMois, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageHistorique.ResumeLayout(False)
        CType(Me.tabOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOR.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BoutonsHistorique As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdImprimer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents cmdDuplicata As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpImprimer As System.Windows.Forms.GroupBox
    Friend WithEvents tabOR As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents tabPageEdition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreEdition As System.Windows.Forms.Label
    Friend WithEvents grdEditionOR As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpSelectionEdition As System.Windows.Forms.GroupBox
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreHistorique As System.Windows.Forms.Label
    Friend WithEvents grdHistoOR As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdHistoDetailOR As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents SelectPrinter As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdEditerRTFVisa As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cmdEditionDefinitive As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents cboMois As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTexteInfo1 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents spnNumOR As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents lblTitreNumBe As System.Windows.Forms.Label
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
End Class
