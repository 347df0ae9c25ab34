' Stand-in for the Infragistics controls (no registry serves them): the chart UltraChart, drawn by a
' plain control from its DataSource (a category label and numeric columns): columns, lines or a pie,
' with its titles, legend and tooltips. The chart's many style settings are plain properties.
Namespace Infragistics.Win.UltraWinChart

    Public Class UltraChart
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Private _dataSource As Object
        Private ReadOnly _tip As New ToolTip()
        Private ReadOnly _zones As New List(Of KeyValuePair(Of RectangleF, Hashtable))
        Private _dernierTexte As String

        Public Event ChartDrawItem As Infragistics.UltraChart.Shared.Events.ChartDrawItemEventHandler

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
        End Sub

        Public Property ChartType As Infragistics.UltraChart.Shared.Styles.ChartType
        Public Property LabelHash As Hashtable
        Public Property Transform3D As New Infragistics.UltraChart.Resources.Appearance.View3DAppearance()
        Public ReadOnly Property Axis As New AxisAppearance()
        Public ReadOnly Property Annotations As New AnnotationsAppearance()
        Public ReadOnly Property Border As New BorderAppearance()
        Public ReadOnly Property ColorModel As New ColorAppearance()
        Public ReadOnly Property ColumnChart As New ColumnChartAppearance()
        Public ReadOnly Property CompositeChart As New CompositeChartAppearance()
        Public ReadOnly Property Data As New DataAppearance()
        Public ReadOnly Property Effects As New EffectsAppearance()
        Public ReadOnly Property Legend As New LegendAppearance()
        Public ReadOnly Property PieChart As New PieChartAppearance()
        Public ReadOnly Property SplineChart As New SplineChartAppearance()
        Public ReadOnly Property TitleTop As New TitleAppearance()
        Public ReadOnly Property TitleRight As New TitleAppearance()
        Public ReadOnly Property Tooltips As New TooltipsAppearance()

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(ByVal value As Object)
                _dataSource = value
                Invalidate()
            End Set
        End Property

        Public Sub DataBind()
            Invalidate()
        End Sub

        ''' <summary>The chart drawn on an image of the control's size.</summary>
        Public ReadOnly Property Image As Image
            Get
                Dim bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
                Using g As Graphics = Graphics.FromImage(bmp)
                    Dessiner(g, New Rectangle(0, 0, bmp.Width, bmp.Height))
                End Using
                Return bmp
            End Get
        End Property

        Public ReadOnly Property PrintDocument As PrintDocument
            Get
                Dim doc As New PrintDocument()
                AddHandler doc.PrintPage, Sub(s, e)
                                              Dessiner(e.Graphics, e.MarginBounds)
                                              e.HasMorePages = False
                                          End Sub
                Return doc
            End Get
        End Property

        Public Sub PrintChart()
            Using doc As PrintDocument = PrintDocument
                doc.Print()
            End Using
        End Sub

        Public Sub PrintChart(ByVal printerSettings As PrinterSettings, ByVal pageSettings As PageSettings)
            Using doc As PrintDocument = PrintDocument
                doc.PrinterSettings = printerSettings
                doc.DefaultPageSettings = pageSettings
                doc.Print()
            End Using
        End Sub

        ''' <summary>Categories (rows: label, values) and series names read from the source.</summary>
        Private Sub LireDonnees(ByRef categories As List(Of String), ByRef series As List(Of String), ByRef valeurs As List(Of Double()))
            categories = New List(Of String)
            series = New List(Of String)
            valeurs = New List(Of Double())
            Dim t As DataTable = Nothing
            If TypeOf _dataSource Is DataTable Then t = CType(_dataSource, DataTable)
            If TypeOf _dataSource Is DataView Then t = CType(_dataSource, DataView).ToTable()
            If TypeOf _dataSource Is DataSet AndAlso CType(_dataSource, DataSet).Tables.Count > 0 Then t = CType(_dataSource, DataSet).Tables(0)
            If t IsNot Nothing Then
                Dim num As New List(Of DataColumn)
                Dim libelle As DataColumn = Nothing
                For Each c As DataColumn In t.Columns
                    If EstNombre(c.DataType) Then
                        num.Add(c)
                    ElseIf libelle Is Nothing Then
                        libelle = c
                    End If
                Next
                series.AddRange(num.Select(Function(c) c.ColumnName))
                For Each r As DataRow In t.Rows
                    If r.RowState = DataRowState.Deleted Then Continue For
                    categories.Add(If(libelle Is Nothing, CStr(categories.Count + 1), Convert.ToString(r(libelle))))
                    valeurs.Add(num.Select(Function(c) If(r(c) Is DBNull.Value, 0.0, Convert.ToDouble(r(c)))).ToArray())
                Next
            Else
                For Each s As Infragistics.UltraChart.Resources.Appearance.NumericSeries In CompositeChart.Series.OfType(Of Infragistics.UltraChart.Resources.Appearance.NumericSeries)()
                    series.Add(If(s.Label, s.Key))
                Next
                Dim premiere As Infragistics.UltraChart.Resources.Appearance.NumericSeries = CompositeChart.Series.OfType(Of Infragistics.UltraChart.Resources.Appearance.NumericSeries)().FirstOrDefault()
                If premiere IsNot Nothing Then
                    For i As Integer = 0 To premiere.Points.Count - 1
                        categories.Add(premiere.Points(i).Label)
                        Dim idx As Integer = i
                        valeurs.Add(CompositeChart.Series.OfType(Of Infragistics.UltraChart.Resources.Appearance.NumericSeries)().Select(Function(s) If(idx < s.Points.Count, s.Points(idx).Value, 0.0)).ToArray())
                    Next
                End If
            End If
            If Data.SwapRowsAndColumns AndAlso categories.Count > 0 Then
                Dim v2 As New List(Of Double())
                For j As Integer = 0 To series.Count - 1
                    Dim jj As Integer = j
                    v2.Add(valeurs.Select(Function(l) l(jj)).ToArray())
                Next
                Dim c2 As List(Of String) = series
                series = categories
                categories = c2
                valeurs = v2
            End If
        End Sub

        Private Shared Function EstNombre(ByVal t As Type) As Boolean
            Return t Is GetType(Integer) OrElse t Is GetType(Long) OrElse t Is GetType(Short) OrElse t Is GetType(Decimal) OrElse t Is GetType(Double) OrElse t Is GetType(Single) OrElse t Is GetType(Byte)
        End Function

        Private Function Couleur(ByVal i As Integer) As Color
            Dim pes As List(Of Infragistics.UltraChart.Resources.Appearance.PaintElement) = ColorModel.Skin.PEs
            If pes.Count > 0 Then Return pes(i Mod pes.Count).Fill
            Dim palette As Color() = {Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.Goldenrod, Color.MediumPurple, Color.Chocolate, Color.CadetBlue, Color.OliveDrab}
            Return palette(i Mod palette.Length)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dessiner(e.Graphics, ClientRectangle)
        End Sub

        ''' <summary>Draws the titles, the legend and the data as columns, lines or a pie.</summary>
        Private Sub Dessiner(ByVal g As Graphics, ByVal zone As Rectangle)
            g.Clear(BackColor)
            _zones.Clear()
            Dim categories As List(Of String) = Nothing
            Dim series As List(Of String) = Nothing
            Dim valeurs As List(Of Double()) = Nothing
            LireDonnees(categories, series, valeurs)
            Dim r As RectangleF = New RectangleF(zone.X + 8, zone.Y + 4, zone.Width - 16, zone.Height - 8)
            If TitleTop.Visible AndAlso Not String.IsNullOrEmpty(TitleTop.Text) Then
                Dim f As Font = If(TitleTop.Font, Font)
                g.DrawString(TitleTop.Text, f, Brushes.Black, r.X, r.Y)
                r = New RectangleF(r.X, r.Y + f.Height + 4, r.Width, r.Height - f.Height - 4)
            End If
            If Legend.Visible AndAlso series.Count > 0 Then
                Dim f As Font = If(Legend.Font, Font)
                Dim y As Single = r.Bottom - f.Height
                Dim x As Single = r.X
                For i As Integer = 0 To series.Count - 1
                    Using b As New SolidBrush(Couleur(i))
                        g.FillRectangle(b, x, y + 2, 10, 10)
                    End Using
                    g.DrawString(series(i), f, Brushes.Black, x + 12, y)
                    x += 20 + g.MeasureString(series(i), f).Width
                Next
                r = New RectangleF(r.X, r.Y, r.Width, r.Height - f.Height - 6)
            End If
            If categories.Count = 0 OrElse series.Count = 0 OrElse r.Width < 20 OrElse r.Height < 20 Then Return
            Dim nom As String = ChartType.ToString()
            If nom.Contains("Pie") OrElse nom.Contains("Doughnut") Then
                DessinerCamembert(g, r, categories, valeurs)
            ElseIf nom.Contains("Line") OrElse nom.Contains("Spline") OrElse nom.Contains("Area") Then
                DessinerColonnes(g, r, categories, series, valeurs, True)
            Else
                DessinerColonnes(g, r, categories, series, valeurs, False)
            End If
        End Sub

        Private Sub DessinerColonnes(ByVal g As Graphics, ByVal r As RectangleF, ByVal categories As List(Of String), ByVal series As List(Of String), ByVal valeurs As List(Of Double()), ByVal lignes As Boolean)
            Dim max As Double = Math.Max(1, valeurs.SelectMany(Function(v) v).DefaultIfEmpty(0).Max())
            If Axis.Y.RangeMax > 0 Then max = Axis.Y.RangeMax
            Dim f As Font = If(Axis.X.Labels.Font, Font)
            Dim basX As Single = f.Height + 4
            Dim gauche As Single = g.MeasureString(max.ToString("0"), f).Width + 6
            Dim aire As New RectangleF(r.X + gauche, r.Y, r.Width - gauche, r.Height - basX)
            g.DrawLine(Pens.Gray, aire.Left, aire.Top, aire.Left, aire.Bottom)
            g.DrawLine(Pens.Gray, aire.Left, aire.Bottom, aire.Right, aire.Bottom)
            For k As Integer = 0 To 4
                Dim yv As Single = aire.Bottom - CSng(aire.Height * k / 4)
                g.DrawString((max * k / 4).ToString("0.##"), f, Brushes.DimGray, r.X, yv - f.Height / 2)
                If k > 0 Then g.DrawLine(Pens.Gainsboro, aire.Left + 1, yv, aire.Right, yv)
            Next
            Dim largeur As Single = aire.Width / categories.Count
            Dim precedents(series.Count - 1) As PointF
            For i As Integer = 0 To categories.Count - 1
                Dim x0 As Single = aire.Left + i * largeur
                g.DrawString(categories(i), f, Brushes.DimGray, New RectangleF(x0, aire.Bottom + 2, largeur, f.Height + 2), New StringFormat() With {.Alignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter})
                Dim lb As Single = Math.Max(1, (largeur - 4) / series.Count)
                For j As Integer = 0 To series.Count - 1
                    Dim h As Single = CSng(aire.Height * Math.Max(0, valeurs(i)(j)) / max)
                    Dim rect As RectangleF
                    If lignes Then
                        Dim p As New PointF(x0 + largeur / 2, aire.Bottom - h)
                        Using pen As New Pen(Couleur(j), 2)
                            If i > 0 Then g.DrawLine(pen, precedents(j), p)
                        End Using
                        precedents(j) = p
                        rect = New RectangleF(p.X - 4, p.Y - 4, 8, 8)
                    Else
                        rect = New RectangleF(x0 + 2 + j * lb, aire.Bottom - h, lb - 1, h)
                        Using b As New SolidBrush(Couleur(j))
                            g.FillRectangle(b, rect)
                        End Using
                    End If
                    Dim ctx As New Hashtable()
                    ctx("DATA_ROW") = If(Data.SwapRowsAndColumns, j, i)
                    ctx("DATA_COLUMN") = If(Data.SwapRowsAndColumns, i, j)
                    ctx("ITEM_LABEL") = categories(i)
                    ctx("SERIES_LABEL") = series(j)
                    ctx("DATA_VALUE") = valeurs(i)(j)
                    _zones.Add(New KeyValuePair(Of RectangleF, Hashtable)(rect, ctx))
                Next
            Next
        End Sub

        Private Sub DessinerCamembert(ByVal g As Graphics, ByVal r As RectangleF, ByVal categories As List(Of String), ByVal valeurs As List(Of Double()))
            Dim total As Double = valeurs.Sum(Function(v) Math.Max(0, v(0)))
            If total <= 0 Then Return
            Dim d As Single = Math.Min(r.Width, r.Height) - 4
            Dim cercle As New RectangleF(r.X + (r.Width - d) / 2, r.Y + 2, d, d)
            Dim angle As Single = -90
            For i As Integer = 0 To categories.Count - 1
                Dim balayage As Single = CSng(360 * Math.Max(0, valeurs(i)(0)) / total)
                Using b As New SolidBrush(Couleur(i))
                    g.FillPie(b, cercle.X, cercle.Y, cercle.Width, cercle.Height, angle, balayage)
                End Using
                Dim milieu As Double = (angle + balayage / 2) * Math.PI / 180
                Dim texte As String = String.Format("{0} ({1:0.00}%)", categories(i), 100 * valeurs(i)(0) / total)
                g.DrawString(texte, Font, Brushes.Black, CSng(cercle.X + d / 2 + Math.Cos(milieu) * d / 3), CSng(cercle.Y + d / 2 + Math.Sin(milieu) * d / 3))
                angle += balayage
            Next
        End Sub

        ''' <summary>Shows the tooltip of the column under the mouse (the LabelHash renderer for a custom format).</summary>
        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim texte As String = Nothing
            For Each z As KeyValuePair(Of RectangleF, Hashtable) In _zones
                If z.Key.Contains(e.Location) Then
                    texte = TexteInfobulle(z.Value)
                    Exit For
                End If
            Next
            If texte = _dernierTexte Then Return
            _dernierTexte = texte
            _tip.SetToolTip(Me, texte)
        End Sub

        Private Function TexteInfobulle(ByVal ctx As Hashtable) As String
            Dim format As String = Tooltips.FormatString
            If Tooltips.Format = Infragistics.UltraChart.Shared.Styles.TooltipStyle.Custom AndAlso Not String.IsNullOrEmpty(format) Then
                If LabelHash IsNot Nothing Then
                    For Each k As Object In LabelHash.Keys
                        Dim rendu As Infragistics.UltraChart.Resources.IRenderLabel = TryCast(LabelHash(k), Infragistics.UltraChart.Resources.IRenderLabel)
                        If rendu IsNot Nothing Then format = format.Replace("<" & k.ToString() & ">", rendu.ToString(ctx))
                    Next
                End If
                Return format.Replace("<ITEM_LABEL>", CStr(ctx("ITEM_LABEL"))).Replace("<DATA_VALUE>", CStr(ctx("DATA_VALUE"))).Replace("<SERIES_LABEL>", CStr(ctx("SERIES_LABEL")))
            End If
            Return String.Format("{0} : {1}", ctx("ITEM_LABEL"), ctx("DATA_VALUE"))
        End Function
    End Class

    Public Class AxisAppearance
        Public Property X As New AxisItem()
        Public Property Y As New AxisItem()
        Public Property X2 As New AxisItem()
        Public Property Y2 As New AxisItem()
        Public Property Z2 As New AxisItem()
        Public Property Z As New AxisItem()
        Public Property PE As Infragistics.UltraChart.Resources.Appearance.PaintElement
        Public Property BackColor As Color
    End Class

    Public Class AxisItem
        Public Property Visible As Boolean = True
        Public Property Extent As Integer
        Public Property LineThickness As Integer
        Public Property TickmarkStyle As Infragistics.UltraChart.Shared.Styles.AxisTickStyle
        Public Property TickmarkInterval As Double
        Public Property NumericAxisType As Infragistics.UltraChart.Shared.Styles.NumericAxisType
        Public Property RangeMax As Double
        Public ReadOnly Property Labels As New AxisLabelAppearance()
        Public ReadOnly Property ScrollScale As New ScrollScaleAppearance()
        Public ReadOnly Property MajorGridLines As New GridlinesAppearance()
        Public ReadOnly Property MinorGridLines As New GridlinesAppearance()
    End Class

    Public Class LabelAppearanceBase
        Public Property Visible As Boolean = True
        Public Property Font As Font
        Public Property FontColor As Color
        Public Property HorizontalAlign As StringAlignment
        Public Property VerticalAlign As StringAlignment
        Public Property Orientation As Infragistics.UltraChart.Shared.Styles.TextOrientation
        Public Property OrientationAngle As Integer
        Public Property Flip As Boolean
        Public Property FormatString As String
        Public ReadOnly Property Layout As New LabelLayoutAppearance()
    End Class

    Public Class AxisLabelAppearance
        Inherits LabelAppearanceBase
        Public Property ItemFormatString As String
        Public Property ItemFormat As Infragistics.UltraChart.Shared.Styles.AxisItemLabelFormat
        Public ReadOnly Property SeriesLabels As New LabelAppearanceBase()
    End Class

    Public Class LabelLayoutAppearance
        Public Property Behavior As Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors
    End Class

    Public Class ScrollScaleAppearance
        Public Property Visible As Boolean
    End Class

    Public Class GridlinesAppearance
        Public Property Visible As Boolean
        Public Property Color As Color
        Public Property AlphaLevel As Byte
        Public Property DrawStyle As Infragistics.UltraChart.Shared.Styles.LineDrawStyle
        Public Property Thickness As Integer
    End Class

    Public Class AnnotationsAppearance
        Public ReadOnly Property Annotations As New List(Of Object)
        Public Sub Add(ByVal annotation As Object)
            Annotations.Add(annotation)
        End Sub
    End Class

    Public Class BorderAppearance
        Public Property CornerRadius As Integer
        Public Property Color As Color
        Public Property Thickness As Integer
    End Class

    Public Class ColorAppearance
        Public Property AlphaLevel As Byte
        Public Property ModelStyle As Infragistics.UltraChart.Shared.Styles.ColorModels
        Public ReadOnly Property Skin As New SkinAppearance()
    End Class

    Public Class SkinAppearance
        Public Property ApplyRowWise As Boolean
        Public ReadOnly Property PEs As New List(Of Infragistics.UltraChart.Resources.Appearance.PaintElement)
    End Class

    Public Class ColumnChartAppearance
        Public Property ColumnSpacing As Integer
        Public ReadOnly Property ChartText As New List(Of Infragistics.UltraChart.Resources.Appearance.ChartTextAppearance)
    End Class

    Public Class CompositeChartAppearance
        Public ReadOnly Property Series As New List(Of Infragistics.UltraChart.Data.Series.ISeries)
    End Class

    Public Class DataAppearance
        Public Property SwapRowsAndColumns As Boolean
        Public Property ZeroAligned As Boolean
        Public ReadOnly Property EmptyStyle As New EmptyAppearance()
    End Class

    Public Class EmptyAppearance
        Public ReadOnly Property LineStyle As New LineStyle()
    End Class

    Public Class LineStyle
        Public Property DrawStyle As Infragistics.UltraChart.Shared.Styles.LineDrawStyle
    End Class

    Public Class EffectsAppearance
        Public ReadOnly Property Effects As New List(Of Object)
    End Class

    Public Class LegendAppearance
        Public Property Visible As Boolean
        Public Property Font As Font
        Public Property Location As Infragistics.UltraChart.Shared.Styles.LegendLocation
        Public Property SpanPercentage As Integer
    End Class

    Public Class PieChartAppearance
        Public ReadOnly Property Labels As New LabelAppearanceBase()
        Public Property OthersCategoryPercent As Double
        Public Property OthersCategoryText As String
    End Class

    Public Class SplineChartAppearance
        Public Property MidPointAnchors As Boolean
    End Class

    Public Class TitleAppearance
        Inherits LabelAppearanceBase
        Public Property Text As String
        Public ReadOnly Property Margins As New MarginsAppearance()
    End Class

    Public Class MarginsAppearance
        Public Property Bottom As Integer
        Public Property Top As Integer
        Public Property Left As Integer
        Public Property Right As Integer
    End Class

    Public Class TooltipsAppearance
        Public Property Font As Font
        Public Property Format As Infragistics.UltraChart.Shared.Styles.TooltipStyle
        Public Property FormatString As String
        Public Property HighlightFillColor As Color
        Public Property HighlightOutlineColor As Color
    End Class

End Namespace

Namespace Infragistics.UltraChart.Resources

    Public Interface IRenderLabel
        Overloads Function ToString(ByVal context As Hashtable) As String
    End Interface

End Namespace

Namespace Infragistics.UltraChart.Resources.Appearance

    Public Class PaintElement
        Public Property ElementType As Infragistics.UltraChart.Shared.Styles.PaintElementType
        Public Property Fill As Color
        Public Property FillStopColor As Color
        Public Property FillGradientStyle As Infragistics.UltraChart.Shared.Styles.GradientStyle
        Public Property Stroke As Color
    End Class

    Public Class NumericDataPoint
        Public Property Value As Double
        Public Property Label As String
        Public Property PE As PaintElement
    End Class

    Public Class NumericSeries
        Implements Infragistics.UltraChart.Data.Series.ISeries

        Public Property Key As String
        Public Property Label As String
        Public ReadOnly Property Points As New NumericDataPointCollection()
    End Class

    Public Class NumericDataPointCollection
        Inherits System.Collections.ObjectModel.Collection(Of NumericDataPoint)

        Public Sub AddRange(ByVal points As NumericDataPoint())
            For Each p As NumericDataPoint In points
                Add(p)
            Next
        End Sub
    End Class

    Public Class View3DAppearance
        Public Property Scale As Single
        Public Property XRotation As Single
        Public Property YRotation As Single
        Public Property ZRotation As Single
    End Class

    Public Class GradientEffect
    End Class

    Public Class ChartTextAppearance
        Public Property Visible As Boolean
        Public Property ChartTextFont As Font
        Public Property FontColor As Color
        Public Property Row As Integer
        Public Property Column As Integer
        Public Property ItemFormatString As String
    End Class

    Public Class CalloutAnnotation
        Public Property Text As String
        Public ReadOnly Property Location As New AnnotationLocation()
        Public ReadOnly Property Border As New Infragistics.Win.UltraWinChart.BorderAppearance()
        Public Property TextStyle As Infragistics.UltraChart.Shared.Styles.LabelStyle
    End Class

    Public Class AnnotationLocation
        Public Property Type As Infragistics.UltraChart.Shared.Styles.LocationType
        Public Property Row As Integer
        Public Property Column As Integer
    End Class

End Namespace

Namespace Infragistics.UltraChart.Data.Series

    Public Interface ISeries
    End Interface

End Namespace

Namespace Infragistics.UltraChart.Shared.Styles

    Public Class LabelStyle
        Public Property Font As Font
        Public Property FontColor As Color
    End Class

    Public Enum TooltipStyle
        [Default]
        Custom
    End Enum

    Public Enum LocationType
        RowColumn
    End Enum

    Public Enum AxisItemLabelFormat
        Custom
    End Enum

    Public Enum NumericAxisType
        Linear
    End Enum

End Namespace

Namespace Infragistics.UltraChart.Shared.Events

    Public Class ChartDrawItemEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub ChartDrawItemEventHandler(ByVal sender As Object, ByVal e As ChartDrawItemEventArgs)
End Namespace
