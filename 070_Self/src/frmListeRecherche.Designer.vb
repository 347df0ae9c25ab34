<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListeRecherche
    Inherits System.Windows.Forms.Form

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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListeRecherche))
        Appearance2 = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cmdOk = New Infragistics.Win.Misc.UltraButton()
        Me.cmdAnnuler = New Infragistics.Win.Misc.UltraButton()
        Me.txtRecherche = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMessage = New Infragistics.Win.Misc.UltraLabel()
        Me.tabLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.grdListeConvive = New VELRELIA.ControlsLook.TS_Grid()
        Me.ClavierAlpha = New VELRELIA.ControlsLook.TS_ClavierAlpha()
        Me.ClavierNum = New VELRELIA.ControlsLook.TS_ClavierNum()
        Me.cmdClavier = New VELRELIA.ControlsLook.TS_BoutonClavier()
        Me.grpFiltre = New System.Windows.Forms.GroupBox()
        Me.filterRecherche = New VELRELIA.ControlsActif.TS_Filtrer()
        CType(Me.txtRecherche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLayout.SuspendLayout()
        Me.grpFiltre.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.cmdOk.Appearance = Appearance1
        Me.cmdOk.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ImageSize = New System.Drawing.Size(22, 22)
        Me.cmdOk.Location = New System.Drawing.Point(760, 36)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(110, 40)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.cmdAnnuler.Appearance = Appearance2
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnuler.ImageSize = New System.Drawing.Size(22, 22)
        Me.cmdAnnuler.Location = New System.Drawing.Point(886, 36)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(110, 40)
        Me.cmdAnnuler.TabIndex = 3
        Me.cmdAnnuler.Text = "&Annuler"
        Me.cmdAnnuler.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtRecherche
        '
        Appearance3.BackColor = System.Drawing.Color.White
        Me.txtRecherche.Appearance = Appearance3
        Me.txtRecherche.BackColor = System.Drawing.Color.White
        Me.txtRecherche.Font = New System.Drawing.Font("Tahoma", 32.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecherche.Location = New System.Drawing.Point(249, 29)
        Me.txtRecherche.Name = "txtRecherche"
        Me.txtRecherche.Size = New System.Drawing.Size(366, 65)
        Me.txtRecherche.TabIndex = 0
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Font = New System.Drawing.Font("Tahoma", 17.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(15, 66)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(228, 57)
        Me.UltraLabel1.TabIndex = 5
        Me.UltraLabel1.Text = "Nom ou N° de carte ou Ticket CJ."
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 30.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(7, 16)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(236, 48)
        Me.UltraLabel2.TabIndex = 5
        Me.UltraLabel2.Text = "Recherche"
        '
        'lblMessage
        '
        Appearance4.BackColor = System.Drawing.Color.IndianRed
        Appearance4.ForeColor = System.Drawing.Color.White
        Appearance4.TextHAlignAsString = "Center"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblMessage.Appearance = Appearance4
        Me.lblMessage.Font = New System.Drawing.Font("Verdana", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(261, 100)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(441, 41)
        Me.lblMessage.TabIndex = 5
        Me.lblMessage.Text = "Aucune  correspondance"
        Me.lblMessage.Visible = False
        '
        'tabLayout
        '
        Me.tabLayout.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayout.ColumnCount = 2
        Me.tabLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 773.0!))
        Me.tabLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabLayout.Controls.Add(Me.grdListeConvive, 0, 0)
        Me.tabLayout.Controls.Add(Me.ClavierAlpha, 0, 1)
        Me.tabLayout.Controls.Add(Me.ClavierNum, 1, 1)
        Me.tabLayout.Location = New System.Drawing.Point(12, 144)
        Me.tabLayout.Name = "tabLayout"
        Me.tabLayout.RowCount = 2
        Me.tabLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayout.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayout.Size = New System.Drawing.Size(992, 576)
        Me.tabLayout.TabIndex = 9
        '
        'grdListeConvive
        '
        Me.grdListeConvive.ActiveCell = Nothing
        Me.grdListeConvive.ActiveRow = Nothing
        Me.grdListeConvive.AfficheAjoutPanier = False
        Me.grdListeConvive.AfficheAucuneDonnee = False
        Me.grdListeConvive.AfficheExpand = False
        Me.grdListeConvive.AfficheExportExcel = False
        Me.grdListeConvive.AfficheExportMail = False
        Me.grdListeConvive.AfficheImprimer = False
        Me.grdListeConvive.AfficheLigneActive = False
        Me.grdListeConvive.AfficheNbLigne = True
        Me.grdListeConvive.AfficheNbSelect = False
        Me.grdListeConvive.AfficheRecherche = False
        Me.grdListeConvive.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdListeConvive.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdListeConvive.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdListeConvive.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdListeConvive.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdListeConvive.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdListeConvive.ColonneSelect = Nothing
        Me.grdListeConvive.ColToSearch = Nothing
        Me.grdListeConvive.ColumnsSortedByValue = CType(resources.GetObject("grdListeConvive.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdListeConvive.CreationFilter = Nothing
        Me.grdListeConvive.DataErrorCellAppearance = Appearance5
        Me.grdListeConvive.DataSource = Nothing
        Me.grdListeConvive.DefaultRowHeight = -1
        Me.grdListeConvive.ExpandDetail = True
        Me.grdListeConvive.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdListeConvive.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdListeConvive.LigneActive = 0
        Me.grdListeConvive.Location = New System.Drawing.Point(3, 3)
        Me.grdListeConvive.MarqueeText = ""
        Me.grdListeConvive.ModeEdit = VELRELIA.ControlsLook.ModeEdit.[ReadOnly]
        Me.grdListeConvive.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Natif
        Me.grdListeConvive.Name = "grdListeConvive"
        Me.grdListeConvive.NbSelect = 0
        Me.grdListeConvive.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdListeConvive.RowSelectorWidth = 0
        Me.grdListeConvive.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdListeConvive.RowSpacingBefore = -1
        Me.grdListeConvive.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdListeConvive.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdListeConvive.Size = New System.Drawing.Size(767, 324)
        Me.grdListeConvive.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdListeConvive.TabIndex = 1
        Me.grdListeConvive.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdListeConvive.ToolTipText = ""
        Me.grdListeConvive.UnSelectRow = False
        Me.grdListeConvive.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'ClavierAlpha
        '
        Me.ClavierAlpha.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClavierAlpha.Extern = False
        Me.ClavierAlpha.HandleWinActif = 0
        Me.ClavierAlpha.Location = New System.Drawing.Point(3, 333)
        Me.ClavierAlpha.Name = "ClavierAlpha"
        Me.ClavierAlpha.Size = New System.Drawing.Size(770, 240)
        Me.ClavierAlpha.TabIndex = 2
        Me.ClavierAlpha.TailleBoutons = New System.Drawing.Size(60, 60)
        '
        'ClavierNum
        '
        Me.ClavierNum.AfficheDecimal = True
        Me.ClavierNum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClavierNum.CharsToInhibe = Nothing
        Me.ClavierNum.Extern = False
        Me.ClavierNum.HandleWinActif = 0
        Me.ClavierNum.InhibeChars = False
        Me.ClavierNum.Location = New System.Drawing.Point(776, 333)
        Me.ClavierNum.Name = "ClavierNum"
        Me.ClavierNum.Size = New System.Drawing.Size(210, 240)
        Me.ClavierNum.TabIndex = 3
        Me.ClavierNum.TailleBoutons = New System.Drawing.Size(60, 60)
        '
        'cmdClavier
        '
        Me.cmdClavier.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClavier.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClavier.Location = New System.Drawing.Point(760, 82)
        Me.cmdClavier.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.cmdClavier.Name = "cmdClavier"
        Me.cmdClavier.Size = New System.Drawing.Size(236, 40)
        Me.cmdClavier.TabIndex = 10
        Me.cmdClavier.Text = "Clavier visuel"
        '
        'grpFiltre
        '
        Me.grpFiltre.BackColor = System.Drawing.SystemColors.Control
        Me.grpFiltre.Controls.Add(Me.filterRecherche)
        Me.grpFiltre.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFiltre.Location = New System.Drawing.Point(637, 22)
        Me.grpFiltre.Name = "grpFiltre"
        Me.grpFiltre.Size = New System.Drawing.Size(103, 72)
        Me.grpFiltre.TabIndex = 15
        Me.grpFiltre.TabStop = False
        '
        'filterRecherche
        '
        Me.filterRecherche.Appli = VELRELIA.Global.Appli.GC
        Me.filterRecherche.BackColor = System.Drawing.SystemColors.Control
        Me.filterRecherche.Checked = False
        Me.filterRecherche.DateDebut = New Date(CType(0, Long))
        Me.filterRecherche.DateFin = New Date(CType(0, Long))
        Me.filterRecherche.Detail = False
        Me.filterRecherche.Etab_Id = 0
        Me.filterRecherche.FicheBloque = False
        Me.filterRecherche.FicheCache = False
        Me.filterRecherche.FicheSupprime = False
        Me.filterRecherche.Fichier = Nothing
        Me.filterRecherche.FiltreBorne = False
        Me.filterRecherche.FiltreFicheBloque = False
        Me.filterRecherche.FiltreFicheCache = False
        Me.filterRecherche.FiltreFicheSupprime = False
        Me.filterRecherche.FiltreHistorique = False
        Me.filterRecherche.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterRecherche.Location = New System.Drawing.Point(13, 12)
        Me.filterRecherche.Name = "filterRecherche"
        Me.filterRecherche.Size = New System.Drawing.Size(94, 53)
        Me.filterRecherche.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Vertical
        Me.filterRecherche.TabIndex = 11
        Me.filterRecherche.WhereValue = ""
        '
        'frmListeRecherche
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.cmdAnnuler
        Me.ClientSize = New System.Drawing.Size(1016, 732)
        Me.Controls.Add(Me.grpFiltre)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.cmdClavier)
        Me.Controls.Add(Me.tabLayout)
        Me.Controls.Add(Me.txtRecherche)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListeRecherche"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Liste des Convives"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.txtRecherche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLayout.ResumeLayout(False)
        Me.grpFiltre.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdAnnuler As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtRecherche As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdListeConvive As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblMessage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ClavierAlpha As VELRELIA.ControlsLook.TS_ClavierAlpha
    Friend WithEvents ClavierNum As VELRELIA.ControlsLook.TS_ClavierNum
    Friend WithEvents cmdClavier As VELRELIA.ControlsLook.TS_BoutonClavier
    Friend WithEvents grpFiltre As System.Windows.Forms.GroupBox
    Friend WithEvents filterRecherche As VELRELIA.ControlsActif.TS_Filtrer

End Class
