<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits VELRELIA.Forms.PopupTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.cmdTSVersion = New Infragistics.Win.Misc.UltraButton
        Me.cmdLogPostgre = New Infragistics.Win.Misc.UltraButton
        Me.lblAvancement2 = New Infragistics.Win.Misc.UltraLabel
        Me.txtContent = New System.Windows.Forms.TextBox
        Me.cmdRazRapport = New Infragistics.Win.Misc.UltraButton
        Me.cmdEnvoyerRapport = New Infragistics.Win.Misc.UltraButton
        Me.grdRapport = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdLogTransactionCB = New Infragistics.Win.Misc.UltraButton
        Me.cmdLogCentrale = New Infragistics.Win.Misc.UltraButton
        Me.cmdLogKiosk = New Infragistics.Win.Misc.UltraButton
        Me.cmdMemoire = New Infragistics.Win.Misc.UltraButton
        Me.cmdLogMonnayeur = New Infragistics.Win.Misc.UltraButton
        Me.cmdJournalDeFondCB = New Infragistics.Win.Misc.UltraButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdParcourir = New Infragistics.Win.Misc.UltraButton
        Me.txtCheminLOG = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cmdEnvoyerFTP = New Infragistics.Win.Misc.UltraButton
        Me.cmdClientFtp = New Infragistics.Win.Misc.UltraButton
        Me.txtCodeClientFtp = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label2 = New System.Windows.Forms.Label
        Me.grpHyper = New Infragistics.Win.Misc.UltraGroupBox
        Me.tvwLogsFtp = New Infragistics.Win.UltraWinTree.UltraTree
        Me.cmdRefreshLogsFtp = New Infragistics.Win.Misc.UltraButton
        Me.cmdLogSelf = New Infragistics.Win.Misc.UltraButton
        Me.cmdLogClientWinSock = New Infragistics.Win.Misc.UltraButton
        Me.progressBar = New System.Windows.Forms.ProgressBar
        Me.cmdLogSynchroOnLine = New Infragistics.Win.Misc.UltraButton
        Me.cmdLogBackupOnLine = New Infragistics.Win.Misc.UltraButton
        Me.lblPasDispoSiHyper = New System.Windows.Forms.Label
        Me.cmdLogSelfTrace = New Infragistics.Win.Misc.UltraButton
        Me.lblMessage = New System.Windows.Forms.Label
        Me.pnlRepLog = New System.Windows.Forms.Panel
        Me.cmdLogCAD30 = New Infragistics.Win.Misc.UltraButton
        Me.chkMonnayeurFiltreErreur = New System.Windows.Forms.CheckBox
        Me.chkMonnayeurFichierTexte = New System.Windows.Forms.CheckBox
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.txtCheminLOG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCodeClientFtp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpHyper, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHyper.SuspendLayout()
        CType(Me.tvwLogsFtp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRepLog.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdTSVersion
        '
        Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        Appearance23.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance23.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance23.TextHAlignAsString = "Center"
        Appearance23.TextVAlignAsString = "Top"
        Me.cmdTSVersion.Appearance = Appearance23
        Me.cmdTSVersion.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdTSVersion.Location = New System.Drawing.Point(251, 79)
        Me.cmdTSVersion.Name = "cmdTSVersion"
        Me.cmdTSVersion.Size = New System.Drawing.Size(71, 56)
        Me.cmdTSVersion.TabIndex = 5
        Me.cmdTSVersion.Tag = ""
        Me.cmdTSVersion.Text = "TSVersion"
        '
        'cmdLogPostgre
        '
        Appearance24.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        Appearance24.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance24.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance24.TextHAlignAsString = "Center"
        Appearance24.TextVAlignAsString = "Top"
        Me.cmdLogPostgre.Appearance = Appearance24
        Me.cmdLogPostgre.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdLogPostgre.Location = New System.Drawing.Point(149, 79)
        Me.cmdLogPostgre.Name = "cmdLogPostgre"
        Me.cmdLogPostgre.Size = New System.Drawing.Size(96, 56)
        Me.cmdLogPostgre.TabIndex = 4
        Me.cmdLogPostgre.Tag = ""
        Me.cmdLogPostgre.Text = "Requêtes SQL"
        '
        'lblAvancement2
        '
        Me.lblAvancement2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance25.TextHAlignAsString = "Left"
        Me.lblAvancement2.Appearance = Appearance25
        Me.lblAvancement2.AutoSize = True
        Me.lblAvancement2.Font = New System.Drawing.Font("Verdana", 8.5!, System.Drawing.FontStyle.Bold)
        Me.lblAvancement2.Location = New System.Drawing.Point(149, 12)
        Me.lblAvancement2.Name = "lblAvancement2"
        Me.lblAvancement2.Size = New System.Drawing.Size(704, 29)
        Me.lblAvancement2.TabIndex = 1
        Me.lblAvancement2.Text = resources.GetString("lblAvancement2.Text")
        '
        'txtContent
        '
        Me.txtContent.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtContent.BackColor = System.Drawing.Color.White
        Me.txtContent.Location = New System.Drawing.Point(149, 203)
        Me.txtContent.Multiline = True
        Me.txtContent.Name = "txtContent"
        Me.txtContent.ReadOnly = True
        Me.txtContent.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtContent.Size = New System.Drawing.Size(736, 383)
        Me.txtContent.TabIndex = 4
        Me.txtContent.TabStop = False
        '
        'cmdRazRapport
        '
        Me.cmdRazRapport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        Me.cmdRazRapport.Appearance = Appearance26
        Me.cmdRazRapport.Enabled = False
        Me.cmdRazRapport.ImageSize = New System.Drawing.Size(20, 20)
        Me.cmdRazRapport.Location = New System.Drawing.Point(891, 203)
        Me.cmdRazRapport.Name = "cmdRazRapport"
        Me.cmdRazRapport.Size = New System.Drawing.Size(101, 40)
        Me.cmdRazRapport.TabIndex = 22
        Me.cmdRazRapport.Text = "Vider ce rapport"
        '
        'cmdEnvoyerRapport
        '
        Me.cmdEnvoyerRapport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance27.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        Me.cmdEnvoyerRapport.Appearance = Appearance27
        Me.cmdEnvoyerRapport.Enabled = False
        Me.cmdEnvoyerRapport.ImageSize = New System.Drawing.Size(20, 20)
        Me.cmdEnvoyerRapport.Location = New System.Drawing.Point(891, 86)
        Me.cmdEnvoyerRapport.Name = "cmdEnvoyerRapport"
        Me.cmdEnvoyerRapport.Size = New System.Drawing.Size(101, 40)
        Me.cmdEnvoyerRapport.TabIndex = 19
        Me.cmdEnvoyerRapport.Text = "Envoyer par mail"
        '
        'grdRapport
        '
        Me.grdRapport.ActiveCell = Nothing
        Me.grdRapport.ActiveRow = Nothing
        Me.grdRapport.AfficheAjoutPanier = False
        Me.grdRapport.AfficheAucuneDonnee = True
        Me.grdRapport.AfficheExpand = False
        Me.grdRapport.AfficheExportExcel = True
        Me.grdRapport.AfficheExportMail = False
        Me.grdRapport.AfficheImprimer = False
        Me.grdRapport.AfficheLigneActive = False
        Me.grdRapport.AfficheNbLigne = True
        Me.grdRapport.AfficheNbSelect = False
        Me.grdRapport.AfficheRecherche = True
        Me.grdRapport.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdRapport.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdRapport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdRapport.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdRapport.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdRapport.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdRapport.ColonneSelect = Nothing
        Me.grdRapport.ColToSearch = Nothing
        Me.grdRapport.ColumnsSortedByValue = CType(resources.GetObject("grdRapport.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRapport.CreationFilter = Nothing
        Me.grdRapport.DataErrorCellAppearance = Appearance28
        Me.grdRapport.DataSource = Nothing
        Me.grdRapport.DefaultRowHeight = -1
        Me.grdRapport.ExpandDetail = True
        Me.grdRapport.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdRapport.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdRapport.LigneActive = 0
        Me.grdRapport.Location = New System.Drawing.Point(149, 203)
        Me.grdRapport.MarqueeText = ""
        Me.grdRapport.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edit
        Me.grdRapport.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Normal
        Me.grdRapport.Name = "grdRapport"
        Me.grdRapport.NbSelect = 0
        Me.grdRapport.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRapport.RowSelectorWidth = 0
        Me.grdRapport.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdRapport.RowSpacingBefore = -1
        Me.grdRapport.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdRapport.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdRapport.Size = New System.Drawing.Size(736, 383)
        Me.grdRapport.SupportThemes = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRapport.TabIndex = 18
        Me.grdRapport.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.[Default]
        Me.grdRapport.ToolTipText = ""
        Me.grdRapport.UnSelectRow = True
        Me.grdRapport.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdLogTransactionCB
        '
        Appearance29.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        Appearance29.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance29.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance29.TextHAlignAsString = "Center"
        Appearance29.TextVAlignAsString = "Top"
        Me.cmdLogTransactionCB.Appearance = Appearance29
        Me.cmdLogTransactionCB.ImageSize = New System.Drawing.Size(32, 25)
        Me.cmdLogTransactionCB.Location = New System.Drawing.Point(225, 141)
        Me.cmdLogTransactionCB.Name = "cmdLogTransactionCB"
        Me.cmdLogTransactionCB.Size = New System.Drawing.Size(108, 56)
        Me.cmdLogTransactionCB.TabIndex = 13
        Me.cmdLogTransactionCB.Tag = ""
        Me.cmdLogTransactionCB.Text = "Transactions CB"
        '
        'cmdLogCentrale
        '
        Appearance30.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        Appearance30.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance30.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance30.TextHAlignAsString = "Center"
        Appearance30.TextVAlignAsString = "Top"
        Me.cmdLogCentrale.Appearance = Appearance30
        Me.cmdLogCentrale.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdLogCentrale.Location = New System.Drawing.Point(328, 79)
        Me.cmdLogCentrale.Name = "cmdLogCentrale"
        Me.cmdLogCentrale.Size = New System.Drawing.Size(70, 56)
        Me.cmdLogCentrale.TabIndex = 6
        Me.cmdLogCentrale.Tag = ""
        Me.cmdLogCentrale.Text = "Centrale"
        '
        'cmdLogKiosk
        '
        Appearance31.Image = CType(resources.GetObject("Appearance31.Image"), Object)
        Appearance31.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance31.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance31.TextHAlignAsString = "Center"
        Appearance31.TextVAlignAsString = "Top"
        Me.cmdLogKiosk.Appearance = Appearance31
        Me.cmdLogKiosk.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdLogKiosk.Location = New System.Drawing.Point(149, 141)
        Me.cmdLogKiosk.Name = "cmdLogKiosk"
        Me.cmdLogKiosk.Size = New System.Drawing.Size(70, 56)
        Me.cmdLogKiosk.TabIndex = 12
        Me.cmdLogKiosk.Tag = ""
        Me.cmdLogKiosk.Text = "Kiosk"
        '
        'cmdMemoire
        '
        Appearance32.Image = CType(resources.GetObject("Appearance32.Image"), Object)
        Appearance32.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance32.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance32.TextHAlignAsString = "Center"
        Appearance32.TextVAlignAsString = "Top"
        Me.cmdMemoire.Appearance = Appearance32
        Me.cmdMemoire.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdMemoire.Location = New System.Drawing.Point(404, 79)
        Me.cmdMemoire.Name = "cmdMemoire"
        Me.cmdMemoire.Size = New System.Drawing.Size(70, 56)
        Me.cmdMemoire.TabIndex = 7
        Me.cmdMemoire.Tag = ""
        Me.cmdMemoire.Text = "Memoire"
        '
        'cmdLogMonnayeur
        '
        Appearance33.Image = CType(resources.GetObject("Appearance33.Image"), Object)
        Appearance33.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance33.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance33.TextHAlignAsString = "Center"
        Appearance33.TextVAlignAsString = "Top"
        Me.cmdLogMonnayeur.Appearance = Appearance33
        Me.cmdLogMonnayeur.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdLogMonnayeur.Location = New System.Drawing.Point(556, 141)
        Me.cmdLogMonnayeur.Name = "cmdLogMonnayeur"
        Me.cmdLogMonnayeur.Size = New System.Drawing.Size(77, 56)
        Me.cmdLogMonnayeur.TabIndex = 16
        Me.cmdLogMonnayeur.Tag = ""
        Me.cmdLogMonnayeur.Text = "Monnayeur"
        '
        'cmdJournalDeFondCB
        '
        Appearance34.Image = CType(resources.GetObject("Appearance34.Image"), Object)
        Appearance34.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance34.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance34.TextHAlignAsString = "Center"
        Appearance34.TextVAlignAsString = "Top"
        Me.cmdJournalDeFondCB.Appearance = Appearance34
        Me.cmdJournalDeFondCB.ImageSize = New System.Drawing.Size(32, 25)
        Me.cmdJournalDeFondCB.Location = New System.Drawing.Point(338, 141)
        Me.cmdJournalDeFondCB.Name = "cmdJournalDeFondCB"
        Me.cmdJournalDeFondCB.Size = New System.Drawing.Size(104, 56)
        Me.cmdJournalDeFondCB.TabIndex = 14
        Me.cmdJournalDeFondCB.Tag = ""
        Me.cmdJournalDeFondCB.Text = "Journal de fond"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(192, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Répertoire des LOG à analyser :"
        '
        'cmdParcourir
        '
        Me.cmdParcourir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdParcourir.ImageSize = New System.Drawing.Size(20, 20)
        Me.cmdParcourir.Location = New System.Drawing.Point(747, 4)
        Me.cmdParcourir.Name = "cmdParcourir"
        Me.cmdParcourir.Size = New System.Drawing.Size(96, 22)
        Me.cmdParcourir.TabIndex = 2
        Me.cmdParcourir.Text = "Parcourir ..."
        '
        'txtCheminLOG
        '
        Me.txtCheminLOG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance35.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance35.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtCheminLOG.Appearance = Appearance35
        Me.txtCheminLOG.BackColor = System.Drawing.SystemColors.Window
        Me.txtCheminLOG.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtCheminLOG.Location = New System.Drawing.Point(198, 4)
        Me.txtCheminLOG.Name = "txtCheminLOG"
        Me.txtCheminLOG.ReadOnly = True
        Me.txtCheminLOG.Size = New System.Drawing.Size(543, 22)
        Me.txtCheminLOG.TabIndex = 1
        '
        'cmdEnvoyerFTP
        '
        Me.cmdEnvoyerFTP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance36.Image = CType(resources.GetObject("Appearance36.Image"), Object)
        Me.cmdEnvoyerFTP.Appearance = Appearance36
        Me.cmdEnvoyerFTP.ImageSize = New System.Drawing.Size(20, 20)
        Me.cmdEnvoyerFTP.Location = New System.Drawing.Point(891, 130)
        Me.cmdEnvoyerFTP.Name = "cmdEnvoyerFTP"
        Me.cmdEnvoyerFTP.Size = New System.Drawing.Size(101, 40)
        Me.cmdEnvoyerFTP.TabIndex = 2
        Me.cmdEnvoyerFTP.Text = "Envoyer sur le FTP"
        '
        'cmdClientFtp
        '
        Me.cmdClientFtp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClientFtp.ImageSize = New System.Drawing.Size(20, 20)
        Me.cmdClientFtp.Location = New System.Drawing.Point(6, 45)
        Me.cmdClientFtp.Name = "cmdClientFtp"
        Me.cmdClientFtp.Size = New System.Drawing.Size(232, 22)
        Me.cmdClientFtp.TabIndex = 2
        Me.cmdClientFtp.Text = "Récupérer ses logs du FTP"
        '
        'txtCodeClientFtp
        '
        Me.txtCodeClientFtp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance37.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance37.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtCodeClientFtp.Appearance = Appearance37
        Me.txtCodeClientFtp.BackColor = System.Drawing.SystemColors.Window
        Me.txtCodeClientFtp.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtCodeClientFtp.Location = New System.Drawing.Point(92, 17)
        Me.txtCodeClientFtp.Name = "txtCodeClientFtp"
        Me.txtCodeClientFtp.Size = New System.Drawing.Size(145, 22)
        Me.txtCodeClientFtp.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Code client :"
        '
        'grpHyper
        '
        Me.grpHyper.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpHyper.Controls.Add(Me.tvwLogsFtp)
        Me.grpHyper.Controls.Add(Me.Label2)
        Me.grpHyper.Controls.Add(Me.cmdRefreshLogsFtp)
        Me.grpHyper.Controls.Add(Me.txtCodeClientFtp)
        Me.grpHyper.Controls.Add(Me.cmdClientFtp)
        Me.grpHyper.ForeColor = System.Drawing.Color.Blue
        Appearance38.ForeColor = System.Drawing.Color.Blue
        Me.grpHyper.HeaderAppearance = Appearance38
        Me.grpHyper.Location = New System.Drawing.Point(759, 249)
        Me.grpHyper.Name = "grpHyper"
        Me.grpHyper.Size = New System.Drawing.Size(243, 337)
        Me.grpHyper.TabIndex = 3
        Me.grpHyper.Text = "Hyper seulement"
        '
        'tvwLogsFtp
        '
        Me.tvwLogsFtp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvwLogsFtp.Location = New System.Drawing.Point(6, 117)
        Me.tvwLogsFtp.Name = "tvwLogsFtp"
        Me.tvwLogsFtp.Size = New System.Drawing.Size(232, 213)
        Me.tvwLogsFtp.TabIndex = 4
        '
        'cmdRefreshLogsFtp
        '
        Me.cmdRefreshLogsFtp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRefreshLogsFtp.ImageSize = New System.Drawing.Size(20, 20)
        Me.cmdRefreshLogsFtp.Location = New System.Drawing.Point(6, 89)
        Me.cmdRefreshLogsFtp.Name = "cmdRefreshLogsFtp"
        Me.cmdRefreshLogsFtp.Size = New System.Drawing.Size(232, 22)
        Me.cmdRefreshLogsFtp.TabIndex = 3
        Me.cmdRefreshLogsFtp.Text = "Lister tous les logs du FTP"
        '
        'cmdLogSelf
        '
        Appearance39.Image = CType(resources.GetObject("Appearance39.Image"), Object)
        Appearance39.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance39.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance39.TextHAlignAsString = "Center"
        Appearance39.TextVAlignAsString = "Top"
        Me.cmdLogSelf.Appearance = Appearance39
        Me.cmdLogSelf.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdLogSelf.Location = New System.Drawing.Point(480, 79)
        Me.cmdLogSelf.Name = "cmdLogSelf"
        Me.cmdLogSelf.Size = New System.Drawing.Size(70, 56)
        Me.cmdLogSelf.TabIndex = 8
        Me.cmdLogSelf.Tag = ""
        Me.cmdLogSelf.Text = "Self"
        '
        'cmdLogClientWinSock
        '
        Appearance40.Image = CType(resources.GetObject("Appearance40.Image"), Object)
        Appearance40.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance40.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance40.TextHAlignAsString = "Center"
        Appearance40.TextVAlignAsString = "Top"
        Me.cmdLogClientWinSock.Appearance = Appearance40
        Me.cmdLogClientWinSock.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdLogClientWinSock.Location = New System.Drawing.Point(640, 79)
        Me.cmdLogClientWinSock.Name = "cmdLogClientWinSock"
        Me.cmdLogClientWinSock.Size = New System.Drawing.Size(70, 56)
        Me.cmdLogClientWinSock.TabIndex = 10
        Me.cmdLogClientWinSock.Tag = ""
        Me.cmdLogClientWinSock.Text = "Service"
        '
        'progressBar
        '
        Me.progressBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.progressBar.Location = New System.Drawing.Point(891, 183)
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(101, 17)
        Me.progressBar.TabIndex = 21
        Me.progressBar.Visible = False
        '
        'cmdLogSynchroOnLine
        '
        Appearance41.Image = CType(resources.GetObject("Appearance41.Image"), Object)
        Appearance41.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance41.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance41.TextHAlignAsString = "Center"
        Appearance41.TextVAlignAsString = "Top"
        Me.cmdLogSynchroOnLine.Appearance = Appearance41
        Me.cmdLogSynchroOnLine.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdLogSynchroOnLine.Location = New System.Drawing.Point(640, 141)
        Me.cmdLogSynchroOnLine.Name = "cmdLogSynchroOnLine"
        Me.cmdLogSynchroOnLine.Size = New System.Drawing.Size(102, 56)
        Me.cmdLogSynchroOnLine.TabIndex = 17
        Me.cmdLogSynchroOnLine.Tag = ""
        Me.cmdLogSynchroOnLine.Text = "SynchroOnLine"
        '
        'cmdLogBackupOnLine
        '
        Appearance42.Image = CType(resources.GetObject("Appearance42.Image"), Object)
        Appearance42.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance42.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance42.TextHAlignAsString = "Center"
        Appearance42.TextVAlignAsString = "Top"
        Me.cmdLogBackupOnLine.Appearance = Appearance42
        Me.cmdLogBackupOnLine.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdLogBackupOnLine.Location = New System.Drawing.Point(716, 79)
        Me.cmdLogBackupOnLine.Name = "cmdLogBackupOnLine"
        Me.cmdLogBackupOnLine.Size = New System.Drawing.Size(97, 56)
        Me.cmdLogBackupOnLine.TabIndex = 11
        Me.cmdLogBackupOnLine.Tag = ""
        Me.cmdLogBackupOnLine.Text = "BackupOnLine"
        '
        'lblPasDispoSiHyper
        '
        Me.lblPasDispoSiHyper.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPasDispoSiHyper.AutoSize = True
        Me.lblPasDispoSiHyper.BackColor = System.Drawing.Color.Transparent
        Me.lblPasDispoSiHyper.ForeColor = System.Drawing.Color.Blue
        Me.lblPasDispoSiHyper.Location = New System.Drawing.Point(878, 169)
        Me.lblPasDispoSiHyper.Name = "lblPasDispoSiHyper"
        Me.lblPasDispoSiHyper.Size = New System.Drawing.Size(124, 13)
        Me.lblPasDispoSiHyper.TabIndex = 20
        Me.lblPasDispoSiHyper.Text = "Pas dispo car HYPER"
        Me.lblPasDispoSiHyper.Visible = False
        '
        'cmdLogSelfTrace
        '
        Appearance43.Image = CType(resources.GetObject("Appearance43.Image"), Object)
        Appearance43.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance43.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance43.TextHAlignAsString = "Center"
        Appearance43.TextVAlignAsString = "Top"
        Me.cmdLogSelfTrace.Appearance = Appearance43
        Me.cmdLogSelfTrace.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdLogSelfTrace.Location = New System.Drawing.Point(556, 79)
        Me.cmdLogSelfTrace.Name = "cmdLogSelfTrace"
        Me.cmdLogSelfTrace.Size = New System.Drawing.Size(78, 56)
        Me.cmdLogSelfTrace.TabIndex = 9
        Me.cmdLogSelfTrace.Tag = ""
        Me.cmdLogSelfTrace.Text = "Temps Self"
        '
        'lblMessage
        '
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMessage.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.Blue
        Me.lblMessage.Location = New System.Drawing.Point(282, 248)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(441, 116)
        Me.lblMessage.TabIndex = 25
        Me.lblMessage.Tag = ""
        Me.lblMessage.Text = "*** ICI : Message de suivi ***" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Veu" & _
            "illez patienter ..."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMessage.Visible = False
        '
        'pnlRepLog
        '
        Me.pnlRepLog.Controls.Add(Me.cmdParcourir)
        Me.pnlRepLog.Controls.Add(Me.Label1)
        Me.pnlRepLog.Controls.Add(Me.txtCheminLOG)
        Me.pnlRepLog.Location = New System.Drawing.Point(144, 44)
        Me.pnlRepLog.Name = "pnlRepLog"
        Me.pnlRepLog.Size = New System.Drawing.Size(853, 29)
        Me.pnlRepLog.TabIndex = 23
        Me.pnlRepLog.Visible = False
        '
        'cmdLogCAD30
        '
        Appearance44.Image = CType(resources.GetObject("Appearance44.Image"), Object)
        Appearance44.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance44.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Appearance44.TextHAlignAsString = "Center"
        Appearance44.TextVAlignAsString = "Top"
        Me.cmdLogCAD30.Appearance = Appearance44
        Me.cmdLogCAD30.ImageSize = New System.Drawing.Size(32, 25)
        Me.cmdLogCAD30.Location = New System.Drawing.Point(447, 141)
        Me.cmdLogCAD30.Name = "cmdLogCAD30"
        Me.cmdLogCAD30.Size = New System.Drawing.Size(104, 56)
        Me.cmdLogCAD30.TabIndex = 15
        Me.cmdLogCAD30.Tag = ""
        Me.cmdLogCAD30.Text = "CAD30"
        '
        'chkMonnayeurFiltreErreur
        '
        Me.chkMonnayeurFiltreErreur.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkMonnayeurFiltreErreur.AutoSize = True
        Me.chkMonnayeurFiltreErreur.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.chkMonnayeurFiltreErreur.Location = New System.Drawing.Point(342, 568)
        Me.chkMonnayeurFiltreErreur.Name = "chkMonnayeurFiltreErreur"
        Me.chkMonnayeurFiltreErreur.Size = New System.Drawing.Size(125, 17)
        Me.chkMonnayeurFiltreErreur.TabIndex = 26
        Me.chkMonnayeurFiltreErreur.Text = "Filtrer les erreurs"
        Me.chkMonnayeurFiltreErreur.UseVisualStyleBackColor = False
        Me.chkMonnayeurFiltreErreur.Visible = False
        '
        'chkMonnayeurFichierTexte
        '
        Me.chkMonnayeurFichierTexte.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkMonnayeurFichierTexte.AutoSize = True
        Me.chkMonnayeurFichierTexte.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.chkMonnayeurFichierTexte.Location = New System.Drawing.Point(149, 593)
        Me.chkMonnayeurFichierTexte.Name = "chkMonnayeurFichierTexte"
        Me.chkMonnayeurFichierTexte.Size = New System.Drawing.Size(96, 17)
        Me.chkMonnayeurFichierTexte.TabIndex = 24
        Me.chkMonnayeurFichierTexte.Text = "Fichier texte"
        Me.chkMonnayeurFichierTexte.UseVisualStyleBackColor = False
        Me.chkMonnayeurFichierTexte.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1004, 612)
        Me.Controls.Add(Me.chkMonnayeurFichierTexte)
        Me.Controls.Add(Me.chkMonnayeurFiltreErreur)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.cmdLogSelfTrace)
        Me.Controls.Add(Me.lblPasDispoSiHyper)
        Me.Controls.Add(Me.cmdLogBackupOnLine)
        Me.Controls.Add(Me.cmdLogSynchroOnLine)
        Me.Controls.Add(Me.progressBar)
        Me.Controls.Add(Me.cmdLogClientWinSock)
        Me.Controls.Add(Me.cmdLogSelf)
        Me.Controls.Add(Me.cmdEnvoyerFTP)
        Me.Controls.Add(Me.grpHyper)
        Me.Controls.Add(Me.cmdLogCAD30)
        Me.Controls.Add(Me.cmdJournalDeFondCB)
        Me.Controls.Add(Me.cmdLogMonnayeur)
        Me.Controls.Add(Me.cmdMemoire)
        Me.Controls.Add(Me.cmdLogKiosk)
        Me.Controls.Add(Me.cmdLogCentrale)
        Me.Controls.Add(Me.cmdLogTransactionCB)
        Me.Controls.Add(Me.grdRapport)
        Me.Controls.Add(Me.cmdEnvoyerRapport)
        Me.Controls.Add(Me.cmdRazRapport)
        Me.Controls.Add(Me.lblAvancement2)
        Me.Controls.Add(Me.cmdLogPostgre)
        Me.Controls.Add(Me.txtContent)
        Me.Controls.Add(Me.cmdTSVersion)
        Me.Controls.Add(Me.pnlRepLog)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.KeyPreview = True
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.MinimumSize = New System.Drawing.Size(900, 550)
        Me.Name = "frmMain"
        Me.ShowIcon = True
        Me.ShowInTaskbar = True
        Me.Text = "Consultation des fichiers de rapport"
        Me.Titre = "Consultation des rapports"
        Me.Controls.SetChildIndex(Me.pnlRepLog, 0)
        Me.Controls.SetChildIndex(Me.cmdTSVersion, 0)
        Me.Controls.SetChildIndex(Me.txtContent, 0)
        Me.Controls.SetChildIndex(Me.cmdLogPostgre, 0)
        Me.Controls.SetChildIndex(Me.lblAvancement2, 0)
        Me.Controls.SetChildIndex(Me.cmdRazRapport, 0)
        Me.Controls.SetChildIndex(Me.cmdEnvoyerRapport, 0)
        Me.Controls.SetChildIndex(Me.grdRapport, 0)
        Me.Controls.SetChildIndex(Me.cmdLogTransactionCB, 0)
        Me.Controls.SetChildIndex(Me.cmdLogCentrale, 0)
        Me.Controls.SetChildIndex(Me.cmdLogKiosk, 0)
        Me.Controls.SetChildIndex(Me.cmdMemoire, 0)
        Me.Controls.SetChildIndex(Me.cmdLogMonnayeur, 0)
        Me.Controls.SetChildIndex(Me.cmdJournalDeFondCB, 0)
        Me.Controls.SetChildIndex(Me.cmdLogCAD30, 0)
        Me.Controls.SetChildIndex(Me.grpHyper, 0)
        Me.Controls.SetChildIndex(Me.cmdEnvoyerFTP, 0)
        Me.Controls.SetChildIndex(Me.cmdLogSelf, 0)
        Me.Controls.SetChildIndex(Me.cmdLogClientWinSock, 0)
        Me.Controls.SetChildIndex(Me.progressBar, 0)
        Me.Controls.SetChildIndex(Me.cmdLogSynchroOnLine, 0)
        Me.Controls.SetChildIndex(Me.cmdLogBackupOnLine, 0)
        Me.Controls.SetChildIndex(Me.lblPasDispoSiHyper, 0)
        Me.Controls.SetChildIndex(Me.cmdLogSelfTrace, 0)
        Me.Controls.SetChildIndex(Me.lblMessage, 0)
        Me.Controls.SetChildIndex(Me.chkMonnayeurFiltreErreur, 0)
        Me.Controls.SetChildIndex(Me.chkMonnayeurFichierTexte, 0)
        CType(Me.txtCheminLOG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCodeClientFtp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpHyper, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHyper.ResumeLayout(False)
        Me.grpHyper.PerformLayout()
        CType(Me.tvwLogsFtp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRepLog.ResumeLayout(False)
        Me.pnlRepLog.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
