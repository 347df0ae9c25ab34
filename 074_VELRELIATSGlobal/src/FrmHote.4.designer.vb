Partial Class frmHote
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHote))
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Recherche par liste", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Pour le sens croissant ou décroissant, utilisez l'icône AZ ci-contre." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note : Lo" & _
                "rs d'un changement de l'ordre de tri, la position de la fiche est conservée.", Infragistics.Win.ToolTipImage.[Default], "Ordre de tri", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Affiche les Hôtes de l'Établissement sélectionné.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Cette personne autorise le prélèvement", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Double-click pour afficher les détails de la future opposition", Infragistics.Win.ToolTipImage.Exclamation, "Cette personne possède une opposition dans le futur", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gabarit biométrique manquant.", Infragistics.Win.ToolTipImage.Exclamation, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Il existe un gabarit biométrique associée à ce numéro", Infragistics.Win.ToolTipImage.Exclamation, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Cette Personne fait partie du panier de sélection.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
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
        Me.cmdEvenement.ShowFocusRect = False
        Me.cmdEvenement.Size = New System.Drawing.Size(90, 28)
        Me.cmdEvenement.TabIndex = 3
        Me.cmdEvenement.Text = "E&vénements"
        Me.cmdEvenement.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Appearance101.BackColor = System.Drawing.Color.White
        Appearance101.BackColor2 = System.Drawing.Color.LightGray
        Appearance101.BorderColor = System.Drawing.Color.Gainsboro
        Appearance101.FontData.Name = "Tahoma"
        Appearance101.FontData.SizeInPoints = 7.0!
        Appearance101.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        Appearance101.TextTrimming = Infragistics.Win.TextTrimming.Word
        Me.cmdSupprimerHote.Appearance = Appearance101
        Me.cmdSupprimerHote.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Appearance107.BackColor = System.Drawing.Color.SeaShell
        Me.cmdSupprimerHote.HotTrackAppearance = Appearance107
        Me.cmdSupprimerHote.Location = New System.Drawing.Point(2, 159)
        Me.cmdSupprimerHote.Name = "cmdSupprimerHote"
        Appearance108.BackColor = System.Drawing.Color.Silver
        Me.cmdSupprimerHote.PressedAppearance = Appearance108
        Me.cmdSupprimerHote.ShowFocusRect = False
        Me.cmdSupprimerHote.Size = New System.Drawing.Size(90, 28)
        Me.cmdSupprimerHote.TabIndex = 11
        Me.cmdSupprimerHote.Text = "&Supprimer"
        Me.cmdSupprimerHote.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Appearance106.BackColor = System.Drawing.Color.White
        Appearance106.BackColor2 = System.Drawing.Color.LightGray
        Appearance106.BorderColor = System.Drawing.Color.Gainsboro
        Appearance106.FontData.Name = "Tahoma"
        Appearance106.FontData.SizeInPoints = 7.0!
        Appearance106.Image = CType(resources.GetObject("Appearance22.Image"), Object)
        Appearance106.TextTrimming = Infragistics.Win.TextTrimming.Word
        Me.cmdHistoSelf.Appearance = Appearance106
        Me.cmdHistoSelf.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Appearance104.BackColor = System.Drawing.Color.SeaShell
        Me.cmdHistoSelf.HotTrackAppearance = Appearance104
        Me.cmdHistoSelf.Location = New System.Drawing.Point(99, 77)
        Me.cmdHistoSelf.Name = "cmdHistoSelf"
        Appearance105.BackColor = System.Drawing.Color.Silver
        Me.cmdHistoSelf.PressedAppearance = Appearance105
        Me.cmdHistoSelf.ShowFocusRect = False
        Me.cmdHistoSelf.Size = New System.Drawing.Size(90, 28)
        Me.cmdHistoSelf.TabIndex = 6
        Me.cmdHistoSelf.Text = "&Historique"
        Me.cmdHistoSelf.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Appearance110.BackColor = System.Drawing.Color.White
        Appearance110.BackColor2 = System.Drawing.Color.LightGray
        Appearance110.BorderColor = System.Drawing.Color.Gainsboro
        Appearance110.FontData.Name = "Tahoma"
        Appearance110.FontData.SizeInPoints = 7.0!
        Appearance110.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        Appearance110.TextTrimming = Infragistics.Win.TextTrimming.Word
        Me.cmdEncaisser.Appearance = Appearance110
        Me.cmdEncaisser.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Appearance109.BackColor = System.Drawing.Color.SeaShell
        Me.cmdEncaisser.HotTrackAppearance = Appearance109
        Me.cmdEncaisser.Location = New System.Drawing.Point(99, 111)
        Me.cmdEncaisser.Name = "cmdEncaisser"
        Appearance112.BackColor = System.Drawing.Color.Silver
        Me.cmdEncaisser.PressedAppearance = Appearance112
        Me.cmdEncaisser.ShowFocusRect = False
        Me.cmdEncaisser.Size = New System.Drawing.Size(90, 28)
        Me.cmdEncaisser.TabIndex = 9
        Me.cmdEncaisser.Text = "&Encaisser"
        Me.cmdEncaisser.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Appearance111.BackColor = System.Drawing.Color.White
        Appearance111.BackColor2 = System.Drawing.Color.LightGray
        Appearance111.BorderColor = System.Drawing.Color.Gainsboro
        Appearance111.FontData.Name = "Tahoma"
        Appearance111.FontData.SizeInPoints = 7.0!
        Appearance111.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        Appearance111.TextTrimming = Infragistics.Win.TextTrimming.Word
        Me.cmdAjouterHote.Appearance = Appearance111
        Me.cmdAjouterHote.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Appearance114.BackColor = System.Drawing.Color.SeaShell
        Me.cmdAjouterHote.HotTrackAppearance = Appearance114
        Me.cmdAjouterHote.Location = New System.Drawing.Point(2, 111)
        Me.cmdAjouterHote.Name = "cmdAjouterHote"
        Appearance113.BackColor = System.Drawing.Color.Silver
        Me.cmdAjouterHote.PressedAppearance = Appearance113
        Me.cmdAjouterHote.ShowFocusRect = False
        Me.cmdAjouterHote.Size = New System.Drawing.Size(90, 28)
        Me.cmdAjouterHote.TabIndex = 8
        Me.cmdAjouterHote.Text = "&Ajouter"
        Me.cmdAjouterHote.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdAnnulerHote
        '
        Me.cmdAnnulerHote.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnulerHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cmdAnnulerHote.Image = CType(resources.GetObject("cmdAnnulerHote.Image"), System.Drawing.Image)
        Me.cmdAnnulerHote.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnulerHote.Location = New System.Drawing.Point(157, 454)
        Me.cmdAnnulerHote.Name = "cmdAnnulerHote"
        Me.cmdAnnulerHote.Size = New System.Drawing.Size(80, 28)
        Me.cmdAnnulerHote.TabIndex = 6
        Me.cmdAnnulerHote.Text = "&Annuler"
        Me.cmdAnnulerHote.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAnnulerHote.UseVisualStyleBackColor = True
        Me.cmdAnnulerHote.Visible = False
        '
        'cmdValiderHote
        '
        Me.cmdValiderHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cmdValiderHote.Image = CType(resources.GetObject("cmdValiderHote.Image"), System.Drawing.Image)
        Me.cmdValiderHote.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdValiderHote.Location = New System.Drawing.Point(58, 454)
        Me.cmdValiderHote.Name = "cmdValiderHote"
        Me.cmdValiderHote.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.cmdValiderHote.Size = New System.Drawing.Size(80, 28)
        Me.cmdValiderHote.TabIndex = 5
        Me.cmdValiderHote.Text = "Valider"
        Me.cmdValiderHote.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdValiderHote.UseVisualStyleBackColor = True
        Me.cmdValiderHote.Visible = False
        '
        'cmdLister
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ImageBackground = CType(resources.GetObject("Appearance119.ImageBackground"), System.Drawing.Image)
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdLister.Appearance = Appearance1
        Me.cmdLister.BackColorInternal = System.Drawing.Color.Transparent
        Me.cmdLister.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.cmdLister.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLister.Location = New System.Drawing.Point(260, 80)
        Me.cmdLister.Name = "cmdLister"
        Me.cmdLister.Size = New System.Drawing.Size(16, 17)
        Me.cmdLister.TabIndex = 0
        UltraToolTipInfo1.ToolTipText = "Recherche par liste"
        Me.ToolTip.SetUltraToolTip(Me.cmdLister, UltraToolTipInfo1)
        Me.cmdLister.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdLister.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cboTri
        '
        Me.cboTri.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboTri.DataValue = Nothing
        Me.cboTri.DisplayText = ""
        Me.cboTri.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTri.Location = New System.Drawing.Point(145, 6)
        Me.cboTri.Name = "cboTri"
        Me.cboTri.Ordre = VELRELIA.Global.OrdreTri.Croissant
        Me.cboTri.Size = New System.Drawing.Size(128, 19)
        Me.cboTri.TabIndex = 0
        UltraToolTipInfo2.ToolTipText = "Pour le sens croissant ou décroissant, utilisez l'icône AZ ci-contre." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note : Lo" & _
            "rs d'un changement de l'ordre de tri, la position de la fiche est conservée."
        UltraToolTipInfo2.ToolTipTitle = "Ordre de tri"
        Me.ToolTip.SetUltraToolTip(Me.cboTri, UltraToolTipInfo2)
        Me.cboTri.ValueList = ValueList1
        '
        'cboFiltreEtab
        '
        Me.cboFiltreEtab.ActiveRow = Nothing
        Me.cboFiltreEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboFiltreEtab.ConfigCommune = False
        Me.cboFiltreEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboFiltreEtab.Location = New System.Drawing.Point(8, 7)
        Me.cboFiltreEtab.Name = "cboFiltreEtab"
        Me.cboFiltreEtab.SelectedRow = Nothing
        Me.cboFiltreEtab.Size = New System.Drawing.Size(282, 23)
        Me.cboFiltreEtab.TabIndex = 0
        Me.cboFiltreEtab.ToujoursVisible = True
        UltraToolTipInfo7.ToolTipTitle = "Affiche les Hôtes de l'Établissement sélectionné."
        Me.ToolTip.SetUltraToolTip(Me.cboFiltreEtab, UltraToolTipInfo7)
        Me.cboFiltreEtab.Value = Nothing
        '
        'grpFiche
        '
        Me.grpFiche.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpFiche.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Etched
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.grpFiche.ContentAreaAppearance = Appearance2
        Me.grpFiche.Controls.Add(Me.lblAlertPrelev)
        Me.grpFiche.Controls.Add(Me.imgAlertPrelev)
        Me.grpFiche.Controls.Add(Me.imgAlertBloque)
        Me.grpFiche.Controls.Add(Me.imgAlertOpposition)
        Me.grpFiche.Controls.Add(Me.imgAlertOppositionFutur)
        Me.grpFiche.Controls.Add(Me.imgBiometrieKo)
        Me.grpFiche.Controls.Add(Me.imgBiometrieOk)
        Me.grpFiche.Controls.Add(Me.txtCarte)
        Me.grpFiche.Controls.Add(Me.pnlHote)
        Me.grpFiche.Controls.Add(Me.lblTitreCreation)
        Me.grpFiche.Controls.Add(Me.lblAlertOpposition)
        Me.grpFiche.Controls.Add(Me.imgAlertPerime)
        Me.grpFiche.Controls.Add(Me.lblAlertPerime)
        Me.grpFiche.Controls.Add(Me.lblAlertBloque)
        Me.grpFiche.Controls.Add(Me.lblLastModif)
        Me.grpFiche.Controls.Add(Me.lblTitreLastModif)
        Me.grpFiche.Controls.Add(Me.lblCreation)
        Me.grpFiche.Controls.Add(Me.cboTri)
        Appearance3.FontData.SizeInPoints = 14.0!
        Me.grpFiche.HeaderAppearance = Appearance3
        Me.grpFiche.Location = New System.Drawing.Point(6, 37)
        Me.grpFiche.Name = "grpFiche"
        Me.grpFiche.Size = New System.Drawing.Size(284, 334)
        Me.grpFiche.TabIndex = 1
        Me.grpFiche.Text = "Élève"
        '
        'lblAlertPrelev
        '
        Me.lblAlertPrelev.AutoSize = True
        Me.lblAlertPrelev.BackColor = System.Drawing.Color.Transparent
        Me.lblAlertPrelev.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlertPrelev.Location = New System.Drawing.Point(211, 263)
        Me.lblAlertPrelev.Name = "lblAlertPrelev"
        Me.lblAlertPrelev.Size = New System.Drawing.Size(37, 22)
        Me.lblAlertPrelev.TabIndex = 53
        Me.lblAlertPrelev.Text = "Autoris." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "prélèv."
        '
        'imgAlertPrelev
        '
        Me.imgAlertPrelev.BackColor = System.Drawing.Color.Transparent
        Me.imgAlertPrelev.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgAlertPrelev.Image = CType(resources.GetObject("imgAlertPrelev.Image"), Object)
        Me.imgAlertPrelev.ImageTransparentColor = System.Drawing.Color.WhiteSmoke
        Me.imgAlertPrelev.Location = New System.Drawing.Point(179, 258)
        Me.imgAlertPrelev.Name = "imgAlertPrelev"
        Me.imgAlertPrelev.Size = New System.Drawing.Size(32, 32)
        Me.imgAlertPrelev.TabIndex = 52
        UltraToolTipInfo3.ToolTipText = "Cette personne autorise le prélèvement"
        Me.ToolTip.SetUltraToolTip(Me.imgAlertPrelev, UltraToolTipInfo3)
        Me.imgAlertPrelev.Visible = False
        '
        'imgAlertOppositionFutur
        '
        Me.imgAlertOppositionFutur.BackColor = System.Drawing.Color.Transparent
        Me.imgAlertOppositionFutur.Image = CType(resources.GetObject("imgAlertOppositionFutur.Image"), System.Drawing.Image)
        Me.imgAlertOppositionFutur.Location = New System.Drawing.Point(79, 259)
        Me.imgAlertOppositionFutur.Name = "imgAlertOppositionFutur"
        Me.imgAlertOppositionFutur.Size = New System.Drawing.Size(32, 32)
        Me.imgAlertOppositionFutur.TabIndex = 7
        Me.imgAlertOppositionFutur.TabStop = False
        UltraToolTipInfo5.ToolTipImage = Infragistics.Win.ToolTipImage.Exclamation
        UltraToolTipInfo5.ToolTipText = "Double-click pour afficher les détails de la future opposition"
        UltraToolTipInfo5.ToolTipTitle = "Cette personne possède une opposition dans le futur"
        Me.ToolTip.SetUltraToolTip(Me.imgAlertOppositionFutur, UltraToolTipInfo5)
        Me.imgAlertOppositionFutur.Visible = False
        '
        'imgBiometrieKo
        '
        Me.imgBiometrieKo.BackColor = System.Drawing.Color.Transparent
        Me.imgBiometrieKo.Image = CType(resources.GetObject("imgBiometrieKo.Image"), System.Drawing.Image)
        Me.imgBiometrieKo.Location = New System.Drawing.Point(9, 259)
        Me.imgBiometrieKo.Name = "imgBiometrieKo"
        Me.imgBiometrieKo.Size = New System.Drawing.Size(32, 32)
        Me.imgBiometrieKo.TabIndex = 5
        Me.imgBiometrieKo.TabStop = False
        UltraToolTipInfo4.ToolTipImage = Infragistics.Win.ToolTipImage.Exclamation
        UltraToolTipInfo4.ToolTipText = "Gabarit biométrique manquant."
        Me.ToolTip.SetUltraToolTip(Me.imgBiometrieKo, UltraToolTipInfo4)
        Me.imgBiometrieKo.Visible = False
        '
        'imgBiometrieOk
        '
        Me.imgBiometrieOk.BackColor = System.Drawing.Color.Transparent
        Me.imgBiometrieOk.Image = CType(resources.GetObject("imgBiometrieOk.Image"), System.Drawing.Image)
        Me.imgBiometrieOk.Location = New System.Drawing.Point(9, 259)
        Me.imgBiometrieOk.Name = "imgBiometrieOk"
        Me.imgBiometrieOk.Size = New System.Drawing.Size(32, 32)
        Me.imgBiometrieOk.TabIndex = 3
        Me.imgBiometrieOk.TabStop = False
        UltraToolTipInfo6.ToolTipImage = Infragistics.Win.ToolTipImage.Exclamation
        UltraToolTipInfo6.ToolTipText = "Il existe un gabarit biométrique associée à ce numéro"
        Me.ToolTip.SetUltraToolTip(Me.imgBiometrieOk, UltraToolTipInfo6)
        Me.imgBiometrieOk.Visible = False
        '
        'txtCarte
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.FontData.BoldAsString = "True"
        Appearance4.FontData.Name = "Verdana"
        Appearance4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance4.ForeColorDisabled = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtCarte.Appearance = Appearance4
        Me.txtCarte.ButtonEnabled = True
        Me.txtCarte.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.txtCarte.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.NoCaseTranslation
        Me.txtCarte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarte.InputMask = "nnnnn"
        Me.txtCarte.Location = New System.Drawing.Point(78, 227)
        Me.txtCarte.Margin = New System.Windows.Forms.Padding(4, 0, 4, 3)
        Me.txtCarte.Name = "txtCarte"
        Me.txtCarte.Size = New System.Drawing.Size(110, 21)
        Me.txtCarte.TabIndex = 1
        '
        'pnlHote
        '
        Me.pnlHote.LoadingBegin()
        Me.pnlHote.BackColor = System.Drawing.Color.Transparent
        Me.pnlHote.Bevel.Visible = False
        Me.pnlHote.Border.Style = Iocomp.Types.BorderStyleControl.None
        Me.pnlHote.Controls.Add(Me.imgPanier)
        Me.pnlHote.Controls.Add(Me.cboMode)
        Me.pnlHote.Controls.Add(Me.dtNaissance)
        Me.pnlHote.Controls.Add(Me.optEleSexe)
        Me.pnlHote.Controls.Add(Me.lblTitreDivisionId)
        Me.pnlHote.Controls.Add(Me.lblTitreNaissance)
        Me.pnlHote.Controls.Add(Me.dtCarteExpiration)
        Me.pnlHote.Controls.Add(Me.cboEtab)
        Me.pnlHote.Controls.Add(Me.txtElePre)
        Me.pnlHote.Controls.Add(Me.cboDivision)
        Me.pnlHote.Controls.Add(Me.txtEleNom)
        Me.pnlHote.Controls.Add(Me.cboRegime)
        Me.pnlHote.Controls.Add(Me.lblTitreEleNom)
        Me.pnlHote.Controls.Add(Me.lblTitreElePre)
        Me.pnlHote.Controls.Add(Me.lblTitreRegimeId)
        Me.pnlHote.Controls.Add(Me.lblTitreMode)
        Me.pnlHote.Controls.Add(Me.lblTitreCarte)
        Me.pnlHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlHote.Location = New System.Drawing.Point(6, 39)
        Me.pnlHote.Name = "pnlHote"
        Me.pnlHote.Size = New System.Drawing.Size(273, 214)
        Me.pnlHote.Title.Visible = False
        Me.pnlHote.LoadingEnd()
        '
        'imgPanier
        '
        Me.imgPanier.BackColor = System.Drawing.Color.Cyan
        Me.imgPanier.Image = CType(resources.GetObject("imgPanier.Image"), System.Drawing.Image)
        Me.imgPanier.Location = New System.Drawing.Point(51, 3)
        Me.imgPanier.Name = "imgPanier"
        Me.imgPanier.Size = New System.Drawing.Size(19, 18)
        Me.imgPanier.TabIndex = 11
        Me.imgPanier.TabStop = False
        UltraToolTipInfo8.ToolTipText = "Cette Personne fait partie du panier de sélection."
        Me.ToolTip.SetUltraToolTip(Me.imgPanier, UltraToolTipInfo8)
        '
        'cboMode
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Me.cboMode.Appearance = Appearance5
        Me.cboMode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboMode.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboMode.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboMode.Location = New System.Drawing.Point(72, 166)
        Me.cboMode.Name = "cboMode"
        Me.cboMode.Size = New System.Drawing.Size(195, 23)
        Me.cboMode.TabIndex = 7
        '
        'dtNaissance
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.FontData.Name = "Tahoma"
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance6.ImageVAlign = Infragistics.Win.VAlign.Top
        Appearance6.TextHAlignAsString = "Center"
        Me.dtNaissance.Appearance = Appearance6
        Me.dtNaissance.DateTime = New Date(1980, 1, 1, 0, 0, 0, 0)
        Me.dtNaissance.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.dtNaissance.Location = New System.Drawing.Point(72, 59)
        Me.dtNaissance.MinDate = New Date(1930, 1, 1, 0, 0, 0, 0)
        Me.dtNaissance.Name = "dtNaissance"
        Me.dtNaissance.Size = New System.Drawing.Size(129, 22)
        Me.dtNaissance.TabIndex = 2
        Me.dtNaissance.Value = New Date(1980, 1, 1, 0, 0, 0, 0)
        '
        'optEleSexe
        '
        Appearance7.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance7.FontData.Name = "Tahoma"
        Appearance7.ForeColor = System.Drawing.Color.Fuchsia
        Appearance7.ForeColorDisabled = System.Drawing.Color.Fuchsia
        Me.optEleSexe.Appearance = Appearance7
        Me.optEleSexe.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Appearance8.FontData.Name = "Tahoma"
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.Color.Black
        Appearance8.ImageVAlign = Infragistics.Win.VAlign.Top
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        ValueListItem1.Appearance = Appearance8
        ValueListItem1.DataValue = CType("M", Object)
        ValueListItem1.DisplayText = "Garçon"
        Appearance9.FontData.Name = "Tahoma"
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        ValueListItem2.Appearance = Appearance9
        ValueListItem2.DataValue = CType("F", Object)
        ValueListItem2.DisplayText = "Fille"
        Me.optEleSexe.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optEleSexe.ItemSpacingHorizontal = 5
        Me.optEleSexe.Location = New System.Drawing.Point(211, 56)
        Me.optEleSexe.Name = "optEleSexe"
        Me.optEleSexe.Size = New System.Drawing.Size(54, 37)
        Me.optEleSexe.TabIndex = 3
        '
        'lblTitreDivisionId
        '
        Appearance10.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance10.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance10.TextHAlignAsString = "Left"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblTitreDivisionId.Appearance = Appearance10
        Me.lblTitreDivisionId.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDivisionId.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDivisionId.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDivisionId.Location = New System.Drawing.Point(3, 125)
        Me.lblTitreDivisionId.Name = "lblTitreDivisionId"
        Me.lblTitreDivisionId.Size = New System.Drawing.Size(51, 16)
        Me.lblTitreDivisionId.TabIndex = 0
        Me.lblTitreDivisionId.Text = "Division"
        '
        'lblTitreNaissance
        '
        Appearance102.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance102.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance102.TextHAlignAsString = "Left"
        Appearance102.TextVAlignAsString = "Middle"
        Me.lblTitreNaissance.Appearance = Appearance102
        Me.lblTitreNaissance.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNaissance.Enabled = False
        Me.lblTitreNaissance.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNaissance.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNaissance.Location = New System.Drawing.Point(3, 62)
        Me.lblTitreNaissance.Name = "lblTitreNaissance"
        Me.lblTitreNaissance.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreNaissance.TabIndex = 0
        Me.lblTitreNaissance.Text = "Né(e) le"
        '
        'dtCarteExpiration
        '
        Appearance103.BackColor = System.Drawing.SystemColors.Window
        Appearance103.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance103.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance103.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtCarteExpiration.Appearance = Appearance103
        Me.dtCarteExpiration.DateTime = New Date(2007, 1, 4, 0, 0, 0, 0)
        Me.dtCarteExpiration.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtCarteExpiration.Location = New System.Drawing.Point(182, 187)
        Me.dtCarteExpiration.Name = "dtCarteExpiration"
        Me.dtCarteExpiration.Size = New System.Drawing.Size(85, 22)
        Me.dtCarteExpiration.TabIndex = 8
        Me.dtCarteExpiration.Value = New Date(2007, 1, 4, 0, 0, 0, 0)
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.Enabled = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(72, 100)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(195, 23)
        Me.cboEtab.TabIndex = 4
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'txtElePre
        '
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance11.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtElePre.Appearance = Appearance11
        Me.txtElePre.BackColor = System.Drawing.SystemColors.Window
        Me.txtElePre.Location = New System.Drawing.Point(72, 22)
        Me.txtElePre.MaxLength = 25
        Me.txtElePre.Name = "txtElePre"
        Me.txtElePre.Size = New System.Drawing.Size(195, 22)
        Me.txtElePre.TabIndex = 1
        '
        'cboDivision
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboDivision.Appearance = Appearance12
        Me.cboDivision.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDivision.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDivision.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboDivision.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboDivision.Location = New System.Drawing.Point(72, 122)
        Me.cboDivision.Name = "cboDivision"
        Me.cboDivision.Size = New System.Drawing.Size(195, 23)
        Me.cboDivision.TabIndex = 5
        '
        'txtEleNom
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.txtEleNom.Appearance = Appearance13
        Me.txtEleNom.BackColor = System.Drawing.SystemColors.Window
        Me.txtEleNom.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEleNom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEleNom.Location = New System.Drawing.Point(72, 1)
        Me.txtEleNom.MaxLength = 25
        Me.txtEleNom.Name = "txtEleNom"
        Me.txtEleNom.ShowOverflowIndicator = True
        Me.txtEleNom.Size = New System.Drawing.Size(195, 22)
        Me.txtEleNom.TabIndex = 0
        '
        'cboRegime
        '
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance14.ForeColor = System.Drawing.Color.Black
        Appearance14.ForeColorDisabled = System.Drawing.Color.Black
        Appearance14.TextHAlignAsString = "Left"
        Appearance14.TextVAlignAsString = "Middle"
        Me.cboRegime.Appearance = Appearance14
        Me.cboRegime.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboRegime.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboRegime.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboRegime.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboRegime.Location = New System.Drawing.Point(72, 144)
        Me.cboRegime.Name = "cboRegime"
        Me.cboRegime.Size = New System.Drawing.Size(195, 23)
        Me.cboRegime.TabIndex = 6
        '
        'lblTitreEleNom
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblTitreEleNom.Appearance = Appearance15
        Me.lblTitreEleNom.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEleNom.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreEleNom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEleNom.Location = New System.Drawing.Point(3, 5)
        Me.lblTitreEleNom.Name = "lblTitreEleNom"
        Me.lblTitreEleNom.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreEleNom.TabIndex = 0
        Me.lblTitreEleNom.Text = "Nom"
        '
        'lblTitreElePre
        '
        Appearance16.ForeColor = System.Drawing.Color.Black
        Appearance16.ForeColorDisabled = System.Drawing.Color.Black
        Appearance16.TextHAlignAsString = "Left"
        Appearance16.TextVAlignAsString = "Middle"
        Me.lblTitreElePre.Appearance = Appearance16
        Me.lblTitreElePre.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreElePre.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreElePre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreElePre.Location = New System.Drawing.Point(3, 25)
        Me.lblTitreElePre.Name = "lblTitreElePre"
        Me.lblTitreElePre.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreElePre.TabIndex = 0
        Me.lblTitreElePre.Text = "Prénom"
        '
        'lblTitreRegimeId
        '
        Appearance17.ForeColor = System.Drawing.Color.Black
        Appearance17.ForeColorDisabled = System.Drawing.Color.Black
        Appearance17.TextHAlignAsString = "Left"
        Appearance17.TextVAlignAsString = "Middle"
        Me.lblTitreRegimeId.Appearance = Appearance17
        Me.lblTitreRegimeId.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreRegimeId.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreRegimeId.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRegimeId.Location = New System.Drawing.Point(3, 147)
        Me.lblTitreRegimeId.Name = "lblTitreRegimeId"
        Me.lblTitreRegimeId.Size = New System.Drawing.Size(46, 16)
        Me.lblTitreRegimeId.TabIndex = 0
        Me.lblTitreRegimeId.Text = "Qualité"
        '
        'lblTitreMode
        '
        Appearance18.ForeColor = System.Drawing.Color.Black
        Appearance18.ForeColorDisabled = System.Drawing.Color.Black
        Appearance18.TextHAlignAsString = "Left"
        Appearance18.TextVAlignAsString = "Middle"
        Me.lblTitreMode.Appearance = Appearance18
        Me.lblTitreMode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMode.Location = New System.Drawing.Point(3, 169)
        Me.lblTitreMode.Name = "lblTitreMode"
        Me.lblTitreMode.Size = New System.Drawing.Size(43, 16)
        Me.lblTitreMode.TabIndex = 0
        Me.lblTitreMode.Text = "Mode"
        '
        'lblTitreCarte
        '
        Appearance19.ForeColor = System.Drawing.Color.Black
        Appearance19.ForeColorDisabled = System.Drawing.Color.Black
        Appearance19.TextHAlignAsString = "Left"
        Appearance19.TextVAlignAsString = "Middle"
        Me.lblTitreCarte.Appearance = Appearance19
        Me.lblTitreCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCarte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCarte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCarte.Location = New System.Drawing.Point(3, 191)
        Me.lblTitreCarte.Name = "lblTitreCarte"
        Me.lblTitreCarte.Size = New System.Drawing.Size(70, 18)
        Me.lblTitreCarte.TabIndex = 0
        Me.lblTitreCarte.Text = "Carte / Expir."
        '
        'lblTitreCreation
        '
        Appearance20.TextHAlignAsString = "Left"
        Me.lblTitreCreation.Appearance = Appearance20
        Me.lblTitreCreation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCreation.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCreation.Location = New System.Drawing.Point(9, 299)
        Me.lblTitreCreation.Name = "lblTitreCreation"
        Me.lblTitreCreation.Size = New System.Drawing.Size(70, 15)
        Me.lblTitreCreation.TabIndex = 0
        Me.lblTitreCreation.Text = "Créée le : "
        '
        'lblAlertOpposition
        '
        Me.lblAlertOpposition.BackColor = System.Drawing.Color.Transparent
        Me.lblAlertOpposition.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlertOpposition.Location = New System.Drawing.Point(110, 259)
        Me.lblAlertOpposition.Name = "lblAlertOpposition"
        Me.lblAlertOpposition.Size = New System.Drawing.Size(49, 32)
        Me.lblAlertOpposition.TabIndex = 0
        Me.lblAlertOpposition.Text = "Opposition"
        Me.lblAlertOpposition.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLastModif
        '
        Me.lblLastModif.Appearance = Appearance19
        Me.lblLastModif.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblLastModif.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastModif.Location = New System.Drawing.Point(79, 315)
        Me.lblLastModif.Name = "lblLastModif"
        Me.lblLastModif.Size = New System.Drawing.Size(71, 12)
        Me.lblLastModif.TabIndex = 0
        Me.lblLastModif.Text = "..."
        '
        'lblTitreLastModif
        '
        Appearance21.TextHAlignAsString = "Left"
        Me.lblTitreLastModif.Appearance = Appearance21
        Me.lblTitreLastModif.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreLastModif.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreLastModif.Location = New System.Drawing.Point(9, 315)
        Me.lblTitreLastModif.Name = "lblTitreLastModif"
        Me.lblTitreLastModif.Size = New System.Drawing.Size(70, 15)
        Me.lblTitreLastModif.TabIndex = 0
        Me.lblTitreLastModif.Text = "Modifiée le :"
        '
        'lblCreation
        '
        Appearance22.TextHAlignAsString = "Left"
        Me.lblCreation.Appearance = Appearance22
        Me.lblCreation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCreation.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCreation.Location = New System.Drawing.Point(79, 299)
        Me.lblCreation.Name = "lblCreation"
        Me.lblCreation.Size = New System.Drawing.Size(71, 12)
        Me.lblCreation.TabIndex = 0
        Me.lblCreation.Text = "..."
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 10000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 200
        '
        'imgReinitBouton
        '
        Me.imgReinitBouton.Image = CType(resources.GetObject("imgReinitBouton.Image"), System.Drawing.Image)
        Me.imgReinitBouton.Location = New System.Drawing.Point(7, 564)
        Me.imgReinitBouton.Name = "imgReinitBouton"
        Me.imgReinitBouton.Size = New System.Drawing.Size(16, 16)
        Me.imgReinitBouton.TabIndex = 8
        Me.imgReinitBouton.TabStop = False
    End Sub

End Class
