' Builds and formats the reservation history grid, deletes the selected reservation rows, reads
' host information, creates manual reservations in bulk and prepares the edition tab.
' InitRelations links the Jour, Usage and Hote tables, and adds an Image table chosen by
' Passage_Ok, so that ModifGridHistoReserv can shape a three-band grid from that dataset.
' DeleteReservPassage and ReservationManuelleCollective follow the same pattern: open the
' connection through BDD, begin a transaction, loop over rows, then commit and close, with
' failures jumping to a shared "fin" label. FiltreListeIds reduces comma-separated id lists to
' numeric ids before DeleteReservPassage and GetInfosHotes put them into SQL text. GetPassageSelf
' and ReservConsommee work as a pair: the first loads passages with flgEnreg set to False, and the
' second flags one matching passage per call.
Imports System.Resources
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Forms
Imports VELRELIA.clsStrings
Imports VELRELIA.clsDates
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Data
Imports VELRELIA.Data.clsRequete
Imports VELRELIA.Data.Database
Imports VELRELIA.Edition
Imports VELRELIA.Data.clsEdition
Imports VELRELIA.clsMath
Imports VELRELIA.Data.clsData
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global.Droit
Imports VELRELIA.Global.Evenement
Imports VELRELIA.Global.Preference
Imports VELRELIA.Global.Toolbar
Imports VELRELIA.Global.Autorisation
Imports VELRELIA.Global.Liste
Imports VELRELIA.Global.Controls
Imports VELRELIA.Global.Annuaire
Imports VELRELIA.Global.Acte
Imports VELRELIA.Global.Appli

Partial Public Class frmReserv
    Inherits FormTS

#Region "variables resources"
#End Region

#Region "Variables"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Cette procédure initialise les relations entre tables.
    ''' </summary>
    ''' <param name="ds">dataset dans lequel on initialise les relations.</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 	10/10/2005 Création
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub InitRelations(ByVal ds As DataSet)
        ' Builds three relations. relA links each Jour row to its Usage rows by day, relB links
        ' each Usage row to Hote rows on two columns at once, and relC picks an image row by
        ' Passage_Ok. The dataset must already hold Jour, Usage and Hote, and this must run only
        ' once, because adding the "Image" table or a relation name a second time raises an error.
        Dim relation As DataRelation
        Dim DC_TS_Parent As DataColumn
        Dim DC_TS_Enfant As DataColumn

        'Données
        relation = New DataRelation("relA", ds.Tables("Jour").Columns("Jour"), ds.Tables("Usage").Columns("Jour"))
        ds.Relations.Add(relation)

        DC_TS_Parent = ds.Tables("Usage").Columns("Jour")
        DC_TS_Enfant = ds.Tables("Hote").Columns("Jour_Repas")

        Dim DC_TS_Enfant1 As DataColumn = ds.Tables("Usage").Columns("Passage_Usage")
        Dim DC_TS_Enfant2 As DataColumn = ds.Tables("Hote").Columns("Journal_Usage")
        ' Both arrays hold two columns (indexes 0 and 1), and parent and child must list them in
        ' the same order: Passage_Usage pairs with Journal_Usage, and Jour pairs with Jour_Repas.
        Dim DC_Parent(1) As DataColumn
        Dim DC_Enfant(1) As DataColumn

        DC_Enfant(0) = DC_TS_Enfant2
        DC_Enfant(1) = DC_TS_Enfant

        DC_Parent(0) = DC_TS_Enfant1
        DC_Parent(1) = DC_TS_Parent

        ' Adding a relation creates constraints by default. Each (Passage_Usage, Jour) pair in
        ' Usage must therefore be unique, and each (Journal_Usage, Jour_Repas) pair in Hote must
        ' exist in Usage.
        relation = New DataRelation("relB", DC_Parent, DC_Enfant)
        ds.Relations.Add(relation)

        'Image refus
        Dim convertisseur As ImageConverter
        Dim Image As System.Drawing.Image

        convertisseur = New ImageConverter

        ' The image is converted to bytes so it can be stored in a Byte() column and read later
        ' through an expression column.
        Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.annuler.gif")

        Dim dr As DataRow

        ds.Tables.Add("Image")
        ds.Tables("Image").Columns.Add("colImage", GetType(System.Byte()))
        ds.Tables("Image").Columns.Add("Passage_Ok", GetType(System.Boolean))

        ' The first row, with Passage_Ok False, carries the refusal image.
        dr = ds.Tables("Image").NewRow
        dr(0) = convertisseur.ConvertTo(Image, GetType(System.Byte()))
        dr(1) = False
        ds.Tables("Image").Rows.Add(dr)

        'On s"autorise à remplir avec une image blanche 
        dr = ds.Tables("Image").NewRow
        dr(0) = Nothing
        dr(1) = True
        ds.Tables("Image").Rows.Add(dr)

        ' relC needs unique parent values, and the two rows above give exactly False and True.
        relation = New DataRelation("relC", ds.Tables("Image").Columns("Passage_Ok"), ds.Tables("Hote").Columns("Passage_Ok"))
        ds.Relations.Add(relation)

        ' This is an expression column. Each Hote row reads colImage from its relC parent, so it
        ' holds the refusal image bytes when Passage_Ok is False and nothing when it is True.
        ds.Tables("Hote").Columns.Add("Passage_Refuse", GetType(System.Byte()), "Parent(relC).colImage")

        ' The column is added only when absent because ModifGridHistoReserv writes to it. Column
        ' lookup falls back to a case-insensitive match, so the later "ReservNonConsommee"
        ' resolves to this column.
        If ds.Tables("Hote").Columns.Contains("reservnonconsommee") = False Then
            ds.Tables("Hote").Columns.Add("reservnonconsommee", GetType(System.String))
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Modifie la présentation du Grid de résultats d'historique de réservs
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	05/10/2005 Modif Fiche 3018
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub ModifGridHistoReserv()
        ' Bands 0, 1 and 2 follow relA and relB, so the grid must be bound to a dataset prepared
        ' by InitRelations before this runs.
        Dim bandPardefault As UltraGridBand = grdHistoReserv.Bands(0)
        Dim bandUsage As UltraGridBand = grdHistoReserv.Bands(1)
        Dim bandHote As UltraGridBand = grdHistoReserv.Bands(2)
        Dim col As UltraGridColumn
        Dim band As UltraGridBand
        Dim dr As DataRow

        rmLibelle.IgnoreCase = True  'Majuscules et minuscules indifférentes

        ' Each caption comes from rmLibelle under the form's Name, a dot and the column key, for
        ' example Name & ".Hote_Carte". IgnoreCase lets the resource key differ in case.
        For Each band In grdHistoReserv.Bands
            For Each col In band.Columns
                col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
            Next
        Next

        ' These hidden columns still hold values that later code reads from cells, such as
        ' Hote_Id, Passage_Id_List, NbReserves and Jour_Repas in DeleteReservPassage.
        bandUsage.Columns("Jour").Hidden = True
        bandHote.Columns("Jour_Repas").Hidden = True
        bandHote.Columns("Journal_Usage").Hidden = True
        bandHote.Columns("Journal_Usage_Lib").Hidden = True
        bandHote.Columns("Passage_Id_List").Hidden = True
        bandHote.Columns("Hote_Id").Hidden = True
        bandHote.Columns("HoteProfil_Forfait_Module").Hidden = True
        bandHote.Columns("Passage_Ok").Hidden = True
        bandHote.Columns("Passage_Borne_Self").Hidden = True
        bandHote.Columns("NbReserves").Hidden = True
        bandHote.Columns("NbReservesNonConsommes").Hidden = True
        bandHote.Columns("Regime_Id").Hidden = True
        bandHote.Columns("Regime_Lib").Hidden = True
        bandHote.Columns("NbConsommes").Hidden = True
        bandHote.Columns("Hote_Elecom").Hidden = True
        bandHote.Columns("Hote_Mode").Hidden = True
        bandHote.Columns("Hote_Mode_Lib").Hidden = True
        bandHote.Columns("Etab_Id").Hidden = True

        ' The numeric usage code is shown through a drop-down value list built for the reservation
        ' application, and its button appears only on the active cell.
        bandUsage.Columns("Passage_Usage").ValueList = ListeUsage(VELRELIA.Global.Appli.TSReserv)
        bandUsage.Columns("Passage_Usage").Style = ColumnStyle.DropDownList
        bandUsage.Columns("Passage_Usage").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        bandHote.Columns("Reserve_Le").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        bandPardefault.Columns("Jour").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        bandPardefault.Columns("Total_Jour").CellAppearance.TextHAlign = HAlign.Center
        bandUsage.Columns("Total_Usage").CellAppearance.TextHAlign = HAlign.Center
        bandHote.Columns("Hote_Carte").CellAppearance.TextHAlign = HAlign.Center
        bandHote.Columns("Passage_Borne_Reserv").CellAppearance.TextHAlign = HAlign.Right
        bandHote.Columns("NbReserves").CellAppearance.TextHAlign = HAlign.Right
        bandHote.Columns("ReservNonConsommee").CellAppearance.TextHAlign = HAlign.Right
        bandHote.Columns("ReservNonConsommee").CellAppearance.FontData.Bold = DefaultableBoolean.True
        bandHote.Columns("ReservNonConsommee").CellAppearance.ForeColor = Color.Red

        ' The image renderer draws the bytes of the computed Passage_Refuse column as a picture,
        ' right-aligned and vertically centred.
        bandHote.Columns("Passage_Refuse").Width = 60
        bandHote.Columns("Passage_Refuse").Editor = New EmbeddableImageRenderer
        bandHote.Columns("Passage_Refuse").CellAppearance.ImageHAlign = Infragistics.Win.HAlign.Right
        bandHote.Columns("Passage_Refuse").CellAppearance.ImageVAlign = Infragistics.Win.VAlign.Middle

        grdHistoReserv.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

        'Largeurs de colonnes
        bandUsage.Columns("Passage_Usage").Width = 110
        bandHote.Columns("Hote_Elenom").Width = 90
        bandHote.Columns("Hote_Elepre").Width = 90
        bandHote.Columns("Hote_Elecom_Lib").Width = 90
        bandHote.Columns("Division_Divcod").Width = 60
        bandHote.Columns("Hote_Carte").Width = 60
        bandHote.Columns("Reserve_Le").Width = 95
        bandHote.Columns("Passage_Borne_Reserv").Width = 60
        bandHote.Columns("NbReserves").Width = 60
        bandHote.Columns("Passage_Refuse").Width = 60
        bandHote.Columns("ReservNonConsommee").Width = 90

        'tri
        bandPardefault.Columns("Jour").SortIndicator = SortIndicator.None

        grdHistoReserv.ProgressBar.Position = 0
        grdHistoReserv.ProgressBar.Visible = True

        ' Walks every Hote row of the bound dataset. The NbReserves column is made visible as soon
        ' as any row has more than one reservation and stays hidden otherwise.
        For Each dr In CType(grdHistoReserv.DataSource, DataSet).Tables("Hote").Rows
            If dr("NbReserves") > 1 Then
                bandHote.Columns("NbReserves").Hidden = False
            End If

            ' ReservNonConsommee is filled only when some reservations were not consumed. For
            ' example, 1 of 1 gives "X", 2 of 2 gives "2 / 2" and 2 of 3 gives "2 / 3", while 0 or
            ' DBNull leaves the cell untouched.
            If Not IsDBNull(dr("NbReservesNonConsommes")) Then
                If dr("NbReservesNonConsommes") > 0 Then
                    If dr("NbReservesNonConsommes") = dr("NbReserves") AndAlso dr("NbReserves") = 1 Then
                        dr("ReservNonConsommee") = "X"
                    Else
                        dr("ReservNonConsommee") = dr("NbReservesNonConsommes") & " / " & dr("NbReserves")
                    End If
                End If
            End If
        Next dr

        ' The upper bands allow single selection, while Hote rows allow extended selection, so
        ' Selected.Rows used for deletion can hold several Hote rows.
        grdHistoReserv.SelectTypeRow = SelectType.Single
        bandHote.Override.SelectTypeRow = SelectType.Extended

        ' UpdateData pushes pending grid edits to the dataset before the progress bar is hidden.
        grdHistoReserv.UpdateData()
        grdHistoReserv.Pyjama()
        grdHistoReserv.ProgressBar.Visible = False
    End Sub

    ''' <summary>
    ''' Loads the successful passages (Journal_Passage_Ok), joined to the host and the restaurant
    ''' journal, into a table named PassageSelf. The day is a two-digit day/month/year string, and
    ''' flgEnreg starts at False. On a query error the message is shown and Nothing is returned, so
    ''' callers must test for Nothing.
    ''' </summary>
    Private Function GetPassageSelf() As DataTable
        Dim requeteSelect As String
        Dim ds As New DataSet

        requeteSelect = "SELECT TSF_Hote.Hote_Id, "
        requeteSelect &= "TSC_Journal.Journal_Usage, "
        requeteSelect &= "TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour, "
        requeteSelect &= "False AS flgEnreg "
        requeteSelect &= "FROM TSC_Journal "
        requeteSelect &= "INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        requeteSelect &= "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        requeteSelect &= "WHERE TSC_Journal.Journal_Passage_Ok "
        ' The period condition comes from RequeteWhere applied to the action timestamp column.
        requeteSelect &= "AND " & RequeteWhere("TSC_Journal.Journal_Date_Heure_Action")
        If BDD.ExecuteSelect(requeteSelect, "PassageSelf", ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Else
            Return ds.Tables("PassageSelf")
        End If
    End Function

    ''' <summary>
    ''' Searches for a passage of the host, usage and day that is not yet matched. It flags the
    ''' first match flgEnreg = True, so each passage answers at most one reservation. For example,
    ''' with two reservations and one passage, the first call returns True and the second False.
    ''' _Jour must use the same DD/MM/YY text as the Jour column, since the filter compares strings.
    ''' </summary>
    Private Function ReservConsommee(ByRef _dtPassageSelf As DataTable, _
                                     ByVal _Hote_Id As Integer, _
                                     ByVal _Usage As Integer, _
                                     ByVal _Jour As String) As Boolean
        Dim sFiltre As String
        Dim drPassageSelf() As DataRow
        sFiltre = "Hote_Id = " & _Hote_Id & " "
        sFiltre &= "AND Journal_Usage = " & _Usage & " "
        sFiltre &= "AND Jour = '" & _Jour & "' "
        sFiltre &= "AND flgEnreg = False "
        drPassageSelf = _dtPassageSelf.Select(sFiltre)
        If drPassageSelf.Length = 0 Then
            Return False
        Else
            ' IndexOf followed by Rows(...) reaches the same row as drPassageSelf(0). The flag is
            ' written into the caller's table, so it persists across calls that share the table.
            _dtPassageSelf.Rows(_dtPassageSelf.Rows.IndexOf(drPassageSelf(0)))("flgEnreg") = True
            Return True
        End If
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retourne le nombre de réservations à supprimer
    ''' </summary>
    ''' <param name="nbLignes">Retourne le nombre de lignes à supprimer</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 	15/12/2005	Création (fiche 3293)
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Function GetNbReservationsSelectionnees(ByRef nbLignes As Integer) As Integer
        ' Counts the selected grid rows into nbLignes and sums their NbReserves. For example, two
        ' rows holding 1 and 3 reservations give nbLignes 2 and return 4, and no selection gives 0
        ' and 0.
        Dim nbResa As Integer = 0
        Dim row As UltraGridRow

        nbLignes = 0
        For Each row In grdHistoReserv.Selected.Rows
            nbLignes += 1
            nbResa += row.Cells("NbReserves").Value
        Next

        Return nbResa
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Supprimer les reservations historisées (RSV_Passage)
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	07/10/2005 	Correctif comptage évènement si annulation multiple sur une même ligne
    ''' 	30/08/2006 	modif fiche 3224
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub DeleteReservPassage(ByVal bSupprimer1SeuleReservParLigne As Boolean)
        ' Deletes, in one transaction, the RSV_Passage rows behind each selected grid row, writing
        ' an event and a report line per row. After commit and close it reloads the grid. The
        ' report window opens on every path, including after errors, because the code after fin
        ' always runs.
        Dim fenetreRapport As frmRapport
        Dim row As UltraGridRow
        Dim reqSQL As String = ""
        Dim nbLignes As Integer
        Dim detail As String

        Cursor.Current = Curseur(Curseurs.Attente)

        'Annulation dans la base de données
        Rapport.Clear()  'Initialisation du rapport

        'Ouverture de la connexion sql
        If BDD.Open = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If

        'Ouverture d'une transaction
        If BDD.BeginTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If

        For Each row In grdHistoReserv.Selected.Rows
            If bSupprimer1SeuleReservParLigne Then
                ' For a Passage_Id_List of "12,15,18", this branch deletes only id 12, while the
                ' other branch deletes 12, 15 and 18.
                detail = FiltreListeIds(row.Cells("Passage_Id_List").Text.Split(",")(0))
                reqSQL = "  DELETE " & _
                         " FROM RSV_Passage " & _
                         " WHERE Passage_Id = " & detail & " "
            Else
                reqSQL = "  DELETE " & _
                         " FROM RSV_Passage " & _
                         " WHERE Passage_Id IN (" & FiltreListeIds(row.Cells("Passage_Id_List").Text) & ") "
            End If
            If BDD.ExecuteDelete(reqSQL, False) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo fin
            End If

            'Suppression de l'évènement
            nbLignes = 1
            ' nbLignes feeds the suffix of the event and report text. It is 1 when one reservation
            ' per row is deleted, otherwise NbReserves, so NbReserves 3 in full mode adds " (3
            ' réservations supprimées)".
            If row.Cells("NbReserves").Value > 1 AndAlso Not bSupprimer1SeuleReservParLigne Then
                nbLignes = row.Cells("NbReserves").Value
            End If
            SetEvenFiche(row.Cells("Hote_Id").Text, Acte.SupprReserv, rmMessage.GetString(Me.Name & ".even_suppr_reserv") & " " & row.Cells("Jour_Repas").Text & IIf(nbLignes > 1, " (" & row.Cells("NbReserves").Value & " réservations supprimées)", ""))
            'Ajout dans le rapport
            Rapport.Add(rmErreur.GetString("SupprPassageReservOk") & row.Cells("Jour_Repas").Text & " (" & row.Cells("Hote_EleNom").Text & " " & _
             row.Cells("Hote_ElePre").Text & ")" & IIf(nbLignes > 1, " (" & row.Cells("NbReserves").Value & " réservations supprimées)", ""))
        Next

        'Validation de la transaction
        If BDD.CommitTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Fermeture de la connexion au serveur
            If BDD.Close() = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' SelectHistoReserv reloads the grid, so the active row is saved before it and
                ' restored after.
                grdHistoReserv.ActiveRowSave()  'On sauvegarde la ligne active

                'Rafraichissement du contrôle Grid
                SelectHistoReserv()

                grdHistoReserv.ActiveRowRestaure()  'On restaure la ligne active
            End If
        End If

' Reached on success and after any failure; it resets the cursor and shows the report either way.
fin:
        Cursor.Current = Curseur(Curseurs.Defaut)

        'Affichage du rapport
        fenetreRapport = New frmRapport
        fenetreRapport.AfficheRapport(Rapport.Rtf)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Vide le grid de l'historique de réservs
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	04/10/2005	Création
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub InitGridHisto()
        grdHistoReserv.Clear()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Annulation du chargement de l'historique de réservations
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	04/10/2005	Création
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub AnnulationSelectHistoReserv()
        'On ferme la connexion à la base
        If BDD.IsOpen() Then
            ' Close is called only when the connection is open. The grid is then emptied and the
            ' apply button shown again so that a new load can be started.
            BDD.Close()
        End If
        'On annule
        InitGridHisto()
        'rafraichir
        grdHistoReserv.ProgressBar.Visible = False
        cmdHistoAppliquer.Visible = True
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Ne garde que les identifiants numériques d'une liste séparée par des virgules
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Function FiltreListeIds(ByVal listeIds As String) As String
        ' Splits the text on commas, trims each part and keeps the parts that parse as Long,
        ' rewritten in canonical form. For example, " 12, x,007,,3" becomes "12,7,3". Nothing, or
        ' a list without numbers, gives "". The result goes into IN (...) or = clauses, so only
        ' digits, commas and a possible minus sign reach the SQL text.
        Dim ids As New List(Of String)
        Dim id As Long

        If listeIds Is Nothing Then Return ""
        For Each partie As String In listeIds.Split(","c)
            If Long.TryParse(partie.Trim(), id) Then ids.Add(id.ToString())
        Next

        Return String.Join(",", ids.ToArray())
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retourne les informations commune sur un ou plusieurs hôtes depuis la base de données
    ''' </summary>
    ''' <returns>Un dataset</returns>
    ''' <param name="ListHoteId">liste des Id de hôtes (séparés par des virgules)</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 	02/02/2006 	Création (fiche 3621)
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Function GetInfosHotes(ByVal ListHoteId As String) As DataSet
        ' Fills one dataset with two tables. HoteProfil holds identity data and HoteProfil_Reserve
        ' (0 when null) per host. HoteReservationsExistantes counts successful reservations per
        ' host and date for DMM's application and usage. The second query runs only if the first
        ' succeeds, and on error the message is shown and the partly filled dataset is still
        ' returned.
        Dim requete As String
        Dim ds As New DataSet

        'args les infos du profil
        requete = "  SELECT TSF_Hote.Hote_Id, Etab_Id, Hote_Elenom, Hote_Elepre, Hote_Elecom, COALESCE(HoteProfil_Reserve, 0) AS HoteProfil_Reserve "
        requete &= " FROM TSF_Hote "
        requete &= "   LEFT JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id "
        ' The WHERE clause tests TSF_HoteProfil.Hote_Id, so only hosts that have a profile row
        ' come back.
        requete &= " WHERE TSF_HoteProfil.Hote_Id IN (" & FiltreListeIds(ListHoteId) & ")"
        If BDD.ExecuteSelect(requete, "HoteProfil", ds, False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Compte le nombre de réservations à ce jour ou à une date antérieur
            requete = "  SELECT Hote_Id, Passage_Reserv_Pour, COUNT(Passage_Id) AS NbReservationsExistantes "
            requete &= " FROM RSV_Passage "
            requete &= " WHERE Hote_Id IN (" & FiltreListeIds(ListHoteId) & ")"
            requete &= "   AND Passage_Ok "
            requete &= "   AND Appli_Id = " & CInt(DMM.Appli)
            requete &= "   AND Passage_Usage = " & CInt(DMM.Usage)
            ' DateFin equal to Nothing, the default date, means no period end was given. The count
            ' then targets the single day Date_Repas; otherwise it covers Date_Repas to DateFin
            ' inclusive.
            If Date.Compare(DMM.DateFin, Nothing) = 0 Then
                requete &= " AND Passage_Reserv_Pour = " & ToDateBDD(DMM.Date_Repas)
            Else
                requete &= " AND Passage_Reserv_Pour >= " & ToDateBDD(DMM.Date_Repas)
                requete &= " AND Passage_Reserv_Pour <= " & ToDateBDD(DMM.DateFin)
            End If
            requete &= " GROUP BY Hote_Id, Passage_Reserv_Pour "
            If BDD.ExecuteSelect(requete, "HoteReservationsExistantes", ds, False) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

        Return ds
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Crée les réservations manuelles pour un ou plusieurs hôtes
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	21/02/2007 	Création
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub ReservationManuelleCollective()
        ' Calls InsertReserv inside one transaction for each host row in the first table of
        ' DMM.InfosHotes, updating the progress bar as it goes. It then commits, closes, logs an
        ' event when reservations were created, and shows a report. DMM.Succes is set only when
        ' the run completes without cancellation.
        Dim bTraitementOk As Boolean = True  'Top permettant de vérifier que l'insertion des réservations s'est bien passée
        Dim bDateRepasAValider As Boolean
        Dim bProblemeInsertion As Boolean = False
        Dim nbResaCreees As Integer = 0
        Dim indice As Decimal 'Indice de la boucle
        Dim RapportErreur As New clsRapport
        Dim dt As DataTable
        Dim i As Integer = 0
        Dim rapport As frmRapport

        'Charge les ids des hôtes
        dt = DMM.InfosHotes.Tables(0)

        Cursor.Current = Curseur(Curseurs.Attente)

        If BDD.Open = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If

        If BDD.BeginTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If

        ' From here until the commit, bProblemeInsertion is True, so a jump to fin after
        ' cancellation or a failed commit rolls the transaction back.
        bProblemeInsertion = True

        nbResaCreees = 0 'nombre de réservations créées
        ' bDateRepasAValider records whether a period end was given before DateFin is overwritten.
        ' With no end, DateFin becomes Date_Repas, so the period is that single day and the change
        ' stays on DMM.
        bDateRepasAValider = (Date.Compare(DMM.DateFin, Nothing) <> 0)
        If Date.Compare(DMM.DateFin, Nothing) = 0 Then DMM.DateFin = DMM.Date_Repas

        indice = 0
        grdHistoReserv.ProgressBar.Position = indice
        grdHistoReserv.ProgressBar.LabelMessage = indice.ToString("0.0") & "%"
        grdHistoReserv.ProgressBar.Visible = True

        ' TraitementAnnule is checked before each host, so cancellation stops before the next
        ' insert, and bTraitementOk False suppresses the final report.
        For i = 0 To dt.Rows.Count - 1

            'Si le traitement a été annulé par l'utilisateur
            If TraitementAnnule Then
                bTraitementOk = False
                GoTo fin
            End If

            InsertReserv(dt.Rows(i)("Hote_Id"), RapportErreur, nbResaCreees, bDateRepasAValider, "")

            'barre de progression
            indice += (100 / (dt.Rows.Count()))
            If indice > grdHistoReserv.ProgressBar.Position + 1 Then
                grdHistoReserv.ProgressBar.Position = indice
                grdHistoReserv.ProgressBar.LabelMessage = indice.ToString("0.0") & "%"
            End If
        Next

        'Validation de la transaction
        If BDD.CommitTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If
        bProblemeInsertion = False

        'fermeture de la connexion à la base
        If BDD.Close = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If

        ' The event is written only after a successful commit and close, and only when at least
        ' one reservation was created; it names the application, the usage and Date_Repas.
        If nbResaCreees > 0 Then
            SetEvenSoft(TSR_Reserv_DebManu, rmAppli.GetString(DMM.Appli) & " : Ajout de " & nbResaCreees.ToString() & " réservations pour le " & rmUsage.GetString(DMM.Usage) & " du " & DMM.Date_Repas.ToShortDateString())
        End If

        'Si le traitement a été annulé par l'utilisateur
        If TraitementAnnule Then
            bTraitementOk = False
        Else
            'controle de réussite de l'action
            DMM.Succes = True
        End If

' This is the common exit. It hides the progress bar, resets the cursor, and rolls back and closes
' when the transaction was left open. A failed rollback or close ends the method after
' StopTraitement, with no report.
fin:
        grdHistoReserv.ProgressBar.Visible = False
        Cursor.Current = Curseur(Curseurs.Defaut)

        'Fermeture de la transaction
        If bProblemeInsertion Then
            'Annulation de la transaction
            If BDD.RollbackTransaction(False) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If
            If BDD.Close = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If
        End If

        ' The report appears only when processing was not cancelled, and the message pluralizes: 1
        ' gives "1 Réservation ajoutée" and 3 gives "3 Réservations ajoutées".
        If bTraitementOk Then

            StopAnnulation()

            rapport = New frmRapport
            'Message de resultat de l'insertion
            RapportErreur.Add(nbResaCreees & " Réservation" & IIf(nbResaCreees > 1, "s", "") & " ajoutée" & IIf(nbResaCreees > 1, "s", ""), System.Drawing.Color.Black, System.Drawing.FontStyle.Bold)
            rapport.Succes = DMM.Succes
            rapport.AfficheRapport(RapportErreur.Rtf)
        End If

        StopTraitement()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Chargement de la page de l'edition
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	05/10/2005 Modif Fiche 3018
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub ChargeTabPageEdition()
        ' Sets access to the Edition tab, starts the period on the active day, fills the usage
        ' combo, and sets up filters, sorting and printers. The XML file from the edition folder
        ' is read last, so whatever it applies to tabPageEdition comes after these defaults.
        Dim xmledit As XMLEdit

        AccesTab(VELRELIA.Global.Droit.Reservation_Edition, tabReserv.Tabs("Edition"))

        tsPeriode.InitPeriode(VELRELIA.ControlsLook.TS_Periode.InitDate.JOURACTIF)

        'Charger la combo usage
        RempliCombo(ListeUsage(VELRELIA.Global.Appli.TSReserv), cboUsage)
        ' The first usage is selected only when the list is not empty, since Rows(0) on an empty
        ' list would fail.
        If cboUsage.Rows.Count > 0 Then
            cboUsage.SelectedRow = cboUsage.Rows(0)
        End If

        InitFiltreEdition()
        InitTriEdition()

        'Charger la combo imprimante
        cboImprimante.Charger()

        'Lecture dans le fichier XMl des données selectionnées
        xmledit = New XMLEdit(EditionDir & "\" & Fichiers.EditionReserv)
        xmledit.ReadSelect(tabPageEdition)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initialise le nom du fichier de filtre
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	04/12/2007 	Création 
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Sub InitFiltreEdition()
        ' Each of the seven filter controls of the edition tab gets its own file path: FilterDir,
        ' a backslash, then its file name from Fichiers.
        Dim Chemin As String
        Chemin = FilterDir & "\"
        filterReservationsRepas.Fichier = Chemin & Fichiers.rsv_repas_enr
        filterRepasPrisNonReserves.Fichier = Chemin & Fichiers.rsv_hoteconsomme
        filterRepasReservesNonConsommes.Fichier = Chemin & Fichiers.rsv_hotenonconsomme
        filterConvivesDebitesPenalises.Fichier = Chemin & Fichiers.rsv_histoforfait
        filterSyntheseParBorne.Fichier = Chemin & Fichiers.rsv_synthese_borne
        filterTentativesReservations.Fichier = Chemin & Fichiers.rsv_tentative
        filterDebitsRepasReservesNonConsommes.Fichier = Chemin & Fichiers.rsv_usage_forfait
    End Sub

#End Region

End Class
