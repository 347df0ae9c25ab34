Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelf))
        Dim PaintElement7 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim PaintElement8 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim PaintElement9 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim PaintElement10 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim PaintElement11 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim PaintElement12 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grpPeriodeAbsence.TabStop = False
        Me.grpPeriodeAbsence.Text = "Période"
        Me.tsPeriodeAbsence.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeAbsence.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeAbsence.HeureVisible = False
        Me.tsPeriodeAbsence.Location = New System.Drawing.Point(11, 42)
        Me.tsPeriodeAbsence.MonthPeriode = False
        Me.tsPeriodeAbsence.Name = "tsPeriodeAbsence"
        Me.tsPeriodeAbsence.Size = New System.Drawing.Size(399, 37)
        Me.tsPeriodeAbsence.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Normal
        Me.tsPeriodeAbsence.TabIndex = 1
        '
        'grpSelectionAbsence
        '
        Me.grpSelectionAbsence.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.grpSelectionAbsence.Controls.Add(Me.filtreAbsence)
        Me.grpSelectionAbsence.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpSelectionAbsence.Location = New System.Drawing.Point(431, 47)
        Me.grpSelectionAbsence.Name = "grpSelectionAbsence"
        Me.grpSelectionAbsence.Size = New System.Drawing.Size(160, 100)
        Me.grpSelectionAbsence.TabIndex = 2
        Me.grpSelectionAbsence.TabStop = False
        Me.grpSelectionAbsence.Text = "Sélection"
        '
        'filtreAbsence
        '
        Me.filtreAbsence.Appli = VELRELIA.Global.Appli.CE
        Me.filtreAbsence.BackColor = System.Drawing.Color.Transparent
        Me.filtreAbsence.Checked = False
        Me.filtreAbsence.DateDebut = New Date(CType(0, Long))
        Me.filtreAbsence.DateFin = New Date(CType(0, Long))
        Me.filtreAbsence.Detail = False
        Me.filtreAbsence.Etab_Id = 0
        Me.filtreAbsence.FicheBloque = False
        Me.filtreAbsence.FicheCache = False
        Me.filtreAbsence.FicheSupprime = False
        Me.filtreAbsence.Fichier = Nothing
        Me.filtreAbsence.FiltreBorne = False
        Me.filtreAbsence.FiltreFicheBloque = False
        Me.filtreAbsence.FiltreFicheCache = False
        Me.filtreAbsence.FiltreFicheSupprime = False
        Me.filtreAbsence.FiltreHistorique = False
        Me.filtreAbsence.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filtreAbsence.ForeColor = System.Drawing.Color.Black
        Me.filtreAbsence.Location = New System.Drawing.Point(9, 42)
        Me.filtreAbsence.Name = "filtreAbsence"
        Me.filtreAbsence.Size = New System.Drawing.Size(145, 28)
        Me.filtreAbsence.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Normal
        Me.filtreAbsence.TabIndex = 1
        Me.filtreAbsence.WhereValue = ""
        '
        'tabPageStats
        '
        Me.tabPageStats.Controls.Add(Me.lblStatAucuneDonnee)
        Me.tabPageStats.Controls.Add(Me.chartStat)
        Me.tabPageStats.Controls.Add(Me.cmdStatImprimer)
        Me.tabPageStats.Controls.Add(Me.imgForm)
        Me.tabPageStats.Controls.Add(Me.lblTitreStat)
        Me.tabPageStats.Controls.Add(Me.grpFiltreStat)
        Me.tabPageStats.Controls.Add(Me.cmdAppliquerStat)
        Me.tabPageStats.Controls.Add(Me.grpRepasStat)
        Me.tabPageStats.Controls.Add(Me.grpPeriodeStat)
        Me.tabPageStats.Controls.Add(Me.grpGraphStat)
        Me.tabPageStats.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabPageStats.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageStats.Name = "tabPageStats"
        Me.tabPageStats.Size = New System.Drawing.Size(1002, 543)
        '
        'lblStatAucuneDonnee
        '
        Me.lblStatAucuneDonnee.BackColor = System.Drawing.Color.LightSeaGreen
        Me.lblStatAucuneDonnee.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatAucuneDonnee.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatAucuneDonnee.ForeColor = System.Drawing.Color.White
        Me.lblStatAucuneDonnee.Location = New System.Drawing.Point(12, 177)
        Me.lblStatAucuneDonnee.Name = "lblStatAucuneDonnee"
        Me.lblStatAucuneDonnee.Size = New System.Drawing.Size(966, 30)
        Me.lblStatAucuneDonnee.TabIndex = 161
        Me.lblStatAucuneDonnee.Text = "Aucune données"
        Me.lblStatAucuneDonnee.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblStatAucuneDonnee.Visible = False
        '
        'chartStat
        '
        Me.chartStat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.chartStat.Axis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        PaintElement7.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        PaintElement7.Fill = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.chartStat.Axis.PE = PaintElement7
        Me.chartStat.Axis.X.Extent = 30
        Me.chartStat.Axis.X.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.X.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartStat.Axis.X.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.chartStat.Axis.X.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.chartStat.Axis.X.Labels.OrientationAngle = 45
        Me.chartStat.Axis.X.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.X.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.X.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartStat.Axis.X.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.X.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.X.LineThickness = 1
        Me.chartStat.Axis.X.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.X.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartStat.Axis.X.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Solid
        Me.chartStat.Axis.X.MajorGridLines.Visible = True
        Me.chartStat.Axis.X.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.X.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartStat.Axis.X.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Solid
        Me.chartStat.Axis.X.MinorGridLines.Visible = True
        Me.chartStat.Axis.X.Visible = True
        Me.chartStat.Axis.X2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.X2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartStat.Axis.X2.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.chartStat.Axis.X2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.chartStat.Axis.X2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartStat.Axis.X2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.chartStat.Axis.X2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.X2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.X2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.X2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartStat.Axis.X2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Solid
        Me.chartStat.Axis.X2.MajorGridLines.Visible = True
        Me.chartStat.Axis.X2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.X2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartStat.Axis.X2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Solid
        Me.chartStat.Axis.X2.MinorGridLines.Visible = False
        Me.chartStat.Axis.X2.Visible = False
        Me.chartStat.Axis.Y.Extent = 30
        Me.chartStat.Axis.Y.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.Y.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartStat.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.chartStat.Axis.Y.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartStat.Axis.Y.Labels.SeriesLabels.FormatString = ""
        Me.chartStat.Axis.Y.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.chartStat.Axis.Y.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartStat.Axis.Y.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Y.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Y.LineThickness = 1
        Me.chartStat.Axis.Y.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Y.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartStat.Axis.Y.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Solid
        Me.chartStat.Axis.Y.MajorGridLines.Visible = True
        Me.chartStat.Axis.Y.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Y.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartStat.Axis.Y.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Solid
        Me.chartStat.Axis.Y.MinorGridLines.Visible = False
        Me.chartStat.Axis.Y.TickmarkInterval = 100.0R
        Me.chartStat.Axis.Y.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.chartStat.Axis.Y.Visible = True
        Me.chartStat.Axis.Y2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.Y2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartStat.Axis.Y2.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.chartStat.Axis.Y2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartStat.Axis.Y2.Labels.SeriesLabels.FormatString = ""
        Me.chartStat.Axis.Y2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartStat.Axis.Y2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartStat.Axis.Y2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Y2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Y2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Y2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartStat.Axis.Y2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Solid
        Me.chartStat.Axis.Y2.MajorGridLines.Visible = True
        Me.chartStat.Axis.Y2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Y2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartStat.Axis.Y2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Solid
        Me.chartStat.Axis.Y2.MinorGridLines.Visible = False
        Me.chartStat.Axis.Y2.Visible = False
        Me.chartStat.Axis.Z.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.Z.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartStat.Axis.Z.Labels.ItemFormatString = ""
        Me.chartStat.Axis.Z.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartStat.Axis.Z.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartStat.Axis.Z.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartStat.Axis.Z.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Z.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Z.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Z.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartStat.Axis.Z.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Solid
        Me.chartStat.Axis.Z.MajorGridLines.Visible = True
        Me.chartStat.Axis.Z.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Z.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartStat.Axis.Z.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Solid
        Me.chartStat.Axis.Z.MinorGridLines.Visible = False
        Me.chartStat.Axis.Z.Visible = False
        Me.chartStat.Axis.Z2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Axis.Z2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartStat.Axis.Z2.Labels.ItemFormatString = ""
        Me.chartStat.Axis.Z2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartStat.Axis.Z2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.chartStat.Axis.Z2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.chartStat.Axis.Z2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Z2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.chartStat.Axis.Z2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Z2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.chartStat.Axis.Z2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Solid
        Me.chartStat.Axis.Z2.MajorGridLines.Visible = True
        Me.chartStat.Axis.Z2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.chartStat.Axis.Z2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.chartStat.Axis.Z2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Solid
        Me.chartStat.Axis.Z2.MinorGridLines.Visible = False
        Me.chartStat.Axis.Z2.Visible = False
        Me.chartStat.Border.CornerRadius = 5
        Me.chartStat.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.GroupVerticalBarChart
        Me.chartStat.ColorModel.AlphaLevel = CType(150, Byte)
        Me.chartStat.ColorModel.ModelStyle = Infragistics.UltraChart.Shared.Styles.ColorModels.CustomSkin
        Me.chartStat.ColorModel.Skin.ApplyRowWise = False
        PaintElement8.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.Gradient
        PaintElement8.Fill = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        PaintElement8.FillGradientStyle = Infragistics.UltraChart.Shared.Styles.GradientStyle.DiagonalRight
        PaintElement8.FillStopColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        PaintElement8.Stroke = System.Drawing.Color.Transparent
        PaintElement9.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.Gradient
        PaintElement9.Fill = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(28, Byte), Integer))
        PaintElement9.FillGradientStyle = Infragistics.UltraChart.Shared.Styles.GradientStyle.DiagonalRight
        PaintElement9.FillStopColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        PaintElement9.Stroke = System.Drawing.Color.Transparent
        PaintElement10.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.Gradient
        PaintElement10.Fill = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        PaintElement10.FillGradientStyle = Infragistics.UltraChart.Shared.Styles.GradientStyle.DiagonalRight
        PaintElement10.FillStopColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        PaintElement10.Stroke = System.Drawing.Color.Transparent
        PaintElement11.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.Gradient
        PaintElement11.Fill = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(41, Byte), Integer), CType(CType(255, Byte), Integer))
        PaintElement11.FillGradientStyle = Infragistics.UltraChart.Shared.Styles.GradientStyle.DiagonalRight
        PaintElement11.FillStopColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        PaintElement11.Stroke = System.Drawing.Color.Transparent
        PaintElement12.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.Gradient
        PaintElement12.Fill = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        PaintElement12.FillGradientStyle = Infragistics.UltraChart.Shared.Styles.GradientStyle.DiagonalRight
        PaintElement12.FillStopColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        PaintElement12.Stroke = System.Drawing.Color.Tomato
        Me.chartStat.ColorModel.Skin.PEs.AddRange(New Infragistics.UltraChart.Resources.Appearance.PaintElement() {PaintElement8, PaintElement9, PaintElement10, PaintElement11, PaintElement12})
        Me.chartStat.Data.EmptyStyle.LineStyle.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.chartStat.Data.SwapRowsAndColumns = True
        Me.chartStat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chartStat.Legend.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.chartStat.Legend.Location = Infragistics.UltraChart.Shared.Styles.LegendLocation.Bottom
        Me.chartStat.Legend.SpanPercentage = 10
        Me.chartStat.Legend.Visible = True
        Me.chartStat.Location = New System.Drawing.Point(12, 177)
        Me.chartStat.Name = "chartStat"
        Me.chartStat.Size = New System.Drawing.Size(968, 360)
        Me.chartStat.TabIndex = 164
        Me.chartStat.Tooltips.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.chartStat.Tooltips.HighlightFillColor = System.Drawing.Color.DimGray
        Me.chartStat.Tooltips.HighlightOutlineColor = System.Drawing.Color.DarkGray
        '
        'cmdStatImprimer
        '
        Me.cmdStatImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdStatImprimer.Location = New System.Drawing.Point(901, 141)
        Me.cmdStatImprimer.Name = "cmdStatImprimer"
        Me.cmdStatImprimer.Size = New System.Drawing.Size(77, 33)
        Me.cmdStatImprimer.TabIndex = 6
        '
        'imgForm
        '
        Me.imgForm.BackColor = System.Drawing.Color.Transparent
        Me.imgForm.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgForm.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgForm.Location = New System.Drawing.Point(303, 247)
        Me.imgForm.Name = "imgForm"
        Me.imgForm.ScaleImage = Infragistics.Win.ScaleImage.OnlyWhenNeeded
        Me.imgForm.Size = New System.Drawing.Size(397, 230)
        Me.imgForm.TabIndex = 0
        '
        'lblTitreStat
        '
        Me.lblTitreStat.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.lblTitreStat.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreStat.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreStat.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreStat.Name = "lblTitreStat"
        Me.lblTitreStat.Size = New System.Drawing.Size(371, 24)
        Me.lblTitreStat.TabIndex = 0
        Me.lblTitreStat.Text = "Statistiques"
        '
        'grpFiltreStat
        '
        Me.grpFiltreStat.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.grpFiltreStat.Controls.Add(Me.filtreStat)
        Me.grpFiltreStat.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpFiltreStat.Location = New System.Drawing.Point(195, 40)
        Me.grpFiltreStat.Name = "grpFiltreStat"
        Me.grpFiltreStat.Size = New System.Drawing.Size(96, 99)
        Me.grpFiltreStat.TabIndex = 2
        Me.grpFiltreStat.TabStop = False
        Me.grpFiltreStat.Text = "Sélection"
        '
        'filtreStat
        '
        Me.filtreStat.Appli = VELRELIA.Global.Appli.CE
        Me.filtreStat.BackColor = System.Drawing.Color.Transparent
        Me.filtreStat.Checked = False
        Me.filtreStat.DateDebut = New Date(CType(0, Long))
        Me.filtreStat.DateFin = New Date(CType(0, Long))
        Me.filtreStat.Detail = False
        Me.filtreStat.Etab_Id = 0
        Me.filtreStat.FicheBloque = False
        Me.filtreStat.FicheCache = False
        Me.filtreStat.FicheSupprime = False
        Me.filtreStat.Fichier = Nothing
        Me.filtreStat.FiltreBorne = False
        Me.filtreStat.FiltreFicheBloque = False
        Me.filtreStat.FiltreFicheCache = False
        Me.filtreStat.FiltreFicheSupprime = False
        Me.filtreStat.FiltreHistorique = False
        Me.filtreStat.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filtreStat.ForeColor = System.Drawing.Color.Black
        Me.filtreStat.Location = New System.Drawing.Point(11, 26)
        Me.filtreStat.Name = "filtreStat"
        Me.filtreStat.Size = New System.Drawing.Size(75, 57)
        Me.filtreStat.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.DoubleLigneTrim
        Me.filtreStat.TabIndex = 1
        Me.filtreStat.WhereValue = ""
        '
        'cmdAppliquerStat
        '
        Me.cmdAppliquerStat.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquerStat.Location = New System.Drawing.Point(12, 141)
        Me.cmdAppliquerStat.Name = "cmdAppliquerStat"
        Me.cmdAppliquerStat.SetText = "Visualiser"
        Me.cmdAppliquerStat.Size = New System.Drawing.Size(77, 33)
        Me.cmdAppliquerStat.TabIndex = 5
        '
        'grpRepasStat
        '
        Me.grpRepasStat.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.grpRepasStat.Controls.Add(Me.optUsageStat)
        Me.grpRepasStat.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpRepasStat.Location = New System.Drawing.Point(312, 40)
        Me.grpRepasStat.Name = "grpRepasStat"
        Me.grpRepasStat.Size = New System.Drawing.Size(123, 124)
        Me.grpRepasStat.TabIndex = 3
        Me.grpRepasStat.TabStop = False
        Me.grpRepasStat.Text = "Repas"
        '
        'optUsageStat
        '
        Me.optUsageStat.Location = New System.Drawing.Point(14, 21)
        Me.optUsageStat.Name = "optUsageStat"
        Me.optUsageStat.Size = New System.Drawing.Size(103, 99)
        Me.optUsageStat.TabIndex = 1
        Me.optUsageStat.Valeur = Nothing
        '
        'grpPeriodeStat
        '
        Me.grpPeriodeStat.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.grpPeriodeStat.Controls.Add(Me.tsPeriodeStat)
        Me.grpPeriodeStat.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPeriodeStat.Location = New System.Drawing.Point(12, 40)
        Me.grpPeriodeStat.Name = "grpPeriodeStat"
        Me.grpPeriodeStat.Size = New System.Drawing.Size(159, 99)
        Me.grpPeriodeStat.TabIndex = 1
        Me.grpPeriodeStat.TabStop = False
        Me.grpPeriodeStat.Text = "Période"
        '
        'tsPeriodeStat
        '
        Me.tsPeriodeStat.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriodeStat.Cursor = System.Windows.Forms.Cursors.Default
        Me.tsPeriodeStat.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriodeStat.HeureVisible = False
        Me.tsPeriodeStat.Location = New System.Drawing.Point(6, 16)
        Me.tsPeriodeStat.MonthPeriode = False
        Me.tsPeriodeStat.Name = "tsPeriodeStat"
        Me.tsPeriodeStat.Size = New System.Drawing.Size(148, 83)
        Me.tsPeriodeStat.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Vertical
        Me.tsPeriodeStat.TabIndex = 1
        '
        'grpGraphStat
        '
        Me.grpGraphStat.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.grpGraphStat.Controls.Add(Me.pnlStatMoyenne)
        Me.grpGraphStat.Controls.Add(Me.optGraphStat)
        Me.grpGraphStat.Location = New System.Drawing.Point(455, 40)
        Me.grpGraphStat.Name = "grpGraphStat"
        Me.grpGraphStat.Size = New System.Drawing.Size(440, 123)
        Me.grpGraphStat.TabIndex = 4
        Me.grpGraphStat.TabStop = False
        Me.grpGraphStat.Text = "Histogramme"
        '
        'pnlStatMoyenne
        '
        Me.pnlStatMoyenne.BackColor = System.Drawing.Color.Transparent
        Me.pnlStatMoyenne.Controls.Add(Me.spnStatEcrete)
        Me.pnlStatMoyenne.Controls.Add(Me.Label2)
        Me.pnlStatMoyenne.Controls.Add(Me.chkStatMoyenne)
        Me.pnlStatMoyenne.Location = New System.Drawing.Point(188, 17)
        Me.pnlStatMoyenne.Name = "pnlStatMoyenne"
        Me.pnlStatMoyenne.Size = New System.Drawing.Size(236, 82)
        Me.pnlStatMoyenne.TabIndex = 172
        '
        'spnStatEcrete
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.FontData.BoldAsString = "False"
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.spnStatEcrete.Appearance = Appearance2
        Me.spnStatEcrete.Location = New System.Drawing.Point(132, 38)
        Me.spnStatEcrete.MaskInput = "nnn"
        Me.spnStatEcrete.MaxValue = 300
        Me.spnStatEcrete.MinValue = 1
        Me.spnStatEcrete.Name = "spnStatEcrete"
        Me.spnStatEcrete.NullText = "60"
        Me.spnStatEcrete.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.spnStatEcrete.Size = New System.Drawing.Size(60, 22)
        Me.spnStatEcrete.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.spnStatEcrete.TabIndex = 172
        Me.spnStatEcrete.Value = 60
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(228, 14)
        Me.Label2.TabIndex = 171
        Me.Label2.Text = "Ecrêter les valeurs à                   sec."
        '
        'chkStatMoyenne
        '
        Me.chkStatMoyenne.AutoSize = True
        Me.chkStatMoyenne.Location = New System.Drawing.Point(7, 22)
        Me.chkStatMoyenne.Name = "chkStatMoyenne"
        Me.chkStatMoyenne.Size = New System.Drawing.Size(209, 17)
        Me.chkStatMoyenne.TabIndex = 166
        Me.chkStatMoyenne.Text = "Moyenne des temps de passage"
        Me.chkStatMoyenne.UseVisualStyleBackColor = True
        '
        'optGraphStat
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance5.FontData.BoldAsString = "False"
        Me.optGraphStat.Appearance = Appearance5
        Me.optGraphStat.BackColor = System.Drawing.Color.Transparent
        Me.optGraphStat.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optGraphStat.CheckedIndex = 0
        ValueListItem1.DataValue = "RepasConsommes"
        ValueListItem1.DisplayText = "Repas consommés"
        ValueListItem2.DataValue = "Bornes"
        ValueListItem2.DisplayText = "Fréquentations des bornes"
        ValueListItem3.DataValue = "OublisCartes"
        ValueListItem3.DisplayText = "Oublis de cartes"
        ValueListItem4.DataValue = "Anomalies"
        ValueListItem4.DisplayText = "Anomalies"
        ValueListItem5.DataValue = "Absences"
        ValueListItem5.DisplayText = "Absences aux repas"
        Me.optGraphStat.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5})
        Me.optGraphStat.ItemSpacingVertical = 5
        Me.optGraphStat.Location = New System.Drawing.Point(17, 16)
        Me.optGraphStat.Name = "optGraphStat"
        Me.optGraphStat.Size = New System.Drawing.Size(172, 108)
        Me.optGraphStat.TabIndex = 1
        Me.optGraphStat.Text = "Repas consommés"
        '
        'tabPageCarteSpeciale
        '
        Me.tabPageCarteSpeciale.Controls.Add(Me.UltraPictureBox1)
        Me.tabPageCarteSpeciale.Controls.Add(Me.grpInfo)
        Me.tabPageCarteSpeciale.Controls.Add(Me.BoutonsCarteSpecial)
        Me.tabPageCarteSpeciale.Controls.Add(Me.lblTitreCarteSpeciale)
        Me.tabPageCarteSpeciale.Controls.Add(Me.grdCarteSpecial)
        Me.tabPageCarteSpeciale.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageCarteSpeciale.Name = "tabPageCarteSpeciale"
        Me.tabPageCarteSpeciale.Size = New System.Drawing.Size(1002, 543)
        '
        'UltraPictureBox1
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance6
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = resources.GetObject("UltraPictureBox1.Image")
        Me.UltraPictureBox1.Location = New System.Drawing.Point(27, 41)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 4
        '
        'grpInfo
        '
        Me.grpInfo.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpInfo.Controls.Add(Me.Label1)
        Me.grpInfo.Controls.Add(Me.lblTexteInfo1)
        Me.grpInfo.Location = New System.Drawing.Point(12, 52)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(617, 156)
        Me.grpInfo.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(53, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(173, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Liste des actions possibles :"
        '
        'lblTexteInfo1
        '
        Me.lblTexteInfo1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexteInfo1.Location = New System.Drawing.Point(43, 12)
        Me.lblTexteInfo1.Name = "lblTexteInfo1"
        Me.lblTexteInfo1.Size = New System.Drawing.Size(554, 132)
        Me.lblTexteInfo1.TabIndex = 0
        Me.lblTexteInfo1.Text = resources.GetString("lblTexteInfo1.Text")
        '
        'BoutonsCarteSpecial
        '
        Me.BoutonsCarteSpecial.Ajout = True
        Me.BoutonsCarteSpecial.AjoutEnabled = True
        Me.BoutonsCarteSpecial.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsCarteSpecial.Cancel = False
        Me.BoutonsCarteSpecial.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsCarteSpecial.Location = New System.Drawing.Point(828, 206)
        Me.BoutonsCarteSpecial.ModeEdit = VELRELIA.ControlsLook.ModeEdit.EDIT
        Me.BoutonsCarteSpecial.Modification = True
        Me.BoutonsCarteSpecial.ModificationEnabled = True
        Me.BoutonsCarteSpecial.Name = "BoutonsCarteSpecial"
        Me.BoutonsCarteSpecial.Size = New System.Drawing.Size(84, 96)
        Me.BoutonsCarteSpecial.Suppression = True
        Me.BoutonsCarteSpecial.SuppressionEnabled = True
        Me.BoutonsCarteSpecial.TabIndex = 2
        Me.BoutonsCarteSpecial.TextAjouter = "Ajouter"
        Me.BoutonsCarteSpecial.TextAnnuler = "Annuler"
        Me.BoutonsCarteSpecial.TextModifier = "Modifier"
        Me.BoutonsCarteSpecial.TextSupprimer = "Supprimer"
        '
        'lblTitreCarteSpeciale
        '
        Me.lblTitreCarteSpeciale.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.lblTitreCarteSpeciale.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreCarteSpeciale.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCarteSpeciale.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreCarteSpeciale.Name = "lblTitreCarteSpeciale"
        Me.lblTitreCarteSpeciale.Size = New System.Drawing.Size(501, 24)
        Me.lblTitreCarteSpeciale.TabIndex = 0
        Me.lblTitreCarteSpeciale.Text = "Configuration des cartes spéciales pour le Self"
        '
        'grdCarteSpecial
        '
        Me.grdCarteSpecial.ActiveCell = Nothing
        Me.grdCarteSpecial.ActiveRow = Nothing
        Me.grdCarteSpecial.AfficheAjoutPanier = False
        Me.grdCarteSpecial.AfficheAucuneDonnee = False
        Me.grdCarteSpecial.AfficheExpand = False
        Me.grdCarteSpecial.AfficheExportExcel = False
        Me.grdCarteSpecial.AfficheExportMail = False
        Me.grdCarteSpecial.AfficheImprimer = True
        Me.grdCarteSpecial.AfficheLigneActive = False
        Me.grdCarteSpecial.AfficheNbLigne = True
        Me.grdCarteSpecial.AfficheNbSelect = False
        Me.grdCarteSpecial.AfficheRecherche = False
        Me.grdCarteSpecial.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdCarteSpecial.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdCarteSpecial.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdCarteSpecial.BackColor = System.Drawing.SystemColors.Control
        Me.grdCarteSpecial.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdCarteSpecial.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdCarteSpecial.ColonneSelect = Nothing
        Me.grdCarteSpecial.ColToSearch = Nothing
        Me.grdCarteSpecial.ColumnsSortedByValue = CType(resources.GetObject("grdCarteSpecial.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdCarteSpecial.CreationFilter = Nothing
        Me.grdCarteSpecial.DataErrorCellAppearance = Appearance7
        Me.grdCarteSpecial.DataSource = Nothing
        Me.grdCarteSpecial.DefaultRowHeight = -1
        Me.grdCarteSpecial.ExpandDetail = True
        Me.grdCarteSpecial.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdCarteSpecial.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdCarteSpecial.LigneActive = 0
        Me.grdCarteSpecial.Location = New System.Drawing.Point(12, 214)
        Me.grdCarteSpecial.MarqueeText = ""
        Me.grdCarteSpecial.ModeEdit = VELRELIA.ControlsLook.ModeEdit.EDIT
        Me.grdCarteSpecial.ModeExpand = VELRELIA.ControlsLook.ModeExpand.MULTI
        Me.grdCarteSpecial.Name = "grdCarteSpecial"
        Me.grdCarteSpecial.NbSelect = 0
        Me.grdCarteSpecial.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdCarteSpecial.RowSelectorWidth = 0
        Me.grdCarteSpecial.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdCarteSpecial.RowSpacingBefore = -1
        Me.grdCarteSpecial.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdCarteSpecial.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdCarteSpecial.Size = New System.Drawing.Size(802, 318)
        Me.grdCarteSpecial.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdCarteSpecial.TabIndex = 1
        Me.grdCarteSpecial.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdCarteSpecial.ToolTipText = ""
        Me.grdCarteSpecial.UnSelectRow = True
        Me.grdCarteSpecial.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabPageConfiguration
        '
        Me.tabPageConfiguration.Controls.Add(Me.tabConfiguration)
        Me.tabPageConfiguration.Controls.Add(Me.lblTitreConfiguration)
        Me.tabPageConfiguration.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfiguration.Name = "tabPageConfiguration"
        Me.tabPageConfiguration.Size = New System.Drawing.Size(1002, 543)
        '
        'tabConfiguration
        '
        Me.tabConfiguration.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance8.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance8.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.tabConfiguration.ClientAreaAppearance = Appearance8
        Me.tabConfiguration.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tabConfiguration.Controls.Add(Me.tabPageConfigExploitation)
        Me.tabConfiguration.Controls.Add(Me.tabPageConfigLimiteCouvert)
        Me.tabConfiguration.Location = New System.Drawing.Point(10, 60)
        Me.tabConfiguration.MinTabWidth = 100
        Me.tabConfiguration.Name = "tabConfiguration"
        Me.tabConfiguration.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tabConfiguration.Size = New System.Drawing.Size(978, 461)
        Me.tabConfiguration.TabIndex = 3
        Me.tabConfiguration.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.MultiRowAutoSize
    End Sub

End Class
