' Manages the card distributors and the reconciliation of kiosk card sales inside the main card
' form. Distributor rows are edited in grdJetDistrib, checked by IsSaisieValideJetDistrib and
' IsSupprimeDistrib, then written with insert, update or delete queries, each followed by a reload
' through SelectListeJetDistrib. The kiosk tab fills two grids: cards still available for sale
' (grdJetDispo) and sales recorded by kiosks (grdJetKiosk). InsertVenteKiosk pairs the rows
' selected in both grids by position, creates an encaissement for each pair with equal amounts,
' and removes the matched kiosk sales. The remaining members switch tabs, reload the form, drive
' the header select-all checkbox of grdCarte and forward record navigation to NavBarCJ.
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.TSCompta
Imports VELRELIA.Conversion

Imports VELRELIA.Environnement.Environnement
Imports System.Resources
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Text
Imports Infragistics.Win.UltraWinTabControl

''' <summary>
''' Classe de la feuille principale du formulaire.
''' </summary>
''' <remarks></remarks>
Partial Public Class frmJet
    Inherits FormTS

#Region "Declaration des variables"
#End Region

#Region "Enumerations"
    ''' <summary>
    ''' Operations that can be applied to a card.
    ''' </summary>
    Private Enum OperationCj
        Bruler
        Consommer
        Vendre
        AnnulerConso
        AnnulerVente
    End Enum
    ''' <summary>
    ''' Current action of the form. OnHeaderCheckBoxCheckChanged compares CurrentOperation with
    ''' Facturer to decide whether selected amounts feed the encaissement.
    ''' </summary>
    Private Enum TypeOperation
        Aucune
        Activer
        ModifierFiche
        ModifierEncaiss
        Supprimer
        VendreTouteCarteActive
        VendreCarteEnCours
        VendreEtActiver
        Facturer
    End Enum
#End Region


#Region "Procedures - Database"
    ''' <summary>
    ''' Insertion en bdd d'un nouveau distributeur.
    ''' </summary>
    ''' <remarks>Action Clique sur bouton "Nouveau" puis modif champs puis sauvegarde
    ''' </remarks>
    Private Sub InsertJetDistrib()
        Dim SQL As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        'ecriture de la requete
        SQL = "INSERT INTO TSF_JetDistrib "
        ' The new row is always read from the last grid row, where the row added by the "Nouveau"
        ' button is placed; the id is produced by the database function NextId rather than by the
        ' grid.
        SQL += "(JetDistrib_Id, JetDistrib_Lib, Etab_Id) "
        SQL += "VALUES ("
        SQL += "NextId('TSF_JetDistrib'), "
        SQL &= Convert.ToTxtBDD(grdJetDistrib.Rows(grdJetDistrib.Rows.Count - 1).Cells("JetDistrib_Lib").Value) & ", "
        ' Etab_Id uses Value, not Text: the column is bound to a value list, so Text holds the
        ' displayed establishment label while Value holds the numeric id.
        SQL &= CInt(grdJetDistrib.Rows(grdJetDistrib.Rows.Count - 1).Cells("Etab_Id").Value).ToString() & ")"

        'execution de la requete
        If Not BDD.ExecuteInsert(SQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'recharge la grille pour avoir les modifications
            SelectListeJetDistrib()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)

    End Sub

    ''' <summary>
    ''' Update d'un distributeur.
    ''' </summary>
    ''' <remarks>Action Clique sur bouton "Sauvegarder" avec modifications en cours
    ''' </remarks>
    Private Sub UpdateJetDistrib()
        Dim SQL As String
        Dim i As Integer

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        'ouverture de la transaction
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'pour tout le grid
        For i = 0 To grdJetDistrib.Rows.Count - 1
            If grdJetDistrib.Rows(i).DataChanged Then
                'ecriture de la requete
                SQL = "UPDATE TSF_JetDistrib "
                SQL += "SET "
                SQL += "JetDistrib_Lib = " + Convert.ToTxtBDD(grdJetDistrib.Rows(i).Cells("JetDistrib_Lib").Text) + ", "
                ' Value is used for Etab_Id because Text would return the drop-down label; the
                ' label and id columns are read through Text.
                SQL &= "Etab_Id = " & CInt(grdJetDistrib.Rows(i).Cells("Etab_Id").Value).ToString() & " "
                SQL += "WHERE JetDistrib_Id = " + grdJetDistrib.Rows(i).Cells("JetDistrib_Id").Text + " "

                'execution de la requete
                If Not BDD.ExecuteUpdate(SQL, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If
            End If
        Next

        'fin de la transaction
        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'recharge la grille pour avoir les modifications
        SelectListeJetDistrib()

' Reached by the failure jump inside the loop, which skips the reload so the grid keeps the user's
' pending edits.
Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)

    End Sub

    ''' <summary>
    ''' Suppression d'un distributeur.
    ''' </summary>
    ''' <remarks>Action Clique sur bouton "supprimer"
    ''' </remarks>
    Private Sub DeleteJetDistrib()
        Dim SQL As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        'ecriture de la requete
        SQL = "DELETE "
        SQL += "FROM TSF_JetDistrib "
        ' Only the first selected row is deleted, even when several rows are selected.
        SQL += "WHERE JetDistrib_Id = " + grdJetDistrib.Selected.Rows(0).Cells("JetDistrib_Id").Text + " "

        'execution de la requete
        If Not BDD.ExecuteDelete(SQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'recharge la grille pour avoir les modifications
            grdJetDistrib.ActiveRowSave()
            SelectListeJetDistrib()
            grdJetDistrib.ActiveRowRestaure()

        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)

    End Sub

    ''' <summary>
    ''' Procedure de modification de la grille 
    ''' </summary>
    ''' <remarks>Action affichage liste
    ''' </remarks>
    Private Sub ModifGridJetDistrib()
        Dim vlEtab As New ValueList
        Dim band As UltraGridBand
        Dim i As Integer

        'libellé du grid 
        band = grdJetDistrib.Bands(0)
        For i = 0 To grdJetDistrib.Bands(0).Columns.Count - 1
            ' Each header caption is looked up in the resources under the key "<form name>.<column
            ' key>", for example "frmJet.JetDistrib_Lib".
            band.Columns(i).Header.Caption = rmLibelle.GetString(Me.Name + "." + band.Columns(i).Key)
        Next

        'hide des champs
        band.Columns("JetDistrib_Id").Hidden = True
        ' The establishment column is hidden when the ConfigCJCommun parameter is true, meaning
        ' cards are shared across establishments.
        band.Columns("Etab_Id").Hidden = CBool(ListParametre("ConfigCJCommun").Parametre_Valeur)

        'Longeur de champs
        band.Columns("JetDistrib_Lib").MaxLength = 20

        'Construit un Etab_Id autrement que via une simple colonne ...
        band.Columns("Etab_Id").Width = 150

        grdJetDistrib.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        ' The DropDownList style restricts the establishment cell to entries of Liste.ListeEtab,
        ' and the drop-down button only appears on the active cell.
        band.Columns("Etab_Id").ValueList = Liste.ListeEtab
        band.Columns("Etab_Id").Style = ColumnStyle.DropDownList
        band.Columns("Etab_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

    End Sub

    ''' <summary>
    ''' Verifie si le distributeur est supprimable
    ''' </summary>
    ''' <returns>True/False si supprimable / false si erreur de bdd</returns>
    ''' <remarks>Action clique sur suppresison d'un operateur</remarks>
    Private Function IsSupprimeDistrib() As Boolean
        Dim SQL As String
        Dim FdS As New DataSet

        ' Any exception, such as no row being selected, is treated as "not deletable" rather than
        ' being raised to the caller.
        Try
            SQL = "SELECT COUNT(TSF_JetDistrib.JetDistrib_Id)"
            SQL += " FROM TSF_JetDistrib "
            ' The inner join counts only TSF_Jet cards that reference this distributor, so a
            ' result of 0 means no card uses it.
            SQL += "   INNER JOIN TSF_Jet ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "
            SQL += " WHERE TSF_JetDistrib.JetDistrib_Id = " + grdJetDistrib.Selected.Rows(0).Cells("JetDistrib_Id").Text

            If Not BDD.ExecuteSelect(SQL, "JetDistrib", FdS) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Return False
            Else
                ' True only when the count is zero; a database error also returns False after
                ' showing the message.
                Return FdS.Tables(0).Rows(0).Item(0) = 0
            End If

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' verifie si un dutributeur est modifier et enregistrable
    ''' </summary>
    ''' <returns>true si enregistrable / false sienregistrable mais erreur de bdd</returns>
    ''' <remarks>Action clique sur enregistrer d'un nouveau distributeur ou modification</remarks>
    Private Function IsSaisieValideJetDistrib() As Boolean
        Dim LigneActive As UltraGridRow = Nothing

        ' Every row is checked in grid order, establishment before label; the first empty cell
        ' found is activated so the user lands on it, and the function returns False.
        For Each LigneActive In grdJetDistrib.Rows
            If LigneActive.Cells("Etab_Id").Text.Trim = String.Empty Then
                LigneActive.Cells("Etab_Id").Activate()
                Return False
            End If

            If LigneActive.Cells("JetDistrib_Lib").Text.Trim = String.Empty Then
                LigneActive.Cells("JetDistrib_Lib").Activate()
                Return False
            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Retourne la sélection de carte à purger
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetListeCarteAPurger() As String
        Dim bldSelect As New StringBuilder
        Dim i As Integer
        Dim carteSplit() As String
        Dim serieSplit() As String
        Dim numDebut As Integer
        Dim numFin As Integer
        Dim j As Integer
        Dim k As Integer

        ' The string returned is a comma-separated list of card numbers. Index 1 reads a typed
        ' series and index 2 reads a pair of bounds; any other index returns an empty string.
        Select Case optCarteAttribution.CheckedIndex
            Case 1
                ' Entries are separated by ";" and each entry is either a single number or a range
                ' "a-b". For example, "3;10-12" gives "3,10,11,12".
                carteSplit = txtSerieAttribution.Text.Split(";")

                ' Parcours de la liste de toutes les cartes à générer
                For i = 0 To carteSplit.Length - 1
                    ' Empty entries, such as the one left by a trailing ";", are skipped.
                    If Not carteSplit(i).Equals(String.Empty) Then

                        ' Récupération des cartes dans la liste à purger
                        ' Test s'il faut purger une carte ou une serie de cartes
                        serieSplit = carteSplit(i).Split("-")

                        ' An entry with more than one "-" splits into three or more parts and
                        ' matches neither branch, so it is ignored. A non-numeric part makes the
                        ' conversion throw, and this function does not catch it.
                        If serieSplit.Length = 1 Then
                            bldSelect.Append(IIf(bldSelect.Length = 0, "", ","))
                            bldSelect.Append(CInt(serieSplit(0)).ToString)
                        ElseIf serieSplit.Length = 2 Then
                            numDebut = serieSplit(0)
                            numFin = serieSplit(1)

                            ' When the first bound is greater than the second, the loop does not
                            ' run and the range adds nothing.
                            For j = numDebut To numFin
                                bldSelect.Append(IIf(bldSelect.Length = 0, "", ","))
                                bldSelect.Append(j.ToString)
                            Next
                        End If
                    End If
                Next

            Case 2
                ' The bounds are inclusive: 5 and 7 give "5,6,7".
                numDebut = CInt(txtBorne1.Text)
                numFin = CInt(txtBorne2.Text)
                For k = numDebut To numFin
                    bldSelect.Append(IIf(bldSelect.Length = 0, "", ","))
                    bldSelect.Append(k.ToString)
                Next

        End Select

        Return bldSelect.ToString()
    End Function

#End Region

#Region "Kiosk"
    Private Sub ChargeTabPageKiosk()
        Dim tabPageCarte1 As UltraTab = tabJet.Tabs("Kiosk")

        ' The user's rights are applied to the Kiosk tab before both of its grids are filled.
        Autorisation.AccesTab(Droit.Kiosk, tabPageCarte1)

        SelectListeJetDispo()
        SelectListeKiosk()
    End Sub

    Private Sub DeleteVenteKiosk()
        Dim whereId As String = ""
        Dim rowSelect As UltraGridRow
        Dim SQL As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)


        ' Builds an IN list from the JetVendu_Id values of all selected kiosk sales, for example
        ' "4,9,15".
        For Each rowSelect In grdJetKiosk.Selected.Rows
            If whereId <> "" Then
                whereId += ","
            End If
            whereId += rowSelect.Cells("JetVendu_Id").Text
        Next

        SQL = " DELETE"
        SQL += " FROM KSK_JetVendu"
        SQL += " WHERE JetVendu_Id In (" + whereId + ")"
        'execution de la requete
        If Not BDD.ExecuteDelete(SQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'recharge la grille pour avoir les modifications
            SelectListeKiosk()
            ' The selection is cleared after the reload so that no stale rows stay selected.
            grdJetKiosk.Selected.Rows.Clear()

        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)

    End Sub

    ''' <summary>
    ''' Procedure de select sur les vente de cartes au Kiosk
    ''' </summary>
    ''' <remarks>
    ''' <para>Remplit le grid grdJetDispo</para>
    ''' </remarks>
    Private Sub SelectListeJetDispo()
        Dim SQL As String
        Dim FdS As New DataSet

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        'ecriture de la requete
        SQL = "SELECT Distinct Jet_Tous.Jet_Id, Jet_Consomme, Jet_Tous.Jet_Cj, to_char(Float4(Tarif_Mnt) / 100 , '9990D99') As Montant, Tarif_Mnt As Montant_Num"
        SQL += " FROM Jet_Tous"
        SQL += "   INNER JOIN TSF_Jet ON Jet_Tous.Jet_Id = TSF_Jet.Jet_Id "
        SQL += "   INNER JOIN TSF_Quota ON Jet_Tous.Jet_Id = TSF_Quota.Jet_Id "
        SQL += " WHERE "
        ' A card is offered only if it has no encaissement yet, is neither burnt nor purged, and
        ' has a Compta sale quota with a quantity of 1.
        SQL += "   JournalEncaiss_Id Is NULL"
        SQL += "   AND Jet_Tous.Jet_Brule Is NULL"
        SQL += "   AND Jet_Tous.Jet_Purge Is NULL"
        SQL &= "   AND TSF_Quota.Quota_Usage = " & CodeQuota.Vente
        SQL &= "   AND TSF_Quota.Appli_Id = " & Appli.Compta
        SQL += "   AND TSF_Quota.Quota_Qte = 1"  ' Uniquement tarif de vente 
        ' With the filter on 0, or with cards shared between establishments, every establishment
        ' the user is allowed to see is included; otherwise only the chosen establishment is
        ' included.
        If cboFicheFiltreEtab.Value = 0 OrElse CBool(ListParametre("ConfigCJCommun").Parametre_Valeur) Then
            SQL += " AND Etab_Id IN (" + Autorisation.GetListEtab + ") "
        Else
            SQL &= " AND Etab_Id = " & cboFicheFiltreEtab.Value
        End If
        SQL += " ORDER BY Jet_Tous.Jet_Cj"

        'execution de la requete
        If Not BDD.ExecuteSelect(SQL, "JetDispo", FdS) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            grdJetDispo.DataSource = FdS.Tables("JetDispo")
            ModifGridJetDispo()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)

    End Sub

    ''' <summary>
    ''' Procedure de select sur les vente de cartes au Kiosk
    ''' </summary>
    ''' <remarks>
    ''' <para>Remplit le grid grdJetKiosk</para>
    ''' </remarks>
    Private Sub SelectListeKiosk()
        Dim SQL As String
        Dim FdS As New DataSet

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        'ecriture de la requete
        SQL = " SELECT JetVendu_Id, ksk.Hote_Id, JetVendu_Date, (Trim(Hote_Elenom) || ' '  || Trim(Hote_Elepre)) As NomPrenom, to_char(Float4(JetVendu_Mnt) / 100 , '9990D99') As Montant, "
        SQL += "   ksk.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Lib, "
        ' The terminal column shows the terminal number followed by its label when TSF_Borne has a
        ' non-empty label for that number. Otherwise the subquery yields null and COALESCE falls
        ' back to the raw terminal number as text.
        SQL += "   COALESCE((SELECT CASE WHEN Borne_Lib = '' THEN Null ELSE (to_char(Borne_Num,'90-') || Borne_Lib) END As Borne_Lib"
        SQL &= "       FROM TSF_Borne WHERE Appli_Id = " & Appli.Kiosk
        SQL += "           AND Borne_Num = ksk.JetVendu_Borne), ksk.JetVendu_Borne::varchar(20)) As JetVendu_Borne,"
        SQL += " JetVendu_Mnt As Montant_Num"
        SQL += "   FROM KSK_JetVendu As ksk"
        ' The LEFT JOIN keeps kiosk sales that have no matching host, in which case NomPrenom is
        ' null; the INNER JOIN on the account drops sales whose account is missing.
        SQL += " LEFT JOIN TSF_Hote ON ksk.Hote_Id = TSF_Hote.Hote_Id"
        SQL += " INNER JOIN TSC_Compte ON ksk.Compte_Id = TSC_Compte.Compte_Id"
        SQL += " ORDER BY JetVendu_Date "

        'execution de la requete	
        If Not BDD.ExecuteSelect(SQL, "JetKiosk", FdS) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            grdJetKiosk.DataSource = FdS.Tables("JetKiosk")
            ModifGridJetKiosk()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)

    End Sub

    Private Sub ModifGridJetDispo()
        With grdJetDispo.Bands(0)
            .Columns("Jet_Consomme").Header.Caption = rmLibelle.GetString(Me.Name + ".jet_consomme")
            .Columns("Jet_Cj").Header.Caption = rmLibelle.GetString(Me.Name + ".carte")
            .Columns("Montant").Header.Caption = rmLibelle.GetString(Me.Name + ".prix_montant")

            ' The id and numeric amount stay in the data source while hidden, because
            ' InsertVenteKiosk reads Jet_Id and Montant_Num from the selected rows.
            .Columns("Jet_Id").Hidden = True
            .Columns("Montant_Num").Hidden = True

            .Columns("Montant").CellAppearance.TextHAlign = HAlign.Right

            .Columns("Jet_Consomme").MaskInput = "dd/mm/yy hh:mm:ss"
            .Columns("Jet_Consomme").Width = 105
            .Columns("Jet_Cj").Width = 60
            .Columns("Montant").Width = 60
        End With

        grdJetDispo.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        ' Extended selection lets the user pick several cards to pair with several kiosk sales.
        grdJetDispo.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        grdJetDispo.Pyjama()
    End Sub

    Private Sub ModifGridJetKiosk()
        With grdJetKiosk.Bands(0)
            .Columns("JetVendu_Date").Header.Caption = rmLibelle.GetString(Me.Name + ".jetvendu_date")
            .Columns("NomPrenom").Header.Caption = rmLibelle.GetString(Me.Name + ".nomprenom")
            .Columns("Montant").Header.Caption = rmLibelle.GetString(Me.Name + ".prix_montant")
            .Columns("JetVendu_Borne").Header.Caption = rmLibelle.GetString(Me.Name + ".jetvendu_borne")
            .Columns("Compte_Lib").Header.Caption = rmLibelle.GetString(Me.Name + ".compte_lib")

            ' The hidden columns carry the ids and raw amount used by InsertVenteKiosk and
            ' DeleteVenteKiosk.
            .Columns("JetVendu_Id").Hidden = True
            .Columns("Hote_Id").Hidden = True
            .Columns("Compte_Id").Hidden = True
            .Columns("Montant_Num").Hidden = True

            .Columns("JetVendu_Borne").CellAppearance.TextHAlign = HAlign.Center
            .Columns("Montant").CellAppearance.TextHAlign = HAlign.Right

            .Columns("JetVendu_Date").MaskInput = "dd/mm/yy hh:mm:ss"
            .Columns("JetVendu_Date").Width = 105
            .Columns("NomPrenom").Width = 100
            .Columns("Montant").Width = 60
            .Columns("JetVendu_Borne").Width = 70
            .Columns("Compte_Lib").Width = 100
        End With

        grdJetKiosk.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        grdJetKiosk.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        grdJetKiosk.Pyjama()
    End Sub

    ''' <summary>
    ''' Insertion d'une vente à un kiosk
    ''' </summary>
    ''' <remarks>Action Clique sur bouton insert</remarks>
    Private Sub InsertVenteKiosk()
        Dim i As Integer
        Dim j As Integer
        Dim detailCredit As New Journal.DetailCredit()
        Dim detailEncaiss As New Journal.DetailEncaiss
        Dim whereClause As String = ""
        Dim SQL As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        ' Every encaissement created here credits the Compta account with host -1, and they all
        ' share one timestamp taken before the loop.
        detailCredit.Compte_Credit_Id = GetCompteId(Appli.Compta)
        detailCredit.Hote_Id = -1
        detailEncaiss.Date_Heure = Date.Now
        'Pour toutes les cartes sélectionnées
        For i = grdJetKiosk.Selected.Rows.Count - 1 To 0 Step -1
            Dim rowKiosk As UltraGridRow
            Dim rowDispo As UltraGridRow
            rowKiosk = grdJetKiosk.Selected.Rows(i)
            rowDispo = grdJetDispo.Selected.Rows(i)
            ' Raw amounts in hundredths are compared. A mismatch only increments the counter j,
            ' and the pair stays selected so the user can see it after the warning.
            If rowDispo.Cells("Montant_Num").Value <> rowKiosk.Cells("Montant_Num").Value Then
                'alert sur la difference de montant
                j += 1
            Else
                detailCredit.Mnt_Credit = CInt(rowDispo.Cells("Montant_Num").Value)
                detailEncaiss.Detail_Vente = "Kiosk"
                detailEncaiss.Nom_Tireur = rowKiosk.Cells("NomPrenom").Text
                'on crée l'encaissement
                If Not Journal.InsertEncaiss(detailCredit, detailEncaiss, CInt(rowKiosk.Cells("Compte_Id").Value), detailCredit.Mnt_Credit, CInt(rowDispo.Cells("Jet_Id").Value), -1) Then
                    MessageBox.Show("Erreur lors de l'insertion de l'encaissement" + vbCrLf + BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit For
                End If
                If whereClause <> "" Then
                    whereClause += ","
                End If
                whereClause += rowKiosk.Cells("JetVendu_Id").Text
                'retire le selected
                grdJetKiosk.Selected.Rows(i).Selected = False
                grdJetDispo.Selected.Rows(i).Selected = False
            End If
        Next
        ' The matched kiosk sales are removed in a single query after all encaissements are
        ' created, so a sale disappears only once it has been recorded.
        If whereClause <> "" Then
            SQL = " DELETE FROM KSK_JetVendu"
            SQL += " WHERE JetVendu_Id In (" + whereClause + ")"
            'execution de la requete
            If Not BDD.ExecuteDelete(SQL) Then
                'en cas d'erreur, pas d'avertissement sur les montants
                GoTo Recharge
            End If
        End If
        ' The message is singular or plural depending on the count: with j = 2 it reads "2 ventes
        ' n'ont pas pu être insérées."
        If j > 0 Then
            Dim message As String
            If j > 1 Then
                message = j & " ventes n'ont pas pu être insérées." & vbCrLf
            Else
                message = j & " vente n'a pas pu être insérée." & vbCrLf
            End If
            message += "Les montants doivent être identique entre les cartes disponibles et les cartes vendues au Kiosk."
            MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

' Both grids are always reloaded, including after a failed delete, so they reflect what the
' database now holds.
Recharge:
        'recharge la grille pour avoir les modifications
        SelectListeJetDispo()
        SelectListeKiosk()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)

    End Sub
#End Region

#Region "Procedures publiques"
    Public Sub AfficheConfig()
        ' Tabs are selected by key, so these keys must match the tab keys defined on tabJet.
        tabJet.SelectedTab = tabJet.Tabs("Configuration")
    End Sub

    Public Sub AfficheEdit()
        tabJet.SelectedTab = tabJet.Tabs("Edition")
    End Sub
#End Region

#Region "Gestions des grilles"
    ''' <summary>
    ''' Initialisation des checkboxes dans les entêtes des grilles pour la selection de cartes
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitCheckBoxOnColumnHeaderGrid()
        ' The checkbox is installed as the grid's CreationFilter so it is drawn in the column
        ' header; its CheckChanged event is routed to OnHeaderCheckBoxCheckChanged.
        Dim headerCheckBox As New ControlsLook.UltraWinGrid.HeaderCheckBox()

        'refresh the grid's layout
        grdCarte.UIElement.DirtyChildElements(True)

        ' add handler for HeaderCheckBoxCheckChanged
        AddHandler headerCheckBox.CheckChanged, New ControlsLook.UltraWinGrid.HeaderCheckBox.HeaderCheckBoxClickedHandler(AddressOf OnHeaderCheckBoxCheckChanged)

        'set UltraGrid's CreationFilter
        grdCarte.CreationFilter = headerCheckBox
    End Sub

    ''' <summary>
    ''' Gestion du click sur la checkbox
    ''' Sélectionne ou déselectionne toutes les lignes de la grille
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Protected Sub OnHeaderCheckBoxCheckChanged(ByVal sender As Object, ByVal e As ControlsLook.UltraWinGrid.HeaderCheckBox.HeaderCheckBoxEventArgs)
        Dim Row As UltraGridRow = Nothing
        Dim MntTotal As Integer
        MntTotal = 0
        ' Every row gets the header state in its Selection cell, whether or not it was filtered or
        ' edited before.
        For Each Row In grdCarte.Rows
            Row.Cells("Selection").Value = e.CurrentCheckState

            If CurrentOperation <> TypeOperation.Facturer Then
                ' The total is the sum of quantity × unit price in hundredths over all rows: rows
                ' (1 × 500) and (2 × 300) give 1100. It is not computed while billing.
                MntTotal += Row.Cells("Quota_Qte").Value * Row.Cells("Prix_Montant_Num").Value
            End If
        Next

        If CurrentOperation <> TypeOperation.Facturer Then
            ' Checking the box sets the encaissement credit to the full total, and unchecking
            ' resets it to 0. During billing the credit is left unchanged.
            If e.CurrentCheckState Then
                ctrlEncaissement.Mnt_Credit = MntTotal
            Else
                ctrlEncaissement.Mnt_Credit = 0
            End If
        End If

        ' Commits the Selection values written above to the grid's data source.
        grdCarte.UpdateData()
    End Sub
#End Region

#Region "Evènements - Général"
    Public Overrides Sub Actualiser()
        ' bActualise is true only while ChargeTabJet runs during a refresh.
        bActualise = True

        ChargeTabJet()

        bActualise = False
    End Sub

    Public Overrides Sub ChargeFeuille()
        ' The parameterless override always shows and focuses the form after loading.
        ChargeFeuille(True)
    End Sub

    Public Overloads Sub ChargeFeuille(ByVal Affiche As Boolean)
        ' L'onglet affiché à l'ouverture est chargé ici : il ne change pas, SelectedTabChanged ne le charge pas.
        ChargeTabJet()
        ' With Affiche at False the tabs are loaded but the form's visibility and focus are left
        ' as they were.
        If Affiche Then
            Me.Visible = True
            Me.Focus()
        End If
    End Sub

    Public Sub AtteindreFirst()
        ' Record navigation is forwarded to the NavBarCJ navigation bar, which performs the move.
        NavBarCJ.DeplacePremier()
    End Sub

    Public Sub AtteindrePrevious()
        NavBarCJ.DeplacePrecedent()
    End Sub

    Public Sub AtteindreNext()
        NavBarCJ.DeplaceSuivant()
    End Sub

    Public Sub AtteindreLast()
        NavBarCJ.DeplaceDernier()
    End Sub

#End Region


End Class
