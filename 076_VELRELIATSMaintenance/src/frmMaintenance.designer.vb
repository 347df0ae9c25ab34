<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintenance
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
        Me.cmdModifTarif = New Infragistics.Win.Misc.UltraButton()
        Me.lblModifTarif = New System.Windows.Forms.Label()
        Me.cmdModifAide = New Infragistics.Win.Misc.UltraButton()
        Me.lblModifAide = New System.Windows.Forms.Label()
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer()
        Me.cmdArchivage = New Infragistics.Win.Misc.UltraButton()
        Me.lblArchive = New System.Windows.Forms.Label()
        Me.grpModifTarif = New Infragistics.Win.Misc.UltraGroupBox()
        Me.grpModifAide = New Infragistics.Win.Misc.UltraGroupBox()
        Me.grpArchive = New Infragistics.Win.Misc.UltraGroupBox()
        Me.grpCloture = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmdCloture = New Infragistics.Win.Misc.UltraButton()
        Me.lblCloture = New System.Windows.Forms.Label()
        Me.cmdDeleteData = New Infragistics.Win.Misc.UltraButton()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmdModifMode = New Infragistics.Win.Misc.UltraButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpConvertirRib = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblConvertirRib = New System.Windows.Forms.Label()
        Me.cmdConvertirRib = New Infragistics.Win.Misc.UltraButton()
        Me.grpRecalculAide = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmdRecalculAide = New Infragistics.Win.Misc.UltraButton()
        Me.lblRecalculAide = New System.Windows.Forms.Label()
        Me.grpRecalculPassageModeTarif = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmdRecalculPassageModeTarif = New Infragistics.Win.Misc.UltraButton()
        Me.lblRecalculPassageModeTarif = New System.Windows.Forms.Label()
        Me.grpModifTout = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmdModifTout = New Infragistics.Win.Misc.UltraButton()
        Me.lblModifTout = New System.Windows.Forms.Label()
        CType(Me.grpModifTarif, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpModifTarif.SuspendLayout()
        CType(Me.grpModifAide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpModifAide.SuspendLayout()
        CType(Me.grpArchive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpArchive.SuspendLayout()
        CType(Me.grpCloture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCloture.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.grpConvertirRib, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConvertirRib.SuspendLayout()
        CType(Me.grpRecalculAide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRecalculAide.SuspendLayout()
        CType(Me.grpRecalculPassageModeTarif, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRecalculPassageModeTarif.SuspendLayout()
        CType(Me.grpModifTout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpModifTout.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdModifTarif
        '
        Me.cmdModifTarif.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdModifTarif.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdModifTarif.Location = New System.Drawing.Point(539, 22)
        Me.cmdModifTarif.Name = "cmdModifTarif"
        Me.cmdModifTarif.Size = New System.Drawing.Size(75, 23)
        Me.cmdModifTarif.TabIndex = 1
        Me.cmdModifTarif.Text = "Suivant >"
        '
        'lblModifTarif
        '
        Me.lblModifTarif.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModifTarif.Location = New System.Drawing.Point(12, 19)
        Me.lblModifTarif.Name = "lblModifTarif"
        Me.lblModifTarif.Size = New System.Drawing.Size(330, 28)
        Me.lblModifTarif.TabIndex = 0
        Me.lblModifTarif.Text = "Appliquer un changement de tarif de façon rétroactive sur toutes les écritures no" & _
    "n validées."
        Me.lblModifTarif.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdModifAide
        '
        Me.cmdModifAide.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdModifAide.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdModifAide.Location = New System.Drawing.Point(539, 22)
        Me.cmdModifAide.Name = "cmdModifAide"
        Me.cmdModifAide.Size = New System.Drawing.Size(75, 23)
        Me.cmdModifAide.TabIndex = 3
        Me.cmdModifAide.Text = "Suivant >"
        '
        'lblModifAide
        '
        Me.lblModifAide.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModifAide.Location = New System.Drawing.Point(14, 19)
        Me.lblModifAide.Name = "lblModifAide"
        Me.lblModifAide.Size = New System.Drawing.Size(420, 28)
        Me.lblModifAide.TabIndex = 0
        Me.lblModifAide.Text = "Appliquer un changement de montant d'une aide de façon rétroactive sur toutes les" & _
    " écritures non validées."
        Me.lblModifAide.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.Location = New System.Drawing.Point(724, 3)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 1
        '
        'cmdArchivage
        '
        Me.cmdArchivage.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdArchivage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdArchivage.Location = New System.Drawing.Point(539, 22)
        Me.cmdArchivage.Name = "cmdArchivage"
        Me.cmdArchivage.Size = New System.Drawing.Size(75, 23)
        Me.cmdArchivage.TabIndex = 4
        Me.cmdArchivage.Text = "Suivant >"
        '
        'lblArchive
        '
        Me.lblArchive.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArchive.Location = New System.Drawing.Point(14, 19)
        Me.lblArchive.Name = "lblArchive"
        Me.lblArchive.Size = New System.Drawing.Size(444, 28)
        Me.lblArchive.TabIndex = 0
        Me.lblArchive.Text = "Archiver les données des années précédentes pour libérer des ressources du moteur" & _
    " de données et améliorer ainsi ses performances."
        Me.lblArchive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpModifTarif
        '
        Me.grpModifTarif.Controls.Add(Me.cmdModifTarif)
        Me.grpModifTarif.Controls.Add(Me.lblModifTarif)
        Me.grpModifTarif.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpModifTarif.Location = New System.Drawing.Point(159, 32)
        Me.grpModifTarif.Name = "grpModifTarif"
        Me.grpModifTarif.Size = New System.Drawing.Size(630, 57)
        Me.grpModifTarif.TabIndex = 2
        Me.grpModifTarif.Text = "Changer un tarif"
        '
        'grpModifAide
        '
        Me.grpModifAide.Controls.Add(Me.cmdModifAide)
        Me.grpModifAide.Controls.Add(Me.lblModifAide)
        Me.grpModifAide.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpModifAide.Location = New System.Drawing.Point(159, 158)
        Me.grpModifAide.Name = "grpModifAide"
        Me.grpModifAide.Size = New System.Drawing.Size(630, 57)
        Me.grpModifAide.TabIndex = 3
        Me.grpModifAide.Text = "Changer le montant des aides aux repas consommés"
        '
        'grpArchive
        '
        Me.grpArchive.Controls.Add(Me.cmdArchivage)
        Me.grpArchive.Controls.Add(Me.lblArchive)
        Me.grpArchive.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpArchive.Location = New System.Drawing.Point(159, 410)
        Me.grpArchive.Name = "grpArchive"
        Me.grpArchive.Size = New System.Drawing.Size(630, 57)
        Me.grpArchive.TabIndex = 4
        Me.grpArchive.Text = "Archivage"
        '
        'grpCloture
        '
        Me.grpCloture.Controls.Add(Me.cmdCloture)
        Me.grpCloture.Controls.Add(Me.lblCloture)
        Me.grpCloture.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCloture.Location = New System.Drawing.Point(159, 473)
        Me.grpCloture.Name = "grpCloture"
        Me.grpCloture.Size = New System.Drawing.Size(630, 57)
        Me.grpCloture.TabIndex = 5
        Me.grpCloture.Text = "Annuler la clôture"
        '
        'cmdCloture
        '
        Me.cmdCloture.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdCloture.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCloture.Location = New System.Drawing.Point(539, 22)
        Me.cmdCloture.Name = "cmdCloture"
        Me.cmdCloture.Size = New System.Drawing.Size(75, 23)
        Me.cmdCloture.TabIndex = 5
        Me.cmdCloture.Text = "Suivant >"
        '
        'lblCloture
        '
        Me.lblCloture.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCloture.Location = New System.Drawing.Point(12, 19)
        Me.lblCloture.Name = "lblCloture"
        Me.lblCloture.Size = New System.Drawing.Size(477, 28)
        Me.lblCloture.TabIndex = 0
        Me.lblCloture.Text = "Annuler la dernière clôture des écritures comptables."
        Me.lblCloture.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdDeleteData
        '
        Me.cmdDeleteData.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdDeleteData.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteData.Location = New System.Drawing.Point(539, 22)
        Me.cmdDeleteData.Name = "cmdDeleteData"
        Me.cmdDeleteData.Size = New System.Drawing.Size(75, 23)
        Me.cmdDeleteData.TabIndex = 6
        Me.cmdDeleteData.Text = "Suivant >"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Controls.Add(Me.cmdDeleteData)
        Me.UltraGroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox1.Location = New System.Drawing.Point(159, 536)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(630, 57)
        Me.UltraGroupBox1.TabIndex = 7
        Me.UltraGroupBox1.Text = "Effacer des données"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(516, 28)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Effacer des données pour repartir sur une nouvelle année scolaire." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "E" & _
    "xemple : effacer toutes les oppositions, effacer les quotas de tout le monde, e" & _
    "tc..."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.cmdModifMode)
        Me.UltraGroupBox2.Controls.Add(Me.Label2)
        Me.UltraGroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox2.Location = New System.Drawing.Point(159, 95)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(630, 57)
        Me.UltraGroupBox2.TabIndex = 8
        Me.UltraGroupBox2.Text = "Changer un mode"
        '
        'cmdModifMode
        '
        Me.cmdModifMode.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdModifMode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdModifMode.Location = New System.Drawing.Point(539, 22)
        Me.cmdModifMode.Name = "cmdModifMode"
        Me.cmdModifMode.Size = New System.Drawing.Size(75, 23)
        Me.cmdModifMode.TabIndex = 2
        Me.cmdModifMode.Text = "Suivant >"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(330, 28)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Appliquer un Mode à une sélection d'individu."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpConvertirRib
        '
        Me.grpConvertirRib.Controls.Add(Me.lblConvertirRib)
        Me.grpConvertirRib.Controls.Add(Me.cmdConvertirRib)
        Me.grpConvertirRib.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpConvertirRib.Location = New System.Drawing.Point(159, 599)
        Me.grpConvertirRib.Name = "grpConvertirRib"
        Me.grpConvertirRib.Size = New System.Drawing.Size(630, 57)
        Me.grpConvertirRib.TabIndex = 9
        Me.grpConvertirRib.Text = "Conversion des RIB"
        '
        'lblConvertirRib
        '
        Me.lblConvertirRib.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConvertirRib.Location = New System.Drawing.Point(12, 19)
        Me.lblConvertirRib.Name = "lblConvertirRib"
        Me.lblConvertirRib.Size = New System.Drawing.Size(516, 28)
        Me.lblConvertirRib.TabIndex = 0
        Me.lblConvertirRib.Text = "Convertir en IBAN/BIC les RIB non déjà convertis."
        Me.lblConvertirRib.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdConvertirRib
        '
        Me.cmdConvertirRib.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdConvertirRib.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConvertirRib.Location = New System.Drawing.Point(539, 22)
        Me.cmdConvertirRib.Name = "cmdConvertirRib"
        Me.cmdConvertirRib.Size = New System.Drawing.Size(75, 23)
        Me.cmdConvertirRib.TabIndex = 6
        Me.cmdConvertirRib.Text = "Suivant >"
        '
        'grpRecalculAide
        '
        Me.grpRecalculAide.Controls.Add(Me.cmdRecalculAide)
        Me.grpRecalculAide.Controls.Add(Me.lblRecalculAide)
        Me.grpRecalculAide.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpRecalculAide.Location = New System.Drawing.Point(45, 116)
        Me.grpRecalculAide.Name = "grpRecalculAide"
        Me.grpRecalculAide.Size = New System.Drawing.Size(578, 57)
        Me.grpRecalculAide.TabIndex = 10
        Me.grpRecalculAide.Text = "Recalculer UNIQUEMENT les aides aux repas consommés"
        '
        'cmdRecalculAide
        '
        Me.cmdRecalculAide.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdRecalculAide.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRecalculAide.Location = New System.Drawing.Point(494, 22)
        Me.cmdRecalculAide.Name = "cmdRecalculAide"
        Me.cmdRecalculAide.Size = New System.Drawing.Size(75, 23)
        Me.cmdRecalculAide.TabIndex = 3
        Me.cmdRecalculAide.Text = "Suivant >"
        '
        'lblRecalculAide
        '
        Me.lblRecalculAide.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecalculAide.Location = New System.Drawing.Point(14, 19)
        Me.lblRecalculAide.Name = "lblRecalculAide"
        Me.lblRecalculAide.Size = New System.Drawing.Size(420, 28)
        Me.lblRecalculAide.TabIndex = 0
        Me.lblRecalculAide.Text = "Réattribuer les aides après des changements de droits aux aides de façon rétroact" & _
    "ive sur toutes les écritures non validées."
        Me.lblRecalculAide.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpRecalculPassageModeTarif
        '
        Me.grpRecalculPassageModeTarif.Controls.Add(Me.cmdRecalculPassageModeTarif)
        Me.grpRecalculPassageModeTarif.Controls.Add(Me.lblRecalculPassageModeTarif)
        Me.grpRecalculPassageModeTarif.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpRecalculPassageModeTarif.Location = New System.Drawing.Point(45, 53)
        Me.grpRecalculPassageModeTarif.Name = "grpRecalculPassageModeTarif"
        Me.grpRecalculPassageModeTarif.Size = New System.Drawing.Size(578, 57)
        Me.grpRecalculPassageModeTarif.TabIndex = 11
        Me.grpRecalculPassageModeTarif.Text = "Recalculer UNIQUEMENT les prix des passages"
        '
        'cmdRecalculPassageModeTarif
        '
        Me.cmdRecalculPassageModeTarif.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdRecalculPassageModeTarif.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRecalculPassageModeTarif.Location = New System.Drawing.Point(494, 22)
        Me.cmdRecalculPassageModeTarif.Name = "cmdRecalculPassageModeTarif"
        Me.cmdRecalculPassageModeTarif.Size = New System.Drawing.Size(75, 23)
        Me.cmdRecalculPassageModeTarif.TabIndex = 3
        Me.cmdRecalculPassageModeTarif.Text = "Suivant >"
        '
        'lblRecalculPassageModeTarif
        '
        Me.lblRecalculPassageModeTarif.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecalculPassageModeTarif.Location = New System.Drawing.Point(14, 19)
        Me.lblRecalculPassageModeTarif.Name = "lblRecalculPassageModeTarif"
        Me.lblRecalculPassageModeTarif.Size = New System.Drawing.Size(420, 28)
        Me.lblRecalculPassageModeTarif.TabIndex = 0
        Me.lblRecalculPassageModeTarif.Text = "Réattribuer les bons modes et tarifs après des changements sur les fiches de faço" & _
    "n rétroactive sur toutes les écritures non validées."
        Me.lblRecalculPassageModeTarif.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpModifTout
        '
        Me.grpModifTout.Controls.Add(Me.cmdModifTout)
        Me.grpModifTout.Controls.Add(Me.grpRecalculPassageModeTarif)
        Me.grpModifTout.Controls.Add(Me.grpRecalculAide)
        Me.grpModifTout.Controls.Add(Me.lblModifTout)
        Me.grpModifTout.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpModifTout.Location = New System.Drawing.Point(159, 221)
        Me.grpModifTout.Name = "grpModifTout"
        Me.grpModifTout.Size = New System.Drawing.Size(630, 183)
        Me.grpModifTout.TabIndex = 12
        Me.grpModifTout.Text = "Appliquer TOUTE la config actuelle sur des passages"
        '
        'cmdModifTout
        '
        Me.cmdModifTout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdModifTout.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdModifTout.Location = New System.Drawing.Point(539, 22)
        Me.cmdModifTout.Name = "cmdModifTout"
        Me.cmdModifTout.Size = New System.Drawing.Size(75, 23)
        Me.cmdModifTout.TabIndex = 1
        Me.cmdModifTout.Text = "Suivant >"
        '
        'lblModifTout
        '
        Me.lblModifTout.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModifTout.Location = New System.Drawing.Point(12, 19)
        Me.lblModifTout.Name = "lblModifTout"
        Me.lblModifTout.Size = New System.Drawing.Size(521, 28)
        Me.lblModifTout.TabIndex = 0
        Me.lblModifTout.Text = "Appliquer la config. actuelle de façon rétroactive sur toutes les écritures non v" & _
    "alidées." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sur les passages, sont modifiés : qualité, division, mode, tarif, a" & _
    "ide et tranche."
        Me.lblModifTout.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMaintenance
        '
        Me.ClientSize = New System.Drawing.Size(803, 668)
        Me.Controls.Add(Me.grpModifTout)
        Me.Controls.Add(Me.grpConvertirRib)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.grpCloture)
        Me.Controls.Add(Me.grpModifAide)
        Me.Controls.Add(Me.grpArchive)
        Me.Controls.Add(Me.grpModifTarif)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.cmdFermer)
        Me.KeyPreview = True
        Me.Name = "frmMaintenance"
        Me.Text = "Outils de maintenance"
        Me.Titre = "Maintenance"
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.UltraGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.grpModifTarif, 0)
        Me.Controls.SetChildIndex(Me.grpArchive, 0)
        Me.Controls.SetChildIndex(Me.grpModifAide, 0)
        Me.Controls.SetChildIndex(Me.grpCloture, 0)
        Me.Controls.SetChildIndex(Me.UltraGroupBox2, 0)
        Me.Controls.SetChildIndex(Me.grpConvertirRib, 0)
        Me.Controls.SetChildIndex(Me.grpModifTout, 0)
        CType(Me.grpModifTarif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpModifTarif.ResumeLayout(False)
        CType(Me.grpModifAide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpModifAide.ResumeLayout(False)
        CType(Me.grpArchive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpArchive.ResumeLayout(False)
        CType(Me.grpCloture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCloture.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.grpConvertirRib, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConvertirRib.ResumeLayout(False)
        CType(Me.grpRecalculAide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRecalculAide.ResumeLayout(False)
        CType(Me.grpRecalculPassageModeTarif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRecalculPassageModeTarif.ResumeLayout(False)
        CType(Me.grpModifTout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpModifTout.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblModifTarif As System.Windows.Forms.Label
    Friend WithEvents cmdModifTarif As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdModifAide As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents cmdArchivage As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblArchive As System.Windows.Forms.Label
    Friend WithEvents grpModifTarif As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpModifAide As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpArchive As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpCloture As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdCloture As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblCloture As System.Windows.Forms.Label
    Friend WithEvents lblModifAide As System.Windows.Forms.Label
    Friend WithEvents cmdDeleteData As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdModifMode As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpConvertirRib As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblConvertirRib As System.Windows.Forms.Label
    Friend WithEvents cmdConvertirRib As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpRecalculAide As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdRecalculAide As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblRecalculAide As System.Windows.Forms.Label
    Friend WithEvents grpRecalculPassageModeTarif As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdRecalculPassageModeTarif As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblRecalculPassageModeTarif As System.Windows.Forms.Label
    Friend WithEvents grpModifTout As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdModifTout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblModifTout As System.Windows.Forms.Label

End Class
