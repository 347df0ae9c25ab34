' Records and deletes access passages for the current host, and loads and saves which readers that
' host may use, with a tariff and date range for each reader. Every write uses the shared
' Variables.BDD connection in the same order (open, begin transaction, work, commit, close) and
' shows the connection's error message at the first step that fails. The reader tab is built by
' ChargeTabPageDroits: it sets rights, builds the tariff list, lists all active readers, formats
' the grid, then overlays the host's saved links. UpdateHoteLecteur writes the grid back by
' deleting the host's links and reinserting the ticked rows, then reloads through ChargeAcces.
Imports VELRELIA.Global


Partial Public Class TS_HoteAcces
    Inherits System.Windows.Forms.UserControl

#Region " Déclaration des variables propres à l'assemblage "

#End Region

#Region " Methodes privées "

#Region " Methodes d'ajout de données "

    ''' <summary>
    ''' Saves Nombre identical passages on reader Lecteur_Id at Date_Action, each for Montant,
    ''' within a single transaction. A Nombre of 0 or less skips the loop, so the transaction is
    ''' committed with nothing written.
    ''' </summary>
    Private Sub InsertAccesPassage(ByVal Date_Action As Date, ByVal Lecteur_Id As Integer, ByVal Montant As Integer, ByVal Nombre As Integer, ByVal Detail As String)

        Dim Compte_Id As Integer
        Dim Compte_Numero As Integer
        Dim Index As Integer

        Dim Erreur As Long
        Dim Anomalie As ArrayList

        Dim Lecteur_Tarif_Id As Integer
        Dim Lecteur_Tarif_Lib As String
        Dim Zone_Id As Integer

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patient)

        If Not Variables.BDD.Open() Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not Variables.BDD.BeginTransaction(False) Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            Lecteur_Tarif_Lib = ""
            ' The tariff id and label set here go on every passage saved below. The label starts
            ' as an empty string, so it is not Nothing when it is passed on.
            Acces.GetTarif(_Hote_Id, Lecteur_Id, Lecteur_Tarif_Id, Lecteur_Tarif_Lib, Zone_Id)

            ' The account is found from the host's _Hote_EleCom and establishment _Etab_Id, and
            ' its id and number are stamped on each passage.
            Acces.GetCompteAcces(_Hote_EleCom, _Etab_Id, Compte_Id, Compte_Numero)

            ' A list holding only the Inconnue anomaly is encoded into the bit field Erreur once,
            ' and every passage in the loop reuses it.
            Anomalie = New ArrayList
            Anomalie.Add(VELRELIA.Global.Anomalie.Inconnue)
            Erreur = Conversion.Convert.EncodeToBit(Anomalie)

            ' For example, Nombre = 3 writes three rows, each carrying Montant and its own serial
            ' number.
            For Index = 1 To Nombre
                ' The account balance and the serial number are both fetched again on each pass,
                ' so every row gets the balance read at that point.
                Acces.SavePassage(_Hote_Id, 1011, 24, Montant, Date_Action, _Hote_Mode, _Hote_Regime, Lecteur_Id, True, Compte_Id, Compte_Numero, Journal.GetSoldeCompte(Compte_Id, _Hote_Id), Lecteur_Tarif_Id.ToString, Lecteur_Tarif_Lib, Erreur, Detail, False, Utils.GetNumSerie.ToString())
            Next

            If Not Variables.BDD.CommitTransaction(False) Then
                System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If Not Variables.BDD.Close() Then
                    System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

        End If

        ' Reached after a failed begin or commit as well, so the busy cursor is cleared on those
        ' paths.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

#End Region

#Region " Méthodes de suppression de données "

    ''' <summary>
    ''' Deletes the passages behind the selected history rows, then reloads the history. A selected
    ''' day row (band 0) deletes every passage under it, and a selected child row deletes just that
    ''' passage.
    ''' </summary>
    Private Sub DeleteAccesPassage()

        Dim LigneGrid As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim LigneGridChild As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim Where As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patient)

        ' Cleared first so that the report shown at the end lists only what this run adds to
        ' Variables.Rapport.
        Variables.Rapport.Clear()

        If Not Variables.BDD.Open() Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not Variables.BDD.BeginTransaction Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            For Each LigneGrid In grdAccesHistorique.Selected.Rows

                Where = ""

                ' A band 0 row is a day group, so its child passages are deleted one by one, each
                ' taking the date from the parent's Jour cell.
                If LigneGrid.Band.Index = 0 Then
                    For Each LigneGridChild In LigneGrid.ChildBands(0).Rows
                        Acces.DeletePassage(LigneGridChild.Cells("Passage_Num_Serie").Text, _Hote_Id, LigneGridChild.Cells("Lecteur_Id").Text, LigneGrid.Cells("Jour").Value, _Etab_Id)
                    Next
                Else
                    Acces.DeletePassage(LigneGrid.Cells("Passage_Num_Serie").Text, _Hote_Id, LigneGrid.Cells("Lecteur_Id").Text, LigneGrid.Cells("Jour").Value, _Etab_Id)
                End If
            Next

            If Not Variables.BDD.CommitTransaction Then
                System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If Not Variables.BDD.Close Then
                    System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else

                    ' The history grid is rebuilt by SelectAccesHistorique, so the active row is
                    ' saved before the reload and restored after it to keep the user's place.
                    grdAccesHistorique.ActiveRowSave()

                    SelectAccesHistorique()

                    grdAccesHistorique.ActiveRowRestaure()

                End If
            End If

        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

        ' The report form opens on every path, including when the open or the transaction failed.
        Dim frmRapport As New Forms.frmRapport
        frmRapport.AfficheRapport(Variables.Rapport)

    End Sub

#End Region

#Region " Methodes de chargement de données "

    ''' <summary>
    ''' Builds the reader-rights tab. The Acces_Onglet_Lecteur right gates the tab and its buttons,
    ''' and the grids start in read-only mode.
    ''' </summary>
    Private Sub ChargeTabPageDroits()

        Dim Droit As VELRELIA.Global.Droit = VELRELIA.Global.Droit.Acces_Onglet_Lecteur

        Autorisation.AccesTab(Droit, tabAcces.Tabs("Droits"))

        ' Boutons
        Me.BoutonsAccesLecteur.AccesBoutons(VELRELIA.Global.Droit.Acces_Onglet_Lecteur)
        Me.lnkPropagerLecteur.AccesBoutons(VELRELIA.Global.Droit.Acces_Onglet_Lecteur)

        ' Grille
        Me.BoutonsAccesLecteur.ModeEdit = ControlsLook.ModeEdit.LectureSeule
        Me.grdAccesLecteur.ModeEdit = ControlsLook.ModeEdit.LectureSeule

        Me.grdRecapLecteur.ModeEdit = ControlsLook.ModeEdit.LectureSeule

        ' The tariff list must exist before SelectListeLecteur runs, because ModifGridAccesLecteur
        ' attaches it to the Tarif_Id column.
        Me.ListTarif = Liste.ListeTarif(Appli.Acces)
        ' The blank entry has a Nothing value. UpdateDroitsLecteur treats that as empty and stores
        ' Null, which lets the user clear a tariff.
        Me.ListTarif.ValueListItems.Add(Nothing, " ")

        SelectListeLecteur()
        SelectRecapLecteur()
        SelectListeGroupe()

    End Sub

    ''' <summary>
    ''' Fills grdAccesLecteur with every active reader, sorted by label. Host-specific columns come
    ''' back as placeholders (unticked, no tariff or dates, empty Grille_* values) for
    ''' SelectListeHoteLecteur to fill. The reader's own day grids are exposed as the ZoneValide_*
    ''' columns.
    ''' </summary>
    Private Sub SelectListeLecteur()

        Dim SqlCmd As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patient)

        SqlCmd = " SELECT Lecteur_Id, "
        ' The cast types the column as boolean so it can hold the tick state that
        ' SelectListeHoteLecteur and UpdateDroitsLecteur read.
        SqlCmd += "   False::boolean As Select_Lecteur, "
        SqlCmd += "   Lecteur_Lib, Null AS Tarif_Id,"
        SqlCmd += "   Null AS Date_Debut, Null AS Date_Fin,"
        SqlCmd += "   '' AS Grille_Lun,"
        SqlCmd += "   '' AS Grille_Mar,"
        SqlCmd += "   '' AS Grille_Mer,"
        SqlCmd += "   '' AS Grille_Jeu,"
        SqlCmd += "   '' AS Grille_Ven,"
        SqlCmd += "   '' AS Grille_Sam,"
        SqlCmd += "   '' AS Grille_Dim,"
        SqlCmd += "   Lecteur_Grille_Lun AS ZoneValide_Lun,"
        SqlCmd += "   Lecteur_Grille_Mar AS ZoneValide_Mar,"
        SqlCmd += "   Lecteur_Grille_Mer AS ZoneValide_Mer,"
        SqlCmd += "   Lecteur_Grille_Jeu AS ZoneValide_Jeu,"
        SqlCmd += "   Lecteur_Grille_Ven AS ZoneValide_Ven,"
        SqlCmd += "   Lecteur_Grille_Sam AS ZoneValide_Sam,"
        SqlCmd += "   Lecteur_Grille_Dim AS ZoneValide_Dim,"
        SqlCmd += "   False AS HoteLecteur_Modifie "
        SqlCmd += " FROM ACC_Lecteur "
        SqlCmd += "   WHERE Lecteur_Actif = True "
        SqlCmd += " ORDER BY Lecteur_Lib "

        ' The fill, the column setup and the overlay all run between BeginUpdate and EndUpdate, so
        ' the grid redraws once. The overlay must follow RempliGrid because it walks the grid
        ' rows.
        Me.grdAccesLecteur.BeginUpdate()

        Me.grdAccesLecteur.RempliGrid(SqlCmd, True, False, False, False)

        ModifGridAccesLecteur()

        SelectListeHoteLecteur()

        Me.grdAccesLecteur.ShowSelect("Select_Lecteur")

        Me.grdAccesLecteur.EndUpdate()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Overlays the host's saved reader links on the reader grid. Each grid row is matched by
    ''' Lecteur_Id: a match ticks the row and copies the day grids, tariff, dates and modified flag,
    ''' and no match unticks it.
    ''' </summary>
    Private Sub SelectListeHoteLecteur()

        Dim DataSet As New DataSet
        Dim SqlCmd As String
        Dim DataRows() As DataRow
        Dim LigneGrid As Infragistics.Win.UltraWinGrid.UltraGridRow

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patient)

        SqlCmd = "SELECT * "
        SqlCmd += "FROM ACC_HoteLecteur "
        SqlCmd += "WHERE Hote_Id = " & _Hote_Id & " "

        ' Chargement des lecteurs de l'hote
        If Not Variables.BDD.ExecuteSelect(SqlCmd, "HoteLecteur", DataSet) Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Sub
        End If

        For Each LigneGrid In Me.grdAccesLecteur.Rows

            ' The filter is built from the row's id, for example "Lecteur_Id = 7" for reader 7.
            DataRows = DataSet.Tables(0).Select("Lecteur_Id = " & LigneGrid.Cells("Lecteur_Id").Value)

            ' Only the first matching link is used.
            If DataRows.Length > 0 Then

                LigneGrid.Cells("Select_Lecteur").Value = True
                LigneGrid.Cells("Grille_Lun").Value = DataRows(0)("HoteLecteur_Grille_Lun")
                LigneGrid.Cells("Grille_Mar").Value = DataRows(0)("HoteLecteur_Grille_Mar")
                LigneGrid.Cells("Grille_Mer").Value = DataRows(0)("HoteLecteur_Grille_Mer")
                LigneGrid.Cells("Grille_Jeu").Value = DataRows(0)("HoteLecteur_Grille_Jeu")
                LigneGrid.Cells("Grille_Ven").Value = DataRows(0)("HoteLecteur_Grille_Ven")
                LigneGrid.Cells("Grille_Sam").Value = DataRows(0)("HoteLecteur_Grille_Sam")
                LigneGrid.Cells("Grille_Dim").Value = DataRows(0)("HoteLecteur_Grille_Dim")
                LigneGrid.Cells("HoteLecteur_Modifie").Value = DataRows(0)("HoteLecteur_Modifie")
                LigneGrid.Cells("Tarif_Id").Value = DataRows(0)("Tarif_Id")
                LigneGrid.Cells("Date_Debut").Value = DataRows(0)("HoteLecteur_Debut")
                LigneGrid.Cells("Date_Fin").Value = DataRows(0)("HoteLecteur_Fin")

            Else

                LigneGrid.Cells("Select_Lecteur").Value = False

            End If

        Next

        ' Pushes the cell values just set into the grid's data source.
        Me.grdAccesLecteur.UpdateData()

        ' Trie sur la norme la grille des droits
        grdAccesLecteur.Bands(0).SortedColumns.Clear()
        grdAccesLecteur.Bands(0).SortedColumns.Add("Select_Lecteur", True)

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

#End Region

#Region " Methodes de sauvegarde des données "

    ''' <summary>
    ''' Saves the reader grid in one transaction and reloads the tab through ChargeAcces only when
    ''' every step succeeds.
    ''' </summary>
    Private Sub UpdateHoteLecteur()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patient)

        If Not Variables.BDD.Open() Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not Variables.BDD.BeginTransaction() Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not UpdateDroitsLecteur(_Hote_Id) AndAlso Not Variables.BDD.RollbackTransaction Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not Variables.BDD.CommitTransaction Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not Variables.BDD.Close Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            ChargeAcces()

        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Mises à jour des droits de l'hote aux Lecteur.
    ''' </summary>
    ''' <param name="Hote_Id">Identifiant de l'hote à mettre à jour</param>
    ''' <returns>True si la mise à jour c'est bien passé, sinon False</returns>
    Private Function UpdateDroitsLecteur(ByVal Hote_Id As Integer) As Boolean

        Dim SqlCmd As String
        Dim LigneGrid As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' The host's links are replaced, not merged: all are deleted, then only ticked rows are
        ' inserted, so unticking a reader removes its link. This relies on the caller's
        ' transaction so a failed insert can be rolled back together with the delete.
        SqlCmd = "DELETE "
        SqlCmd += "FROM ACC_HoteLecteur "
        SqlCmd += "WHERE Hote_Id = " & Hote_Id & " "

        If Not Variables.BDD.ExecuteDelete(SqlCmd, False) Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        For Each LigneGrid In grdAccesLecteur.Rows

            ' Rows left unticked are not written back, so their day grids, tariff and dates are
            ' dropped.
            If CBool(LigneGrid.Cells("Select_Lecteur").Value) Then

                SqlCmd = "INSERT INTO ACC_HoteLecteur "
                SqlCmd += vbTab & "(Lecteur_Id, Hote_Id, HoteLecteur_Grille_Lun, HoteLecteur_Grille_Mar, HoteLecteur_Grille_Mer, HoteLecteur_Grille_Jeu, HoteLecteur_Grille_Ven, HoteLecteur_Grille_Sam, HoteLecteur_Grille_Dim, HoteLecteur_Modifie, Tarif_Id, HoteLecteur_Debut, HoteLecteur_Fin) "
                SqlCmd += "VALUES ("
                SqlCmd &= LigneGrid.Cells("Lecteur_Id").Value & ", "
                SqlCmd &= Hote_Id & ", "
                ' Each day grid passes through ToTxtBDD before it is placed in the SQL text.
                SqlCmd &= Conversion.Convert.ToTxtBDD(LigneGrid.Cells("Grille_Lun").Value) & ", "
                SqlCmd &= Conversion.Convert.ToTxtBDD(LigneGrid.Cells("Grille_Mar").Value) & ", "
                SqlCmd &= Conversion.Convert.ToTxtBDD(LigneGrid.Cells("Grille_Mer").Value) & ", "
                SqlCmd &= Conversion.Convert.ToTxtBDD(LigneGrid.Cells("Grille_Jeu").Value) & ", "
                SqlCmd &= Conversion.Convert.ToTxtBDD(LigneGrid.Cells("Grille_Ven").Value) & ", "
                SqlCmd &= Conversion.Convert.ToTxtBDD(LigneGrid.Cells("Grille_Sam").Value) & ", "
                SqlCmd &= Conversion.Convert.ToTxtBDD(LigneGrid.Cells("Grille_Dim").Value) & ", "
                ' HoteLecteur_Modifie is written as False whatever value was loaded into the grid.
                SqlCmd &= "False, "
                ' A DBNull or empty tariff, including the blank list entry, becomes Null.
                ' Otherwise the id goes in as it stands, for example 5 gives "5, ".
                If IsDBNull(LigneGrid.Cells("Tarif_Id").Value) OrElse LigneGrid.Cells("Tarif_Id").Value = "" Then
                    SqlCmd &= "Null, "
                Else
                    SqlCmd &= LigneGrid.Cells("Tarif_Id").Value & ", "
                End If
                ' A missing date becomes Null, and a set date is formatted by ToDateBDD.
                If IsDBNull(LigneGrid.Cells("Date_Debut").Value) Then
                    SqlCmd += "Null, "
                Else
                    SqlCmd += Conversion.Convert.ToDateBDD(LigneGrid.Cells("Date_Debut").Value) & ", "
                End If
                If IsDBNull(LigneGrid.Cells("Date_Fin").Value) Then
                    ' The last value has no trailing comma, because the closing parenthesis
                    ' follows.
                    SqlCmd += "Null "
                Else
                    SqlCmd += Conversion.Convert.ToDateBDD(LigneGrid.Cells("Date_Fin").Value) & " "
                End If
                SqlCmd += ")"

                If Not Variables.BDD.ExecuteInsert(SqlCmd, False) Then
                    System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Returns without rolling back. The caller handles the rollback.
                    Return False
                End If

            End If

        Next

        Return True

    End Function

#End Region

#Region " Methodes d'affichage de la grille en lecture seule "

    ''' <summary>
    ''' Sets captions from resources, hides the technical columns, and sets up the tariff drop-down
    ''' and the date calendars. It runs after RempliGrid has created the columns.
    ''' </summary>
    Private Sub ModifGridAccesLecteur()

        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.grdAccesLecteur.Bands(0)
        Dim Colonne As Infragistics.Win.UltraWinGrid.UltraGridColumn

        For Each Colonne In Band.Columns

            ' The caption key is the column key with a prefix, for example
            ' "TS_HoteAcces.Lecteur_Lib".
            Colonne.Header.Caption = Me.rmLibelle.GetString("TS_HoteAcces." & Colonne.Key)

        Next

        ' Personnalisation de l'affichage
        Band.Columns("Lecteur_Id").Hidden = True
        Band.Columns("Lecteur_Lib").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Band.Columns("Lecteur_Lib").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

        ' The day grid values stay in hidden columns so UpdateDroitsLecteur can still read them
        ' and write them back.
        Band.Columns("Grille_Lun").Hidden = True
        Band.Columns("Grille_Mar").Hidden = True
        Band.Columns("Grille_Mer").Hidden = True
        Band.Columns("Grille_Jeu").Hidden = True
        Band.Columns("Grille_Ven").Hidden = True
        Band.Columns("Grille_Sam").Hidden = True
        Band.Columns("Grille_Dim").Hidden = True
        Band.Columns("ZoneValide_Lun").Hidden = True
        Band.Columns("ZoneValide_Mar").Hidden = True
        Band.Columns("ZoneValide_Mer").Hidden = True
        Band.Columns("ZoneValide_Jeu").Hidden = True
        Band.Columns("ZoneValide_Ven").Hidden = True
        Band.Columns("ZoneValide_Sam").Hidden = True
        Band.Columns("ZoneValide_Dim").Hidden = True
        Band.Columns("HoteLecteur_Modifie").Hidden = True

        ' Si pas en mode péage
        If Variables.ListParametre("UseAccesPeage").Parametre_Valeur = "False" Then
            Band.Columns("Tarif_Id").Hidden = True
        End If

        ' The tariff list is attached even when the column is hidden, so stored ids still map to
        ' list entries.
        Band.Columns("Tarif_Id").ValueList = ListTarif
        Band.Columns("Tarif_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        Band.Columns("Tarif_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivation

        Band.Columns("Date_Debut").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownCalendar
        Band.Columns("Date_Debut").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivation
        ' Dates are entered as day/month/two-digit year. Because literals are included, the
        ' separators are kept in the cell value.
        Band.Columns("Date_Debut").MaskInput = "dd/mm/yy"
        Band.Columns("Date_Debut").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Band.Columns("Date_Debut").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        Band.Columns("Date_Fin").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownCalendar
        Band.Columns("Date_Fin").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivation
        Band.Columns("Date_Fin").MaskInput = "dd/mm/yy"
        Band.Columns("Date_Fin").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Band.Columns("Date_Fin").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        With Me.grdAccesLecteur
            .RowSelectors = Infragistics.Win.DefaultableBoolean.False
            Band.Columns("Select_Lecteur").Header.Caption = ""
            ' With ResizeAllColumns, the widths set below are scaled to fit the grid, keeping the
            ' tick column narrow and the label wide.
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            Band.Columns("Select_Lecteur").Width = 30
            Band.Columns("Lecteur_Lib").Width = 220
        End With

    End Sub

#End Region

#End Region

End Class
