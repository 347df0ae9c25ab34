' Partial frmCompte code that controls which authorised establishments can see each account,
' checks whether an account may be hidden or deleted, and switches the form's tabs.
' AjouterColonnesEtablissements adds one Boolean column per authorised establishment to
' grdVisibilite and ticks it from TSC_CompteEtab. IsSaisieValideVisibilite checks the changed
' rows. UpdateVisibilite rewrites their links in one transaction and then reloads the list through
' SelectListeVisibilite. The column key "Etab" followed by Etab_Id is the shared convention: it is
' built in the first method and parsed back in the other two. The visibility methods work only
' within the establishments returned by Autorisation.GetListEtab, and each database error is shown
' in a message box and ends the current method.
Imports VELRELIA.Affichage
Imports VELRELIA.[Global]
Imports VELRELIA.Validation
Imports VELRELIA.DataClass
Imports VELRELIA.Edition
Imports VELRELIA.Ressources
Imports VELRELIA.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports VELRELIA.Database
Imports VELRELIA.ControlsLook

Partial Public Class frmCompte
    Inherits FormTS

#Region " Code généré par le Concepteur Windows Form "

#End Region


#Region " VISIBILITE "

    ''' <summary>
    ''' Rebuilds the establishment columns of grdVisibilite and fills them from the database. If
    ''' either query fails it shows the error and returns False; otherwise it returns True.
    ''' </summary>
    Private Function AjouterColonnesEtablissements() As Boolean

        Dim grdBand As UltraGridBand = Me.grdVisibilite.Bands(0)

        ' on vide la grille
        Me.grdVisibilite.Bands(0).Columns.ClearUnbound()
        ' Clearing unbound columns and all groups first lets the method run again without
        ' duplicating Etab columns or groups; the bound account columns are kept.
        Me.grdVisibilite.Bands(0).Groups.Clear()

        ' gestion des groupes
        Dim dsEtab As New DataSet
        Dim grpCompte, grpEtab As UltraGridGroup

        ' on selectionne les etablissements
        Dim Requete As String

        Requete = "  SELECT Etab_Id, Etab_Nom "
        Requete &= " FROM TSF_Etab "
        ' The authorised list is pasted inside IN ( ), so it must already be a valid SQL value
        ' list. Ordering by Etab_Id fixes the left-to-right order of the establishment columns.
        Requete &= " WHERE Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        Requete &= " ORDER BY Etab_Id "

        If Not BDD.ExecuteSelect(Requete, "Etab", dsEtab, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' on recupere le nombre d'etablissement
        Dim nbEtab As Integer
        nbEtab = dsEtab.Tables("Etab").Rows.Count

        ' on ajoute les champs Etablissement
        Dim I As Integer
        Dim keyLibColonne, LibColonne As String
        Dim DrEtab As DataRow

        ' on ajoute les groupes (compte et établissement)
        grpCompte = Me.grdVisibilite.Bands(0).Groups.Add("grpCompte", rmLibelle.GetString(Me.Name & ".groupe_compte"))
        grpEtab = Me.grdVisibilite.Bands(0).Groups.Add("grpEtab", rmLibelle.GetString(Me.Name & ".groupe_etab"))

        ' on ajoute les colones dans le groupe de comptes
        For I = 0 To grdBand.Columns.Count - 1
            ' This runs before any Etab column is added, so grpCompte receives only the bound
            ' account columns left after ClearUnbound.
            grpCompte.Columns.Add(Me.grdVisibilite.Bands(0).Columns(I))
        Next

        ' on ajoute les colonnes établissements dans le groupe "Etablissement"
        If nbEtab > 0 Then

            For Each DrEtab In dsEtab.Tables("Etab").Rows

                ' For Etab_Id 3 the key is "Etab3" and the header is Etab_Nom. The other methods
                ' recover the id by stripping this four-letter prefix.
                keyLibColonne = "Etab" & DrEtab("Etab_Id").ToString
                LibColonne = DrEtab("Etab_Nom").ToString

                Me.grdVisibilite.Bands(0).Columns.Add(keyLibColonne, LibColonne)
                Me.grdVisibilite.Bands(0).Columns(keyLibColonne).DataType = GetType(Boolean)

                ' on ajoute la colonne dans le groupe
                grpEtab.Columns.Add(Me.grdVisibilite.Bands(0).Columns(keyLibColonne))

            Next DrEtab

        End If


        ' on selectionne la visibilite
        Requete = "  SELECT Compte_Id, Etab_Id "
        ' The result is loaded into the same dsEtab as table CompteEtab, so the Etab table stays
        ' available for the row loop below.
        Requete &= " FROM TSC_CompteEtab "
        Requete &= " WHERE Etab_Id IN (" & Autorisation.GetListEtab() & ") "

        If Not BDD.ExecuteSelect(Requete, "CompteEtab", dsEtab, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' gestion des lignes
        Dim dr As UltraGridRow
        Dim drActive() As DataRow
        Dim drEtabLigne As DataRow
        Dim Etab_Id As String

        If nbEtab > 0 Then

            For Each dr In Me.grdVisibilite.Rows

                For Each drEtabLigne In dsEtab.Tables("Etab").Rows

                    Etab_Id = "Etab" & drEtabLigne("Etab_Id").ToString

                    ' Filters in memory: a matching row means the account is visible in that
                    ' establishment. For example, Compte_Id 12 and Etab_Id 3 give the filter
                    ' "Compte_Id = 12 AND Etab_Id = 3"; one match ticks cell Etab3, and no match
                    ' unticks it.
                    drActive = dsEtab.Tables("CompteEtab").Select("Compte_Id = " & dr.Cells("Compte_Id").Value & " AND Etab_Id = " & drEtabLigne("Etab_Id"))

                    dr.Cells(Etab_Id).Value = drActive.GetLength(0) > 0

                Next drEtabLigne

            Next dr

        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns True when no changed row has an unticked establishment in which the account is still
    ''' in use. On the first use found, it focuses that cell with an explanation and returns False.
    ''' Every unticked establishment of a changed row is checked, not only the ones the user just
    ''' cleared.
    ''' </summary>
    Private Function IsSaisieValideVisibilite() As Boolean

        Dim Compte_Id As Integer = 0
        Dim Etab_Id As Integer = 0
        Dim I As Integer = 0

        Dim dr As UltraGridRow
        Dim colEtab As UltraGridColumn

        With Me.grdVisibilite

            For I = 0 To .Rows.Count - 1

                dr = .Rows(I)

                ' seulement sur les lignes modifiees
                If dr.DataChanged Then

                    ' on recupere le Compte_Id de la ligne
                    Compte_Id = CInt(dr.Cells("Compte_Id").Value)

                    ' si le compte a ete rendu invisible, on verifie qu'il n'a pas été utilisé ailleurs
                    For Each colEtab In .Bands(0).Columns

                        ' Only unticked establishment cells need checking, because a ticked cell
                        ' never removes a link. Any column whose key starts with Etab is treated
                        ' as an establishment column.
                        If colEtab.Key.StartsWith("Etab") AndAlso dr.Cells(colEtab.Key).Value = False Then

                            ' on recupere le Etab_Id de la colonne
                            Etab_Id = CInt(colEtab.Key.Substring(Len("Etab")))

                            ' on vérifie qu'il n'existe pas de journaux pour ce compte
                            Dim dtsJournal As New DataSet
                            Dim Requete As String

                            Requete = "  SELECT Journal_Id "
                            Requete &= " FROM TSC_Journal "
                            ' A journal belongs to the establishment either through its host or
                            ' through its jet's distributor. Both joins are therefore left joins,
                            ' and a match on either Etab_Id counts.
                            Requete &= "   LEFT JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
                            Requete &= "   LEFT JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
                            Requete &= "   LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
                            Requete &= " WHERE TSC_Journal.Compte_Id = " & Compte_Id
                            Requete &= "   AND (   TSF_Hote.Etab_Id = " & Etab_Id
                            Requete &= "        OR TSF_JetDistrib.Etab_Id = " & Etab_Id
                            Requete &= "       ) "

                            ' dtsJournal is reused for every check, and each query loads its own
                            ' named table, so the counts below read the right result.
                            If Not BDD.ExecuteSelect(Requete, "Journal", dtsJournal) Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If

                            If dtsJournal.Tables("Journal").Rows.Count > 0 Then
                                Me.grdVisibilite.CellFocus(dr.Cells(colEtab.Key), "Ce compte a déjà été utilisé dans cet établissement." & ControlChars.CrLf & "Impossible de le rendre invisible")
                                Return False
                            End If

                            ' on vérifie qu'il n'est pas utilisé dans les liaisons
                            Requete = "  SELECT CptAffect_Id "
                            ' An account still named in this establishment's account links cannot
                            ' be hidden there.
                            Requete &= " FROM TSC_CptAffect "
                            Requete &= " WHERE Compte_Id = " & Compte_Id
                            Requete &= "   AND Etab_Id = " & Etab_Id

                            If Not BDD.ExecuteSelect(Requete, "LiaisonComptes", dtsJournal) Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If

                            If dtsJournal.Tables("LiaisonComptes").Rows.Count > 0 Then
                                Me.grdVisibilite.CellFocus(dr.Cells(colEtab.Key), "Ce compte sert à la liaison des comptes de cet établissement." & ControlChars.CrLf & "Impossible de le rendre invisible")
                                Return False
                            End If

                            ' on vérifie qu'il n'est pas utilisé pour la configuration des droits constatés
                            Requete = "  SELECT EtabConfig_Id "
                            ' Only configuration rows of this establishment count here, matched on
                            ' any of its four account fields.
                            Requete &= " FROM ELRETRA_EtabConfig "
                            Requete &= " WHERE Etab_Id = " & Etab_Id
                            Requete &= "   AND (   EtabConfig_CompteHebergement = " & Compte_Id
                            Requete &= "        OR EtabConfig_CompteCreance = " & Compte_Id
                            Requete &= "        OR EtabConfig_CompteCreancePassee = " & Compte_Id
                            Requete &= "        OR EtabConfig_CompteContentieux = " & Compte_Id
                            Requete &= "       ) "
                            ' The ELRETRA_Source and ELRETRA_TypeAvance parts are not filtered by
                            ' establishment. Any use there blocks hiding the account in every
                            ' establishment.
                            Requete &= " UNION "
                            Requete &= "  SELECT Source_Id "
                            Requete &= " FROM ELRETRA_Source "
                            Requete &= " WHERE Compte_Id = " & Compte_Id
                            Requete &= " UNION "
                            Requete &= "  SELECT TypeAvance_Id "
                            Requete &= " FROM ELRETRA_TypeAvance "
                            Requete &= " WHERE Compte_Id = " & Compte_Id

                            If Not BDD.ExecuteSelect(Requete, "ConfigELRETRA", dtsJournal) Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If

                            If dtsJournal.Tables("ConfigELRETRA").Rows.Count > 0 Then
                                Me.grdVisibilite.CellFocus(dr.Cells(colEtab.Key), "Ce compte sert à une configuration Droits Constatés utile à cet établissement." & ControlChars.CrLf & "Impossible de le rendre invisible")
                                Return False
                            End If

                            ' on vérifie qu'il n'est pas utilisé pour une aide aux repas
                            Requete = "  SELECT Source_Id "
                            ' Like the ELRETRA_Source part, AID_Source is not filtered by
                            ' establishment, so any meal-aid use blocks hiding the account in
                            ' every establishment.
                            Requete &= " FROM AID_Source "
                            Requete &= " WHERE Compte_Id = " & Compte_Id

                            If Not BDD.ExecuteSelect(Requete, "Aide", dtsJournal) Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If

                            If dtsJournal.Tables("Aide").Rows.Count > 0 Then
                                Me.grdVisibilite.CellFocus(dr.Cells(colEtab.Key), "Ce compte sert pour une aide aux repas." & ControlChars.CrLf & "Impossible de le rendre invisible")
                                Return False
                            End If

                        End If

                    Next colEtab

                End If

            Next I

        End With

        Return True

    End Function

    ''' <summary>
    ''' Saves the ticks of changed rows inside one transaction. For each changed row it deletes the
    ''' account's links to authorised establishments, then inserts one TSC_CompteEtab row per ticked
    ''' Etab column. On success it commits, closes the connection and reloads the list. Any failure
    ''' shows the error and jumps to Fin, which only restores the cursor.
    ''' </summary>
    Private Sub UpdateVisibilite()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            Dim dr As UltraGridRow
            Dim Requete As String
            Dim colEtab As UltraGridColumn

            With Me.grdVisibilite

                For Each dr In .Rows

                    If dr.DataChanged Then

                        ' on efface les visibilités de la ligne
                        Requete = "  DELETE FROM TSC_CompteEtab "
                        Requete &= " WHERE Compte_Id = " & dr.Cells("Compte_Id").Value
                        ' Limiting the delete to authorised establishments keeps the links to
                        ' establishments the user cannot see. Those links have no column in the
                        ' grid from which they could be re-inserted.
                        Requete &= "   AND Etab_Id IN (" & Autorisation.GetListEtab() & ") "

                        If Not BDD.ExecuteDelete(Requete, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo Fin
                        End If

                        ' on ajoute les colonnes établissement active
                        For Each colEtab In .Bands(0).Columns

                            ' Unticked columns get no row, because the delete above has already
                            ' removed their link.
                            If colEtab.Key.StartsWith("Etab") AndAlso dr.Cells(colEtab.Key).Value = True Then

                                Requete = " INSERT INTO TSC_CompteEtab (Compte_Id, Etab_Id) "
                                Requete &= " VALUES ("
                                Requete &= dr.Cells("Compte_Id").Value & ", "
                                ' With Compte_Id 12 and column Etab3, the statement becomes VALUES
                                ' (12, 3 ).
                                Requete &= colEtab.Key.Substring(Len("Etab")) & " "
                                Requete &= ") "

                                If Not BDD.ExecuteUpdate(Requete, False) Then
                                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    GoTo Fin
                                End If

                            End If

                        Next colEtab

                    End If

                Next dr

            End With

            If Not BDD.CommitTransaction() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The list is reloaded only after both commit and close succeed, so the grid
                ' reflects what was stored.
                Me.SelectListeVisibilite()
            End If

        End If

Fin:
        ' Fin is reached both after normal completion and through GoTo on error, so the hourglass
        ' cursor is always reset.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

#End Region

    ''' <summary>
    ''' Returns True when the first non-blank character of _Valeur equals _NumCompte. For example, "
    ''' 411000" with "4" gives True, " 512" with "4" gives False, and an empty string gives False.
    ''' </summary>
    Private Function SaisieCompte(ByVal _Valeur As String, ByVal _NumCompte As String) As Boolean

        If _Valeur = String.Empty Then
            Return False
        End If

        If _Valeur.Trim.Substring(0, 1) = _NumCompte Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' An account can be deleted only if no journal references it, no AID or ELRETRA source,
    ''' advance type or establishment configuration uses it, and no TSC_CptAffect link names it.
    ''' Unlike the visibility checks, these queries span all establishments. A query error also
    ''' returns False, after showing the message.
    ''' </summary>
    Private Function IsCompteSupprimable(ByVal _Compte_Id As Integer) As Boolean
        Dim Requete As String = "SELECT COUNT (Journal_Id) "
        Requete &= "FROM TSC_Journal "
        Requete &= "WHERE Compte_Id = " & _Compte_Id & " "

        Dim DtsJournal As New DataSet

        If Not BDD.ExecuteSelect(Requete, "Journal", DtsJournal) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' COUNT returns a single row; SiDbNull with Zero turns a null first cell into 0 before the
        ' comparison. A non-zero count skips straight to the final Return False.
        If Conversion.Convert.SiDbNull(DtsJournal.Tables("Journal").Rows(0).Item(0), Conversion.Convert.RetourDbNull.Zero) = 0 Then
            Requete = "  SELECT Source_Id FROM AID_Source WHERE Compte_Id = " & _Compte_Id
            Requete &= " UNION "
            Requete &= " SELECT Source_Id FROM ELRETRA_Source WHERE Compte_Id = " & _Compte_Id
            Requete &= " UNION "
            Requete &= " SELECT TypeAvance_Id FROM ELRETRA_TypeAvance WHERE Compte_Id = " & _Compte_Id
            Requete &= " UNION "
            Requete &= " SELECT EtabConfig_Id FROM ELRETRA_EtabConfig "
            Requete &= " WHERE EtabConfig_CompteHebergement = " & _Compte_Id
            Requete &= " OR EtabConfig_CompteCreance = " & _Compte_Id
            Requete &= " OR EtabConfig_CompteCreancePassee = " & _Compte_Id
            Requete &= " OR EtabConfig_CompteContentieux = " & _Compte_Id

            ' The Module query is loaded into the same DtsJournal as its own table, next to the
            ' journal count.
            If Not BDD.ExecuteSelect(Requete, "Module", DtsJournal) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' A single use in any of the four module tables is enough to refuse the deletion.
            If DtsJournal.Tables("Module").Rows.Count > 0 Then Return False

            Requete = "  SELECT * "
            Requete &= " FROM TSC_CptAffect "
            Requete &= " WHERE Compte_Id = " & _Compte_Id

            If Not BDD.ExecuteSelect(Requete, "LiaisonComptes", DtsJournal) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' The link check runs last and is reached only when no journal and no module use was
            ' found.
            If DtsJournal.Tables("LiaisonComptes").Rows.Count > 0 Then Return False

            Return True
        End If
        Return False
    End Function


    Public Sub AfficheCompte4()
        ' Each of these public methods only selects the tab whose key it names; none of them
        ' reloads data.
        Me.tabCompte.SelectedTab = Me.tabCompte.Tabs("Classe4")
    End Sub


    Public Sub AfficheCompte5()
        Me.tabCompte.SelectedTab = Me.tabCompte.Tabs("Classe5")
    End Sub


    Public Sub AfficheCompte7()
        Me.tabCompte.SelectedTab = Me.tabCompte.Tabs("Classe7")
    End Sub

    Public Sub AfficheLiaisonCompte()

        ' The Affect tab is selected first. ChargeTabCompte is called only while the form is not
        ' yet visible, so a visible form keeps its current data.
        Me.tabCompte.SelectedTab = Me.tabCompte.Tabs("Affect")

        If Not Me.Visible Then
            ChargeTabCompte()
        End If

    End Sub

    Public Sub AfficheVisibilite()
        Me.tabCompte.SelectedTab = Me.tabCompte.Tabs("Visibilite")
    End Sub

    ''' <summary>
    ''' The parameterless load always shows and focuses the form.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.ChargeFeuille(True)
    End Sub

    Public Overloads Sub ChargeFeuille(ByVal _Affiche As Boolean)
        ' Classe4 is tagged and selected before ChargeTabCompte and ResetTab run. Passing _Affiche
        ' as False loads the form without showing or focusing it.
        Me.tabCompte.Tabs("Classe4").Tag = True
        Me.tabCompte.Tabs("Classe4").Selected = True
        ChargeTabCompte()
        ResetTab()
        If _Affiche Then
            Me.Visible = True
            Me.Focus()
        End If
    End Sub

End Class
