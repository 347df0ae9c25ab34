Imports VELRELIA.Forms
Imports VELRELIA.Data


Partial Public Class frmUser
    Inherits FormTS

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()

        '
        'optGestClefHistorique
        '
        Dim ValueListItem26 As New Infragistics.Win.ValueListItem
        Dim ValueListItem27 As New Infragistics.Win.ValueListItem
        Dim ValueListItem28 As New Infragistics.Win.ValueListItem
        ValueListItem26.DataValue = "0"
        ValueListItem26.DisplayText = ""
        ValueListItem27.DataValue = "1"
        ValueListItem27.DisplayText = ""
        ValueListItem28.DataValue = "2"
        ValueListItem28.DisplayText = ""
        optGestClefHistorique.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem26, ValueListItem27, ValueListItem28})
        Me.optGestClefHistorique.ItemSpacingHorizontal = 71
        Me.optGestClefHistorique.ItemSpacingVertical = 5
        Me.optGestClefHistorique.Location = New System.Drawing.Point(280, 80)
        Me.optGestClefHistorique.Name = "optGestClefHistorique"
        Me.optGestClefHistorique.Size = New System.Drawing.Size(224, 18)
        Me.optGestClefHistorique.TabIndex = 3
        Me.optGestClefHistorique.Text = "0"
        Me.optGestClefHistorique.TextIndentation = 2
        Me.optGestClefHistorique.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'optGestClefEdition
        '
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance12.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance12.ForeColor = System.Drawing.Color.Transparent
        Appearance12.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optGestClefEdition.Appearance = Appearance12
        Me.optGestClefEdition.BackColor = System.Drawing.Color.Transparent
        Me.optGestClefEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Dim ValueListItem23 As New Infragistics.Win.ValueListItem
        Dim ValueListItem24 As New Infragistics.Win.ValueListItem
        Dim ValueListItem25 As New Infragistics.Win.ValueListItem
        Me.optGestClefEdition.CheckedIndex = 0
        ValueListItem23.DataValue = "0"
        ValueListItem23.DisplayText = ""
        ValueListItem24.DataValue = "1"
        ValueListItem24.DisplayText = ""
        ValueListItem25.DataValue = "2"
        ValueListItem25.DisplayText = ""
        Me.optGestClefEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem23, ValueListItem24, ValueListItem25})
        Me.optGestClefEdition.ItemSpacingHorizontal = 71
        Me.optGestClefEdition.ItemSpacingVertical = 5
        Me.optGestClefEdition.Location = New System.Drawing.Point(280, 56)
        Me.optGestClefEdition.Name = "optGestClefEdition"
        Me.optGestClefEdition.Size = New System.Drawing.Size(224, 18)
        Me.optGestClefEdition.TabIndex = 2
        Me.optGestClefEdition.Text = "0"
        Me.optGestClefEdition.TextIndentation = 2
        Me.optGestClefEdition.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'optGestClefVisualisation
        '
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance9.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance9.ForeColor = System.Drawing.Color.Transparent
        Appearance9.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optGestClefVisualisation.Appearance = Appearance9
        Me.optGestClefVisualisation.BackColor = System.Drawing.Color.Transparent
        Me.optGestClefVisualisation.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Dim ValueListItem6 As New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As New Infragistics.Win.ValueListItem
        Me.optGestClefVisualisation.CheckedIndex = 1
        ValueListItem6.DataValue = "0"
        ValueListItem6.DisplayText = ""
        ValueListItem7.DataValue = "2"
        ValueListItem7.DisplayText = ""
        Me.optGestClefVisualisation.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7})
        Me.optGestClefVisualisation.ItemSpacingHorizontal = 172
        Me.optGestClefVisualisation.ItemSpacingVertical = 5
        Me.optGestClefVisualisation.Location = New System.Drawing.Point(280, 32)
        Me.optGestClefVisualisation.Name = "optGestClefVisualisation"
        Me.optGestClefVisualisation.Size = New System.Drawing.Size(224, 18)
        Me.optGestClefVisualisation.TabIndex = 1
        Me.optGestClefVisualisation.Text = "2"
        Me.optGestClefVisualisation.TextIndentation = 2
        Me.optGestClefVisualisation.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'lblTitreGestClefConfiguration
        '
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreGestClefConfiguration.Appearance = Appearance5
        Me.lblTitreGestClefConfiguration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGestClefConfiguration.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGestClefConfiguration.Location = New System.Drawing.Point(8, 104)
        Me.lblTitreGestClefConfiguration.Name = "lblTitreGestClefConfiguration"
        Me.lblTitreGestClefConfiguration.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreGestClefConfiguration.TabIndex = 0
        Me.lblTitreGestClefConfiguration.Text = "GestClef - Configuration"
        '
        'lblTitreGestClefHistorique
        '
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblTitreGestClefHistorique.Appearance = Appearance6
        Me.lblTitreGestClefHistorique.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGestClefHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGestClefHistorique.Location = New System.Drawing.Point(8, 80)
        Me.lblTitreGestClefHistorique.Name = "lblTitreGestClefHistorique"
        Me.lblTitreGestClefHistorique.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreGestClefHistorique.TabIndex = 0
        Me.lblTitreGestClefHistorique.Text = "GestClef - Historique"
        '
        'lblTitreGestClefEdition
        '
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreGestClefEdition.Appearance = Appearance7
        Me.lblTitreGestClefEdition.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGestClefEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGestClefEdition.Location = New System.Drawing.Point(8, 56)
        Me.lblTitreGestClefEdition.Name = "lblTitreGestClefEdition"
        Me.lblTitreGestClefEdition.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreGestClefEdition.TabIndex = 0
        Me.lblTitreGestClefEdition.Text = "GestClef - Edition"
        '
        'lblTitreGestClefVisualisation
        '
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblTitreGestClefVisualisation.Appearance = Appearance8
        Me.lblTitreGestClefVisualisation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGestClefVisualisation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGestClefVisualisation.Location = New System.Drawing.Point(8, 32)
        Me.lblTitreGestClefVisualisation.Name = "lblTitreGestClefVisualisation"
        Me.lblTitreGestClefVisualisation.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreGestClefVisualisation.TabIndex = 0
        Me.lblTitreGestClefVisualisation.Text = "GestClef - Visualisation"
        '
        'tabPageComptabilite
        '
        Me.tabPageComptabilite.Controls.Add(Me.optPaiementSepare)
        Me.tabPageComptabilite.Controls.Add(Me.optReaffectation)
        Me.tabPageComptabilite.Controls.Add(Me.lblTitrePaiementSepare)
        Me.tabPageComptabilite.Controls.Add(Me.lblTitreReaffectation)
        Me.tabPageComptabilite.Controls.Add(Me.lblTitreAccesType2Comptabilite)
        Me.tabPageComptabilite.Controls.Add(Me.lblTitreAccesType1Comptabilite)
        Me.tabPageComptabilite.Controls.Add(Me.lblTitreAccesType0Comptabilite)
        Me.tabPageComptabilite.Controls.Add(Me.optFacturation)
        Me.tabPageComptabilite.Controls.Add(Me.optTransfert)
        Me.tabPageComptabilite.Controls.Add(Me.optRemboursement)
        Me.tabPageComptabilite.Controls.Add(Me.optPrelevement)
        Me.tabPageComptabilite.Controls.Add(Me.optEncaissement)
        Me.tabPageComptabilite.Controls.Add(Me.optComptabiliteConfiguration)
        Me.tabPageComptabilite.Controls.Add(Me.optComptabiliteEdition)
        Me.tabPageComptabilite.Controls.Add(Me.optComptabiliteVisualisation)
        Me.tabPageComptabilite.Controls.Add(Me.lblTitreFacturation)
        Me.tabPageComptabilite.Controls.Add(Me.lblTitreTransfert)
        Me.tabPageComptabilite.Controls.Add(Me.lblTitreRemboursement)
        Me.tabPageComptabilite.Controls.Add(Me.lblTitrePrelevement)
        Me.tabPageComptabilite.Controls.Add(Me.lblTitreEncaissement)
        Me.tabPageComptabilite.Controls.Add(Me.lblTitreComptabiliteConfiguration)
        Me.tabPageComptabilite.Controls.Add(Me.lblTitreComptabiliteEdition)
        Me.tabPageComptabilite.Controls.Add(Me.lblTitreComptabilite)
        Me.tabPageComptabilite.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageComptabilite.Name = "tabPageComptabilite"
        Me.tabPageComptabilite.Size = New System.Drawing.Size(803, 272)
        '
        'optPaiementSepare
        '
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance32.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance32.ForeColor = System.Drawing.Color.Transparent
        Appearance32.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optPaiementSepare.Appearance = Appearance32
        Me.optPaiementSepare.BackColor = System.Drawing.Color.Transparent
        Me.optPaiementSepare.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Dim ValueListItem17 As New Infragistics.Win.ValueListItem
        Dim ValueListItem18 As New Infragistics.Win.ValueListItem
        Dim ValueListItem19 As New Infragistics.Win.ValueListItem
        Me.optPaiementSepare.CheckedIndex = 0
        ValueListItem17.DataValue = "0"
        ValueListItem17.DisplayText = ""
        ValueListItem18.DataValue = "1"
        ValueListItem18.DisplayText = ""
        ValueListItem19.DataValue = "2"
        ValueListItem19.DisplayText = ""
        Me.optPaiementSepare.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem17, ValueListItem18, ValueListItem19})
        Me.optPaiementSepare.ItemSpacingHorizontal = 71
        Me.optPaiementSepare.ItemSpacingVertical = 5
        Me.optPaiementSepare.Location = New System.Drawing.Point(280, 248)
        Me.optPaiementSepare.Name = "optPaiementSepare"
        Me.optPaiementSepare.Size = New System.Drawing.Size(230, 18)
        Me.optPaiementSepare.TabIndex = 29
        Me.optPaiementSepare.Text = "0"
        Me.optPaiementSepare.TextIndentation = 2
        Me.optPaiementSepare.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'optReaffectation
        '
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance13.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance13.ForeColor = System.Drawing.Color.Transparent
        Appearance13.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optReaffectation.Appearance = Appearance13
        Me.optReaffectation.BackColor = System.Drawing.Color.Transparent
        Me.optReaffectation.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Dim ValueListItem14 As New Infragistics.Win.ValueListItem
        Dim ValueListItem15 As New Infragistics.Win.ValueListItem
        Dim ValueListItem16 As New Infragistics.Win.ValueListItem
        Me.optReaffectation.CheckedIndex = 0
        ValueListItem14.DataValue = "0"
        ValueListItem14.DisplayText = ""
        ValueListItem15.DataValue = "1"
        ValueListItem15.DisplayText = ""
        ValueListItem16.DataValue = "2"
        ValueListItem16.DisplayText = ""
        Me.optReaffectation.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem14, ValueListItem15, ValueListItem16})
        Me.optReaffectation.ItemSpacingHorizontal = 71
        Me.optReaffectation.ItemSpacingVertical = 5
        Me.optReaffectation.Location = New System.Drawing.Point(280, 224)
        Me.optReaffectation.Name = "optReaffectation"
        Me.optReaffectation.Size = New System.Drawing.Size(230, 18)
        Me.optReaffectation.TabIndex = 10
        Me.optReaffectation.Text = "0"
        Me.optReaffectation.TextIndentation = 2
        Me.optReaffectation.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'lblTitrePaiementSepare
        '
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance33.ForeColor = System.Drawing.Color.Black
        Appearance33.TextHAlignAsString = "Left"
        Appearance33.TextVAlignAsString = "Middle"
        Me.lblTitrePaiementSepare.Appearance = Appearance33
        Me.lblTitrePaiementSepare.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePaiementSepare.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitrePaiementSepare.Location = New System.Drawing.Point(8, 248)
        Me.lblTitrePaiementSepare.Name = "lblTitrePaiementSepare"
        Me.lblTitrePaiementSepare.Size = New System.Drawing.Size(252, 18)
        Me.lblTitrePaiementSepare.TabIndex = 28
        Me.lblTitrePaiementSepare.Text = "Paiement séparé des bourses et primes"
        '
        'lblTitreReaffectation
        '
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance34.ForeColor = System.Drawing.Color.Black
        Appearance34.TextHAlignAsString = "Left"
        Appearance34.TextVAlignAsString = "Middle"
        Me.lblTitreReaffectation.Appearance = Appearance34
        Me.lblTitreReaffectation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreReaffectation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreReaffectation.Location = New System.Drawing.Point(8, 224)
        Me.lblTitreReaffectation.Name = "lblTitreReaffectation"
        Me.lblTitreReaffectation.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreReaffectation.TabIndex = 9
        Me.lblTitreReaffectation.Text = "Réaffectation d'avance"
        '
        'lblTitreAccesType2Comptabilite
        '
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType2Comptabilite.Appearance = Appearance2
        Me.lblTitreAccesType2Comptabilite.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType2Comptabilite.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType2Comptabilite.Location = New System.Drawing.Point(450, 8)
        Me.lblTitreAccesType2Comptabilite.Name = "lblTitreAccesType2Comptabilite"
        Me.lblTitreAccesType2Comptabilite.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType2Comptabilite.TabIndex = 0
        Me.lblTitreAccesType2Comptabilite.Text = "Acces Total"
        '
        'lblTitreAccesType1Comptabilite
        '
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType1Comptabilite.Appearance = Appearance3
        Me.lblTitreAccesType1Comptabilite.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType1Comptabilite.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType1Comptabilite.Location = New System.Drawing.Point(344, 8)
        Me.lblTitreAccesType1Comptabilite.Name = "lblTitreAccesType1Comptabilite"
        Me.lblTitreAccesType1Comptabilite.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType1Comptabilite.TabIndex = 0
        Me.lblTitreAccesType1Comptabilite.Text = "Lecture Seule"
        '
        'lblTitreAccesType0Comptabilite
        '
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType0Comptabilite.Appearance = Appearance4
        Me.lblTitreAccesType0Comptabilite.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType0Comptabilite.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType0Comptabilite.Location = New System.Drawing.Point(248, 8)
        Me.lblTitreAccesType0Comptabilite.Name = "lblTitreAccesType0Comptabilite"
        Me.lblTitreAccesType0Comptabilite.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType0Comptabilite.TabIndex = 0
        Me.lblTitreAccesType0Comptabilite.Text = "Aucun Acces"
        '
        'optFacturation
        '
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance10.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance10.ForeColor = System.Drawing.Color.Transparent
        Appearance10.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optFacturation.Appearance = Appearance10
        Me.optFacturation.BackColor = System.Drawing.Color.Transparent
        Me.optFacturation.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Dim ValueListItem11 As New Infragistics.Win.ValueListItem
        Dim ValueListItem12 As New Infragistics.Win.ValueListItem
        Dim ValueListItem13 As New Infragistics.Win.ValueListItem
        Me.optFacturation.CheckedIndex = 0
        ValueListItem11.DataValue = "0"
        ValueListItem11.DisplayText = ""
        ValueListItem12.DataValue = "1"
        ValueListItem12.DisplayText = ""
        ValueListItem13.DataValue = "2"
        ValueListItem13.DisplayText = ""
        Me.optFacturation.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem11, ValueListItem12, ValueListItem13})
        Me.optFacturation.ItemSpacingHorizontal = 71
        Me.optFacturation.ItemSpacingVertical = 5
        Me.optFacturation.Location = New System.Drawing.Point(280, 200)
        Me.optFacturation.Name = "optFacturation"
        Me.optFacturation.Size = New System.Drawing.Size(230, 18)
        Me.optFacturation.TabIndex = 8
        Me.optFacturation.Text = "0"
        Me.optFacturation.TextIndentation = 2
        Me.optFacturation.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'optTransfert
        '
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance15.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance15.ForeColor = System.Drawing.Color.Transparent
        Appearance15.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optTransfert.Appearance = Appearance15
        Me.optTransfert.BackColor = System.Drawing.Color.Transparent
        Me.optTransfert.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Dim ValueListItem35 As New Infragistics.Win.ValueListItem
        Dim ValueListItem36 As New Infragistics.Win.ValueListItem
        Dim ValueListItem37 As New Infragistics.Win.ValueListItem
        Me.optTransfert.CheckedIndex = 0
        ValueListItem35.DataValue = "0"
        ValueListItem35.DisplayText = ""
        ValueListItem36.DataValue = "1"
        ValueListItem36.DisplayText = ""
        ValueListItem37.DataValue = "2"
        ValueListItem37.DisplayText = ""
        Me.optTransfert.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem35, ValueListItem36, ValueListItem37})
        Me.optTransfert.ItemSpacingHorizontal = 71
        Me.optTransfert.ItemSpacingVertical = 5
        Me.optTransfert.Location = New System.Drawing.Point(280, 176)
        Me.optTransfert.Name = "optTransfert"
        Me.optTransfert.Size = New System.Drawing.Size(230, 18)
        Me.optTransfert.TabIndex = 7
        Me.optTransfert.Text = "0"
        Me.optTransfert.TextIndentation = 2
        Me.optTransfert.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'optRemboursement
        '
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance16.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance16.ForeColor = System.Drawing.Color.Transparent
        Appearance16.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optRemboursement.Appearance = Appearance16
        Me.optRemboursement.BackColor = System.Drawing.Color.Transparent
        Me.optRemboursement.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Dim ValueListItem20 As New Infragistics.Win.ValueListItem
        Dim ValueListItem21 As New Infragistics.Win.ValueListItem
        Dim ValueListItem22 As New Infragistics.Win.ValueListItem
        Me.optRemboursement.CheckedIndex = 0
        ValueListItem20.DataValue = "0"
        ValueListItem20.DisplayText = ""
        ValueListItem21.DataValue = "1"
        ValueListItem21.DisplayText = ""
        ValueListItem22.DataValue = "2"
        ValueListItem22.DisplayText = ""
        Me.optRemboursement.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem20, ValueListItem21, ValueListItem22})
        Me.optRemboursement.ItemSpacingHorizontal = 71
        Me.optRemboursement.ItemSpacingVertical = 5
        Me.optRemboursement.Location = New System.Drawing.Point(280, 152)
        Me.optRemboursement.Name = "optRemboursement"
        Me.optRemboursement.Size = New System.Drawing.Size(230, 18)
        Me.optRemboursement.TabIndex = 6
        Me.optRemboursement.Text = "0"
        Me.optRemboursement.TextIndentation = 2
        Me.optRemboursement.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'optPrelevement
        '
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance17.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance17.ForeColor = System.Drawing.Color.Transparent
        Appearance17.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optPrelevement.Appearance = Appearance17
        Me.optPrelevement.BackColor = System.Drawing.Color.Transparent
        Me.optPrelevement.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Dim ValueListItem29 As New Infragistics.Win.ValueListItem
        Dim ValueListItem30 As New Infragistics.Win.ValueListItem
        Dim ValueListItem31 As New Infragistics.Win.ValueListItem
        Me.optPrelevement.CheckedIndex = 0
        ValueListItem29.DataValue = "0"
        ValueListItem29.DisplayText = ""
        ValueListItem30.DataValue = "1"
        ValueListItem30.DisplayText = ""
        ValueListItem31.DataValue = "2"
        ValueListItem31.DisplayText = ""
        Me.optPrelevement.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem29, ValueListItem30, ValueListItem31})
        Me.optPrelevement.ItemSpacingHorizontal = 71
        Me.optPrelevement.ItemSpacingVertical = 5
        Me.optPrelevement.Location = New System.Drawing.Point(280, 128)
        Me.optPrelevement.Name = "optPrelevement"
        Me.optPrelevement.Size = New System.Drawing.Size(230, 18)
        Me.optPrelevement.TabIndex = 5
        Me.optPrelevement.Text = "0"
        Me.optPrelevement.TextIndentation = 2
        Me.optPrelevement.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'optEncaissement
        '
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance18.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance18.ForeColor = System.Drawing.Color.Transparent
        Appearance18.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optEncaissement.Appearance = Appearance18
        Me.optEncaissement.BackColor = System.Drawing.Color.Transparent
        Me.optEncaissement.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Dim ValueListItem5 As New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As New Infragistics.Win.ValueListItem
        Dim ValueListItem9 As New Infragistics.Win.ValueListItem
        Me.optEncaissement.CheckedIndex = 0
        ValueListItem5.DataValue = "0"
        ValueListItem5.DisplayText = ""
        ValueListItem8.DataValue = "1"
        ValueListItem8.DisplayText = ""
        ValueListItem9.DataValue = "2"
        ValueListItem9.DisplayText = ""
        Me.optEncaissement.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem8, ValueListItem9})
        Me.optEncaissement.ItemSpacingHorizontal = 71
        Me.optEncaissement.ItemSpacingVertical = 5
        Me.optEncaissement.Location = New System.Drawing.Point(280, 104)
        Me.optEncaissement.Name = "optEncaissement"
        Me.optEncaissement.Size = New System.Drawing.Size(230, 18)
        Me.optEncaissement.TabIndex = 4
        Me.optEncaissement.Text = "0"
        Me.optEncaissement.TextIndentation = 2
        Me.optEncaissement.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'optComptabiliteConfiguration
        '
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance14.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance14.ForeColor = System.Drawing.Color.Transparent
        Appearance14.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optComptabiliteConfiguration.Appearance = Appearance14
        Me.optComptabiliteConfiguration.BackColor = System.Drawing.Color.Transparent
        Me.optComptabiliteConfiguration.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Dim ValueListItem2 As New Infragistics.Win.ValueListItem
        Dim ValueListItem10 As New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As New Infragistics.Win.ValueListItem
        Me.optComptabiliteConfiguration.CheckedIndex = 0
        ValueListItem2.DataValue = "0"
        ValueListItem2.DisplayText = ""
        ValueListItem10.DataValue = "1"
        ValueListItem10.DisplayText = ""
        ValueListItem3.DataValue = "2"
        ValueListItem3.DisplayText = ""
        Me.optComptabiliteConfiguration.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem2, ValueListItem10, ValueListItem3})
        Me.optComptabiliteConfiguration.ItemSpacingHorizontal = 71
        Me.optComptabiliteConfiguration.ItemSpacingVertical = 5
        Me.optComptabiliteConfiguration.Location = New System.Drawing.Point(280, 80)
        Me.optComptabiliteConfiguration.Name = "optComptabiliteConfiguration"
        Me.optComptabiliteConfiguration.Size = New System.Drawing.Size(230, 18)
        Me.optComptabiliteConfiguration.TabIndex = 3
        Me.optComptabiliteConfiguration.Text = "0"
        Me.optComptabiliteConfiguration.TextIndentation = 2
        Me.optComptabiliteConfiguration.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'optComptabiliteEdition
        '
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance11.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance11.ForeColor = System.Drawing.Color.Transparent
        Appearance11.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optComptabiliteEdition.Appearance = Appearance11
        Me.optComptabiliteEdition.BackColor = System.Drawing.Color.Transparent
        Me.optComptabiliteEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Dim ValueListItem32 As New Infragistics.Win.ValueListItem
        Dim ValueListItem33 As New Infragistics.Win.ValueListItem
        Dim ValueListItem34 As New Infragistics.Win.ValueListItem
        Me.optComptabiliteEdition.CheckedIndex = 0
        ValueListItem32.DataValue = "0"
        ValueListItem32.DisplayText = ""
        ValueListItem33.DataValue = "1"
        ValueListItem33.DisplayText = ""
        ValueListItem34.DataValue = "2"
        ValueListItem34.DisplayText = ""
        Me.optComptabiliteEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem32, ValueListItem33, ValueListItem34})
        Me.optComptabiliteEdition.ItemSpacingHorizontal = 71
        Me.optComptabiliteEdition.ItemSpacingVertical = 5
        Me.optComptabiliteEdition.Location = New System.Drawing.Point(280, 56)
        Me.optComptabiliteEdition.Name = "optComptabiliteEdition"
        Me.optComptabiliteEdition.Size = New System.Drawing.Size(230, 18)
        Me.optComptabiliteEdition.TabIndex = 2
        Me.optComptabiliteEdition.Text = "0"
        Me.optComptabiliteEdition.TextIndentation = 2
        Me.optComptabiliteEdition.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'optComptabiliteVisualisation
        '
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance1.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance1.ForeColor = System.Drawing.Color.Transparent
        Appearance1.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optComptabiliteVisualisation.Appearance = Appearance1
        Me.optComptabiliteVisualisation.BackColor = System.Drawing.Color.Transparent
        Me.optComptabiliteVisualisation.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Dim ValueListItem1 As New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As New Infragistics.Win.ValueListItem
        Me.optComptabiliteVisualisation.CheckedIndex = 0
        ValueListItem1.DataValue = "0"
        ValueListItem1.DisplayText = ""
        ValueListItem4.DataValue = "2"
        ValueListItem4.DisplayText = ""
        Me.optComptabiliteVisualisation.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem4})
        Me.optComptabiliteVisualisation.ItemSpacingHorizontal = 172
        Me.optComptabiliteVisualisation.ItemSpacingVertical = 5
        Me.optComptabiliteVisualisation.Location = New System.Drawing.Point(280, 32)
        Me.optComptabiliteVisualisation.Name = "optComptabiliteVisualisation"
        Me.optComptabiliteVisualisation.Size = New System.Drawing.Size(230, 18)
        Me.optComptabiliteVisualisation.TabIndex = 1
        Me.optComptabiliteVisualisation.Text = "0"
        Me.optComptabiliteVisualisation.TextIndentation = 2
        Me.optComptabiliteVisualisation.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'lblTitreFacturation
        '
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance39.ForeColor = System.Drawing.Color.Black
        Appearance39.TextHAlignAsString = "Left"
        Appearance39.TextVAlignAsString = "Middle"
        Me.lblTitreFacturation.Appearance = Appearance39
        Me.lblTitreFacturation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreFacturation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreFacturation.Location = New System.Drawing.Point(8, 200)
        Me.lblTitreFacturation.Name = "lblTitreFacturation"
        Me.lblTitreFacturation.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreFacturation.TabIndex = 0
        Me.lblTitreFacturation.Text = "Facturation"
        '
        'lblTitreTransfert
        '
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance40.ForeColor = System.Drawing.Color.Black
        Appearance40.TextHAlignAsString = "Left"
        Appearance40.TextVAlignAsString = "Middle"
        Me.lblTitreTransfert.Appearance = Appearance40
        Me.lblTitreTransfert.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTransfert.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreTransfert.Location = New System.Drawing.Point(8, 176)
        Me.lblTitreTransfert.Name = "lblTitreTransfert"
        Me.lblTitreTransfert.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreTransfert.TabIndex = 0
        Me.lblTitreTransfert.Text = "Transfert"
        '
        'lblTitreRemboursement
        '
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance41.ForeColor = System.Drawing.Color.Black
        Appearance41.TextHAlignAsString = "Left"
        Appearance41.TextVAlignAsString = "Middle"
        Me.lblTitreRemboursement.Appearance = Appearance41
        Me.lblTitreRemboursement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreRemboursement.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRemboursement.Location = New System.Drawing.Point(8, 152)
        Me.lblTitreRemboursement.Name = "lblTitreRemboursement"
        Me.lblTitreRemboursement.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreRemboursement.TabIndex = 0
        Me.lblTitreRemboursement.Text = "Remboursement"
        '
        'lblTitrePrelevement
        '
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance42.ForeColor = System.Drawing.Color.Black
        Appearance42.TextHAlignAsString = "Left"
        Appearance42.TextVAlignAsString = "Middle"
        Me.lblTitrePrelevement.Appearance = Appearance42
        Me.lblTitrePrelevement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePrelevement.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitrePrelevement.Location = New System.Drawing.Point(8, 128)
        Me.lblTitrePrelevement.Name = "lblTitrePrelevement"
        Me.lblTitrePrelevement.Size = New System.Drawing.Size(152, 18)
        Me.lblTitrePrelevement.TabIndex = 0
        Me.lblTitrePrelevement.Text = "Prélèvement"
        '
        'lblTitreEncaissement
        '
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance43.ForeColor = System.Drawing.Color.Black
        Appearance43.TextHAlignAsString = "Left"
        Appearance43.TextVAlignAsString = "Middle"
        Me.lblTitreEncaissement.Appearance = Appearance43
        Me.lblTitreEncaissement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEncaissement.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEncaissement.Location = New System.Drawing.Point(8, 104)
        Me.lblTitreEncaissement.Name = "lblTitreEncaissement"
        Me.lblTitreEncaissement.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreEncaissement.TabIndex = 0
        Me.lblTitreEncaissement.Text = "Encaissement"
        '
        'lblTitreComptabiliteConfiguration
        '
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance44.ForeColor = System.Drawing.Color.Black
        Appearance44.TextHAlignAsString = "Left"
        Appearance44.TextVAlignAsString = "Middle"
        Me.lblTitreComptabiliteConfiguration.Appearance = Appearance44
        Me.lblTitreComptabiliteConfiguration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreComptabiliteConfiguration.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreComptabiliteConfiguration.Location = New System.Drawing.Point(8, 80)
        Me.lblTitreComptabiliteConfiguration.Name = "lblTitreComptabiliteConfiguration"
        Me.lblTitreComptabiliteConfiguration.Size = New System.Drawing.Size(193, 18)
        Me.lblTitreComptabiliteConfiguration.TabIndex = 0
        Me.lblTitreComptabiliteConfiguration.Text = "Comptabilité - Configuration"
        '
        'lblTitreComptabiliteEdition
        '
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance45.ForeColor = System.Drawing.Color.Black
        Appearance45.TextHAlignAsString = "Left"
        Appearance45.TextVAlignAsString = "Middle"
        Me.lblTitreComptabiliteEdition.Appearance = Appearance45
        Me.lblTitreComptabiliteEdition.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreComptabiliteEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreComptabiliteEdition.Location = New System.Drawing.Point(8, 56)
        Me.lblTitreComptabiliteEdition.Name = "lblTitreComptabiliteEdition"
        Me.lblTitreComptabiliteEdition.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreComptabiliteEdition.TabIndex = 0
        Me.lblTitreComptabiliteEdition.Text = "Comptabilité - Edition"
        '
        'lblTitreComptabilite
        '
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance46.ForeColor = System.Drawing.Color.Black
        Appearance46.TextHAlignAsString = "Left"
        Appearance46.TextVAlignAsString = "Middle"
        Me.lblTitreComptabilite.Appearance = Appearance46
        Me.lblTitreComptabilite.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreComptabilite.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreComptabilite.Location = New System.Drawing.Point(8, 32)
        Me.lblTitreComptabilite.Name = "lblTitreComptabilite"
        Me.lblTitreComptabilite.Size = New System.Drawing.Size(193, 18)
        Me.lblTitreComptabilite.TabIndex = 0
        Me.lblTitreComptabilite.Text = "Comptabilité - Visualisation"
        '
        'tabPageELRETRA
        '
        Me.tabPageELRETRA.Controls.Add(Me.lblTitreAccesType2Elretra)
        Me.tabPageELRETRA.Controls.Add(Me.lblTitreAccesType1Elretra)
        Me.tabPageELRETRA.Controls.Add(Me.lblTitreAccesType0Elretra)
        Me.tabPageELRETRA.Controls.Add(Me.optELRETRAContentieux)
        Me.tabPageELRETRA.Controls.Add(Me.optELRETRAMaintenance)
        Me.tabPageELRETRA.Controls.Add(Me.optELRETRAModificationMultiple)
        Me.tabPageELRETRA.Controls.Add(Me.optELRETRAModificationFiche)
        Me.tabPageELRETRA.Controls.Add(Me.optELRETRAConfiguration)
        Me.tabPageELRETRA.Controls.Add(Me.optELRETRAValidationEdition)
        Me.tabPageELRETRA.Controls.Add(Me.optELRETRAEdition)
        Me.tabPageELRETRA.Controls.Add(Me.optELRETRAVisualisation)
        Me.tabPageELRETRA.Controls.Add(Me.lblTitreELRETRAContentieux)
        Me.tabPageELRETRA.Controls.Add(Me.lblTitreELRETRAMaintenance)
        Me.tabPageELRETRA.Controls.Add(Me.lblTitreELRETRAModificationMultiple)
        Me.tabPageELRETRA.Controls.Add(Me.lblTitreELRETRAModificationFiche)
        Me.tabPageELRETRA.Controls.Add(Me.lblTitreELRETRAConfiguration)
        Me.tabPageELRETRA.Controls.Add(Me.lblTitreELRETRAValidationEdition)
        Me.tabPageELRETRA.Controls.Add(Me.lblTitreELRETRAEdition)
        Me.tabPageELRETRA.Controls.Add(Me.lblTitreELRETRA)
        Me.tabPageELRETRA.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageELRETRA.Name = "tabPageELRETRA"
        Me.tabPageELRETRA.Size = New System.Drawing.Size(803, 272)
        '
        'lblTitreAccesType2Elretra
        '
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance20.ForeColor = System.Drawing.Color.Black
        Appearance20.TextHAlignAsString = "Left"
        Appearance20.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType2Elretra.Appearance = Appearance20
        Me.lblTitreAccesType2Elretra.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType2Elretra.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType2Elretra.Location = New System.Drawing.Point(450, 8)
        Me.lblTitreAccesType2Elretra.Name = "lblTitreAccesType2Elretra"
        Me.lblTitreAccesType2Elretra.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType2Elretra.TabIndex = 19
        Me.lblTitreAccesType2Elretra.Text = "Acces Total"
        '
        'lblTitreAccesType1Elretra
        '
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance21.ForeColor = System.Drawing.Color.Black
        Appearance21.TextHAlignAsString = "Left"
        Appearance21.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType1Elretra.Appearance = Appearance21
        Me.lblTitreAccesType1Elretra.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType1Elretra.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType1Elretra.Location = New System.Drawing.Point(344, 8)
        Me.lblTitreAccesType1Elretra.Name = "lblTitreAccesType1Elretra"
        Me.lblTitreAccesType1Elretra.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType1Elretra.TabIndex = 18
        Me.lblTitreAccesType1Elretra.Text = "Lecture Seule"
        '
        'lblTitreAccesType0Elretra
        '
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Appearance22.ForeColor = System.Drawing.Color.Black
        Appearance22.TextHAlignAsString = "Left"
        Appearance22.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType0Elretra.Appearance = Appearance22
        Me.lblTitreAccesType0Elretra.BackColorInternal = System.Drawing.Color.Transparent
    End Sub

End Class
