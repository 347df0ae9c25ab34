Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Web
Imports VELRELIA.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits frmWizard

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Détail des imports précédents", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.toolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.cmdImportsPrecedents = New Infragistics.Win.Misc.UltraButton()
        Me.txtChemin = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDateFichierEleves = New System.Windows.Forms.Label()
        Me.lblFichierRib = New System.Windows.Forms.Label()
        Me.lblDateFichierRib = New System.Windows.Forms.Label()
        Me.lblFichierJours = New System.Windows.Forms.Label()
        Me.lblDateFichierJours = New System.Windows.Forms.Label()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkTransfererSoldes = New System.Windows.Forms.CheckBox()
        Me.chkTransfererNumerosCartes = New System.Windows.Forms.CheckBox()
        Me.cmdHotesNonTraites = New Infragistics.Win.Misc.UltraButton()
        Me.cmdExporterDepuisSiecle = New Infragistics.Win.Misc.UltraButton()
        Me.cmdImporter = New Infragistics.Win.Misc.UltraButton()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel19.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControl.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.Panel0.SuspendLayout()
        Me.PanelLogo.SuspendLayout()
        Me.tabPageControl1.SuspendLayout()
        Me.tabPageControl2.SuspendLayout()
        Me.tabPageControl3.SuspendLayout()
        Me.tabPageControl4.SuspendLayout()
        Me.tabPageControl5.SuspendLayout()
        Me.tabPageControl6.SuspendLayout()
        Me.tabPageControl7.SuspendLayout()
        Me.tabPageControl8.SuspendLayout()
        Me.tabPageControl9.SuspendLayout()
        Me.tabPageControl10.SuspendLayout()
        Me.tabPageControl11.SuspendLayout()
        Me.tabPageControl12.SuspendLayout()
        Me.tabPageControl0.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChemin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel13
        '
        resources.ApplyResources(Me.Panel13, "Panel13")
        '
        'Panel14
        '
        resources.ApplyResources(Me.Panel14, "Panel14")
        '
        'Panel15
        '
        resources.ApplyResources(Me.Panel15, "Panel15")
        '
        'Panel16
        '
        resources.ApplyResources(Me.Panel16, "Panel16")
        '
        'Panel17
        '
        resources.ApplyResources(Me.Panel17, "Panel17")
        '
        'Panel18
        '
        resources.ApplyResources(Me.Panel18, "Panel18")
        '
        'Panel19
        '
        resources.ApplyResources(Me.Panel19, "Panel19")
        '
        'lblDescription4
        '
        resources.ApplyResources(Me.lblDescription4, "lblDescription4")
        '
        'lblTitre4
        '
        resources.ApplyResources(Me.lblTitre4, "lblTitre4")
        '
        'lblDescription5
        '
        resources.ApplyResources(Me.lblDescription5, "lblDescription5")
        '
        'lblTitre5
        '
        resources.ApplyResources(Me.lblTitre5, "lblTitre5")
        '
        'lblDescription6
        '
        resources.ApplyResources(Me.lblDescription6, "lblDescription6")
        '
        'lblTitre6
        '
        resources.ApplyResources(Me.lblTitre6, "lblTitre6")
        '
        'lblDescription7
        '
        resources.ApplyResources(Me.lblDescription7, "lblDescription7")
        '
        'lblTitre7
        '
        resources.ApplyResources(Me.lblTitre7, "lblTitre7")
        '
        'lblDescription8
        '
        resources.ApplyResources(Me.lblDescription8, "lblDescription8")
        '
        'lblTitre8
        '
        resources.ApplyResources(Me.lblTitre8, "lblTitre8")
        '
        'lblDescription9
        '
        resources.ApplyResources(Me.lblDescription9, "lblDescription9")
        '
        'lblTitre9
        '
        resources.ApplyResources(Me.lblTitre9, "lblTitre9")
        '
        'lblDescription10
        '
        resources.ApplyResources(Me.lblDescription10, "lblDescription10")
        '
        'lblTitre10
        '
        resources.ApplyResources(Me.lblTitre10, "lblTitre10")
        '
        'lblDescription11
        '
        resources.ApplyResources(Me.lblDescription11, "lblDescription11")
        '
        'lblTitre11
        '
        resources.ApplyResources(Me.lblTitre11, "lblTitre11")
        '
        'lblDescription12
        '
        resources.ApplyResources(Me.lblDescription12, "lblDescription12")
        '
        'lblTitre12
        '
        resources.ApplyResources(Me.lblTitre12, "lblTitre12")
        '
        'Image0
        '
        resources.ApplyResources(Me.Image0, "Image0")
        '
        'lblDescription0
        '
        resources.ApplyResources(Me.lblDescription0, "lblDescription0")
        '
        'lblTitre0
        '
        resources.ApplyResources(Me.lblTitre0, "lblTitre0")
        '
        'lblDescription2
        '
        resources.ApplyResources(Me.lblDescription2, "lblDescription2")
        '
        'lblTitre2
        '
        resources.ApplyResources(Me.lblTitre2, "lblTitre2")
        '
        'lblDescription3
        '
        resources.ApplyResources(Me.lblDescription3, "lblDescription3")
        '
        'lblTitre3
        '
        resources.ApplyResources(Me.lblTitre3, "lblTitre3")
        '
        'tabControl
        '
        resources.ApplyResources(Me.tabControl, "tabControl")
        Me.tabControl.TabPageMargins.ForceSerialization = True
        '
        'UltraTabSharedControlsPage1
        '
        resources.ApplyResources(Me.UltraTabSharedControlsPage1, "UltraTabSharedControlsPage1")
        '
        'cmdPrecedent
        '
        resources.ApplyResources(Me.cmdPrecedent, "cmdPrecedent")
        '
        'cmdSuivant
        '
        resources.ApplyResources(Me.cmdSuivant, "cmdSuivant")
        '
        'cmdAide
        '
        resources.ApplyResources(Me.cmdAide, "cmdAide")
        '
        'cmdAnnuler
        '
        resources.ApplyResources(Me.cmdAnnuler, "cmdAnnuler")
        '
        'Panel0
        '
        resources.ApplyResources(Me.Panel0, "Panel0")
        '
        'PanelLogo
        '
        resources.ApplyResources(Me.PanelLogo, "PanelLogo")
        '
        'tabPageControl1
        '
        Me.tabPageControl1.Controls.Add(Me.chkTransfererNumerosCartes)
        Me.tabPageControl1.Controls.Add(Me.chkTransfererSoldes)
        Me.tabPageControl1.Controls.Add(Me.UltraLabel1)
        resources.ApplyResources(Me.tabPageControl1, "tabPageControl1")
        Me.tabPageControl1.Controls.SetChildIndex(Me.Image1, 0)
        Me.tabPageControl1.Controls.SetChildIndex(Me.Panel1, 0)
        Me.tabPageControl1.Controls.SetChildIndex(Me.UltraLabel1, 0)
        Me.tabPageControl1.Controls.SetChildIndex(Me.chkTransfererSoldes, 0)
        Me.tabPageControl1.Controls.SetChildIndex(Me.chkTransfererNumerosCartes, 0)
        '
        'tabPageControl2
        '
        Me.tabPageControl2.Controls.Add(Me.cmdImporter)
        Me.tabPageControl2.Controls.Add(Me.cmdHotesNonTraites)
        Me.tabPageControl2.Controls.Add(Me.UltraLabel2)
        resources.ApplyResources(Me.tabPageControl2, "tabPageControl2")
        Me.tabPageControl2.Controls.SetChildIndex(Me.UltraLabel2, 0)
        Me.tabPageControl2.Controls.SetChildIndex(Me.Image2, 0)
        Me.tabPageControl2.Controls.SetChildIndex(Me.Panel2, 0)
        Me.tabPageControl2.Controls.SetChildIndex(Me.cmdHotesNonTraites, 0)
        Me.tabPageControl2.Controls.SetChildIndex(Me.cmdImporter, 0)
        '
        'tabPageControl3
        '
        Me.ErrorProvider.SetIconAlignment(Me.tabPageControl3, CType(resources.GetObject("tabPageControl3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.tabPageControl3, "tabPageControl3")
        '
        'tabPageControl4
        '
        resources.ApplyResources(Me.tabPageControl4, "tabPageControl4")
        '
        'tabPageControl5
        '
        resources.ApplyResources(Me.tabPageControl5, "tabPageControl5")
        '
        'tabPageControl6
        '
        resources.ApplyResources(Me.tabPageControl6, "tabPageControl6")
        '
        'tabPageControl7
        '
        resources.ApplyResources(Me.tabPageControl7, "tabPageControl7")
        '
        'tabPageControl8
        '
        resources.ApplyResources(Me.tabPageControl8, "tabPageControl8")
        '
        'tabPageControl9
        '
        resources.ApplyResources(Me.tabPageControl9, "tabPageControl9")
        '
        'tabPageControl10
        '
        resources.ApplyResources(Me.tabPageControl10, "tabPageControl10")
        '
        'tabPageControl11
        '
        resources.ApplyResources(Me.tabPageControl11, "tabPageControl11")
        '
        'tabPageControl12
        '
        Me.ErrorProvider.SetIconAlignment(Me.tabPageControl12, CType(resources.GetObject("tabPageControl12.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.tabPageControl12, "tabPageControl12")
        '
        'cmdTermine
        '
        resources.ApplyResources(Me.cmdTermine, "cmdTermine")
        '
        'lblDescription1
        '
        resources.ApplyResources(Me.lblDescription1, "lblDescription1")
        '
        'lblTitre1
        '
        resources.ApplyResources(Me.lblTitre1, "lblTitre1")
        '
        'tabPageControl0
        '
        Me.tabPageControl0.Controls.Add(Me.cmdExporterDepuisSiecle)
        Me.tabPageControl0.Controls.Add(Me.lblDateFichierJours)
        Me.tabPageControl0.Controls.Add(Me.lblDateFichierRib)
        Me.tabPageControl0.Controls.Add(Me.lblFichierJours)
        Me.tabPageControl0.Controls.Add(Me.lblDateFichierEleves)
        Me.tabPageControl0.Controls.Add(Me.lblFichierRib)
        Me.tabPageControl0.Controls.Add(Me.Label1)
        Me.tabPageControl0.Controls.Add(Me.Label2)
        Me.tabPageControl0.Controls.Add(Me.txtChemin)
        Me.tabPageControl0.Controls.Add(Me.PictureBox1)
        Me.tabPageControl0.Controls.Add(Me.UltraLabel9)
        resources.ApplyResources(Me.tabPageControl0, "tabPageControl0")
        Me.tabPageControl0.Controls.SetChildIndex(Me.Image0, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.Panel0, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.UltraLabel9, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.txtChemin, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.Label2, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.Label1, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.lblFichierRib, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.lblDateFichierEleves, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.lblFichierJours, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.lblDateFichierRib, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.lblDateFichierJours, 0)
        Me.tabPageControl0.Controls.SetChildIndex(Me.cmdExporterDepuisSiecle, 0)
        '
        'Image2
        '
        Me.Image2.Image = CType(resources.GetObject("Image2.Image"), Object)
        resources.ApplyResources(Me.Image2, "Image2")
        '
        'Image3
        '
        resources.ApplyResources(Me.Image3, "Image3")
        '
        'Image4
        '
        Me.Image4.Image = Nothing
        resources.ApplyResources(Me.Image4, "Image4")
        '
        'Image5
        '
        Me.Image5.Image = CType(resources.GetObject("Image5.Image"), Object)
        resources.ApplyResources(Me.Image5, "Image5")
        '
        'Image6
        '
        Me.Image6.Image = CType(resources.GetObject("Image6.Image"), Object)
        resources.ApplyResources(Me.Image6, "Image6")
        '
        'Image7
        '
        Me.Image7.Image = CType(resources.GetObject("Image7.Image"), Object)
        resources.ApplyResources(Me.Image7, "Image7")
        Me.Image7.ScaleImage = Infragistics.Win.ScaleImage.Never
        '
        'Image8
        '
        Me.Image8.Image = CType(resources.GetObject("Image8.Image"), Object)
        resources.ApplyResources(Me.Image8, "Image8")
        Me.Image8.ScaleImage = Infragistics.Win.ScaleImage.Never
        '
        'Image9
        '
        Me.Image9.Image = CType(resources.GetObject("Image9.Image"), Object)
        resources.ApplyResources(Me.Image9, "Image9")
        '
        'Image10
        '
        Me.Image10.Image = CType(resources.GetObject("Image10.Image"), Object)
        resources.ApplyResources(Me.Image10, "Image10")
        '
        'Image11
        '
        Me.Image11.Image = CType(resources.GetObject("Image11.Image"), Object)
        resources.ApplyResources(Me.Image11, "Image11")
        '
        'Image12
        '
        Me.Image12.Image = CType(resources.GetObject("Image12.Image"), Object)
        resources.ApplyResources(Me.Image12, "Image12")
        '
        'Image1
        '
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), Object)
        resources.ApplyResources(Me.Image1, "Image1")
        '
        'Panel4
        '
        resources.ApplyResources(Me.Panel4, "Panel4")
        '
        'Panel5
        '
        resources.ApplyResources(Me.Panel5, "Panel5")
        '
        'Panel6
        '
        resources.ApplyResources(Me.Panel6, "Panel6")
        '
        'Panel7
        '
        resources.ApplyResources(Me.Panel7, "Panel7")
        '
        'Panel8
        '
        resources.ApplyResources(Me.Panel8, "Panel8")
        '
        'Panel9
        '
        resources.ApplyResources(Me.Panel9, "Panel9")
        '
        'Panel10
        '
        resources.ApplyResources(Me.Panel10, "Panel10")
        '
        'Panel11
        '
        resources.ApplyResources(Me.Panel11, "Panel11")
        '
        'Panel12
        '
        resources.ApplyResources(Me.Panel12, "Panel12")
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        '
        'UltraLabel9
        '
        Appearance12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UltraLabel9.Appearance = Appearance12
        Me.UltraLabel9.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel9, "UltraLabel9")
        Me.UltraLabel9.Name = "UltraLabel9"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'toolTip
        '
        Me.toolTip.AutoPopDelay = 10000
        Me.toolTip.ContainingControl = Me
        Me.toolTip.DisplayStyle = CType(0, Infragistics.Win.ToolTipDisplayStyle)
        '
        'cmdImportsPrecedents
        '
        Me.cmdImportsPrecedents.AcceptsFocus = False
        Appearance9.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Appearance9.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance9.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdImportsPrecedents.Appearance = Appearance9
        resources.ApplyResources(Me.cmdImportsPrecedents, "cmdImportsPrecedents")
        Me.cmdImportsPrecedents.Name = "cmdImportsPrecedents"
        Me.cmdImportsPrecedents.TabStop = False
        resources.ApplyResources(UltraToolTipInfo1, "UltraToolTipInfo1")
        Me.toolTip.SetUltraToolTip(Me.cmdImportsPrecedents, UltraToolTipInfo1)
        '
        'txtChemin
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtChemin.Appearance = Appearance6
        Me.txtChemin.BackColor = System.Drawing.SystemColors.Window
        Appearance7.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance7.FontData.Name = resources.GetString("resource.Name")
        EditorButton1.Appearance = Appearance7
        resources.ApplyResources(EditorButton1, "EditorButton1")
        Me.txtChemin.ButtonsRight.Add(EditorButton1)
        resources.ApplyResources(Me.txtChemin, "txtChemin")
        Me.txtChemin.Name = "txtChemin"
        Me.txtChemin.ReadOnly = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Name = "Label2"
        '
        'lblDateFichierEleves
        '
        resources.ApplyResources(Me.lblDateFichierEleves, "lblDateFichierEleves")
        Me.lblDateFichierEleves.BackColor = System.Drawing.Color.Transparent
        Me.lblDateFichierEleves.Name = "lblDateFichierEleves"
        '
        'lblFichierRib
        '
        resources.ApplyResources(Me.lblFichierRib, "lblFichierRib")
        Me.lblFichierRib.BackColor = System.Drawing.Color.Transparent
        Me.lblFichierRib.Name = "lblFichierRib"
        '
        'lblDateFichierRib
        '
        resources.ApplyResources(Me.lblDateFichierRib, "lblDateFichierRib")
        Me.lblDateFichierRib.BackColor = System.Drawing.Color.Transparent
        Me.lblDateFichierRib.Name = "lblDateFichierRib"
        '
        'lblFichierJours
        '
        resources.ApplyResources(Me.lblFichierJours, "lblFichierJours")
        Me.lblFichierJours.BackColor = System.Drawing.Color.Transparent
        Me.lblFichierJours.Name = "lblFichierJours"
        '
        'lblDateFichierJours
        '
        resources.ApplyResources(Me.lblDateFichierJours, "lblDateFichierJours")
        Me.lblDateFichierJours.BackColor = System.Drawing.Color.Transparent
        Me.lblDateFichierJours.Name = "lblDateFichierJours"
        '
        'UltraLabel1
        '
        Appearance1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel1, "UltraLabel1")
        Me.UltraLabel1.Name = "UltraLabel1"
        '
        'UltraLabel2
        '
        Appearance2.ForeColor = System.Drawing.Color.Black
        Me.UltraLabel2.Appearance = Appearance2
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.UltraLabel2, "UltraLabel2")
        Me.UltraLabel2.Name = "UltraLabel2"
        '
        'chkTransfererSoldes
        '
        resources.ApplyResources(Me.chkTransfererSoldes, "chkTransfererSoldes")
        Me.chkTransfererSoldes.BackColor = System.Drawing.Color.Transparent
        Me.chkTransfererSoldes.Name = "chkTransfererSoldes"
        Me.chkTransfererSoldes.UseVisualStyleBackColor = False
        '
        'chkTransfererNumerosCartes
        '
        resources.ApplyResources(Me.chkTransfererNumerosCartes, "chkTransfererNumerosCartes")
        Me.chkTransfererNumerosCartes.BackColor = System.Drawing.Color.Transparent
        Me.chkTransfererNumerosCartes.Name = "chkTransfererNumerosCartes"
        Me.chkTransfererNumerosCartes.UseVisualStyleBackColor = False
        '
        'cmdHotesNonTraites
        '
        resources.ApplyResources(Me.cmdHotesNonTraites, "cmdHotesNonTraites")
        Me.cmdHotesNonTraites.Name = "cmdHotesNonTraites"
        '
        'cmdExporterDepuisSiecle
        '
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.cmdExporterDepuisSiecle.Appearance = Appearance4
        resources.ApplyResources(Me.cmdExporterDepuisSiecle, "cmdExporterDepuisSiecle")
        Me.cmdExporterDepuisSiecle.ImageSize = New System.Drawing.Size(20, 20)
        Me.cmdExporterDepuisSiecle.Name = "cmdExporterDepuisSiecle"
        '
        'cmdImporter
        '
        Appearance5.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.cmdImporter.Appearance = Appearance5
        resources.ApplyResources(Me.cmdImporter, "cmdImporter")
        Me.cmdImporter.ImageSize = New System.Drawing.Size(64, 64)
        Me.cmdImporter.Name = "cmdImporter"
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.cmdImportsPrecedents)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StatusBarTexte = "Assistant d'importation"
        Me.Controls.SetChildIndex(Me.tabControl, 0)
        Me.Controls.SetChildIndex(Me.cmdImportsPrecedents, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.cmdAide, 0)
        Me.Controls.SetChildIndex(Me.cmdSuivant, 0)
        Me.Controls.SetChildIndex(Me.cmdTermine, 0)
        Me.Controls.SetChildIndex(Me.cmdPrecedent, 0)
        Me.Panel13.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControl.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.Panel0.ResumeLayout(False)
        Me.PanelLogo.ResumeLayout(False)
        Me.tabPageControl1.ResumeLayout(False)
        Me.tabPageControl1.PerformLayout()
        Me.tabPageControl2.ResumeLayout(False)
        Me.tabPageControl3.ResumeLayout(False)
        Me.tabPageControl4.ResumeLayout(False)
        Me.tabPageControl5.ResumeLayout(False)
        Me.tabPageControl6.ResumeLayout(False)
        Me.tabPageControl7.ResumeLayout(False)
        Me.tabPageControl8.ResumeLayout(False)
        Me.tabPageControl9.ResumeLayout(False)
        Me.tabPageControl10.ResumeLayout(False)
        Me.tabPageControl11.ResumeLayout(False)
        Me.tabPageControl12.ResumeLayout(False)
        Me.tabPageControl0.ResumeLayout(False)
        Me.tabPageControl0.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChemin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents toolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents txtChemin As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDateFichierJours As System.Windows.Forms.Label
    Friend WithEvents lblDateFichierRib As System.Windows.Forms.Label
    Friend WithEvents lblDateFichierEleves As System.Windows.Forms.Label
    Friend WithEvents lblFichierJours As System.Windows.Forms.Label
    Friend WithEvents lblFichierRib As System.Windows.Forms.Label
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkTransfererSoldes As System.Windows.Forms.CheckBox
    Friend WithEvents chkTransfererNumerosCartes As System.Windows.Forms.CheckBox
    Friend WithEvents cmdHotesNonTraites As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdImportsPrecedents As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdExporterDepuisSiecle As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdImporter As Infragistics.Win.Misc.UltraButton
End Class
