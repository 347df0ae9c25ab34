' Saves the key-family configuration grid to the database and loads the door configuration grid.
' Adding a family reads the last grid row, takes a new id from NextId, then inserts the family and
' one active key per unit of quantity, all in one transaction. Updating walks the changed rows and
' inserts or deletes key rows so their number follows the new quantity. Deletion is refused when
' any key of the family appears in a loan, and each successful write path reloads the list through
' SelectListeConfigClef. The door part fills its grid for the establishments returned by
' Autorisation.GetListEtab, then captions, limits and groups the columns, with buildings chosen
' from a drop-down list.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global.Constantes
Imports VELRELIA.Conversion
Imports System.Resources

Partial Public Class frmClef
    Inherits VELRELIA.Forms.FormTS

#Region "Config Clef"

    ''' <summary>
    ''' Insert la configuration de la nouvelle clé dans la base
    ''' </summary>
    Private Sub InsertConfigClef()
        'Déclaration des variables
        Dim ds As DataSet
        Dim iClefId As Integer
        Dim sSQL As String
        Dim i As Integer

        ' The new family is taken from the last grid row, so the grid needs at least one row; with
        ' an empty grid the index would be -1.
        Dim row As UltraGridRow
        row = Me.grdConfigClef.Rows(Me.grdConfigClef.Rows.Count - 1)

        ' The wait cursor set here is restored at the Fin label, which every error path jumps to.
        Cursor.Current = Curseur(Curseurs.Attente)
        ' Each database step stops at its first failure, shows BDD.ErrorMessage and jumps to Fin,
        ' so no later statement and no commit run after a failed one.
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If


        ds = New DataSet
        ' The id is reserved once and reused for the family row and for every key row inserted
        ' below, which links the keys to their family.
        If Not BDD.ExecuteStoredProcedure("SELECT NextId('GCL_FamilleClef')", ds, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        ' NextId returns its value in the first column of the first row.
        iClefId = CInt(ds.Tables(0).Rows(0).Item(0))


        'Famille de clé
        sSQL = "INSERT INTO GCL_FamilleClef ("
        sSQL &= " FamilleClef_Id,"
        sSQL &= " FournisseurClef_Id,"
        sSQL &= " CategorieClef_Id,"
        sSQL &= " FamilleClef_Lib,"
        sSQL &= " FamilleClef_Aspect,"
        sSQL &= " FamilleClef_Lieu,"
        sSQL &= " FamilleClef_Reference,"
        sSQL &= " FamilleClef_Quantite,"
        sSQL &= " FamilleClef_Prix,"
        sSQL &= " FamilleClef_Note"
        sSQL &= " ) VALUES ( "
        ' Text cells go through Convert.ToTxtBDD, while the ids and the quantity are concatenated
        ' as they stand.
        sSQL &= iClefId & ", "
        sSQL &= row.Cells("FournisseurClef_Id").Value & ","
        sSQL &= row.Cells("CategorieClef_Id").Value & ","
        sSQL &= Convert.ToTxtBDD(row.Cells("FamilleClef_Lib").Value) & ","
        sSQL &= Convert.ToTxtBDD(row.Cells("FamilleClef_Aspect").Value) & ","
        sSQL &= Convert.ToTxtBDD(row.Cells("FamilleClef_Lieu").Value) & ","
        sSQL &= Convert.ToTxtBDD(row.Cells("FamilleClef_Reference").Value) & ","
        sSQL &= row.Cells("FamilleClef_Quantite").Value & ","
        ' The price is stored as the integer that Convert.AmountToInteger returns, not as the raw
        ' cell value.
        sSQL &= Convert.AmountToInteger(row.Cells("FamilleClef_Prix").Value) & ","
        sSQL &= Convert.ToTxtBDD(row.Cells("FamilleClef_Note").Value) & ")"

        If Not BDD.ExecuteInsert(sSQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        'Insert des clés de cette famille
        For i = 1 To CInt(row.Cells("FamilleClef_Quantite").Value)
            ' One key row per unit of FamilleClef_Quantite, each in state EtatClef.Active and with
            ' its id taken from NextId in the statement itself; a quantity of 3 gives three
            ' inserts, and 0 gives none.
            sSQL = "INSERT INTO GCL_Clef ("
            sSQL &= " Clef_Id , FamilleClef_Id, Clef_Etat"
            sSQL &= " ) VALUES ( "
            sSQL &= " NextId('GCL_Clef'),"
            sSQL &= iClefId & ","
            sSQL &= EtatClef.Active & ")"

            If Not BDD.ExecuteInsert(sSQL, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

        Next i

        ' The commit runs only after the family and all its keys were inserted.
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Reloading the list shows the stored family with its new id.
        SelectListeConfigClef()

Fin:
        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Modifie la configuration de la clé en base
    ''' </summary>
    Private Sub UpdateConfigClef()
        'Déclaration des variables
        Dim sSQL As String = ""
        Dim i As Integer
        Dim iNewNbClef As Integer = 0
        Dim iClefId As Integer = 0

        Cursor.Current = Curseur(Curseurs.Attente)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Only rows flagged with DataChanged are written; all of them share the single transaction
        ' opened above.
        For Each row As UltraGridRow In grdConfigClef.Rows
            If row.DataChanged Then
                iClefId = CInt(row.Cells("FamilleClef_Id").Value)

                ' The gap between the quantity in the grid and the stored quantity is read before
                ' the family row is rewritten. For example, grid 5 and stored 3 gives +2, so two
                ' keys are inserted; grid 1 and stored 3 gives -2, so two keys are deleted.
                iNewNbClef = row.Cells("FamilleClef_Quantite").Value - GestClef.GetQuantiteFamille(iClefId)

                'Famille de clé	
                sSQL = "  UPDATE GCL_FamilleClef "
                sSQL &= " SET "
                sSQL &= " FournisseurClef_Id = " & row.Cells("FournisseurClef_Id").Value & ","
                sSQL &= " CategorieClef_Id = " & row.Cells("CategorieClef_Id").Value & ","
                sSQL &= " FamilleClef_Lib = " & Convert.ToTxtBDD(row.Cells("FamilleClef_Lib").Value) & ","
                sSQL &= " FamilleClef_Aspect = " & Convert.ToTxtBDD(row.Cells("FamilleClef_Aspect").Value) & ","
                sSQL &= " FamilleClef_Lieu = " & Convert.ToTxtBDD(row.Cells("FamilleClef_Lieu").Value) & ","
                sSQL &= " FamilleClef_Reference = " & Convert.ToTxtBDD(row.Cells("FamilleClef_Reference").Value) & ","
                sSQL &= " FamilleClef_Quantite = " & row.Cells("FamilleClef_Quantite").Value & ","
                sSQL &= " FamilleClef_Prix = " & Convert.AmountToInteger(row.Cells("FamilleClef_Prix").Value) & ","
                sSQL &= " FamilleClef_Note = " & Convert.ToTxtBDD(row.Cells("FamilleClef_Note").Value)
                sSQL &= " WHERE FamilleClef_Id = " & iClefId

                ' The family row is updated whatever the quantity gap is, even when it is zero.
                If Not BDD.ExecuteUpdate(sSQL, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If

                'Clé	
                If iNewNbClef < 0 Then
                    ' Each pass asks GestClef.GetFirstClefIdDispo again for the key id of this
                    ' family and deletes that one row.
                    For i = 1 To -iNewNbClef
                        sSQL = " DELETE FROM GCL_Clef"
                        sSQL &= " WHERE GCL_Clef.Clef_id = " & GestClef.GetFirstClefIdDispo(iClefId)
                        If Not BDD.ExecuteDelete(sSQL, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo Fin
                        End If
                    Next i
                ElseIf iNewNbClef > 0 Then
                    ' Added keys follow the same insert as a new family: a NextId id and the
                    ' active state.
                    For i = 1 To iNewNbClef
                        sSQL = "INSERT INTO GCL_Clef ("
                        sSQL &= " Clef_Id , FamilleClef_Id, Clef_Etat"
                        sSQL &= " ) VALUES ( "
                        sSQL &= " NextId('GCL_Clef'),"
                        sSQL &= iClefId & ","
                        sSQL &= EtatClef.Active & ")"

                        If Not BDD.ExecuteInsert(sSQL, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo Fin
                        End If
                    Next
                End If


            End If
        Next

        ' One commit covers every changed row, so a failure on any row jumps to Fin before
        ' anything is committed.
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        SelectListeConfigClef()

Fin:
        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Détermine si la famille de clé est supprimable :
    ''' l'une des clés ne doit pas être en prêt
    ''' </summary>
    ''' <returns>True si la suppression est autorisée</returns>
    Private Function IsSuppressionFamilleClefAutorisee(ByVal iFamilleClef As Integer) As Boolean
        'Déclaration des variables
        Dim sSQL As String
        Dim ds As DataSet

        'Récupération des prêts affectés à cette clé
        sSQL = " SELECT Count(GCL_Clef.clef_id) As NbClePretees, GCL_Clef.familleclef_id"
        sSQL &= " FROM GCL_Clef"
        sSQL &= " INNER JOIN GCL_Pret On GCL_Pret.Clef_Id = GCL_Clef.Clef_Id"
        sSQL &= " WHERE GCL_Clef.familleclef_id = " & iFamilleClef
        sSQL &= " GROUP BY GCL_Clef.familleclef_id"

        ds = New DataSet
        ' A failed query returns False, so the deletion is refused.
        If Not BDD.ExecuteSelect(sSQL, "NbPrets", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' GROUP BY yields no row when no key of the family is loaned, so any returned row means a
        ' loan exists.
        If ds.Tables(0).Rows.Count > 0 Then 'Des clés de cette famille sont actuellement en prêt
            MessageBox.Show("Suppression impossible : des clés de ce type sont actuellement en prêt.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Supprime une famille de clé
    ''' </summary>
    Private Sub DeleteConfigClef()

        'Déclaration des variables
        Dim iFamilleClefId As Integer
        Dim sSQL As String

        Cursor.Current = Curseur(Curseurs.Attente)

        ' The first selected row gives the family to delete, so a row must be selected.
        iFamilleClefId = CInt(grdConfigClef.Selected.Rows(0).Cells("FamilleClef_Id").Value)

        'Clé	
        If Not IsSuppressionFamilleClefAutorisee(iFamilleClefId) Then GoTo Fin

        sSQL = "  DELETE"
        sSQL &= " FROM GCL_FamilleClef "
        sSQL &= " WHERE	FamilleClef_Id = " & iFamilleClefId

        ' Here no Open, BeginTransaction or Commit surrounds the statement, and the
        ' single-argument form of ExecuteDelete is used.
        If Not BDD.ExecuteDelete(sSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        SelectListeConfigClef()

Fin:
        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

#End Region

#Region "Configuration Porte"

    ''' <summary>
    ''' Rights from Droit.ModClef_config are applied to the Porte tab and its buttons before the
    ''' grid is filled, and the grid then opens in view mode.
    ''' </summary>
    Private Sub ChargeTabPageConfigPorte()

        'Ajout des droits
        Autorisation.AccesTab(Droit.ModClef_config, Me.tabConfig.Tabs("Porte"))
        Me.BoutonsConfigPorte.AccesBoutons(Droit.ModClef_config)

        'Liste des portes
        SelectListeConfigPorte()
        Me.grdConfigPorte.ModeEdit = ModeEdit.Visu

    End Sub

    ''' <summary>
    ''' Affiche la grid concernant la gestion des portes (LISTBox)
    ''' </summary>
    Private Sub SelectListeConfigPorte()

        Dim sSQL As String

        Cursor.Current = Curseur(Curseurs.Attente)

        ' The join on GCL_Batiment serves to keep only doors whose building belongs to an
        ' establishment from Autorisation.GetListEtab.
        sSQL = "  SELECT Porte_Id, Porte_Lib, GCL_Porte.Batiment_Id, Porte_Etage, Porte_Note,"
        sSQL &= "	Porte_Serrure_Nom, Porte_Serrure_Ref, Porte_Serrure_Dim, Porte_Serrure_Note"
        sSQL &= " FROM	GCL_Porte "
        sSQL &= "   INNER JOIN GCL_Batiment ON GCL_Porte.Batiment_Id = GCL_Batiment.Batiment_Id "
        sSQL &= " WHERE GCL_Batiment.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        sSQL &= "	ORDER BY Porte_Lib"

        ' Display is suspended during the fill; the layout is applied only when RempliGrid
        ' succeeds, and EndUpdate runs in both cases.
        Me.grdConfigPorte.BeginUpdate()
        If Me.grdConfigPorte.RempliGrid(sSQL, True, False, False, False) Then
            'Modification de l'affichage
            Me.ModifGridConfigPorte()
        End If
        Me.grdConfigPorte.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Modification de la grid pour l'affichage
    ''' </summary>
    Private Sub ModifGridConfigPorte()

        Dim bandePorte As UltraGridBand = Me.grdConfigPorte.Bands(0)
        Dim col As UltraGridColumn = Nothing

        'Traductions
        For Each col In bandePorte.Columns
            ' Each header caption is read from the resource key made of the form name, a dot and
            ' the column key.
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next

        'Caractéristiques des colonnes
        bandePorte.Columns("Porte_Id").Hidden = True
        bandePorte.Columns("Porte_Lib").MaxLength = 50
        bandePorte.Columns("Porte_Etage").MaxLength = 10
        bandePorte.Columns("Porte_Note").MaxLength = 100
        bandePorte.Columns("Porte_Serrure_Nom").MaxLength = 100
        bandePorte.Columns("Porte_Serrure_Ref").MaxLength = 50
        bandePorte.Columns("Porte_Serrure_Dim").MaxLength = 50
        bandePorte.Columns("Porte_Serrure_Note").MaxLength = 100

        'Listes des bâtiments
        bandePorte.Columns("Batiment_Id").ValueList = ListBatiment()
        bandePorte.Columns("Batiment_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        bandePorte.Columns("Batiment_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        ' Clearing first keeps groups from piling up when the list is reloaded and this layout
        ' runs again.
        bandePorte.Groups.Clear()
        Dim grpPorte As UltraGridGroup = bandePorte.Groups.Add("grpPorte", rmLibelle.GetString(Me.Name & ".grpporte"))
        Dim grpSerrure As UltraGridGroup = bandePorte.Groups.Add("grpSerrure", rmLibelle.GetString(Me.Name & ".grpserrure"))
        grpPorte.Columns.Add(bandePorte.Columns("Porte_Lib"))
        grpPorte.Columns.Add(bandePorte.Columns("Batiment_Id"))
        grpPorte.Columns.Add(bandePorte.Columns("Porte_Etage"))
        grpPorte.Columns.Add(bandePorte.Columns("Porte_Note"))
        grpSerrure.Columns.Add(bandePorte.Columns("Porte_Serrure_Nom"))
        grpSerrure.Columns.Add(bandePorte.Columns("Porte_Serrure_Ref"))
        grpSerrure.Columns.Add(bandePorte.Columns("Porte_Serrure_Dim"))
        grpSerrure.Columns.Add(bandePorte.Columns("Porte_Serrure_Note"))

        ' The last column stretches to fill the remaining grid width.
        Me.grdConfigPorte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

    End Sub

    ''' <summary>
    ''' Retourne les bâtiments de la base dans un ValueList
    ''' </summary>
    Private Function ListBatiment() As ValueList

        ' The empty ValueList created here is replaced by the one that RempliValueList returns.
        Dim vlBatiment As ValueList = New ValueList
        Dim sSQL As String

        Cursor.Current = Curseur(Curseurs.Attente)

        sSQL = "  SELECT Batiment_Id, Batiment_Lib"
        sSQL &= "   FROM GCL_Batiment "
        ' The building filter is the same as in the door list, so the drop-down offers the
        ' buildings whose doors the grid can show.
        sSQL &= " WHERE Etab_Id IN (" & Autorisation.GetListEtab & ")"
        sSQL &= "	ORDER BY Batiment_Lib"

        vlBatiment = VELRELIA.Global.Controls.RempliValueList(sSQL, "Batiment_Id", "Batiment_Lib")

        Cursor.Current = Curseur(Curseurs.Normal)

        Return vlBatiment

    End Function

#End Region

End Class
