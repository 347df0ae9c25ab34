Imports VELRELIA.Data
Imports VELRELIA.TSConstante
Imports VELRELIA.Forms
Imports VELRELIA.Passe
Imports VELRELIA.TSClef
Imports VELRELIA.TSReserv
Imports VELRELIA.TSResto
Imports VELRELIA.TSAcces
Imports VELRELIA.TSPhotocop
Imports VELRELIA.TSCafet
Imports VELRELIA.TSPlanning
Imports VELRELIA.TSMajoration
Imports VELRELIA.TSSondage
Imports VELRELIA.TSAide
Imports VELRELIA.TSBail
Imports VELRELIA.TSOpposition
Imports VELRELIA.TSArticleAVendre
Imports VELRELIA.TSQuota
Imports VELRELIA.TSCasParticulier
Imports VELRELIA.TSGroupe
Imports VELRELIA.TSEtab
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.Config
Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Supprimer toutes les oppositions passées.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Afficher les valeurs restantes pour chaque quota", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHote))
        Me.UltraTabPageControl2.Controls.Add(Me.imgNotGroupe)
        Me.UltraTabPageControl2.Controls.Add(Me.imgNotCasParticulier)
        Me.UltraTabPageControl2.Controls.Add(Me.imgNotClef)
        Me.UltraTabPageControl2.Controls.Add(Me.imgNotAide)
        Me.UltraTabPageControl2.Controls.Add(Me.imgNotMajoration)
        Me.UltraTabPageControl2.Controls.Add(Me.imgNotPlanning)
        Me.UltraTabPageControl2.Controls.Add(Me.imgNotQuota)
        Me.UltraTabPageControl2.Controls.Add(Me.imgNotOpposition)
        Me.UltraTabPageControl2.Controls.Add(Me.imgNotAcces)
        Me.UltraTabPageControl2.Controls.Add(Me.imgNotPhotocop)
        Me.UltraTabPageControl2.Controls.Add(Me.imgNotCafet)
        Me.UltraTabPageControl2.Controls.Add(Me.imgNotReservation)
        Me.UltraTabPageControl2.Controls.Add(Me.imgNotSelf)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(573, 485)
        '
        'lblTitreIdentiteRecap
        '
        Appearance23.BackColor = System.Drawing.Color.Transparent
        Appearance23.ForeColor = System.Drawing.Color.Black
        Appearance23.ForeColorDisabled = System.Drawing.Color.Black
        Appearance23.TextHAlignAsString = "Left"
        Appearance23.TextVAlignAsString = "Middle"
        Me.lblTitreIdentiteRecap.Appearance = Appearance23
        Me.lblTitreIdentiteRecap.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreIdentiteRecap.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreIdentiteRecap.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreIdentiteRecap.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreIdentiteRecap.Name = "lblTitreIdentiteRecap"
        Me.lblTitreIdentiteRecap.Size = New System.Drawing.Size(232, 16)
        Me.lblTitreIdentiteRecap.TabIndex = 40
        Me.lblTitreIdentiteRecap.Text = "Récapitulatif général"
        '
        'imgDocument
        '
        Me.imgDocument.Image = CType(resources.GetObject("imgDocument.Image"), System.Drawing.Image)
        Me.imgDocument.Location = New System.Drawing.Point(50, 390)
        Me.imgDocument.Name = "imgDocument"
        Me.imgDocument.Size = New System.Drawing.Size(20, 17)
        Me.imgDocument.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgDocument.TabIndex = 29
        Me.imgDocument.TabStop = False
        Me.imgDocument.Visible = False
        '
        'imgGroupe
        '
        Me.imgGroupe.Image = CType(resources.GetObject("imgGroupe.Image"), System.Drawing.Image)
        Me.imgGroupe.Location = New System.Drawing.Point(50, 367)
        Me.imgGroupe.Name = "imgGroupe"
        Me.imgGroupe.Size = New System.Drawing.Size(20, 17)
        Me.imgGroupe.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgGroupe.TabIndex = 30
        Me.imgGroupe.TabStop = False
        Me.imgGroupe.Visible = False
        '
        'imgPlanning
        '
        Me.imgPlanning.Image = CType(resources.GetObject("imgPlanning.Image"), System.Drawing.Image)
        Me.imgPlanning.Location = New System.Drawing.Point(50, 252)
        Me.imgPlanning.Name = "imgPlanning"
        Me.imgPlanning.Size = New System.Drawing.Size(20, 17)
        Me.imgPlanning.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgPlanning.TabIndex = 31
        Me.imgPlanning.TabStop = False
        Me.imgPlanning.Visible = False
        '
        'imgPhotocop
        '
        Me.imgPhotocop.Image = CType(resources.GetObject("imgPhotocop.Image"), System.Drawing.Image)
        Me.imgPhotocop.Location = New System.Drawing.Point(50, 160)
        Me.imgPhotocop.Name = "imgPhotocop"
        Me.imgPhotocop.Size = New System.Drawing.Size(20, 17)
        Me.imgPhotocop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgPhotocop.TabIndex = 28
        Me.imgPhotocop.TabStop = False
        Me.imgPhotocop.Visible = False
        '
        'imgCasParticulier
        '
        Me.imgCasParticulier.Image = CType(resources.GetObject("imgCasParticulier.Image"), System.Drawing.Image)
        Me.imgCasParticulier.Location = New System.Drawing.Point(50, 344)
        Me.imgCasParticulier.Name = "imgCasParticulier"
        Me.imgCasParticulier.Size = New System.Drawing.Size(20, 17)
        Me.imgCasParticulier.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgCasParticulier.TabIndex = 25
        Me.imgCasParticulier.TabStop = False
        Me.imgCasParticulier.Visible = False
        '
        'imgQuota
        '
        Me.imgQuota.Image = CType(resources.GetObject("imgQuota.Image"), System.Drawing.Image)
        Me.imgQuota.Location = New System.Drawing.Point(50, 229)
        Me.imgQuota.Name = "imgQuota"
        Me.imgQuota.Size = New System.Drawing.Size(20, 17)
        Me.imgQuota.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgQuota.TabIndex = 26
        Me.imgQuota.TabStop = False
        Me.imgQuota.Visible = False
        '
        'imgCafet
        '
        Me.imgCafet.Image = CType(resources.GetObject("imgCafet.Image"), System.Drawing.Image)
        Me.imgCafet.Location = New System.Drawing.Point(50, 137)
        Me.imgCafet.Name = "imgCafet"
        Me.imgCafet.Size = New System.Drawing.Size(20, 17)
        Me.imgCafet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgCafet.TabIndex = 27
        Me.imgCafet.TabStop = False
        Me.imgCafet.Visible = False
        '
        'imgClef
        '
        Me.imgClef.Image = CType(resources.GetObject("imgClef.Image"), System.Drawing.Image)
        Me.imgClef.Location = New System.Drawing.Point(50, 321)
        Me.imgClef.Name = "imgClef"
        Me.imgClef.Size = New System.Drawing.Size(20, 17)
        Me.imgClef.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgClef.TabIndex = 36
        Me.imgClef.TabStop = False
        Me.imgClef.Visible = False
        '
        'imgOpposition
        '
        Me.imgOpposition.Image = CType(resources.GetObject("imgOpposition.Image"), System.Drawing.Image)
        Me.imgOpposition.Location = New System.Drawing.Point(50, 206)
        Me.imgOpposition.Name = "imgOpposition"
        Me.imgOpposition.Size = New System.Drawing.Size(20, 17)
        Me.imgOpposition.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgOpposition.TabIndex = 37
        Me.imgOpposition.TabStop = False
        Me.imgOpposition.Visible = False
        '
        'imgAide
        '
        Me.imgAide.Image = CType(resources.GetObject("imgAide.Image"), System.Drawing.Image)
        Me.imgAide.Location = New System.Drawing.Point(50, 298)
        Me.imgAide.Name = "imgAide"
        Me.imgAide.Size = New System.Drawing.Size(20, 17)
        Me.imgAide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgAide.TabIndex = 38
        Me.imgAide.TabStop = False
        Me.imgAide.Visible = False
        '
        'imgSelf
        '
        Me.imgSelf.Image = CType(resources.GetObject("imgSelf.Image"), System.Drawing.Image)
        Me.imgSelf.Location = New System.Drawing.Point(50, 93)
        Me.imgSelf.Name = "imgSelf"
        Me.imgSelf.Size = New System.Drawing.Size(20, 17)
        Me.imgSelf.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgSelf.TabIndex = 35
        Me.imgSelf.TabStop = False
        Me.imgSelf.Visible = False
        '
        'imgReservation
        '
        Me.imgReservation.Image = CType(resources.GetObject("imgReservation.Image"), System.Drawing.Image)
        Me.imgReservation.Location = New System.Drawing.Point(50, 116)
        Me.imgReservation.Name = "imgReservation"
        Me.imgReservation.Size = New System.Drawing.Size(20, 17)
        Me.imgReservation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgReservation.TabIndex = 32
        Me.imgReservation.TabStop = False
        Me.imgReservation.Visible = False
        '
        'imgAcces
        '
        Me.imgAcces.Location = New System.Drawing.Point(50, 183)
        Me.imgAcces.Name = "imgAcces"
        Me.imgAcces.Size = New System.Drawing.Size(20, 17)
        Me.imgAcces.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgAcces.TabIndex = 33
        Me.imgAcces.TabStop = False
        Me.imgAcces.Visible = False
        '
        'imgMajoration
        '
        Me.imgMajoration.Image = CType(resources.GetObject("imgMajoration.Image"), System.Drawing.Image)
        Me.imgMajoration.Location = New System.Drawing.Point(50, 275)
        Me.imgMajoration.Name = "imgMajoration"
        Me.imgMajoration.Size = New System.Drawing.Size(20, 17)
        Me.imgMajoration.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgMajoration.TabIndex = 34
        Me.imgMajoration.TabStop = False
        Me.imgMajoration.Visible = False
        '
        'UltraLabel14
        '
        Appearance24.ForeColor = System.Drawing.Color.Black
        Appearance24.ForeColorDisabled = System.Drawing.Color.Black
        Appearance24.TextHAlignAsString = "Left"
        Appearance24.TextVAlignAsString = "Middle"
        Me.UltraLabel14.Appearance = Appearance24
        Me.UltraLabel14.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel14.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel14.Location = New System.Drawing.Point(73, 367)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel14.TabIndex = 23
        Me.UltraLabel14.Text = "Fait parti d'un Groupe"
        '
        'UltraLabel13
        '
        Appearance25.ForeColor = System.Drawing.Color.Black
        Appearance25.ForeColorDisabled = System.Drawing.Color.Black
        Appearance25.TextHAlignAsString = "Left"
        Appearance25.TextVAlignAsString = "Middle"
        Me.UltraLabel13.Appearance = Appearance25
        Me.UltraLabel13.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel13.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel13.Location = New System.Drawing.Point(73, 390)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel13.TabIndex = 19
        Me.UltraLabel13.Text = "Des Documents lui sont attachés"
        '
        'UltraLabel11
        '
        Appearance26.ForeColor = System.Drawing.Color.Black
        Appearance26.ForeColorDisabled = System.Drawing.Color.Black
        Appearance26.TextHAlignAsString = "Left"
        Appearance26.TextVAlignAsString = "Middle"
        Me.UltraLabel11.Appearance = Appearance26
        Me.UltraLabel11.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel11.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel11.Location = New System.Drawing.Point(73, 344)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel11.TabIndex = 20
        Me.UltraLabel11.Text = "Est un cas particulier"
        '
        'UltraLabel4
        '
        Appearance20.ForeColor = System.Drawing.Color.Black
        Appearance20.ForeColorDisabled = System.Drawing.Color.Black
        Appearance20.TextHAlignAsString = "Left"
        Appearance20.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance20
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel4.Location = New System.Drawing.Point(73, 70)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel4.TabIndex = 21
        Me.UltraLabel4.Text = "Est présent dans l'Établissement"
        '
        'UltraLabel9
        '
        Appearance21.ForeColor = System.Drawing.Color.Black
        Appearance21.ForeColorDisabled = System.Drawing.Color.Black
        Appearance21.TextHAlignAsString = "Left"
        Appearance21.TextVAlignAsString = "Middle"
        Me.UltraLabel9.Appearance = Appearance21
        Me.UltraLabel9.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel9.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel9.Location = New System.Drawing.Point(73, 298)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel9.TabIndex = 22
        Me.UltraLabel9.Text = "Possède une Aide aux repas"
        '
        'UltraLabel8
        '
        Appearance17.ForeColor = System.Drawing.Color.Black
        Appearance17.ForeColorDisabled = System.Drawing.Color.Black
        Appearance17.TextHAlignAsString = "Left"
        Appearance17.TextVAlignAsString = "Middle"
        Me.UltraLabel8.Appearance = Appearance17
        Me.UltraLabel8.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel8.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel8.Location = New System.Drawing.Point(73, 116)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel8.TabIndex = 12
        Me.UltraLabel8.Text = "Doit réserver ses Repas"
        '
        'UltraLabel12
        '
        Appearance16.ForeColor = System.Drawing.Color.Black
        Appearance16.ForeColorDisabled = System.Drawing.Color.Black
        Appearance16.TextHAlignAsString = "Left"
        Appearance16.TextVAlignAsString = "Middle"
        Me.UltraLabel12.Appearance = Appearance16
        Me.UltraLabel12.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel12.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel12.Location = New System.Drawing.Point(73, 321)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel12.TabIndex = 13
        Me.UltraLabel12.Text = "Possède des Clés"
        '
        'UltraLabel15
        '
        Appearance19.ForeColor = System.Drawing.Color.Black
        Appearance19.ForeColorDisabled = System.Drawing.Color.Black
        Appearance19.TextHAlignAsString = "Left"
        Appearance19.TextVAlignAsString = "Middle"
        Me.UltraLabel15.Appearance = Appearance19
        Me.UltraLabel15.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel15.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel15.Location = New System.Drawing.Point(73, 252)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel15.TabIndex = 11
        Me.UltraLabel15.Text = "Possède un Planning de présence"
        '
        'UltraLabel17
        '
        Appearance22.ForeColor = System.Drawing.Color.Black
        Appearance22.ForeColorDisabled = System.Drawing.Color.Black
        Appearance22.TextHAlignAsString = "Left"
        Appearance22.TextVAlignAsString = "Middle"
        Me.UltraLabel17.Appearance = Appearance22
        Me.UltraLabel17.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel17.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel17.Location = New System.Drawing.Point(73, 183)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel17.TabIndex = 9
        Me.UltraLabel17.Text = "Est admis aux Accès"
        '
        'UltraLabel16
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.ForeColorDisabled = System.Drawing.Color.Black
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.UltraLabel16.Appearance = Appearance12
        Me.UltraLabel16.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel16.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel16.Location = New System.Drawing.Point(73, 275)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel16.TabIndex = 10
        Me.UltraLabel16.Text = "Possède une Majoration"
        '
        'UltraLabel18
        '
        Appearance14.ForeColor = System.Drawing.Color.Black
        Appearance14.ForeColorDisabled = System.Drawing.Color.Black
        Appearance14.TextHAlignAsString = "Left"
        Appearance14.TextVAlignAsString = "Middle"
        Me.UltraLabel18.Appearance = Appearance14
        Me.UltraLabel18.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel18.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel18.Location = New System.Drawing.Point(73, 229)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel18.TabIndex = 14
        Me.UltraLabel18.Text = "Possède un Quotas"
        '
        'UltraLabel19
        '
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.UltraLabel19.Appearance = Appearance13
        Me.UltraLabel19.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel19.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel19.Location = New System.Drawing.Point(73, 206)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel19.TabIndex = 17
        Me.UltraLabel19.Text = "Possède une Opposition"
        '
        'UltraLabel20
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.UltraLabel20.Appearance = Appearance15
        Me.UltraLabel20.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel20.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel20.Location = New System.Drawing.Point(73, 160)
        Me.UltraLabel20.Name = "UltraLabel20"
        Me.UltraLabel20.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel20.TabIndex = 18
        Me.UltraLabel20.Text = "Est admis aux Photocopieurs"
        '
        'UltraLabel21
        '
        Appearance11.ForeColor = System.Drawing.Color.Black
        Appearance11.ForeColorDisabled = System.Drawing.Color.Black
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.UltraLabel21.Appearance = Appearance11
        Me.UltraLabel21.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel21.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel21.Location = New System.Drawing.Point(73, 137)
        Me.UltraLabel21.Name = "UltraLabel21"
        Me.UltraLabel21.Size = New System.Drawing.Size(298, 17)
        Me.UltraLabel21.TabIndex = 15
        Me.UltraLabel21.Text = "Est admis à la Cafétéria"
        '
        'lblTitreForfaitModule
        '
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblTitreForfaitModule.Appearance = Appearance6
        Me.lblTitreForfaitModule.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreForfaitModule.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreForfaitModule.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreForfaitModule.Location = New System.Drawing.Point(73, 93)
        Me.lblTitreForfaitModule.Name = "lblTitreForfaitModule"
        Me.lblTitreForfaitModule.Size = New System.Drawing.Size(298, 17)
        Me.lblTitreForfaitModule.TabIndex = 16
        Me.lblTitreForfaitModule.Text = "Est admis au Self"
        '
        'imgTitreRecap
        '
        Me.imgTitreRecap.Image = CType(resources.GetObject("imgTitreRecap.Image"), System.Drawing.Image)
        Me.imgTitreRecap.Location = New System.Drawing.Point(10, 3)
        Me.imgTitreRecap.Name = "imgTitreRecap"
        Me.imgTitreRecap.Size = New System.Drawing.Size(32, 32)
        Me.imgTitreRecap.TabIndex = 7
        Me.imgTitreRecap.TabStop = False
        '
        'imgPresent
        '
        Me.imgPresent.Image = CType(resources.GetObject("imgPresent.Image"), System.Drawing.Image)
        Me.imgPresent.Location = New System.Drawing.Point(50, 70)
        Me.imgPresent.Name = "imgPresent"
        Me.imgPresent.Size = New System.Drawing.Size(20, 17)
        Me.imgPresent.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgPresent.TabIndex = 24
        Me.imgPresent.TabStop = False
        Me.imgPresent.Visible = False
        '
        'imgNotPresent
        '
        Me.imgNotPresent.Image = CType(resources.GetObject("imgNotPresent.Image"), System.Drawing.Image)
        Me.imgNotPresent.Location = New System.Drawing.Point(52, 70)
        Me.imgNotPresent.Name = "imgNotPresent"
        Me.imgNotPresent.Size = New System.Drawing.Size(15, 17)
        Me.imgNotPresent.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNotPresent.TabIndex = 39
        Me.imgNotPresent.TabStop = False
        '
        'imgNotDocument
        '
        Me.imgNotDocument.Image = CType(resources.GetObject("imgNotDocument.Image"), System.Drawing.Image)
        Me.imgNotDocument.Location = New System.Drawing.Point(52, 390)
        Me.imgNotDocument.Name = "imgNotDocument"
        Me.imgNotDocument.Size = New System.Drawing.Size(15, 17)
        Me.imgNotDocument.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNotDocument.TabIndex = 84
        Me.imgNotDocument.TabStop = False
        '
        'imgNotGroupe
        '
        Me.imgNotGroupe.Image = CType(resources.GetObject("imgNotGroupe.Image"), System.Drawing.Image)
        Me.imgNotGroupe.Location = New System.Drawing.Point(52, 367)
        Me.imgNotGroupe.Name = "imgNotGroupe"
        Me.imgNotGroupe.Size = New System.Drawing.Size(15, 17)
        Me.imgNotGroupe.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNotGroupe.TabIndex = 83
        Me.imgNotGroupe.TabStop = False
        '
        'imgNotCasParticulier
        '
        Me.imgNotCasParticulier.Image = CType(resources.GetObject("imgNotCasParticulier.Image"), System.Drawing.Image)
        Me.imgNotCasParticulier.Location = New System.Drawing.Point(52, 344)
        Me.imgNotCasParticulier.Name = "imgNotCasParticulier"
        Me.imgNotCasParticulier.Size = New System.Drawing.Size(15, 17)
        Me.imgNotCasParticulier.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNotCasParticulier.TabIndex = 82
        Me.imgNotCasParticulier.TabStop = False
        '
        'imgNotClef
        '
        Me.imgNotClef.Image = CType(resources.GetObject("imgNotClef.Image"), System.Drawing.Image)
        Me.imgNotClef.Location = New System.Drawing.Point(52, 321)
        Me.imgNotClef.Name = "imgNotClef"
        Me.imgNotClef.Size = New System.Drawing.Size(15, 17)
        Me.imgNotClef.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNotClef.TabIndex = 81
        Me.imgNotClef.TabStop = False
        '
        'imgNotAide
        '
        Me.imgNotAide.Image = CType(resources.GetObject("imgNotAide.Image"), System.Drawing.Image)
        Me.imgNotAide.Location = New System.Drawing.Point(52, 298)
        Me.imgNotAide.Name = "imgNotAide"
        Me.imgNotAide.Size = New System.Drawing.Size(15, 17)
        Me.imgNotAide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNotAide.TabIndex = 80
        Me.imgNotAide.TabStop = False
        '
        'imgNotMajoration
        '
        Me.imgNotMajoration.Image = CType(resources.GetObject("imgNotMajoration.Image"), System.Drawing.Image)
        Me.imgNotMajoration.Location = New System.Drawing.Point(52, 275)
        Me.imgNotMajoration.Name = "imgNotMajoration"
        Me.imgNotMajoration.Size = New System.Drawing.Size(15, 17)
        Me.imgNotMajoration.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNotMajoration.TabIndex = 79
        Me.imgNotMajoration.TabStop = False
        '
        'imgNotPlanning
        '
        Me.imgNotPlanning.Image = CType(resources.GetObject("imgNotPlanning.Image"), System.Drawing.Image)
        Me.imgNotPlanning.Location = New System.Drawing.Point(52, 252)
        Me.imgNotPlanning.Name = "imgNotPlanning"
        Me.imgNotPlanning.Size = New System.Drawing.Size(15, 17)
        Me.imgNotPlanning.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNotPlanning.TabIndex = 78
        Me.imgNotPlanning.TabStop = False
        '
        'imgNotQuota
        '
        Me.imgNotQuota.Image = CType(resources.GetObject("imgNotQuota.Image"), System.Drawing.Image)
        Me.imgNotQuota.Location = New System.Drawing.Point(52, 229)
        Me.imgNotQuota.Name = "imgNotQuota"
        Me.imgNotQuota.Size = New System.Drawing.Size(15, 17)
        Me.imgNotQuota.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNotQuota.TabIndex = 77
        Me.imgNotQuota.TabStop = False
        '
        'imgNotOpposition
        '
        Me.imgNotOpposition.Image = CType(resources.GetObject("imgNotOpposition.Image"), System.Drawing.Image)
        Me.imgNotOpposition.Location = New System.Drawing.Point(52, 206)
        Me.imgNotOpposition.Name = "imgNotOpposition"
        Me.imgNotOpposition.Size = New System.Drawing.Size(15, 17)
        Me.imgNotOpposition.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNotOpposition.TabIndex = 76
        Me.imgNotOpposition.TabStop = False
        '
        'imgNotAcces
        '
        Me.imgNotAcces.Image = CType(resources.GetObject("imgNotAcces.Image"), System.Drawing.Image)
        Me.imgNotAcces.Location = New System.Drawing.Point(52, 183)
        Me.imgNotAcces.Name = "imgNotAcces"
        Me.imgNotAcces.Size = New System.Drawing.Size(15, 17)
        Me.imgNotAcces.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNotAcces.TabIndex = 75
        Me.imgNotAcces.TabStop = False
        '
        'imgNotPhotocop
        '
        Me.imgNotPhotocop.Image = CType(resources.GetObject("imgNotPhotocop.Image"), System.Drawing.Image)
        Me.imgNotPhotocop.Location = New System.Drawing.Point(52, 160)
        Me.imgNotPhotocop.Name = "imgNotPhotocop"
        Me.imgNotPhotocop.Size = New System.Drawing.Size(15, 17)
        Me.imgNotPhotocop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNotPhotocop.TabIndex = 74
        Me.imgNotPhotocop.TabStop = False
        '
        'imgNotCafet
        '
        Me.imgNotCafet.Image = CType(resources.GetObject("imgNotCafet.Image"), System.Drawing.Image)
        Me.imgNotCafet.Location = New System.Drawing.Point(52, 137)
        Me.imgNotCafet.Name = "imgNotCafet"
        Me.imgNotCafet.Size = New System.Drawing.Size(15, 17)
        Me.imgNotCafet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNotCafet.TabIndex = 73
        Me.imgNotCafet.TabStop = False
        '
        'imgNotReservation
        '
        Me.imgNotReservation.Image = CType(resources.GetObject("imgNotReservation.Image"), System.Drawing.Image)
        Me.imgNotReservation.Location = New System.Drawing.Point(52, 116)
        Me.imgNotReservation.Name = "imgNotReservation"
        Me.imgNotReservation.Size = New System.Drawing.Size(15, 17)
        Me.imgNotReservation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNotReservation.TabIndex = 72
        Me.imgNotReservation.TabStop = False
        '
        'imgNotSelf
        '
        Me.imgNotSelf.Image = CType(resources.GetObject("imgNotSelf.Image"), System.Drawing.Image)
        Me.imgNotSelf.Location = New System.Drawing.Point(52, 93)
        Me.imgNotSelf.Name = "imgNotSelf"
        Me.imgNotSelf.Size = New System.Drawing.Size(15, 17)
        Me.imgNotSelf.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgNotSelf.TabIndex = 71
        Me.imgNotSelf.TabStop = False
        '
        'ctrlHoteEmail
        '
        Me.ctrlHoteEmail.Controls.Add(Me.ctrlHoteMail)
        Me.ctrlHoteEmail.Location = New System.Drawing.Point(-10000, -10000)
        Me.ctrlHoteEmail.Name = "ctrlHoteEmail"
        Me.ctrlHoteEmail.Size = New System.Drawing.Size(573, 485)
        '
        'ctrlHoteMail
        '
        Me.ctrlHoteMail.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ctrlHoteMail.ELRETRA = False
        Me.ctrlHoteMail.Etab_Id = 0
        Me.ctrlHoteMail.Hote_Id = 0
        Me.ctrlHoteMail.Location = New System.Drawing.Point(0, 0)
        Me.ctrlHoteMail.Name = "ctrlHoteMail"
        Me.ctrlHoteMail.NomPrenom = Nothing
        Me.ctrlHoteMail.Size = New System.Drawing.Size(576, 473)
        Me.ctrlHoteMail.TabIndex = 0
        '
        'tabPageConfigurationOpposition
        '
        Me.tabPageConfigurationOpposition.Controls.Add(Me.cmdGererOpposition)
        Me.tabPageConfigurationOpposition.Controls.Add(Me.lnkPropagerOpposition)
        Me.tabPageConfigurationOpposition.Controls.Add(Me.BoutonsOpposition)
        Me.tabPageConfigurationOpposition.Controls.Add(Me.grdOpposition)
        Me.tabPageConfigurationOpposition.Controls.Add(Me.UltraPictureBox12)
        Me.tabPageConfigurationOpposition.Controls.Add(Me.lblTitreConfigOpposition)
        Me.tabPageConfigurationOpposition.Controls.Add(Me.cmdNettoyerOpposition)
        Me.tabPageConfigurationOpposition.Location = New System.Drawing.Point(2, 21)
        Me.tabPageConfigurationOpposition.Name = "tabPageConfigurationOpposition"
        Me.tabPageConfigurationOpposition.Size = New System.Drawing.Size(573, 487)
        '
        'cmdGererOpposition
        '
        Appearance27.Image = CType(resources.GetObject("Appearance39.Image"), Object)
        Me.cmdGererOpposition.Appearance = Appearance27
        Me.cmdGererOpposition.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGererOpposition.Location = New System.Drawing.Point(488, 155)
        Me.cmdGererOpposition.Name = "cmdGererOpposition"
        Me.cmdGererOpposition.Size = New System.Drawing.Size(78, 34)
        Me.cmdGererOpposition.TabIndex = 7
        Me.cmdGererOpposition.Text = "Gérer les Oppositions"
        '
        'lnkPropagerOpposition
        '
        Me.lnkPropagerOpposition.Location = New System.Drawing.Point(145, 10)
        Me.lnkPropagerOpposition.Name = "lnkPropagerOpposition"
        Me.lnkPropagerOpposition.Size = New System.Drawing.Size(107, 20)
        Me.lnkPropagerOpposition.TabIndex = 6
        Me.lnkPropagerOpposition.Text = "Propager"
        Me.lnkPropagerOpposition.ToolTipText = "Diffuse l'opposition sélectionnée vers une sélection d'individus."
        '
        'BoutonsOpposition
        '
        Me.BoutonsOpposition.Ajout = True
        Me.BoutonsOpposition.AjoutEnabled = True
        Me.BoutonsOpposition.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BoutonsOpposition.Cancel = False
        Me.BoutonsOpposition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsOpposition.Location = New System.Drawing.Point(488, 44)
        Me.BoutonsOpposition.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Affiliation
        Me.BoutonsOpposition.Modification = True
        Me.BoutonsOpposition.ModificationEnabled = True
        Me.BoutonsOpposition.Name = "BoutonsOpposition"
        Me.BoutonsOpposition.Size = New System.Drawing.Size(78, 96)
        Me.BoutonsOpposition.Suppression = True
        Me.BoutonsOpposition.SuppressionEnabled = True
        Me.BoutonsOpposition.TabIndex = 3
        Me.BoutonsOpposition.TextAjouter = "Ajouter"
        Me.BoutonsOpposition.TextAnnuler = "Annuler"
        Me.BoutonsOpposition.TextModifier = "Modifier"
        Me.BoutonsOpposition.TextSupprimer = "Supprimer"
        '
        'grdOpposition
        '
        Me.grdOpposition.ActiveCell = Nothing
        Me.grdOpposition.ActiveRow = Nothing
        Me.grdOpposition.AfficheAjoutPanier = False
        Me.grdOpposition.AfficheAucuneDonnee = False
        Me.grdOpposition.AfficheExpand = True
        Me.grdOpposition.AfficheExportExcel = False
        Me.grdOpposition.AfficheExportMail = False
        Me.grdOpposition.AfficheImprimer = True
        Me.grdOpposition.AfficheLigneActive = False
        Me.grdOpposition.AfficheNbLigne = True
        Me.grdOpposition.AfficheNbSelect = False
        Me.grdOpposition.AfficheRecherche = False
        Me.grdOpposition.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdOpposition.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdOpposition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdOpposition.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdOpposition.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdOpposition.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdOpposition.ColonneSelect = Nothing
        Me.grdOpposition.ColToSearch = Nothing
        Me.grdOpposition.ColumnsSortedByValue = CType(resources.GetObject("grdOpposition.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdOpposition.CreationFilter = Nothing
        Me.grdOpposition.DataErrorCellAppearance = Appearance18
        Me.grdOpposition.DataSource = Nothing
        Me.grdOpposition.DefaultRowHeight = -1
        Me.grdOpposition.ExpandDetail = True
        Me.grdOpposition.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdOpposition.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdOpposition.LigneActive = 0
        Me.grdOpposition.Location = New System.Drawing.Point(10, 50)
        Me.grdOpposition.MarqueeText = ""
        Me.grdOpposition.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Affiliation
        Me.grdOpposition.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Affiliation
        Me.grdOpposition.Name = "grdOpposition"
        Me.grdOpposition.NbSelect = 0
        Me.grdOpposition.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdOpposition.RowSelectorWidth = 0
        Me.grdOpposition.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdOpposition.RowSpacingBefore = -1
        Me.grdOpposition.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdOpposition.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdOpposition.Size = New System.Drawing.Size(461, 423)
        Me.grdOpposition.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdOpposition.TabIndex = 1
        Me.grdOpposition.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdOpposition.ToolTipText = ""
        Me.grdOpposition.UnSelectRow = True
        Me.grdOpposition.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'UltraPictureBox12
        '
        Me.UltraPictureBox12.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox12.Image = CType(resources.GetObject("UltraPictureBox12.Image"), System.Drawing.Image)
        Me.UltraPictureBox12.Location = New System.Drawing.Point(10, 3)
        Me.UltraPictureBox12.Name = "UltraPictureBox12"
        Me.UltraPictureBox12.Size = New System.Drawing.Size(32, 32)
        Me.UltraPictureBox12.TabIndex = 0
        Me.UltraPictureBox12.TabStop = False
        '
        'lblTitreConfigOpposition
        '
        Appearance28.BackColor = System.Drawing.Color.Transparent
        Appearance28.ForeColor = System.Drawing.Color.Navy
        Appearance28.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreConfigOpposition.Appearance = Appearance28
        Me.lblTitreConfigOpposition.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfigOpposition.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreConfigOpposition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfigOpposition.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreConfigOpposition.Name = "lblTitreConfigOpposition"
        Me.lblTitreConfigOpposition.Size = New System.Drawing.Size(102, 20)
        Me.lblTitreConfigOpposition.TabIndex = 0
        Me.lblTitreConfigOpposition.Text = "Oppositions"
        '
        'cmdNettoyerOpposition
        '
        Appearance29.Image = CType(resources.GetObject("Appearance42.Image"), Object)
        Me.cmdNettoyerOpposition.Appearance = Appearance29
        Me.cmdNettoyerOpposition.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNettoyerOpposition.Location = New System.Drawing.Point(488, 431)
        Me.cmdNettoyerOpposition.Name = "cmdNettoyerOpposition"
        Me.cmdNettoyerOpposition.Size = New System.Drawing.Size(78, 28)
        Me.cmdNettoyerOpposition.TabIndex = 4
        Me.cmdNettoyerOpposition.Text = "Nettoyer"
        ToolTipInfo1.ToolTipText = "Supprimer toutes les oppositions passées."
        Me.ToolTip.SetUltraToolTip(Me.cmdNettoyerOpposition, ToolTipInfo1)
        '
        'tabPageConfigurationQuota
        '
        Me.tabPageConfigurationQuota.Controls.Add(Me.cmdCalculQuota)
        Me.tabPageConfigurationQuota.Controls.Add(Me.lnkPropagerQuota)
        Me.tabPageConfigurationQuota.Controls.Add(Me.cmdNettoyerQuota)
        Me.tabPageConfigurationQuota.Controls.Add(Me.UltraPictureBox15)
        Me.tabPageConfigurationQuota.Controls.Add(Me.BoutonsQuota)
        Me.tabPageConfigurationQuota.Controls.Add(Me.grdQuota)
        Me.tabPageConfigurationQuota.Controls.Add(Me.lblTitreConfigurationQuota)
        Me.tabPageConfigurationQuota.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfigurationQuota.Name = "tabPageConfigurationQuota"
        Me.tabPageConfigurationQuota.Size = New System.Drawing.Size(573, 487)
        '
        'cmdCalculQuota
        '
        Appearance30.Image = CType(resources.GetObject("Appearance43.Image"), Object)
        Me.cmdCalculQuota.Appearance = Appearance30
        Me.cmdCalculQuota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculQuota.Location = New System.Drawing.Point(488, 181)
        Me.cmdCalculQuota.Name = "cmdCalculQuota"
        Me.cmdCalculQuota.Size = New System.Drawing.Size(78, 28)
        Me.cmdCalculQuota.TabIndex = 4
        Me.cmdCalculQuota.Text = "Calcul"
        ToolTipInfo2.ToolTipText = "Afficher les valeurs restantes pour chaque quota"
        Me.ToolTip.SetUltraToolTip(Me.cmdCalculQuota, ToolTipInfo2)
        '
        'lnkPropagerQuota
        '
        Me.lnkPropagerQuota.Location = New System.Drawing.Point(115, 10)
        Me.lnkPropagerQuota.Name = "lnkPropagerQuota"
        Me.lnkPropagerQuota.Size = New System.Drawing.Size(115, 20)
        Me.lnkPropagerQuota.TabIndex = 1
        Me.lnkPropagerQuota.Text = "Propager"
        Me.lnkPropagerQuota.ToolTipText = "Diffuse le quota sélectionné vers une sélection d'individus."
        '
        'cmdNettoyerQuota
        '
        Appearance31.Image = CType(resources.GetObject("Appearance44.Image"), Object)
        Me.cmdNettoyerQuota.Appearance = Appearance31
        Me.cmdNettoyerQuota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub
End Class
