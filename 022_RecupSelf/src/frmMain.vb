' Rebuilds a meal-return file from meal passages selected in a grid, using the database, local
' files, or both merged. The grid selection drives everything: ModeControl enables each button
' from the selected rows, and one click handler sends each button to its rebuild routine. Each
' routine writes a DataSet as XML to the shared path FILE_REPAS. It then hands that path, and the
' USB path from GetCheminUsb, to Resto.CreateRetourRepas, and clears the selection when that call
' succeeds. GetData supplies the database rows for both the database rebuild and the merged
' rebuild.
Imports VELRELIA.Global.Variables
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Affichage
Imports VELRELIA.Graphisme.Image
Imports VELRELIA.Config
Imports VELRELIA.Conversion


''' <summary>
''' Popup form whose grid grdRepas lists meal passages per usage and date, with the columns
''' Nb_Passage_DB, Nb_Passage, Usage, Date and FileName.
''' </summary>
Public Class frmMain
    Inherits VELRELIA.Forms.PopupTS


    ''' <summary>
    ''' Holds the passage list loaded into the grid at startup.
    ''' </summary>
    Private ListPassage As clsPassages
    ''' <summary>
    ''' Temporary XML path that every rebuild routine writes before calling CreateRetourRepas; it is
    ''' set in Load, so no rebuild can run before the form has loaded.
    ''' </summary>
    Private FILE_REPAS As String


    ''' <summary>
    ''' Sets the temporary file path under AppDir\Temp, shows the database server in the title and
    ''' loads the passage list into the grid.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Initialisation
        FILE_REPAS = AppDir & "\Temp\RecupSelf.xml"

        ' Appends to the existing title rather than replacing it.
        Me.Text &= "   Serveur : " & Global.VELRELIA.Global.Variables.IpBDD

        ' Chargement de la liste des passages.
        ListPassage = New clsPassages()
        ' The grid is handed to clsPassages.Charger to load the list of passages.
        ListPassage.Charger(grdRepas)

        ' The form image comes from an embedded resource, looked up by its full manifest name.
        Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.deplacer.png")

    End Sub


    ''' <summary>
    ''' Sur modification de la sélection
    ''' </summary>
    ''' <remarks>Modifie les informations de sélection.</remarks>
    Private Sub grdRepasFichier_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdRepas.AfterSelectChange

        ' Affichage du nombre d'enregistrements sélectionnés
        If grdRepas.Selected.Rows.Count > 0 Then

            ' Example: three selected rows show "Sélection : 3 repas".
            slbSelection.Text = "Sélection : " & grdRepas.Selected.Rows.Count & " repas"


            ' Recomputes which of the three buttons apply to the rows now selected.
            ModeControl()

        Else
            ' With nothing selected, all three actions are turned off and the status text is
            ' blanked.
            cmdRecupBase.Enabled = False
            cmdRecupFichier.Enabled = False
            cmdFusion.Enabled = False

            slbSelection.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Clic sur bouton de récupération.
    ''' </summary>
    ''' <remarks>Récupère les données et créée le fichier retour repas</remarks>
    Private Sub cmdRecupBase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecupBase.Click, cmdRecupFichier.Click, cmdFusion.Click

        ' The three buttons share this handler; after the user confirms, all buttons are disabled
        ' so that no second rebuild can start while one is running.
        If MessageBox.Show("Vous allez réconstituer le fichier 'RetourSelf.zip' de " & grdRepas.Selected.Rows.Count & " repas." & vbCrLf & _
                           "Voulez-vous continuer ?", Application.ProductName, _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            cmdRecupBase.Enabled = False
            cmdRecupFichier.Enabled = False
            cmdFusion.Enabled = False

            ' Dispatch is by the control name, through late binding on sender, so a renamed button
            ' would silently match no case.
            Select Case sender.Name
                Case "cmdFusion"
                    ReconstituerRetourFusion()
                Case "cmdRecupBase"
                    ReconstituerRetourRepasBDD()
                Case "cmdRecupFichier"
                    ReconstituerRetourRepasFichier()
            End Select


            ' The buttons are re-enabled and then corrected by ModeControl. If the rebuild cleared
            ' the selection, ModeControl counts zero rows and disables all three again.
            cmdRecupBase.Enabled = True
            cmdRecupFichier.Enabled = True
            cmdFusion.Enabled = True

            ModeControl()
        End If

    End Sub
    ''' <summary>
    ''' Retourne le chemin d'accès à la clé USB
    ''' </summary>
    Private Function GetCheminUsb() As String
        ' Returns an empty string unless both bCheminLocal and bCheminUSB are set in the
        ' configuration. In that case it returns sCheminUSB, whose default is also empty.
        Dim chemin As String = ""

        If VELRELIA.Global.Variables.ConfigEVROTEC.Value("bCheminLocal", False) AndAlso VELRELIA.Global.Variables.ConfigEVROTEC.Value("bCheminUSB", False) Then
            chemin = VELRELIA.Global.Variables.ConfigEVROTEC.Value("sCheminUSB", "")
        End If

        Return chemin
    End Function
    ''' <summary>
    ''' Récupère la liste des passages à générer suivant les critères sélectionnés.
    ''' </summary>
    Private Function GetData() As System.Data.DataSet
        ' The DataSet is named "Passages". It ends with two tables, Preparation and Passage, and
        ' ReconstituerRetourRepasBDD relies on that count.
        Dim Ds As New DataSet("Passages")
        Dim s_Sql As String
        Dim s_Usage As String = ""
        Dim s_Date As String = ""

        Dim Dr_Repas As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Récupération de la liste des repas à récupérer
        For Each Dr_Repas In grdRepas.Selected.Rows
            ' Only rows with a Nb_Passage_DB value take part. Their usages and dates are joined
            ' into comma lists: for example, rows with usages 2 and 5 give "2,5", and each date is
            ' formatted by ToDateBDD.
            If Not IsDBNull(Dr_Repas.Cells("Nb_Passage_DB").Value) Then
                If s_Usage.Length > 0 Then s_Usage &= ","
                s_Usage &= Dr_Repas.Cells("Usage").Text

                If s_Date.Length > 0 Then s_Date &= ","
                s_Date &= VELRELIA.Conversion.Convert.ToDateBDD(Dr_Repas.Cells("Date").Text)

            End If

        Next
        ' Throws when no selected row has database passages, so callers reach this only through
        ' their Try blocks.
        If s_Usage.Length = 0 Then Throw New Exception("Aucune données à récupérer.")

        ' Récupération des préparations en double.
        s_Sql = "SELECT * "
        s_Sql &= "FROM TSF_Preparation "
        s_Sql &= "WHERE Preparation_Reception IS Null "
        ' The pending preparations, those with no reception, are loaded first under the table name
        ' Preparation.
        If Not BDD.ExecuteSelect(s_Sql, "Preparation", Ds) Then Throw New Exception(BDD.ErrorMessage)


        ' Récupération des passages à générer
        s_Sql = "SELECT 0::Integer As Totalisateur, " & _
                " Compte_Id AS Compte_Id4, TSF_Hote.Hote_ElePre, Journal_Anomalie As Anomalie," & _
                "   Journal_Lib_Tarif As Tarif_Lib, TSF_Hote.Regime_Id, j1.Hote_Id, Journal_Num_Serie As NumSerie," & _
                "   Journal_Local As Local, Journal_Date_Heure_Action As Date_Passage, Journal_Acte As Acte, " & _
                "   COALESCE(TSF_Hote.Hote_Elenom, 'Carte Jetable ' || TSF_Jet.Jet_Utilisateur) AS Hote_Elenom," & _
                "   SUM(Journal_Mnt_Debit) As Prix_Montant, Hote_EleCom, Hote_Mode, Journal_Solde_Avant As Solde, " & _
                "   Journal_Detail As Detail, TSC_JournalResto.JournalResto_Borne As Num_Borne,  " & _
                " (SELECT TSC_Journal.Compte_id FROM TSC_Journal" & _
                "    INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id" & _
                "    WHERE Journal_Piece = j1.Journal_Piece AND Compte_Cpt_Affect LIKE '7%' LIMIT 1) AS Compte_Id7, " & _
                "   TSF_Division.Division_Divcod, Journal_Num_Tarif As Tarif_Num_Tarif, Journal_Usage As Usage" & _
                " FROM TSC_Journal As j1" & _
                "   INNER JOIN TSC_JournalResto ON j1.Journal_Id = TSC_JournalResto.Journal_Id " & _
                "   LEFT JOIN TSF_Hote ON j1.Hote_Id = TSF_Hote.Hote_Id " & _
                "   LEFT JOIN TSF_Jet ON j1.Jet_Id = TSF_Jet.Jet_Id " & _
                "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id " & _
                " WHERE j1.Journal_Passage_Ok " & _
                "	AND j1.Journal_Acte = " & 1006 & _
                "	AND j1.Journal_Usage IN (" & s_Usage & ")" & _
                "	AND Date(j1.Journal_Date_Heure_Action) IN (" & s_Date & ")" & _
                " GROUP BY j1.Hote_Id, Hote_EleCom, j1.Journal_Date_Heure_Action, Hote_Elenom, TSF_Hote.Hote_ElePre," & _
                "   TSF_Division.Division_Divcod, Hote_Carte, Journal_Mode, j1.Regime_Id, " & _
                "   Journal_Usage, Journal_Acte, JournalResto_Borne, Journal_Num_Tarif, Journal_Lib_Tarif, " & _
                "   Journal_Anomalie, Journal_Num_Serie, Journal_Local, Journal_Detail, Hote_Mode, TSF_Hote.Regime_Id," & _
                "   TSF_Jet.Jet_Utilisateur, TSF_Jet.Jet_Cj,j1.Jet_Id, Compte_Id4, Compte_Id7, j1.Hote_Id, Journal_Solde_Avant, Journal_Piece " & _
                " ORDER BY j1.Hote_Id , Journal_Piece"


        ' The result goes into the same DataSet under the table name Passage.
        If Not BDD.ExecuteSelect(s_Sql, "Passage", Ds) Then Throw New Exception(BDD.ErrorMessage)

        Return Ds

    End Function
    ''' <summary>
    ''' Contrôle les boutons suivant la sélection.
    ''' </summary>
    Private Sub ModeControl()
        ' nb_fichier counts selected rows with a Nb_Passage_DB value, and nb_base counts those
        ' with a Nb_Passage value.
        Dim nb_fichier As Integer = 0
        Dim nb_base As Integer = 0

        ' Nombre de fichier et de récupération base de données
        Dim Dr_Repas As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each Dr_Repas In grdRepas.Selected.Rows
            If Not IsDBNull(Dr_Repas.Cells("Nb_Passage_DB").Value) Then nb_fichier += 1
            If Not IsDBNull(Dr_Repas.Cells("Nb_Passage").Value) Then nb_base += 1
            ' Stops scanning once both counts are positive, because after that only "greater than
            ' zero" matters.
            If nb_fichier > 0 And nb_base > 0 Then Exit For
        Next

        ' cmdRecupBase follows rows with a Nb_Passage_DB value, cmdRecupFichier follows rows with
        ' a Nb_Passage value, and cmdFusion needs both kinds in the selection.
        cmdRecupBase.Enabled = nb_fichier > 0
        cmdRecupFichier.Enabled = nb_base > 0
        cmdFusion.Enabled = nb_fichier > 0 AndAlso nb_base > 0

    End Sub
    ''' <summary>
    ''' Créer le retour suivant les données en base
    ''' </summary>
    ''' <remarks>La récupération est faite dans la base de données</remarks>
    Private Sub ReconstituerRetourRepasBDD()

        ' Repaints before the long query so that the confirmation dialog area is redrawn under the
        ' wait cursor.
        Me.Refresh()
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        Try
            ' Créer les données
            Dim Ds As DataSet = GetData()

            ' Si aucune ligne trouvée
            If Ds.Tables.Count = 2 AndAlso Ds.Tables("Passage").Rows.Count = 0 Then
                ' Exit Try leaves the block without writing anything, but the cursor reset after
                ' End Try still runs.
                MessageBox.Show("Aucune données à récupérer.", Application.ProductName, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If


            ' Sauvegarde dans un fichier les données
            Ds.WriteXml(FILE_REPAS)

            ' Créer le fichier
            If Global.VELRELIA.Global.Resto.CreateRetourRepas(FILE_REPAS, GetCheminUsb, Nothing) Then

                ' Reset
                grdRepas.Selected.Rows.Clear()
            End If


        Catch ex As Exception
            ' Errors from GetData, the XML write or CreateRetourRepas are reported here, and the
            ' cursor is still restored afterwards.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)

    End Sub
    ''' <summary>
    ''' Créer le retour repas depuis les fichiers des intendances.
    ''' </summary>
    ''' <remarks>Les info sont collectées depuis les fichiers local.</remarks>
    Private Sub ReconstituerRetourRepasFichier()
        ' This routine has no Try block, so a file that is missing or unreadable raises an
        ' exception to the click handler.
        Dim s_FileName As String = FILE_REPAS
        Dim s_Name As String
        Dim b_Init As Boolean = False
        Dim i_NbFile As Integer = 0

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        Me.Refresh()

        If grdRepas.Selected.Rows.Count > 0 Then

            Dim i As Integer = 0
            Dim Ds As New DataSet
            Dim DsTemp As DataSet

            ' Each row's FileName cell holds paths separated by semicolons; empty segments are
            ' dropped by the split.
            For i = 0 To grdRepas.Selected.Rows.Count - 1

                Dim tab() As String = grdRepas.Selected.Rows(i).Cells("FileName").Text.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)

                ' Charge un à un les fichiers et concatène
                For Each s_Name In tab
                    ' The first file is read whole, with its schema and all its tables. Each later
                    ' file contributes only its Passage and PassageCJ tables. Those are merged
                    ' with preserveChanges set and any missing columns added. Example:
                    ' "a.xml;b.xml" reads a.xml fully and then merges b.xml's passages.
                    If s_Name <> "" Then
                        If b_Init Then
                            DsTemp = New DataSet
                            DsTemp.ReadXml(s_Name)
                            If DsTemp.Tables.Contains("Passage") Then Ds.Merge(DsTemp.Tables("Passage"), True, MissingSchemaAction.Add)
                            If DsTemp.Tables.Contains("PassageCJ") Then Ds.Merge(DsTemp.Tables("PassageCJ"), True, MissingSchemaAction.Add)
                            DsTemp.Dispose()
                        Else
                            Ds.ReadXml(s_Name)
                            b_Init = True
                        End If
                        ' Counts the files actually read, across all rows.
                        i_NbFile += 1
                    End If
                Next

            Next


            ' The DataSet is written even if it stayed empty; the count check below then blocks
            ' CreateRetourRepas.
            Ds.WriteXml(s_FileName)
        End If

        ' When no selected row listed any file, the user is told instead of a return being built.
        If i_NbFile = 0 Then
            MessageBox.Show("Aucun fichier valide.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            If Global.VELRELIA.Global.Resto.CreateRetourRepas(s_FileName, GetCheminUsb, Nothing) Then
                grdRepas.Selected.Rows.Clear()
            End If
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)

    End Sub
    ''' <summary>
    ''' Fusionne depuis les fichiers et la base de données.
    ''' </summary>
    ''' <remarks>Les info sont collectées depuis les fichiers local et la base de données.</remarks>
    Private Sub ReconstituerRetourFusion()
        ' Starts from the database passages that GetData returns and adds passages from each
        ' selected row's files.
        Dim FileName As String
        Dim tab() As String
        Dim Dr_Repas As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim Ds, Ds_Pass As DataSet
        Dim Dr_Select() As DataRow
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        Try

            ' Créer les données
            Ds = GetData()

            ' Initialisation
            progressBar.Value = 0
            ' The progress bar advances once per selected grid row, not once per file.
            progressBar.Maximum = grdRepas.Selected.Rows.Count
            progressBar.Visible = True
            Me.Refresh()

            ' Pour chaque ligne
            For Each Dr_Repas In grdRepas.Selected.Rows

                tab = Dr_Repas.Cells("FileName").Text.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)

                ' Charge un à un les fichiers et concatène
                For Each FileName In tab

                    If FileName <> "" Then

                        Ds_Pass = New DataSet
                        Ds_Pass.ReadXml(FileName)

                        ' Récupération des données dans le fichier et refus de doublon dans la base
                        If Not IsDBNull(Dr_Repas.Cells("Nb_Passage_DB").Value) AndAlso Dr_Repas.Cells("Nb_Passage_DB").Value > 0 Then
                            For Each Dr As DataRow In Ds_Pass.Tables("Passage").Rows
                                Dr_Select = Ds.Tables("Passage").Select("NumSerie = " & Dr("NumSerie"))
                                If Dr_Select.Length = 0 Then Ds.Tables("Passage").ImportRow(Dr)
                            Next

                        Else
                            ' Récupération de toutes les données
                            Ds.Tables("Passage").Merge(Ds_Pass.Tables("Passage"))
                        End If

                    End If
                Next
                progressBar.Value += 1
            Next

            ' The merged result, with the Preparation table from GetData, is written to the shared
            ' temporary path.
            Ds.WriteXml(FILE_REPAS)

            progressBar.Visible = False

            ' Créer le fichier
            If Global.VELRELIA.Global.Resto.CreateRetourRepas(FILE_REPAS, GetCheminUsb, Nothing) Then

                ' Reset
                grdRepas.Selected.Rows.Clear()
            End If


        Catch ex As Exception
            ' Exceptions here include the one GetData throws when no row has database passages.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)

    End Sub

End Class
