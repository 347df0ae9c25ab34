''' <summary>
''' Choice of the terminals (TSF_Borne) that a terminal filter keeps. The selection is read from and
''' saved to the filter's XML file: FiltreBorne holds the terminal numbers separated by ',',
''' FiltreBorneTexte their names for the filter's tooltip.
''' </summary>
Public Class frmBorneSelect
    Inherits System.Windows.Forms.Form

    Private WithEvents lstBorne As System.Windows.Forms.CheckedListBox
    Private WithEvents cmdOk As System.Windows.Forms.Button
    Private WithEvents cmdAnnuler As System.Windows.Forms.Button
    Private _FichierSelection As String = String.Empty

    ''' <summary>Terminal of the list: its number and its name.</summary>
    Private Class Borne
        Public Num As Integer
        Public Libelle As String
        Public Overrides Function ToString() As String
            Return Num & " - " & Libelle
        End Function
    End Class

    Public Sub New()
        Me.Text = "Sélection des bornes"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ClientSize = New System.Drawing.Size(300, 320)
        lstBorne = New System.Windows.Forms.CheckedListBox With {.CheckOnClick = True, .Location = New System.Drawing.Point(8, 8), .Size = New System.Drawing.Size(284, 260)}
        cmdOk = New System.Windows.Forms.Button With {.Text = "Ok", .DialogResult = System.Windows.Forms.DialogResult.OK, .Location = New System.Drawing.Point(136, 280), .Size = New System.Drawing.Size(75, 28)}
        cmdAnnuler = New System.Windows.Forms.Button With {.Text = "Annuler", .DialogResult = System.Windows.Forms.DialogResult.Cancel, .Location = New System.Drawing.Point(217, 280), .Size = New System.Drawing.Size(75, 28)}
        Me.Controls.AddRange(New System.Windows.Forms.Control() {lstBorne, cmdOk, cmdAnnuler})
        Me.AcceptButton = cmdOk
        Me.CancelButton = cmdAnnuler
    End Sub

    ''' <summary>The filter file whose saved selection is checked when the list opens.</summary>
    Public Property FichierSelection() As String
        Get
            Return _FichierSelection
        End Get
        Set(ByVal Value As String)
            _FichierSelection = If(Value, String.Empty)
        End Set
    End Property

    Private Sub frmBorneSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ds As New DataSet
        If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect("SELECT DISTINCT Borne_Num, Borne_Lib FROM TSF_Borne ORDER BY Borne_Num", "Borne", ds) Then
            MessageBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim Choix As New List(Of String)
        If _FichierSelection <> "" Then
            Choix.AddRange(New Edition.XMLEdit(_FichierSelection).GetValeurXML("FiltreBorne", "").Split(","c))
        End If
        For Each row As DataRow In ds.Tables(0).Rows
            Dim b As New Borne With {.Num = CInt(row("Borne_Num")), .Libelle = CStr(row("Borne_Lib"))}
            lstBorne.Items.Add(b, Choix.Contains(b.Num.ToString))
        Next
    End Sub

    Public Sub SaveSelectionToXml(ByVal Fichier As String)
        Dim Nums As New List(Of String), Libs As New List(Of String)
        For Each b As Borne In lstBorne.CheckedItems
            Nums.Add(b.Num.ToString)
            Libs.Add(b.Libelle)
        Next
        Dim Xml As New Edition.XMLEdit(Fichier)
        Xml.SetValue("FiltreBorne", String.Join(",", Nums))
        Xml.SetValue("FiltreBorneTexte", If(Libs.Count = 0, "", "Bornes : " & String.Join(", ", Libs)))
    End Sub

End Class
