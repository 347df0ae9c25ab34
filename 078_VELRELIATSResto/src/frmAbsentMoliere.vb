' A form that reloads the day's absentees from Molière into the grdHote grid and then turns them
' into oppositions for the lunch Self. On Load it creates the OMTMoliere object and fills the info
' label from its configuration. The import button fills the grid from Moliere.DataSetAbsents, then
' ModifGridHote formats it and counts the hosts that can be processed. The insert button calls
' ImportAbsentFichier and reports how many oppositions were created out of that count. Every
' handler shares the Moliere field, so they all rely on Load having run first.
Imports System.Resources

Public Class frmAbsentMoliere
    Inherits VELRELIA.Forms.FormTS

#Region "Variables"

    Dim Moliere As VELRELIA.[Global].OMTMoliere
    ''' <summary>
    ''' Supplies the grid column headers, looked up under keys of the form "frmOpposition." followed
    ''' by the column key.
    ''' </summary>
    Private rmLibelle As New ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(Ressources.Ressources).Assembly)

#End Region

#Region "Evenement"

    Private Sub frmAbsenceMoliere_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The only place Moliere is created; both button handlers and TexteInfo read it.
        Moliere = New VELRELIA.[Global].OMTMoliere
        TexteInfo()
    End Sub

    Private Sub lnkConfigGlobal_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkConfigGlobal.LinkClicked
        ' Opens the global configuration as a modal dialog owned by this form.
        Dim frmConfigEnv As New TSAnnexe.frmConfigGlobal
        frmConfigEnv.ShowDialog(Me)
    End Sub

    Private Sub cmdImportMoliere_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportMoliere.Click
        Dim Erreur As String

        ' The hourglass is shown during the import and reset at the end on both the success and
        ' the error path.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
        '*** Importation depuis la base Molière
        ' false = ne pas importer automatiquement
        Erreur = Moliere.ImportAbsentMoliere(False)
        ' An empty string means success; any other text is the error message shown to the user.
        If Erreur.Equals(String.Empty) Then
            grdHote.DataSource = Moliere.DataSetAbsents
            ' The data source is assigned even when it is Nothing, but binding and formatting only
            ' run when there is data, because ModifGridHote reads columns by name.
            If Not Moliere.DataSetAbsents Is Nothing Then
                grdHote.DataBind()
                ModifGridHote()
            End If
        Else
            MessageBox.Show(Erreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    Private Sub cmdInsertOpposition_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInsertOpposition.Click
        Dim Erreur As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
        Erreur = Moliere.ImportAbsentFichier(True)
        If Erreur.Equals(String.Empty) Then
            '*** Informer de la réussite de l'insertion
            Dim Texte As String = String.Format("{0}/{1} opposition{2} créée{2}.", Moliere.NombreOpposition, grdHote.NbSelect, IIf(Moliere.NombreOpposition > 1, "s", "")) & vbCrLf
            Texte &= "Vous pouvez consulter les oppositions dans le menu Fichier / Opposition."
            MessageBox.Show(Texte, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The form closes only on success; on error it stays open so the user can retry.
            Me.Close()
        Else
            MessageBox.Show(Erreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

#End Region

#Region "Fonctions"

    Private Sub TexteInfo()
        ' With an invalid configuration the import button is disabled, so no import can run and
        ' the label points to the configuration menu instead.
        If Moliere.ConfigurationValide Then
            If Moliere.AutoGenererAbs Then
                lblInfo.Text = "L'importation des absents de Molière est configuré de façon automatique," & vbCrLf
                lblInfo.Text &= "tous les jours ouvrés à " & Moliere.AutoHeure & "." & vbCrLf & vbCrLf
            Else
                lblInfo.Text = "L'importation des absents de Molière n'est pas configuré de façon automatique." & vbCrLf & vbCrLf
            End If
            lblInfo.Text &= "Vous pouvez ici, ré-importer les données de Molière et ensuite," & vbCrLf
            lblInfo.Text &= " appliquer une opposition pour le passage au Self du déjeuner."
        Else
            cmdImportMoliere.Enabled = False
            lblInfo.Text = "La configuration n'est pas valide." & vbCrLf
            lblInfo.Text &= "Veuillez la renseigner dans le menu Configuration / Configuration globale / OMT"
        End If
    End Sub

    Private Sub ModifGridHote()
        Dim Cpt As Integer

        '*** Modification de grille Met à jour l'ent de la grille
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdHote.Bands(0)
        Dim Col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        '*** 
        rmLibelle.IgnoreCase = True
        For Each Col In Band.Columns
            ' Every header is taken from the resources, and IgnoreCase is set just before so the
            ' key's case does not need to match; B_SELECT is then blanked and hidden.
            Col.Header.Caption = rmLibelle.GetString("frmOpposition." & Col.Key)
        Next
        Band.Columns("B_SELECT").Header.Caption = ""

        grdHote.ModeEdit = 2
        Band.Columns("Hote_Inconnu").Hidden = True
        Band.Columns("Hote_Id").Hidden = True
        Band.Columns("B_SELECT").Hidden = True
        Band.Columns("Hote_Elenom").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Band.Columns("Hote_Elepre").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Band.Columns("Division_Divcod").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Band.Columns("Opposition_Raison").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

        '*** CREATION UNE COLONNE NON LIEE
        Band.Columns.ClearUnbound()
        '*** AJOUT COLONNE traite
        Band.Columns.Add("traite", "A traiter")
        ' A Byte() column with an image renderer displays a picture in the cell; VisiblePosition 1
        ' puts it right after the first column.
        Band.Columns("traite").DataType = GetType(Byte())
        Band.Columns("traite").Width = 50
        Band.Columns("traite").Editor = New Infragistics.Win.EmbeddableImageRenderer
        Band.Columns("traite").Header.VisiblePosition = 1
        Band.Columns("traite").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        '*** 
        Dim Image As Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif")
        '*** Parcours des lignes de la grille
        For Each Row In grdHote.Rows
            ' Unknown hosts are greyed out, given a tooltip and a null "traite" cell, and are not
            ' counted. Known hosts get the ok image and add one to Cpt.
            If CBool(Row.Cells("Hote_Inconnu").Value) Then
                '*** Hote inconnu
                Row.Appearance.ForeColor = Color.Gray
                Row.ToolTipText = "Cet hôte n'a pas été trouvé dans LorbeVo." & vbCrLf & _
                                  "Vérifier la syntaxe du Nom et Prénom entre LorbeVo et Molière."
                Row.Cells("traite").Value = DBNull.Value
            Else
                Row.Cells("traite").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                Row.Cells("traite").Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle
                '*** Insert l'image
                grdHote.InsertCellImage(Row.Cells("traite"), Image)
                ' Cpt becomes NbSelect, which is the denominator of the success message, and it
                ' enables the insert button only when it is above zero.
                Cpt += 1
            End If
        Next
        grdHote.Pyjama()
        '*** Compte le nombre de Lignes
        grdHote.NbSelect = Cpt
        '*** BLOCK SELECTION LIGNE
        grdHote.UnSelectRow = False
        ' Commits the cell values set in the loop back to the grid's data source.
        grdHote.UpdateData()

        grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        '*** Active ou pas le bouton
        cmdInsertOpposition.Enabled = Cpt > 0
    End Sub

#End Region

End Class
