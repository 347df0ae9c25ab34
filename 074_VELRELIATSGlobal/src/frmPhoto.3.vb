' Manages the photo paths stored for people in the TSF_Hote table, from a tabbed form. It offers
' automatic matching of JPG files to people, clearing of paths for a filtered set, moving of every
' stored path to a new folder, resizing of a folder of pictures, and a photo grid per division
' that can also be printed. For automatic matching, the Apply button validates the input and asks
' for confirmation. UpdateAttribPhotoAuto then indexes the files, GetNomFichierAttribAuto builds
' each person's expected name, and UpdateCheminPhoto stores the match. Tabs are loaded lazily
' through their Tag flags, and the resize pass reads the folders chosen by the two folder buttons.
Imports VELRELIA.Global
Imports VELRELIA.Crystal
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System.Resources

Partial Public Class frmPhoto

    Inherits FormTS

#Region "Variables Diverses"


#End Region

#Region "Constantes"
#End Region

#Region "Attribution automatique"

    ''' <summary>
    ''' Shows an example file name for the predefined field chosen, so the user sees what each file
    ''' must be called.
    ''' </summary>
    Private Sub cboAttribAutoChamp_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAttribAutoChamp.ValueChanged
        Dim sAvertissement As String

        ' The case note is true because both the file names and the expected names are upper-cased
        ' before they are compared.
        sAvertissement = vbCrLf & "Ne tient pas comptes des Majuscules / Minuscules"

        Select Case cboAttribAutoChamp.Value
            Case "Hote_ElenomElepre"
                lblAttribAutoExemple.Text = "Exemple : DUPOND_Patrice.JPG"
                lblAttribAutoExemple.Text += sAvertissement
            Case "Hote_ElepreElenom"
                lblAttribAutoExemple.Text = "Exemple : Patrice_DUPOND.JPG"
                lblAttribAutoExemple.Text += sAvertissement
            Case "HoteInfos_Elenoet"
                lblAttribAutoExemple.Text = "Exemple : 00125.JPG"
                lblAttribAutoExemple.Text += sAvertissement
            ' The two card fields get no case note, since their example holds only digits.
            Case "Hote_Carte", "Hote_Carte2"
                lblAttribAutoExemple.Text = "Exemple : 12345.JPG"
            Case "HoteInfos_Identifiant"
                lblAttribAutoExemple.Text = "Exemple : 12345AB.JPG"
                lblAttribAutoExemple.Text += sAvertissement
            Case "HoteInfos_INE"
                lblAttribAutoExemple.Text = "Exemple : 12345123450.JPG"
                lblAttribAutoExemple.Text += sAvertissement
        End Select

    End Sub

    Private Sub cmdAttribAutoAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAttribAutoAppliquer.Click
        Dim sCommentaire As String

        ' A free format is checked before the confirmation box, so an invalid one never reaches
        ' UpdateAttribPhotoAuto.
        If optAttribAutoChamp.Value = "Libre" AndAlso IsSaisieValideAttribAutoChampLibre() = False Then
            txtAttribAutoChampLibre.Focus()
            MessageBox.Show("Le format libre indiqué n'est pas correct." & vbCrLf & _
                            vbCrLf & "Veuillez le modifier.", _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Exit Sub
        End If

        sCommentaire = ""
        If chkAttribAutoEffacer.Checked Then
            sCommentaire = "Vous avez choisi d'écraser les chemins existants déjà attribués." & vbCrLf
        End If
        sCommentaire += "Etes-vous sûr de vouloir continuer ?"
        ' No is the default button, so pressing Enter cancels the run.
        If MessageBox.Show(sCommentaire, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            UpdateAttribPhotoAuto()
        End If

    End Sub

    ''' <summary>
    ''' Le format libre est valide s'il contient au moins une balise, toutes connues, et aucun
    ''' caractère interdit dans un nom de fichier.
    ''' </summary>
    Private Function IsSaisieValideAttribAutoChampLibre() As Boolean
        Dim sFormat As String = txtAttribAutoChampLibre.Text.Trim.ToUpper
        Dim sReste As String = sFormat

        ' An empty or blank format is refused before any tag is removed.
        If sFormat = "" Then Return False
        For Each sBalise As String In BalisesAttribAuto.Keys
            sReste = sReste.Replace(sBalise, "")
        Next
        ' If removing every known tag left the text unchanged, it held no tag. For example,
        ' "[AGE]" stays "[AGE]" and is refused, while "[NOM]_[PRENOM]" leaves "_" and passes on.
        If sReste.Length = sFormat.Length Then Return False
        ' A leftover bracket means an unknown or broken tag. For example, "[NOM][AGE]" leaves
        ' "[AGE]" and is refused.
        If sReste.IndexOfAny("[]".ToCharArray) >= 0 Then Return False
        ' What remains becomes literal text in the expected file name, so it must hold no
        ' character that a file name forbids.
        Return sReste.IndexOfAny(System.IO.Path.GetInvalidFileNameChars) < 0
    End Function

    ''' <summary>Balises du format libre et champ de la fiche que chacune remplace.</summary>
    Private ReadOnly Property BalisesAttribAuto() As Dictionary(Of String, String)
        Get
            ' A new dictionary is built on each read. Each value is a column that the query in
            ' UpdateAttribPhotoAuto must select, so a new tag needs its column added there too.
            Dim lst As New Dictionary(Of String, String)
            lst.Add("[NOM]", "Hote_Elenom")
            lst.Add("[PRENOM]", "Hote_Elepre")
            lst.Add("[ELENOET]", "HoteInfos_Elenoet")
            lst.Add("[IDENTIFIANT]", "HoteInfos_Identifiant")
            lst.Add("[INE]", "HoteInfos_INE")
            lst.Add("[CARTE2]", "Hote_Carte2")
            lst.Add("[CARTE]", "Hote_Carte")
            Return lst
        End Get
    End Property

    ''' <summary>
    ''' Nom de fichier attendu (sans extension, en majuscules) pour une personne, selon le format
    ''' prédéfini choisi ou le format libre.
    ''' </summary>
    Private Function GetNomFichierAttribAuto(ByVal row As DataRow) As String
        Dim sNom As String
        If optAttribAutoChamp.Value = "Libre" Then
            ' Tags are matched on the upper-cased format, so "[nom]" works like "[NOM]".
            sNom = txtAttribAutoChampLibre.Text.Trim.ToUpper
            For Each balise As KeyValuePair(Of String, String) In BalisesAttribAuto
                ' A null field gives an empty string, so the tag just disappears. For example,
                ' "[NOM]_[PRENOM]" with a null first name gives "DUPOND_".
                sNom = sNom.Replace(balise.Key, row(balise.Value).ToString.Trim)
            Next
        Else
            Select Case cboAttribAutoChamp.Value
                Case "Hote_ElenomElepre"
                    ' Predefined name pairs are joined with an underscore. For example, Dupond and
                    ' Patrice give "DUPOND_PATRICE" after the final upper-casing.
                    sNom = row("Hote_Elenom").ToString.Trim & "_" & row("Hote_Elepre").ToString.Trim
                Case "Hote_ElepreElenom"
                    sNom = row("Hote_Elepre").ToString.Trim & "_" & row("Hote_Elenom").ToString.Trim
                Case Else
                    ' Every other predefined choice is used directly as a column name, so the
                    ' combo values must match the columns selected in UpdateAttribPhotoAuto.
                    sNom = row(CStr(cboAttribAutoChamp.Value)).ToString.Trim
            End Select
        End If
        ' Upper-casing here matches the file keys built in UpdateAttribPhotoAuto, which makes the
        ' comparison case-blind.
        Return sNom.ToUpper
    End Function

    ''' <summary>
    ''' Attribue à chaque personne du filtre la photo du dossier choisi dont le nom correspond à
    ''' son champ (sans tenir compte de la casse) ; les chemins existants ne sont remplacés que si
    ''' "Ecraser les chemins existants" est coché.
    ''' </summary>
    Private Sub UpdateAttribPhotoAuto()
        Dim ds As New DataSet
        Dim sReq As String
        Dim lstFichiers As New Dictionary(Of String, String)
        Dim iNbAttrib As Integer = 0

        ' The folder is checked before the wait cursor is set, so this early exit leaves the
        ' cursor unchanged.
        If Not System.IO.Directory.Exists(txtAttribAutoChemin.Text) Then
            MessageBox.Show("Veuillez sélectionner le dossier des photos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)
        ' The subfolder option widens the file search to the whole tree below the chosen folder.
        Dim option_ As System.IO.SearchOption = IIf(chkAttribAutoParcourirSousRepertoires.Checked, System.IO.SearchOption.AllDirectories, System.IO.SearchOption.TopDirectoryOnly)
        For Each sFichier As String In System.IO.Directory.GetFiles(txtAttribAutoChemin.Text, "*.*", option_)
            ' Only the .JPG extension, in any case, is kept. For ".jpeg" files, GetExtension
            ' returns ".JPEG", so they are skipped. Keys are upper-case base names, so
            ' "Dupond_Patrice.jpg" becomes "DUPOND_PATRICE". When two files share a base name, the
            ' first one returned by GetFiles is kept.
            If System.IO.Path.GetExtension(sFichier).ToUpper = ".JPG" AndAlso Not lstFichiers.ContainsKey(System.IO.Path.GetFileNameWithoutExtension(sFichier).ToUpper) Then
                lstFichiers.Add(System.IO.Path.GetFileNameWithoutExtension(sFichier).ToUpper, sFichier)
            End If
        Next

        ' The selected columns are exactly those that GetNomFichierAttribAuto and
        ' BalisesAttribAuto may read from a row.
        sReq = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, TSF_Hote.Hote_Carte, TSF_Hote.Hote_Carte2, "
        sReq &= "   TSF_HoteInfos.HoteInfos_Elenoet, TSF_HoteInfos.HoteInfos_Identifiant, TSF_HoteInfos.HoteInfos_INE "
        sReq &= "FROM TSF_Hote "
        sReq &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        ' Division and regime columns are not selected. Only the filter fragment appended below
        ' can refer to these joins.
        sReq &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sReq &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sReq &= "WHERE TSF_Hote.Hote_Supprime = False "
        sReq &= "   AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        ' Without the overwrite option, only people with a null or empty photo path are fetched,
        ' so existing paths are left alone.
        If Not chkAttribAutoEffacer.Checked Then sReq &= "   AND COALESCE(TSF_Hote.Hote_Photo, '') = '' "
        ' The filter text is appended right after the other conditions, so it has to continue the
        ' WHERE clause.
        If filterHote.Checked Then sReq &= filterHote.WhereValue & " "

        If Not BDD.ExecuteSelect(sReq, "Hote", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            For Each row As DataRow In ds.Tables("Hote").Rows
                Dim sNom As String = GetNomFichierAttribAuto(row)
                ' An empty expected name is never looked up, so people whose field is blank are
                ' skipped.
                If sNom <> "" AndAlso lstFichiers.ContainsKey(sNom) Then
                    ' The first failed update stops the loop; its error has already been shown by
                    ' UpdateCheminPhoto.
                    If Not UpdateCheminPhoto(CInt(row("Hote_Id")), lstFichiers(sNom)) Then Exit For
                    iNbAttrib += 1
                End If
            Next
            ' The count covers only the updates made before any failure.
            MessageBox.Show(iNbAttrib & " photo(s) attribuée(s).", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Fleche)
    End Sub

#End Region

#Region "Remise à Zéro des photos"

    Private Sub cmdRaz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRaz.Click
        Dim sCommentaire As String
        Dim iNbPhotos As Integer

        sCommentaire = ""

        ' GetNbCheminsASupprimer returns -1 after it has already shown its own error, so nothing
        ' more is shown here.
        iNbPhotos = GetNbCheminsASupprimer()
        Select Case iNbPhotos
            Case -1
                Exit Sub
            Case 0
                MessageBox.Show("Aucune donnée à supprimer", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Case 1
                sCommentaire = "Vous êtes sur le point de supprimer un chemin de photo."
            ' Zero and negative counts have already left the method, so every other value is
            ' covered by this case.
            Case Is > 1
                sCommentaire = "Vous êtes sur le point de supprimer " & iNbPhotos & " chemins de photo."
        End Select

        sCommentaire += vbCrLf & vbCrLf & "Etes-vous sûr de vouloir continuer ?"
        If MessageBox.Show(sCommentaire, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            DeleteAttribPhoto()
        End If

    End Sub
    ''' <summary>
    ''' Nombre de chemins de photo des personnes du filtre de remise à zéro ; -1 en cas d'erreur.
    ''' </summary>
    Private Function GetNbCheminsASupprimer() As Integer
        Dim ds As New DataSet
        ' The count uses the same FROM and WHERE text as DeleteAttribPhoto, so the number
        ' confirmed is the number of rows the delete targets.
        If Not BDD.ExecuteSelect("SELECT COUNT(*) " & GetFromWhereRazPhoto(), "NbPhoto", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        ' COUNT(*) always returns one row, so row 0 can be read without a check.
        Return CInt(ds.Tables("NbPhoto").Rows(0)(0))
    End Function

    Private Sub DeleteAttribPhoto()
        Dim req As String
        req = "UPDATE TSF_Hote SET Hote_Photo = NULL "
        ' The UPDATE cannot use the joins directly, so it selects its rows through a subquery
        ' built on the shared FROM and WHERE text.
        req &= "WHERE Hote_Id IN (SELECT TSF_Hote.Hote_Id " & GetFromWhereRazPhoto() & ") "
        If Not BDD.ExecuteUpdate(req) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>Personnes sélectionnées par filtreRaz qui ont un chemin de photo.</summary>
    Private Function GetFromWhereRazPhoto() As String
        Dim sReq As String
        sReq = "FROM TSF_Hote "
        sReq &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sReq &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sReq &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sReq &= "WHERE TSF_Hote.Hote_Supprime = False "
        ' Only people who have a path are counted or cleared; null and empty paths both count as
        ' having none.
        sReq &= "   AND COALESCE(TSF_Hote.Hote_Photo, '') <> '' "
        sReq &= "   AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        ' The reset uses its own filter control, separate from the one used for automatic
        ' matching.
        If filtreRaz.Checked Then sReq &= filtreRaz.WhereValue & " "
        Return sReq
    End Function

#End Region

#Region "Actions Controles"
    Private Sub txtRepertoirePhoto_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtRepertoirePhoto.EditorButtonClick

        Dim folderDlg As New FolderBrowserDialog

        If (folderDlg.ShowDialog() = DialogResult.OK) Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxConfirmChangeFolder"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Dim sNewRepertoire As String

                ''Enlève les caractères spéciaux qui peuvent se trouver dans le chemin du dossier
                sNewRepertoire = folderDlg.SelectedPath.Replace("\", "\\").Replace("'", "''")
                sNewRepertoire = sNewRepertoire & "\\"
                txtRepertoirePhoto.Text = folderDlg.SelectedPath
                Dim req As String
                Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)
                req = "UPDATE TSF_Hote "
                req = req & "SET "
                ' Each stored path becomes the new folder followed by the result of GetFile
                ' applied to the old path, with its backslashes doubled the same way.
                req = req & vbTab & "Hote_Photo = E'" & sNewRepertoire & "' || GetFile(REPLACE(Hote_Photo, '\\', '\\\\')) "
                ' Null and empty paths are left untouched, and only the user's establishments are
                ' changed.
                req = req & "WHERE Hote_Photo IS NOT Null "
                req = req & vbTab & "AND Hote_Photo <> '' "
                req += " AND Etab_Id IN (" & Autorisation.GetListEtab & ") "
                If Not BDD.ExecuteUpdate(req) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

        End If

    End Sub
    Private Sub cmdDossierSource_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDossierSource.Click

        Dim folderDlg As New FolderBrowserDialog

        ' The source folder must already exist, so folder creation is turned off here and allowed
        ' only for the destination.
        folderDlg.ShowNewFolderButton = False
        If (folderDlg.ShowDialog() = DialogResult.OK) Then
            sDossierSource = folderDlg.SelectedPath
            lblDossierSource.Text = sDossierSource
        End If
    End Sub

    Private Sub cmdDossierDestination_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDossierDestination.Click

        Dim folderDlg As New FolderBrowserDialog

        folderDlg.ShowNewFolderButton = True

        If (folderDlg.ShowDialog() = DialogResult.OK) Then
            sDossierDest = folderDlg.SelectedPath
            lblDossierDestination.Text = sDossierDest
        End If
    End Sub

    ''' <summary>
    ''' The same folder is refused for both, since Traitement writes each output under the source
    ''' file's own name.
    ''' </summary>
    Private Sub cmdTraitement_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTraitement.Click

        If sDossierSource = "" Then
            MessageBox.Show("Veuillez sélectionner le répertoire contenant les photos à traiter", Application.ProductName)
        ElseIf sDossierDest = "" Then
            MessageBox.Show("Veuillez sélectionner le répertoire où enregistrer les photos traitées", Application.ProductName)
        ElseIf sDossierSource = sDossierDest Then
            MessageBox.Show("Le répertoire de destination doit être différent du répertoire source", Application.ProductName)
        Else
            ' Traitement runs through StartTraitement with the main form's progress bar.
            ' Traitement itself calls StopTraitement when it ends.
            StartTraitement(AddressOf Traitement, Variables.fMain.ProgressBar)
        End If
    End Sub
#End Region

#Region "Méthodes"

    ''' <summary>Enregistre le chemin de photo d'une personne (valeurs passées en paramètres).</summary>
    Private Function UpdateCheminPhoto(ByVal Hote_Id As Integer, ByVal sChemin As String) As Boolean
        ' Both values are passed as parameters rather than joined into the SQL text, so quotes and
        ' backslashes in the path need no escaping.
        If BDD.ExecuteCommandParam("UPDATE TSF_Hote SET Hote_Photo = @p0 WHERE Hote_Id = @p1", sChemin, Hote_Id) Then Return True
        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

    Private Sub ChargeTabPageConfiguration()
        Dim ds As New DataSet
        ' Le chemin de référence est le dossier des photos déjà attribuées.
        If BDD.ExecuteSelect("SELECT Hote_Photo FROM TSF_Hote WHERE Hote_Photo <> '' ORDER BY Hote_Elenom LIMIT 1 ", "Hote_Photo", ds) _
           AndAlso ds.Tables(0).Rows.Count > 0 Then
            txtRepertoirePhoto.Text = System.IO.Path.GetDirectoryName(CStr(ds.Tables(0).Rows(0)(0)))
        End If
    End Sub

    ''' <summary>
    ''' Optimisation : chaque photo du dossier source est réduite à IMAGE_WIDTH x IMAGE_HEIGHT au plus
    ''' (proportions gardées) et écrite sous le même nom dans le dossier de destination, les JPEG en
    ''' qualité IMAGE_QUALITY, pour que le chemin de référence puisse ensuite y être pointé.
    ''' </summary>
    Private Sub Traitement()
        ' These are the only extensions processed, compared in upper case. Only the top level of
        ' the source folder is read.
        Dim extensions As String() = New String() {".BMP", ".GIF", ".JPG", ".JPEG", ".PNG"}
        ' The JPEG encoder is looked up once per run so that a quality setting can be applied.
        ' First throws if no encoder is installed.
        Dim encodeurJpeg As System.Drawing.Imaging.ImageCodecInfo = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders.First(Function(c) c.FormatID = System.Drawing.Imaging.ImageFormat.Jpeg.Guid)
        Dim parametres As New System.Drawing.Imaging.EncoderParameters(1)
        parametres.Param(0) = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CLng(IMAGE_QUALITY))
        Try
            For Each sFichier As String In System.IO.Directory.GetFiles(sDossierSource)
                ' Cancelling or closing the form stops the loop between files, never in the middle
                ' of one.
                If TraitementAnnule OrElse _CloseForm Then Exit For
                If Array.IndexOf(extensions, System.IO.Path.GetExtension(sFichier).ToUpper) < 0 Then Continue For
                Using img As Image = Image.FromFile(sFichier)
                    ' The scale is the smaller of the two ratios, capped at 1 so small pictures
                    ' are never enlarged. With limits of 120 by 160, a 600 by 400 picture gives
                    ' ratios 0.2 and 0.4, so 0.2 gives 120 by 80.
                    Dim dRatio As Double = Math.Min(1.0, Math.Min(IMAGE_WIDTH / img.Width, IMAGE_HEIGHT / img.Height))
                    ' At least one pixel is kept on each side, so a very thin picture does not
                    ' round to zero.
                    Using bmp As New Bitmap(img, Math.Max(1, CInt(img.Width * dRatio)), Math.Max(1, CInt(img.Height * dRatio)))
                        Dim sDest As String = System.IO.Path.Combine(sDossierDest, System.IO.Path.GetFileName(sFichier))
                        Select Case System.IO.Path.GetExtension(sFichier).ToUpper
                            Case ".JPG", ".JPEG"
                                bmp.Save(sDest, encodeurJpeg, parametres)
                            Case Else
                                ' Formats other than JPEG are saved in the format they were read
                                ' in, without quality settings.
                                bmp.Save(sDest, img.RawFormat)
                        End Select
                    End Using
                End Using
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' StopTraitement runs after both normal and failed passes.
        StopTraitement()
    End Sub
    Private Sub ModeControlPhoto(ByVal Saisie As Boolean)
        Dim tab As UltraWinTabControl.UltraTab

        ' Gestion des onglets
        For Each tab In tabPhoto.Tabs
            ' In input mode, only the current tab stays enabled, so the user cannot switch tabs
            ' until the mode is left.
            If tab.Selected Then
                tab.Enabled = True
            Else
                tab.Enabled = Not Saisie
            End If
        Next tab

        Select Case tabPhoto.SelectedTab.Key
            Case "Attribution"
            Case "Trombinoscope"
            Case "Config"
        End Select
    End Sub

    Private Sub ChargeTabPhoto()

        ' Tag set to True marks this tab as loaded. AfficheTab reads this flag, and ResetTab
        ' clears it.
        tabPhoto.SelectedTab.Tag = True
        Select Case tabPhoto.SelectedTab.Key
            Case "Trombinoscope"
                ChargeTabPageTrombinoscope()
            Case "Attribution"
                ChargeTabPageAttribution()
            Case "Config"
                ChargeTabPageConfiguration()
        End Select

        ' After loading, the form leaves input mode, so every tab is enabled again.
        ModeControlPhoto(False)
    End Sub

    Private Sub ResetTab()
        Dim tab As UltraWinTabControl.UltraTab

        For Each tab In tabPhoto.Tabs
            ' All tabs are marked unloaded except the current one, which stays marked as loaded.
            tab.Tag = False
        Next tab
        tabPhoto.SelectedTab.Tag = True
    End Sub

    Private Sub ChargeTabPageTrombinoscope()
        SelectListeDivision()
    End Sub

    Public Sub SelectListeDivision()
        Dim sReq As String

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)
        sReq = "SELECT Division_Id, Division_Divcod "
        sReq += "FROM TSF_Division "
        sReq += " WHERE Etab_Id IN (" & Autorisation.GetListEtab & ") "
        ' Divisions marked Sortante are hidden unless the bVisuDivisionSortante setting is on; the
        ' setting is off when absent.
        If Not Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            sReq += " AND Division_Sortante = False "
        End If
        sReq += "ORDER BY Division_Divcod "

        VELRELIA.Global.Controls.RempliCombo(sReq, cboDivision, "Division_Id", "Division_Divcod")
        cboDivision.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.None

    End Sub

    Private Sub AfficheTrombi()
        Dim iColonne As Integer
        Dim iLigne As Integer
        Dim dTauxLigne As Decimal
        Dim row As DataRow
        Dim rs As DataSet
        Dim sReq As String

        pnlTrombinoscope.Controls.Clear()

        ' The division choice is turned off for the ELEVE type, since that query has no division
        ' condition.
        cboDivision.Enabled = (optTypeHote.Valeur <> enumTypeHote.ELEVE)
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)
        ' Nothing is queried until a division is chosen, except for the ELEVE type, which does not
        ' need one.
        If Not cboDivision.Value Is Nothing OrElse optTypeHote.Valeur = enumTypeHote.ELEVE Then
            sReq = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Carte, TSF_Hote.Hote_Photo"
            sReq = sReq & " FROM TSF_Hote"
            sReq = sReq & " WHERE Hote_Elecom = " & optTypeHote.Valeur
            If optTypeHote.Valeur <> enumTypeHote.ELEVE Then
                sReq += " AND TSF_Hote.Division_Id = " & cboDivision.Value
            End If
            sReq += " AND Etab_Id IN (" & Autorisation.GetListEtab & ") "
            sReq += " ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

            rs = New DataSet
            If Not BDD.ExecuteSelect(sReq, "Hote", rs) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Else
                If rs.Tables(0).Rows.Count = 0 Then
                    lblAucunHote.Visible = True
                    lblAucunHote.Location = New System.Drawing.Point(15, 100)
                    lblAucunHote.BringToFront()
                Else

                    Variables.fMain.ProgressBar.Visible = True
                    iLigne = 1
                    iColonne = 1

                    lblAucunHote.Visible = False
                    ' Remplisage du panel trombinoscope
                    For Each row In rs.Tables(0).Rows
                        Dim tsphotohote As New VELRELIA.ControlsLook.TS_PhotoHote
                        AddHandler tsphotohote.SelectPhoto, AddressOf SelectPhoto
                        tsphotohote.Hote_Id = row("Hote_Id")
                        tsphotohote.EleNom = row("Hote_EleNom")
                        tsphotohote.ElePre = row("Hote_ElePre")
                        tsphotohote.Carte = Convert.SiDbNull(row("Hote_Carte"), Convert.RetourDbNull.RetourneVide)

                        ' The DBNull test comes first so the string comparison only ever sees a
                        ' real value. An empty path leaves the control without a photo.
                        If Not IsDBNull(row("Hote_Photo")) Then
                            If row("Hote_Photo") <> "" Then
                                tsphotohote.Photo = row("Hote_Photo")
                            End If
                        End If
                        tsphotohote.Name = "PhotoHote" & row("Hote_Id")

                        ' Each tile is placed from its column and row with a 12-pixel gap.
                        tsphotohote.Left = (iColonne - 1) * (tsphotohote.Width + 12)
                        tsphotohote.Top = (iLigne - 1) * (tsphotohote.Height + 12)

                        pnlTrombinoscope.Controls.Add(tsphotohote)

                        iColonne = iColonne + 1
                        ' The column wraps back to 1 after 7, so each row holds seven tiles. For
                        ' example, the 10th person goes to column 3 of row 2.
                        If iColonne = 8 Then
                            iColonne = 1
                            iLigne = iLigne + 1
                        End If

                        ' Each person adds an equal share of 100. With 4 people, the bar shows 25,
                        ' 50, 75, then 100 percent.
                        dTauxLigne += (100 / rs.Tables(0).Rows.Count)

                        Variables.fMain.ProgressBar.Position = dTauxLigne
                        Variables.fMain.ProgressBar.LabelMessage = Format(dTauxLigne, "0.0") & "%"

                    Next

                End If
            End If
            ' The bar is hidden and the cursor reset only inside this branch, which is the one
            ' that set the wait cursor.
            Variables.fMain.ProgressBar.Visible = False
            Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Standard)
        End If

    End Sub

    Private Sub SelectPhoto(ByVal sender As Object, ByVal e As SelectPhotoEventArgs)
        Dim req As String
        Dim sPhoto As String
        Dim lblPhotoHote As TS_PhotoHote

        lblPhotoHote = DirectCast(sender, TS_PhotoHote)
        sPhoto = ""
        ' A delete request stores NULL after confirmation. Otherwise, the chosen file name is
        ' stored after Convert.ToTxtBDD formats it for the SQL text.
        If e.DeletePhoto Then
            Dim sMessage As String
            sMessage = String.Format("Voulez-vous supprimer la photo de {0} {1} ?", lblPhotoHote.EleNom, lblPhotoHote.ElePre)

            If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                Exit Sub
            End If

            req = " UPDATE TSF_Hote"
            req += " SET Hote_Photo = NULL "
            req += " WHERE Hote_Id = " & e.Hote_Id

            If Not BDD.ExecuteUpdate(req) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Else
            req = " UPDATE TSF_Hote"
            req = req & " SET Hote_Photo = " & Convert.ToTxtBDD(e.FileName)
            req = req & " WHERE Hote_Id = " & e.Hote_Id
            If Not BDD.ExecuteUpdate(req) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            sPhoto = e.FileName
        End If
        ' The tile is updated only after a successful update. It is set to an empty string after a
        ' delete, or to the new file otherwise.
        lblPhotoHote.Photo = sPhoto

    End Sub

#Region "Impression"
    Private Sub Impression()
        Dim rs As DataSet
        Dim dr As DataRow
        Dim iEtabId As Integer
        Dim iIdEtat As Integer
        Dim sFichierXML As String
        Dim rsEleve As DataSet
        Dim sWhere As String
        Dim editPhotoHote As frmCrystal

        sFichierXML = Variables.EditionDir & "\"
        rs = New DataSet
        sWhere = String.Empty

        rs = EditionTrombinoscope()

        'Récupère l'id de l'établissement
        rsEleve = New DataSet
        ' The establishment stays 1 for the ELEVE type, or when the division lookup fails or finds
        ' no row.
        iEtabId = 1
        If optTypeHote.Valeur <> enumTypeHote.ELEVE Then
            If BDD.ExecuteSelect("SELECT Etab_Id FROM TSF_Division WHERE Division_Id = " & cboDivision.Value, "EtabDivision", rsEleve) Then
                If rsEleve.Tables(0).Rows.Count > 0 Then
                    dr = rsEleve.Tables(0).Rows(0)
                    iEtabId = dr("Etab_Id")
                End If
            End If
        End If


        If TraitementAnnule Then
            Exit Sub
        End If


        iIdEtat = 5003

        ' The XML file name is built from the same report id that is passed to PrintEtat. With
        ' that id it ends in "5003.xml" under EditionDir.
        sFichierXML = sFichierXML & iIdEtat.ToString & ".xml"

        ' EditionTrombinoscope may return Nothing, and that case is handled the same way as an
        ' empty result.
        If rs Is Nothing OrElse rs.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString("frmHoteEdit.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                StopAnnulation()
                ' Any earlier file with this name is deleted first, and the data is then written
                ' with its schema.
                If System.IO.File.Exists(sFichierXML) Then
                    System.IO.File.Delete(sFichierXML)
                End If
                rs.WriteXml(sFichierXML, XmlWriteMode.WriteSchema)

                editPhotoHote = New frmCrystal
                editPhotoHote.PrintEtat(iIdEtat, iEtabId, sWhere, " ", Tri.Code)

                ' Processing is ended before the modal report window opens. In the error branch,
                ' it is ended before the message is shown.
                StopTraitement()
                editPhotoHote.ShowDialog()
                editPhotoHote.Dispose()
            Catch exp As Exception
                StopTraitement()
                MessageBox.Show(exp.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

    End Sub
#End Region

#End Region


#Region "Affichage depuis le menu principal"

    Public Sub AfficheTrombinoscope()
        AfficheTab("Trombinoscope")
    End Sub

    Public Sub AfficheAttribution()
        AfficheTab("Attribution")
        ' Opening the attribution tab also selects its "manuel" sub-tab.
        tabAttribPhoto.Tabs("manuel").Selected = True
    End Sub

    Public Sub AfficheRazPhoto()
        AfficheTab("Attribution")
        ' Opening the reset shares the attribution tab and selects its "RAZ" sub-tab.
        tabAttribPhoto.Tabs("RAZ").Selected = True
    End Sub

    ''' <summary>
    ''' Sélectionne l'onglet ; il est chargé ici s'il était déjà sélectionné (aucun changement
    ''' d'onglet) et pas encore chargé.
    ''' </summary>
    Private Sub AfficheTab(ByVal sKey As String)
        tabPhoto.Tabs(sKey).Selected = True
        ' A Tag of Nothing, for a tab never loaded, is handled the same way as False.
        If tabPhoto.SelectedTab.Tag Is Nothing OrElse tabPhoto.SelectedTab.Tag = False Then
            Me.ChargeTabPhoto()
        End If
    End Sub

#End Region

End Class
