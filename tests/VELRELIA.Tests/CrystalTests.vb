Imports System.IO
Imports Xunit
Imports VELRELIA.Crystal

''' <summary>
''' Les éditions : l'appelant écrit le DataSet dans EditionDir\&lt;n&gt;.xml avec son schéma, puis
''' ouvre frmCrystal par PrintEtat ; la fenêtre est montrée sous le Xvfb des tests.
''' </summary>
Public Class CrystalTests
    Implements IDisposable

    Private ReadOnly EditionDir As String = Path.Combine(Path.GetTempPath(), "VELRELIA.Editions." & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(EditionDir)
        VELRELIA.Global.Variables.EditionDir = EditionDir
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(EditionDir, True)
    End Sub

    ' Comme les modules : suppression de l'ancien fichier, puis WriteXml avec le schéma.
    Private Sub Ecrire(ByVal ds As DataSet, ByVal Etat As Integer)
        Dim Fichier As String = EditionDir & "\" & Etat.ToString & ".xml"
        If File.Exists(Fichier) Then File.Delete(Fichier)
        ds.WriteXml(Fichier, XmlWriteMode.WriteSchema)
    End Sub

    ' Journal des passages au self (078, édition Self.JournalPassage = 101).
    Private Shared Function JournalPassage(ByVal NbLignes As Integer) As DataSet
        Dim ds As New DataSet
        Dim t As DataTable = ds.Tables.Add("Passage")
        t.Columns.Add("Hote_Elenom", GetType(String))
        t.Columns.Add("Hote_Elepre", GetType(String))
        t.Columns.Add("Division_Divcod", GetType(String))
        t.Columns.Add("Journal_Date", GetType(Date))
        t.Columns.Add("Borne_Lib", GetType(String))
        t.Columns.Add("Journal_Montant", GetType(Decimal))
        For i As Integer = 1 To NbLignes
            t.Rows.Add("NOM" & i, "Prénom", "6A", New Date(2026, 12, 14, 11, 30, 0).AddMinutes(i), "Self 1", 3.5D)
        Next
        Return ds
    End Function

    Private Shared Function Texte(ByVal frm As frmCrystal, ByVal Page As Integer) As String
        Return String.Join(vbLf, frm.Pages(Page).Select(Function(l) String.Join(" | ", l.Cellules)))
    End Function

    Private Shared Function NbLignesDonnees(ByVal frm As frmCrystal) As Integer
        Return frm.Pages.Sum(Function(p) p.Where(Function(l) l.Style = frmCrystal.StyleLigne.Donnee).Count())
    End Function

    <Fact>
    Public Sub EditionOuverteAvecSesLignes()
        Ecrire(JournalPassage(120), 101)
        Using frm As New frmCrystal("")
            frm.PrintEtat(101, 1, "JOURNAL DES PASSAGES" & vbCrLf & "Journée du 14/12/2026", "Sans filtre", New Hashtable From {{"bUseStagiaire", True}})
            frm.Show()
            Application.DoEvents()

            Assert.Equal("Edition 101 - JOURNAL DES PASSAGES", frm.Text)
            Assert.True(frm.Pages.Count > 1)
            Assert.Equal("Page 1 / " & frm.Pages.Count, frm.lblPage.Text)
            Assert.NotNull(frm.picPage.Image)
            Assert.Contains("JOURNAL DES PASSAGES", Texte(frm, 0))
            Assert.Contains("Sans filtre", Texte(frm, 0))
            Assert.Contains("NOM1 | Prénom | 6A", Texte(frm, 0))
            Assert.Equal(120, NbLignesDonnees(frm))
            ' Les pages suivantes reprennent l'en-tête des colonnes, la dernière finit la table.
            Assert.StartsWith("Hote_Elenom | Hote_Elepre", Texte(frm, frm.Pages.Count - 1))
            Assert.Contains("NOM120 |", Texte(frm, frm.Pages.Count - 1))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RePrintLastEditionRouvreLaDerniere()
        Ecrire(JournalPassage(3), 101)
        Dim Liste As New DataSet
        Liste.Tables.Add("Hote").Columns.Add("Hote_Elenom", GetType(String))
        Liste.Tables("Hote").Rows.Add("MARTIN")
        Ecrire(Liste, 5006)
        Using frm As New frmCrystal
            frm.PrintEtat(101, 1, "JOURNAL DES PASSAGES")
        End Using
        Using frm As New frmCrystal
            frm.PrintEtat(5006, 2, "LISTE DES FICHES", New Hashtable From {{"Periode", 3}})
        End Using

        Using rp As New frmCrystal
            Assert.True(rp.RePrintLastEdition())
            rp.Show()
            Application.DoEvents()
            Assert.Equal("Edition 5006 - LISTE DES FICHES", rp.Text)
            Assert.Contains("Etablissement n° 2", Texte(rp, 0))
            Assert.Contains("Periode : 3", Texte(rp, 0))
            Assert.Contains("MARTIN", Texte(rp, 0))
            rp.Close()
        End Using
    End Sub

    <Fact>
    Public Sub EditionSansLigneOuverteAvecSonTitre()
        Ecrire(JournalPassage(0), 101)
        Using frm As New frmCrystal
            frm.PrintEtat(101, 1, "JOURNAL DES PASSAGES")
            frm.Show()
            Application.DoEvents()
            Assert.Equal(1, frm.Pages.Count)
            Assert.Contains("JOURNAL DES PASSAGES", Texte(frm, 0))
            Assert.Contains("Hote_Elenom | Hote_Elepre", Texte(frm, 0))
            Assert.Equal(0, NbLignesDonnees(frm))
            frm.Close()
        End Using
    End Sub

End Class
