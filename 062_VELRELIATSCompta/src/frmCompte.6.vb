' Builds and edits, for one establishment, the links between each posting type of the activated
' applications and an account starting with 4 and/or 7. RempliListeCptAffect builds the grid rows,
' SelectListeCptAffect fills their account cells from TSC_CptAffect and records what was loaded in
' lstAffect4/lstAffect7, and ModifGridCptAffect formats the grid. UpdateCptAffect rewrites every
' link of the establishment in one transaction and then reloads. IsLiaisonModif and ModifLiaison
' compare the grid with those recorded values, so they only make sense after a load. ModifLiaison
' pushes each changed link through ModifLiaisonCompte, one transaction per change.
Imports VELRELIA.ControlsLook
Imports VELRELIA.Affichage
Imports VELRELIA.Global.Variables
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmCompte
    Inherits Forms.FormTS


#Region " Code généré par le Concepteur Windows Form "

#End Region

#Region " Methodes CptAffect "

    ''' <summary>
    ''' Builds one row per posting type of each activated application. Compte4 and Compte7 stay
    ''' empty here; SelectListeCptAffect fills them afterwards. The row set depends on the
    ''' activation flags and on the UseStagiaire and UseAccesPeage parameters, so switching a
    ''' parameter changes which links the grid can show and save.
    ''' </summary>
    Private Sub RempliListeCptAffect()

        'Objets Affect
        Dim dtTableCptAffect As New DataTable
        Dim drowAffect As DataRow
        ' Labels are read from this resource set, keyed by the posting-type value converted to a
        ' string.
        Dim rmCptAffect As New Resources.ResourceManager("VELRELIA.Ressources.CompteAffecte", GetType(Ressources.Ressources).Assembly)

        'Création du datatable
        dtTableCptAffect.Columns.Add("CptAffect_Application", GetType(System.String))
        ' The account columns are strings. SelectListeCptAffect writes the Compte_Id into them as
        ' text, and UpdateCptAffect concatenates the cell value straight into the INSERT.
        dtTableCptAffect.Columns.Add("Libelle", GetType(System.String))
        dtTableCptAffect.Columns.Add("Compte4", GetType(System.String))
        dtTableCptAffect.Columns.Add("Compte7", GetType(System.String))

        'Si ES activé
        If ListAppli(VELRELIA.Global.Applis.ES).IsActivate Then

            'Paiement échéance
            drowAffect = dtTableCptAffect.NewRow
            ' The posting-type value is stored in a string column. Later matches against database
            ' values and the Integer conversions in IsLiaisonModif and ModifLiaison rely on this
            ' text converting back to the same number.
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.EsPaiementEchéance
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.EsPaiementEchéance, String))
            dtTableCptAffect.Rows.Add(drowAffect)

            'Paiement échéance Stagiaire
            If CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                drowAffect = dtTableCptAffect.NewRow
                drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.EsPaiementEchéanceStagiaire
                drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.EsPaiementEchéanceStagiaire, String))
                dtTableCptAffect.Rows.Add(drowAffect)
            End If

            'Paiement TVA
            drowAffect = dtTableCptAffect.NewRow
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.EsTVAPaiement
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.EsTVAPaiement, String))
            dtTableCptAffect.Rows.Add(drowAffect)

            'Remboursement TVA
            drowAffect = dtTableCptAffect.NewRow
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.EsTVARemboursement
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.EsTVARemboursement, String))
            dtTableCptAffect.Rows.Add(drowAffect)
        End If

        'Si VF activé
        If ListAppli(VELRELIA.Global.Applis.VF).IsActivate Then

            'Vente
            drowAffect = dtTableCptAffect.NewRow
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.VFVente
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.VFVente, String))
            dtTableCptAffect.Rows.Add(drowAffect)

            'Vente Stagiaire
            If CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                drowAffect = dtTableCptAffect.NewRow
                drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.VFVenteStagiaire
                drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.VFVenteStagiaire, String))
                dtTableCptAffect.Rows.Add(drowAffect)

            End If

            'Paiement TVA 
            drowAffect = dtTableCptAffect.NewRow
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.VFTVAPaiement
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.VFTVAPaiement, String))
            dtTableCptAffect.Rows.Add(drowAffect)

            'Remboursement TVA
            drowAffect = dtTableCptAffect.NewRow
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.VFTVARemboursement
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.VFTVARemboursement, String))
            dtTableCptAffect.Rows.Add(drowAffect)

        End If

        ' SAB rows need both the SAB application to be active and UseAccesPeage to be set.
        If ListAppli(VELRELIA.Global.Applis.SAB).IsActivate _
        AndAlso CBool(ListParametre("UseAccesPeage").Parametre_Valeur) Then

            'Paiement
            drowAffect = dtTableCptAffect.NewRow
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.SABVente
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.SABVente, String))
            dtTableCptAffect.Rows.Add(drowAffect)

            ' Same stagiaire rule as the other applications, checked inside the SAB block.
            If CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                'Vente Stagiaire
                drowAffect = dtTableCptAffect.NewRow
                drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.SABVenteStagiaire
                drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.SABVenteStagiaire, String))
                dtTableCptAffect.Rows.Add(drowAffect)
            End If

            'Paiement TVA 
            drowAffect = dtTableCptAffect.NewRow
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.SABTVAPaiement
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.SABTVAPaiement, String))
            dtTableCptAffect.Rows.Add(drowAffect)

            'Remboursement TVA
            drowAffect = dtTableCptAffect.NewRow
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.SABTVARemboursement
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.SABTVARemboursement, String))
            dtTableCptAffect.Rows.Add(drowAffect)
        End If

        'Si PP activé
        If ListAppli(VELRELIA.Global.Applis.PP).IsActivate Then

            'Achat
            drowAffect = dtTableCptAffect.NewRow
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.PPAchat
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.PPAchat, String))
            dtTableCptAffect.Rows.Add(drowAffect)

            'Achat Stagiaire
            If CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                drowAffect = dtTableCptAffect.NewRow
                drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.PPAchatStagiaire
                drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.PPAchatStagiaire, String))
                dtTableCptAffect.Rows.Add(drowAffect)
            End If

            'Paiement TVA 
            drowAffect = dtTableCptAffect.NewRow
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.PPTVAPaiement
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.PPTVAPaiement, String))
            dtTableCptAffect.Rows.Add(drowAffect)

            'Remboursement TVA
            drowAffect = dtTableCptAffect.NewRow
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.PPTVARemboursement
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.PPTVARemboursement, String))
            dtTableCptAffect.Rows.Add(drowAffect)

        End If

        'Si TE activé
        If ListAppli(VELRELIA.Global.Applis.TE).IsActivate Then

            'Remboursement TE
            drowAffect = dtTableCptAffect.NewRow
            ' TE gets a single row, with no stagiaire or VAT variants. ModifLiaison has no case
            ' for TERemboursement, so its host type stays Aucun.
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.TERemboursement
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.TERemboursement, String))
            dtTableCptAffect.Rows.Add(drowAffect)

        End If

        'Si NDF activé
        If ListAppli(VELRELIA.Global.Applis.NDF).IsActivate Then

            'Remboursement Ndf
            drowAffect = dtTableCptAffect.NewRow
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.NDFRemboursement
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.NDFRemboursement, String))
            dtTableCptAffect.Rows.Add(drowAffect)

            'Remboursement Ndf Stagiaire
            If CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                drowAffect = dtTableCptAffect.NewRow
                drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.NDFRemboursementStagiaire
                drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.NDFRemboursementStagiaire, String))
                dtTableCptAffect.Rows.Add(drowAffect)
            End If

            'Paiement TVA 
            drowAffect = dtTableCptAffect.NewRow
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.NDFTVAPaiement
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.NDFTVAPaiement, String))
            dtTableCptAffect.Rows.Add(drowAffect)

            'Remboursement TVA
            drowAffect = dtTableCptAffect.NewRow
            drowAffect("CptAffect_Application") = VELRELIA.Global.CptAffect.NDFTVARemboursement
            drowAffect("Libelle") = rmCptAffect.GetString(CType(VELRELIA.Global.CptAffect.NDFTVARemboursement, String))
            dtTableCptAffect.Rows.Add(drowAffect)


        End If

        ' Painting is suspended while the new DataTable is bound. The previous table is replaced,
        ' so any unsaved edits in the grid are lost.
        grdCptAffect.BeginUpdate()
        grdCptAffect.DataSource = dtTableCptAffect
        grdCptAffect.DataBind()

        grdCptAffect.EndUpdate()


    End Sub

    Private Sub SelectListeCptAffect()
        ' Uses the establishment currently selected in cboEtab.
        SelectListeCptAffect(CType(cboEtab.Value, Integer))

    End Sub

    ''' <summary>
    ''' Order matters. The grid is rebuilt first, then the recorded values are reset, then the
    ''' 4-accounts and 7-accounts are loaded into the rebuilt rows. If the first query fails, the
    ''' grid keeps empty account cells, the 7 query is not run and ModifGridCptAffect is not
    ''' applied.
    ''' </summary>
    Private Sub SelectListeCptAffect(ByVal Etab_Id As Integer)

        Dim dsListeCptAffect As New DataSet
        Dim drowCptAffect As DataRow

        ' No path exits early, so the wait cursor is always restored at the end.
        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attendre)

        'Remplissage de la liste
        RempliListeCptAffect()
        ' Fresh tables drop the previous establishment's values. IsLiaisonModif and ModifLiaison
        ' then compare only against what this load finds.
        lstAffect4 = New Hashtable
        lstAffect7 = New Hashtable

        'Remplissage du manager
        Dim strSql4 As String
        Dim rowGrid As UltraGridRow
        strSql4 = "SELECT TSC_CptAffect.Compte_Id, TSC_CptAffect.CptAffect_Application "
        strSql4 &= "FROM TSC_CptAffect, TSC_Compte "
        strSql4 &= "WHERE TSC_CptAffect.Compte_Id = TSC_Compte.Compte_Id "
        ' Only accounts whose Compte_Cpt_Affect starts with 4 land in Compte4. The establishment
        ' id is a number concatenated into the query.
        strSql4 &= "AND TSC_Compte.Compte_Cpt_Affect LIKE '4%' "
        strSql4 &= "AND TSC_CptAffect.Etab_Id = " & Etab_Id & " "
        If Not BDD.ExecuteSelect(strSql4, "TableCompte4", dsListeCptAffect) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            ' Each stored link is placed on the first grid row with the same posting type. A
            ' stored link whose posting type has no row (application inactive, or stagiaire rows
            ' hidden) is neither shown nor recorded in lstAffect4.
            For Each drowCptAffect In dsListeCptAffect.Tables("TableCompte4").Rows

                For Each rowGrid In grdCptAffect.Rows
                    If rowGrid.Cells("CptAffect_Application").Value = drowCptAffect("CptAffect_Application") Then
                        rowGrid.Cells("Compte4").Value = CType(drowCptAffect("Compte_Id"), String)
                        ' Keys and values are the database values as read. Hashtable.Add throws if
                        ' the same posting type comes back twice for this establishment.
                        ' IsLiaisonModif and ModifLiaison look keys up with an Integer, so they
                        ' find an entry only if the key's type equals Integer.
                        lstAffect4.Add(drowCptAffect("CptAffect_Application"), drowCptAffect("Compte_Id"))
                        Exit For
                    End If
                Next
            Next

            Dim strSql7 As String
            strSql7 = "SELECT TSC_CptAffect.Compte_Id, TSC_CptAffect.CptAffect_Application "
            strSql7 &= "FROM TSC_CptAffect, TSC_Compte "
            strSql7 &= "WHERE TSC_CptAffect.Compte_Id = TSC_Compte.Compte_Id "
            strSql7 &= "AND TSC_Compte.Compte_Cpt_Affect LIKE '7%' "
            strSql7 &= "AND TSC_CptAffect.Etab_Id = " & Etab_Id & " "
            ' The result goes into the same DataSet under a second table name, so the two result
            ' sets stay separate.
            If Not BDD.ExecuteSelect(strSql7, "TableCompte7", dsListeCptAffect) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                ' Same matching as for the 4-accounts, filling Compte7 and lstAffect7 instead.
                For Each drowCptAffect In dsListeCptAffect.Tables("TableCompte7").Rows
                    For Each rowGrid In grdCptAffect.Rows
                        If rowGrid.Cells("CptAffect_Application").Value = drowCptAffect("CptAffect_Application") Then
                            rowGrid.Cells("Compte7").Value = CType(drowCptAffect("Compte_Id"), String)
                            lstAffect7.Add(drowCptAffect("CptAffect_Application"), drowCptAffect("Compte_Id"))
                            Exit For
                        End If
                    Next
                Next

                ' Pushes the grid cell values into the bound DataTable before the columns are
                ' reformatted.
                grdCptAffect.UpdateData()

                ' Layout is applied only after both loads succeed.
                ModifGridCptAffect()
            End If

        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Replaces every link of the selected establishment with what the grid holds, inside one
    ''' transaction, then reloads. Any database or visibility failure jumps to FinUpdate, skipping
    ''' the commit and the reload.
    ''' </summary>
    Private Sub UpdateCptAffect()

        Dim rowGrid As UltraGridRow
        Dim strSql As String

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attendre)
        ' Opening the connection and starting the transaction are checked separately, so the error
        ' message comes from whichever step failed.
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            'Suppression des affectations pour le compte
            strSql = "DELETE "
            strSql &= "FROM TSC_CptAffect "
            ' The delete covers every link of the establishment, including links whose posting
            ' type has no grid row. Links that SelectListeCptAffect did not show are therefore
            ' removed by a save.
            strSql &= "WHERE Etab_Id = " & cboEtab.Value
            ' An error from this delete goes straight to the cursor reset; nothing is inserted.
            If Not BDD.ExecuteDelete(strSql, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                'Insertion dans la table
                For Each rowGrid In grdCptAffect.Rows

                    'Si le compte 4 est renseigné
                    If Not IsDBNull(rowGrid.Cells("Compte4").Value) AndAlso Not rowGrid.Cells("Compte4").Value Is Nothing Then
                        ' One row per filled account cell; an empty Compte4 produces no row. For
                        ' example, establishment 3, account 412 and posting type 7 give VALUES
                        ' (NextId('TSC_CptAffect'), 3, 412, 7 ).
                        strSql = "INSERT INTO TSC_CptAffect "
                        strSql &= "(CptAffect_Id, Etab_Id, Compte_id, CptAffect_Application) "
                        strSql &= "VALUES ("
                        strSql &= "NextId('TSC_CptAffect'), "
                        strSql &= cboEtab.Value & ", "
                        strSql &= rowGrid.Cells("Compte4").Value & ", "
                        strSql &= rowGrid.Cells("CptAffect_Application").Value & " "
                        strSql &= ")"

                        ' After a successful insert the account is made visible for the
                        ' establishment. A failure there jumps out without a message in this
                        ' method.
                        If Not BDD.ExecuteInsert(strSql, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo FinUpdate

                            'Passage de la visiblité du compte au niveau de l'établissement
                        ElseIf Not VELRELIA.Global.Data.SetCompteVisibleParEtab(CType(cboEtab.Value, Integer), CType(rowGrid.Cells("Compte4").Value, Integer)) Then

                            'Erreur dans SetVisibleParEtab
                            GoTo FinUpdate

                        End If

                    End If

                    'Si le compte 7 est renseigné
                    If Not IsDBNull(rowGrid.Cells("Compte7").Value) AndAlso Not rowGrid.Cells("Compte7").Value Is Nothing Then
                        ' Same insert pattern for the 7-account. A row with both cells filled
                        ' yields two TSC_CptAffect rows for the same posting type.
                        strSql = "INSERT INTO TSC_CptAffect "
                        strSql &= "(CptAffect_Id, Etab_Id, Compte_id, CptAffect_Application) "
                        strSql &= "VALUES ("
                        strSql &= "NextId('TSC_CptAffect'), "
                        strSql &= cboEtab.Value & ", "
                        strSql &= rowGrid.Cells("Compte7").Value & ", "
                        strSql &= rowGrid.Cells("CptAffect_Application").Value & " "
                        strSql &= ")"

                        ' Same failure handling as for the 4-account: message on insert error,
                        ' silent jump on visibility error.
                        If Not BDD.ExecuteInsert(strSql, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo FinUpdate

                            'Passage de la visiblité du compte au niveau de l'établissement
                        ElseIf Not VELRELIA.Global.Data.SetCompteVisibleParEtab(CType(cboEtab.Value, Integer), CType(rowGrid.Cells("Compte7").Value, Integer)) Then

                            'Erreur dans SetVisibleParEtab
                            GoTo FinUpdate

                        End If
                    End If

                Next

                'Fin de transaction 
                If Not BDD.CommitTransaction() Then
                    ' The commit comes first. The connection is closed only after a successful
                    ' commit.
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf Not BDD.Close Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else

                    ' Reloading rebuilds the grid and resets lstAffect4/lstAffect7, so
                    ' IsLiaisonModif reports no change until the user edits again.
                    SelectListeCptAffect()

                End If
            End If
        End If

' Reached both at the end of the normal path and from every GoTo.
FinUpdate:
        Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)


    End Sub

    ''' <summary>
    ''' Captions come from rmLibelle, keyed by the form's Name and the column key. For example, a
    ''' form named X looks up "X.Compte4". The posting-type column is hidden because it only serves
    ''' to match rows.
    ''' </summary>
    Private Sub ModifGridCptAffect()

        'Objet Column
        Dim colGrid As UltraGridColumn

        'Alias Band
        Dim bGrid As UltraGridBand

        'Alias Band
        bGrid = grdCptAffect.Bands(0)
        For Each colGrid In bGrid.Columns
            colGrid.Header.Caption = rmLibelle.GetString(Me.Name & "." & colGrid.Key)
        Next

        'Colonnes
        bGrid.Columns("CptAffect_Application").Hidden = True
        bGrid.Columns("Libelle").Width = 180
        bGrid.Columns("Compte4").Width = 180
        bGrid.Columns("Compte7").Width = 180
        ' Labels are read-only; only the two account columns can be edited.
        bGrid.Columns("Libelle").CellActivation = Activation.NoEdit
        ' With a DropDownList style the cell accepts only items of the value list, so Compte4 can
        ' only hold entries of ListCompte4, and Compte7 entries of ListCompte7.
        bGrid.Columns("Compte4").ValueList = ListCompte4
        bGrid.Columns("Compte4").Style = ColumnStyle.DropDownList
        bGrid.Columns("Compte4").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        bGrid.Columns("Compte7").ValueList = ListCompte7
        bGrid.Columns("Compte7").Style = ColumnStyle.DropDownList
        bGrid.Columns("Compte7").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        'Pyjama
        grdCptAffect.Pyjama()

        ' Clears the active row so that no row appears selected after loading.
        grdCptAffect.ActiveRow = Nothing

    End Sub

    ''' <summary>
    ''' Returns True unconditionally, so every entry is accepted.
    ''' </summary>
    Private Function IsSaisieValideCptAffect() As Boolean

        Return True


    End Function

    ''' <summary>
    ''' Returns True as soon as a recorded link differs from its grid cell. An empty cell falls back
    ''' to the IntegerDefaut0 default before comparing. For example, lstAffect4 holding 412 for a
    ''' posting type whose Compte4 cell was cleared gives 412 &lt;&gt; 0, so True. Posting types
    ''' absent from the recorded values are not checked, so filling an account on a row that had no
    ''' link does not count.
    ''' </summary>
    Private Function IsLiaisonModif() As Boolean

        Dim RowGrid As UltraGridRow
        Dim _App As Integer

        For Each RowGrid In Me.grdCptAffect.Rows
            _App = CType(RowGrid.Cells("CptAffect_Application").Value, Integer)
            ' The 7 check runs through ElseIf. It is reached when the 4 link is not recorded or is
            ' unchanged, so both columns are still examined.
            If lstAffect4.ContainsKey(_App) _
            AndAlso lstAffect4.Item(_App) <> Conversion.Convert.SiDbNull(RowGrid.Cells("Compte4").Value, Conversion.Convert.RetourDbNull.IntegerDefaut0) Then
                Return True
            ElseIf lstAffect7.ContainsKey(_App) _
            AndAlso lstAffect7.Item(_App) <> Conversion.Convert.SiDbNull(RowGrid.Cells("Compte7").Value, Conversion.Convert.RetourDbNull.IntegerDefaut0) Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' For each row, picks the host type from the posting type, then calls ModifLiaisonCompte for
    ''' each changed 4 or 7 link. It stops at the first failure and returns False. Changes handled
    ''' before that failure stay in place, because each call commits its own transaction.
    ''' </summary>
    Private Function ModifLiaison() As Boolean

        Dim RowGrid As UltraGridRow
        Dim _Hote As VELRELIA.Global.TypeHote
        Dim _App As Integer

        For Each RowGrid In Me.grdCptAffect.Rows
            _App = CType(RowGrid.Cells("CptAffect_Application").Value, Integer)
            ' Reset on every row, so a posting type matching none of the cases (such as
            ' TERemboursement) is passed as Aucun.
            _Hote = VELRELIA.Global.TypeHote.Aucun

            'Type d'hôte selon l'affectation
            Select Case _App
                ' Main posting types of each application map to Principal. For example, SABVente
                ' gives Principal, while SABVenteStagiaire gives Stagiaire below.
                Case VELRELIA.Global.CptAffect.EsPaiementEchéance, VELRELIA.Global.CptAffect.VFVente, VELRELIA.Global.CptAffect.PPAchat, VELRELIA.Global.CptAffect.SABVente, VELRELIA.Global.CptAffect.NDFRemboursement
                    _Hote = VELRELIA.Global.TypeHote.Principal
                Case VELRELIA.Global.CptAffect.EsTVAPaiement, VELRELIA.Global.CptAffect.VFTVAPaiement, VELRELIA.Global.CptAffect.PPTVAPaiement, VELRELIA.Global.CptAffect.SABTVAPaiement, VELRELIA.Global.CptAffect.NDFTVAPaiement
                    _Hote = VELRELIA.Global.TypeHote.TVAPaiement
                Case VELRELIA.Global.CptAffect.EsPaiementEchéanceStagiaire, VELRELIA.Global.CptAffect.VFVenteStagiaire, VELRELIA.Global.CptAffect.PPAchatStagiaire, VELRELIA.Global.CptAffect.SABVenteStagiaire, VELRELIA.Global.CptAffect.NDFRemboursementStagiaire
                    _Hote = VELRELIA.Global.TypeHote.Stagiaire
                Case VELRELIA.Global.CptAffect.EsTVARemboursement, VELRELIA.Global.CptAffect.VFTVARemboursement, VELRELIA.Global.CptAffect.PPTVARemboursement, VELRELIA.Global.CptAffect.SABTVARemboursement, VELRELIA.Global.CptAffect.NDFTVARemboursement
                    _Hote = VELRELIA.Global.TypeHote.TVARemboursement
            End Select

            ' Same change test as IsLiaisonModif. ModifLiaisonCompte runs only for a changed link,
            ' receiving the recorded account and the new one. An emptied cell is passed as the
            ' IntegerDefaut0 default.
            If lstAffect4.ContainsKey(_App) _
            AndAlso lstAffect4.Item(_App) <> Conversion.Convert.SiDbNull(RowGrid.Cells("Compte4").Value, Conversion.Convert.RetourDbNull.IntegerDefaut0) _
            AndAlso Not ModifLiaisonCompte(_Hote, CInt(lstAffect4.Item(_App)), CInt(Conversion.Convert.SiDbNull(RowGrid.Cells("Compte4").Value, Conversion.Convert.RetourDbNull.IntegerDefaut0))) Then
                Return False
            End If

            ' The 7-account is handled independently of the 4-account; a row can trigger two
            ' calls.
            If lstAffect7.ContainsKey(_App) _
            AndAlso lstAffect7.Item(_App) <> Conversion.Convert.SiDbNull(RowGrid.Cells("Compte7").Value, Conversion.Convert.RetourDbNull.IntegerDefaut0) _
            AndAlso Not ModifLiaisonCompte(_Hote, CInt(lstAffect7.Item(_App)), CInt(Conversion.Convert.SiDbNull(RowGrid.Cells("Compte7").Value, Conversion.Convert.RetourDbNull.IntegerDefaut0))) Then
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Runs the host update and then the CJ update for one account change, under one transaction.
    ''' Returns True only when both updates, the commit and the close succeed. If opening or
    ''' beginning fails, Exit Function returns the default False.
    ''' </summary>
    Private Function ModifLiaisonCompte(ByVal Hote_Elecom As VELRELIA.Global.TypeHote, ByVal _OldCompte_Id As Integer, ByVal _NewCompte_Id As Integer) As Boolean

        Dim ret As Boolean = False
        Dim bErr As Boolean = False

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        ElseIf Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If
        ' From here on, any failure must roll back; bErr marks that the transaction is still open.
        bErr = True

        ' The host update runs first; if it fails, the CJ update is skipped and both are undone at
        ' Annulation.
        If Not ModifLiaisonCompteHote(Hote_Elecom, _OldCompte_Id, _NewCompte_Id) Then
            GoTo Annulation
        ElseIf Not ModifLiaisonCompteCJ(Hote_Elecom, _OldCompte_Id, _NewCompte_Id) Then
            GoTo Annulation
        ElseIf Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Cleared right after the commit, so a failing Close does not attempt a rollback, yet
            ' ret stays False.
            bErr = False

            If Not BDD.Close Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ret = True

            End If
        End If

' Also reached on the normal path. With bErr False the rollback block is skipped.
Annulation:
        If bErr Then
            ' A commit failure leaves bErr True, so it also rolls back here. A rollback or close
            ' failure shows its message and returns False.
            If Not BDD.RollbackTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            ElseIf Not BDD.Close Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If

        End If

        ' True only on the fully successful path.
        Return ret

    End Function

#End Region


End Class
