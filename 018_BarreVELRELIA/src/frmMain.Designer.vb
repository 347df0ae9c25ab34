<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.cmdFermer = New System.Windows.Forms.Button
        Me.imgDossierLocal = New System.Windows.Forms.PictureBox
        Me.lblDossierLocal = New System.Windows.Forms.Label
        Me.lblExplorerCD = New System.Windows.Forms.Label
        Me.imgExplorerCD = New System.Windows.Forms.PictureBox
        Me.imgDOS = New System.Windows.Forms.PictureBox
        Me.lblDOS = New System.Windows.Forms.Label
        Me.imgDossierReseau = New System.Windows.Forms.PictureBox
        Me.lblDossierReseau = New System.Windows.Forms.Label
        Me.imgInfoPC = New System.Windows.Forms.PictureBox
        Me.lblInfoPC = New System.Windows.Forms.Label
        Me.imgTS = New System.Windows.Forms.PictureBox
        Me.lblTS = New System.Windows.Forms.Label
        Me.imgEVROTEC = New System.Windows.Forms.PictureBox
        Me.lblEVROTEC = New System.Windows.Forms.Label
        Me.imgSelf = New System.Windows.Forms.PictureBox
        Me.lblSelf = New System.Windows.Forms.Label
        Me.imgKiosk = New System.Windows.Forms.PictureBox
        Me.lblKiosk = New System.Windows.Forms.Label
        Me.imgCentrale = New System.Windows.Forms.PictureBox
        Me.lblCentrale = New System.Windows.Forms.Label
        Me.imgSauvegarde = New System.Windows.Forms.PictureBox
        Me.lblSauvegarde = New System.Windows.Forms.Label
        Me.imgTeleAssistance = New System.Windows.Forms.PictureBox
        Me.lblTeleAssistance = New System.Windows.Forms.Label
        Me.imgChangeDateHeure = New System.Windows.Forms.PictureBox
        Me.lblChangeDateHeure = New System.Windows.Forms.Label
        Me.imgVerif2 = New System.Windows.Forms.PictureBox
        Me.lblVerif2 = New System.Windows.Forms.Label
        Me.imgRemoteManager = New System.Windows.Forms.PictureBox
        Me.lblRemoteManager = New System.Windows.Forms.Label
        Me.imgAdminPostgreSQL = New System.Windows.Forms.PictureBox
        Me.lblAdminPostgreSQL = New System.Windows.Forms.Label
        Me.imgAppliData = New System.Windows.Forms.PictureBox
        Me.lblAppliData = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.imgRecapInstall = New System.Windows.Forms.PictureBox
        Me.lblRecapInstall = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.imgSelfAuto = New System.Windows.Forms.PictureBox
        Me.lblSelfAuto = New System.Windows.Forms.Label
        Me.imgClavierVisuel = New System.Windows.Forms.PictureBox
        Me.lblClavierVisuel = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.lblAvancee = New System.Windows.Forms.Label
        Me.imgSqlExecute = New System.Windows.Forms.PictureBox
        Me.imgImport = New System.Windows.Forms.PictureBox
        Me.imgExport = New System.Windows.Forms.PictureBox
        Me.imgVision = New System.Windows.Forms.PictureBox
        Me.lblSqlExecute = New System.Windows.Forms.Label
        Me.lblImport = New System.Windows.Forms.Label
        Me.lblTeleAssistanceExe = New System.Windows.Forms.Label
        Me.imgTeleAssistanceExe = New System.Windows.Forms.PictureBox
        Me.lblExport = New System.Windows.Forms.Label
        Me.lblVision = New System.Windows.Forms.Label
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblMaintenanceBase = New System.Windows.Forms.Label
        Me.lblOptimisationExe = New System.Windows.Forms.Label
        Me.lblBDD = New System.Windows.Forms.Label
        Me.lblBiometrie = New System.Windows.Forms.Label
        Me.lblUpdate = New System.Windows.Forms.Label
        Me.lblSelfPointage = New System.Windows.Forms.Label
        Me.lblConsultLog = New System.Windows.Forms.Label
        Me.lblRecupSelf = New System.Windows.Forms.Label
        Me.lblDecoderFichier = New System.Windows.Forms.Label
        Me.lblTeamViewer = New System.Windows.Forms.Label
        Me.lblRecupPointage = New System.Windows.Forms.Label
        Me.lblSelfTest = New System.Windows.Forms.Label
        Me.imgSelfTest = New System.Windows.Forms.PictureBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.imgBDD = New System.Windows.Forms.PictureBox
        Me.imgOptimisationExe = New System.Windows.Forms.PictureBox
        Me.imgMaintenanceBase = New System.Windows.Forms.PictureBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.imgUpdate = New System.Windows.Forms.PictureBox
        Me.imgBiometrie = New System.Windows.Forms.PictureBox
        Me.imgConsultLog = New System.Windows.Forms.PictureBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.imgRecupSelf = New System.Windows.Forms.PictureBox
        Me.imgSelfPointage = New System.Windows.Forms.PictureBox
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.imgTeamViewer = New System.Windows.Forms.PictureBox
        Me.imgDecoderFichier = New System.Windows.Forms.PictureBox
        Me.lblMessage = New System.Windows.Forms.Label
        CType(Me.imgDossierLocal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgExplorerCD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgDOS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgDossierReseau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgInfoPC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEVROTEC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgKiosk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCentrale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSauvegarde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTeleAssistance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgChangeDateHeure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgVerif2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgRemoteManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAdminPostgreSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAppliData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.imgRecapInstall, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.imgSelfAuto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgClavierVisuel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.imgSqlExecute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgImport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgExport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgVision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTeleAssistanceExe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSelfTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.imgBDD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgOptimisationExe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgMaintenanceBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        CType(Me.imgUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBiometrie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConsultLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.imgRecupSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSelfPointage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        CType(Me.imgTeamViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgDecoderFichier, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Location = New System.Drawing.Point(889, 17)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(161, 42)
        Me.cmdFermer.TabIndex = 51
        Me.cmdFermer.TabStop = False
        Me.cmdFermer.Text = "Bouton caché pour faire fonctionner ESCAPE"
        '
        'imgDossierLocal
        '
        Me.imgDossierLocal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgDossierLocal.Image = CType(resources.GetObject("imgDossierLocal.Image"), System.Drawing.Image)
        Me.imgDossierLocal.Location = New System.Drawing.Point(12, 6)
        Me.imgDossierLocal.Name = "imgDossierLocal"
        Me.imgDossierLocal.Size = New System.Drawing.Size(32, 32)
        Me.imgDossierLocal.TabIndex = 102
        Me.imgDossierLocal.TabStop = False
        '
        'lblDossierLocal
        '
        Me.lblDossierLocal.AutoSize = True
        Me.lblDossierLocal.BackColor = System.Drawing.Color.Transparent
        Me.lblDossierLocal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDossierLocal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDossierLocal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDossierLocal.ForeColor = System.Drawing.Color.Navy
        Me.lblDossierLocal.Location = New System.Drawing.Point(50, 17)
        Me.lblDossierLocal.Name = "lblDossierLocal"
        Me.lblDossierLocal.Size = New System.Drawing.Size(103, 13)
        Me.lblDossierLocal.TabIndex = 0
        Me.lblDossierLocal.Text = "1 - Dossier &Local"
        '
        'lblExplorerCD
        '
        Me.lblExplorerCD.AutoSize = True
        Me.lblExplorerCD.BackColor = System.Drawing.Color.Transparent
        Me.lblExplorerCD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblExplorerCD.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExplorerCD.ForeColor = System.Drawing.Color.Navy
        Me.lblExplorerCD.Location = New System.Drawing.Point(50, 125)
        Me.lblExplorerCD.Name = "lblExplorerCD"
        Me.lblExplorerCD.Size = New System.Drawing.Size(111, 13)
        Me.lblExplorerCD.TabIndex = 3
        Me.lblExplorerCD.Text = "4 - Explorer le CD"
        Me.ToolTip.SetToolTip(Me.lblExplorerCD, "Parcourir le contenu du CD-ROM.")
        '
        'imgExplorerCD
        '
        Me.imgExplorerCD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgExplorerCD.Image = CType(resources.GetObject("imgExplorerCD.Image"), System.Drawing.Image)
        Me.imgExplorerCD.Location = New System.Drawing.Point(12, 114)
        Me.imgExplorerCD.Name = "imgExplorerCD"
        Me.imgExplorerCD.Size = New System.Drawing.Size(32, 32)
        Me.imgExplorerCD.TabIndex = 102
        Me.imgExplorerCD.TabStop = False
        '
        'imgDOS
        '
        Me.imgDOS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgDOS.Image = CType(resources.GetObject("imgDOS.Image"), System.Drawing.Image)
        Me.imgDOS.Location = New System.Drawing.Point(12, 78)
        Me.imgDOS.Name = "imgDOS"
        Me.imgDOS.Size = New System.Drawing.Size(32, 32)
        Me.imgDOS.TabIndex = 102
        Me.imgDOS.TabStop = False
        '
        'lblDOS
        '
        Me.lblDOS.AutoSize = True
        Me.lblDOS.BackColor = System.Drawing.Color.Transparent
        Me.lblDOS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDOS.ForeColor = System.Drawing.Color.Navy
        Me.lblDOS.Location = New System.Drawing.Point(50, 89)
        Me.lblDOS.Name = "lblDOS"
        Me.lblDOS.Size = New System.Drawing.Size(142, 13)
        Me.lblDOS.TabIndex = 2
        Me.lblDOS.Text = "9 - Ligne de commande"
        Me.ToolTip.SetToolTip(Me.lblDOS, "Console de commande Windows.")
        '
        'imgDossierReseau
        '
        Me.imgDossierReseau.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgDossierReseau.Image = CType(resources.GetObject("imgDossierReseau.Image"), System.Drawing.Image)
        Me.imgDossierReseau.Location = New System.Drawing.Point(12, 42)
        Me.imgDossierReseau.Name = "imgDossierReseau"
        Me.imgDossierReseau.Size = New System.Drawing.Size(32, 32)
        Me.imgDossierReseau.TabIndex = 102
        Me.imgDossierReseau.TabStop = False
        '
        'lblDossierReseau
        '
        Me.lblDossierReseau.AutoSize = True
        Me.lblDossierReseau.BackColor = System.Drawing.Color.Transparent
        Me.lblDossierReseau.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDossierReseau.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDossierReseau.ForeColor = System.Drawing.Color.Navy
        Me.lblDossierReseau.Location = New System.Drawing.Point(50, 53)
        Me.lblDossierReseau.Name = "lblDossierReseau"
        Me.lblDossierReseau.Size = New System.Drawing.Size(116, 13)
        Me.lblDossierReseau.TabIndex = 1
        Me.lblDossierReseau.Text = "2 - Dossier Réseau"
        '
        'imgInfoPC
        '
        Me.imgInfoPC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgInfoPC.Image = CType(resources.GetObject("imgInfoPC.Image"), System.Drawing.Image)
        Me.imgInfoPC.Location = New System.Drawing.Point(12, 75)
        Me.imgInfoPC.Name = "imgInfoPC"
        Me.imgInfoPC.Size = New System.Drawing.Size(32, 32)
        Me.imgInfoPC.TabIndex = 102
        Me.imgInfoPC.TabStop = False
        Me.imgInfoPC.Visible = False
        '
        'lblInfoPC
        '
        Me.lblInfoPC.AutoSize = True
        Me.lblInfoPC.BackColor = System.Drawing.Color.Transparent
        Me.lblInfoPC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblInfoPC.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoPC.ForeColor = System.Drawing.Color.Silver
        Me.lblInfoPC.Location = New System.Drawing.Point(50, 86)
        Me.lblInfoPC.Name = "lblInfoPC"
        Me.lblInfoPC.Size = New System.Drawing.Size(114, 13)
        Me.lblInfoPC.TabIndex = 5
        Me.lblInfoPC.Text = "6 - &Information PC"
        Me.ToolTip.SetToolTip(Me.lblInfoPC, "Caractéristiques principales de cette machine.")
        Me.lblInfoPC.Visible = False
        '
        'imgTS
        '
        Me.imgTS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgTS.Image = CType(resources.GetObject("imgTS.Image"), System.Drawing.Image)
        Me.imgTS.Location = New System.Drawing.Point(12, 6)
        Me.imgTS.Name = "imgTS"
        Me.imgTS.Size = New System.Drawing.Size(32, 32)
        Me.imgTS.TabIndex = 102
        Me.imgTS.TabStop = False
        '
        'lblTS
        '
        Me.lblTS.AutoSize = True
        Me.lblTS.BackColor = System.Drawing.Color.Transparent
        Me.lblTS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTS.ForeColor = System.Drawing.Color.Navy
        Me.lblTS.Location = New System.Drawing.Point(50, 17)
        Me.lblTS.Name = "lblTS"
        Me.lblTS.Size = New System.Drawing.Size(93, 13)
        Me.lblTS.TabIndex = 0
        Me.lblTS.Text = "13 - &LorbeVo"
        Me.ToolTip.SetToolTip(Me.lblTS, "Programme principal LorbeVo.")
        '
        'imgEVROTEC
        '
        Me.imgEVROTEC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgEVROTEC.Image = CType(resources.GetObject("imgEVROTEC.Image"), System.Drawing.Image)
        Me.imgEVROTEC.Location = New System.Drawing.Point(12, 42)
        Me.imgEVROTEC.Name = "imgEVROTEC"
        Me.imgEVROTEC.Size = New System.Drawing.Size(32, 32)
        Me.imgEVROTEC.TabIndex = 102
        Me.imgEVROTEC.TabStop = False
        '
        'lblEVROTEC
        '
        Me.lblEVROTEC.AutoSize = True
        Me.lblEVROTEC.BackColor = System.Drawing.Color.Transparent
        Me.lblEVROTEC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblEVROTEC.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEVROTEC.ForeColor = System.Drawing.Color.Navy
        Me.lblEVROTEC.Location = New System.Drawing.Point(50, 53)
        Me.lblEVROTEC.Name = "lblEVROTEC"
        Me.lblEVROTEC.Size = New System.Drawing.Size(135, 13)
        Me.lblEVROTEC.TabIndex = 1
        Me.lblEVROTEC.Text = "14 - Con&figuration EVROTEC"
        Me.ToolTip.SetToolTip(Me.lblEVROTEC, "Configuration des périphériques LorbeVo.")
        '
        'imgSelf
        '
        Me.imgSelf.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgSelf.Image = CType(resources.GetObject("imgSelf.Image"), System.Drawing.Image)
        Me.imgSelf.Location = New System.Drawing.Point(12, 114)
        Me.imgSelf.Name = "imgSelf"
        Me.imgSelf.Size = New System.Drawing.Size(32, 32)
        Me.imgSelf.TabIndex = 102
        Me.imgSelf.TabStop = False
        '
        'lblSelf
        '
        Me.lblSelf.AutoSize = True
        Me.lblSelf.BackColor = System.Drawing.Color.Transparent
        Me.lblSelf.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSelf.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelf.ForeColor = System.Drawing.Color.Navy
        Me.lblSelf.Location = New System.Drawing.Point(50, 125)
        Me.lblSelf.Name = "lblSelf"
        Me.lblSelf.Size = New System.Drawing.Size(56, 13)
        Me.lblSelf.TabIndex = 3
        Me.lblSelf.Text = "16 - &Self"
        Me.ToolTip.SetToolTip(Me.lblSelf, "Lancer le SELF.")
        '
        'imgKiosk
        '
        Me.imgKiosk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgKiosk.Image = CType(resources.GetObject("imgKiosk.Image"), System.Drawing.Image)
        Me.imgKiosk.Location = New System.Drawing.Point(12, 150)
        Me.imgKiosk.Name = "imgKiosk"
        Me.imgKiosk.Size = New System.Drawing.Size(32, 32)
        Me.imgKiosk.TabIndex = 102
        Me.imgKiosk.TabStop = False
        '
        'lblKiosk
        '
        Me.lblKiosk.AutoSize = True
        Me.lblKiosk.BackColor = System.Drawing.Color.Transparent
        Me.lblKiosk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblKiosk.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKiosk.ForeColor = System.Drawing.Color.Navy
        Me.lblKiosk.Location = New System.Drawing.Point(50, 161)
        Me.lblKiosk.Name = "lblKiosk"
        Me.lblKiosk.Size = New System.Drawing.Size(65, 13)
        Me.lblKiosk.TabIndex = 4
        Me.lblKiosk.Text = "17 - &Kiosk"
        Me.ToolTip.SetToolTip(Me.lblKiosk, "Lancer le Kiosk")
        '
        'imgCentrale
        '
        Me.imgCentrale.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgCentrale.Image = CType(resources.GetObject("imgCentrale.Image"), System.Drawing.Image)
        Me.imgCentrale.Location = New System.Drawing.Point(12, 186)
        Me.imgCentrale.Name = "imgCentrale"
        Me.imgCentrale.Size = New System.Drawing.Size(32, 32)
        Me.imgCentrale.TabIndex = 102
        Me.imgCentrale.TabStop = False
        '
        'lblCentrale
        '
        Me.lblCentrale.AutoSize = True
        Me.lblCentrale.BackColor = System.Drawing.Color.Transparent
        Me.lblCentrale.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCentrale.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCentrale.ForeColor = System.Drawing.Color.Navy
        Me.lblCentrale.Location = New System.Drawing.Point(50, 197)
        Me.lblCentrale.Name = "lblCentrale"
        Me.lblCentrale.Size = New System.Drawing.Size(83, 13)
        Me.lblCentrale.TabIndex = 5
        Me.lblCentrale.Text = "18 - &Centrale"
        Me.ToolTip.SetToolTip(Me.lblCentrale, "Lancer l'unité de gestion LorbeVo.")
        '
        'imgSauvegarde
        '
        Me.imgSauvegarde.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgSauvegarde.Image = CType(resources.GetObject("imgSauvegarde.Image"), System.Drawing.Image)
        Me.imgSauvegarde.Location = New System.Drawing.Point(12, 114)
        Me.imgSauvegarde.Name = "imgSauvegarde"
        Me.imgSauvegarde.Size = New System.Drawing.Size(32, 32)
        Me.imgSauvegarde.TabIndex = 102
        Me.imgSauvegarde.TabStop = False
        '
        'lblSauvegarde
        '
        Me.lblSauvegarde.AutoSize = True
        Me.lblSauvegarde.BackColor = System.Drawing.Color.Transparent
        Me.lblSauvegarde.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSauvegarde.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSauvegarde.ForeColor = System.Drawing.Color.Navy
        Me.lblSauvegarde.Location = New System.Drawing.Point(50, 125)
        Me.lblSauvegarde.Name = "lblSauvegarde"
        Me.lblSauvegarde.Size = New System.Drawing.Size(139, 13)
        Me.lblSauvegarde.TabIndex = 3
        Me.lblSauvegarde.Text = "10 - Sauvegarde / &Restaur."
        Me.ToolTip.SetToolTip(Me.lblSauvegarde, "Outils de sauvegarde et de restauration LorbeVo.")
        '
        'imgTeleAssistance
        '
        Me.imgTeleAssistance.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgTeleAssistance.Image = CType(resources.GetObject("imgTeleAssistance.Image"), System.Drawing.Image)
        Me.imgTeleAssistance.Location = New System.Drawing.Point(12, 150)
        Me.imgTeleAssistance.Name = "imgTeleAssistance"
        Me.imgTeleAssistance.Size = New System.Drawing.Size(32, 32)
        Me.imgTeleAssistance.TabIndex = 102
        Me.imgTeleAssistance.TabStop = False
        '
        'lblTeleAssistance
        '
        Me.lblTeleAssistance.AutoSize = True
        Me.lblTeleAssistance.BackColor = System.Drawing.Color.Transparent
        Me.lblTeleAssistance.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTeleAssistance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTeleAssistance.ForeColor = System.Drawing.Color.Navy
        Me.lblTeleAssistance.Location = New System.Drawing.Point(50, 161)
        Me.lblTeleAssistance.Name = "lblTeleAssistance"
        Me.lblTeleAssistance.Size = New System.Drawing.Size(152, 13)
        Me.lblTeleAssistance.TabIndex = 4
        Me.lblTeleAssistance.Text = "23 - Télé-assistance &WEB"
        Me.ToolTip.SetToolTip(Me.lblTeleAssistance, "Prise en main à distance de votre PC.")
        '
        'imgChangeDateHeure
        '
        Me.imgChangeDateHeure.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgChangeDateHeure.Image = CType(resources.GetObject("imgChangeDateHeure.Image"), System.Drawing.Image)
        Me.imgChangeDateHeure.Location = New System.Drawing.Point(12, 42)
        Me.imgChangeDateHeure.Name = "imgChangeDateHeure"
        Me.imgChangeDateHeure.Size = New System.Drawing.Size(32, 32)
        Me.imgChangeDateHeure.TabIndex = 102
        Me.imgChangeDateHeure.TabStop = False
        '
        'lblChangeDateHeure
        '
        Me.lblChangeDateHeure.AutoSize = True
        Me.lblChangeDateHeure.BackColor = System.Drawing.Color.Transparent
        Me.lblChangeDateHeure.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblChangeDateHeure.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChangeDateHeure.ForeColor = System.Drawing.Color.Navy
        Me.lblChangeDateHeure.Location = New System.Drawing.Point(50, 53)
        Me.lblChangeDateHeure.Name = "lblChangeDateHeure"
        Me.lblChangeDateHeure.Size = New System.Drawing.Size(157, 13)
        Me.lblChangeDateHeure.TabIndex = 1
        Me.lblChangeDateHeure.Text = "8 - Changer la date/heure"
        Me.ToolTip.SetToolTip(Me.lblChangeDateHeure, "Testeur de rapidité du réseau.")
        '
        'imgVerif2
        '
        Me.imgVerif2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgVerif2.Image = CType(resources.GetObject("imgVerif2.Image"), System.Drawing.Image)
        Me.imgVerif2.Location = New System.Drawing.Point(12, 78)
        Me.imgVerif2.Name = "imgVerif2"
        Me.imgVerif2.Size = New System.Drawing.Size(32, 32)
        Me.imgVerif2.TabIndex = 102
        Me.imgVerif2.TabStop = False
        '
        'lblVerif2
        '
        Me.lblVerif2.AutoSize = True
        Me.lblVerif2.BackColor = System.Drawing.Color.Transparent
        Me.lblVerif2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblVerif2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVerif2.ForeColor = System.Drawing.Color.Navy
        Me.lblVerif2.Location = New System.Drawing.Point(50, 89)
        Me.lblVerif2.Name = "lblVerif2"
        Me.lblVerif2.Size = New System.Drawing.Size(75, 13)
        Me.lblVerif2.TabIndex = 2
        Me.lblVerif2.Text = "15 - &VERIF2"
        Me.ToolTip.SetToolTip(Me.lblVerif2, "Outil de test des communications avec les périphériques LorbeVo.")
        '
        'imgRemoteManager
        '
        Me.imgRemoteManager.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgRemoteManager.Image = CType(resources.GetObject("imgRemoteManager.Image"), System.Drawing.Image)
        Me.imgRemoteManager.Location = New System.Drawing.Point(12, 150)
        Me.imgRemoteManager.Name = "imgRemoteManager"
        Me.imgRemoteManager.Size = New System.Drawing.Size(32, 32)
        Me.imgRemoteManager.TabIndex = 102
        Me.imgRemoteManager.TabStop = False
        '
        'lblRemoteManager
        '
        Me.lblRemoteManager.AutoSize = True
        Me.lblRemoteManager.BackColor = System.Drawing.Color.Transparent
        Me.lblRemoteManager.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRemoteManager.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemoteManager.ForeColor = System.Drawing.Color.Navy
        Me.lblRemoteManager.Location = New System.Drawing.Point(50, 161)
        Me.lblRemoteManager.Name = "lblRemoteManager"
        Me.lblRemoteManager.Size = New System.Drawing.Size(131, 13)
        Me.lblRemoteManager.TabIndex = 4
        Me.lblRemoteManager.Text = "11 - Remote M&anager"
        Me.ToolTip.SetToolTip(Me.lblRemoteManager, "Communications inter-PC utilisant LorbeVo.")
        '
        'imgAdminPostgreSQL
        '
        Me.imgAdminPostgreSQL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgAdminPostgreSQL.Image = CType(resources.GetObject("imgAdminPostgreSQL.Image"), System.Drawing.Image)
        Me.imgAdminPostgreSQL.Location = New System.Drawing.Point(12, 186)
        Me.imgAdminPostgreSQL.Name = "imgAdminPostgreSQL"
        Me.imgAdminPostgreSQL.Size = New System.Drawing.Size(32, 32)
        Me.imgAdminPostgreSQL.TabIndex = 102
        Me.imgAdminPostgreSQL.TabStop = False
        '
        'lblAdminPostgreSQL
        '
        Me.lblAdminPostgreSQL.AutoSize = True
        Me.lblAdminPostgreSQL.BackColor = System.Drawing.Color.Transparent
        Me.lblAdminPostgreSQL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAdminPostgreSQL.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdminPostgreSQL.ForeColor = System.Drawing.Color.Navy
        Me.lblAdminPostgreSQL.Location = New System.Drawing.Point(50, 197)
        Me.lblAdminPostgreSQL.Name = "lblAdminPostgreSQL"
        Me.lblAdminPostgreSQL.Size = New System.Drawing.Size(140, 13)
        Me.lblAdminPostgreSQL.TabIndex = 5
        Me.lblAdminPostgreSQL.Text = "12 - Admin P&ostgreSQL"
        Me.ToolTip.SetToolTip(Me.lblAdminPostgreSQL, "Utilitaire de gestion de la base de données.")
        '
        'imgAppliData
        '
        Me.imgAppliData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgAppliData.Image = CType(resources.GetObject("imgAppliData.Image"), System.Drawing.Image)
        Me.imgAppliData.Location = New System.Drawing.Point(12, 78)
        Me.imgAppliData.Name = "imgAppliData"
        Me.imgAppliData.Size = New System.Drawing.Size(32, 32)
        Me.imgAppliData.TabIndex = 102
        Me.imgAppliData.TabStop = False
        '
        'lblAppliData
        '
        Me.lblAppliData.AutoSize = True
        Me.lblAppliData.BackColor = System.Drawing.Color.Transparent
        Me.lblAppliData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAppliData.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppliData.ForeColor = System.Drawing.Color.Navy
        Me.lblAppliData.Location = New System.Drawing.Point(50, 89)
        Me.lblAppliData.Name = "lblAppliData"
        Me.lblAppliData.Size = New System.Drawing.Size(111, 13)
        Me.lblAppliData.TabIndex = 2
        Me.lblAppliData.Text = "3 - &Dossier Config"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Panel1.Controls.Add(Me.lblCentrale)
        Me.Panel1.Controls.Add(Me.lblVerif2)
        Me.Panel1.Controls.Add(Me.lblKiosk)
        Me.Panel1.Controls.Add(Me.lblSelf)
        Me.Panel1.Controls.Add(Me.lblEVROTEC)
        Me.Panel1.Controls.Add(Me.lblTS)
        Me.Panel1.Controls.Add(Me.imgVerif2)
        Me.Panel1.Controls.Add(Me.imgCentrale)
        Me.Panel1.Controls.Add(Me.imgKiosk)
        Me.Panel1.Controls.Add(Me.imgSelf)
        Me.Panel1.Controls.Add(Me.imgEVROTEC)
        Me.Panel1.Controls.Add(Me.imgTS)
        Me.Panel1.Location = New System.Drawing.Point(416, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(208, 238)
        Me.Panel1.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.lblSauvegarde)
        Me.Panel2.Controls.Add(Me.imgRecapInstall)
        Me.Panel2.Controls.Add(Me.lblAdminPostgreSQL)
        Me.Panel2.Controls.Add(Me.lblRemoteManager)
        Me.Panel2.Controls.Add(Me.lblChangeDateHeure)
        Me.Panel2.Controls.Add(Me.imgAdminPostgreSQL)
        Me.Panel2.Controls.Add(Me.imgRemoteManager)
        Me.Panel2.Controls.Add(Me.lblRecapInstall)
        Me.Panel2.Controls.Add(Me.imgSauvegarde)
        Me.Panel2.Controls.Add(Me.imgChangeDateHeure)
        Me.Panel2.Controls.Add(Me.lblDOS)
        Me.Panel2.Controls.Add(Me.imgDOS)
        Me.Panel2.Location = New System.Drawing.Point(208, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(208, 238)
        Me.Panel2.TabIndex = 1
        '
        'imgRecapInstall
        '
        Me.imgRecapInstall.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgRecapInstall.Image = CType(resources.GetObject("imgRecapInstall.Image"), System.Drawing.Image)
        Me.imgRecapInstall.Location = New System.Drawing.Point(12, 6)
        Me.imgRecapInstall.Name = "imgRecapInstall"
        Me.imgRecapInstall.Size = New System.Drawing.Size(32, 32)
        Me.imgRecapInstall.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgRecapInstall.TabIndex = 102
        Me.imgRecapInstall.TabStop = False
        '
        'lblRecapInstall
        '
        Me.lblRecapInstall.AutoSize = True
        Me.lblRecapInstall.BackColor = System.Drawing.Color.Transparent
        Me.lblRecapInstall.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRecapInstall.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecapInstall.ForeColor = System.Drawing.Color.Navy
        Me.lblRecapInstall.Location = New System.Drawing.Point(50, 17)
        Me.lblRecapInstall.Name = "lblRecapInstall"
        Me.lblRecapInstall.Size = New System.Drawing.Size(109, 13)
        Me.lblRecapInstall.TabIndex = 0
        Me.lblRecapInstall.Text = "7 - Administration"
        Me.ToolTip.SetToolTip(Me.lblRecapInstall, "Récapitulatif de l'installation LorbeVo.")
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.MistyRose
        Me.Panel3.Controls.Add(Me.imgSelfAuto)
        Me.Panel3.Controls.Add(Me.lblAppliData)
        Me.Panel3.Controls.Add(Me.lblSelfAuto)
        Me.Panel3.Controls.Add(Me.imgAppliData)
        Me.Panel3.Controls.Add(Me.imgClavierVisuel)
        Me.Panel3.Controls.Add(Me.lblDossierReseau)
        Me.Panel3.Controls.Add(Me.lblExplorerCD)
        Me.Panel3.Controls.Add(Me.imgDossierReseau)
        Me.Panel3.Controls.Add(Me.lblDossierLocal)
        Me.Panel3.Controls.Add(Me.imgExplorerCD)
        Me.Panel3.Controls.Add(Me.lblClavierVisuel)
        Me.Panel3.Controls.Add(Me.imgDossierLocal)
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(208, 238)
        Me.Panel3.TabIndex = 0
        Me.Panel3.TabStop = True
        '
        'imgSelfAuto
        '
        Me.imgSelfAuto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgSelfAuto.Image = CType(resources.GetObject("imgSelfAuto.Image"), System.Drawing.Image)
        Me.imgSelfAuto.Location = New System.Drawing.Point(12, 186)
        Me.imgSelfAuto.Name = "imgSelfAuto"
        Me.imgSelfAuto.Size = New System.Drawing.Size(32, 32)
        Me.imgSelfAuto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgSelfAuto.TabIndex = 104
        Me.imgSelfAuto.TabStop = False
        '
        'lblSelfAuto
        '
        Me.lblSelfAuto.AutoSize = True
        Me.lblSelfAuto.BackColor = System.Drawing.Color.Transparent
        Me.lblSelfAuto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSelfAuto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelfAuto.ForeColor = System.Drawing.Color.Navy
        Me.lblSelfAuto.Location = New System.Drawing.Point(50, 197)
        Me.lblSelfAuto.Name = "lblSelfAuto"
        Me.lblSelfAuto.Size = New System.Drawing.Size(75, 13)
        Me.lblSelfAuto.TabIndex = 103
        Me.lblSelfAuto.Text = "6 - SelfAuto"
        '
        'imgClavierVisuel
        '
        Me.imgClavierVisuel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgClavierVisuel.Image = CType(resources.GetObject("imgClavierVisuel.Image"), System.Drawing.Image)
        Me.imgClavierVisuel.Location = New System.Drawing.Point(12, 150)
        Me.imgClavierVisuel.Name = "imgClavierVisuel"
        Me.imgClavierVisuel.Size = New System.Drawing.Size(32, 32)
        Me.imgClavierVisuel.TabIndex = 102
        Me.imgClavierVisuel.TabStop = False
        '
        'lblClavierVisuel
        '
        Me.lblClavierVisuel.AutoSize = True
        Me.lblClavierVisuel.BackColor = System.Drawing.Color.Transparent
        Me.lblClavierVisuel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblClavierVisuel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClavierVisuel.ForeColor = System.Drawing.Color.Navy
        Me.lblClavierVisuel.Location = New System.Drawing.Point(50, 161)
        Me.lblClavierVisuel.Name = "lblClavierVisuel"
        Me.lblClavierVisuel.Size = New System.Drawing.Size(106, 13)
        Me.lblClavierVisuel.TabIndex = 4
        Me.lblClavierVisuel.Text = "5 - Clavier Visuel"
        Me.ToolTip.SetToolTip(Me.lblClavierVisuel, "Clavier virtuel à l'écran.")
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Panel4.Controls.Add(Me.lblAvancee)
        Me.Panel4.Controls.Add(Me.imgSqlExecute)
        Me.Panel4.Controls.Add(Me.imgImport)
        Me.Panel4.Controls.Add(Me.imgExport)
        Me.Panel4.Controls.Add(Me.imgVision)
        Me.Panel4.Controls.Add(Me.lblSqlExecute)
        Me.Panel4.Controls.Add(Me.lblImport)
        Me.Panel4.Controls.Add(Me.lblTeleAssistanceExe)
        Me.Panel4.Controls.Add(Me.lblTeleAssistance)
        Me.Panel4.Controls.Add(Me.imgTeleAssistanceExe)
        Me.Panel4.Controls.Add(Me.lblExport)
        Me.Panel4.Controls.Add(Me.imgTeleAssistance)
        Me.Panel4.Controls.Add(Me.lblVision)
        Me.Panel4.Location = New System.Drawing.Point(624, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(208, 238)
        Me.Panel4.TabIndex = 3
        '
        'lblAvancee
        '
        Me.lblAvancee.AutoSize = True
        Me.lblAvancee.BackColor = System.Drawing.Color.Transparent
        Me.lblAvancee.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAvancee.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvancee.ForeColor = System.Drawing.Color.Purple
        Me.lblAvancee.Location = New System.Drawing.Point(142, 221)
        Me.lblAvancee.Name = "lblAvancee"
        Me.lblAvancee.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblAvancee.Size = New System.Drawing.Size(56, 13)
        Me.lblAvancee.TabIndex = 6
        Me.lblAvancee.Text = "Plus >>"
        Me.lblAvancee.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip.SetToolTip(Me.lblAvancee, "Prise en main à distance de votre PC.")
        Me.lblAvancee.Visible = False
        '
        'imgSqlExecute
        '
        Me.imgSqlExecute.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgSqlExecute.Image = CType(resources.GetObject("imgSqlExecute.Image"), System.Drawing.Image)
        Me.imgSqlExecute.Location = New System.Drawing.Point(12, 114)
        Me.imgSqlExecute.Name = "imgSqlExecute"
        Me.imgSqlExecute.Size = New System.Drawing.Size(32, 32)
        Me.imgSqlExecute.TabIndex = 102
        Me.imgSqlExecute.TabStop = False
        '
        'imgImport
        '
        Me.imgImport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgImport.Image = CType(resources.GetObject("imgImport.Image"), System.Drawing.Image)
        Me.imgImport.Location = New System.Drawing.Point(12, 78)
        Me.imgImport.Name = "imgImport"
        Me.imgImport.Size = New System.Drawing.Size(32, 32)
        Me.imgImport.TabIndex = 102
        Me.imgImport.TabStop = False
        '
        'imgExport
        '
        Me.imgExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgExport.Image = CType(resources.GetObject("imgExport.Image"), System.Drawing.Image)
        Me.imgExport.Location = New System.Drawing.Point(12, 42)
        Me.imgExport.Name = "imgExport"
        Me.imgExport.Size = New System.Drawing.Size(32, 32)
        Me.imgExport.TabIndex = 102
        Me.imgExport.TabStop = False
        '
        'imgVision
        '
        Me.imgVision.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgVision.Image = CType(resources.GetObject("imgVision.Image"), System.Drawing.Image)
        Me.imgVision.Location = New System.Drawing.Point(12, 6)
        Me.imgVision.Name = "imgVision"
        Me.imgVision.Size = New System.Drawing.Size(32, 32)
        Me.imgVision.TabIndex = 102
        Me.imgVision.TabStop = False
        '
        'lblSqlExecute
        '
        Me.lblSqlExecute.AutoSize = True
        Me.lblSqlExecute.BackColor = System.Drawing.Color.Transparent
        Me.lblSqlExecute.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSqlExecute.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSqlExecute.ForeColor = System.Drawing.Color.Navy
        Me.lblSqlExecute.Location = New System.Drawing.Point(50, 125)
        Me.lblSqlExecute.Name = "lblSqlExecute"
        Me.lblSqlExecute.Size = New System.Drawing.Size(106, 13)
        Me.lblSqlExecute.TabIndex = 3
        Me.lblSqlExecute.Text = "22 - SQL Execute"
        Me.ToolTip.SetToolTip(Me.lblSqlExecute, "Outil de maintenance de la base de données.")
        '
        'lblImport
        '
        Me.lblImport.AutoSize = True
        Me.lblImport.BackColor = System.Drawing.Color.Transparent
        Me.lblImport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblImport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImport.ForeColor = System.Drawing.Color.Navy
        Me.lblImport.Location = New System.Drawing.Point(50, 89)
        Me.lblImport.Name = "lblImport"
        Me.lblImport.Size = New System.Drawing.Size(101, 13)
        Me.lblImport.TabIndex = 2
        Me.lblImport.Text = "21 - Importation"
        Me.ToolTip.SetToolTip(Me.lblImport, "Importation de données vers LorbeVo.")
        '
        'lblTeleAssistanceExe
        '
        Me.lblTeleAssistanceExe.AutoSize = True
        Me.lblTeleAssistanceExe.BackColor = System.Drawing.Color.Transparent
        Me.lblTeleAssistanceExe.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTeleAssistanceExe.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTeleAssistanceExe.ForeColor = System.Drawing.Color.Navy
        Me.lblTeleAssistanceExe.Location = New System.Drawing.Point(50, 197)
        Me.lblTeleAssistanceExe.Name = "lblTeleAssistanceExe"
        Me.lblTeleAssistanceExe.Size = New System.Drawing.Size(148, 13)
        Me.lblTeleAssistanceExe.TabIndex = 5
        Me.lblTeleAssistanceExe.Text = "24 - Télé-assistance E&XE"
        Me.ToolTip.SetToolTip(Me.lblTeleAssistanceExe, "Prise en main à distance de votre PC.")
        '
        'imgTeleAssistanceExe
        '
        Me.imgTeleAssistanceExe.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgTeleAssistanceExe.Image = CType(resources.GetObject("imgTeleAssistanceExe.Image"), System.Drawing.Image)
        Me.imgTeleAssistanceExe.Location = New System.Drawing.Point(12, 186)
        Me.imgTeleAssistanceExe.Name = "imgTeleAssistanceExe"
        Me.imgTeleAssistanceExe.Size = New System.Drawing.Size(32, 32)
        Me.imgTeleAssistanceExe.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgTeleAssistanceExe.TabIndex = 102
        Me.imgTeleAssistanceExe.TabStop = False
        '
        'lblExport
        '
        Me.lblExport.AutoSize = True
        Me.lblExport.BackColor = System.Drawing.Color.Transparent
        Me.lblExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblExport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExport.ForeColor = System.Drawing.Color.Navy
        Me.lblExport.Location = New System.Drawing.Point(50, 53)
        Me.lblExport.Name = "lblExport"
        Me.lblExport.Size = New System.Drawing.Size(99, 13)
        Me.lblExport.TabIndex = 1
        Me.lblExport.Text = "20 - Exportation"
        Me.ToolTip.SetToolTip(Me.lblExport, "Exportation de données à partir de lorbeVo.")
        '
        'lblVision
        '
        Me.lblVision.AutoSize = True
        Me.lblVision.BackColor = System.Drawing.Color.Transparent
        Me.lblVision.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblVision.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVision.ForeColor = System.Drawing.Color.Navy
        Me.lblVision.Location = New System.Drawing.Point(50, 17)
        Me.lblVision.Name = "lblVision"
        Me.lblVision.Size = New System.Drawing.Size(68, 13)
        Me.lblVision.TabIndex = 0
        Me.lblVision.Text = "19 - Vision"
        Me.ToolTip.SetToolTip(Me.lblVision, "Compteurs de passages du Self et des Réservations.")
        '
        'ToolTip
        '
        Me.ToolTip.AutomaticDelay = 300
        '
        'lblMaintenanceBase
        '
        Me.lblMaintenanceBase.AutoSize = True
        Me.lblMaintenanceBase.BackColor = System.Drawing.Color.Transparent
        Me.lblMaintenanceBase.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMaintenanceBase.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaintenanceBase.ForeColor = System.Drawing.Color.Navy
        Me.lblMaintenanceBase.Location = New System.Drawing.Point(50, 14)
        Me.lblMaintenanceBase.Name = "lblMaintenanceBase"
        Me.lblMaintenanceBase.Size = New System.Drawing.Size(136, 13)
        Me.lblMaintenanceBase.TabIndex = 0
        Me.lblMaintenanceBase.Text = "25 - Maintenance base"
        Me.ToolTip.SetToolTip(Me.lblMaintenanceBase, "Optimise les performances de la base de données")
        '
        'lblOptimisationExe
        '
        Me.lblOptimisationExe.AutoSize = True
        Me.lblOptimisationExe.BackColor = System.Drawing.Color.Transparent
        Me.lblOptimisationExe.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblOptimisationExe.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptimisationExe.ForeColor = System.Drawing.Color.Navy
        Me.lblOptimisationExe.Location = New System.Drawing.Point(50, 50)
        Me.lblOptimisationExe.Name = "lblOptimisationExe"
        Me.lblOptimisationExe.Size = New System.Drawing.Size(154, 13)
        Me.lblOptimisationExe.TabIndex = 1
        Me.lblOptimisationExe.Text = "26 - Optimisation des exe"
        Me.ToolTip.SetToolTip(Me.lblOptimisationExe, "Place en cache les exécutables LorbeVo pour améliorer le temps de démarrage des" & _
                " applications")
        '
        'lblBDD
        '
        Me.lblBDD.AutoSize = True
        Me.lblBDD.BackColor = System.Drawing.Color.Transparent
        Me.lblBDD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBDD.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBDD.ForeColor = System.Drawing.Color.Navy
        Me.lblBDD.Location = New System.Drawing.Point(50, 86)
        Me.lblBDD.Name = "lblBDD"
        Me.lblBDD.Size = New System.Drawing.Size(132, 13)
        Me.lblBDD.TabIndex = 2
        Me.lblBDD.Text = "27 - Base de données"
        Me.ToolTip.SetToolTip(Me.lblBDD, "Outil de maintenance de la base de données.")
        Me.lblBDD.Visible = False
        '
        'lblBiometrie
        '
        Me.lblBiometrie.AutoSize = True
        Me.lblBiometrie.BackColor = System.Drawing.Color.Transparent
        Me.lblBiometrie.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBiometrie.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBiometrie.ForeColor = System.Drawing.Color.Navy
        Me.lblBiometrie.Location = New System.Drawing.Point(50, 14)
        Me.lblBiometrie.Name = "lblBiometrie"
        Me.lblBiometrie.Size = New System.Drawing.Size(152, 13)
        Me.lblBiometrie.TabIndex = 0
        Me.lblBiometrie.Text = "27 - Lecteur de biométrie"
        Me.ToolTip.SetToolTip(Me.lblBiometrie, "Lancer le logiciel de gestion du lecteur de biométrie")
        '
        'lblUpdate
        '
        Me.lblUpdate.AutoSize = True
        Me.lblUpdate.BackColor = System.Drawing.Color.Transparent
        Me.lblUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblUpdate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdate.ForeColor = System.Drawing.Color.Navy
        Me.lblUpdate.Location = New System.Drawing.Point(50, 50)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(137, 13)
        Me.lblUpdate.TabIndex = 1
        Me.lblUpdate.Text = "28 - LorbeVo Update"
        Me.ToolTip.SetToolTip(Me.lblUpdate, "Rechercher si une mise à jour pour vos programmes LorbeVo est disponible")
        '
        'lblSelfPointage
        '
        Me.lblSelfPointage.AutoSize = True
        Me.lblSelfPointage.BackColor = System.Drawing.Color.Transparent
        Me.lblSelfPointage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSelfPointage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelfPointage.ForeColor = System.Drawing.Color.Navy
        Me.lblSelfPointage.Location = New System.Drawing.Point(50, 14)
        Me.lblSelfPointage.Name = "lblSelfPointage"
        Me.lblSelfPointage.Size = New System.Drawing.Size(83, 13)
        Me.lblSelfPointage.TabIndex = 0
        Me.lblSelfPointage.Text = "29 - &Pointage"
        Me.ToolTip.SetToolTip(Me.lblSelfPointage, "Lancer le Self en mode pointage (enregistre les numéros de carte dans un fichier)" & _
                "")
        '
        'lblConsultLog
        '
        Me.lblConsultLog.AutoSize = True
        Me.lblConsultLog.BackColor = System.Drawing.Color.Transparent
        Me.lblConsultLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblConsultLog.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConsultLog.ForeColor = System.Drawing.Color.Navy
        Me.lblConsultLog.Location = New System.Drawing.Point(50, 50)
        Me.lblConsultLog.Name = "lblConsultLog"
        Me.lblConsultLog.Size = New System.Drawing.Size(140, 13)
        Me.lblConsultLog.TabIndex = 103
        Me.lblConsultLog.Text = "32 - Journaux des Logs"
        Me.ToolTip.SetToolTip(Me.lblConsultLog, "Consulter les rapports d'erreur des applications LorbeVo")
        '
        'lblRecupSelf
        '
        Me.lblRecupSelf.AutoSize = True
        Me.lblRecupSelf.BackColor = System.Drawing.Color.Transparent
        Me.lblRecupSelf.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRecupSelf.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecupSelf.ForeColor = System.Drawing.Color.Navy
        Me.lblRecupSelf.Location = New System.Drawing.Point(50, 50)
        Me.lblRecupSelf.Name = "lblRecupSelf"
        Me.lblRecupSelf.Size = New System.Drawing.Size(91, 13)
        Me.lblRecupSelf.TabIndex = 103
        Me.lblRecupSelf.Text = "30 - RecupSelf"
        Me.ToolTip.SetToolTip(Me.lblRecupSelf, "Regenère une réception de repas avec les fichiers présents en local.")
        '
        'lblDecoderFichier
        '
        Me.lblDecoderFichier.AutoSize = True
        Me.lblDecoderFichier.BackColor = System.Drawing.Color.Transparent
        Me.lblDecoderFichier.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDecoderFichier.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDecoderFichier.ForeColor = System.Drawing.Color.Navy
        Me.lblDecoderFichier.Location = New System.Drawing.Point(50, 86)
        Me.lblDecoderFichier.Name = "lblDecoderFichier"
        Me.lblDecoderFichier.Size = New System.Drawing.Size(112, 13)
        Me.lblDecoderFichier.TabIndex = 105
        Me.lblDecoderFichier.Text = "33 - Lire un fichier"
        Me.ToolTip.SetToolTip(Me.lblDecoderFichier, "Consulter de manière claire le contenu d'un fichier généré par LorbeVo (disque" & _
                "tte TG ...)")
        '
        'lblTeamViewer
        '
        Me.lblTeamViewer.AutoSize = True
        Me.lblTeamViewer.BackColor = System.Drawing.Color.Transparent
        Me.lblTeamViewer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTeamViewer.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTeamViewer.ForeColor = System.Drawing.Color.Navy
        Me.lblTeamViewer.Location = New System.Drawing.Point(50, 14)
        Me.lblTeamViewer.Name = "lblTeamViewer"
        Me.lblTeamViewer.Size = New System.Drawing.Size(147, 13)
        Me.lblTeamViewer.TabIndex = 107
        Me.lblTeamViewer.Text = "31 - Télé-assistance BIS"
        Me.ToolTip.SetToolTip(Me.lblTeamViewer, "Prise en main à distance de votre PC.")
        '
        'lblRecupPointage
        '
        Me.lblRecupPointage.AutoSize = True
        Me.lblRecupPointage.BackColor = System.Drawing.Color.Transparent
        Me.lblRecupPointage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRecupPointage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecupPointage.ForeColor = System.Drawing.Color.Navy
        Me.lblRecupPointage.Location = New System.Drawing.Point(137, 14)
        Me.lblRecupPointage.Name = "lblRecupPointage"
        Me.lblRecupPointage.Size = New System.Drawing.Size(63, 13)
        Me.lblRecupPointage.TabIndex = 0
        Me.lblRecupPointage.Text = "-  Récup. "
        Me.ToolTip.SetToolTip(Me.lblRecupPointage, "Outil de récupération des données issues de SelfPointage.")
        '
        'lblSelfTest
        '
        Me.lblSelfTest.AutoSize = True
        Me.lblSelfTest.BackColor = System.Drawing.Color.Transparent
        Me.lblSelfTest.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSelfTest.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelfTest.ForeColor = System.Drawing.Color.Navy
        Me.lblSelfTest.Location = New System.Drawing.Point(50, 86)
        Me.lblSelfTest.Name = "lblSelfTest"
        Me.lblSelfTest.Size = New System.Drawing.Size(101, 13)
        Me.lblSelfTest.TabIndex = 106
        Me.lblSelfTest.Text = "34 - Test du Self"
        Me.ToolTip.SetToolTip(Me.lblSelfTest, "Lancement du Self en mode TEST (SelfAuto et horaires désactivés)")
        '
        'imgSelfTest
        '
        Me.imgSelfTest.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgSelfTest.Image = CType(resources.GetObject("imgSelfTest.Image"), System.Drawing.Image)
        Me.imgSelfTest.Location = New System.Drawing.Point(12, 75)
        Me.imgSelfTest.Name = "imgSelfTest"
        Me.imgSelfTest.Size = New System.Drawing.Size(32, 32)
        Me.imgSelfTest.TabIndex = 105
        Me.imgSelfTest.TabStop = False
        Me.ToolTip.SetToolTip(Me.imgSelfTest, "Lancement du Self en mode TEST (SelfAuto et horaires désactivés)")
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.MistyRose
        Me.Panel5.Controls.Add(Me.lblBDD)
        Me.Panel5.Controls.Add(Me.imgBDD)
        Me.Panel5.Controls.Add(Me.imgOptimisationExe)
        Me.Panel5.Controls.Add(Me.imgMaintenanceBase)
        Me.Panel5.Controls.Add(Me.lblOptimisationExe)
        Me.Panel5.Controls.Add(Me.lblMaintenanceBase)
        Me.Panel5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Panel5.Location = New System.Drawing.Point(0, 241)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(207, 113)
        Me.Panel5.TabIndex = 4
        '
        'imgBDD
        '
        Me.imgBDD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgBDD.Image = CType(resources.GetObject("imgBDD.Image"), System.Drawing.Image)
        Me.imgBDD.Location = New System.Drawing.Point(12, 75)
        Me.imgBDD.Name = "imgBDD"
        Me.imgBDD.Size = New System.Drawing.Size(32, 32)
        Me.imgBDD.TabIndex = 111
        Me.imgBDD.TabStop = False
        Me.imgBDD.Visible = False
        '
        'imgOptimisationExe
        '
        Me.imgOptimisationExe.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgOptimisationExe.Image = CType(resources.GetObject("imgOptimisationExe.Image"), System.Drawing.Image)
        Me.imgOptimisationExe.Location = New System.Drawing.Point(12, 39)
        Me.imgOptimisationExe.Name = "imgOptimisationExe"
        Me.imgOptimisationExe.Size = New System.Drawing.Size(32, 32)
        Me.imgOptimisationExe.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgOptimisationExe.TabIndex = 106
        Me.imgOptimisationExe.TabStop = False
        '
        'imgMaintenanceBase
        '
        Me.imgMaintenanceBase.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgMaintenanceBase.Image = CType(resources.GetObject("imgMaintenanceBase.Image"), System.Drawing.Image)
        Me.imgMaintenanceBase.Location = New System.Drawing.Point(12, 3)
        Me.imgMaintenanceBase.Name = "imgMaintenanceBase"
        Me.imgMaintenanceBase.Size = New System.Drawing.Size(32, 32)
        Me.imgMaintenanceBase.TabIndex = 106
        Me.imgMaintenanceBase.TabStop = False
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel6.Location = New System.Drawing.Point(-1, 237)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(833, 5)
        Me.Panel6.TabIndex = 4
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel7.Controls.Add(Me.lblUpdate)
        Me.Panel7.Controls.Add(Me.imgUpdate)
        Me.Panel7.Controls.Add(Me.lblInfoPC)
        Me.Panel7.Controls.Add(Me.lblBiometrie)
        Me.Panel7.Controls.Add(Me.imgBiometrie)
        Me.Panel7.Controls.Add(Me.imgInfoPC)
        Me.Panel7.Location = New System.Drawing.Point(208, 241)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(207, 113)
        Me.Panel7.TabIndex = 5
        '
        'imgUpdate
        '
        Me.imgUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgUpdate.Image = CType(resources.GetObject("imgUpdate.Image"), System.Drawing.Image)
        Me.imgUpdate.Location = New System.Drawing.Point(12, 39)
        Me.imgUpdate.Name = "imgUpdate"
        Me.imgUpdate.Size = New System.Drawing.Size(32, 32)
        Me.imgUpdate.TabIndex = 107
        Me.imgUpdate.TabStop = False
        '
        'imgBiometrie
        '
        Me.imgBiometrie.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgBiometrie.Image = CType(resources.GetObject("imgBiometrie.Image"), System.Drawing.Image)
        Me.imgBiometrie.Location = New System.Drawing.Point(12, 3)
        Me.imgBiometrie.Name = "imgBiometrie"
        Me.imgBiometrie.Size = New System.Drawing.Size(32, 32)
        Me.imgBiometrie.TabIndex = 105
        Me.imgBiometrie.TabStop = False
        '
        'imgConsultLog
        '
        Me.imgConsultLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgConsultLog.Image = CType(resources.GetObject("imgConsultLog.Image"), System.Drawing.Image)
        Me.imgConsultLog.Location = New System.Drawing.Point(12, 39)
        Me.imgConsultLog.Name = "imgConsultLog"
        Me.imgConsultLog.Size = New System.Drawing.Size(32, 32)
        Me.imgConsultLog.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgConsultLog.TabIndex = 104
        Me.imgConsultLog.TabStop = False
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Panel8.Controls.Add(Me.lblSelfTest)
        Me.Panel8.Controls.Add(Me.imgSelfTest)
        Me.Panel8.Controls.Add(Me.imgRecupSelf)
        Me.Panel8.Controls.Add(Me.lblRecupSelf)
        Me.Panel8.Controls.Add(Me.imgSelfPointage)
        Me.Panel8.Controls.Add(Me.lblRecupPointage)
        Me.Panel8.Controls.Add(Me.lblSelfPointage)
        Me.Panel8.Location = New System.Drawing.Point(416, 241)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(208, 113)
        Me.Panel8.TabIndex = 6
        '
        'imgRecupSelf
        '
        Me.imgRecupSelf.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgRecupSelf.Image = CType(resources.GetObject("imgRecupSelf.Image"), System.Drawing.Image)
        Me.imgRecupSelf.Location = New System.Drawing.Point(12, 39)
        Me.imgRecupSelf.Name = "imgRecupSelf"
        Me.imgRecupSelf.Size = New System.Drawing.Size(32, 32)
        Me.imgRecupSelf.TabIndex = 104
        Me.imgRecupSelf.TabStop = False
        '
        'imgSelfPointage
        '
        Me.imgSelfPointage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgSelfPointage.Image = CType(resources.GetObject("imgSelfPointage.Image"), System.Drawing.Image)
        Me.imgSelfPointage.Location = New System.Drawing.Point(12, 3)
        Me.imgSelfPointage.Name = "imgSelfPointage"
        Me.imgSelfPointage.Size = New System.Drawing.Size(32, 32)
        Me.imgSelfPointage.TabIndex = 102
        Me.imgSelfPointage.TabStop = False
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Panel9.Controls.Add(Me.imgTeamViewer)
        Me.Panel9.Controls.Add(Me.lblTeamViewer)
        Me.Panel9.Controls.Add(Me.imgDecoderFichier)
        Me.Panel9.Controls.Add(Me.lblDecoderFichier)
        Me.Panel9.Controls.Add(Me.imgConsultLog)
        Me.Panel9.Controls.Add(Me.lblConsultLog)
        Me.Panel9.Location = New System.Drawing.Point(624, 241)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(202, 113)
        Me.Panel9.TabIndex = 7
        '
        'imgTeamViewer
        '
        Me.imgTeamViewer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgTeamViewer.Image = CType(resources.GetObject("imgTeamViewer.Image"), System.Drawing.Image)
        Me.imgTeamViewer.Location = New System.Drawing.Point(12, 3)
        Me.imgTeamViewer.Name = "imgTeamViewer"
        Me.imgTeamViewer.Size = New System.Drawing.Size(32, 32)
        Me.imgTeamViewer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgTeamViewer.TabIndex = 108
        Me.imgTeamViewer.TabStop = False
        '
        'imgDecoderFichier
        '
        Me.imgDecoderFichier.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgDecoderFichier.Image = CType(resources.GetObject("imgDecoderFichier.Image"), System.Drawing.Image)
        Me.imgDecoderFichier.Location = New System.Drawing.Point(12, 75)
        Me.imgDecoderFichier.Name = "imgDecoderFichier"
        Me.imgDecoderFichier.Size = New System.Drawing.Size(32, 32)
        Me.imgDecoderFichier.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgDecoderFichier.TabIndex = 106
        Me.imgDecoderFichier.TabStop = False
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblMessage.BackColor = System.Drawing.SystemColors.Window
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMessage.Location = New System.Drawing.Point(251, 125)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(329, 104)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Message pour patienter ..."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMessage.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(830, 354)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdFermer)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Barre de raccourcis LorbeVo"
        CType(Me.imgDossierLocal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgExplorerCD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgDOS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgDossierReseau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgInfoPC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEVROTEC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSelf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgKiosk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCentrale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSauvegarde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTeleAssistance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgChangeDateHeure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgVerif2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgRemoteManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAdminPostgreSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAppliData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.imgRecapInstall, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.imgSelfAuto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgClavierVisuel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.imgSqlExecute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgImport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgExport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgVision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTeleAssistanceExe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSelfTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.imgBDD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgOptimisationExe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgMaintenanceBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.imgUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBiometrie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConsultLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.imgRecupSelf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSelfPointage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.imgTeamViewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgDecoderFichier, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents imgDossierLocal As System.Windows.Forms.PictureBox
    Friend WithEvents lblDossierLocal As System.Windows.Forms.Label
    Friend WithEvents lblExplorerCD As System.Windows.Forms.Label
    Friend WithEvents imgExplorerCD As System.Windows.Forms.PictureBox
    Friend WithEvents imgDOS As System.Windows.Forms.PictureBox
    Friend WithEvents lblDOS As System.Windows.Forms.Label
    Friend WithEvents imgDossierReseau As System.Windows.Forms.PictureBox
    Friend WithEvents lblDossierReseau As System.Windows.Forms.Label
    Friend WithEvents imgInfoPC As System.Windows.Forms.PictureBox
    Friend WithEvents lblInfoPC As System.Windows.Forms.Label
    Friend WithEvents imgTS As System.Windows.Forms.PictureBox
    Friend WithEvents lblTS As System.Windows.Forms.Label
    Friend WithEvents imgEVROTEC As System.Windows.Forms.PictureBox
    Friend WithEvents lblEVROTEC As System.Windows.Forms.Label
    Friend WithEvents imgSelf As System.Windows.Forms.PictureBox
    Friend WithEvents lblSelf As System.Windows.Forms.Label
    Friend WithEvents imgKiosk As System.Windows.Forms.PictureBox
    Friend WithEvents lblKiosk As System.Windows.Forms.Label
    Friend WithEvents imgCentrale As System.Windows.Forms.PictureBox
    Friend WithEvents lblCentrale As System.Windows.Forms.Label
    Friend WithEvents imgSauvegarde As System.Windows.Forms.PictureBox
    Friend WithEvents lblSauvegarde As System.Windows.Forms.Label
    Friend WithEvents imgTeleAssistance As System.Windows.Forms.PictureBox
    Friend WithEvents lblTeleAssistance As System.Windows.Forms.Label
    Friend WithEvents imgChangeDateHeure As System.Windows.Forms.PictureBox
    Friend WithEvents lblChangeDateHeure As System.Windows.Forms.Label
    Friend WithEvents imgVerif2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblVerif2 As System.Windows.Forms.Label
    Friend WithEvents imgRemoteManager As System.Windows.Forms.PictureBox
    Friend WithEvents lblRemoteManager As System.Windows.Forms.Label
    Friend WithEvents imgAdminPostgreSQL As System.Windows.Forms.PictureBox
    Friend WithEvents lblAdminPostgreSQL As System.Windows.Forms.Label
    Friend WithEvents imgAppliData As System.Windows.Forms.PictureBox
    Friend WithEvents lblAppliData As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents imgVision As System.Windows.Forms.PictureBox
    Friend WithEvents lblVision As System.Windows.Forms.Label
    Friend WithEvents imgSqlExecute As System.Windows.Forms.PictureBox
    Friend WithEvents imgRecapInstall As System.Windows.Forms.PictureBox
    Friend WithEvents imgImport As System.Windows.Forms.PictureBox
    Friend WithEvents imgExport As System.Windows.Forms.PictureBox
    Friend WithEvents imgClavierVisuel As System.Windows.Forms.PictureBox
    Friend WithEvents lblSqlExecute As System.Windows.Forms.Label
    Friend WithEvents lblRecapInstall As System.Windows.Forms.Label
    Friend WithEvents lblImport As System.Windows.Forms.Label
    Friend WithEvents lblExport As System.Windows.Forms.Label
    Friend WithEvents lblClavierVisuel As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents lblTeleAssistanceExe As System.Windows.Forms.Label
    Friend WithEvents imgTeleAssistanceExe As System.Windows.Forms.PictureBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblOptimisationExe As System.Windows.Forms.Label
    Friend WithEvents lblMaintenanceBase As System.Windows.Forms.Label
    Friend WithEvents imgOptimisationExe As System.Windows.Forms.PictureBox
    Friend WithEvents imgMaintenanceBase As System.Windows.Forms.PictureBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lblAvancee As System.Windows.Forms.Label
    Friend WithEvents lblBDD As System.Windows.Forms.Label
    Friend WithEvents imgBDD As System.Windows.Forms.PictureBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents lblBiometrie As System.Windows.Forms.Label
    Friend WithEvents imgBiometrie As System.Windows.Forms.PictureBox
    Friend WithEvents lblUpdate As System.Windows.Forms.Label
    Friend WithEvents imgUpdate As System.Windows.Forms.PictureBox
    Friend WithEvents imgSelfPointage As System.Windows.Forms.PictureBox
    Friend WithEvents lblSelfPointage As System.Windows.Forms.Label
    Friend WithEvents imgConsultLog As System.Windows.Forms.PictureBox
    Friend WithEvents lblConsultLog As System.Windows.Forms.Label
    Friend WithEvents imgRecupSelf As System.Windows.Forms.PictureBox
    Friend WithEvents lblRecupSelf As System.Windows.Forms.Label
    Friend WithEvents imgDecoderFichier As System.Windows.Forms.PictureBox
    Friend WithEvents lblDecoderFichier As System.Windows.Forms.Label
    Friend WithEvents imgTeamViewer As System.Windows.Forms.PictureBox
    Friend WithEvents lblTeamViewer As System.Windows.Forms.Label
    Friend WithEvents imgSelfAuto As System.Windows.Forms.PictureBox
    Friend WithEvents lblSelfAuto As System.Windows.Forms.Label
    Friend WithEvents lblRecupPointage As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblSelfTest As System.Windows.Forms.Label
    Friend WithEvents imgSelfTest As System.Windows.Forms.PictureBox

End Class
