' Stand-in for the Infragistics controls (no registry serves them): enumerators, the editor of an
' option set, the tool props base, the print customizer and the grid's Excel exporter.
Namespace Infragistics.Win

    Public Class OptionSetEditor
        Inherits EmbeddableEditorBase

        Public Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            MyBase.New(owner)
        End Sub

        Public Property AllowEmpty As Boolean = True
        Public Property AlwaysInEditMode As Boolean
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinGrid

    ''' <summary>Base of the rows collections, as the callers declare them.</summary>
    Public MustInherit Class GridRowsCollection
        Implements IEnumerable

        Protected MustOverride Function Enumerer() As IEnumerator
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Enumerer()
        End Function
    End Class

    Public Class ColumnEnumerator
        Implements IEnumerator

        Private ReadOnly _e As IEnumerator

        Friend Sub New(ByVal columns As IEnumerable)
            _e = columns.GetEnumerator()
        End Sub

        Public ReadOnly Property Current As UltraGridColumn
            Get
                Return CType(_e.Current, UltraGridColumn)
            End Get
        End Property

        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return _e.Current
            End Get
        End Property

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            Return _e.MoveNext()
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            _e.Reset()
        End Sub
    End Class

    Public Class BandEnumerator
        Implements IEnumerator

        Private ReadOnly _e As IEnumerator

        Friend Sub New(ByVal bands As IEnumerable)
            _e = bands.GetEnumerator()
        End Sub

        Public ReadOnly Property Current As UltraGridBand
            Get
                Return CType(_e.Current, UltraGridBand)
            End Get
        End Property

        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return _e.Current
            End Get
        End Property

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            Return _e.MoveNext()
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            _e.Reset()
        End Sub
    End Class

    Public Class GroupColumnEnumerator
        Inherits ColumnEnumerator

        Friend Sub New(ByVal columns As IEnumerable)
            MyBase.New(columns)
        End Sub
    End Class

    Namespace ExcelExport

        ''' <summary>Writes the visible columns and rows of a grid to a workbook (SpreadsheetML) that Excel opens.</summary>
        Public Class UltraGridExcelExporter
            Inherits System.ComponentModel.Component

            Public Sub New()
            End Sub

            Public Sub New(ByVal container As System.ComponentModel.IContainer)
                If container IsNot Nothing Then container.Add(Me)
            End Sub

            Public Function Export(ByVal grid As UltraGrid, ByVal fileName As String) As Object
                Dim dgv As DataGridView = grid
                Dim cols As List(Of DataGridViewColumn) = dgv.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
                Using w As New System.Xml.XmlTextWriter(fileName, System.Text.Encoding.UTF8)
                    Const ss As String = "urn:schemas-microsoft-com:office:spreadsheet"
                    w.Formatting = System.Xml.Formatting.Indented
                    w.WriteStartDocument()
                    w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
                    w.WriteStartElement("Workbook", ss)
                    w.WriteAttributeString("xmlns", "ss", Nothing, ss)
                    w.WriteStartElement("Worksheet", ss)
                    w.WriteAttributeString("Name", ss, "Feuil1")
                    w.WriteStartElement("Table", ss)
                    w.WriteStartElement("Row", ss)
                    For Each c As DataGridViewColumn In cols
                        Cellule(w, ss, c.HeaderText, False)
                    Next
                    w.WriteEndElement()
                    For Each r As DataGridViewRow In dgv.Rows
                        If r.IsNewRow OrElse Not r.Visible Then Continue For
                        w.WriteStartElement("Row", ss)
                        For Each c As DataGridViewColumn In cols
                            Dim v As Object = r.Cells(c.Index).Value
                            Dim nombre As Boolean = v IsNot Nothing AndAlso v IsNot DBNull.Value AndAlso (TypeOf v Is Integer OrElse TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Long OrElse TypeOf v Is Short)
                            Dim t As String = If(nombre, Convert.ToString(v, Globalization.CultureInfo.InvariantCulture), Convert.ToString(r.Cells(c.Index).FormattedValue))
                            Cellule(w, ss, t, nombre)
                        Next
                        w.WriteEndElement()
                    Next
                    w.WriteEndElement()
                    w.WriteEndElement()
                    w.WriteEndElement()
                    w.WriteEndDocument()
                End Using
                Return Nothing
            End Function

            Private Shared Sub Cellule(ByVal w As System.Xml.XmlWriter, ByVal ss As String, ByVal texte As String, ByVal nombre As Boolean)
                w.WriteStartElement("Cell", ss)
                w.WriteStartElement("Data", ss)
                w.WriteAttributeString("Type", ss, If(nombre, "Number", "String"))
                w.WriteString(If(texte, ""))
                w.WriteEndElement()
                w.WriteEndElement()
            End Sub
        End Class

    End Namespace

End Namespace

Namespace Infragistics.Win.UltraWinToolbars

    Public Class ToolPropsBase
        Public ReadOnly Property AppearancesSmall As New AppearancesHolder()
        Public ReadOnly Property AppearancesLarge As New AppearancesHolder()
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinScrollBar

    Public Class ScrollBarInfo

        Public Property SetFocusOnClick As Boolean

        Public Property Orientation As Orientation

        Public Property Enabled As Boolean = True

        Public Property SmallChange As Integer = 1
        Public Property Minimum As Integer
        Public Property Maximum As Integer = 100
        Public Property Value As Integer
    End Class

End Namespace

Namespace Infragistics.Win.Printing

    Public Delegate Sub PrintingEventHandler(ByVal sender As Object, ByVal e As PrintingEventArgs)
    Public NotInheritable Class Resources
        Public Shared ReadOnly Property Customizer As New ResourceCustomizer()
    End Class

    ''' <summary>Texts of the print preview that the program gives in its language.</summary>
    Public Class ResourceCustomizer
        Private ReadOnly _textes As New Dictionary(Of String, String)

        Public Sub SetCustomizedString(ByVal name As String, ByVal value As String)
            _textes(name) = value
        End Sub

    End Class

End Namespace
