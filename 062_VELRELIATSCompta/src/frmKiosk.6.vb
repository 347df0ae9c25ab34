' Handles two tabs of the kiosk administration form: saving and checking the kiosk grid, and
' loading the kiosk transaction list. On the kiosk side, the grid rows carry a dataChanged flag
' plus two Hashtables ("active" and "grille"). Rows with the flag set are written to TSF_Borne and
' KSK_Fonction inside one transaction on Variables.BDD. On the transaction side, the kiosk combo
' and the type and payment check boxes feed a PostgreSQL query, whose result is bound to
' grdTransaction and then filtered by the chosen kiosk.
#Region "Options"
Option Explicit On
#End Region

#Region "Imports"

Imports VELRELIA.Forms
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage
Imports VELRELIA.[Global]
Imports VELRELIA.Edition
Imports VELRELIA.Passe
Imports VELRELIA.Ressources
Imports VELRELIA.Database
Imports VELRELIA.Graphisme
Imports VELRELIA.DriverPIC
Imports VELRELIA.EspaceNum
Imports VELRELIA.LecteurCheque
Imports Infragistics.Win.UltraWinGrid
#End Region

Partial Public Class frmKiosk
    Inherits VELRELIA.Forms.FormTS

#Region "Modif Kiosk : borne"

    ''' <summary>
    ''' Walks every row of grdKiosk but writes only rows whose dataChanged cell is true. For each
    ''' such row it updates TSF_Borne, deletes that kiosk's KSK_Fonction rows and inserts one row
    ''' per active function. All of this happens after the single BeginTransaction done before the
    ''' loop.
    ''' </summary>
    Private Sub UpdateKiosk()
        Dim sqlUpdate As String = String.Empty
        Dim ligne As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim Active As Hashtable
        Dim Grille As Hashtable

        ' The wait cursor set here is put back at the FinUpdate label, reached both by the GoTo
        ' jumps and by the normal end of the routine.
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Ouverture de la base
        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinUpdate
        End If

        ' Commencer une transaction
        If Not Variables.BDD.BeginTransaction() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinUpdate
        End If

        For Each ligne In grdKiosk.Rows

#Region "UPDATE BORNE"
            ' The flag is cleared before the SQL is built, so the row is not picked up again on a
            ' later save.
            If CBool(ligne.Cells("dataChanged").Value) = True Then
                ligne.Cells("dataChanged").Value = False
                sqlUpdate = "UPDATE TSF_Borne "
                sqlUpdate &= " SET "
                sqlUpdate &= " Borne_Lib = " & Convert.ToTxtBDD(ligne.Cells("Borne_Lib").Text) & ", "
                ' Parsing to Long and back normalises the number, so " 007 " is written as 7. A
                ' non-integer text throws here, which is why IsSaisieValideKiosk checks the same
                ' cell with Long.TryParse.
                sqlUpdate &= " Borne_Num = " & Long.Parse(ligne.Cells("Borne_Num").Text.Trim).ToString() & ", "

                ' Both amounts go to the database as the integers returned by
                ' Convert.AmountToInteger (the project's Convert, not System.Convert), not as the
                ' displayed text.
                sqlUpdate &= " Monnayeur_FondCaisse = " & Convert.AmountToInteger(ligne.Cells("Monnayeur_FondCaisse").Text) & ", "
                sqlUpdate &= " Monnayeur_RetourMnt = " & Convert.AmountToInteger(ligne.Cells("Monnayeur_RetourMnt").Text) & ", "

                sqlUpdate &= " Monnayeur_RetourType = " & ligne.Cells("Monnayeur_RetourType").Value
                sqlUpdate &= " WHERE Borne_Id = " & ligne.Cells("Borne_Id").Text

                If Not Variables.BDD.ExecuteUpdate(sqlUpdate, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo FinUpdate
                End If

                ' The kiosk's function rows are replaced wholesale rather than compared. A
                ' function switched off is simply not inserted again below.
                sqlUpdate = "DELETE "
                sqlUpdate &= " FROM KSK_Fonction "
                sqlUpdate &= " WHERE Borne_Id = " & ligne.Cells("Borne_Id").Text
                If Not Variables.BDD.ExecuteDelete(sqlUpdate, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                'Insertion des valeurs dans la table KSK_Fonction
                Active = DirectCast(ligne.Cells("active").Value, Hashtable)
                Grille = DirectCast(ligne.Cells("grille").Value, Hashtable)
                ' Example: if key 3 is true in Active and Grille(3) holds seven values, one row is
                ' inserted with those values in Fonction_Lun to Fonction_Dim (positions 0 to 6),
                ' Fonction_Menu = 3 and the row's Borne_Id.
                For Each strKey As String In Active.Keys
                    If CBool(Active(strKey)) = True Then
                        sqlUpdate = " INSERT INTO KSK_Fonction "
                        sqlUpdate &= " (Fonction_Id, Fonction_Lun, Fonction_Mar, Fonction_Mer, Fonction_Jeu, Fonction_Ven, Fonction_Sam, Fonction_Dim, Fonction_Menu, Borne_Id"
                        sqlUpdate &= " ) VALUES ( "
                        ' The database evaluates NextId('KSK_Fonction') to produce the new
                        ' Fonction_Id.
                        sqlUpdate &= " NextId('KSK_Fonction'),"
                        sqlUpdate &= "'" & Grille(strKey)(0) & "',"
                        sqlUpdate &= "'" & Grille(strKey)(1) & "',"
                        sqlUpdate &= "'" & Grille(strKey)(2) & "',"
                        sqlUpdate &= "'" & Grille(strKey)(3) & "',"
                        sqlUpdate &= "'" & Grille(strKey)(4) & "',"
                        sqlUpdate &= "'" & Grille(strKey)(5) & "',"
                        sqlUpdate &= "'" & Grille(strKey)(6) & "',"
                        sqlUpdate &= strKey & ","
                        sqlUpdate &= ligne.Cells("Borne_Id").Text
                        sqlUpdate &= ")"

                        If Not Variables.BDD.ExecuteInsert(sqlUpdate, False) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    End If
                Next

                ' Commit de la transaction
                If Not Variables.BDD.CommitTransaction(False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
#End Region

        Next

        ' Commit de la transaction
        If Not Variables.BDD.CommitTransaction() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Fermeture de la base
        If Not Variables.BDD.Close() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' UpdateData pushes pending grid edits into the bound data source. The following lines
        ' then leave edit mode on the three editable cells of the active row.
        grdKiosk.UpdateData()
        grdKiosk.ActiveRow.Cells("Borne_Num").Activated = False
        grdKiosk.ActiveRow.Cells("Borne_Lib").Activated = False
        grdKiosk.ActiveRow.Cells("Monnayeur_FondCaisse").Activated = False

FinUpdate:
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Quitter)

    End Sub

    ''' <summary>
    ''' Checks the rows in grid order and stops at the first bad cell. It moves focus there with a
    ''' message through CellFocus and returns False, so True means every row passed every check.
    ''' </summary>
    Private Function IsSaisieValideKiosk() As Boolean

        Dim ligneBorneRef As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        Dim numBorne As Long

        For Each ligneBorneRef In grdKiosk.Rows
            If ligneBorneRef.Cells("Borne_Lib").Text.Trim = String.Empty Then
                grdKiosk.CellFocus(ligneBorneRef.Index, "Borne_Lib", False, "Un libellé doit être renseigné")
                Return False
            End If

            If ligneBorneRef.Cells("Borne_Num").Text.Trim = String.Empty Then
                grdKiosk.CellFocus(ligneBorneRef.Index, "Borne_Num", False, "Un numéro de borne doit être renseigné")
                Return False
            End If

            ' A Borne_Num that is present but not a whole number (for example "12a" or "3.5") is
            ' rejected here, which keeps the Long.Parse in UpdateKiosk from failing.
            If Not Long.TryParse(ligneBorneRef.Cells("Borne_Num").Text.Trim, numBorne) Then
                grdKiosk.CellFocus(ligneBorneRef.Index, "Borne_Num", False, "Le numéro de borne doit être un nombre entier")
                Return False
            End If

            ' Blank text and a DBNull value are both rejected, since either one can occur
            ' depending on how the cell was filled.
            If ligneBorneRef.Cells("Monnayeur_FondCaisse").Text.Trim = String.Empty OrElse _
                IsDBNull(ligneBorneRef.Cells("Monnayeur_FondCaisse").Value) Then
                grdKiosk.CellFocus(ligneBorneRef.Index, "Monnayeur_FondCaisse", False, "Un montant de fond de caisse doit être renseigné")
                Return False
            End If

            If ligneBorneRef.Cells("Monnayeur_RetourMnt").Text.Trim = String.Empty OrElse _
                IsDBNull(ligneBorneRef.Cells("Monnayeur_RetourMnt").Value) Then
                grdKiosk.CellFocus(ligneBorneRef.Index, "Monnayeur_RetourMnt", False, "Un montant ou un taux doit être saisi")
                Return False
            End If

            If ligneBorneRef.Cells("Monnayeur_RetourType").Text.Trim = String.Empty OrElse _
                IsDBNull(ligneBorneRef.Cells("Monnayeur_RetourType").Value) Then
                grdKiosk.CellFocus(ligneBorneRef.Index, "Monnayeur_RetourType", False, "Vous devez définir le type de calcul de retour de monnaie")
                Return False
            End If

            ' Each row is compared only with the rows above it, so the later of two duplicates
            ' gets the focus. With numbers 5, 8, 5, the row at index 2 is flagged when i reaches
            ' 0. The comparison uses the cell Values, not their trimmed Text.
            For i As Integer = ligneBorneRef.Index - 1 To 0 Step -1

                If grdKiosk.Rows(i).Cells("Borne_Num").Value = ligneBorneRef.Cells("Borne_Num").Value Then

                    grdKiosk.CellFocus(ligneBorneRef.Index, "Borne_Num", False, "Ce numéro de borne est déjà utilisé")
                    Return False
                End If
            Next
        Next
        Return True

    End Function

#End Region

#Region "Modif Kiosk : transaction"

    ''' <summary>
    ''' Prepares the transaction tab. It applies the ADM_KSK right to cmdPurger, clears the grid and
    ''' rebuilds the kiosk combo from LibBorne.GetBornes(Appli.Kiosk), with an extra "Toutes" entry
    ''' of code 0 that FiltreBornes treats as no filter.
    ''' </summary>
    Private Sub ChargeTabPageTransaction()
        Dim lstBornes As Dictionary(Of Integer, String)
        Dim borne As Item
        Dim listeBornes As LibBorne
        Dim libBorne As String
        Dim idBorne As Integer

        Autorisation.AccesControl(Droit.ADM_KSK, cmdPurger)

        ' Création des colonnes
        InitGridTransaction()

        cboBorne.Items.Clear()

        ' The ELRETRA type check box is shown only when entry 11 of Variables.ListAppli is
        ' activated.
        chkTypeELRETRA.Visible = Variables.ListAppli(11).IsActivate

        listeBornes = New LibBorne()
        lstBornes = listeBornes.GetBornes(Appli.Kiosk)

        borne = New Item(0, "Toutes")
        cboBorne.Items.Add(borne)


        ' Remplissage de la liste déroulante pour le choix de la borne
        For Each idBorne In lstBornes.Keys
            libBorne = lstBornes(idBorne).Trim
            ' The label is "id - libellé", or just the id when the libellé is blank after
            ' trimming. For example, id 4 with "Hall" gives "4 - Hall", and id 7 with "  " gives
            ' "7".
            cboBorne.Items.Add(New Item(idBorne, IIf(libBorne = "", idBorne.ToString, idBorne.ToString & " - " & lstBornes(idBorne))))
        Next idBorne
        cboBorne.DisplayMember = "Libelle"
        cboBorne.ValueMember = "Code"
        cboBorne.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' With Sorted on, the items are ordered by their displayed text as strings ("10 - …"
        ' before "2 - …"), so "Toutes" is selected through the kept object reference rather than
        ' by position.
        cboBorne.Sorted = True

        ' Sélection de la valeur "Toutes" par défaut
        cboBorne.SelectedItem = borne

    End Sub

    ''' <summary>
    ''' Rebuilds the Transaction_Borne filter from the combo. Code 0 leaves the filter empty, and
    ''' any other code keeps only rows equal to it. When the grid has no rows nothing is touched, so
    ''' the conditions set earlier remain. SelectedItem must be an Item.
    ''' </summary>
    Private Sub FiltreBornes()
        If grdTransaction.Rows.Count > 0 Then

            grdTransaction.Bands(0).ColumnFilters("Transaction_Borne").FilterConditions.Clear()

            If DirectCast(cboBorne.SelectedItem, Item).Code <> 0 Then
                grdTransaction.Bands(0).ColumnFilters("Transaction_Borne").FilterConditions.Add( _
                    Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, DirectCast(cboBorne.SelectedItem, Item).Code)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only records the entry mode in ModeSaisie.
    ''' </summary>
    Private Sub ModeControlTransaction(ByVal Saisie As Boolean)
        ModeSaisie = Saisie

    End Sub

    ''' <summary>
    ''' Empties the transaction grid and shows the apply button.
    ''' </summary>
    Private Sub InitGridTransaction()

        grdTransaction.Clear()

        cmdTransactionAppliquer.Visible = True

    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of the TypeTransaction values whose boxes are checked, for
    ''' example "a,b" when the first two are ticked. It returns an empty string when none are
    ''' checked, in which case SelectListeTransaction adds no type condition and all types are
    ''' listed.
    ''' </summary>
    Private Function GetTypesTransactionChoisis() As String
        Dim liste As String = ""


        If chkTypeEncaiss.Checked Then
            If liste.Length > 0 Then
                liste &= ","
            End If
            liste &= TypeTransaction.Encaissement_TS
        End If

        If chkTypeCJ.Checked Then
            If liste.Length > 0 Then
                liste &= ","
            End If
            liste &= TypeTransaction.EncaissementCarnetCollector
        End If
        If chkTypeELRETRA.Checked Then
            If liste.Length > 0 Then
                liste &= ","
            End If
            liste &= TypeTransaction.Encaissement_FORFAIT
        End If
        Return liste
    End Function


    ''' <summary>
    ''' Joins the Transaction_Id of each selected grid row with ", ". The result is empty when no
    ''' row is selected.
    ''' </summary>
    Private Function GetListeTransactionsSelectionnees() As String
        Dim liste As String = ""
        Dim transaction As UltraGridRow

        For Each transaction In grdTransaction.Selected.Rows
            If liste.Length > 0 Then
                liste &= ", "
            End If
            liste &= transaction.Cells("Transaction_Id").Value
        Next
        Return liste
    End Function


    ''' <summary>
    ''' Queries KSK_Transaction for the chosen period and binds the result to grdTransaction.
    ''' Amounts are stored as integers in hundredths and shown divided by 100 through TO_CHAR
    ''' '99990D99', so 1250 displays as 12.50 with the locale's decimal mark. The raw integers are
    ''' kept in the *_Int columns, and Transaction_Ok_Image is returned as an empty bytea column.
    ''' </summary>
    Private Sub SelectListeTransaction()
        Dim dsEntites As New DataSet

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Dim strTypesTransaction As String

        ' The end bound is DateFin plus one day with a strict "<", so a period ending on day D
        ' includes every time of day D and nothing from D+1.
        Dim sqlSelect As String = _
          "  SELECT Transaction_Id, Transaction_IP_Kiosk, Transaction_Borne, Transaction_Date_Heure, " & _
          "   CASE Transaction_MoyPaiement " & _
          "     WHEN " & TypePaiement.Monnayeur & " THEN 'Monnayeur' " & _
          "     WHEN " & TypePaiement.CB & " THEN 'Carte Bancaire' " & _
          "     ELSE 'Inconnu' " & _
          "   END AS MoyenPaiement, " & _
          "   CASE Transaction_Type " & _
          "     WHEN " & TypeTransaction.Encaissement_TS & " THEN 'Encaiss. TS' " & _
          "     WHEN " & TypeTransaction.EncaissementCarnetCollector & " THEN           'Achat de CJ' " & _
          "     WHEN " & TypeTransaction.Depot_Caution & " THEN      'Dépose de caution' " & _
          "     WHEN " & TypeTransaction.Encaissement_FORFAIT & " THEN          'Encaiss. ELRETRA' " & _
          "     ELSE 'Inconnu' " & _
          "   END AS TypeTransaction, " & _
          "   TO_CHAR(FLOAT4(Transaction_Montant)/100, '99990D99') AS Transaction_Montant, " & _
          "   Transaction_Montant As Transaction_Montant_Int, " & _
          "   Transaction_Ok, Null::bytea AS Transaction_Ok_Image, " & _
          "   TO_CHAR(FLOAT4(Transaction_MontantARendre)/100, '99990D99') AS Transaction_MontantARendre, " & _
          "   Transaction_MontantARendre As Transaction_MontantARendre_Int, " & _
          "   Hote_NomPrenom, Jet_Cj, " & _
          "   Transaction_Detail, " & _
          "   Transaction_CBNumTransaction, Transaction_CBNumRemise, Transaction_CBNumAutorisation, " & _
          "   TO_CHAR(FLOAT4(Transaction_MonnayeurMntInsere)/100, '99990D99') AS Transaction_MonnayeurMntInsere, " & _
          "TO_CHAR(FLOAT4(Transaction_MonnayeurMntRendu)/100, '99990D99') AS Transaction_MonnayeurMntRendu " & _
          " FROM KSK_Transaction " & _
          " WHERE Transaction_Date_Heure >= " & Convert.ToDateBDD(tsPeriodeTransaction.DateDebut.ToString) & " " & _
          vbTab & "AND Transaction_Date_Heure < " & Convert.ToDateBDD(tsPeriodeTransaction.DateFin.AddDays(1).ToString) & " "

        ' The payment condition is added only when exactly one of the two boxes is checked. With
        ' both or neither checked, every payment method is listed.
        If chkCB.Checked AndAlso Not chkMonnayeur.Checked Then
            sqlSelect &= " AND Transaction_MoyPaiement = " & TypePaiement.CB
        ElseIf Not chkCB.Checked AndAlso chkMonnayeur.Checked Then
            sqlSelect &= " AND Transaction_MoyPaiement = " & TypePaiement.Monnayeur
        End If

        ' composition des types de transaction à afficher
        strTypesTransaction = GetTypesTransactionChoisis()
        If strTypesTransaction.Length > 0 Then
            sqlSelect &= " AND Transaction_Type IN (" & strTypesTransaction & ") "
        End If
        sqlSelect &= _
          " ORDER BY Transaction_Date_Heure DESC "

        If Not Variables.BDD.ExecuteSelect(sqlSelect, "Transaction", dsEntites) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Redraw is suspended while the new DataSet is bound and the grid is reworked.
            ' FiltreBornes runs after binding so that the kiosk filter chosen in the combo also
            ' applies to the fresh rows.
            With grdTransaction
                .BeginUpdate()
                .DataSource = dsEntites
                ModifGridTransaction()
                FiltreBornes()
                .EndUpdate()
            End With
        End If
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Quitter)

    End Sub

#End Region

End Class
