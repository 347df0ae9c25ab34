<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMultiInfosFoyer
    Inherits VELRELIA.Forms.PopupTS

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
        Me.components = New System.ComponentModel.Container
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMultiInfosFoyer))
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.cmdAppliquer = New Infragistics.Win.Misc.UltraButton()
        Me.lblTexte = New System.Windows.Forms.Label()
        Me.grdCreance = New VELRELIA.ControlsLook.TS_Grid()
        Me.grpInfos = New System.Windows.Forms.GroupBox()
        Me.lblTitreNbEnfants = New Infragistics.Win.Misc.UltraLabel()
        Me.txtNbEnfants = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.cmdPropager = New Infragistics.Win.Misc.UltraButton()
        Me.txtRevenuFiscal = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.lblTitreRevenuFiscal = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPeriode = New System.Windows.Forms.Label()
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer()
        Me.grpFiltre = New System.Windows.Forms.GroupBox()
        Me.chkUniquementNonRenseignes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInfos.SuspendLayout()
        CType(Me.txtRevenuFiscal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFiltre.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrorProvider
        '
        Me.ErrorProvider.BlinkRate = 150
        Me.ErrorProvider.ContainerControl = Me
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 15000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        Me.ToolTip.InitialDelay = 200
        '
        'cmdAppliquer
        '
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Me.cmdAppliquer.Appearance = Appearance9
        Me.cmdAppliquer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAppliquer.Location = New System.Drawing.Point(730, 87)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.Size = New System.Drawing.Size(206, 47)
        Me.cmdAppliquer.TabIndex = 51
        Me.cmdAppliquer.Text = "Enregistrer toutes les informations de foyer du tableau"
        '
        'lblTexte
        '
        Me.lblTexte.BackColor = System.Drawing.Color.Transparent
        Me.lblTexte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte.Location = New System.Drawing.Point(143, 7)
        Me.lblTexte.Name = "lblTexte"
        Me.lblTexte.Size = New System.Drawing.Size(527, 21)
        Me.lblTexte.TabIndex = 4
        Me.lblTexte.Text = "Cet outil permet de renseigner les informations du foyer à plusieurs créances."
        '
        'grdCreance
        '
        Me.grdCreance.ActiveCell = Nothing
        Me.grdCreance.ActiveRow = Nothing
        Me.grdCreance.AfficheAjoutPanier = False
        Me.grdCreance.AfficheAucuneDonnee = False
        Me.grdCreance.AfficheExpand = False
        Me.grdCreance.AfficheExportExcel = False
        Me.grdCreance.AfficheExportMail = False
        Me.grdCreance.AfficheImprimer = False
        Me.grdCreance.AfficheLigneActive = False
        Me.grdCreance.AfficheNbLigne = True
        Me.grdCreance.AfficheNbSelect = False
        Me.grdCreance.AfficheRecherche = False
        Me.grdCreance.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdCreance.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdCreance.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdCreance.BackColor = System.Drawing.SystemColors.Control
        Me.grdCreance.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdCreance.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdCreance.ColonneSelect = Nothing
        Me.grdCreance.ColToSearch = Nothing
        Me.grdCreance.ColumnsSortedByValue = CType(resources.GetObject("grdCreance.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCreance.CreationFilter = Nothing
        Me.grdCreance.DataErrorCellAppearance = Appearance10
        Me.grdCreance.DataSource = Nothing
        Me.grdCreance.DefaultRowHeight = -1
        Me.grdCreance.ExpandDetail = True
        Me.grdCreance.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdCreance.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdCreance.LigneActive = 0
        Me.grdCreance.Location = New System.Drawing.Point(146, 180)
        Me.grdCreance.MarqueeText = ""
        Me.grdCreance.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdCreance.ModeExpand = VELRELIA.ControlsLook.ModeExpand.FiltreAllByDefault
        Me.grdCreance.Name = "grdCreance"
        Me.grdCreance.NbSelect = 0
        Me.grdCreance.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdCreance.RowSelectorWidth = 0
        Me.grdCreance.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdCreance.RowSpacingBefore = -1
        Me.grdCreance.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
        Me.grdCreance.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdCreance.Size = New System.Drawing.Size(821, 399)
        Me.grdCreance.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCreance.TabIndex = 47
        Me.grdCreance.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCreance.ToolTipText = ""
        Me.grdCreance.UnSelectRow = True
        Me.grdCreance.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpInfos
        '
        Me.grpInfos.BackColor = System.Drawing.Color.Transparent
        Me.grpInfos.Controls.Add(Me.lblTitreNbEnfants)
        Me.grpInfos.Controls.Add(Me.txtNbEnfants)
        Me.grpInfos.Controls.Add(Me.cmdPropager)
        Me.grpInfos.Controls.Add(Me.txtRevenuFiscal)
        Me.grpInfos.Controls.Add(Me.lblTitreRevenuFiscal)
        Me.grpInfos.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpInfos.Location = New System.Drawing.Point(146, 54)
        Me.grpInfos.Name = "grpInfos"
        Me.grpInfos.Size = New System.Drawing.Size(291, 120)
        Me.grpInfos.TabIndex = 49
        Me.grpInfos.TabStop = False
        Me.grpInfos.Text = "Informations à propager"
        '
        'lblTitreNbEnfants
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ForeColorDisabled = System.Drawing.Color.Black
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTitreNbEnfants.Appearance = Appearance1
        Me.lblTitreNbEnfants.AutoSize = True
        Me.lblTitreNbEnfants.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNbEnfants.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNbEnfants.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbEnfants.Location = New System.Drawing.Point(24, 54)
        Me.lblTitreNbEnfants.Name = "lblTitreNbEnfants"
        Me.lblTitreNbEnfants.Size = New System.Drawing.Size(159, 15)
        Me.lblTitreNbEnfants.TabIndex = 61
        Me.lblTitreNbEnfants.Text = "Nombre d'enfants à charge"
        '
        'txtNbEnfants
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance13.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance13.TextHAlignAsString = "Right"
        Me.txtNbEnfants.Appearance = Appearance13
        Me.txtNbEnfants.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtNbEnfants.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Integer
        Me.txtNbEnfants.InputMask = "nnn"
        Me.txtNbEnfants.Location = New System.Drawing.Point(189, 50)
        Me.txtNbEnfants.MaxValue = "999"
        Me.txtNbEnfants.MinValue = "0"
        Me.txtNbEnfants.Name = "txtNbEnfants"
        Me.txtNbEnfants.Nullable = False
        Me.txtNbEnfants.Size = New System.Drawing.Size(77, 21)
        Me.txtNbEnfants.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.txtNbEnfants.TabIndex = 62
        Me.txtNbEnfants.Text = "0"
        '
        'cmdPropager
        '
        Appearance14.ForeColor = System.Drawing.Color.Black
        Appearance14.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        Me.cmdPropager.Appearance = Appearance14
        Me.cmdPropager.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPropager.Location = New System.Drawing.Point(20, 80)
        Me.cmdPropager.Name = "cmdPropager"
        Me.cmdPropager.Size = New System.Drawing.Size(250, 30)
        Me.cmdPropager.TabIndex = 56
        Me.cmdPropager.Text = "Propager ces détails aux lignes du tableau"
        '
        'txtRevenuFiscal
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtRevenuFiscal.Appearance = Appearance4
        Me.txtRevenuFiscal.AutoSize = False
        Me.txtRevenuFiscal.Location = New System.Drawing.Point(131, 20)
        Me.txtRevenuFiscal.MaskInput = "{currency:6.2}"
        Me.txtRevenuFiscal.MaxValue = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.txtRevenuFiscal.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRevenuFiscal.Name = "txtRevenuFiscal"
        Me.txtRevenuFiscal.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtRevenuFiscal.Size = New System.Drawing.Size(135, 23)
        Me.txtRevenuFiscal.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnFocus
        Me.txtRevenuFiscal.TabIndex = 58
        '
        'lblTitreRevenuFiscal
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.ForeColorDisabled = System.Drawing.Color.Black
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblTitreRevenuFiscal.Appearance = Appearance12
        Me.lblTitreRevenuFiscal.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreRevenuFiscal.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreRevenuFiscal.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRevenuFiscal.Location = New System.Drawing.Point(24, 24)
        Me.lblTitreRevenuFiscal.Name = "lblTitreRevenuFiscal"
        Me.lblTitreRevenuFiscal.Size = New System.Drawing.Size(101, 16)
        Me.lblTitreRevenuFiscal.TabIndex = 56
        Me.lblTitreRevenuFiscal.Text = "QF ou Revenu fiscal"
        '
        'lblPeriode
        '
        Me.lblPeriode.AutoSize = True
        Me.lblPeriode.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriode.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriode.Location = New System.Drawing.Point(143, 28)
        Me.lblPeriode.Name = "lblPeriode"
        Me.lblPeriode.Size = New System.Drawing.Size(219, 18)
        Me.lblPeriode.TabIndex = 50
        Me.lblPeriode.Text = "Pour la période scolaire "
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.Location = New System.Drawing.Point(886, 12)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 51
        '
        'grpFiltre
        '
        Me.grpFiltre.BackColor = System.Drawing.Color.Transparent
        Me.grpFiltre.Controls.Add(Me.chkUniquementNonRenseignes)
        Me.grpFiltre.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpFiltre.Location = New System.Drawing.Point(448, 54)
        Me.grpFiltre.Name = "grpFiltre"
        Me.grpFiltre.Size = New System.Drawing.Size(186, 120)
        Me.grpFiltre.TabIndex = 52
        Me.grpFiltre.TabStop = False
        Me.grpFiltre.Text = "Filtrer selon certains critères"
        '
        'chkUniquementNonRenseignes
        '
        Appearance47.ForeColor = System.Drawing.Color.Black
        Appearance47.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkUniquementNonRenseignes.Appearance = Appearance47
        Me.chkUniquementNonRenseignes.BackColor = System.Drawing.Color.Transparent
        Me.chkUniquementNonRenseignes.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUniquementNonRenseignes.Location = New System.Drawing.Point(27, 33)
        Me.chkUniquementNonRenseignes.Name = "chkUniquementNonRenseignes"
        Me.chkUniquementNonRenseignes.Size = New System.Drawing.Size(132, 57)
        Me.chkUniquementNonRenseignes.TabIndex = 60
        Me.chkUniquementNonRenseignes.Text = "Uniquement celles non renseignées"
        '
        'frmMultiInfosFoyer
        '
        Me.ClientSize = New System.Drawing.Size(976, 584)
        Me.Controls.Add(Me.grpFiltre)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.lblPeriode)
        Me.Controls.Add(Me.grpInfos)
        Me.Controls.Add(Me.cmdAppliquer)
        Me.Controls.Add(Me.grdCreance)
        Me.Controls.Add(Me.lblTexte)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.Name = "frmMultiInfosFoyer"
        Me.Text = "Saisie multiple d'informations du foyer"
        Me.Titre = "Infos foyer Multiples"
        Me.Controls.SetChildIndex(Me.lblTexte, 0)
        Me.Controls.SetChildIndex(Me.grdCreance, 0)
        Me.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.Controls.SetChildIndex(Me.grpInfos, 0)
        Me.Controls.SetChildIndex(Me.lblPeriode, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.grpFiltre, 0)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInfos.ResumeLayout(False)
        Me.grpInfos.PerformLayout()
        CType(Me.txtRevenuFiscal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFiltre.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents lblTexte As System.Windows.Forms.Label
    Friend WithEvents grdCreance As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpInfos As System.Windows.Forms.GroupBox
    Friend WithEvents lblPeriode As System.Windows.Forms.Label
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents cmdAppliquer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtRevenuFiscal As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents lblTitreRevenuFiscal As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdPropager As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitreNbEnfants As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtNbEnfants As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents grpFiltre As System.Windows.Forms.GroupBox
    Friend WithEvents chkUniquementNonRenseignes As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
