<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlageHoraireGrilleSelf
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance2 As Infragistics.Win.Appearance
        Dim appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        appearance2 = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPlageHoraireGrilleSelf))
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblTitreDroitResto = New System.Windows.Forms.Label
        Me.lblTitre = New System.Windows.Forms.Label
        Me.pnlGrilleSelf = New System.Windows.Forms.Panel
        Me.lblTitreGrilleSelfMer = New Infragistics.Win.Misc.UltraLabel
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
        Me.lblTitreGrilleSelfDim = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleSelfSam = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleSelfVen = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleSelfJeu = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleSelfMar = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleSelfLun = New Infragistics.Win.Misc.UltraLabel
        Me.GrilleSemaineSelf = New VELRELIA.ControlsLook.TS_Grille
        Me.tabSemaineSelf = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.tabSemaineSelfOnglet = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabUsageSelf = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.tabUsageSelfOnglet = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.pnlGrilleSelf.SuspendLayout()
        CType(Me.tabSemaineSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSemaineSelf.SuspendLayout()
        CType(Me.tabUsageSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabUsageSelf.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.Location = New System.Drawing.Point(749, 12)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(766, 221)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 27)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Non autorisé et Non modifiable"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(765, 182)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Autorisé"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(765, 203)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Non autorisé"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.IndianRed
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(748, 201)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(14, 16)
        Me.Label1.TabIndex = 11
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(748, 224)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(14, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.GreenYellow
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(748, 180)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(14, 18)
        Me.Label2.TabIndex = 12
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitreDroitResto
        '
        Me.lblTitreDroitResto.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreDroitResto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDroitResto.Location = New System.Drawing.Point(381, 9)
        Me.lblTitreDroitResto.Name = "lblTitreDroitResto"
        Me.lblTitreDroitResto.Size = New System.Drawing.Size(357, 53)
        Me.lblTitreDroitResto.TabIndex = 17
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(12, 9)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(370, 24)
        Me.lblTitre.TabIndex = 16
        Me.lblTitre.Text = "Grille jours (et heures) d'accès Self :"
        '
        'pnlGrilleSelf
        '
        Me.pnlGrilleSelf.BackColor = System.Drawing.Color.Transparent
        Me.pnlGrilleSelf.Controls.Add(Me.lblTitreGrilleSelfMer)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure1)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure2)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure3)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure4)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure5)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure6)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure7)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure8)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure9)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure10)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure11)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure12)
        Me.pnlGrilleSelf.Controls.Add(Me.lblHeure13)
        Me.pnlGrilleSelf.Controls.Add(Me.lblTitreGrilleSelfDim)
        Me.pnlGrilleSelf.Controls.Add(Me.lblTitreGrilleSelfSam)
        Me.pnlGrilleSelf.Controls.Add(Me.lblTitreGrilleSelfVen)
        Me.pnlGrilleSelf.Controls.Add(Me.lblTitreGrilleSelfJeu)
        Me.pnlGrilleSelf.Controls.Add(Me.lblTitreGrilleSelfMar)
        Me.pnlGrilleSelf.Controls.Add(Me.lblTitreGrilleSelfLun)
        Me.pnlGrilleSelf.Controls.Add(Me.GrilleSemaineSelf)
        Me.pnlGrilleSelf.Location = New System.Drawing.Point(41, 155)
        Me.pnlGrilleSelf.Name = "pnlGrilleSelf"
        Me.pnlGrilleSelf.Size = New System.Drawing.Size(695, 230)
        Me.pnlGrilleSelf.TabIndex = 20
        '
        'lblTitreGrilleSelfMer
        '
        appearance1.ForeColor = System.Drawing.Color.Black
        appearance1.TextHAlignAsString = "Left"
        appearance1.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSelfMer.Appearance = appearance1
        Me.lblTitreGrilleSelfMer.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSelfMer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSelfMer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSelfMer.Location = New System.Drawing.Point(4, 82)
        Me.lblTitreGrilleSelfMer.Name = "lblTitreGrilleSelfMer"
        Me.lblTitreGrilleSelfMer.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleSelfMer.TabIndex = 0
        Me.lblTitreGrilleSelfMer.Text = "Mercredi"
        '
        'lblHeure1
        '
        Me.lblHeure1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure1.Location = New System.Drawing.Point(48, 10)
        Me.lblHeure1.Name = "lblHeure1"
        Me.lblHeure1.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure1.TabIndex = 0
        Me.lblHeure1.Text = "05h01"
        '
        'lblHeure2
        '
        Me.lblHeure2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure2.Location = New System.Drawing.Point(98, 10)
        Me.lblHeure2.Name = "lblHeure2"
        Me.lblHeure2.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure2.TabIndex = 0
        Me.lblHeure2.Text = "05h30"
        '
        'lblHeure3
        '
        Me.lblHeure3.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure3.Location = New System.Drawing.Point(148, 10)
        Me.lblHeure3.Name = "lblHeure3"
        Me.lblHeure3.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure3.TabIndex = 0
        Me.lblHeure3.Text = "06h00"
        '
        'lblHeure4
        '
        Me.lblHeure4.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure4.Location = New System.Drawing.Point(198, 10)
        Me.lblHeure4.Name = "lblHeure4"
        Me.lblHeure4.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure4.TabIndex = 0
        Me.lblHeure4.Text = "06h30"
        '
        'lblHeure5
        '
        Me.lblHeure5.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure5.Location = New System.Drawing.Point(246, 10)
        Me.lblHeure5.Name = "lblHeure5"
        Me.lblHeure5.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure5.TabIndex = 0
        Me.lblHeure5.Text = "07h00"
        '
        'lblHeure6
        '
        Me.lblHeure6.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure6.Location = New System.Drawing.Point(296, 10)
        Me.lblHeure6.Name = "lblHeure6"
        Me.lblHeure6.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure6.TabIndex = 0
        Me.lblHeure6.Text = "07h30"
        '
        'lblHeure7
        '
        Me.lblHeure7.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure7.Location = New System.Drawing.Point(347, 10)
        Me.lblHeure7.Name = "lblHeure7"
        Me.lblHeure7.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure7.TabIndex = 0
        Me.lblHeure7.Text = "08h00"
        '
        'lblHeure8
        '
        Me.lblHeure8.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure8.Location = New System.Drawing.Point(397, 10)
        Me.lblHeure8.Name = "lblHeure8"
        Me.lblHeure8.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure8.TabIndex = 0
        Me.lblHeure8.Text = "08h30"
        '
        'lblHeure9
        '
        Me.lblHeure9.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure9.Location = New System.Drawing.Point(447, 10)
        Me.lblHeure9.Name = "lblHeure9"
        Me.lblHeure9.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure9.TabIndex = 0
        Me.lblHeure9.Text = "09h00"
        '
        'lblHeure10
        '
        Me.lblHeure10.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure10.Location = New System.Drawing.Point(497, 10)
        Me.lblHeure10.Name = "lblHeure10"
        Me.lblHeure10.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure10.TabIndex = 0
        Me.lblHeure10.Text = "09h30"
        '
        'lblHeure11
        '
        Me.lblHeure11.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure11.Location = New System.Drawing.Point(546, 10)
        Me.lblHeure11.Name = "lblHeure11"
        Me.lblHeure11.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure11.TabIndex = 0
        Me.lblHeure11.Text = "10h00"
        '
        'lblHeure12
        '
        Me.lblHeure12.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure12.Location = New System.Drawing.Point(595, 10)
        Me.lblHeure12.Name = "lblHeure12"
        Me.lblHeure12.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure12.TabIndex = 0
        Me.lblHeure12.Text = "10h30"
        '
        'lblHeure13
        '
        Me.lblHeure13.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHeure13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHeure13.Location = New System.Drawing.Point(644, 10)
        Me.lblHeure13.Name = "lblHeure13"
        Me.lblHeure13.Size = New System.Drawing.Size(36, 14)
        Me.lblHeure13.TabIndex = 0
        Me.lblHeure13.Text = "11h00"
        '
        'lblTitreGrilleSelfDim
        '
        appearance3.ForeColor = System.Drawing.Color.Black
        appearance3.TextHAlignAsString = "Left"
        appearance3.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSelfDim.Appearance = appearance3
        Me.lblTitreGrilleSelfDim.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSelfDim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSelfDim.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSelfDim.Location = New System.Drawing.Point(4, 194)
        Me.lblTitreGrilleSelfDim.Name = "lblTitreGrilleSelfDim"
        Me.lblTitreGrilleSelfDim.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleSelfDim.TabIndex = 0
        Me.lblTitreGrilleSelfDim.Text = "Dimanche"
        '
        'lblTitreGrilleSelfSam
        '
        appearance4.ForeColor = System.Drawing.Color.Black
        appearance4.TextHAlignAsString = "Left"
        appearance4.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSelfSam.Appearance = appearance4
        Me.lblTitreGrilleSelfSam.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSelfSam.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSelfSam.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSelfSam.Location = New System.Drawing.Point(4, 166)
        Me.lblTitreGrilleSelfSam.Name = "lblTitreGrilleSelfSam"
        Me.lblTitreGrilleSelfSam.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleSelfSam.TabIndex = 0
        Me.lblTitreGrilleSelfSam.Text = "Samedi"
        '
        'lblTitreGrilleSelfVen
        '
        appearance5.ForeColor = System.Drawing.Color.Black
        appearance5.TextHAlignAsString = "Left"
        appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSelfVen.Appearance = appearance5
        Me.lblTitreGrilleSelfVen.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSelfVen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSelfVen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSelfVen.Location = New System.Drawing.Point(4, 138)
        Me.lblTitreGrilleSelfVen.Name = "lblTitreGrilleSelfVen"
        Me.lblTitreGrilleSelfVen.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleSelfVen.TabIndex = 0
        Me.lblTitreGrilleSelfVen.Text = "Vendredi"
        '
        'lblTitreGrilleSelfJeu
        '
        appearance6.ForeColor = System.Drawing.Color.Black
        appearance6.TextHAlignAsString = "Left"
        appearance6.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSelfJeu.Appearance = appearance6
        Me.lblTitreGrilleSelfJeu.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSelfJeu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSelfJeu.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSelfJeu.Location = New System.Drawing.Point(4, 110)
        Me.lblTitreGrilleSelfJeu.Name = "lblTitreGrilleSelfJeu"
        Me.lblTitreGrilleSelfJeu.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleSelfJeu.TabIndex = 0
        Me.lblTitreGrilleSelfJeu.Text = "Jeudi"
        '
        'lblTitreGrilleSelfMar
        '
        appearance7.ForeColor = System.Drawing.Color.Black
        appearance7.TextHAlignAsString = "Left"
        appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSelfMar.Appearance = appearance7
        Me.lblTitreGrilleSelfMar.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSelfMar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSelfMar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSelfMar.Location = New System.Drawing.Point(4, 54)
        Me.lblTitreGrilleSelfMar.Name = "lblTitreGrilleSelfMar"
        Me.lblTitreGrilleSelfMar.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleSelfMar.TabIndex = 0
        Me.lblTitreGrilleSelfMar.Text = "Mardi"
        '
        'lblTitreGrilleSelfLun
        '
        appearance8.ForeColor = System.Drawing.Color.Black
        appearance8.TextHAlignAsString = "Left"
        appearance8.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSelfLun.Appearance = appearance8
        Me.lblTitreGrilleSelfLun.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSelfLun.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSelfLun.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleSelfLun.Location = New System.Drawing.Point(4, 26)
        Me.lblTitreGrilleSelfLun.Name = "lblTitreGrilleSelfLun"
        Me.lblTitreGrilleSelfLun.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleSelfLun.TabIndex = 0
        Me.lblTitreGrilleSelfLun.Text = "Lundi"
        '
        'GrilleSemaineSelf
        '
        Me.GrilleSemaineSelf.AllowDrop = True
        Me.GrilleSemaineSelf.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.GrilleSemaineSelf.BackColor = System.Drawing.Color.Transparent
        Me.GrilleSemaineSelf.BeginTime = "08:00"
        Me.GrilleSemaineSelf.BoutonVisible = True
        Me.GrilleSemaineSelf.Enabled = False
        Me.GrilleSemaineSelf.Location = New System.Drawing.Point(64, 26)
        Me.GrilleSemaineSelf.Name = "GrilleSemaineSelf"
        Me.GrilleSemaineSelf.NbJours = 7
        Me.GrilleSemaineSelf.NbMinuteSection = 5
        Me.GrilleSemaineSelf.NbSections = 72
        Me.GrilleSemaineSelf.Regroupements = 6
        Me.GrilleSemaineSelf.Size = New System.Drawing.Size(624, 192)
        Me.GrilleSemaineSelf.SpaceGroup = 2
        Me.GrilleSemaineSelf.SpaceJour = 2
        Me.GrilleSemaineSelf.TabIndex = 2
        Me.GrilleSemaineSelf.Valeur = New String() {"", "", "", "", "", "", ""}
        Me.GrilleSemaineSelf.Visible = False
        Me.GrilleSemaineSelf.ZoneValide = New String() {"", "", "", "", "", "", ""}
        '
        'tabSemaineSelf
        '
        Me.tabSemaineSelf.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer))
        appearance9.BackColor = System.Drawing.Color.WhiteSmoke
        appearance9.ThemedElementAlpha = CType(3, Infragistics.Win.Alpha)
        Me.tabSemaineSelf.ClientAreaAppearance = appearance9
        Me.tabSemaineSelf.Controls.Add(Me.tabSemaineSelfOnglet)
        Me.tabSemaineSelf.Location = New System.Drawing.Point(16, 61)
        Me.tabSemaineSelf.MinTabWidth = 100
        Me.tabSemaineSelf.Name = "tabSemaineSelf"
        Me.tabSemaineSelf.SharedControlsPage = Me.tabSemaineSelfOnglet
        Me.tabSemaineSelf.Size = New System.Drawing.Size(722, 311)
        Me.tabSemaineSelf.Style = CType(4, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.tabSemaineSelf.TabHeaderAreaAppearance = appearance10
        Me.tabSemaineSelf.TabIndex = 19
        Me.tabSemaineSelf.ViewStyle = CType(1, Infragistics.Win.UltraWinTabControl.ViewStyle)
        '
        'tabSemaineSelfOnglet
        '
        Me.tabSemaineSelfOnglet.Location = New System.Drawing.Point(2, 21)
        Me.tabSemaineSelfOnglet.Name = "tabSemaineSelfOnglet"
        Me.tabSemaineSelfOnglet.Size = New System.Drawing.Size(718, 288)
        '
        'tabUsageSelf
        '
        Me.tabUsageSelf.BackColorInternal = System.Drawing.Color.WhiteSmoke
        appearance2.BackColor = System.Drawing.Color.WhiteSmoke
        appearance2.ThemedElementAlpha = CType(3, Infragistics.Win.Alpha)
        Me.tabUsageSelf.ClientAreaAppearance = appearance2
        Me.tabUsageSelf.Controls.Add(Me.tabUsageSelfOnglet)
        Me.tabUsageSelf.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tabUsageSelf.Location = New System.Drawing.Point(33, 111)
        Me.tabUsageSelf.MinTabWidth = 100
        Me.tabUsageSelf.Name = "tabUsageSelf"
        Me.tabUsageSelf.SharedControlsPage = Me.tabUsageSelfOnglet
        Me.tabUsageSelf.Size = New System.Drawing.Size(710, 260)
        Me.tabUsageSelf.TabIndex = 18
        '
        'tabUsageSelfOnglet
        '
        Me.tabUsageSelfOnglet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tabUsageSelfOnglet.Location = New System.Drawing.Point(2, 21)
        Me.tabUsageSelfOnglet.Name = "tabUsageSelfOnglet"
        Me.tabUsageSelfOnglet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tabUsageSelfOnglet.Size = New System.Drawing.Size(706, 237)
        '
        'frmPlageHoraireGrilleSelf
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(839, 387)
        Me.Controls.Add(Me.lblTitreDroitResto)
        Me.Controls.Add(Me.pnlGrilleSelf)
        Me.Controls.Add(Me.tabSemaineSelf)
        Me.Controls.Add(Me.tabUsageSelf)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdFermer)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPlageHoraireGrilleSelf"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Grille d'accès au Self"
        Me.pnlGrilleSelf.ResumeLayout(False)
        CType(Me.tabSemaineSelf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSemaineSelf.ResumeLayout(False)
        CType(Me.tabUsageSelf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabUsageSelf.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTitreDroitResto As System.Windows.Forms.Label
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents pnlGrilleSelf As System.Windows.Forms.Panel
    Friend WithEvents lblTitreGrilleSelfMer As Infragistics.Win.Misc.UltraLabel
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
    Friend WithEvents lblHeure12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleSelfDim As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleSelfSam As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleSelfVen As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleSelfJeu As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleSelfMar As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleSelfLun As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents GrilleSemaineSelf As VELRELIA.ControlsLook.TS_Grille
    Friend WithEvents tabSemaineSelf As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabSemaineSelfOnglet As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabUsageSelf As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabUsageSelfOnglet As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
End Class
