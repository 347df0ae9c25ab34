Partial Class frmUser
    Inherits VELRELIA.Forms.FormTS

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem21 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem22 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem23 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem24 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem25 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem26 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem27 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem28 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem29 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem30 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem31 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem32 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem33 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem34 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Editions relatives aux passages au Self.", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem35 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem36 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem37 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Historique des passages au Self.", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem38 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem39 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem40 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        'lblTitreCarteJetableConsommationManuelle
        '
        Me.lblTitreCarteJetableConsommationManuelle.Size = New System.Drawing.Size(256, 18)
        Me.lblTitreCarteJetableConsommationManuelle.TabIndex = 0
        Me.lblTitreCarteJetableConsommationManuelle.Text = "Cartes Jetables - Consommation Manuelle"
        '
        'lblTitreCarteJetableEdition
        '
        Appearance105.ForeColor = System.Drawing.Color.Black
        Appearance105.TextHAlignAsString = "Left"
        Appearance105.TextVAlignAsString = "Middle"
        Me.lblTitreCarteJetableEdition.Appearance = Appearance105
        Me.lblTitreCarteJetableEdition.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCarteJetableEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCarteJetableEdition.Location = New System.Drawing.Point(8, 56)
        Me.lblTitreCarteJetableEdition.Name = "lblTitreCarteJetableEdition"
        Me.lblTitreCarteJetableEdition.Size = New System.Drawing.Size(256, 18)
        Me.lblTitreCarteJetableEdition.TabIndex = 0
        Me.lblTitreCarteJetableEdition.Text = "Cartes Jetables - Edition"
        '
        'lblTitreCarteJetable
        '
        Appearance106.ForeColor = System.Drawing.Color.Black
        Appearance106.TextHAlignAsString = "Left"
        Appearance106.TextVAlignAsString = "Middle"
        Me.lblTitreCarteJetable.Appearance = Appearance106
        Me.lblTitreCarteJetable.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCarteJetable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCarteJetable.Location = New System.Drawing.Point(8, 32)
        Me.lblTitreCarteJetable.Name = "lblTitreCarteJetable"
        Me.lblTitreCarteJetable.Size = New System.Drawing.Size(256, 18)
        Me.lblTitreCarteJetable.TabIndex = 0
        Me.lblTitreCarteJetable.Text = "Cartes Jetables - Visualisation"
        '
        'tabPageSelf
        '
        Me.tabPageSelf.Controls.Add(Me.lblTitreAccesType2Self2)
        Me.tabPageSelf.Controls.Add(Me.lblTitreAccesType2Self)
        Me.tabPageSelf.Controls.Add(Me.lblTitreAccesType1Self2)
        Me.tabPageSelf.Controls.Add(Me.lblTitreAccesType1Self)
        Me.tabPageSelf.Controls.Add(Me.lblTitreAccesType0Self2)
        Me.tabPageSelf.Controls.Add(Me.lblTitreAccesType0Self)
        Me.tabPageSelf.Controls.Add(Me.optSelfPlageHoraire)
        Me.tabPageSelf.Controls.Add(Me.optSelfConfiguration)
        Me.tabPageSelf.Controls.Add(Me.optSelfExecution)
        Me.tabPageSelf.Controls.Add(Me.optSelfVisualisation)
        Me.tabPageSelf.Controls.Add(Me.optSelfEdition)
        Me.tabPageSelf.Controls.Add(Me.optSelfHistorique)
        Me.tabPageSelf.Controls.Add(Me.UltraLabel1)
        Me.tabPageSelf.Controls.Add(Me.optSelf)
        Me.tabPageSelf.Controls.Add(Me.lblTitreSelfConfiguration)
        Me.tabPageSelf.Controls.Add(Me.lblTitreSelfExploitation)
        Me.tabPageSelf.Controls.Add(Me.lblTitreSelfEncaissement)
        Me.tabPageSelf.Controls.Add(Me.lblTitreSelfEdition)
        Me.tabPageSelf.Controls.Add(Me.lblTitreSelfHistorique)
        Me.tabPageSelf.Controls.Add(Me.lblTitreSelf)
        Me.tabPageSelf.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageSelf.Name = "tabPageSelf"
        Me.tabPageSelf.Size = New System.Drawing.Size(803, 272)
        '
        'lblTitreAccesType2Self2
        '
        Appearance107.ForeColor = System.Drawing.Color.Black
        Appearance107.TextHAlignAsString = "Center"
        Appearance107.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType2Self2.Appearance = Appearance107
        Me.lblTitreAccesType2Self2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType2Self2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType2Self2.Location = New System.Drawing.Point(438, 181)
        Me.lblTitreAccesType2Self2.Name = "lblTitreAccesType2Self2"
        Me.lblTitreAccesType2Self2.Size = New System.Drawing.Size(110, 47)
        Me.lblTitreAccesType2Self2.TabIndex = 0
        Me.lblTitreAccesType2Self2.Text = "Forçage autorisé Suppression de passages autorisé"
        '
        'lblTitreAccesType2Self
        '
        Appearance108.ForeColor = System.Drawing.Color.Black
        Appearance108.TextHAlignAsString = "Left"
        Appearance108.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType2Self.Appearance = Appearance108
        Me.lblTitreAccesType2Self.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType2Self.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType2Self.Location = New System.Drawing.Point(450, 8)
        Me.lblTitreAccesType2Self.Name = "lblTitreAccesType2Self"
        Me.lblTitreAccesType2Self.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType2Self.TabIndex = 0
        Me.lblTitreAccesType2Self.Text = "Acces Total"
        '
        'lblTitreAccesType1Self2
        '
        Appearance109.ForeColor = System.Drawing.Color.Black
        Appearance109.TextHAlignAsString = "Center"
        Appearance109.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType1Self2.Appearance = Appearance109
        Me.lblTitreAccesType1Self2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType1Self2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType1Self2.Location = New System.Drawing.Point(344, 189)
        Me.lblTitreAccesType1Self2.Name = "lblTitreAccesType1Self2"
        Me.lblTitreAccesType1Self2.Size = New System.Drawing.Size(90, 29)
        Me.lblTitreAccesType1Self2.TabIndex = 0
        Me.lblTitreAccesType1Self2.Text = "Forçage autorisé"
        '
        'lblTitreAccesType1Self
        '
        Appearance110.ForeColor = System.Drawing.Color.Black
        Appearance110.TextHAlignAsString = "Left"
        Appearance110.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType1Self.Appearance = Appearance110
        Me.lblTitreAccesType1Self.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType1Self.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType1Self.Location = New System.Drawing.Point(344, 8)
        Me.lblTitreAccesType1Self.Name = "lblTitreAccesType1Self"
        Me.lblTitreAccesType1Self.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType1Self.TabIndex = 0
        Me.lblTitreAccesType1Self.Text = "Lecture Seule"
        '
        'lblTitreAccesType0Self2
        '
        Appearance111.ForeColor = System.Drawing.Color.Black
        Appearance111.TextHAlignAsString = "Center"
        Appearance111.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType0Self2.Appearance = Appearance111
        Me.lblTitreAccesType0Self2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType0Self2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType0Self2.Location = New System.Drawing.Point(245, 189)
        Me.lblTitreAccesType0Self2.Name = "lblTitreAccesType0Self2"
        Me.lblTitreAccesType0Self2.Size = New System.Drawing.Size(88, 29)
        Me.lblTitreAccesType0Self2.TabIndex = 0
        Me.lblTitreAccesType0Self2.Text = "Forçage interdit"
        '
        'lblTitreAccesType0Self
        '
        Appearance112.ForeColor = System.Drawing.Color.Black
        Appearance112.TextHAlignAsString = "Left"
        Appearance112.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType0Self.Appearance = Appearance112
        Me.lblTitreAccesType0Self.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType0Self.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType0Self.Location = New System.Drawing.Point(248, 8)
        Me.lblTitreAccesType0Self.Name = "lblTitreAccesType0Self"
        Me.lblTitreAccesType0Self.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType0Self.TabIndex = 0
        Me.lblTitreAccesType0Self.Text = "Aucun Acces"
        '
        'optSelfPlageHoraire
        '
        Appearance113.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance113.ForeColor = System.Drawing.Color.Transparent
        Appearance113.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optSelfPlageHoraire.Appearance = Appearance113
        Me.optSelfPlageHoraire.BackColor = System.Drawing.Color.Transparent
        Me.optSelfPlageHoraire.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSelfPlageHoraire.CheckedIndex = 0
        ValueListItem21.DataValue = "0"
        ValueListItem21.DisplayText = ""
        ValueListItem22.DataValue = "1"
        ValueListItem22.DisplayText = ""
        ValueListItem23.DataValue = "2"
        ValueListItem23.DisplayText = ""
        Me.optSelfPlageHoraire.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem21, ValueListItem22, ValueListItem23})
        Me.optSelfPlageHoraire.ItemSpacingHorizontal = 71
        Me.optSelfPlageHoraire.ItemSpacingVertical = 5
        Me.optSelfPlageHoraire.Location = New System.Drawing.Point(280, 127)
        Me.optSelfPlageHoraire.Name = "optSelfPlageHoraire"
        Me.optSelfPlageHoraire.Size = New System.Drawing.Size(227, 18)
        Me.optSelfPlageHoraire.TabIndex = 4
        Me.optSelfPlageHoraire.Text = "0"
        Me.optSelfPlageHoraire.TextIndentation = 2
        Me.optSelfPlageHoraire.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optSelfConfiguration
        '
        Appearance114.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance114.ForeColor = System.Drawing.Color.Transparent
        Appearance114.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optSelfConfiguration.Appearance = Appearance114
        Me.optSelfConfiguration.BackColor = System.Drawing.Color.Transparent
        Me.optSelfConfiguration.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSelfConfiguration.CheckedIndex = 0
        ValueListItem24.DataValue = "0"
        ValueListItem24.DisplayText = ""
        ValueListItem25.DataValue = "1"
        ValueListItem25.DisplayText = ""
        ValueListItem26.DataValue = "2"
        ValueListItem26.DisplayText = ""
        Me.optSelfConfiguration.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem24, ValueListItem25, ValueListItem26})
        Me.optSelfConfiguration.ItemSpacingHorizontal = 71
        Me.optSelfConfiguration.ItemSpacingVertical = 5
        Me.optSelfConfiguration.Location = New System.Drawing.Point(280, 103)
        Me.optSelfConfiguration.Name = "optSelfConfiguration"
        Me.optSelfConfiguration.Size = New System.Drawing.Size(227, 18)
        Me.optSelfConfiguration.TabIndex = 4
        Me.optSelfConfiguration.Text = "0"
        Me.optSelfConfiguration.TextIndentation = 2
        Me.optSelfConfiguration.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optSelfExecution
        '
        Appearance115.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance115.ForeColor = System.Drawing.Color.Transparent
        Appearance115.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optSelfExecution.Appearance = Appearance115
        Me.optSelfExecution.BackColor = System.Drawing.Color.Transparent
        Me.optSelfExecution.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSelfExecution.CheckedIndex = 0
        ValueListItem27.DataValue = "0"
        ValueListItem27.DisplayText = ""
        ValueListItem28.DataValue = "1"
        ValueListItem28.DisplayText = ""
        ValueListItem29.DataValue = "2"
        ValueListItem29.DisplayText = ""
        Me.optSelfExecution.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem27, ValueListItem28, ValueListItem29})
        Me.optSelfExecution.ItemSpacingHorizontal = 71
        Me.optSelfExecution.ItemSpacingVertical = 5
        Me.optSelfExecution.Location = New System.Drawing.Point(280, 228)
        Me.optSelfExecution.Name = "optSelfExecution"
        Me.optSelfExecution.Size = New System.Drawing.Size(227, 18)
        Me.optSelfExecution.TabIndex = 6
        Me.optSelfExecution.Text = "0"
        Me.optSelfExecution.TextIndentation = 2
        Me.optSelfExecution.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optSelfVisualisation
        '
        Appearance116.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance116.ForeColor = System.Drawing.Color.Transparent
        Appearance116.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optSelfVisualisation.Appearance = Appearance116
        Me.optSelfVisualisation.BackColor = System.Drawing.Color.Transparent
        Me.optSelfVisualisation.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSelfVisualisation.CheckedIndex = 0
        ValueListItem30.DataValue = "0"
        ValueListItem30.DisplayText = ""
        ValueListItem31.DataValue = "2"
        ValueListItem31.DisplayText = ""
        Me.optSelfVisualisation.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem30, ValueListItem31})
        Me.optSelfVisualisation.ItemSpacingHorizontal = 172
        Me.optSelfVisualisation.ItemSpacingVertical = 5
        Me.optSelfVisualisation.Location = New System.Drawing.Point(280, 32)
        Me.optSelfVisualisation.Name = "optSelfVisualisation"
        Me.optSelfVisualisation.Size = New System.Drawing.Size(227, 18)
        Me.optSelfVisualisation.TabIndex = 3
        Me.optSelfVisualisation.Text = "0"
        Me.optSelfVisualisation.TextIndentation = 2
        Me.optSelfVisualisation.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optSelfEdition
        '
        Appearance117.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance117.ForeColor = System.Drawing.Color.Transparent
        Appearance117.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optSelfEdition.Appearance = Appearance117
        Me.optSelfEdition.BackColor = System.Drawing.Color.Transparent
        Me.optSelfEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSelfEdition.CheckedIndex = 0
        ValueListItem32.DataValue = "0"
        ValueListItem32.DisplayText = ""
        ValueListItem33.DataValue = "1"
        ValueListItem33.DisplayText = ""
        ValueListItem34.DataValue = "2"
        ValueListItem34.DisplayText = ""
        Me.optSelfEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem32, ValueListItem33, ValueListItem34})
        Me.optSelfEdition.ItemSpacingHorizontal = 71
        Me.optSelfEdition.ItemSpacingVertical = 5
        Me.optSelfEdition.Location = New System.Drawing.Point(280, 80)
        Me.optSelfEdition.Name = "optSelfEdition"
        Me.optSelfEdition.Size = New System.Drawing.Size(227, 18)
        Me.optSelfEdition.TabIndex = 2
        Me.optSelfEdition.Text = "0"
        Me.optSelfEdition.TextIndentation = 2
        UltraToolTipInfo22.ToolTipText = "Editions relatives aux passages au Self."
        Me.ToolTip.SetUltraToolTip(Me.optSelfEdition, UltraToolTipInfo22)
        Me.optSelfEdition.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optSelfHistorique
        '
        Appearance118.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance118.ForeColor = System.Drawing.Color.Transparent
        Appearance118.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optSelfHistorique.Appearance = Appearance118
        Me.optSelfHistorique.BackColor = System.Drawing.Color.Transparent
        Me.optSelfHistorique.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSelfHistorique.CheckedIndex = 0
        ValueListItem35.DataValue = "0"
        ValueListItem35.DisplayText = ""
        ValueListItem36.DataValue = "1"
        ValueListItem36.DisplayText = ""
        ValueListItem37.DataValue = "2"
        ValueListItem37.DisplayText = ""
        Me.optSelfHistorique.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem35, ValueListItem36, ValueListItem37})
        Me.optSelfHistorique.ItemSpacingHorizontal = 71
        Me.optSelfHistorique.ItemSpacingVertical = 5
        Me.optSelfHistorique.Location = New System.Drawing.Point(280, 56)
        Me.optSelfHistorique.Name = "optSelfHistorique"
        Me.optSelfHistorique.Size = New System.Drawing.Size(227, 18)
        Me.optSelfHistorique.TabIndex = 1
        Me.optSelfHistorique.Text = "0"
        Me.optSelfHistorique.TextIndentation = 2
        UltraToolTipInfo23.ToolTipText = "Historique des passages au Self."
        Me.ToolTip.SetUltraToolTip(Me.optSelfHistorique, UltraToolTipInfo23)
        Me.optSelfHistorique.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'UltraLabel1
        '
        Appearance119.ForeColor = System.Drawing.Color.Black
        Appearance119.TextHAlignAsString = "Left"
        Appearance119.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance119
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(8, 127)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(241, 18)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Self - Configuration des plages horaires"
        '
        'optSelf
        '
        Appearance120.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance120.ForeColor = System.Drawing.Color.Transparent
        Appearance120.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optSelf.Appearance = Appearance120
        Me.optSelf.BackColor = System.Drawing.Color.Transparent
        Me.optSelf.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSelf.CheckedIndex = 2
        ValueListItem38.DataValue = "0"
        ValueListItem38.DisplayText = ""
        ValueListItem39.DataValue = "1"
        ValueListItem39.DisplayText = ""
        ValueListItem40.DataValue = "2"
        ValueListItem40.DisplayText = ""
        Me.optSelf.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem38, ValueListItem39, ValueListItem40})
        Me.optSelf.ItemSpacingHorizontal = 71
        Me.optSelf.ItemSpacingVertical = 5
        Me.optSelf.Location = New System.Drawing.Point(643, 19)
        Me.optSelf.Name = "optSelf"
        Me.optSelf.Size = New System.Drawing.Size(23, 55)
        Me.optSelf.TabIndex = 5
        Me.optSelf.Text = "2"
        Me.optSelf.TextIndentation = 2
        Me.optSelf.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.optSelf.Visible = False
        '
        'lblTitreSelfConfiguration
        '
        Appearance121.ForeColor = System.Drawing.Color.Black
        Appearance121.TextHAlignAsString = "Left"
        Appearance121.TextVAlignAsString = "Middle"
        Me.lblTitreSelfConfiguration.Appearance = Appearance121
        Me.lblTitreSelfConfiguration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreSelfConfiguration.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreSelfConfiguration.Location = New System.Drawing.Point(8, 103)
        Me.lblTitreSelfConfiguration.Name = "lblTitreSelfConfiguration"
        Me.lblTitreSelfConfiguration.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreSelfConfiguration.TabIndex = 0
        Me.lblTitreSelfConfiguration.Text = "Self - Configuration"
        '
        'lblTitreSelfExploitation
        '
        Appearance122.ForeColor = System.Drawing.Color.Black
        Appearance122.TextHAlignAsString = "Left"
        Appearance122.TextVAlignAsString = "Middle"
        Me.lblTitreSelfExploitation.Appearance = Appearance122
        Me.lblTitreSelfExploitation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreSelfExploitation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreSelfExploitation.Location = New System.Drawing.Point(8, 228)
        Me.lblTitreSelfExploitation.Name = "lblTitreSelfExploitation"
        Me.lblTitreSelfExploitation.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreSelfExploitation.TabIndex = 0
        Me.lblTitreSelfExploitation.Text = "Self Exploitation"
        '
        'lblTitreSelfEncaissement
        '
        Appearance123.ForeColor = System.Drawing.Color.Black
        Appearance123.TextHAlignAsString = "Left"
        Appearance123.TextVAlignAsString = "Middle"
        Me.lblTitreSelfEncaissement.Appearance = Appearance123
        Me.lblTitreSelfEncaissement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreSelfEncaissement.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreSelfEncaissement.Location = New System.Drawing.Point(8, 32)
        Me.lblTitreSelfEncaissement.Name = "lblTitreSelfEncaissement"
        Me.lblTitreSelfEncaissement.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreSelfEncaissement.TabIndex = 0
        Me.lblTitreSelfEncaissement.Text = "Self - Visualisation"
        '
        'lblTitreSelfEdition
        '
        Appearance124.ForeColor = System.Drawing.Color.Black
        Appearance124.TextHAlignAsString = "Left"
        Appearance124.TextVAlignAsString = "Middle"
        Me.lblTitreSelfEdition.Appearance = Appearance124
        Me.lblTitreSelfEdition.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreSelfEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreSelfEdition.Location = New System.Drawing.Point(8, 80)
        Me.lblTitreSelfEdition.Name = "lblTitreSelfEdition"
        Me.lblTitreSelfEdition.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreSelfEdition.TabIndex = 0
        Me.lblTitreSelfEdition.Text = "Self - Edition"
        '
        'lblTitreSelfHistorique
        '
        Appearance125.ForeColor = System.Drawing.Color.Black
        Appearance125.TextHAlignAsString = "Left"
        Appearance125.TextVAlignAsString = "Middle"
        Me.lblTitreSelfHistorique.Appearance = Appearance125
        Me.lblTitreSelfHistorique.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreSelfHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreSelfHistorique.Location = New System.Drawing.Point(8, 56)
        Me.lblTitreSelfHistorique.Name = "lblTitreSelfHistorique"
        Me.lblTitreSelfHistorique.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreSelfHistorique.TabIndex = 0
        Me.lblTitreSelfHistorique.Text = "Self - Historique"
        '
        'lblTitreSelf
        '
        Appearance83.ForeColor = System.Drawing.Color.Black
        Appearance83.TextHAlignAsString = "Left"
        Appearance83.TextVAlignAsString = "Middle"
        Me.lblTitreSelf.Appearance = Appearance83
        Me.lblTitreSelf.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreSelf.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreSelf.Location = New System.Drawing.Point(577, 15)
        Me.lblTitreSelf.Name = "lblTitreSelf"
        Me.lblTitreSelf.Size = New System.Drawing.Size(70, 67)
        Me.lblTitreSelf.TabIndex = 0
        Me.lblTitreSelf.Text = "Self (non visible - Acces total)"
        Me.lblTitreSelf.Visible = False
        '
        'tabPageAide
        '
        Me.tabPageAide.Controls.Add(Me.lblTitreAccesType2Aides)
        Me.tabPageAide.Controls.Add(Me.lblTitreAccesType1Aides)
        Me.tabPageAide.Controls.Add(Me.lblTitreAccesType0Aides)
        Me.tabPageAide.Controls.Add(Me.optAideConfiguration)
        Me.tabPageAide.Controls.Add(Me.optAideEdition)
        Me.tabPageAide.Controls.Add(Me.optAideHistorique)
        Me.tabPageAide.Controls.Add(Me.optAideVisualisation)
        Me.tabPageAide.Controls.Add(Me.lblTitreAideConfiguration)
        Me.tabPageAide.Controls.Add(Me.lblTitreAideEdition)
        Me.tabPageAide.Controls.Add(Me.lblTitreAideHistorique)
        Me.tabPageAide.Controls.Add(Me.lblTitreAideVisualisation)
        Me.tabPageAide.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageAide.Name = "tabPageAide"
        Me.tabPageAide.Size = New System.Drawing.Size(803, 272)
        '
        'lblTitreAccesType2Aides
        '
        Appearance84.ForeColor = System.Drawing.Color.Black
        Appearance84.TextHAlignAsString = "Left"
        Appearance84.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType2Aides.Appearance = Appearance84
        Me.lblTitreAccesType2Aides.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType2Aides.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType2Aides.Location = New System.Drawing.Point(450, 8)
        Me.lblTitreAccesType2Aides.Name = "lblTitreAccesType2Aides"
        Me.lblTitreAccesType2Aides.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType2Aides.TabIndex = 0
        Me.lblTitreAccesType2Aides.Text = "Acces Total"
        '
        'lblTitreAccesType1Aides
        '
        Appearance85.ForeColor = System.Drawing.Color.Black
        Appearance85.TextHAlignAsString = "Left"
        Appearance85.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType1Aides.Appearance = Appearance85
        Me.lblTitreAccesType1Aides.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType1Aides.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType1Aides.Location = New System.Drawing.Point(344, 8)
        Me.lblTitreAccesType1Aides.Name = "lblTitreAccesType1Aides"
        Me.lblTitreAccesType1Aides.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType1Aides.TabIndex = 0
        Me.lblTitreAccesType1Aides.Text = "Lecture Seule"
        '
        'lblTitreAccesType0Aides
        '
        Appearance86.ForeColor = System.Drawing.Color.Black
        Appearance86.TextHAlignAsString = "Left"
        Appearance86.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType0Aides.Appearance = Appearance86
        Me.lblTitreAccesType0Aides.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType0Aides.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType0Aides.Location = New System.Drawing.Point(248, 8)
        Me.lblTitreAccesType0Aides.Name = "lblTitreAccesType0Aides"
        Me.lblTitreAccesType0Aides.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType0Aides.TabIndex = 0
        Me.lblTitreAccesType0Aides.Text = "Aucun Acces"
        '
        'optAideConfiguration
        '
        Appearance94.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance94.ForeColor = System.Drawing.Color.Transparent
        Appearance94.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optAideConfiguration.Appearance = Appearance94
        Me.optAideConfiguration.BackColor = System.Drawing.Color.Transparent
        Me.optAideConfiguration.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAideConfiguration.CheckedIndex = 0
        ValueListItem6.DataValue = "0"
        ValueListItem6.DisplayText = ""
        ValueListItem7.DataValue = "1"
        ValueListItem7.DisplayText = ""
        ValueListItem8.DataValue = "2"
        ValueListItem8.DisplayText = ""
        Me.optAideConfiguration.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7, ValueListItem8})
        Me.optAideConfiguration.ItemSpacingHorizontal = 71
        Me.optAideConfiguration.ItemSpacingVertical = 5
        Me.optAideConfiguration.Location = New System.Drawing.Point(280, 104)
        Me.optAideConfiguration.Name = "optAideConfiguration"
        Me.optAideConfiguration.Size = New System.Drawing.Size(224, 18)
        Me.optAideConfiguration.TabIndex = 4
        Me.optAideConfiguration.Text = "0"
        Me.optAideConfiguration.TextIndentation = 2
        Me.optAideConfiguration.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optAideEdition
        '
        Appearance87.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance87.ForeColor = System.Drawing.Color.Transparent
        Appearance87.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optAideEdition.Appearance = Appearance87
        Me.optAideEdition.BackColor = System.Drawing.Color.Transparent
        Me.optAideEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAideEdition.CheckedIndex = 0
        ValueListItem9.DataValue = "0"
        ValueListItem9.DisplayText = ""
        ValueListItem10.DataValue = "1"
        ValueListItem10.DisplayText = ""
        ValueListItem11.DataValue = "2"
        ValueListItem11.DisplayText = ""
        Me.optAideEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem9, ValueListItem10, ValueListItem11})
        Me.optAideEdition.ItemSpacingHorizontal = 71
        Me.optAideEdition.ItemSpacingVertical = 5
        Me.optAideEdition.Location = New System.Drawing.Point(280, 80)
        Me.optAideEdition.Name = "optAideEdition"
        Me.optAideEdition.Size = New System.Drawing.Size(224, 18)
        Me.optAideEdition.TabIndex = 3
        Me.optAideEdition.Text = "0"
        Me.optAideEdition.TextIndentation = 2
        Me.optAideEdition.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optAideHistorique
        '
        Appearance88.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance88.ForeColor = System.Drawing.Color.Transparent
        Appearance88.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optAideHistorique.Appearance = Appearance88
        Me.optAideHistorique.BackColor = System.Drawing.Color.Transparent
        Me.optAideHistorique.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAideHistorique.CheckedIndex = 0
        ValueListItem12.DataValue = "0"
        ValueListItem12.DisplayText = ""
        ValueListItem13.DataValue = "1"
        ValueListItem13.DisplayText = ""
        ValueListItem14.DataValue = "2"
        ValueListItem14.DisplayText = ""
        Me.optAideHistorique.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem12, ValueListItem13, ValueListItem14})
        Me.optAideHistorique.ItemSpacingHorizontal = 71
        Me.optAideHistorique.ItemSpacingVertical = 5
        Me.optAideHistorique.Location = New System.Drawing.Point(280, 56)
        Me.optAideHistorique.Name = "optAideHistorique"
        Me.optAideHistorique.Size = New System.Drawing.Size(224, 18)
        Me.optAideHistorique.TabIndex = 2
        Me.optAideHistorique.Text = "0"
        Me.optAideHistorique.TextIndentation = 2
        Me.optAideHistorique.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optAideVisualisation
        '
        Appearance89.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance89.ForeColor = System.Drawing.Color.Transparent
        Appearance89.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optAideVisualisation.Appearance = Appearance89
        Me.optAideVisualisation.BackColor = System.Drawing.Color.Transparent
        Me.optAideVisualisation.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAideVisualisation.CheckedIndex = 1
        ValueListItem15.DataValue = "0"
        ValueListItem15.DisplayText = ""
        ValueListItem16.DataValue = "2"
        ValueListItem16.DisplayText = ""
        Me.optAideVisualisation.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem15, ValueListItem16})
        Me.optAideVisualisation.ItemSpacingHorizontal = 172
        Me.optAideVisualisation.ItemSpacingVertical = 5
        Me.optAideVisualisation.Location = New System.Drawing.Point(280, 32)
        Me.optAideVisualisation.Name = "optAideVisualisation"
        Me.optAideVisualisation.Size = New System.Drawing.Size(224, 18)
        Me.optAideVisualisation.TabIndex = 1
        Me.optAideVisualisation.Text = "2"
        Me.optAideVisualisation.TextIndentation = 2
        Me.optAideVisualisation.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblTitreAideConfiguration
        '
        Appearance90.ForeColor = System.Drawing.Color.Black
        Appearance90.TextHAlignAsString = "Left"
        Appearance90.TextVAlignAsString = "Middle"
        Me.lblTitreAideConfiguration.Appearance = Appearance90
        Me.lblTitreAideConfiguration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAideConfiguration.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAideConfiguration.Location = New System.Drawing.Point(8, 104)
        Me.lblTitreAideConfiguration.Name = "lblTitreAideConfiguration"
        Me.lblTitreAideConfiguration.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreAideConfiguration.TabIndex = 0
        Me.lblTitreAideConfiguration.Text = "Aides - Configuration"
        '
        'lblTitreAideEdition
        '
        Appearance91.ForeColor = System.Drawing.Color.Black
        Appearance91.TextHAlignAsString = "Left"
        Appearance91.TextVAlignAsString = "Middle"
        Me.lblTitreAideEdition.Appearance = Appearance91
        Me.lblTitreAideEdition.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAideEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAideEdition.Location = New System.Drawing.Point(8, 80)
        Me.lblTitreAideEdition.Name = "lblTitreAideEdition"
        Me.lblTitreAideEdition.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreAideEdition.TabIndex = 0
        Me.lblTitreAideEdition.Text = "Aides - Edition"
        '
        'lblTitreAideHistorique
        '
        Appearance92.ForeColor = System.Drawing.Color.Black
        Appearance92.TextHAlignAsString = "Left"
        Appearance92.TextVAlignAsString = "Middle"
        Me.lblTitreAideHistorique.Appearance = Appearance92
        Me.lblTitreAideHistorique.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAideHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAideHistorique.Location = New System.Drawing.Point(8, 56)
        Me.lblTitreAideHistorique.Name = "lblTitreAideHistorique"
        Me.lblTitreAideHistorique.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreAideHistorique.TabIndex = 0
        Me.lblTitreAideHistorique.Text = "Aides - Historique"
        '
        'lblTitreAideVisualisation
        '
        Appearance93.ForeColor = System.Drawing.Color.Black
        Appearance93.TextHAlignAsString = "Left"
        Appearance93.TextVAlignAsString = "Middle"
        Me.lblTitreAideVisualisation.Appearance = Appearance93
        Me.lblTitreAideVisualisation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAideVisualisation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAideVisualisation.Location = New System.Drawing.Point(8, 32)
        Me.lblTitreAideVisualisation.Name = "lblTitreAideVisualisation"
        Me.lblTitreAideVisualisation.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreAideVisualisation.TabIndex = 0
        Me.lblTitreAideVisualisation.Text = "Aides - Visualisation"
        '
        'tabPageReservation
        '
        Me.tabPageReservation.Controls.Add(Me.lblTitreAccesType2Reservation)
        Me.tabPageReservation.Controls.Add(Me.lblTitreAccesType1Reservation)
        Me.tabPageReservation.Controls.Add(Me.lblTitreAccesType0Reservation)
        Me.tabPageReservation.Controls.Add(Me.optReservationConfiguration)
        Me.tabPageReservation.Controls.Add(Me.optReservationEdition)
        Me.tabPageReservation.Controls.Add(Me.optReservationHistorique)
        Me.tabPageReservation.Controls.Add(Me.optReservationVisualisation)
        Me.tabPageReservation.Controls.Add(Me.lblTitreReservationConfiguration)
        Me.tabPageReservation.Controls.Add(Me.lblTitreReservationEdition)
        Me.tabPageReservation.Controls.Add(Me.lblTitreReservationHistorique)
    End Sub

End Class
