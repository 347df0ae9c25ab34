<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMajoration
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
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMajoration))
        Me.lblTitre = New System.Windows.Forms.Label()
        Me.cmdAppliquerMajoration = New VELRELIA.ControlsLook.TS_BoutonSelection()
        Me.grdMajoration = New VELRELIA.ControlsLook.TS_Grid()
        Me.BoutonsMajoration = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblTexteInfo1 = New System.Windows.Forms.Label()
        Me.cmdListeHote = New Infragistics.Win.Misc.UltraButton()
        Me.pnlForm.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.cmdListeHote)
        Me.pnlForm.Controls.Add(Me.UltraPictureBox1)
        Me.pnlForm.Controls.Add(Me.UltraGroupBox1)
        Me.pnlForm.Controls.Add(Me.cmdAppliquerMajoration)
        Me.pnlForm.Controls.Add(Me.grdMajoration)
        Me.pnlForm.Controls.Add(Me.BoutonsMajoration)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Size = New System.Drawing.Size(997, 501)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.BoutonsMajoration, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdMajoration, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAppliquerMajoration, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraGroupBox1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraPictureBox1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdListeHote, 0)
        '
        'lblTitre
        '
        Me.lblTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(488, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Configuration des majorations tarifaires"
        '
        'cmdAppliquerMajoration
        '
        Me.cmdAppliquerMajoration.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquerMajoration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAppliquerMajoration.Location = New System.Drawing.Point(896, 323)
        Me.cmdAppliquerMajoration.Name = "cmdAppliquerMajoration"
        Me.cmdAppliquerMajoration.SetText = "Majoration collective"
        Me.cmdAppliquerMajoration.Size = New System.Drawing.Size(88, 43)
        Me.cmdAppliquerMajoration.TabIndex = 10
        '
        'grdMajoration
        '
        Me.grdMajoration.ActiveCell = Nothing
        Me.grdMajoration.ActiveRow = Nothing
        Me.grdMajoration.AfficheAjoutPanier = False
        Me.grdMajoration.AfficheAucuneDonnee = False
        Me.grdMajoration.AfficheExpand = False
        Me.grdMajoration.AfficheExportExcel = True
        Me.grdMajoration.AfficheExportMail = False
        Me.grdMajoration.AfficheImprimer = True
        Me.grdMajoration.AfficheLigneActive = False
        Me.grdMajoration.AfficheNbLigne = True
        Me.grdMajoration.AfficheNbSelect = False
        Me.grdMajoration.AfficheRecherche = True
        Me.grdMajoration.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdMajoration.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdMajoration.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdMajoration.BackColor = System.Drawing.SystemColors.Control
        Me.grdMajoration.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdMajoration.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdMajoration.ColonneSelect = Nothing
        Me.grdMajoration.ColToSearch = Nothing
        Me.grdMajoration.ColumnsSortedByValue = CType(resources.GetObject("grdMajoration.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdMajoration.CreationFilter = Nothing
        Me.grdMajoration.DataErrorCellAppearance = Appearance3
        Me.grdMajoration.DataSource = Nothing
        Me.grdMajoration.DefaultRowHeight = -1
        Me.grdMajoration.ExpandDetail = True
        Me.grdMajoration.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdMajoration.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdMajoration.LigneActive = 0
        Me.grdMajoration.Location = New System.Drawing.Point(13, 208)
        Me.grdMajoration.MarqueeText = ""
        Me.grdMajoration.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.grdMajoration.ModeExpand = VELRELIA.ControlsLook.ModeExpand.FullExpand
        Me.grdMajoration.Name = "grdMajoration"
        Me.grdMajoration.NbSelect = 0
        Me.grdMajoration.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdMajoration.RowSelectorWidth = 0
        Me.grdMajoration.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdMajoration.RowSpacingBefore = -1
        Me.grdMajoration.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdMajoration.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdMajoration.Size = New System.Drawing.Size(872, 281)
        Me.grdMajoration.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdMajoration.TabIndex = 1
        Me.grdMajoration.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.[Default]
        Me.grdMajoration.ToolTipText = ""
        Me.grdMajoration.UnSelectRow = True
        Me.grdMajoration.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsMajoration
        '
        Me.BoutonsMajoration.Ajout = True
        Me.BoutonsMajoration.AjoutEnabled = True
        Me.BoutonsMajoration.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsMajoration.Cancel = False
        Me.BoutonsMajoration.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsMajoration.Location = New System.Drawing.Point(898, 201)
        Me.BoutonsMajoration.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
        Me.BoutonsMajoration.Modification = True
        Me.BoutonsMajoration.ModificationEnabled = True
        Me.BoutonsMajoration.Name = "BoutonsMajoration"
        Me.BoutonsMajoration.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsMajoration.Suppression = True
        Me.BoutonsMajoration.SuppressionEnabled = True
        Me.BoutonsMajoration.TabIndex = 2
        Me.BoutonsMajoration.TextAjouter = "Ajouter"
        Me.BoutonsMajoration.TextAnnuler = "Annuler"
        Me.BoutonsMajoration.TextModifier = "Modifier"
        Me.BoutonsMajoration.TextSupprimer = "Supprimer"
        '
        'UltraPictureBox1
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance4
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(31, 51)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 26)
        Me.UltraPictureBox1.TabIndex = 12
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.lblTexteInfo1)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(13, 58)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(872, 142)
        Me.UltraGroupBox1.TabIndex = 11
        '
        'lblTexteInfo1
        '
        Me.lblTexteInfo1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexteInfo1.Location = New System.Drawing.Point(46, 10)
        Me.lblTexteInfo1.Name = "lblTexteInfo1"
        Me.lblTexteInfo1.Size = New System.Drawing.Size(669, 122)
        Me.lblTexteInfo1.TabIndex = 1
        Me.lblTexteInfo1.Text = resources.GetString("lblTexteInfo1.Text")
        '
        'cmdListeHote
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.cmdListeHote.Appearance = Appearance1
        Me.cmdListeHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdListeHote.Location = New System.Drawing.Point(898, 402)
        Me.cmdListeHote.Name = "cmdListeHote"
        Me.cmdListeHote.Size = New System.Drawing.Size(78, 33)
        Me.cmdListeHote.TabIndex = 21
        Me.cmdListeHote.Text = "Liste hôtes"
        '
        'frmMajoration
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(1005, 530)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(1005, 530)
        Me.Name = "frmMajoration"
        Me.Text = "Configuration des majorations"
        Me.pnlForm.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdMajoration As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsMajoration As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents cmdAppliquerMajoration As VELRELIA.ControlsLook.TS_BoutonSelection
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblTexteInfo1 As System.Windows.Forms.Label
    Friend WithEvents cmdListeHote As Infragistics.Win.Misc.UltraButton
End Class
