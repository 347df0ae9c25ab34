Imports VELRELIA.Data
Imports VELRELIA.Data.Tables
Imports VELRELIA.Forms
Imports VELRELIA.Forms.FormTS
Imports VELRELIA.Ressources
Imports VELRELIA.Ressources.Global


Partial Public Class frmUser
    Inherits FormTS

#Region " Code généré par le Concepteur Windows Form "

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Dim appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim valueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim valueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim valueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim valueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim valueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim valueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim valueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem19 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem20 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim valueListItem21 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem22 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem23 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim valueListItem24 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem25 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem26 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim valueListItem28 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem29 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim valueListItem30 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem31 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem32 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim valueListItem33 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem34 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem35 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim valueListItem36 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem37 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim valueListItem38 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance

        Me.tabPageReservation.Controls.Add(Me.lblTitreReservationVisualisation)
        Me.tabPageReservation.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageReservation.Name = "tabPageReservation"
        Me.tabPageReservation.Size = New System.Drawing.Size(803, 272)
        appearance29.ForeColor = System.Drawing.Color.Black
        appearance29.TextHAlignAsString = "Left"
        appearance29.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType2Reservation.Appearance = appearance29
        Me.lblTitreAccesType2Reservation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType2Reservation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType2Reservation.Location = New System.Drawing.Point(450, 8)
        Me.lblTitreAccesType2Reservation.Name = "lblTitreAccesType2Reservation"
        Me.lblTitreAccesType2Reservation.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType2Reservation.TabIndex = 0
        Me.lblTitreAccesType2Reservation.Text = "Acces Total"
        appearance28.ForeColor = System.Drawing.Color.Black
        appearance28.TextHAlignAsString = "Left"
        appearance28.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType1Reservation.Appearance = appearance28
        Me.lblTitreAccesType1Reservation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType1Reservation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType1Reservation.Location = New System.Drawing.Point(344, 8)
        Me.lblTitreAccesType1Reservation.Name = "lblTitreAccesType1Reservation"
        Me.lblTitreAccesType1Reservation.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType1Reservation.TabIndex = 0
        Me.lblTitreAccesType1Reservation.Text = "Lecture Seule"
        appearance27.ForeColor = System.Drawing.Color.Black
        appearance27.TextHAlignAsString = "Left"
        appearance27.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType0Reservation.Appearance = appearance27
        Me.lblTitreAccesType0Reservation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType0Reservation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType0Reservation.Location = New System.Drawing.Point(248, 8)
        Me.lblTitreAccesType0Reservation.Name = "lblTitreAccesType0Reservation"
        Me.lblTitreAccesType0Reservation.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType0Reservation.TabIndex = 0
        Me.lblTitreAccesType0Reservation.Text = "Aucun Acces"
        appearance26.BackColorDisabled = System.Drawing.Color.Transparent
        appearance26.ForeColor = System.Drawing.Color.Transparent
        appearance26.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optReservationConfiguration.Appearance = appearance26
        Me.optReservationConfiguration.BackColor = System.Drawing.Color.Transparent
        Me.optReservationConfiguration.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optReservationConfiguration.CheckedIndex = 0
        valueListItem1.DataValue = "0"
        valueListItem1.DisplayText = ""
        valueListItem2.DataValue = "1"
        valueListItem2.DisplayText = ""
        valueListItem3.DataValue = "2"
        valueListItem3.DisplayText = ""
        Me.optReservationConfiguration.Items.AddRange(New Infragistics.Win.ValueListItem() {valueListItem1, valueListItem2, valueListItem3})
        Me.optReservationConfiguration.ItemSpacingHorizontal = 71
        Me.optReservationConfiguration.ItemSpacingVertical = 5
        Me.optReservationConfiguration.Location = New System.Drawing.Point(280, 104)
        Me.optReservationConfiguration.Name = "optReservationConfiguration"
        Me.optReservationConfiguration.Size = New System.Drawing.Size(224, 18)
        Me.optReservationConfiguration.TabIndex = 4
        Me.optReservationConfiguration.Text = "0"
        Me.optReservationConfiguration.TextIndentation = 2
        Me.optReservationConfiguration.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        appearance25.BackColorDisabled = System.Drawing.Color.Transparent
        appearance25.ForeColor = System.Drawing.Color.Transparent
        appearance25.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optReservationEdition.Appearance = appearance25
        Me.optReservationEdition.BackColor = System.Drawing.Color.Transparent
        Me.optReservationEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optReservationEdition.CheckedIndex = 0
        valueListItem4.DataValue = "0"
        valueListItem4.DisplayText = ""
        valueListItem5.DataValue = "1"
        valueListItem5.DisplayText = ""
        valueListItem6.DataValue = "2"
        valueListItem6.DisplayText = ""
        Me.optReservationEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {valueListItem4, valueListItem5, valueListItem6})
        Me.optReservationEdition.ItemSpacingHorizontal = 71
        Me.optReservationEdition.ItemSpacingVertical = 5
        Me.optReservationEdition.Location = New System.Drawing.Point(280, 80)
        Me.optReservationEdition.Name = "optReservationEdition"
        Me.optReservationEdition.Size = New System.Drawing.Size(224, 18)
        Me.optReservationEdition.TabIndex = 3
        Me.optReservationEdition.Text = "0"
        Me.optReservationEdition.TextIndentation = 2
        Me.optReservationEdition.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        appearance24.BackColorDisabled = System.Drawing.Color.Transparent
        appearance24.ForeColor = System.Drawing.Color.Transparent
        appearance24.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optReservationHistorique.Appearance = appearance24
        Me.optReservationHistorique.BackColor = System.Drawing.Color.Transparent
        Me.optReservationHistorique.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optReservationHistorique.CheckedIndex = 0
        valueListItem7.DataValue = "0"
        valueListItem7.DisplayText = ""
        valueListItem8.DataValue = "1"
        valueListItem8.DisplayText = ""
        valueListItem9.DataValue = "2"
        valueListItem9.DisplayText = ""
        Me.optReservationHistorique.Items.AddRange(New Infragistics.Win.ValueListItem() {valueListItem7, valueListItem8, valueListItem9})
        Me.optReservationHistorique.ItemSpacingHorizontal = 71
        Me.optReservationHistorique.ItemSpacingVertical = 5
        Me.optReservationHistorique.Location = New System.Drawing.Point(280, 56)
        Me.optReservationHistorique.Name = "optReservationHistorique"
        Me.optReservationHistorique.Size = New System.Drawing.Size(224, 18)
        Me.optReservationHistorique.TabIndex = 2
        Me.optReservationHistorique.Text = "0"
        Me.optReservationHistorique.TextIndentation = 2
        Me.optReservationHistorique.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        appearance23.BackColorDisabled = System.Drawing.Color.Transparent
        appearance23.ForeColor = System.Drawing.Color.Transparent
        appearance23.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optReservationVisualisation.Appearance = appearance23
        Me.optReservationVisualisation.BackColor = System.Drawing.Color.Transparent
        Me.optReservationVisualisation.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optReservationVisualisation.CheckedIndex = 1
        valueListItem10.DataValue = "0"
        valueListItem10.DisplayText = ""
        valueListItem11.DataValue = "2"
        valueListItem11.DisplayText = ""
        Me.optReservationVisualisation.Items.AddRange(New Infragistics.Win.ValueListItem() {valueListItem10, valueListItem11})
        Me.optReservationVisualisation.ItemSpacingHorizontal = 172
        Me.optReservationVisualisation.ItemSpacingVertical = 5
        Me.optReservationVisualisation.Location = New System.Drawing.Point(280, 32)
        Me.optReservationVisualisation.Name = "optReservationVisualisation"
        Me.optReservationVisualisation.Size = New System.Drawing.Size(224, 18)
        Me.optReservationVisualisation.TabIndex = 1
        Me.optReservationVisualisation.Text = "2"
        Me.optReservationVisualisation.TextIndentation = 2
        Me.optReservationVisualisation.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        appearance22.ForeColor = System.Drawing.Color.Black
        appearance22.TextHAlignAsString = "Left"
        appearance22.TextVAlignAsString = "Middle"
        Me.lblTitreReservationConfiguration.Appearance = appearance22
        Me.lblTitreReservationConfiguration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreReservationConfiguration.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreReservationConfiguration.Location = New System.Drawing.Point(8, 104)
        Me.lblTitreReservationConfiguration.Name = "lblTitreReservationConfiguration"
        Me.lblTitreReservationConfiguration.Size = New System.Drawing.Size(199, 18)
        Me.lblTitreReservationConfiguration.TabIndex = 0
        Me.lblTitreReservationConfiguration.Text = "Réservation - Configuration"
        appearance32.ForeColor = System.Drawing.Color.Black
        appearance32.TextHAlignAsString = "Left"
        appearance32.TextVAlignAsString = "Middle"
        Me.lblTitreReservationEdition.Appearance = appearance32
        Me.lblTitreReservationEdition.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreReservationEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreReservationEdition.Location = New System.Drawing.Point(8, 80)
        Me.lblTitreReservationEdition.Name = "lblTitreReservationEdition"
        Me.lblTitreReservationEdition.Size = New System.Drawing.Size(182, 18)
        Me.lblTitreReservationEdition.TabIndex = 0
        Me.lblTitreReservationEdition.Text = "Réservation - Edition"
        appearance31.ForeColor = System.Drawing.Color.Black
        appearance31.TextHAlignAsString = "Left"
        appearance31.TextVAlignAsString = "Middle"
        Me.lblTitreReservationHistorique.Appearance = appearance31
        Me.lblTitreReservationHistorique.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreReservationHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreReservationHistorique.Location = New System.Drawing.Point(8, 56)
        Me.lblTitreReservationHistorique.Name = "lblTitreReservationHistorique"
        Me.lblTitreReservationHistorique.Size = New System.Drawing.Size(199, 18)
        Me.lblTitreReservationHistorique.TabIndex = 0
        Me.lblTitreReservationHistorique.Text = "Réservation - Historique"
        appearance30.ForeColor = System.Drawing.Color.Black
        appearance30.TextHAlignAsString = "Left"
        appearance30.TextVAlignAsString = "Middle"
        Me.lblTitreReservationVisualisation.Appearance = appearance30
        Me.lblTitreReservationVisualisation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreReservationVisualisation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreReservationVisualisation.Location = New System.Drawing.Point(8, 32)
        Me.lblTitreReservationVisualisation.Name = "lblTitreReservationVisualisation"
        Me.lblTitreReservationVisualisation.Size = New System.Drawing.Size(214, 18)
        Me.lblTitreReservationVisualisation.TabIndex = 0
        Me.lblTitreReservationVisualisation.Text = "Réservation - Visualisation"
        '
        'tabPageCafeteria
        '
        Me.tabPageCafeteria.Controls.Add(Me.lblTitreAccesType2Cafeteria)
        Me.tabPageCafeteria.Controls.Add(Me.lblTitreAccesType1Cafeteria)
        Me.tabPageCafeteria.Controls.Add(Me.lblTitreAccesType0Cafeteria)
        Me.tabPageCafeteria.Controls.Add(Me.optCafeteriaPlageHoraire)
        Me.tabPageCafeteria.Controls.Add(Me.optCafeteriaConfiguration)
        Me.tabPageCafeteria.Controls.Add(Me.optCafeteriaEncaissement)
        Me.tabPageCafeteria.Controls.Add(Me.optCafeteriaEdition)
        Me.tabPageCafeteria.Controls.Add(Me.optCafeteriaHistorique)
        Me.tabPageCafeteria.Controls.Add(Me.UltraLabel2)
        Me.tabPageCafeteria.Controls.Add(Me.optCafeteriaVisualisation)
        Me.tabPageCafeteria.Controls.Add(Me.lblTitreCafeteriaConfiguration)
        Me.tabPageCafeteria.Controls.Add(Me.lblTitreCafeteriaEncaissement)
        Me.tabPageCafeteria.Controls.Add(Me.lblTitreCafeteriaEdition)
        Me.tabPageCafeteria.Controls.Add(Me.lblTitreCafeteriaHistorique)
        Me.tabPageCafeteria.Controls.Add(Me.lblTitreCafeteria)
        Me.tabPageCafeteria.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCafeteria.Name = "tabPageCafeteria"
        Me.tabPageCafeteria.Size = New System.Drawing.Size(803, 272)
        appearance21.ForeColor = System.Drawing.Color.Black
        appearance21.TextHAlignAsString = "Left"
        appearance21.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType2Cafeteria.Appearance = appearance21
        Me.lblTitreAccesType2Cafeteria.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType2Cafeteria.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType2Cafeteria.Location = New System.Drawing.Point(450, 8)
        Me.lblTitreAccesType2Cafeteria.Name = "lblTitreAccesType2Cafeteria"
        Me.lblTitreAccesType2Cafeteria.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType2Cafeteria.TabIndex = 0
        Me.lblTitreAccesType2Cafeteria.Text = "Acces Total"
        appearance3.ForeColor = System.Drawing.Color.Black
        appearance3.TextHAlignAsString = "Left"
        appearance3.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType1Cafeteria.Appearance = appearance3
        Me.lblTitreAccesType1Cafeteria.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType1Cafeteria.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType1Cafeteria.Location = New System.Drawing.Point(344, 8)
        Me.lblTitreAccesType1Cafeteria.Name = "lblTitreAccesType1Cafeteria"
        Me.lblTitreAccesType1Cafeteria.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType1Cafeteria.TabIndex = 0
        Me.lblTitreAccesType1Cafeteria.Text = "Lecture Seule"
        appearance2.ForeColor = System.Drawing.Color.Black
        appearance2.TextHAlignAsString = "Left"
        appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType0Cafeteria.Appearance = appearance2
        Me.lblTitreAccesType0Cafeteria.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType0Cafeteria.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType0Cafeteria.Location = New System.Drawing.Point(248, 8)
        Me.lblTitreAccesType0Cafeteria.Name = "lblTitreAccesType0Cafeteria"
        Me.lblTitreAccesType0Cafeteria.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType0Cafeteria.TabIndex = 0
        Me.lblTitreAccesType0Cafeteria.Text = "Aucun Acces"
        appearance6.BackColorDisabled = System.Drawing.Color.Transparent
        appearance6.ForeColor = System.Drawing.Color.Transparent
        appearance6.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optCafeteriaPlageHoraire.Appearance = appearance6
        Me.optCafeteriaPlageHoraire.BackColor = System.Drawing.Color.Transparent
        Me.optCafeteriaPlageHoraire.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCafeteriaPlageHoraire.CheckedIndex = 0
        valueListItem12.DataValue = "0"
        valueListItem12.DisplayText = ""
        valueListItem13.DataValue = "1"
        valueListItem13.DisplayText = ""
        valueListItem14.DataValue = "2"
        valueListItem14.DisplayText = ""
        Me.optCafeteriaPlageHoraire.Items.AddRange(New Infragistics.Win.ValueListItem() {valueListItem12, valueListItem13, valueListItem14})
        Me.optCafeteriaPlageHoraire.ItemSpacingHorizontal = 71
        Me.optCafeteriaPlageHoraire.ItemSpacingVertical = 5
        Me.optCafeteriaPlageHoraire.Location = New System.Drawing.Point(280, 152)
        Me.optCafeteriaPlageHoraire.Name = "optCafeteriaPlageHoraire"
        Me.optCafeteriaPlageHoraire.Size = New System.Drawing.Size(227, 18)
        Me.optCafeteriaPlageHoraire.TabIndex = 5
        Me.optCafeteriaPlageHoraire.Text = "0"
        Me.optCafeteriaPlageHoraire.TextIndentation = 2
        Me.optCafeteriaPlageHoraire.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        appearance20.BackColorDisabled = System.Drawing.Color.Transparent
        appearance20.ForeColor = System.Drawing.Color.Transparent
        appearance20.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optCafeteriaConfiguration.Appearance = appearance20
        Me.optCafeteriaConfiguration.BackColor = System.Drawing.Color.Transparent
        Me.optCafeteriaConfiguration.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCafeteriaConfiguration.CheckedIndex = 0
        valueListItem15.DataValue = "0"
        valueListItem15.DisplayText = ""
        valueListItem16.DataValue = "1"
        valueListItem16.DisplayText = ""
        valueListItem17.DataValue = "2"
        valueListItem17.DisplayText = ""
        Me.optCafeteriaConfiguration.Items.AddRange(New Infragistics.Win.ValueListItem() {valueListItem15, valueListItem16, valueListItem17})
        Me.optCafeteriaConfiguration.ItemSpacingHorizontal = 71
        Me.optCafeteriaConfiguration.ItemSpacingVertical = 5
        Me.optCafeteriaConfiguration.Location = New System.Drawing.Point(280, 128)
        Me.optCafeteriaConfiguration.Name = "optCafeteriaConfiguration"
        Me.optCafeteriaConfiguration.Size = New System.Drawing.Size(227, 18)
        Me.optCafeteriaConfiguration.TabIndex = 5
        Me.optCafeteriaConfiguration.Text = "0"
        Me.optCafeteriaConfiguration.TextIndentation = 2
        Me.optCafeteriaConfiguration.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        appearance19.BackColorDisabled = System.Drawing.Color.Transparent
        appearance19.ForeColor = System.Drawing.Color.Transparent
        appearance19.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optCafeteriaEncaissement.Appearance = appearance19
        Me.optCafeteriaEncaissement.BackColor = System.Drawing.Color.Transparent
        Me.optCafeteriaEncaissement.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCafeteriaEncaissement.CheckedIndex = 0
        valueListItem18.DataValue = "0"
        valueListItem18.DisplayText = ""
        valueListItem19.DataValue = "1"
        valueListItem19.DisplayText = ""
        valueListItem20.DataValue = "2"
        valueListItem20.DisplayText = ""
        Me.optCafeteriaEncaissement.Items.AddRange(New Infragistics.Win.ValueListItem() {valueListItem18, valueListItem19, valueListItem20})
        Me.optCafeteriaEncaissement.ItemSpacingHorizontal = 71
        Me.optCafeteriaEncaissement.ItemSpacingVertical = 5
        Me.optCafeteriaEncaissement.Location = New System.Drawing.Point(280, 104)
        Me.optCafeteriaEncaissement.Name = "optCafeteriaEncaissement"
        Me.optCafeteriaEncaissement.Size = New System.Drawing.Size(227, 18)
        Me.optCafeteriaEncaissement.TabIndex = 4
        Me.optCafeteriaEncaissement.Text = "0"
        Me.optCafeteriaEncaissement.TextIndentation = 2
        Me.optCafeteriaEncaissement.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        appearance18.BackColorDisabled = System.Drawing.Color.Transparent
        appearance18.ForeColor = System.Drawing.Color.Transparent
        appearance18.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optCafeteriaEdition.Appearance = appearance18
        Me.optCafeteriaEdition.BackColor = System.Drawing.Color.Transparent
        Me.optCafeteriaEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCafeteriaEdition.CheckedIndex = 0
        valueListItem21.DataValue = "0"
        valueListItem21.DisplayText = ""
        valueListItem22.DataValue = "1"
        valueListItem22.DisplayText = ""
        valueListItem23.DataValue = "2"
        valueListItem23.DisplayText = ""
        Me.optCafeteriaEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {valueListItem21, valueListItem22, valueListItem23})
        Me.optCafeteriaEdition.ItemSpacingHorizontal = 71
        Me.optCafeteriaEdition.ItemSpacingVertical = 5
        Me.optCafeteriaEdition.Location = New System.Drawing.Point(280, 80)
        Me.optCafeteriaEdition.Name = "optCafeteriaEdition"
        Me.optCafeteriaEdition.Size = New System.Drawing.Size(227, 18)
        Me.optCafeteriaEdition.TabIndex = 3
        Me.optCafeteriaEdition.Text = "0"
        Me.optCafeteriaEdition.TextIndentation = 2
        Me.optCafeteriaEdition.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        appearance17.BackColorDisabled = System.Drawing.Color.Transparent
        appearance17.ForeColor = System.Drawing.Color.Transparent
        appearance17.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optCafeteriaHistorique.Appearance = appearance17
        Me.optCafeteriaHistorique.BackColor = System.Drawing.Color.Transparent
        Me.optCafeteriaHistorique.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCafeteriaHistorique.CheckedIndex = 0
        valueListItem24.DataValue = "0"
        valueListItem24.DisplayText = ""
        valueListItem25.DataValue = "1"
        valueListItem25.DisplayText = ""
        valueListItem26.DataValue = "2"
        valueListItem26.DisplayText = ""
        Me.optCafeteriaHistorique.Items.AddRange(New Infragistics.Win.ValueListItem() {valueListItem24, valueListItem25, valueListItem26})
        Me.optCafeteriaHistorique.ItemSpacingHorizontal = 71
        Me.optCafeteriaHistorique.ItemSpacingVertical = 5
        Me.optCafeteriaHistorique.Location = New System.Drawing.Point(280, 56)
        Me.optCafeteriaHistorique.Name = "optCafeteriaHistorique"
        Me.optCafeteriaHistorique.Size = New System.Drawing.Size(227, 18)
        Me.optCafeteriaHistorique.TabIndex = 2
        Me.optCafeteriaHistorique.Text = "0"
        Me.optCafeteriaHistorique.TextIndentation = 2
        Me.optCafeteriaHistorique.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        appearance16.ForeColor = System.Drawing.Color.Black
        appearance16.TextHAlignAsString = "Left"
        appearance16.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = appearance16
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(8, 152)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(266, 18)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Cafétéria - Configuration des plages horaires"
        appearance15.BackColorDisabled = System.Drawing.Color.Transparent
        appearance15.ForeColor = System.Drawing.Color.Transparent
        appearance15.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optCafeteriaVisualisation.Appearance = appearance15
        Me.optCafeteriaVisualisation.BackColor = System.Drawing.Color.Transparent
        Me.optCafeteriaVisualisation.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCafeteriaVisualisation.CheckedIndex = 1
        valueListItem28.DataValue = "0"
        valueListItem28.DisplayText = ""
        valueListItem29.DataValue = "2"
        valueListItem29.DisplayText = ""
        Me.optCafeteriaVisualisation.Items.AddRange(New Infragistics.Win.ValueListItem() {valueListItem28, valueListItem29})
        Me.optCafeteriaVisualisation.ItemSpacingHorizontal = 172
        Me.optCafeteriaVisualisation.ItemSpacingVertical = 5
        Me.optCafeteriaVisualisation.Location = New System.Drawing.Point(280, 32)
        Me.optCafeteriaVisualisation.Name = "optCafeteriaVisualisation"
        Me.optCafeteriaVisualisation.Size = New System.Drawing.Size(227, 18)
        Me.optCafeteriaVisualisation.TabIndex = 1
        Me.optCafeteriaVisualisation.Text = "2"
        Me.optCafeteriaVisualisation.TextIndentation = 2
        Me.optCafeteriaVisualisation.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        appearance14.ForeColor = System.Drawing.Color.Black
        appearance14.TextHAlignAsString = "Left"
        appearance14.TextVAlignAsString = "Middle"
        Me.lblTitreCafeteriaConfiguration.Appearance = appearance14
        Me.lblTitreCafeteriaConfiguration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCafeteriaConfiguration.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCafeteriaConfiguration.Location = New System.Drawing.Point(8, 128)
        Me.lblTitreCafeteriaConfiguration.Name = "lblTitreCafeteriaConfiguration"
        Me.lblTitreCafeteriaConfiguration.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreCafeteriaConfiguration.TabIndex = 0
        Me.lblTitreCafeteriaConfiguration.Text = "Cafétéria - Configuration"
        appearance4.ForeColor = System.Drawing.Color.Black
        appearance4.TextHAlignAsString = "Left"
        appearance4.TextVAlignAsString = "Middle"
        Me.lblTitreCafeteriaEncaissement.Appearance = appearance4
        Me.lblTitreCafeteriaEncaissement.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCafeteriaEncaissement.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCafeteriaEncaissement.Location = New System.Drawing.Point(8, 104)
        Me.lblTitreCafeteriaEncaissement.Name = "lblTitreCafeteriaEncaissement"
        Me.lblTitreCafeteriaEncaissement.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreCafeteriaEncaissement.TabIndex = 0
        Me.lblTitreCafeteriaEncaissement.Text = "Cafétéria - Encaissement"
        appearance5.ForeColor = System.Drawing.Color.Black
        appearance5.TextHAlignAsString = "Left"
        appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreCafeteriaEdition.Appearance = appearance5
        Me.lblTitreCafeteriaEdition.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCafeteriaEdition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCafeteriaEdition.Location = New System.Drawing.Point(8, 80)
        Me.lblTitreCafeteriaEdition.Name = "lblTitreCafeteriaEdition"
        Me.lblTitreCafeteriaEdition.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreCafeteriaEdition.TabIndex = 0
        Me.lblTitreCafeteriaEdition.Text = "Cafétéria - Edition"
        appearance7.ForeColor = System.Drawing.Color.Black
        appearance7.TextHAlignAsString = "Left"
        appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreCafeteriaHistorique.Appearance = appearance7
        Me.lblTitreCafeteriaHistorique.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCafeteriaHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCafeteriaHistorique.Location = New System.Drawing.Point(8, 56)
        Me.lblTitreCafeteriaHistorique.Name = "lblTitreCafeteriaHistorique"
        Me.lblTitreCafeteriaHistorique.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreCafeteriaHistorique.TabIndex = 0
        Me.lblTitreCafeteriaHistorique.Text = "Cafétéria - Historique"
        appearance1.ForeColor = System.Drawing.Color.Black
        appearance1.TextHAlignAsString = "Left"
        appearance1.TextVAlignAsString = "Middle"
        Me.lblTitreCafeteria.Appearance = appearance1
        Me.lblTitreCafeteria.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCafeteria.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCafeteria.Location = New System.Drawing.Point(8, 32)
        Me.lblTitreCafeteria.Name = "lblTitreCafeteria"
        Me.lblTitreCafeteria.Size = New System.Drawing.Size(152, 18)
        Me.lblTitreCafeteria.TabIndex = 0
        Me.lblTitreCafeteria.Text = "Cafétéria - Visualisation"
        '
        'tabPageRetard
        '
        Me.tabPageRetard.Controls.Add(Me.lblTitreAccesType2Retard)
        Me.tabPageRetard.Controls.Add(Me.lblTitreAccesType1Retard)
        Me.tabPageRetard.Controls.Add(Me.lblTitreAccesType0Retard)
        Me.tabPageRetard.Controls.Add(Me.optRetardConfiguration)
        Me.tabPageRetard.Controls.Add(Me.optRetardEdition)
        Me.tabPageRetard.Controls.Add(Me.optRetardHistorique)
        Me.tabPageRetard.Controls.Add(Me.optRetardVisualisation)
        Me.tabPageRetard.Controls.Add(Me.lblTitreRetardConfiguration)
        Me.tabPageRetard.Controls.Add(Me.lblTitreRetardEdition)
        Me.tabPageRetard.Controls.Add(Me.lblTitreRetardHistorique)
        Me.tabPageRetard.Controls.Add(Me.lblTitreRetard)
        Me.tabPageRetard.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageRetard.Name = "tabPageRetard"
        Me.tabPageRetard.Size = New System.Drawing.Size(803, 272)
        appearance13.ForeColor = System.Drawing.Color.Black
        appearance13.TextHAlignAsString = "Left"
        appearance13.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType2Retard.Appearance = appearance13
        Me.lblTitreAccesType2Retard.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType2Retard.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType2Retard.Location = New System.Drawing.Point(450, 8)
        Me.lblTitreAccesType2Retard.Name = "lblTitreAccesType2Retard"
        Me.lblTitreAccesType2Retard.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType2Retard.TabIndex = 0
        Me.lblTitreAccesType2Retard.Text = "Acces Total"
        appearance12.ForeColor = System.Drawing.Color.Black
        appearance12.TextHAlignAsString = "Left"
        appearance12.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType1Retard.Appearance = appearance12
        Me.lblTitreAccesType1Retard.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType1Retard.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType1Retard.Location = New System.Drawing.Point(344, 8)
        Me.lblTitreAccesType1Retard.Name = "lblTitreAccesType1Retard"
        Me.lblTitreAccesType1Retard.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType1Retard.TabIndex = 0
        Me.lblTitreAccesType1Retard.Text = "Lecture Seule"
        appearance9.ForeColor = System.Drawing.Color.Black
        appearance9.TextHAlignAsString = "Left"
        appearance9.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType0Retard.Appearance = appearance9
        Me.lblTitreAccesType0Retard.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType0Retard.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType0Retard.Location = New System.Drawing.Point(248, 8)
        Me.lblTitreAccesType0Retard.Name = "lblTitreAccesType0Retard"
        Me.lblTitreAccesType0Retard.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType0Retard.TabIndex = 0
        Me.lblTitreAccesType0Retard.Text = "Aucun Acces"
        appearance11.BackColorDisabled = System.Drawing.Color.Transparent
        appearance11.ForeColor = System.Drawing.Color.Transparent
        appearance11.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optRetardConfiguration.Appearance = appearance11
        Me.optRetardConfiguration.BackColor = System.Drawing.Color.Transparent
        Me.optRetardConfiguration.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optRetardConfiguration.CheckedIndex = 0
        valueListItem30.DataValue = "0"
        valueListItem30.DisplayText = ""
        valueListItem31.DataValue = "1"
        valueListItem31.DisplayText = ""
        valueListItem32.DataValue = "2"
        valueListItem32.DisplayText = ""
        Me.optRetardConfiguration.Items.AddRange(New Infragistics.Win.ValueListItem() {valueListItem30, valueListItem31, valueListItem32})
        Me.optRetardConfiguration.ItemSpacingHorizontal = 71
        Me.optRetardConfiguration.ItemSpacingVertical = 5
        Me.optRetardConfiguration.Location = New System.Drawing.Point(280, 104)
        Me.optRetardConfiguration.Name = "optRetardConfiguration"
        Me.optRetardConfiguration.Size = New System.Drawing.Size(227, 18)
        Me.optRetardConfiguration.TabIndex = 4
        Me.optRetardConfiguration.Text = "0"
        Me.optRetardConfiguration.TextIndentation = 2
        Me.optRetardConfiguration.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        appearance10.BackColorDisabled = System.Drawing.Color.Transparent
        appearance10.ForeColor = System.Drawing.Color.Transparent
        appearance10.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optRetardEdition.Appearance = appearance10
        Me.optRetardEdition.BackColor = System.Drawing.Color.Transparent
        Me.optRetardEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optRetardEdition.CheckedIndex = 0
        valueListItem33.DataValue = "0"
        valueListItem33.DisplayText = ""
        valueListItem34.DataValue = "1"
        valueListItem34.DisplayText = ""
        valueListItem35.DataValue = "2"
        valueListItem35.DisplayText = ""
        Me.optRetardEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {valueListItem33, valueListItem34, valueListItem35})
        Me.optRetardEdition.ItemSpacingHorizontal = 71
        Me.optRetardEdition.ItemSpacingVertical = 5
        Me.optRetardEdition.Location = New System.Drawing.Point(280, 80)
        Me.optRetardEdition.Name = "optRetardEdition"
        Me.optRetardEdition.Size = New System.Drawing.Size(227, 18)
        Me.optRetardEdition.TabIndex = 3
        Me.optRetardEdition.Text = "0"
        Me.optRetardEdition.TextIndentation = 2
        Me.optRetardEdition.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        appearance8.BackColorDisabled = System.Drawing.Color.Transparent
        appearance8.ForeColor = System.Drawing.Color.Transparent
        appearance8.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optRetardHistorique.Appearance = appearance8
        Me.optRetardHistorique.BackColor = System.Drawing.Color.Transparent
        Me.optRetardHistorique.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optRetardHistorique.CheckedIndex = 0
        valueListItem36.DataValue = "0"
        valueListItem36.DisplayText = ""
        valueListItem37.DataValue = "1"
        valueListItem37.DisplayText = ""
        valueListItem38.DataValue = "2"
        valueListItem38.DisplayText = ""
        Me.optRetardHistorique.Items.AddRange(New Infragistics.Win.ValueListItem() {valueListItem36, valueListItem37, valueListItem38})
        Me.optRetardHistorique.ItemSpacingHorizontal = 71
        Me.optRetardHistorique.ItemSpacingVertical = 5
        Me.optRetardHistorique.Location = New System.Drawing.Point(280, 56)
        Me.optRetardHistorique.Name = "optRetardHistorique"
        Me.optRetardHistorique.Size = New System.Drawing.Size(227, 18)
        Me.optRetardHistorique.TabIndex = 2
        Me.optRetardHistorique.Text = "0"
        Me.optRetardHistorique.TextIndentation = 2
        Me.optRetardHistorique.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        appearance33.BackColorDisabled = System.Drawing.Color.Transparent
        appearance33.ForeColor = System.Drawing.Color.Transparent
        appearance33.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optRetardVisualisation.Appearance = appearance33
    End Sub

#End Region

End Class
