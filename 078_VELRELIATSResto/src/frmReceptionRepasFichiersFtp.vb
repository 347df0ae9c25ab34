''' <summary>
''' fenetre popup permettant de choisir un fichier de repas à réceptionner
''' </summary>
Public Class frmReceptionRepasFichiersFtp
    Inherits VELRELIA.Forms.PopupTS

#Region "Variables Privées"

    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)

    'objet de communication avec le serveur FTP
    Private monFTP As New VELRELIA.Web.FTP_Progress

    'nom du fichier choisi
    Private _FichierChoisi As String = ""

    'Pour le FTP
    Private _sUrl As String = ""
    Private _sLogin As String = ""
    Private _sPwd As String = ""

#End Region

#Region "Propriétés Publiques"

    ''' <summary>
    ''' Retourner le nom du fichier choisi
    ''' </summary>
    Public ReadOnly Property FichierChoisi() As String
        Get
            Return _FichierChoisi
        End Get
    End Property

#End Region

#Region "Constructeur"

    Public Sub New(ByVal sUrl As String, ByVal sLogin As String, ByVal sPwd As String)
        InitializeComponent()

        _sUrl = sUrl
        ' Force a trailing slash so that _sUrl & sFichier forms a valid path. For example,
        ' ".../repas" becomes ".../repas/a.xml" rather than ".../repasa.xml".
        If (Not _sUrl.EndsWith("/")) Then _sUrl &= "/"
        _sLogin = sLogin
        _sPwd = sPwd

    End Sub

#End Region

#Region "Evènements sur la Form"

    Private Sub frmReceptionRepasFichiersFtp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.aideajouter.png")
        ' Rights are combined by adding the flag values.
        BoutonsFichiersFtp.AccesBoutons(VELRELIA.Global.Droit._Ajouter + VELRELIA.Global.Droit._Modifier + VELRELIA.Global.Droit._Supprimer)
        cmdOk.AccesBoutons(VELRELIA.Global.Droit._Ajouter + VELRELIA.Global.Droit._Modifier + VELRELIA.Global.Droit._Supprimer)

        'au chargement, on affiche la liste des fichiers
        SelectListeFichiersFtp()
    End Sub

    ''' <summary>
    ''' actualisation manuelle de la liste des fichiers
    ''' </summary>
    Private Sub cmdActualiser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActualiser.Click
        SelectListeFichiersFtp()
    End Sub

    ''' <summary>
    ''' après confirmation, supprimer le fichier sélectionné
    ''' </summary>
    Private Sub BoutonsFichiersFtp_SupprimerClick() Handles BoutonsFichiersFtp.SupprimerClick
        ' Exactly one selected row is required, because DeleteFichierFtp reads Selected.Rows(0).
        If grdFichiersFtp.Selected.Rows.Count = 1 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprFichierFtp"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                DeleteFichierFtp()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectFichierFtp"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' sélection (ok) d'un fichier de repas à récupérer et copier en local
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If (grdFichiersFtp.Selected.Rows.Count = 1) Then
            Try
                'téléchargement du fichier
                Dim sFichier As String = CStr(grdFichiersFtp.Selected.Rows(0).Cells("Nom").Value)
                Dim sFilePathLocal As String = Global.VELRELIA.Global.Variables.AppDir & "\Temp\"
                If (Not System.IO.Directory.Exists(sFilePathLocal)) Then
                    ' The local Temp folder is created on first use.
                    System.IO.Directory.CreateDirectory(sFilePathLocal)
                End If
                Try
                    'affichage de la progress bar de récupération du fichier
                    Me.ProgressBar.Value = 0
                    Me.ProgressBar.Visible = True
                    Me.ProgressBar.Refresh()
                    'récupération du fichier à réceptionner
                    Select Case monFTP.TelechargerFichier(sFilePathLocal & sFichier, _sUrl & sFichier, _sLogin, _sPwd, Me.ProgressBar, 0, 0)
                        ' A server disconnection is treated as a finished download.
                        Case VELRELIA.Web.FTP_Progress.RETOUR_FTP.OK, VELRELIA.Web.FTP_Progress.RETOUR_FTP.DeconnectionServeur
                            'téléchargement du fichier OK
                        Case VELRELIA.Web.FTP_Progress.RETOUR_FTP.Erreur
                            Throw New Exception("Erreur : " & monFTP.GetDerniereErreur)
                    End Select
                Catch Ex As Exception
                    Throw New Exception(Ex.Message)
                Finally
                    ' Hide the progress bar whether the download succeeded or threw.
                    Me.ProgressBar.Visible = False
                End Try
                'OK, le choix et le téléchargement du fichier sont faits
                _FichierChoisi = sFilePathLocal & sFichier
                ' This is reached only when no exception was raised, so the caller can trust
                ' FichierChoisi when the result is OK.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Catch Ex As Exception
                MessageBox.Show("Erreur de téléchargement du fichier demandé." & vbCrLf & vbCrLf & Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectFichierFtp"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' fermeture de la form
    ''' </summary>
    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        ' Clear the choice so a cancelled popup never returns a file.
        _FichierChoisi = ""
        Me.Close()
    End Sub

#End Region

#Region "Méthodes Privées"

    ''' <summary>
    ''' Sélectionne les infos des fichiers de repas présents sur le serveur FTP
    ''' </summary>
    Private Sub SelectListeFichiersFtp()
        Dim dsResultatFtp As New DataSet

        Windows.Forms.Cursor.Current = Global.VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)
        Try
            dsResultatFtp = monFTP.RecupererContenuRepertoire(_sUrl, _sLogin, _sPwd)
            If (dsResultatFtp Is Nothing) Then
                Throw New Exception(monFTP.GetDerniereErreur)
            End If
            'suppression des répertoires et des fichiers qui ne sont pas des fichiers de repas
            Dim drLigne As DataRow
            ' Walk backwards so that deleting a row does not shift the index of rows still to be
            ' checked.
            For i As Integer = dsResultatFtp.Tables(0).Rows.Count - 1 To 0 Step -1
                drLigne = dsResultatFtp.Tables(0).Rows(i)
                ' Keep only .xml files, matched case-insensitively, and drop directories and
                ' "test.xml" whatever its case.
                If (drLigne.Item("IsRepertoire") OrElse (Not drLigne.Item("Nom").ToString.ToLower.EndsWith(".xml")) OrElse (drLigne.Item("Nom").ToString.ToLower = "test.xml")) Then
                    drLigne.Delete()
                End If
            Next
        Catch Ex As Exception
            MessageBox.Show("Erreur de récupération de la liste des fichiers à réceptionner par FTP." & vbCrLf & vbCrLf & Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On failure the grid is bound to Nothing, so the row count drops to 0 and OK and
            ' delete are disabled below.
            dsResultatFtp = Nothing
        End Try
        grdFichiersFtp.BeginUpdate()
        grdFichiersFtp.DataSource = dsResultatFtp
        grdFichiersFtp.DataBind()
        ' The layout is skipped when nothing is bound, because the columns it names would not
        ' exist.
        If Not (dsResultatFtp Is Nothing) Then ModifGridFichiersFtp()
        grdFichiersFtp.EndUpdate()
        ' OK and delete stay enabled only while the list has files.
        cmdOk.Enabled = (grdFichiersFtp.Rows.Count > 0)
        BoutonsFichiersFtp.SuppressionEnabled = grdFichiersFtp.Rows.Count > 0
        Windows.Forms.Cursor.Current = Global.VELRELIA.Affichage.Affichage.Curseur(Global.VELRELIA.Affichage.Affichage.Curseurs.PasAttente)
    End Sub

    ''' <summary>
    ''' Modification de la mise en page du grid des fichiers FTP
    ''' </summary>
    Private Sub ModifGridFichiersFtp()

        'Colonnes
        Dim _Bande As Infragistics.Win.UltraWinGrid.UltraGridBand = grdFichiersFtp.Bands(0)

        'Ajout des colonnes non présentes au chargement
        If Not _Bande.Columns.Exists("TailleTexte") Then
            ' This unbound column holds the readable size. The Exists check stops it being added
            ' again on each refresh.
            _Bande.Columns.Add("TailleTexte")
            _Bande.Columns("TailleTexte").DataType = GetType(String)
        End If

        'Libellés
        Dim colEnCours As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each colEnCours In _Bande.Columns
            ' Each caption comes from the resource key "<form name>.<column key>".
            colEnCours.Header.Caption = rmLibelle.GetString(Me.Name & "." & colEnCours.Key)
        Next

        'alignement
        _Bande.Columns("Taille").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        _Bande.Columns("TailleTexte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        'colonnes à cacher
        _Bande.Columns("IsRepertoire").Hidden = True
        _Bande.Columns("Taille").Hidden = True

        'taille de colonnes
        _Bande.Columns("Date").MaskInput = "dd/mm/yyyy hh:mm"
        _Bande.Columns("Date").Width = 110
        _Bande.Columns("Nom").Width = 200
        _Bande.Columns("TailleTexte").Width = 80

        'marquage les lignes comme on veut
        grdFichiersFtp.UpdateData()
        'plus de ligne active
        grdFichiersFtp.ActiveRow = Nothing
        'tri par date décroissante à l'affichage
        If (grdFichiersFtp.Bands(0).SortedColumns.Count = 0) Then
            ' The date sort is added only when the band has no sort, so it is not stacked on
            ' refresh.
            grdFichiersFtp.Bands(0).SortedColumns.Add("Date", True)
        End If

        Dim dteMaxDate As Date = Date.MinValue
        Dim rowEnCours As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each rowEnCours In grdFichiersFtp.Rows
            ' The first row is always selected, and after it only a row with a strictly later
            ' date. Since the grid sorts by date descending and allows a single selection, the
            ' most recent file ends up preselected, and on equal dates the first one is kept.
            If (dteMaxDate = Date.MinValue) OrElse (dteMaxDate < rowEnCours.Cells("Date").Value) Then
                dteMaxDate = CDate(rowEnCours.Cells("Date").Value)
                rowEnCours.Selected = True
            End If
            ' The raw size stays in the hidden "Taille" column, and the grid shows its text form
            ' here.
            rowEnCours.Cells("TailleTexte").Value = Conversion.Convert.Num1024ToText( _
                CDbl(rowEnCours.Cells("Taille").Value), "o")
        Next
        ' Commit the computed TailleTexte values to the grid.
        grdFichiersFtp.UpdateData()
    End Sub

    ''' <summary>
    ''' Suppression du fichier de repas
    ''' </summary>
    Private Sub DeleteFichierFtp()
        Try
            Dim sFichier As String = CStr(grdFichiersFtp.Selected.Rows(0).Cells("Nom").Value)
            'suppression du fichier
            Select Case monFTP.SupprimerFichier(_sUrl, sFichier, _sLogin, _sPwd, True)
                ' A file that is already missing counts as deleted, and the list is reloaded
                ' whatever the outcome.
                Case VELRELIA.Web.FTP_Progress.RETOUR_FTP.OK, VELRELIA.Web.FTP_Progress.RETOUR_FTP.FichierInexistent
                    'suppression ok
                Case VELRELIA.Web.FTP_Progress.RETOUR_FTP.Erreur
                    MessageBox.Show("Erreur de suppression du fichier" & vbCrLf & vbCrLf & "Détail :" & vbCrLf & monFTP.GetDerniereErreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
            'affichage de la liste des fichiers
            SelectListeFichiersFtp()
        Catch Ex As Exception
            MessageBox.Show("Erreur de suppression du fichier demandé." & vbCrLf & vbCrLf & Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
