<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Me.grdPassage = New VELRELIA.ControlsLook.TS_Grid
        Me.dtPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.cmdVisualiser = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.txtPortServer = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.lblTitreIpServerBDD = New System.Windows.Forms.Label
        Me.txtIpServerBDD = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.grpConfig = New System.Windows.Forms.GroupBox
        Me.lblTitreCheminLocal = New System.Windows.Forms.Label
        Me.txtCheminMdb = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpInfo = New Infragistics.Win.Misc.UltraExpandableGroupBox
        Me.UltraExpandableGroupBoxPanel1 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lytBouton = New System.Windows.Forms.TableLayoutPanel
        Me.cmdImporter = New VELRELIA.ControlsLook.TS_BoutonExecuter
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.lytAnnuler = New System.Windows.Forms.TableLayoutPanel
        Me.grpPeriode.SuspendLayout()
        Me.grpConfig.SuspendLayout()
        CType(Me.txtCheminMdb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInfo.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lytBouton.SuspendLayout()
        Me.lytAnnuler.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdPassage
        '
        Me.grdPassage.ActiveCell = Nothing
        Me.grdPassage.ActiveRow = Nothing
        Me.grdPassage.AfficheAucuneDonnee = True
        Me.grdPassage.AfficheExpand = False
        Me.grdPassage.AfficheExportExcel = False
        Me.grdPassage.AfficheExportMail = False
        Me.grdPassage.AfficheImprimer = False
        Me.grdPassage.AfficheLigneActive = False
        Me.grdPassage.AfficheNbLigne = True
        Me.grdPassage.AfficheNbSelect = False
        Me.grdPassage.AfficheRecherche = False
        Me.grdPassage.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdPassage.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdPassage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.grdPassage.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdPassage.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdPassage.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdPassage.ColonneSelect = Nothing
        Me.grdPassage.ColToSearch = Nothing
        Me.grdPassage.ColumnsSortedByValue = CType(resources.GetObject("grdPassage.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdPassage.CreationFilter = Nothing
        Me.grdPassage.DataErrorCellAppearance = Appearance25
        Me.grdPassage.DataSource = Nothing
        Me.grdPassage.DefaultRowHeight = -1
        Me.grdPassage.ExpandDetail = True
        Me.grdPassage.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdPassage.LigneActive = 0
        Me.grdPassage.Location = New System.Drawing.Point(161, 230)
        Me.grdPassage.MarqueeText = ""
        Me.grdPassage.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdPassage.ModeExpand = VELRELIA.ControlsLook.ModeExpand.MasterDetail
        Me.grdPassage.Name = "grdPassage"
        Me.grdPassage.NbSelect = 0
        Me.grdPassage.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdPassage.RowSelectorWidth = 0
        Me.grdPassage.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdPassage.RowSpacingBefore = -1
        Me.grdPassage.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdPassage.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdPassage.Size = New System.Drawing.Size(480, 201)
        Me.grdPassage.SupportThemes = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdPassage.TabIndex = 3
        Me.grdPassage.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.[Default]
        Me.grdPassage.ToolTipText = ""
        Me.grdPassage.UnSelectRow = True
        Me.grdPassage.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'dtPeriode
        '
        Me.dtPeriode.BackColor = System.Drawing.Color.Transparent
        Me.dtPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtPeriode.HeureVisible = False
        Me.dtPeriode.Location = New System.Drawing.Point(21, 22)
        Me.dtPeriode.MonthPeriode = False
        Me.dtPeriode.Name = "dtPeriode"
        Me.dtPeriode.Size = New System.Drawing.Size(367, 36)
        Me.dtPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontale
        Me.dtPeriode.TabIndex = 6
        '
        'grpPeriode
        '
        Me.grpPeriode.Controls.Add(Me.cmdVisualiser)
        Me.grpPeriode.Controls.Add(Me.dtPeriode)
        Me.grpPeriode.Location = New System.Drawing.Point(161, 123)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(478, 68)
        Me.grpPeriode.TabIndex = 8
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'cmdVisualiser
        '
        Me.cmdVisualiser.BackColor = System.Drawing.Color.Transparent
        Me.cmdVisualiser.Location = New System.Drawing.Point(390, 16)
        Me.cmdVisualiser.Name = "cmdVisualiser"
        Me.cmdVisualiser.SetText = "Visualiser"
        Me.cmdVisualiser.Size = New System.Drawing.Size(78, 43)
        Me.cmdVisualiser.TabIndex = 7
        '
        'txtPortServer
        '
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance23.FontData.Name = "Verdana"
        Appearance23.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance23.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance23.TextHAlignAsString = "Right"
        Me.txtPortServer.Appearance = Appearance23
        Me.txtPortServer.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.TypedValue
        Me.txtPortServer.InputMask = "9999"
        Me.txtPortServer.Location = New System.Drawing.Point(308, 58)
        Me.txtPortServer.Name = "txtPortServer"
        Me.txtPortServer.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtPortServer.Size = New System.Drawing.Size(56, 21)
        Me.txtPortServer.TabIndex = 175
        Me.txtPortServer.Text = "5432"
        '
        'lblTitreIpServerBDD
        '
        Me.lblTitreIpServerBDD.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreIpServerBDD.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreIpServerBDD.Location = New System.Drawing.Point(18, 62)
        Me.lblTitreIpServerBDD.Name = "lblTitreIpServerBDD"
        Me.lblTitreIpServerBDD.Size = New System.Drawing.Size(167, 17)
        Me.lblTitreIpServerBDD.TabIndex = 133
        Me.lblTitreIpServerBDD.Text = "IP Serveur V3 (Destination)"
        '
        'txtIpServerBDD
        '
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Appearance22.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance22.FontData.Name = "Verdana"
        Appearance22.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance22.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance22.TextHAlignAsString = "Right"
        Me.txtIpServerBDD.Appearance = Appearance22
        Me.txtIpServerBDD.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.TypedValue
        Me.txtIpServerBDD.InputMask = "#99.#99.#99.#99"
        Me.txtIpServerBDD.Location = New System.Drawing.Point(191, 58)
        Me.txtIpServerBDD.Name = "txtIpServerBDD"
        Me.txtIpServerBDD.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtIpServerBDD.Size = New System.Drawing.Size(111, 21)
        Me.txtIpServerBDD.TabIndex = 3
        Me.txtIpServerBDD.Text = "127.0.0.1"
        '
        'grpConfig
        '
        Me.grpConfig.Controls.Add(Me.lblTitreIpServerBDD)
        Me.grpConfig.Controls.Add(Me.txtPortServer)
        Me.grpConfig.Controls.Add(Me.lblTitreCheminLocal)
        Me.grpConfig.Controls.Add(Me.txtCheminMdb)
        Me.grpConfig.Controls.Add(Me.txtIpServerBDD)
        Me.grpConfig.Location = New System.Drawing.Point(161, 12)
        Me.grpConfig.Name = "grpConfig"
        Me.grpConfig.Size = New System.Drawing.Size(478, 98)
        Me.grpConfig.TabIndex = 176
        Me.grpConfig.TabStop = False
        Me.grpConfig.Text = "Configuration des chemins"
        '
        'lblTitreCheminLocal
        '
        Me.lblTitreCheminLocal.AutoSize = True
        Me.lblTitreCheminLocal.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCheminLocal.ForeColor = System.Drawing.Color.Black
        Me.lblTitreCheminLocal.Location = New System.Drawing.Point(18, 32)
        Me.lblTitreCheminLocal.Name = "lblTitreCheminLocal"
        Me.lblTitreCheminLocal.Size = New System.Drawing.Size(167, 13)
        Me.lblTitreCheminLocal.TabIndex = 2
        Me.lblTitreCheminLocal.Text = "Base LorbeVo V2 (Source)"
        '
        'txtCheminMdb
        '
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance21.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance21.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance21.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.txtCheminMdb.Appearance = Appearance21
        Me.txtCheminMdb.BackColor = System.Drawing.SystemColors.Window
        EditorButton1.AccessibleDescription = "Parcourrir"
        EditorButton1.AccessibleName = "Parcourrir"
        EditorButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        EditorButton1.Text = "..."
        Me.txtCheminMdb.ButtonsRight.Add(EditorButton1)
        Me.txtCheminMdb.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheminMdb.Location = New System.Drawing.Point(191, 27)
        Me.txtCheminMdb.Name = "txtCheminMdb"
        Me.txtCheminMdb.ReadOnly = True
        Me.txtCheminMdb.Size = New System.Drawing.Size(277, 22)
        Me.txtCheminMdb.TabIndex = 3
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Transparent
        Me.StatusStrip1.Location = New System.Drawing.Point(138, 488)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(524, 22)
        Me.StatusStrip1.TabIndex = 177
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Green
        Me.Label1.Location = New System.Drawing.Point(8, 79)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(155, 52)
        Me.Label1.TabIndex = 178
        Me.Label1.Text = "Sont récupéré :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  - Passages Self" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  " & _
            "- Passages Aidés" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  - Anomalie débit manuel"
        '
        'grpInfo
        '
        Me.grpInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.grpInfo.Controls.Add(Me.UltraExpandableGroupBoxPanel1)
        Me.grpInfo.ExpandedSize = New System.Drawing.Size(480, 224)
        Me.grpInfo.Location = New System.Drawing.Point(161, 207)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(480, 224)
        Me.grpInfo.TabIndex = 179
        Me.grpInfo.Text = "Informations"
        '
        'UltraExpandableGroupBoxPanel1
        '
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.PictureBox1)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.Label2)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.Label3)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.Label1)
        Me.UltraExpandableGroupBoxPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel1.Location = New System.Drawing.Point(3, 19)
        Me.UltraExpandableGroupBoxPanel1.Name = "UltraExpandableGroupBoxPanel1"
        Me.UltraExpandableGroupBoxPanel1.Size = New System.Drawing.Size(474, 202)
        Me.UltraExpandableGroupBoxPanel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(11, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(31, 29)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 179
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(48, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(412, 65)
        Me.Label2.TabIndex = 178
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(181, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(284, 117)
        Me.Label3.TabIndex = 178
        Me.Label3.Text = "Ne sont pas récupéré :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  - les passages Cafet (même plateau standard)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  " & _
            "- les passages Carte Jetable" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  - les" & _
            " anomalies autres que le débit manuel" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lytBouton
        '
        Me.lytBouton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lytBouton.ColumnCount = 2
        Me.lytBouton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.lytBouton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.lytBouton.Controls.Add(Me.cmdImporter, 0, 0)
        Me.lytBouton.Controls.Add(Me.cmdFermer, 0, 0)
        Me.lytBouton.Location = New System.Drawing.Point(288, 437)
        Me.lytBouton.Name = "lytBouton"
        Me.lytBouton.RowCount = 1
        Me.lytBouton.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.lytBouton.Size = New System.Drawing.Size(215, 42)
        Me.lytBouton.TabIndex = 10
        '
        'cmdImporter
        '
        Me.cmdImporter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImporter.BackColor = System.Drawing.Color.Transparent
        Me.cmdImporter.Enabled = False
        Me.cmdImporter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImporter.Location = New System.Drawing.Point(110, 7)
        Me.cmdImporter.Name = "cmdImporter"
        Me.cmdImporter.Size = New System.Drawing.Size(102, 32)
        Me.cmdImporter.TabIndex = 10
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.Location = New System.Drawing.Point(11, 11)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(93, 28)
        Me.cmdFermer.TabIndex = 6
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdAnnuler.Location = New System.Drawing.Point(89, 3)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 181
        '
        'lytAnnuler
        '
        Me.lytAnnuler.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lytAnnuler.ColumnCount = 3
        Me.lytAnnuler.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.lytAnnuler.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.lytAnnuler.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.lytAnnuler.Controls.Add(Me.cmdAnnuler, 1, 0)
        Me.lytAnnuler.Location = New System.Drawing.Point(270, 442)
        Me.lytAnnuler.Name = "lytAnnuler"
        Me.lytAnnuler.RowCount = 1
        Me.lytAnnuler.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.lytAnnuler.Size = New System.Drawing.Size(255, 34)
        Me.lytAnnuler.TabIndex = 183
        Me.lytAnnuler.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(662, 510)
        Me.Controls.Add(Me.grpInfo)
        Me.Controls.Add(Me.grdPassage)
        Me.Controls.Add(Me.grpConfig)
        Me.Controls.Add(Me.grpPeriode)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lytBouton)
        Me.Controls.Add(Me.lytAnnuler)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.MinimumSize = New System.Drawing.Size(670, 544)
        Me.Name = "frmMain"
        Me.ShowIcon = True
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Récupération des données de LorbeVo V2"
        Me.Titre = "Récupération SELF"
        Me.Controls.SetChildIndex(Me.lytAnnuler, 0)
        Me.Controls.SetChildIndex(Me.lytBouton, 0)
        Me.Controls.SetChildIndex(Me.StatusStrip1, 0)
        Me.Controls.SetChildIndex(Me.grpPeriode, 0)
        Me.Controls.SetChildIndex(Me.grpConfig, 0)
        Me.Controls.SetChildIndex(Me.grdPassage, 0)
        Me.Controls.SetChildIndex(Me.grpInfo, 0)
        Me.grpPeriode.ResumeLayout(False)
        Me.grpConfig.ResumeLayout(False)
        Me.grpConfig.PerformLayout()
        CType(Me.txtCheminMdb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInfo.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lytBouton.ResumeLayout(False)
        Me.lytAnnuler.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdPassage As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents dtPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents txtPortServer As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents lblTitreIpServerBDD As System.Windows.Forms.Label
    Friend WithEvents txtIpServerBDD As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents grpConfig As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitreCheminLocal As System.Windows.Forms.Label
    Friend WithEvents txtCheminMdb As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmdVisualiser As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpInfo As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel1 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lytBouton As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdImporter As VELRELIA.ControlsLook.TS_BoutonExecuter
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents lytAnnuler As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
