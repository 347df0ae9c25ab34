' Handles aid records for the current host (_Hote_Id) in this part of TS_HoteSelf. AjoutAide
' copies an existing passage line of a journal piece into a new debit line that carries an aid
' amount. EditionHistoRestoAide and EditionAvisFamille build datasets of aided pieces within the
' dtAideHisto date range, to be used as the history report and the family notice. PropagerAide
' replaces the aid configuration of every host listed in _HoteSelects with the rows checked in
' grdHoteAide, inside one transaction. The two edition queries only return lines flagged
' Journal_Passage_Ok and stamped inside the date range, and AjoutAide writes that flag and the
' original action time so its lines meet both tests.
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.DateTime
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports VELRELIA.Edition
Imports VELRELIA.Ressources
Imports VELRELIA.Forms
Imports VELRELIA.PDA
Imports System.Resources
Imports VELRELIA.ControlsLook
Imports VELRELIA.TSCompta
Imports VELRELIA.TSAnnexe
Imports System.Text
Imports VELRELIA.TSAcces
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.IO
Imports VELRELIA.Environnement
Imports VELRELIA.Validation
Imports VELRELIA.Passe


Partial Public Class TS_HoteSelf
    Inherits System.Windows.Forms.UserControl

#Region " Déclarations des ressources "

#End Region

#Region " Procédures "

    ''' <summary>
    ''' Reads the passage line for the given piece and the current host, reserves a new journal id,
    ''' and then inserts a line on the same piece. That line repeats the tariff, usage, mode,
    ''' anomaly, act, detail, action time, regime, local and serial number, and books Mnt_Aide as a
    ''' debit against Compte_Id and Aide_Id. Mnt_Aide is in hundredths: 350 is reported as "3.50".
    ''' Any failure shows the database error and returns at once.
    ''' </summary>
    Private Sub AjoutAide(ByVal Journal_Piece As Integer, ByVal Mnt_Aide As Integer, ByVal Compte_Id As Integer, ByVal Aide_Id As Integer)
        '------------------------------------------------------------------------
        '----- CREATION D'UN TICKET EN JOURNAL -
        '------------------------------------------------------------------------

        Dim cmd As String
        Dim l_rs_Piece As DataSet = Nothing
        Dim rs_JournalPiece As DataSet = Nothing
        Dim eit As Integer

        '----- Récupération du N° de pièce
        cmd = "SELECT * FROM TSC_Journal"
        ' Journal_Passage_Ok is used as a boolean column in the filter, so only validated passage
        ' lines of this piece and host are read.
        cmd = cmd & " WHERE Journal_Piece = " & Journal_Piece
        cmd = cmd & " AND Journal_Passage_Ok"
        cmd = cmd & " AND Hote_Id = " & _Hote_Id

        '----- Exécution de la requête
        If BDD.ExecuteSelect(cmd, "Journal", l_rs_Piece, False) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Exit Sub
        End If

        '----- Génération d'un nouvel ID pour la ligne de journal
        If Variables.BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", rs_JournalPiece, False) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Exit Sub
        End If
        '----- On store l'ID
        eit = CInt(rs_JournalPiece.Tables(0).Rows(0).Item(0))

        '----- Initialisation de la commande d'insertion d'une ligne dans la table [TSC_Journal]
        cmd = "INSERT INTO TSC_Journal "
        cmd = cmd & "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Aide_Id, Regime_Id, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok) "
        cmd = cmd & "VALUES ("
        ' Only row 0 of the select is copied. With no matching row, Rows(0) throws before any
        ' insert is attempted.
        cmd = cmd & eit & ", "
        cmd = cmd & CStr(_Hote_Id) & ", "
        ' Journal_User is written as an empty string literal.
        cmd = cmd & "'', "
        cmd = cmd & CStr(Journal_Piece) & ", "
        cmd = cmd & l_rs_Piece.Tables("Journal").Rows(0).Item("Journal_Num_Tarif") & ", "
        cmd = cmd & Convert.ToTxtBDD(l_rs_Piece.Tables("Journal").Rows(0).Item("Journal_Lib_Tarif")) & ", "
        cmd = cmd & l_rs_Piece.Tables("Journal").Rows(0).Item("Journal_Usage") & ", "
        ' Credit, VAT rate and balance-before are left Null because this line only records a
        ' debit.
        cmd = cmd & "Null, "
        cmd = cmd & "Null, "
        cmd = cmd & "Null, "
        cmd = cmd & l_rs_Piece.Tables("Journal").Rows(0).Item("Journal_Mode") & ", "
        ' Unlike the other copied columns, the anomaly passes through SiDbNull with the
        ' RetourDbNull.Null option before it is concatenated.
        cmd = cmd & Convert.SiDbNull(l_rs_Piece.Tables("Journal").Rows(0).Item("Journal_Anomalie"), Convert.RetourDbNull.Null) & ", "
        cmd = cmd & l_rs_Piece.Tables("Journal").Rows(0).Item("Journal_Acte") & ", "
        cmd = cmd & Convert.ToTxtBDD(l_rs_Piece.Tables("Journal").Rows(0).Item("Journal_Detail")) & ", "
        ' The aid amount fills Journal_Mnt_Debit as an integer in hundredths.
        cmd = cmd & Mnt_Aide & ", "
        ' Journal_Date_Heure takes the current time. Journal_Date_Heure_Action keeps the source
        ' line's value, which the edition queries use for their date range.
        cmd = cmd & Convert.ToDateBDD(Now.ToString) & ", "
        cmd = cmd & Convert.ToDateBDD(l_rs_Piece.Tables("Journal").Rows(0).Item("Journal_Date_Heure_Action")) & ", "
        cmd = cmd & Compte_Id & ", "
        cmd = cmd & Aide_Id & ", "
        cmd = cmd & l_rs_Piece.Tables("Journal").Rows(0).Item("Regime_Id") & ", "
        cmd = cmd & l_rs_Piece.Tables("Journal").Rows(0).Item("Journal_Local") & ", "
        cmd = cmd & l_rs_Piece.Tables("Journal").Rows(0).Item("Journal_Num_Serie") & ", "
        ' Set to True so the new line passes the Journal_Passage_Ok filter of the edition queries.
        cmd = cmd & "True "
        cmd = cmd & ")"

        '----- Exécution de la commande
        If BDD.ExecuteInsert(cmd, False) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            ' Besides the message box, a red report entry records the amount that could not be
            ' booked.
            Rapport.Add(rmErreur.GetString("InsertAideJournalKo") & " (" & (Mnt_Aide / 100).ToString("0.00") & ")", Color.Red)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns every debit line of any piece that has at least one aid line, for the current host,
    ''' for the acts given by GetActe("1, 3") and for the chosen dates. A piece's meal and aid lines
    ''' therefore come back together, ordered by piece. Returns Nothing if the query fails.
    ''' </summary>
    Private Function EditionHistoRestoAide() As DataSet
        '------------------------------------------------------------------------
        '----- Récupère les informations sur les aides servies
        '------------------------------------------------------------------------

        Dim cmd As String = String.Empty
        Dim HistoAideTable As New DataSet

        '----- Formate la requête
        cmd = " SELECT Journal_Date_Heure_Action, Journal_Piece, AID_Aide.Aide_Id, AID_Source.Source_Id, Source_Lib, Journal_Mnt_Debit, TSC_Journal.Hote_Id, "
        ' Usage codes 1 to 5 are turned into abbreviations from rmUsageAbr and embedded as quoted
        ' SQL literals. Any other code yields NULL.
        cmd = cmd & " CASE TSC_Journal.Journal_Usage "
        cmd = cmd & " WHEN 1 THEN '" & rmUsageAbr.GetString("1") & "'"
        cmd = cmd & " WHEN 2 THEN '" & rmUsageAbr.GetString("2") & "'"
        cmd = cmd & " WHEN 3 THEN '" & rmUsageAbr.GetString("3") & "'"
        cmd = cmd & " WHEN 4 THEN '" & rmUsageAbr.GetString("4") & "'"
        cmd = cmd & " WHEN 5 THEN '" & rmUsageAbr.GetString("5") & "'"
        cmd = cmd & " END AS Journal_Usage "
        cmd = cmd & " FROM TSC_Journal"
        cmd = cmd & " LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        cmd = cmd & " LEFT JOIN AID_Aide ON TSC_Journal.Aide_Id = AID_Aide.Aide_Id"
        cmd = cmd & " LEFT JOIN AID_Source ON AID_Aide.Source_Id = AID_Source.Source_Id"
        ' The subquery selects pieces by the presence of any non-null Aide_Id, so lines without an
        ' aid on those pieces are included too.
        cmd = cmd & " WHERE Journal_Piece IN (SELECT Journal_Piece FROM TSC_Journal WHERE Aide_Id Is Not Null) "
        cmd = cmd & " AND Journal_Mnt_Debit Is Not Null"
        cmd = cmd & " AND TSC_Journal.Journal_Passage_Ok"
        cmd = cmd & " AND TSF_Hote.Hote_Id = " & _Hote_Id
        cmd = cmd & " AND TSC_Journal.Journal_Acte In (" & VELRELIA.Global.Data.GetActe("1, 3") & ")"
        cmd = cmd & " AND Journal_Date_Heure_Action >= " & Convert.ToDateBDD(dtAideHisto.DateDebut.ToString)
        ' The upper bound is the day after DateFin, exclusive. A range of the 1st to the 10th
        ' keeps rows before the 11th at midnight, so the whole last day counts when the dates
        ' carry no time part.
        cmd = cmd & " AND Journal_Date_Heure_Action < " & Convert.ToDateBDD(dtAideHisto.DateFin.AddDays(1).ToString)
        cmd = cmd & " ORDER BY Journal_Piece, Journal_Usage "

        '----- Exécute la requête
        If Variables.BDD.ExecuteSelect(cmd, "HistoAide", HistoAideTable) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Return Nothing
        End If

        Return HistoAideTable

    End Function

    ''' <summary>
    ''' Applies the same filters as EditionHistoRestoAide and adds establishment address and pupil
    ''' and guardian fields for the notice. Because TSF_Etab and TSF_EtabInfos use INNER JOINs, a
    ''' host without an establishment or establishment info returns no rows here. The history query
    ''' uses LEFT JOINs instead. Returns Nothing on failure.
    ''' </summary>
    Private Function EditionAvisFamille() As DataSet
        '------------------------------------------------------------------------
        '----- Récupère les informations pour l'avis aux familles
        '------------------------------------------------------------------------

        Dim cmd As String = String.Empty
        Dim AvisFamilleTable As New DataSet

        '----- Formate la requête
        cmd = " SELECT TSC_Journal.Hote_Id, Journal_Date_Heure_Action, Journal_Piece, "
        cmd = cmd & " AID_Aide.Aide_Id, AID_Source.Source_Id, Source_Lib, Journal_Mnt_Debit,"
        cmd = cmd & " TSF_Etab.Etab_Nom, "
        cmd = cmd & " TSF_EtabInfos.EtabInfos_Adr1, "
        cmd = cmd & " TSF_EtabInfos.EtabInfos_Adr2, "
        cmd = cmd & " TSF_EtabInfos.EtabInfos_Cp, "
        cmd = cmd & " TSF_EtabInfos.EtabInfos_Ville, "
        cmd = cmd & " CASE TSC_Journal.Journal_Usage"
        ' Each fragment begins with a tab or a space, which keeps SQL keywords apart once the
        ' strings are concatenated.
        cmd = cmd & vbTab & "WHEN 1 THEN '" & rmUsageAbr.GetString("1") & "'"
        cmd = cmd & vbTab & "WHEN 2 THEN '" & rmUsageAbr.GetString("2") & "'"
        cmd = cmd & vbTab & "WHEN 3 THEN '" & rmUsageAbr.GetString("3") & "'"
        cmd = cmd & vbTab & "WHEN 4 THEN '" & rmUsageAbr.GetString("4") & "'"
        cmd = cmd & vbTab & "WHEN 5 THEN '" & rmUsageAbr.GetString("5") & "'"
        cmd = cmd & " END AS Journal_Usage, "
        cmd = cmd & vbTab & "Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, Regime_Lib,"
        cmd = cmd & vbTab & "HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Erenom_Bis, HoteInfos_Erepre_Bis,"
        cmd = cmd & vbTab & "HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Ereadr1_Bis, HoteInfos_Ereadr2_Bis,"
        cmd = cmd & vbTab & "HoteInfos_Erecld, HoteInfos_Erecld_Bis,"
        cmd = cmd & vbTab & "HoteInfos_Erelcom, HoteInfos_Erelcom_Bis"
        cmd = cmd & " FROM TSC_Journal"
        cmd = cmd & vbTab & "INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        cmd = cmd & " INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        cmd = cmd & " INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        ' These LEFT JOINs keep the line even when host info, aid, source, division or regime is
        ' missing. The matching columns are simply NULL.
        cmd = cmd & vbTab & "LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        cmd = cmd & vbTab & "LEFT JOIN AID_Aide ON TSC_Journal.Aide_Id = AID_Aide.Aide_Id"
        cmd = cmd & vbTab & "LEFT JOIN AID_Source ON AID_Aide.Source_Id = AID_Source.Source_Id"
        cmd = cmd & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        cmd = cmd & vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
        cmd = cmd & " WHERE Journal_Piece IN (SELECT Journal_Piece FROM TSC_Journal WHERE Aide_Id Is Not Null) "
        cmd = cmd & vbTab & "AND Journal_Mnt_Debit Is Not Null"
        cmd = cmd & vbTab & "AND TSC_Journal.Journal_Passage_Ok"
        cmd = cmd & vbTab & "AND TSF_Hote.Hote_Id = " & _Hote_Id
        cmd = cmd & vbTab & "AND TSC_Journal.Journal_Acte In (" & VELRELIA.Global.Data.GetActe("1, 3") & ")"
        cmd = cmd & vbTab & "AND Journal_Date_Heure_Action >= " & Convert.ToDateBDD(dtAideHisto.DateDebut.ToString)
        cmd = cmd & vbTab & "AND Journal_Date_Heure_Action < " & Convert.ToDateBDD(dtAideHisto.DateFin.AddDays(1).ToString)
        cmd = cmd & " ORDER BY Journal_Piece, Journal_Usage "

        '----- Exécute la requête
        If Variables.BDD.ExecuteSelect(cmd, "AvisFamille", AvisFamilleTable) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Return Nothing
        End If

        Return AvisFamilleTable

    End Function

    ''' <summary>
    ''' Splits _HoteSelects on commas and, for each id, deletes that host's AID_HoteAide rows, then
    ''' inserts one row per checked grid line, all in one transaction. Ids are concatenated
    ''' unquoted, so the string must hold numeric ids such as "12,15,20". StopTraitement on the
    ''' parent form runs on every exit path.
    ''' </summary>
    Private Sub PropagerAide()
        '------------------------------------------------------------------------
        '----- Propagation des configuration de l'Hote vers les hotes sélectionnés
        '------------------------------------------------------------------------
        Dim cmd As String
        Dim Total As Decimal
        Dim i As Integer = 0
        Dim Hotes() As String = _HoteSelects.Split(New Char() {","c})

        ' A failure to open the connection or start the transaction changes nothing and falls
        ' through to FinTraitement.
        If Variables.BDD.Open = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)

        ElseIf Variables.BDD.BeginTransaction(False) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)

        Else
            '----- Affiche la barre de progression
            Variables.fMain.ProgressBar.Visible = True

            For i = 0 To Hotes.Length - 1

                '----- suppression des anciennes configurations
                cmd = "DELETE "
                cmd = cmd & "FROM AID_HoteAide "
                cmd = cmd & "WHERE Hote_Id = " & Hotes(i) & " "

                '----- Exécution de la requête
                If Variables.BDD.ExecuteDelete(cmd, False) = False Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, _
                                        Application.ProductName, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)
                    ' On failure, control jumps to FinTraitement. That skips the remaining hosts,
                    ' the commit, the close and the hiding of the progress bar.
                    GoTo FinTraitement
                End If

                ' The same grid rows are applied to each host. Only rows whose select_aide cell is
                ' true are inserted.
                For Each HoteAideRow As UltraGridRow In grdHoteAide.Rows

                    If HoteAideRow.Cells("select_aide").Value Then
                        '----- Initialisation de la commande d'insertion d'une ligne dans la table [AID_HoteAide]
                        cmd = "INSERT INTO AID_HoteAide "
                        cmd = cmd & "(Hote_Id, Aide_Id, HoteAide_Montant_Max, HoteAide_Date_Debut, HoteAide_Date_Fin, HoteAide_Nb_Repas_Seuil) "
                        cmd = cmd & "VALUES ("
                        cmd = cmd & Hotes(i) & ", "
                        cmd = cmd & HoteAideRow.Cells("Aide_Id").Value & ", "
                        ' The maximum amount, end date and meal threshold may be DBNull and are
                        ' written as Null. The start date has no such check and is always
                        ' converted.
                        If IsDBNull(HoteAideRow.Cells("HoteAide_Montant_Max").Value) Then
                            cmd = cmd & "Null, "
                        Else
                            ' A non-null maximum amount is converted with AmountToInteger before
                            ' it is stored.
                            cmd = cmd & Convert.AmountToInteger(HoteAideRow.Cells("HoteAide_Montant_Max").Value) & ", "
                        End If
                        cmd = cmd & Convert.ToDateBDD(CStr(HoteAideRow.Cells("HoteAide_Date_Debut").Value)) & ", "
                        If IsDBNull(HoteAideRow.Cells("HoteAide_Date_Fin").Value) Then
                            cmd = cmd & "Null, "
                        Else
                            cmd = cmd & Convert.ToDateBDD(CStr(HoteAideRow.Cells("HoteAide_Date_Fin").Value)) & ", "
                        End If
                        If IsDBNull(HoteAideRow.Cells("HoteAide_Nb_Repas_Seuil").Value) Then
                            cmd = cmd & "Null "
                        Else
                            cmd = cmd & HoteAideRow.Cells("HoteAide_Nb_Repas_Seuil").Value & " "
                        End If
                        cmd = cmd & ")"

                        '----- Exécution de la requête
                        If Variables.BDD.ExecuteInsert(cmd, False) = False Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, _
                                                Application.ProductName, _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Error)
                            GoTo FinTraitement
                        End If
                    End If

                Next

                '----- progression
                Total = CDec(CType(Total, Decimal) + (100 / Hotes.Length))
                Variables.fMain.ProgressBar.Position = Total
                Variables.fMain.ProgressBar.LabelMessage = Total.ToString("0.0") + "%"

            Next

            '----- Masque la barre de progression
            Variables.fMain.ProgressBar.Visible = False

            '----- COMMIT transaction 
            If Variables.BDD.CommitTransaction(False) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, _
                                    Application.ProductName, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)
                '----- Fermeture accès BDD
            ElseIf Variables.BDD.Close = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, _
                                    Application.ProductName, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)
            Else
                MessageBox.Show(rmGeneral.GetString("MsgBoxOperationTermine"), _
                                 Application.ProductName, _
                                 MessageBoxButtons.OK, _
                                 MessageBoxIcon.Information)
                ' A second informational message points to maintenance tools for applying the
                ' propagated configurations retroactively.
                MessageBox.Show("Il est possible d'appliquer ces configuration d'aides propagées de manière rétroactive grâce aux outils de maintenance." & _
                                    vbCrLf & "Pour cela, veuillez contacter le service technique LorbeVo au 01.23.45.67.89", _
                                            Application.ProductName, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Information)
            End If
        End If

FinTraitement:
        ' Every path reaches this line, including the early GoTo exits and the open or transaction
        ' failures. DirectCast requires ParentForm to be a FormTS; any other form type raises
        ' InvalidCastException.
        DirectCast(Me.ParentForm, Forms.FormTS).StopTraitement()

    End Sub

#End Region

End Class
