Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdEffacer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents trmMaintenance As System.Windows.Forms.Timer
    Friend WithEvents lblInfoCom As System.Windows.Forms.Label

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cmdReduire As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdArret As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdMaintenance As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TS_Clock As VELRELIA.ControlsLook.TS_Clock
    Friend WithEvents imgPassageFiltre As System.Windows.Forms.PictureBox
    Friend WithEvents tmrScrut As System.Windows.Forms.Timer
    Friend WithEvents tmrReserv As System.Windows.Forms.Timer
    Friend WithEvents TemoinCom As VELRELIA.ControlsLook.TS_TemoinCom
    Friend WithEvents TemoinReseau As VELRELIA.ControlsLook.TS_TemoinReseau
    Friend WithEvents GridPic As VELRELIA.ControlsLook.TS_GridPic
    Friend WithEvents txtTrace As System.Windows.Forms.RichTextBox
    Friend WithEvents lblCartes As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgForm As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents img As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents NotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents cmdAjouter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpReservation As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblDateReserv As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents lblUsageReserv As System.Windows.Forms.Label
    Friend WithEvents tmrSurveil As System.Windows.Forms.Timer
    Friend WithEvents img1 As System.Windows.Forms.PictureBox
    Friend WithEvents img2 As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuSysTray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSysTrayAgrandir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSysTrayArret As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSysTrayAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmrReconnect As System.Windows.Forms.Timer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cmdReduire = New Infragistics.Win.Misc.UltraButton()
        Me.cmdArret = New Infragistics.Win.Misc.UltraButton()
        Me.cmdMaintenance = New Infragistics.Win.Misc.UltraButton()
        Me.imgPassageFiltre = New System.Windows.Forms.PictureBox()
        Me.TemoinReseau = New VELRELIA.ControlsLook.TS_TemoinReseau()
        Me.tmrScrut = New System.Windows.Forms.Timer(Me.components)
        Me.tmrReserv = New System.Windows.Forms.Timer(Me.components)
        Me.tmrReconnect = New System.Windows.Forms.Timer(Me.components)
        Me.GridPic = New VELRELIA.ControlsLook.TS_GridPic()
        Me.TemoinCom = New VELRELIA.ControlsLook.TS_TemoinCom()
        Me.TS_Clock = New VELRELIA.ControlsLook.TS_Clock()
        Me.txtTrace = New System.Windows.Forms.RichTextBox()
        Me.lblCartes = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.grpReservation = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblDateReserv = New System.Windows.Forms.Label()
        Me.lblUsageReserv = New System.Windows.Forms.Label()
        Me.imgForm = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblInfoCom = New System.Windows.Forms.Label()
        Me.img1 = New System.Windows.Forms.PictureBox()
        Me.img2 = New System.Windows.Forms.PictureBox()
        Me.img = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel()
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuSysTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSysTrayAgrandir = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSysTrayArret = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSysTrayAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdAjouter = New Infragistics.Win.Misc.UltraButton()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdEffacer = New Infragistics.Win.Misc.UltraButton()
        Me.tmrSurveil = New System.Windows.Forms.Timer(Me.components)
        Me.trmMaintenance = New System.Windows.Forms.Timer(Me.components)
        CType(Me.imgPassageFiltre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.grpReservation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpReservation.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.img1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuSysTray.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdReduire
        '
        Me.cmdReduire.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.cmdReduire.Appearance = Appearance1
        Me.cmdReduire.Location = New System.Drawing.Point(669, 9)
        Me.cmdReduire.Name = "cmdReduire"
        Me.cmdReduire.Size = New System.Drawing.Size(83, 30)
        Me.cmdReduire.TabIndex = 4
        Me.cmdReduire.Text = "Réduire"
        Me.ToolTip.SetToolTip(Me.cmdReduire, "Réduit le programme dans la barre des tâches près de l'horloge.")
        '
        'cmdArret
        '
        Me.cmdArret.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.cmdArret.Appearance = Appearance2
        Me.cmdArret.Location = New System.Drawing.Point(669, 49)
        Me.cmdArret.Name = "cmdArret"
        Me.cmdArret.Size = New System.Drawing.Size(83, 30)
        Me.cmdArret.TabIndex = 5
        Me.cmdArret.Text = "Arrêter"
        Me.ToolTip.SetToolTip(Me.cmdArret, "Arrêt complet du programme.")
        '
        'cmdMaintenance
        '
        Me.cmdMaintenance.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdMaintenance.Appearance = Appearance3
        Me.cmdMaintenance.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMaintenance.Location = New System.Drawing.Point(669, 89)
        Me.cmdMaintenance.Name = "cmdMaintenance"
        Me.cmdMaintenance.Size = New System.Drawing.Size(83, 30)
        Me.cmdMaintenance.TabIndex = 6
        Me.cmdMaintenance.Text = "Maintenance"
        Me.ToolTip.SetToolTip(Me.cmdMaintenance, "Fonctions de maintenance.")
        '
        'imgPassageFiltre
        '
        Me.imgPassageFiltre.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgPassageFiltre.BackColor = System.Drawing.Color.Ivory
        Me.imgPassageFiltre.Image = CType(resources.GetObject("imgPassageFiltre.Image"), System.Drawing.Image)
        Me.imgPassageFiltre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgPassageFiltre.Location = New System.Drawing.Point(644, 466)
        Me.imgPassageFiltre.Name = "imgPassageFiltre"
        Me.imgPassageFiltre.Size = New System.Drawing.Size(17, 15)
        Me.imgPassageFiltre.TabIndex = 64
        Me.imgPassageFiltre.TabStop = False
        Me.imgPassageFiltre.Visible = False
        '
        'TemoinReseau
        '
        Me.TemoinReseau.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TemoinReseau.BackColor = System.Drawing.Color.Transparent
        Me.TemoinReseau.Connected = True
        Me.TemoinReseau.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TemoinReseau.Location = New System.Drawing.Point(9, 18)
        Me.TemoinReseau.Name = "TemoinReseau"
        Me.TemoinReseau.Size = New System.Drawing.Size(38, 38)
        Me.TemoinReseau.TabIndex = 16
        Me.ToolTip.SetToolTip(Me.TemoinReseau, "Témoin de connexion réseau.")
        '
        'tmrScrut
        '
        Me.tmrScrut.Interval = 50
        '
        'tmrReserv
        '
        Me.tmrReserv.Interval = 5000
        '
        'tmrReconnect
        '
        Me.tmrReconnect.Interval = 2000
        '
        'GridPic
        '
        Me.GridPic.ActiveCell = Nothing
        Me.GridPic.ActiveRow = Nothing
        Me.GridPic.AfficheAucuneDonnee = False
        Me.GridPic.AfficheExpand = False
        Me.GridPic.AfficheExportExcel = False
        Me.GridPic.AfficheExportMail = False
        Me.GridPic.AfficheImprimer = False
        Me.GridPic.AfficheLigneActive = False
        Me.GridPic.AfficheNbLigne = False
        Me.GridPic.AfficheNbSelect = False
        Me.GridPic.AfficheRecherche = False
        Me.GridPic.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.GridPic.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.GridPic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridPic.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.GridPic.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.GridPic.BackColor = System.Drawing.Color.Transparent
        Me.GridPic.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.GridPic.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.GridPic.ColonneSelect = Nothing
        Me.GridPic.ColToSearch = Nothing
        Me.GridPic.ColumnsSortedByValue = CType(resources.GetObject("GridPic.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.GridPic.CreationFilter = Nothing
        Me.GridPic.DataErrorCellAppearance = Appearance4
        Me.GridPic.DefaultRowHeight = -1
        Me.GridPic.ExpandDetail = True
        Me.GridPic.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.GridPic.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.GridPic.LigneActive = 0
        Me.GridPic.Location = New System.Drawing.Point(135, 39)
        Me.GridPic.MarqueeText = ""
        Me.GridPic.ModeEdit = VELRELIA.ControlsLook.ModeEdit.NonEditable
        Me.GridPic.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Natif
        Me.GridPic.Name = "GridPic"
        Me.GridPic.NbSelect = 0
        Me.GridPic.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.GridPic.RowSelectorWidth = 0
        Me.GridPic.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.GridPic.RowSpacingBefore = -1
        Me.GridPic.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.GridPic.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.GridPic.Size = New System.Drawing.Size(527, 179)
        Me.GridPic.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.GridPic.TabIndex = 64
        Me.GridPic.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.Default
        Me.GridPic.Text = "Configuration des bornes"
        Me.GridPic.ToolTipText = ""
        Me.GridPic.UnSelectRow = True
        Me.GridPic.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'TemoinCom
        '
        Me.TemoinCom.BackColor = System.Drawing.Color.Transparent
        Me.TemoinCom.Connected = True
        Me.TemoinCom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TemoinCom.Location = New System.Drawing.Point(49, 22)
        Me.TemoinCom.Name = "TemoinCom"
        Me.TemoinCom.Size = New System.Drawing.Size(38, 34)
        Me.TemoinCom.TabIndex = 10
        Me.ToolTip.SetToolTip(Me.TemoinCom, "Témoin connexion de la liaison série.")
        '
        'TS_Clock
        '
        Me.TS_Clock.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TS_Clock.BackColor = System.Drawing.Color.Transparent
        Me.TS_Clock.BackgroundImage = CType(resources.GetObject("TS_Clock.BackgroundImage"), System.Drawing.Image)
        Me.TS_Clock.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TS_Clock.ForeColor = System.Drawing.Color.Yellow
        Me.TS_Clock.Location = New System.Drawing.Point(135, -1)
        Me.TS_Clock.Name = "TS_Clock"
        Me.TS_Clock.Size = New System.Drawing.Size(528, 40)
        Me.TS_Clock.TabIndex = 8
        '
        'txtTrace
        '
        Me.txtTrace.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTrace.BackColor = System.Drawing.Color.Ivory
        Me.txtTrace.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTrace.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtTrace.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTrace.Location = New System.Drawing.Point(135, 218)
        Me.txtTrace.Name = "txtTrace"
        Me.txtTrace.ReadOnly = True
        Me.txtTrace.Size = New System.Drawing.Size(527, 244)
        Me.txtTrace.TabIndex = 66
        Me.txtTrace.Text = "Journal des événements :"
        '
        'lblCartes
        '
        Me.lblCartes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.TextHAlignAsString = "Left"
        Me.lblCartes.Appearance = Appearance5
        Me.lblCartes.BackColorInternal = System.Drawing.Color.Ivory
        Me.lblCartes.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lblCartes.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCartes.Location = New System.Drawing.Point(135, 462)
        Me.lblCartes.Name = "lblCartes"
        Me.lblCartes.Size = New System.Drawing.Size(527, 19)
        Me.lblCartes.TabIndex = 68
        Me.lblCartes.Text = "..."
        '
        'UltraGroupBox1
        '
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.UltraGroupBox1.Appearance = Appearance6
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Custom1
        Me.UltraGroupBox1.Controls.Add(Me.grpReservation)
        Me.UltraGroupBox1.Controls.Add(Me.imgForm)
        Me.UltraGroupBox1.Controls.Add(Me.UltraGroupBox2)
        Me.UltraGroupBox1.Controls.Add(Me.img)
        Me.UltraGroupBox1.Controls.Add(Me.lblTitre)
        Me.UltraGroupBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UltraGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(134, 486)
        Me.UltraGroupBox1.TabIndex = 73
        '
        'grpReservation
        '
        Me.grpReservation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance14.BorderColor = System.Drawing.Color.Yellow
        Me.grpReservation.ContentAreaAppearance = Appearance14
        Me.grpReservation.Controls.Add(Me.lblDateReserv)
        Me.grpReservation.Controls.Add(Me.lblUsageReserv)
        Me.grpReservation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance15.ForeColor = System.Drawing.Color.Navy
        Me.grpReservation.HeaderAppearance = Appearance15
        Me.grpReservation.Location = New System.Drawing.Point(5, 333)
        Me.grpReservation.Name = "grpReservation"
        Me.grpReservation.Size = New System.Drawing.Size(123, 67)
        Me.grpReservation.TabIndex = 77
        Me.grpReservation.Text = "Réservation en cours"
        Me.grpReservation.Visible = False
        '
        'lblDateReserv
        '
        Me.lblDateReserv.BackColor = System.Drawing.Color.Transparent
        Me.lblDateReserv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateReserv.Location = New System.Drawing.Point(5, 35)
        Me.lblDateReserv.Name = "lblDateReserv"
        Me.lblDateReserv.Size = New System.Drawing.Size(115, 27)
        Me.lblDateReserv.TabIndex = 0
        Me.lblDateReserv.Text = "Date réservation"
        Me.lblDateReserv.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUsageReserv
        '
        Me.lblUsageReserv.BackColor = System.Drawing.Color.Transparent
        Me.lblUsageReserv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsageReserv.Location = New System.Drawing.Point(5, 14)
        Me.lblUsageReserv.Name = "lblUsageReserv"
        Me.lblUsageReserv.Size = New System.Drawing.Size(115, 27)
        Me.lblUsageReserv.TabIndex = 0
        Me.lblUsageReserv.Text = "Usage Reservation"
        Me.lblUsageReserv.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'imgForm
        '
        Me.imgForm.BackColor = System.Drawing.Color.Transparent
        Me.imgForm.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgForm.Image = CType(resources.GetObject("imgForm.Image"), Object)
        Me.imgForm.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgForm.Location = New System.Drawing.Point(14, 57)
        Me.imgForm.Name = "imgForm"
        Me.imgForm.Size = New System.Drawing.Size(110, 42)
        Me.imgForm.TabIndex = 74
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance7.BorderColor = System.Drawing.Color.Yellow
        Me.UltraGroupBox2.ContentAreaAppearance = Appearance7
        Me.UltraGroupBox2.Controls.Add(Me.lblInfoCom)
        Me.UltraGroupBox2.Controls.Add(Me.TemoinReseau)
        Me.UltraGroupBox2.Controls.Add(Me.TemoinCom)
        Me.UltraGroupBox2.Controls.Add(Me.img1)
        Me.UltraGroupBox2.Controls.Add(Me.img2)
        Me.UltraGroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance8.ForeColor = System.Drawing.Color.Navy
        Me.UltraGroupBox2.HeaderAppearance = Appearance8
        Me.UltraGroupBox2.Location = New System.Drawing.Point(5, 403)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(123, 78)
        Me.UltraGroupBox2.TabIndex = 75
        Me.UltraGroupBox2.Text = "Connexions"
        '
        'lblInfoCom
        '
        Me.lblInfoCom.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoCom.ForeColor = System.Drawing.Color.DimGray
        Me.lblInfoCom.Location = New System.Drawing.Point(2, 60)
        Me.lblInfoCom.Name = "lblInfoCom"
        Me.lblInfoCom.Size = New System.Drawing.Size(83, 13)
        Me.lblInfoCom.TabIndex = 75
        Me.lblInfoCom.Text = "EVROTEC1.cfg    COM1"
        Me.lblInfoCom.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'img1
        '
        Me.img1.Image = CType(resources.GetObject("img1.Image"), System.Drawing.Image)
        Me.img1.Location = New System.Drawing.Point(88, 25)
        Me.img1.Name = "img1"
        Me.img1.Size = New System.Drawing.Size(30, 27)
        Me.img1.TabIndex = 74
        Me.img1.TabStop = False
        Me.ToolTip.SetToolTip(Me.img1, "Témoin d'activité.")
        Me.img1.Visible = False
        '
        'img2
        '
        Me.img2.Image = CType(resources.GetObject("img2.Image"), System.Drawing.Image)
        Me.img2.Location = New System.Drawing.Point(89, 26)
        Me.img2.Name = "img2"
        Me.img2.Size = New System.Drawing.Size(27, 26)
        Me.img2.TabIndex = 74
        Me.img2.TabStop = False
        Me.ToolTip.SetToolTip(Me.img2, "Témoin d'activité.")
        '
        'img
        '
        Me.img.BackColor = System.Drawing.Color.Transparent
        Me.img.BorderShadowColor = System.Drawing.Color.Empty
        Me.img.Image = CType(resources.GetObject("img.Image"), Object)
        Me.img.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.img.Location = New System.Drawing.Point(3, 100)
        Me.img.Name = "img"
        Me.img.Size = New System.Drawing.Size(128, 133)
        Me.img.TabIndex = 74
        '
        'lblTitre
        '
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.TextHAlignAsString = "Center"
        Me.lblTitre.Appearance = Appearance9
        Me.lblTitre.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(6, 8)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(117, 51)
        Me.lblTitre.TabIndex = 72
        Me.lblTitre.Text = "Centrale"
        '
        'NotifyIcon
        '
        Me.NotifyIcon.ContextMenuStrip = Me.ContextMenuSysTray
        Me.NotifyIcon.Icon = CType(resources.GetObject("NotifyIcon.Icon"), System.Drawing.Icon)
        Me.NotifyIcon.Text = "Centrale LorbeVo"
        Me.NotifyIcon.Visible = True
        '
        'ContextMenuSysTray
        '
        Me.ContextMenuSysTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSysTrayAgrandir, Me.mnuSysTrayArret, Me.ToolStripSeparator1, Me.mnuSysTrayAbout})
        Me.ContextMenuSysTray.Name = "ContextMenuPendule"
        Me.ContextMenuSysTray.ShowImageMargin = False
        Me.ContextMenuSysTray.Size = New System.Drawing.Size(134, 76)
        '
        'mnuSysTrayAgrandir
        '
        Me.mnuSysTrayAgrandir.Name = "mnuSysTrayAgrandir"
        Me.mnuSysTrayAgrandir.Size = New System.Drawing.Size(133, 22)
        Me.mnuSysTrayAgrandir.Text = "Agrandir"
        '
        'mnuSysTrayArret
        '
        Me.mnuSysTrayArret.Name = "mnuSysTrayArret"
        Me.mnuSysTrayArret.Size = New System.Drawing.Size(133, 22)
        Me.mnuSysTrayArret.Text = "Arrêter"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(130, 6)
        '
        'mnuSysTrayAbout
        '
        Me.mnuSysTrayAbout.Name = "mnuSysTrayAbout"
        Me.mnuSysTrayAbout.Size = New System.Drawing.Size(133, 22)
        Me.mnuSysTrayAbout.Text = "A propos de ..."
        '
        'cmdAjouter
        '
        Me.cmdAjouter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        Me.cmdAjouter.Appearance = Appearance11
        Me.cmdAjouter.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAjouter.Location = New System.Drawing.Point(669, 129)
        Me.cmdAjouter.Name = "cmdAjouter"
        Me.cmdAjouter.Size = New System.Drawing.Size(83, 30)
        Me.cmdAjouter.TabIndex = 7
        Me.cmdAjouter.Text = "Ajouter un passage"
        Me.cmdAjouter.Visible = False
        '
        'ToolTip
        '
        Me.ToolTip.IsBalloon = True
        '
        'cmdEffacer
        '
        Me.cmdEffacer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance12.BackColor = System.Drawing.Color.Ivory
        Appearance12.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        Appearance12.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance12.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdEffacer.Appearance = Appearance12
        Me.cmdEffacer.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003QuickAccessToolbarButton
        Me.cmdEffacer.Location = New System.Drawing.Point(580, 227)
        Me.cmdEffacer.Name = "cmdEffacer"
        Me.cmdEffacer.Size = New System.Drawing.Size(27, 25)
        Me.cmdEffacer.TabIndex = 74
        Me.ToolTip.SetToolTip(Me.cmdEffacer, "Effacer le journal des événements.")
        Me.cmdEffacer.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'tmrSurveil
        '
        Me.tmrSurveil.Enabled = True
        Me.tmrSurveil.Interval = 60000
        '
        'trmMaintenance
        '
        Me.trmMaintenance.Enabled = True
        Me.trmMaintenance.Interval = 3600000
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(762, 486)
        Me.Controls.Add(Me.imgPassageFiltre)
        Me.Controls.Add(Me.cmdEffacer)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.GridPic)
        Me.Controls.Add(Me.TS_Clock)
        Me.Controls.Add(Me.txtTrace)
        Me.Controls.Add(Me.lblCartes)
        Me.Controls.Add(Me.cmdReduire)
        Me.Controls.Add(Me.cmdAjouter)
        Me.Controls.Add(Me.cmdArret)
        Me.Controls.Add(Me.cmdMaintenance)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(700, 500)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Centrale LorbeVo"
        CType(Me.imgPassageFiltre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.grpReservation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpReservation.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.img1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuSysTray.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
