<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_Edition
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_Edition))
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cmdImprimer = New Infragistics.Win.Misc.UltraButton()
        Me.optEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.grpPeriode = New System.Windows.Forms.GroupBox()
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdFermer = New Infragistics.Win.Misc.UltraButton()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.grpRepasEdition = New System.Windows.Forms.GroupBox()
        Me.EditionUsage = New VELRELIA.ControlsLook.TS_ChkUsage()
        Me.grdService = New VELRELIA.ControlsLook.TS_SelectGrid()
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPeriode.SuspendLayout()
        Me.grpRepasEdition.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdImprimer
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.cmdImprimer.Appearance = Appearance1
        Me.cmdImprimer.Font = New System.Drawing.Font("Verdana", 14.0!)
        Me.cmdImprimer.ImageSize = New System.Drawing.Size(28, 28)
        Me.cmdImprimer.Location = New System.Drawing.Point(856, 76)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(140, 41)
        Me.cmdImprimer.TabIndex = 1
        Me.cmdImprimer.Text = "Imprimer"
        '
        'optEdition
        '
        Appearance9.FontData.Name = "Verdana"
        Appearance9.FontData.SizeInPoints = 14.0!
        Me.optEdition.Appearance = Appearance9
        Me.optEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "synthese"
        ValueListItem1.DisplayText = "Synthèse des consommations"
        ValueListItem2.DataValue = "recappassage"
        ValueListItem2.DisplayText = "Récapitulatif des passages"
        ValueListItem3.DataValue = "coutrevient"
        ValueListItem3.DisplayText = "Coût de revient"
        ValueListItem4.DataValue = "listarticle"
        ValueListItem4.DisplayText = "Liste des articles du jour"
        ValueListItem5.DataValue = "syntheseEncaiss"
        ValueListItem5.DisplayText = "Synthèse des encaissements"
        ValueListItem6.DataValue = "precommande"
        ValueListItem6.DisplayText = "Précommandes"
        ValueListItem7.DataValue = "synthesePrecommande"
        ValueListItem7.DisplayText = "Synthèse des précommandes"
        Me.optEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7})
        Me.optEdition.ItemSpacingVertical = 8
        Me.optEdition.Location = New System.Drawing.Point(213, 111)
        Me.optEdition.Name = "optEdition"
        Me.optEdition.Size = New System.Drawing.Size(338, 243)
        Me.optEdition.TabIndex = 21
        Me.optEdition.TextIndentation = 10
        '
        'grpPeriode
        '
        Me.grpPeriode.Controls.Add(Me.tsPeriode)
        Me.grpPeriode.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.grpPeriode.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpPeriode.Location = New System.Drawing.Point(763, 129)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(233, 202)
        Me.grpPeriode.TabIndex = 26
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'tsPeriode
        '
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.Font = New System.Drawing.Font("Verdana", 14.0!)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(14, 45)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(214, 123)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.tsPeriode.TabIndex = 27
        '
        'UltraLabel1
        '
        Appearance6.ForeColor = System.Drawing.Color.DarkRed
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance6
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(213, 17)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(484, 33)
        Me.UltraLabel1.TabIndex = 44
        Me.UltraLabel1.Text = "Editions ticket"
        '
        'cmdFermer
        '
        Appearance7.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.cmdFermer.Appearance = Appearance7
        Me.cmdFermer.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.ImageSize = New System.Drawing.Size(23, 23)
        Me.cmdFermer.Location = New System.Drawing.Point(856, 18)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(140, 40)
        Me.cmdFermer.TabIndex = 20
        Me.cmdFermer.Text = "&Fermer"
        '
        'UltraPictureBox1
        '
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.LightSlateGray
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(160, 641)
        Me.UltraPictureBox1.TabIndex = 45
        '
        'grpRepasEdition
        '
        Me.grpRepasEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpRepasEdition.Controls.Add(Me.EditionUsage)
        Me.grpRepasEdition.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.grpRepasEdition.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpRepasEdition.Location = New System.Drawing.Point(556, 129)
        Me.grpRepasEdition.Name = "grpRepasEdition"
        Me.grpRepasEdition.Size = New System.Drawing.Size(191, 204)
        Me.grpRepasEdition.TabIndex = 46
        Me.grpRepasEdition.TabStop = False
        Me.grpRepasEdition.Text = "Repas"
        '
        'EditionUsage
        '
        Me.EditionUsage.BackColor = System.Drawing.Color.Transparent
        Me.EditionUsage.Font = New System.Drawing.Font("Verdana", 14.0!)
        Me.EditionUsage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EditionUsage.Interval = 5
        Me.EditionUsage.Location = New System.Drawing.Point(17, 26)
        Me.EditionUsage.Name = "EditionUsage"
        Me.EditionUsage.Size = New System.Drawing.Size(170, 176)
        Me.EditionUsage.TabIndex = 47
        Me.EditionUsage.Valeur = ""
        '
        'grdService
        '
        Me.grdService.AfficheAjoutPanier = False
        Me.grdService.AfficheExpand = False
        Me.grdService.AfficheExportExcel = False
        Me.grdService.AfficheNbLigne = True
        Me.grdService.AfficheNbSelect = True
        Me.grdService.AfficheRecherche = False
        Me.grdService.Appli = VELRELIA.Global.Appli.Config
        Me.grdService.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdService.BackColor = System.Drawing.SystemColors.Control
        Me.grdService.CheckBoxOnColumnHeaderGrid = False
        Me.grdService.DataSource = Nothing
        Me.grdService.Etab = 0
        Me.grdService.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance8.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.FontData.Name = "Tahoma"
        Appearance8.FontData.SizeInPoints = 8.0!
        Appearance8.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance8.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdService.HeaderAppearance = Appearance8
        Me.grdService.HeaderFontData = Appearance8.FontData
        Me.grdService.Location = New System.Drawing.Point(213, 360)
        Me.grdService.MarqueeText = ""
        Me.grdService.Name = "grdService"
        Me.grdService.Size = New System.Drawing.Size(783, 253)
        Me.grdService.TabIndex = 28
        Me.grdService.TextGrid = ""
        Me.grdService.Valeur = ""
        Me.grdService.ValeurArray = CType(resources.GetObject("grdService.ValeurArray"), System.Collections.ArrayList)
        '
        'TS_Edition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.grpRepasEdition)
        Me.Controls.Add(Me.UltraPictureBox1)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.grdService)
        Me.Controls.Add(Me.grpPeriode)
        Me.Controls.Add(Me.optEdition)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.cmdImprimer)
        Me.Name = "TS_Edition"
        Me.Size = New System.Drawing.Size(1023, 641)
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPeriode.ResumeLayout(False)
        Me.grpRepasEdition.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdImprimer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents optEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grdService As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdFermer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grpRepasEdition As System.Windows.Forms.GroupBox
    Friend WithEvents EditionUsage As VELRELIA.ControlsLook.TS_ChkUsage

End Class
