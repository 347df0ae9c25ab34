<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("VELRELIA.Tests")>

''' <summary>
''' Aperçu et impression des éditions. L'appelant écrit le DataSet de l'édition dans
''' EditionDir\&lt;n&gt;.xml, puis appelle PrintEtat (ou PrintEtatELRETRA) et ShowDialog : la fenêtre
''' lit ce fichier et en montre les pages (titre, établissement, filtre, paramètres, puis les lignes
''' et les colonnes de chaque table) ; Imprimer les envoie par un PrintDocument sur l'imprimante
''' choisie par l'appelant. Les modèles d'état (.rpt) et leur moteur ne sont pas repris : chaque
''' table est mise en page comme une liste, et le tri demandé est celui des lignes écrites.
''' </summary>
Public Class frmCrystal

    ''' <summary>
    ''' Numéros des éditions nommées ici (gestion des clefs, mêmes numéros que GestClef de
    ''' VELRELIA.Edition ; 700 et 710 nomment aussi les réglages XML des onglets).
    ''' </summary>
    Public Enum EditionXML
        GestionClefHote = 700
        GestionClefHoteListeClefsDetenues = 701
        GestionClefHoteListeDetailDetenteurs = 702
        GestionClefHoteListeSimplifieDetenteurs = 703
        GestionClefHoteListePortesOuvertes = 706
        GestionClefClef = 710
    End Enum

    ' Une édition demandée : de quoi relire son fichier et la remettre en page.
    Private Class Edition
        Public Etat As Integer
        Public Etab_Id As Integer
        Public Titre As String = ""
        Public Filtre As String = ""
        Public Parametres As Hashtable
        Public ELRETRA As Boolean
        Public Quotient As Integer
        Public Periode As Integer
    End Class

    Friend Enum StyleLigne
        Titre
        Info
        Table
        Entete
        Donnee
    End Enum

    ' Une ligne mise en page ; les lignes d'une table ont leurs colonnes.
    Friend Class Ligne
        Public Style As StyleLigne
        Public Cellules() As String
        Public Largeurs() As Single
        Public ADroite() As Boolean
        Public Entete As Ligne          ' en-tête de sa table, repris en haut de page
    End Class

    ' Page A4 en centièmes de pouce (l'unité du PrintDocument), marges comprises.
    Private Const LargeurPage As Integer = 827
    Private Const HauteurPage As Integer = 1169
    Private Const Marge As Integer = 50
    Private Const HauteurPied As Integer = 20

    Private Shared ReadOnly PoliceTitre As New Font("Arial", 12, FontStyle.Bold)
    Private Shared ReadOnly PoliceInfo As New Font("Arial", 8, FontStyle.Italic)
    Private Shared ReadOnly PoliceTable As New Font("Arial", 9, FontStyle.Bold)
    Private Shared ReadOnly PoliceEntete As New Font("Arial", 8, FontStyle.Bold)
    Private Shared ReadOnly PoliceDonnee As New Font("Arial", 8)

    ' La dernière édition ouverte, que RePrintLastEdition reprend.
    Private Shared _DerniereEdition As Edition

    Private _Imprimante As String = String.Empty
    Private _Edition As Edition
    Private _Pages As New List(Of List(Of Ligne))
    Private _PageCourante As Integer
    Private _PageImprimee As Integer
    Private _ImpressionEffectuee As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>Imprimante choisie par l'appelant (vide : imprimante par défaut).</summary>
    Public Sub New(ByVal Imprimante As String)
        Me.New()
        _Imprimante = If(Imprimante, String.Empty)
    End Sub

    ''' <summary>Vrai dès que l'édition a été envoyée à l'imprimante.</summary>
    Public ReadOnly Property ImpressionEffectuee() As Boolean
        Get
            Return _ImpressionEffectuee
        End Get
    End Property

    ''' <summary>Les pages mises en page de l'édition ouverte.</summary>
    Friend ReadOnly Property Pages() As List(Of List(Of Ligne))
        Get
            Return _Pages
        End Get
    End Property

#Region " Ouverture des éditions "

    Public Sub PrintEtat(ByVal Etat As Integer, ByVal Etab_Id As Integer, ByVal Titre As String)
        Charger(New Edition With {.Etat = Etat, .Etab_Id = Etab_Id, .Titre = Titre})
    End Sub

    Public Sub PrintEtat(ByVal Etat As Integer, ByVal Etab_Id As Integer, ByVal Titre As String, ByVal Filtre As String)
        Charger(New Edition With {.Etat = Etat, .Etab_Id = Etab_Id, .Titre = Titre, .Filtre = Filtre})
    End Sub

    Public Sub PrintEtat(ByVal Etat As Integer, ByVal Etab_Id As Integer, ByVal Titre As String, ByVal Parametres As Hashtable)
        Charger(New Edition With {.Etat = Etat, .Etab_Id = Etab_Id, .Titre = Titre, .Parametres = Parametres})
    End Sub

    Public Sub PrintEtat(ByVal Etat As Integer, ByVal Etab_Id As Integer, ByVal Titre As String, ByVal Filtre As String, ByVal Parametres As Hashtable)
        Charger(New Edition With {.Etat = Etat, .Etab_Id = Etab_Id, .Titre = Titre, .Filtre = Filtre, .Parametres = Parametres})
    End Sub

    ''' <summary>
    ''' Tri : valeur de l'énumération Tri de VELRELIA.Global. Le tri se faisait dans le modèle d'état,
    ''' qui n'est pas repris : les lignes restent dans l'ordre où l'appelant les a écrites.
    ''' </summary>
    Public Sub PrintEtat(ByVal Etat As Integer, ByVal Etab_Id As Integer, ByVal Titre As String, ByVal Filtre As String, ByVal Tri As Integer)
        PrintEtat(Etat, Etab_Id, Titre, Filtre)
    End Sub

    Public Sub PrintEtat(ByVal Etat As Integer, ByVal Etab_Id As Integer, ByVal Titre As String, ByVal Tri As Integer, ByVal Parametres As Hashtable)
        PrintEtat(Etat, Etab_Id, Titre, Parametres)
    End Sub

    Public Sub PrintEtat(ByVal Etat As Integer, ByVal Etab_Id As Integer, ByVal Titre As String, ByVal Filtre As String, ByVal Tri As Integer, ByVal Parametres As Hashtable)
        PrintEtat(Etat, Etab_Id, Titre, Filtre, Parametres)
    End Sub

    ''' <summary>Editions ELRETRA : elles portent le quotient et la période au lieu de l'établissement.</summary>
    Public Sub PrintEtatELRETRA(ByVal Etat As Integer, ByVal Quotient As Integer, ByVal Periode As Integer, ByVal Titre As String, ByVal Parametres As Hashtable)
        PrintEtatELRETRA(Etat, Quotient, Periode, Titre, String.Empty, Parametres)
    End Sub

    Public Sub PrintEtatELRETRA(ByVal Etat As Integer, ByVal Quotient As Integer, ByVal Periode As Integer, ByVal Titre As String, ByVal Filtre As String, ByVal Parametres As Hashtable)
        Charger(New Edition With {.Etat = Etat, .ELRETRA = True, .Quotient = Quotient, .Periode = Periode, .Titre = Titre, .Filtre = Filtre, .Parametres = Parametres})
    End Sub

    Public Sub PrintEtatELRETRA(ByVal Etat As Integer, ByVal Quotient As Integer, ByVal Periode As Integer, ByVal Titre As String, ByVal Tri As Integer, ByVal Parametres As Hashtable)
        PrintEtatELRETRA(Etat, Quotient, Periode, Titre, String.Empty, Parametres)
    End Sub

    Public Sub PrintEtatELRETRA(ByVal Etat As Integer, ByVal Quotient As Integer, ByVal Periode As Integer, ByVal Titre As String, ByVal Filtre As String, ByVal Tri As Integer, ByVal Parametres As Hashtable)
        PrintEtatELRETRA(Etat, Quotient, Periode, Titre, Filtre, Parametres)
    End Sub

    ''' <summary>
    ''' Rouvre la dernière édition (son fichier XML relu). Faux, sans fenêtre à ouvrir, quand aucune
    ''' édition n'a encore été ouverte ou que son fichier ne se relit pas.
    ''' </summary>
    Public Function RePrintLastEdition() As Boolean
        If _DerniereEdition Is Nothing Then Return False
        Try
            Charger(_DerniereEdition)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Imprime l'édition ouverte sans l'aperçu.</summary>
    Public Sub PrintDirectly()
        Imprimer()
    End Sub

    ' Lit EditionDir\<n>.xml (avec ou sans schéma) et met l'édition en page.
    Private Sub Charger(ByVal ed As Edition)
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine([Global].Variables.EditionDir, ed.Etat.ToString & ".xml"))

        _Edition = ed
        _DerniereEdition = ed
        Dim Titre As String = If(ed.Titre, String.Empty).Trim()
        Me.Text = "Edition " & ed.Etat.ToString & If(Titre = String.Empty, String.Empty, " - " & Titre.Split(New Char() {ControlChars.Cr, ControlChars.Lf})(0))

        MiseEnPage(ds)
        AfficherPage(0)
    End Sub

#End Region

#Region " Mise en page "

    Private Shared Function Police(ByVal Style As StyleLigne) As Font
        Select Case Style
            Case StyleLigne.Titre : Return PoliceTitre
            Case StyleLigne.Info : Return PoliceInfo
            Case StyleLigne.Table : Return PoliceTable
            Case StyleLigne.Entete : Return PoliceEntete
            Case Else : Return PoliceDonnee
        End Select
    End Function

    Private Shared Function Hauteur(ByVal Style As StyleLigne) As Single
        Return Police(Style).GetHeight(100)
    End Function

    Private Shared Function Texte(ByVal Valeur As Object) As String
        If Valeur Is Nothing OrElse IsDBNull(Valeur) Then Return String.Empty
        If TypeOf Valeur Is Date Then
            Dim d As Date = CDate(Valeur)
            Return If(d.TimeOfDay = TimeSpan.Zero, d.ToShortDateString, d.ToString("g"))
        End If
        Return Convert.ToString(Valeur)
    End Function

    Private Shared Sub AjouterTexte(ByVal Lignes As List(Of Ligne), ByVal Style As StyleLigne, ByVal Valeur As String)
        For Each s As String In If(Valeur, String.Empty).Replace(vbCrLf, vbLf).Split(New Char() {ControlChars.Lf, ControlChars.Cr})
            If s.Trim <> String.Empty Then Lignes.Add(New Ligne With {.Style = Style, .Cellules = New String() {s.Trim}})
        Next
    End Sub

    ' En-tête de l'édition, puis chaque table : son nom, ses colonnes et ses lignes ; les lignes
    ' sont ensuite réparties en pages, l'en-tête des colonnes repris en haut de chaque page.
    Private Sub MiseEnPage(ByVal ds As DataSet)
        Dim Lignes As New List(Of Ligne)
        Dim Largeur As Single = LargeurPage - 2 * Marge

        AjouterTexte(Lignes, StyleLigne.Titre, _Edition.Titre)
        If _Edition.ELRETRA Then
            AjouterTexte(Lignes, StyleLigne.Info, "Quotient n° " & _Edition.Quotient & " - Période n° " & _Edition.Periode)
        Else
            AjouterTexte(Lignes, StyleLigne.Info, "Etablissement n° " & _Edition.Etab_Id)
        End If
        AjouterTexte(Lignes, StyleLigne.Info, _Edition.Filtre)
        If _Edition.Parametres IsNot Nothing Then
            Dim Cles As New List(Of String)
            For Each Cle As Object In _Edition.Parametres.Keys
                Dim v As Object = _Edition.Parametres(Cle)
                If v IsNot Nothing AndAlso Not TypeOf v Is Boolean Then Cles.Add(CStr(Cle))
            Next
            Cles.Sort()
            For Each Cle As String In Cles
                AjouterTexte(Lignes, StyleLigne.Info, Cle & " : " & Texte(_Edition.Parametres(Cle)))
            Next
        End If
        AjouterTexte(Lignes, StyleLigne.Info, "Edité le " & Now.ToString("g"))

        For Each Table As DataTable In ds.Tables
            If Table.Columns.Count = 0 Then Continue For
            Dim n As Integer = Table.Columns.Count
            Dim Poids(n - 1) As Single
            Dim ADroite(n - 1) As Boolean
            Dim Noms(n - 1) As String
            For j As Integer = 0 To n - 1
                Dim Colonne As DataColumn = Table.Columns(j)
                Noms(j) = Colonne.Caption
                Poids(j) = Math.Max(4, Math.Min(30, Noms(j).Length))
                Select Case Type.GetTypeCode(Colonne.DataType)
                    Case TypeCode.Byte, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Decimal, TypeCode.Double, TypeCode.Single
                        ADroite(j) = True
                End Select
            Next
            For Each Row As DataRow In Table.Rows
                For j As Integer = 0 To n - 1
                    Poids(j) = Math.Max(Poids(j), Math.Min(30, Texte(Row(j)).Length))
                Next
            Next
            Dim Total As Single = 0
            For Each p As Single In Poids : Total += p : Next
            Dim Largeurs(n - 1) As Single
            For j As Integer = 0 To n - 1
                Largeurs(j) = Largeur * Poids(j) / Total
            Next

            Lignes.Add(New Ligne With {.Style = StyleLigne.Table, .Cellules = New String() {Table.TableName}})
            Dim Entete As New Ligne With {.Style = StyleLigne.Entete, .Cellules = Noms, .Largeurs = Largeurs, .ADroite = ADroite}
            Lignes.Add(Entete)
            For Each Row As DataRow In Table.Rows
                Dim Cellules(n - 1) As String
                For j As Integer = 0 To n - 1
                    Cellules(j) = Texte(Row(j))
                Next
                Lignes.Add(New Ligne With {.Style = StyleLigne.Donnee, .Cellules = Cellules, .Largeurs = Largeurs, .ADroite = ADroite, .Entete = Entete})
            Next
        Next

        _Pages.Clear()
        Dim Page As New List(Of Ligne)
        Dim y As Single = 0
        Dim Bas As Single = HauteurPage - 2 * Marge - HauteurPied
        For Each l As Ligne In Lignes
            If y + Hauteur(l.Style) > Bas AndAlso Page.Count > 0 Then
                _Pages.Add(Page)
                Page = New List(Of Ligne)
                y = 0
                If l.Style = StyleLigne.Donnee Then
                    Page.Add(l.Entete)
                    y += Hauteur(StyleLigne.Entete)
                End If
            End If
            Page.Add(l)
            y += Hauteur(l.Style)
        Next
        _Pages.Add(Page)
    End Sub

    ' Dessine une page, son coin haut gauche (marges ôtées) en (Gauche, Haut), en centièmes de pouce.
    Private Sub DessinerPage(ByVal g As Graphics, ByVal Index As Integer, ByVal Gauche As Single, ByVal Haut As Single)
        Dim Largeur As Single = LargeurPage - 2 * Marge
        Dim y As Single = Haut
        Using Format As New StringFormat(StringFormatFlags.NoWrap)
            Format.Trimming = StringTrimming.EllipsisCharacter
            For Each l As Ligne In _Pages(Index)
                Dim h As Single = Hauteur(l.Style)
                Select Case l.Style
                    Case StyleLigne.Entete, StyleLigne.Donnee
                        Dim x As Single = Gauche
                        For j As Integer = 0 To l.Cellules.Length - 1
                            Format.Alignment = If(l.ADroite(j), StringAlignment.Far, StringAlignment.Near)
                            g.DrawString(l.Cellules(j), Police(l.Style), Brushes.Black, New RectangleF(x + 2, y, l.Largeurs(j) - 4, h), Format)
                            x += l.Largeurs(j)
                        Next
                        If l.Style = StyleLigne.Entete Then g.DrawLine(Pens.Black, Gauche, y + h, Gauche + Largeur, y + h)
                    Case Else
                        Format.Alignment = If(l.Style = StyleLigne.Titre, StringAlignment.Center, StringAlignment.Near)
                        g.DrawString(l.Cellules(0), Police(l.Style), Brushes.Black, New RectangleF(Gauche, y, Largeur, h), Format)
                End Select
                y += h
            Next
            Format.Alignment = StringAlignment.Far
            g.DrawString("Page " & (Index + 1) & " / " & _Pages.Count, PoliceInfo, Brushes.Black, _
                         New RectangleF(Gauche, Haut + HauteurPage - 2 * Marge - Hauteur(StyleLigne.Info), Largeur, Hauteur(StyleLigne.Info)), Format)
        End Using
    End Sub

#End Region

#Region " Aperçu et impression "

    Private Sub AfficherPage(ByVal Index As Integer)
        _PageCourante = Index
        Dim Image As New Bitmap(LargeurPage, HauteurPage)
        Image.SetResolution(100, 100)
        Using g As Graphics = Graphics.FromImage(Image)
            g.Clear(Color.White)
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
            g.DrawRectangle(Pens.Gray, 0, 0, LargeurPage - 1, HauteurPage - 1)
            DessinerPage(g, Index, Marge, Marge)
        End Using
        If picPage.Image IsNot Nothing Then picPage.Image.Dispose()
        picPage.Image = Image
        lblPage.Text = "Page " & (Index + 1) & " / " & _Pages.Count
        btnPrecedente.Enabled = Index > 0
        btnSuivante.Enabled = Index < _Pages.Count - 1
    End Sub

    ' Envoie toutes les pages sur l'imprimante choisie.
    Private Sub Imprimer()
        Using Document As New PrintDocument
            If _Imprimante <> String.Empty Then Document.PrinterSettings.PrinterName = _Imprimante
            Document.DocumentName = Me.Text
            Document.DefaultPageSettings.Margins = New Margins(Marge, Marge, Marge, Marge)
            _PageImprimee = 0
            AddHandler Document.PrintPage, AddressOf Document_PrintPage
            Document.Print()
        End Using
        _ImpressionEffectuee = True
    End Sub

    Private Sub Document_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim Zone As Rectangle = e.MarginBounds
        ' La page est réduite si la feuille de l'imprimante est plus petite que l'A4.
        Dim Echelle As Single = Math.Min(1.0F, Math.Min(Zone.Width / CSng(LargeurPage - 2 * Marge), Zone.Height / CSng(HauteurPage - 2 * Marge)))
        e.Graphics.TranslateTransform(Zone.Left, Zone.Top)
        e.Graphics.ScaleTransform(Echelle, Echelle)
        DessinerPage(e.Graphics, _PageImprimee, 0, 0)
        _PageImprimee += 1
        e.HasMorePages = _PageImprimee < _Pages.Count
    End Sub

    Private Sub btnImprimer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImprimer.Click
        Try
            Imprimer()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnPrecedente_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrecedente.Click
        If _PageCourante > 0 Then AfficherPage(_PageCourante - 1)
    End Sub

    Private Sub btnSuivante_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSuivante.Click
        If _PageCourante < _Pages.Count - 1 Then AfficherPage(_PageCourante + 1)
    End Sub

#End Region

End Class
