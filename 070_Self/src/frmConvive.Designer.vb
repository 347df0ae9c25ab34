<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConvive
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConvive))
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPageIdentite = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtMemo2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreMemo1 = New Infragistics.Win.Misc.UltraLabel
        Me.txtMemo1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreEleNom = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreElePre = New Infragistics.Win.Misc.UltraLabel
        Me.txtElePre = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEleNom = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtRegimeLib = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtDivision = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.txtMode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.tabPageProfil = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.pnlGrille = New System.Windows.Forms.Panel
        Me.lblHeure1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure3 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure5 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure7 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure9 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure10 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure11 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure12 = New Infragistics.Win.Misc.UltraLabel
        Me.lblHeure13 = New Infragistics.Win.Misc.UltraLabel
        Me.Grille = New VELRELIA.ControlsLook.TS_Grille
        Me.grpForfaitModule = New System.Windows.Forms.GroupBox
        Me.lblTitreForfaitModule = New Infragistics.Win.Misc.UltraLabel
        Me.chkForfaitModuleDimanche = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkForfaitModuleSamedi = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkForfaitModuleVendredi = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkForfaitModuleJeudi = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkForfaitModuleMercredi = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkForfaitModuleMardi = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkForfaitModuleLundi = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grpProfil = New System.Windows.Forms.GroupBox
        Me.chkHoteProfilSelf4 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkHoteProfilSelf5 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkHoteProfilSelf2 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkHoteProfilSelf1 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkHoteProfilSelf3 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblUsageActuel = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.lblNumBorne = New Infragistics.Win.Misc.UltraLabel
        Me.cmdFermer = New Infragistics.Win.Misc.UltraButton
        Me.imgForm = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
        Me.tabConvive = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabPageIdentite.SuspendLayout()
        CType(Me.txtMemo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMemo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtElePre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEleNom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRegimeLib, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDivision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageProfil.SuspendLayout()
        Me.pnlGrille.SuspendLayout()
        Me.grpForfaitModule.SuspendLayout()
        Me.grpProfil.SuspendLayout()
        CType(Me.tabConvive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabConvive.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPageIdentite
        '
        Me.tabPageIdentite.Controls.Add(Me.txtMemo2)
        Me.tabPageIdentite.Controls.Add(Me.lblTitreMemo1)
        Me.tabPageIdentite.Controls.Add(Me.txtMemo1)
        Me.tabPageIdentite.Controls.Add(Me.lblTitreEleNom)
        Me.tabPageIdentite.Controls.Add(Me.lblTitreElePre)
        Me.tabPageIdentite.Controls.Add(Me.txtElePre)
        Me.tabPageIdentite.Controls.Add(Me.txtEleNom)
        Me.tabPageIdentite.Controls.Add(Me.txtRegimeLib)
        Me.tabPageIdentite.Controls.Add(Me.txtDivision)
        Me.tabPageIdentite.Controls.Add(Me.UltraLabel1)
        Me.tabPageIdentite.Controls.Add(Me.UltraLabel2)
        Me.tabPageIdentite.Controls.Add(Me.txtMode)
        Me.tabPageIdentite.Controls.Add(Me.UltraLabel3)
        Me.tabPageIdentite.Location = New System.Drawing.Point(1, 41)
        Me.tabPageIdentite.Name = "tabPageIdentite"
        Me.tabPageIdentite.Size = New System.Drawing.Size(825, 438)
        '
        'txtMemo2
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMemo2.Appearance = Appearance1
        Me.txtMemo2.BackColor = System.Drawing.SystemColors.Window
        Me.txtMemo2.Enabled = False
        Me.txtMemo2.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMemo2.Location = New System.Drawing.Point(126, 261)
        Me.txtMemo2.Multiline = True
        Me.txtMemo2.Name = "txtMemo2"
        Me.txtMemo2.Size = New System.Drawing.Size(288, 33)
        Me.txtMemo2.TabIndex = 0
        '
        'lblTitreMemo1
        '
        Appearance2.FontData.Name = "Verdana"
        Appearance2.FontData.SizeInPoints = 14.0!
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreMemo1.Appearance = Appearance2
        Me.lblTitreMemo1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMemo1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMemo1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMemo1.Location = New System.Drawing.Point(15, 237)
        Me.lblTitreMemo1.Name = "lblTitreMemo1"
        Me.lblTitreMemo1.Size = New System.Drawing.Size(102, 16)
        Me.lblTitreMemo1.TabIndex = 0
        Me.lblTitreMemo1.Text = "Mémo"
        '
        'txtMemo1
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMemo1.Appearance = Appearance3
        Me.txtMemo1.BackColor = System.Drawing.SystemColors.Window
        Me.txtMemo1.Enabled = False
        Me.txtMemo1.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMemo1.Location = New System.Drawing.Point(126, 228)
        Me.txtMemo1.Multiline = True
        Me.txtMemo1.Name = "txtMemo1"
        Me.txtMemo1.Size = New System.Drawing.Size(288, 33)
        Me.txtMemo1.TabIndex = 0
        '
        'lblTitreEleNom
        '
        Appearance4.FontData.Name = "Verdana"
        Appearance4.FontData.SizeInPoints = 14.0!
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblTitreEleNom.Appearance = Appearance4
        Me.lblTitreEleNom.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEleNom.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEleNom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEleNom.Location = New System.Drawing.Point(15, 27)
        Me.lblTitreEleNom.Name = "lblTitreEleNom"
        Me.lblTitreEleNom.Size = New System.Drawing.Size(102, 16)
        Me.lblTitreEleNom.TabIndex = 0
        Me.lblTitreEleNom.Text = "Nom"
        '
        'lblTitreElePre
        '
        Appearance5.FontData.Name = "Verdana"
        Appearance5.FontData.SizeInPoints = 14.0!
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreElePre.Appearance = Appearance5
        Me.lblTitreElePre.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreElePre.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreElePre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreElePre.Location = New System.Drawing.Point(15, 63)
        Me.lblTitreElePre.Name = "lblTitreElePre"
        Me.lblTitreElePre.Size = New System.Drawing.Size(102, 16)
        Me.lblTitreElePre.TabIndex = 0
        Me.lblTitreElePre.Text = "Prénom"
        '
        'txtElePre
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtElePre.Appearance = Appearance6
        Me.txtElePre.BackColor = System.Drawing.SystemColors.Window
        Me.txtElePre.Enabled = False
        Me.txtElePre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtElePre.Location = New System.Drawing.Point(126, 51)
        Me.txtElePre.MaxLength = 25
        Me.txtElePre.Name = "txtElePre"
        Me.txtElePre.Size = New System.Drawing.Size(288, 33)
        Me.txtElePre.TabIndex = 0
        '
        'txtEleNom
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtEleNom.Appearance = Appearance7
        Me.txtEleNom.BackColor = System.Drawing.SystemColors.Window
        Me.txtEleNom.Enabled = False
        Me.txtEleNom.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEleNom.Location = New System.Drawing.Point(126, 18)
        Me.txtEleNom.MaxLength = 25
        Me.txtEleNom.Name = "txtEleNom"
        Me.txtEleNom.Size = New System.Drawing.Size(288, 33)
        Me.txtEleNom.TabIndex = 0
        '
        'txtRegimeLib
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtRegimeLib.Appearance = Appearance8
        Me.txtRegimeLib.BackColor = System.Drawing.SystemColors.Window
        Me.txtRegimeLib.Enabled = False
        Me.txtRegimeLib.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegimeLib.Location = New System.Drawing.Point(126, 117)
        Me.txtRegimeLib.MaxLength = 25
        Me.txtRegimeLib.Name = "txtRegimeLib"
        Me.txtRegimeLib.Size = New System.Drawing.Size(288, 33)
        Me.txtRegimeLib.TabIndex = 0
        '
        'txtDivision
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance9.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtDivision.Appearance = Appearance9
        Me.txtDivision.BackColor = System.Drawing.SystemColors.Window
        Me.txtDivision.Enabled = False
        Me.txtDivision.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDivision.Location = New System.Drawing.Point(126, 84)
        Me.txtDivision.MaxLength = 25
        Me.txtDivision.Name = "txtDivision"
        Me.txtDivision.Size = New System.Drawing.Size(288, 33)
        Me.txtDivision.TabIndex = 0
        '
        'UltraLabel1
        '
        Appearance10.FontData.Name = "Verdana"
        Appearance10.FontData.SizeInPoints = 14.0!
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Left"
        Appearance10.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance10
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(15, 96)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(102, 16)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Division"
        '
        'UltraLabel2
        '
        Appearance11.FontData.Name = "Verdana"
        Appearance11.FontData.SizeInPoints = 14.0!
        Appearance11.ForeColor = System.Drawing.Color.Black
        Appearance11.ForeColorDisabled = System.Drawing.Color.Black
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance11
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(15, 129)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(102, 16)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Qualité"
        '
        'txtMode
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMode.Appearance = Appearance12
        Me.txtMode.BackColor = System.Drawing.SystemColors.Window
        Me.txtMode.Enabled = False
        Me.txtMode.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMode.Location = New System.Drawing.Point(126, 150)
        Me.txtMode.MaxLength = 25
        Me.txtMode.Name = "txtMode"
        Me.txtMode.Size = New System.Drawing.Size(288, 33)
        Me.txtMode.TabIndex = 0
        '
        'UltraLabel3
        '
        Appearance13.FontData.Name = "Verdana"
        Appearance13.FontData.SizeInPoints = 14.0!
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance13
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel3.Location = New System.Drawing.Point(15, 162)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(102, 16)
        Me.UltraLabel3.TabIndex = 0
        Me.UltraLabel3.Text = "Mode"
        '
        'tabPageProfil
        '
        Me.tabPageProfil.Controls.Add(Me.pnlGrille)
        Me.tabPageProfil.Controls.Add(Me.grpForfaitModule)
        Me.tabPageProfil.Controls.Add(Me.grpProfil)
        Me.tabPageProfil.Controls.Add(Me.UltraLabel4)
        Me.tabPageProfil.Controls.Add(Me.lblUsageActuel)
        Me.tabPageProfil.Controls.Add(Me.UltraLabel5)
        Me.tabPageProfil.Controls.Add(Me.lblNumBorne)
        Me.tabPageProfil.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageProfil.Name = "tabPageProfil"
        Me.tabPageProfil.Size = New System.Drawing.Size(825, 438)
        '
        'pnlGrille
        '
        Me.pnlGrille.BackColor = System.Drawing.Color.Transparent
        Me.pnlGrille.Controls.Add(Me.lblHeure1)
        Me.pnlGrille.Controls.Add(Me.lblHeure2)
        Me.pnlGrille.Controls.Add(Me.lblHeure3)
        Me.pnlGrille.Controls.Add(Me.lblHeure4)
        Me.pnlGrille.Controls.Add(Me.lblHeure5)
        Me.pnlGrille.Controls.Add(Me.lblHeure6)
        Me.pnlGrille.Controls.Add(Me.lblHeure7)
        Me.pnlGrille.Controls.Add(Me.lblHeure8)
        Me.pnlGrille.Controls.Add(Me.lblHeure9)
        Me.pnlGrille.Controls.Add(Me.lblHeure10)
        Me.pnlGrille.Controls.Add(Me.lblHeure11)
        Me.pnlGrille.Controls.Add(Me.lblHeure12)
        Me.pnlGrille.Controls.Add(Me.lblHeure13)
        Me.pnlGrille.Controls.Add(Me.Grille)
        Me.pnlGrille.Location = New System.Drawing.Point(0, 304)
        Me.pnlGrille.Name = "pnlGrille"
        Me.pnlGrille.Size = New System.Drawing.Size(822, 126)
        Me.pnlGrille.TabIndex = 0
        '
        'lblHeure1
        '
        Appearance14.TextHAlignAsString = "Center"
        Me.lblHeure1.Appearance = Appearance14
        Me.lblHeure1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure1.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure1.Location = New System.Drawing.Point(-4, 12)
        Me.lblHeure1.Name = "lblHeure1"
        Me.lblHeure1.Size = New System.Drawing.Size(57, 27)
        Me.lblHeure1.TabIndex = 0
        Me.lblHeure1.Text = "05h00"
        '
        'lblHeure2
        '
        Appearance15.TextHAlignAsString = "Center"
        Me.lblHeure2.Appearance = Appearance15
        Me.lblHeure2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure2.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure2.Location = New System.Drawing.Point(54, 12)
        Me.lblHeure2.Name = "lblHeure2"
        Me.lblHeure2.Size = New System.Drawing.Size(57, 27)
        Me.lblHeure2.TabIndex = 0
        Me.lblHeure2.Text = "05h30"
        '
        'lblHeure3
        '
        Appearance16.TextHAlignAsString = "Center"
        Me.lblHeure3.Appearance = Appearance16
        Me.lblHeure3.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure3.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure3.Location = New System.Drawing.Point(120, 12)
        Me.lblHeure3.Name = "lblHeure3"
        Me.lblHeure3.Size = New System.Drawing.Size(57, 27)
        Me.lblHeure3.TabIndex = 0
        Me.lblHeure3.Text = "06h00"
        '
        'lblHeure4
        '
        Appearance17.TextHAlignAsString = "Center"
        Me.lblHeure4.Appearance = Appearance17
        Me.lblHeure4.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure4.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure4.Location = New System.Drawing.Point(185, 12)
        Me.lblHeure4.Name = "lblHeure4"
        Me.lblHeure4.Size = New System.Drawing.Size(57, 27)
        Me.lblHeure4.TabIndex = 0
        Me.lblHeure4.Text = "06h30"
        '
        'lblHeure5
        '
        Appearance18.TextHAlignAsString = "Center"
        Me.lblHeure5.Appearance = Appearance18
        Me.lblHeure5.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure5.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure5.Location = New System.Drawing.Point(250, 12)
        Me.lblHeure5.Name = "lblHeure5"
        Me.lblHeure5.Size = New System.Drawing.Size(57, 27)
        Me.lblHeure5.TabIndex = 0
        Me.lblHeure5.Text = "07h00"
        '
        'lblHeure6
        '
        Appearance19.TextHAlignAsString = "Center"
        Me.lblHeure6.Appearance = Appearance19
        Me.lblHeure6.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure6.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure6.Location = New System.Drawing.Point(316, 12)
        Me.lblHeure6.Name = "lblHeure6"
        Me.lblHeure6.Size = New System.Drawing.Size(57, 27)
        Me.lblHeure6.TabIndex = 0
        Me.lblHeure6.Text = "07h30"
        '
        'lblHeure7
        '
        Appearance20.TextHAlignAsString = "Center"
        Me.lblHeure7.Appearance = Appearance20
        Me.lblHeure7.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure7.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure7.Location = New System.Drawing.Point(381, 12)
        Me.lblHeure7.Name = "lblHeure7"
        Me.lblHeure7.Size = New System.Drawing.Size(57, 27)
        Me.lblHeure7.TabIndex = 0
        Me.lblHeure7.Text = "08h00"
        '
        'lblHeure8
        '
        Appearance21.TextHAlignAsString = "Center"
        Me.lblHeure8.Appearance = Appearance21
        Me.lblHeure8.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure8.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure8.Location = New System.Drawing.Point(446, 12)
        Me.lblHeure8.Name = "lblHeure8"
        Me.lblHeure8.Size = New System.Drawing.Size(57, 27)
        Me.lblHeure8.TabIndex = 0
        Me.lblHeure8.Text = "08h30"
        '
        'lblHeure9
        '
        Appearance22.TextHAlignAsString = "Center"
        Me.lblHeure9.Appearance = Appearance22
        Me.lblHeure9.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure9.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure9.Location = New System.Drawing.Point(512, 12)
        Me.lblHeure9.Name = "lblHeure9"
        Me.lblHeure9.Size = New System.Drawing.Size(57, 27)
        Me.lblHeure9.TabIndex = 0
        Me.lblHeure9.Text = "09h00"
        '
        'lblHeure10
        '
        Appearance23.TextHAlignAsString = "Center"
        Me.lblHeure10.Appearance = Appearance23
        Me.lblHeure10.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure10.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure10.Location = New System.Drawing.Point(577, 12)
        Me.lblHeure10.Name = "lblHeure10"
        Me.lblHeure10.Size = New System.Drawing.Size(57, 27)
        Me.lblHeure10.TabIndex = 0
        Me.lblHeure10.Text = "09h30"
        '
        'lblHeure11
        '
        Appearance24.TextHAlignAsString = "Center"
        Me.lblHeure11.Appearance = Appearance24
        Me.lblHeure11.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure11.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure11.Location = New System.Drawing.Point(642, 12)
        Me.lblHeure11.Name = "lblHeure11"
        Me.lblHeure11.Size = New System.Drawing.Size(57, 27)
        Me.lblHeure11.TabIndex = 0
        Me.lblHeure11.Text = "10h00"
        '
        'lblHeure12
        '
        Appearance25.TextHAlignAsString = "Center"
        Me.lblHeure12.Appearance = Appearance25
        Me.lblHeure12.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure12.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure12.Location = New System.Drawing.Point(708, 12)
        Me.lblHeure12.Name = "lblHeure12"
        Me.lblHeure12.Size = New System.Drawing.Size(57, 27)
        Me.lblHeure12.TabIndex = 0
        Me.lblHeure12.Text = "10h30"
        '
        'lblHeure13
        '
        Appearance26.TextHAlignAsString = "Center"
        Me.lblHeure13.Appearance = Appearance26
        Me.lblHeure13.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure13.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure13.Location = New System.Drawing.Point(769, 12)
        Me.lblHeure13.Name = "lblHeure13"
        Me.lblHeure13.Size = New System.Drawing.Size(57, 27)
        Me.lblHeure13.TabIndex = 0
        Me.lblHeure13.Text = "11h00"
        '
        'Grille
        '
        Me.Grille.AllowDrop = True
        Me.Grille.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.Grille.BackColor = System.Drawing.Color.Transparent
        Me.Grille.BeginTime = "08:00"
        Me.Grille.BoutonVisible = False
        Me.Grille.Enabled = False
        Me.Grille.Location = New System.Drawing.Point(18, 45)
        Me.Grille.Name = "Grille"
        Me.Grille.NbJours = 1
        Me.Grille.NbMinuteSection = 5
        Me.Grille.NbSections = 72
        Me.Grille.Regroupements = 6
        Me.Grille.Size = New System.Drawing.Size(783, 72)
        Me.Grille.SpaceGroup = 2
        Me.Grille.SpaceJour = 2
        Me.Grille.TabIndex = 0
        Me.Grille.Valeur = New String() {Nothing}
        Me.Grille.ZoneValide = New String() {Nothing}
        '
        'grpForfaitModule
        '
        Me.grpForfaitModule.BackColor = System.Drawing.Color.Transparent
        Me.grpForfaitModule.Controls.Add(Me.lblTitreForfaitModule)
        Me.grpForfaitModule.Controls.Add(Me.chkForfaitModuleDimanche)
        Me.grpForfaitModule.Controls.Add(Me.chkForfaitModuleSamedi)
        Me.grpForfaitModule.Controls.Add(Me.chkForfaitModuleVendredi)
        Me.grpForfaitModule.Controls.Add(Me.chkForfaitModuleJeudi)
        Me.grpForfaitModule.Controls.Add(Me.chkForfaitModuleMercredi)
        Me.grpForfaitModule.Controls.Add(Me.chkForfaitModuleMardi)
        Me.grpForfaitModule.Controls.Add(Me.chkForfaitModuleLundi)
        Me.grpForfaitModule.Location = New System.Drawing.Point(441, 12)
        Me.grpForfaitModule.Name = "grpForfaitModule"
        Me.grpForfaitModule.Size = New System.Drawing.Size(270, 219)
        Me.grpForfaitModule.TabIndex = 0
        Me.grpForfaitModule.TabStop = False
        Me.grpForfaitModule.Text = "Forfait Modulé"
        '
        'lblTitreForfaitModule
        '
        Appearance27.ForeColor = System.Drawing.Color.Black
        Appearance27.ForeColorDisabled = System.Drawing.Color.Black
        Appearance27.TextHAlignAsString = "Left"
        Appearance27.TextVAlignAsString = "Middle"
        Me.lblTitreForfaitModule.Appearance = Appearance27
        Me.lblTitreForfaitModule.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreForfaitModule.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreForfaitModule.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreForfaitModule.Location = New System.Drawing.Point(12, 36)
        Me.lblTitreForfaitModule.Name = "lblTitreForfaitModule"
        Me.lblTitreForfaitModule.Size = New System.Drawing.Size(140, 16)
        Me.lblTitreForfaitModule.TabIndex = 0
        Me.lblTitreForfaitModule.Text = "Jours hors-forfait."
        '
        'chkForfaitModuleDimanche
        '
        Appearance28.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkForfaitModuleDimanche.Appearance = Appearance28
        Me.chkForfaitModuleDimanche.BackColor = System.Drawing.Color.Transparent
        Me.chkForfaitModuleDimanche.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkForfaitModuleDimanche.Enabled = False
        Me.chkForfaitModuleDimanche.Location = New System.Drawing.Point(141, 126)
        Me.chkForfaitModuleDimanche.Name = "chkForfaitModuleDimanche"
        Me.chkForfaitModuleDimanche.Size = New System.Drawing.Size(135, 19)
        Me.chkForfaitModuleDimanche.TabIndex = 0
        Me.chkForfaitModuleDimanche.Text = "Dimanche"
        '
        'chkForfaitModuleSamedi
        '
        Appearance29.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkForfaitModuleSamedi.Appearance = Appearance29
        Me.chkForfaitModuleSamedi.BackColor = System.Drawing.Color.Transparent
        Me.chkForfaitModuleSamedi.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkForfaitModuleSamedi.Enabled = False
        Me.chkForfaitModuleSamedi.Location = New System.Drawing.Point(141, 96)
        Me.chkForfaitModuleSamedi.Name = "chkForfaitModuleSamedi"
        Me.chkForfaitModuleSamedi.Size = New System.Drawing.Size(129, 19)
        Me.chkForfaitModuleSamedi.TabIndex = 0
        Me.chkForfaitModuleSamedi.Text = "Samedi"
        '
        'chkForfaitModuleVendredi
        '
        Appearance30.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkForfaitModuleVendredi.Appearance = Appearance30
        Me.chkForfaitModuleVendredi.BackColor = System.Drawing.Color.Transparent
        Me.chkForfaitModuleVendredi.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkForfaitModuleVendredi.Enabled = False
        Me.chkForfaitModuleVendredi.Location = New System.Drawing.Point(141, 66)
        Me.chkForfaitModuleVendredi.Name = "chkForfaitModuleVendredi"
        Me.chkForfaitModuleVendredi.Size = New System.Drawing.Size(129, 19)
        Me.chkForfaitModuleVendredi.TabIndex = 0
        Me.chkForfaitModuleVendredi.Text = "Vendredi"
        '
        'chkForfaitModuleJeudi
        '
        Appearance31.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkForfaitModuleJeudi.Appearance = Appearance31
        Me.chkForfaitModuleJeudi.BackColor = System.Drawing.Color.Transparent
        Me.chkForfaitModuleJeudi.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkForfaitModuleJeudi.Enabled = False
        Me.chkForfaitModuleJeudi.Location = New System.Drawing.Point(15, 156)
        Me.chkForfaitModuleJeudi.Name = "chkForfaitModuleJeudi"
        Me.chkForfaitModuleJeudi.Size = New System.Drawing.Size(125, 19)
        Me.chkForfaitModuleJeudi.TabIndex = 0
        Me.chkForfaitModuleJeudi.Text = "Jeudi"
        '
        'chkForfaitModuleMercredi
        '
        Appearance32.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkForfaitModuleMercredi.Appearance = Appearance32
        Me.chkForfaitModuleMercredi.BackColor = System.Drawing.Color.Transparent
        Me.chkForfaitModuleMercredi.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkForfaitModuleMercredi.Enabled = False
        Me.chkForfaitModuleMercredi.Location = New System.Drawing.Point(15, 126)
        Me.chkForfaitModuleMercredi.Name = "chkForfaitModuleMercredi"
        Me.chkForfaitModuleMercredi.Size = New System.Drawing.Size(125, 19)
        Me.chkForfaitModuleMercredi.TabIndex = 0
        Me.chkForfaitModuleMercredi.Text = "Mercredi"
        '
        'chkForfaitModuleMardi
        '
        Appearance33.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkForfaitModuleMardi.Appearance = Appearance33
        Me.chkForfaitModuleMardi.BackColor = System.Drawing.Color.Transparent
        Me.chkForfaitModuleMardi.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkForfaitModuleMardi.Enabled = False
        Me.chkForfaitModuleMardi.Location = New System.Drawing.Point(15, 96)
        Me.chkForfaitModuleMardi.Name = "chkForfaitModuleMardi"
        Me.chkForfaitModuleMardi.Size = New System.Drawing.Size(125, 19)
        Me.chkForfaitModuleMardi.TabIndex = 0
        Me.chkForfaitModuleMardi.Text = "Mardi"
        '
        'chkForfaitModuleLundi
        '
        Appearance34.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkForfaitModuleLundi.Appearance = Appearance34
        Me.chkForfaitModuleLundi.BackColor = System.Drawing.Color.Transparent
        Me.chkForfaitModuleLundi.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkForfaitModuleLundi.Enabled = False
        Me.chkForfaitModuleLundi.Location = New System.Drawing.Point(15, 66)
        Me.chkForfaitModuleLundi.Name = "chkForfaitModuleLundi"
        Me.chkForfaitModuleLundi.Size = New System.Drawing.Size(125, 19)
        Me.chkForfaitModuleLundi.TabIndex = 0
        Me.chkForfaitModuleLundi.Text = "Lundi"
        '
        'grpProfil
        '
        Me.grpProfil.BackColor = System.Drawing.Color.Transparent
        Me.grpProfil.Controls.Add(Me.chkHoteProfilSelf4)
        Me.grpProfil.Controls.Add(Me.chkHoteProfilSelf5)
        Me.grpProfil.Controls.Add(Me.chkHoteProfilSelf2)
        Me.grpProfil.Controls.Add(Me.chkHoteProfilSelf1)
        Me.grpProfil.Controls.Add(Me.chkHoteProfilSelf3)
        Me.grpProfil.Location = New System.Drawing.Point(18, 12)
        Me.grpProfil.Name = "grpProfil"
        Me.grpProfil.Size = New System.Drawing.Size(378, 219)
        Me.grpProfil.TabIndex = 0
        Me.grpProfil.TabStop = False
        Me.grpProfil.Text = "Particularités"
        '
        'chkHoteProfilSelf4
        '
        Appearance35.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkHoteProfilSelf4.Appearance = Appearance35
        Me.chkHoteProfilSelf4.BackColor = System.Drawing.Color.Transparent
        Me.chkHoteProfilSelf4.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHoteProfilSelf4.Enabled = False
        Me.chkHoteProfilSelf4.Location = New System.Drawing.Point(13, 120)
        Me.chkHoteProfilSelf4.Name = "chkHoteProfilSelf4"
        Me.chkHoteProfilSelf4.Size = New System.Drawing.Size(317, 18)
        Me.chkHoteProfilSelf4.TabIndex = 0
        Me.chkHoteProfilSelf4.Text = "Ne pas afficher les soldes"
        '
        'chkHoteProfilSelf5
        '
        Appearance36.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkHoteProfilSelf5.Appearance = Appearance36
        Me.chkHoteProfilSelf5.BackColor = System.Drawing.Color.Transparent
        Me.chkHoteProfilSelf5.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHoteProfilSelf5.Enabled = False
        Me.chkHoteProfilSelf5.Location = New System.Drawing.Point(13, 157)
        Me.chkHoteProfilSelf5.Name = "chkHoteProfilSelf5"
        Me.chkHoteProfilSelf5.Size = New System.Drawing.Size(317, 18)
        Me.chkHoteProfilSelf5.TabIndex = 0
        Me.chkHoteProfilSelf5.Text = "Ne pas délivrer de plateau"
        '
        'chkHoteProfilSelf2
        '
        Appearance37.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkHoteProfilSelf2.Appearance = Appearance37
        Me.chkHoteProfilSelf2.BackColor = System.Drawing.Color.Transparent
        Me.chkHoteProfilSelf2.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHoteProfilSelf2.Enabled = False
        Me.chkHoteProfilSelf2.Location = New System.Drawing.Point(13, 194)
        Me.chkHoteProfilSelf2.Name = "chkHoteProfilSelf2"
        Me.chkHoteProfilSelf2.Size = New System.Drawing.Size(317, 18)
        Me.chkHoteProfilSelf2.TabIndex = 0
        Me.chkHoteProfilSelf2.Text = "Convive prioritaire"
        Me.chkHoteProfilSelf2.Visible = False
        '
        'chkHoteProfilSelf1
        '
        Appearance38.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkHoteProfilSelf1.Appearance = Appearance38
        Me.chkHoteProfilSelf1.BackColor = System.Drawing.Color.Transparent
        Me.chkHoteProfilSelf1.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHoteProfilSelf1.Enabled = False
        Me.chkHoteProfilSelf1.Location = New System.Drawing.Point(13, 46)
        Me.chkHoteProfilSelf1.Name = "chkHoteProfilSelf1"
        Me.chkHoteProfilSelf1.Size = New System.Drawing.Size(317, 18)
        Me.chkHoteProfilSelf1.TabIndex = 0
        Me.chkHoteProfilSelf1.Text = "Autoriser le passage multiple"
        '
        'chkHoteProfilSelf3
        '
        Appearance39.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkHoteProfilSelf3.Appearance = Appearance39
        Me.chkHoteProfilSelf3.BackColor = System.Drawing.Color.Transparent
        Me.chkHoteProfilSelf3.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHoteProfilSelf3.Enabled = False
        Me.chkHoteProfilSelf3.Location = New System.Drawing.Point(13, 83)
        Me.chkHoteProfilSelf3.Name = "chkHoteProfilSelf3"
        Me.chkHoteProfilSelf3.Size = New System.Drawing.Size(317, 18)
        Me.chkHoteProfilSelf3.TabIndex = 0
        Me.chkHoteProfilSelf3.Text = "Ne pas afficher les anomalies"
        '
        'UltraLabel4
        '
        Appearance40.ForeColor = System.Drawing.Color.Black
        Appearance40.ForeColorDisabled = System.Drawing.Color.Black
        Appearance40.TextHAlignAsString = "Left"
        Appearance40.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance40
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel4.Location = New System.Drawing.Point(12, 267)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(144, 21)
        Me.UltraLabel4.TabIndex = 0
        Me.UltraLabel4.Text = "Plage horaire"
        '
        'lblUsageActuel
        '
        Appearance41.ForeColor = System.Drawing.Color.Black
        Appearance41.ForeColorDisabled = System.Drawing.Color.Black
        Appearance41.TextHAlignAsString = "Right"
        Appearance41.TextVAlignAsString = "Middle"
        Me.lblUsageActuel.Appearance = Appearance41
        Me.lblUsageActuel.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblUsageActuel.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsageActuel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblUsageActuel.Location = New System.Drawing.Point(162, 267)
        Me.lblUsageActuel.Name = "lblUsageActuel"
        Me.lblUsageActuel.Size = New System.Drawing.Size(150, 21)
        Me.lblUsageActuel.TabIndex = 0
        Me.lblUsageActuel.Text = "Déjeuner"
        '
        'UltraLabel5
        '
        Appearance42.ForeColor = System.Drawing.Color.Black
        Appearance42.ForeColorDisabled = System.Drawing.Color.Black
        Appearance42.TextHAlignAsString = "Right"
        Appearance42.TextVAlignAsString = "Middle"
        Me.UltraLabel5.Appearance = Appearance42
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel5.Location = New System.Drawing.Point(315, 267)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(69, 21)
        Me.UltraLabel5.TabIndex = 0
        Me.UltraLabel5.Text = "Borne"
        '
        'lblNumBorne
        '
        Appearance43.ForeColor = System.Drawing.Color.Black
        Appearance43.ForeColorDisabled = System.Drawing.Color.Black
        Appearance43.TextHAlignAsString = "Left"
        Appearance43.TextVAlignAsString = "Middle"
        Me.lblNumBorne.Appearance = Appearance43
        Me.lblNumBorne.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNumBorne.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumBorne.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNumBorne.Location = New System.Drawing.Point(387, 267)
        Me.lblNumBorne.Name = "lblNumBorne"
        Me.lblNumBorne.Size = New System.Drawing.Size(72, 21)
        Me.lblNumBorne.TabIndex = 0
        Me.lblNumBorne.Text = "1"
        '
        'cmdFermer
        '
        Appearance44.Image = resources.GetObject("Appearance44.Image")
        Me.cmdFermer.Appearance = Appearance44
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.ImageSize = New System.Drawing.Size(23, 23)
        Me.cmdFermer.Location = New System.Drawing.Point(857, 5)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(110, 40)
        Me.cmdFermer.TabIndex = 2
        Me.cmdFermer.Text = "&Fermer"
        '
        'imgForm
        '
        Appearance45.Image = resources.GetObject("Appearance45.Image")
        Me.imgForm.Appearance = Appearance45
        Me.imgForm.BackColor = System.Drawing.Color.LightSlateGray
        Me.imgForm.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgForm.Location = New System.Drawing.Point(0, 0)
        Me.imgForm.Name = "imgForm"
        Me.imgForm.Size = New System.Drawing.Size(149, 492)
        Me.imgForm.TabIndex = 0
        '
        'lblTitre
        '
        Appearance46.ForeColor = System.Drawing.Color.White
        Appearance46.TextHAlignAsString = "Center"
        Me.lblTitre.Appearance = Appearance46
        Me.lblTitre.BackColorInternal = System.Drawing.Color.LightSlateGray
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(0, 6)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(144, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Fiche Convive"
        '
        'tabConvive
        '
        Appearance47.BackColor = System.Drawing.Color.DodgerBlue
        Appearance47.BackColor2 = System.Drawing.Color.DeepSkyBlue
        Appearance47.FontData.BoldAsString = "True"
        Appearance47.ForeColor = System.Drawing.Color.White
        Me.tabConvive.ActiveTabAppearance = Appearance47
        Me.tabConvive.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tabConvive.Controls.Add(Me.tabPageIdentite)
        Me.tabConvive.Controls.Add(Me.tabPageProfil)
        Me.tabConvive.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabConvive.Location = New System.Drawing.Point(150, 9)
        Me.tabConvive.MinTabWidth = 200
        Me.tabConvive.Name = "tabConvive"
        Me.tabConvive.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tabConvive.Size = New System.Drawing.Size(827, 480)
        Me.tabConvive.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Office2007Ribbon
        Me.tabConvive.TabIndex = 1
        UltraTab1.TabPage = Me.tabPageIdentite
        UltraTab1.Text = "Identité"
        UltraTab2.TabPage = Me.tabPageProfil
        UltraTab2.Text = "Profil"
        Me.tabConvive.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabConvive.TabSize = New System.Drawing.Size(0, 40)
        Me.tabConvive.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabConvive.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(825, 438)
        '
        'frmConvive
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.cmdFermer
        Me.ClientSize = New System.Drawing.Size(979, 536)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.tabConvive)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.imgForm)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConvive"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fiche convive"
        Me.tabPageIdentite.ResumeLayout(False)
        Me.tabPageIdentite.PerformLayout()
        CType(Me.txtMemo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMemo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtElePre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEleNom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRegimeLib, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDivision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageProfil.ResumeLayout(False)
        Me.pnlGrille.ResumeLayout(False)
        Me.grpForfaitModule.ResumeLayout(False)
        Me.grpProfil.ResumeLayout(False)
        CType(Me.tabConvive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabConvive.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents imgForm As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdFermer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents txtMemo2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreMemo1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtMemo1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreEleNom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreElePre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtElePre As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtEleNom As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpProfil As GroupBox
    Friend WithEvents chkHoteProfilSelf4 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkHoteProfilSelf5 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkHoteProfilSelf2 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkHoteProfilSelf1 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkHoteProfilSelf3 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grpForfaitModule As GroupBox
    Friend WithEvents lblTitreForfaitModule As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkForfaitModuleDimanche As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkForfaitModuleSamedi As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkForfaitModuleVendredi As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkForfaitModuleJeudi As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkForfaitModuleMercredi As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkForfaitModuleMardi As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkForfaitModuleLundi As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtRegimeLib As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtDivision As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtMode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents tabConvive As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents Grille As VELRELIA.ControlsLook.TS_Grille
    Friend WithEvents tabPageIdentite As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageProfil As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblHeure1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlGrille As System.Windows.Forms.Panel
    Friend WithEvents lblUsageActuel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblNumBorne As Infragistics.Win.Misc.UltraLabel
End Class
