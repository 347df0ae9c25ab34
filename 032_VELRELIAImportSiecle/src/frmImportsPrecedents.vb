''' <summary>
''' Détail des imports précédents : chaque import enregistre son rapport dans AppDir
''' (ImportDataSiecle.EnregistrerRapportImport, nommé d'après Constantes.FICHIER_RAPPORT). La liste
''' montre ces rapports, du plus récent au plus ancien ; celui qu'on choisit affiche ses paramètres
''' (établissement, fichiers Siècle), son rapport de fin et les élèves qu'il n'a pas traités.
''' </summary>
Public Class frmImportsPrecedents
    Inherits System.Windows.Forms.Form

    Private _Fichiers As New List(Of String)
    Friend WithEvents lstImports As ListBox
    Friend WithEvents txtRapport As TextBox
    Friend WithEvents grdHotesNonTraites As DataGridView
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer

    Public Sub New()
        lstImports = New ListBox
        txtRapport = New TextBox
        grdHotesNonTraites = New DataGridView
        cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.SuspendLayout()
        lstImports.Location = New Point(8, 8)
        lstImports.Size = New Size(200, 420)
        lstImports.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
        txtRapport.Multiline = True
        txtRapport.ReadOnly = True
        txtRapport.ScrollBars = ScrollBars.Vertical
        txtRapport.Location = New Point(216, 8)
        txtRapport.Size = New Size(568, 180)
        txtRapport.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        grdHotesNonTraites.ReadOnly = True
        grdHotesNonTraites.AllowUserToAddRows = False
        grdHotesNonTraites.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        grdHotesNonTraites.Location = New Point(216, 196)
        grdHotesNonTraites.Size = New Size(568, 232)
        grdHotesNonTraites.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        cmdFermer.Location = New Point(684, 436)
        cmdFermer.Size = New Size(100, 28)
        cmdFermer.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.ClientSize = New Size(792, 472)
        Me.Controls.AddRange(New Control() {lstImports, txtRapport, grdHotesNonTraites, cmdFermer})
        Me.CancelButton = cmdFermer
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Détail des imports précédents"
        Me.ResumeLayout(False)
    End Sub

    Private Sub frmImportsPrecedents_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If System.IO.Directory.Exists(AppDir) Then
            _Fichiers.AddRange(System.IO.Directory.GetFiles(AppDir, Constantes.FICHIER_RAPPORT_FORMAT))
        End If
        ' La date et l'heure (aaaa-MM-jj_HH_mm_ss) sont dans le nom : l'ordre des noms est celui des imports.
        _Fichiers.Sort()
        _Fichiers.Reverse()
        For Each sFichier As String In _Fichiers
            lstImports.Items.Add(System.IO.Path.GetFileNameWithoutExtension(sFichier))
        Next
        If lstImports.Items.Count > 0 Then
            lstImports.SelectedIndex = 0
        Else
            txtRapport.Text = "Aucun import précédent."
        End If
    End Sub

    Private Sub lstImports_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstImports.SelectedIndexChanged
        If lstImports.SelectedIndex < 0 Then Exit Sub
        Dim dts As New DataSet
        Try
            dts.ReadXml(_Fichiers(lstImports.SelectedIndex), XmlReadMode.ReadSchema)
        Catch ex As Exception
            txtRapport.Text = ex.Message
            grdHotesNonTraites.DataSource = Nothing
            Exit Sub
        End Try

        Dim sTexte As String = ""
        If dts.Tables.Contains("Parametres") AndAlso dts.Tables("Parametres").Rows.Count > 0 Then
            Dim dtr As DataRow = dts.Tables("Parametres").Rows(0)
            sTexte = "Import du " & dtr("DateImport").ToString & vbNewLine
            sTexte &= "Etablissement : " & dtr("Etab").ToString & vbNewLine
            sTexte &= "Fichier des élèves : " & dtr("FichierEleves").ToString & vbNewLine
            sTexte &= "Fichier des IBAN : " & dtr("FichierIBAN").ToString & vbNewLine
            sTexte &= "Fichier des jours : " & dtr("FichierJours").ToString & vbNewLine & vbNewLine
            sTexte &= dtr("RapportFin").ToString
        End If
        txtRapport.Text = sTexte
        If dts.Tables.Contains("HotesNonTraites") Then
            grdHotesNonTraites.DataSource = dts.Tables("HotesNonTraites")
        Else
            grdHotesNonTraites.DataSource = Nothing
        End If
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

End Class
