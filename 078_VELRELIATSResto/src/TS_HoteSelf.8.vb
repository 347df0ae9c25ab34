' Manages meal aids in a guest's history: it fills the aid history grid with amounts per aid
' source, checks whether a selected aid may be removed, removes aids by giving their amount back
' to the meal line, and applies a guest's active aids to one meal entry. The grid has parent rows
' in band 0 and child meal rows in band 1, and each child row is matched to TSC_Journal lines
' through Journal_Piece. Amounts are integer hundredths and are shown with two decimals. The
' delete and insert paths each run one transaction on Variables.BDD, in the order Open,
' BeginTransaction, work, CommitTransaction, Close. Both depend on the guest and establishment
' held in _Hote_Id and _Etab_Id.
Imports VELRELIA.Global

Partial Public Class TS_HoteSelf
    Inherits System.Windows.Forms.UserControl

#Region " Propriétés internes "
#End Region

#Region " Contrôles "
#End Region

#Region " Récupération des aides active "

    ' Création de la grille des aides pour l'historique qui contient les prix de repas
    Private Sub InsertAideGridHisto()
        ' The AID_Source rows decide which columns are added, and each source gets one amount
        ' column in the meal band.
        Dim rsSource As DataSet = Nothing
        Dim rsPassage As DataSet = Nothing
        Dim sSQL As String
        Dim bandGrid As DataTable
        Dim drSource As DataRow
        Dim sSource As String
        Dim ugrRepas As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim drPassage() As DataRow
        Dim ugrAide As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim drRepas As DataRow
        Dim sColonne As String

        ' Récupération des sources d'aide
        If Not Variables.BDD.ExecuteSelect("SELECT *" & _
                                           " FROM AID_Source", _
                                           "Source", _
                                           rsSource) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If (rsSource.Tables("Source").Rows.Count > 0) Then
                ' Ajout des colonnes de repas
                bandGrid = CType(grdAideHistorique.DataSource, DataSet).Tables("Passage")
                For Each drSource In CType(rsSource, DataSet).Tables("Source").Rows
                    sSource = "source" & CStr(drSource("Source_Id"))
                    bandGrid.Columns.Add(sSource, GetType(System.String))
                    bandGrid.Columns(sSource).Caption = CStr(drSource("Source_Lib"))
                    Me.grdAideHistorique.Bands(1).Columns(sSource).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    Me.grdAideHistorique.Bands(1).Columns(sSource).Width = 58
                Next
            End If

            ' Récupération des repas
            sSQL = " SELECT Journal_Piece, AID_Aide.Aide_Id, AID_Source.Source_Id, Source_Lib, To_Char(Float4(Journal_Mnt_Debit) / 100 , '9990D99') As Journal_Mnt_Debit"
            sSQL = sSQL & " FROM TSC_Journal"
            sSQL = sSQL & " LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
            sSQL = sSQL & " INNER JOIN AID_Aide ON TSC_Journal.Aide_Id = AID_Aide.Aide_Id"
            sSQL = sSQL & " INNER JOIN AID_Source ON AID_Aide.Source_Id = AID_Source.Source_Id"
            sSQL = sSQL & " WHERE TSC_Journal.Journal_Passage_Ok"
            sSQL = sSQL & " AND TSF_Hote.Hote_Id = " & _Hote_Id
            ' Only journal actions returned by GetActe for "1, 3" are kept.
            sSQL = sSQL & " AND TSC_Journal.Journal_Acte In (" & [Global].Data.GetActe("1, 3") & ")"
            ' The end date is moved one day forward and compared with a strict "<", so every time
            ' on the last day is included: DateFin on the 10th gives "< the 11th at midnight".
            sSQL = sSQL & " AND Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtAideHisto.DateDebut.ToString())
            sSQL = sSQL & " AND Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtAideHisto.DateFin.AddDays(1).ToString())
            sSQL = sSQL & " ORDER BY Journal_Piece, Journal_Usage "
            If Not Variables.BDD.ExecuteSelect(sSQL, "Passage", rsPassage) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' On place les prix des repas dans la bon case
                For Each ugrAide In grdAideHistorique.Rows
                    For Each ugrRepas In ugrAide.ChildBands(0).Rows

                        'Ajout du montant en fonction de la source
                        drPassage = rsPassage.Tables("Passage").Select("Journal_Piece = " & ugrRepas.Cells("Journal_Piece").Text)
                        For Each drRepas In drPassage
                            sColonne = "source" & drRepas("Source_Id").ToString
                            ' Trim removes the left padding that To_Char adds.
                            ugrRepas.Cells(sColonne).Value = CStr(drRepas("Journal_Mnt_Debit").ToString.Trim)
                        Next
                    Next
                Next
            End If
        End If
    End Sub

    ' Vérifie si on peut supprimer une aide
    Private Function IsSelfAideSupprimable() As Boolean
        ' Builds a comma-separated list of pieces. A selected parent row gathers all its child
        ' meals (children 12 and 15 give "12,15"), while a selected child gives its own piece. The
        ' function returns True when the list is empty or when Resto.IsRepasFacturePiece reports
        ' no invoice for it. At least one selected row is required.
        Dim sJournalPiece As String = ""
        Dim ugrJournal As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Récupération du numéro de passage sélectionné
        If grdAideHistorique.Selected.Rows(0).Band.Index = 0 Then
            For Each ugrJournal In grdAideHistorique.Selected.Rows(0).ChildBands(0).Rows
                ' A comma goes before every piece except the first.
                If (sJournalPiece.Length > 0) Then sJournalPiece += ","
                sJournalPiece += ugrJournal.Cells("Journal_Piece").Text
            Next
        Else
            sJournalPiece = grdAideHistorique.Selected.Rows(0).Cells("Journal_Piece").Text
        End If

        ' Test si le repas possède une facture
        Return (sJournalPiece.Length <= 0 OrElse Not Resto.IsRepasFacturePiece(sJournalPiece))
    End Function

    ' Supprime une aide de l'historique
    Private Sub DeleteAideHistorique()
        ' A meal line with its aid lines holds the net price, so deleting gives the aids back
        ' first. For a meal of 500 with aids of 150 and 100, the meal line holds 250, the aids add
        ' up to 250, the meal line goes back to 500, and then the aid lines are deleted.
        Dim rsAide As DataSet
        Dim i As Integer
        Dim sSQL As String
        Dim ugrJournal As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        Dim sJournalPiece As String = String.Empty

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Récupération du numéro de passage sélectionné
        If grdAideHistorique.Selected.Rows(0).Band.Index = 0 Then
            For Each ugrJournal In grdAideHistorique.Selected.Rows(0).ChildBands(0).Rows
                If sJournalPiece <> String.Empty Then sJournalPiece += ","
                sJournalPiece += ugrJournal.Cells("Journal_Piece").Text
            Next
        Else
            sJournalPiece = grdAideHistorique.Selected.Rows(0).Cells("Journal_Piece").Text
        End If

        ' Ouverture de la base
        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Ouverture de la transaction
        If Not Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            sSQL = "SELECT Journal_Mnt_Debit, Journal_Piece "
            sSQL += " FROM TSC_Journal"
            ' Only aid lines (Aide_Id set) of the selected pieces are loaded, and their amounts
            ' are summed per piece below.
            sSQL += " WHERE Journal_Piece IN (" & sJournalPiece & ")"
            sSQL += " AND Not Aide_Id Is Null"

            ' Récupération des aides
            rsAide = Nothing

            If Not Variables.BDD.ExecuteSelect(sSQL, "Journal", rsAide, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Récupération du montant des aides par repas
                Dim result() As String = sJournalPiece.Split(","c) 'qui renvoie un tableau de chaînes
                Dim drAide() As DataRow
                Dim iMntAide As Integer
                Dim drJournal As DataRow
                Dim bArret As Boolean = False

                ' An empty entry comes from a parent row with no children. It sets bArret, which
                ' skips every remaining update and the delete.
                For i = 0 To result.Length - 1
                    If result(i) = "" Then
                        bArret = True
                        Exit For
                    End If

                    drAide = rsAide.Tables("Journal").Select("Journal_Piece = " & result(i))
                    iMntAide = 0
                    drJournal = Nothing
                    For Each drJournal In drAide
                        ' Sums the aid amounts of this piece, giving 0 when it has no aid line.
                        iMntAide = iMntAide + drJournal("Journal_Mnt_Debit")
                    Next

                    ' Mise à jour
                    sSQL = "UPDATE TSC_Journal "
                    sSQL += " SET"
                    sSQL += " Journal_Mnt_Debit = Journal_Mnt_Debit + " & iMntAide
                    sSQL += " WHERE Journal_Piece = " & result(i)
                    sSQL += " AND Journal_Mnt_Debit IS NOT Null"
                    ' Aide_Id IS Null targets the meal line itself, so the aid lines keep their
                    ' amounts until they are deleted.
                    sSQL += " AND Aide_Id IS Null"

                    If Not Variables.BDD.ExecuteUpdate(sSQL, False) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        bArret = True
                        Exit For
                    End If
                Next

                ' The aid lines are deleted only if every piece's meal line was updated, so no
                ' amount is lost without being given back.
                If Not bArret Then
                    ' Suppression de l'aide
                    sSQL = "DELETE "
                    sSQL += " FROM TSC_Journal"
                    sSQL += " WHERE Journal_Piece IN (" & sJournalPiece & ")"
                    sSQL += " AND Aide_Id Is Not Null"

                    If Not Variables.BDD.ExecuteDelete(sSQL, False) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
        End If

        ' Validation de la transaction
        If Not Variables.BDD.CommitTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Fermeture de la BDD
        If Not Variables.BDD.Close() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The grid is reloaded after the change, and the active row is saved before and restored
        ' after, so the selection stays on the same row.
        grdAideHistorique.ActiveRowSave()
        SelectAideHistorique()
        grdAideHistorique.ActiveRowRestaure()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

#End Region

#Region " Insertion d'aide "

    ''' <summary>
    ''' Applies the guest's active aids to one meal line and returns True once the meal price update
    ''' succeeded and the commit and close both worked. The meal must be modifiable and must not be
    ''' linked to a BFM_Id. Each aid that passes its threshold and period cap is added through
    ''' AjoutAide, and the meal line is then lowered by the total added.
    ''' </summary>
    Private Function InsertAideSelf(ByVal Journal_Piece As String) As Boolean
        Dim rsJournal As DataSet
        Dim rsListeAide As DataSet
        Dim bValider As Boolean
        Dim drAide As DataRow
        Dim iAideTotal As Integer
        Dim sSQL As String
        Dim dateRepas As Date
        Dim iTotalAide As Integer
        Dim dateDebutDemande As Date
        Dim dateFinDemande As Date
        Dim bInserer As Boolean = False
        Dim iTotalAideJour As Integer
        Dim dateDebutDemandeAideActive As Date
        Dim dateFinDemandeAideActive As Date
        Dim iTotalAidePeriode As Integer

        ' Récupération des informations sur le passage
        rsJournal = Nothing

        ' Ouverture de la base
        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Ouverture de la transaction
        If Not Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            sSQL = "SELECT * FROM TSC_Journal"
            ' Only a valid passage of this guest with a non-null debit is loaded, and Rows(0)
            ' below expects exactly that line to exist.
            sSQL += " WHERE Journal_Piece = " & Journal_Piece
            sSQL += " AND Journal_Passage_Ok"
            sSQL += " AND Not Journal_Mnt_Debit Is Null"
            sSQL += " AND Hote_Id = " & _Hote_Id

            If Not Variables.BDD.ExecuteSelect(sSQL, "Journal", rsJournal, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                ' Vérification si la date de passage est modifiable
                dateRepas = CDate(rsJournal.Tables("Journal").Rows(0).Item("Journal_Date_Heure_Action"))

                ' A meal whose date is no longer modifiable, or that has a BFM_Id, is only
                ' reported in red and is left unchanged.
                If Not Journal.IsModifiable(dateRepas, _Etab_Id) OrElse Not IsDBNull(rsJournal.Tables("Journal").Rows(0).Item("BFM_Id")) Then
                    Variables.Rapport.Add(Format(dateRepas, "dd/MM/yyyy") & " : " & rmErreur.GetString("PassageNonModifiable"), Color.Red)
                    Variables.Rapport.Add(rmErreur.GetString("InsertAideJournalKo"), Color.Red)
                Else

                    ' Récupération du total des aides existantes pour cette date
                    iAideTotal = [Global].Data.GetTotalAide(_Hote_Id, CType(rsJournal.Tables("Journal").Rows(0).Item("Journal_Usage"), Usage), dateRepas)

                    ' Vérifie si les aides sont inférieures au prix du repas ou égale à 0
                    If iAideTotal > rsJournal.Tables("Journal").Rows(0).Item("Journal_Mnt_Debit") OrElse _
                       rsJournal.Tables("Journal").Rows(0).Item("Journal_Mnt_Debit") = 0 Then
                        ' Message d'erreur
                        Variables.Rapport.Add(Format(dateRepas, "dd/MM/yyyy") & " : " & rmErreur.GetString("MntAideSupPrixRepas") & " (" & (iAideTotal / 100).ToString("0.00") & " - " & (CInt(rsJournal.Tables("Journal").Rows(0).Item("Journal_Mnt_Debit")) / 100).ToString("0.00") & ")", Color.Red)
                        Variables.Rapport.Add(rmErreur.GetString("InsertAideJournalKo"), Color.Red)
                    Else

                        ' Récupération de la liste de l'aide utilisable pour ce journal
                        sSQL = "SELECT * "
                        sSQL += " FROM HoteAide"
                        sSQL += " WHERE Hote_Id = " & _Hote_Id
                        sSQL += " AND Aide_Usage = " & rsJournal.Tables("Journal").Rows(0).Item("Journal_Usage")
                        ' An aid is active when it starts on or before the meal date and has no
                        ' end date or ends after that date, so the end date itself is excluded.
                        sSQL += " AND HoteAide_Date_Debut <= " & Conversion.Convert.ToDateBDD(dateRepas.ToShortDateString) & " "
                        sSQL += " AND (HoteAide_Date_Fin IS Null OR HoteAide_Date_Fin > " & Conversion.Convert.ToDateBDD(dateRepas.ToShortDateString) & ") "

                        rsListeAide = New DataSet
                        If Not Variables.BDD.ExecuteSelect(sSQL, "Liste", rsListeAide) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            ' On vérifie si l'aide est utilisable ou non
                            bValider = True
                            drAide = Nothing
                            iTotalAide = 0

                            For Each drAide In CType(rsListeAide, DataSet).Tables(0).Rows
                                ' bValider is reset for each aid, so each aid is judged on its own
                                ' checks.
                                bValider = True
                                ' Vérification du seuil de la demande d'aide active
                                If Not IsDBNull(drAide("HoteAide_Nb_Repas_Seuil")) Then
                                    dateDebutDemandeAideActive = CType(drAide("HoteAide_Date_Debut"), Date)
                                    dateFinDemandeAideActive = CType(IIf(IsDBNull(drAide("HoteAide_Date_Fin")), Nothing, drAide("HoteAide_Date_Fin")), Date)
                                    iTotalAideJour = [Global].Resto.GetNbPassages(_Hote_Id, Acte.Restauration, CType(rsJournal.Tables("Journal").Rows(0).Item("Journal_Usage"), Usage), CDate(drAide("HoteAide_Date_Debut")), CDate(IIf(IsDBNull(drAide("HoteAide_Date_Fin")), Nothing, drAide("HoteAide_Date_Fin"))))

                                    ' On vérifie que le total ne dépasse pas le seuil fixé
                                    If iTotalAideJour < drAide("HoteAide_Nb_Repas_Seuil") Then
                                        bValider = False
                                    End If
                                End If

                                ' Vérification du montant de l'aide sur une période
                                If Not IsDBNull(drAide("HoteAide_Montant_Max")) Then
                                    ' Récupération du montant des aides pour une période donnée
                                    dateDebutDemande = CDate(drAide("HoteAide_Date_Debut"))
                                    dateFinDemande = CDate(IIf(IsDBNull(drAide("HoteAide_Date_Fin")), Nothing, drAide("HoteAide_Date_Fin")))
                                    iTotalAidePeriode = Journal.GetTotalAide(CInt(drAide("Aide_Id")), _Hote_Id, dateDebutDemande, dateFinDemande)

                                    If iTotalAidePeriode + drAide("Aide_Mnt_Aide") > (drAide("HoteAide_Montant_Max")) Then
                                        bValider = False
                                    End If
                                End If

                                ' Vérification si l'on peut ajouter l'aide
                                If bValider Then
                                    ' The aid line is written inside the open transaction, and its
                                    ' amount is added to the total to subtract.
                                    AjoutAide(CInt(Journal_Piece), CInt(drAide("Aide_Mnt_Aide")), CInt(drAide("Compte_Id")), CInt(drAide("Aide_Id")))
                                    iTotalAide = iTotalAide + drAide("Aide_Mnt_Aide")
                                End If
                            Next

                            ' Mise à jour du prix du repas
                            sSQL = "UPDATE TSC_Journal "
                            sSQL += " SET"
                            sSQL += " Journal_Mnt_Debit = Journal_Mnt_Debit - " & iTotalAide
                            sSQL += " WHERE Journal_Piece = " & Journal_Piece
                            sSQL += " AND Journal_Mnt_Debit IS NOT Null"
                            sSQL += " AND Aide_Id IS Null"

                            If Not Variables.BDD.ExecuteUpdate(sSQL, False) Then
                                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                Variables.Rapport.Add(Format(dateRepas, "dd/MM/yyyy") & " : " & rmErreur.GetString("InsertAideJournalOk") & " (" & (iTotalAide / 100).ToString("0.00") & ")")
                                bInserer = True
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

        ' Validation de la transaction
        If Not Variables.BDD.CommitTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Fermeture de la BDD
        If Not Variables.BDD.Close() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return bInserer
    End Function

#End Region

End Class
