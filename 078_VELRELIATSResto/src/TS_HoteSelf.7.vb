' Manages one host's aid assignments, keyed by _Hote_Id: it formats the aid grid for editing,
' checks the checked rows, and saves them by deleting every stored link for the host and inserting
' the checked ones again. The delete, the inserts and any retroactive recalculation run in one
' database transaction, and the commit happens only after every step succeeds. After a save, the
' tariff grid and aid list are refreshed, and the aid history grid can be rebuilt from the journal
' as a day/passage tree. UpdateHoteAide checks no fields itself; those checks are in
' IsSaisieValideHoteAide.
Option Strict Off
Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports VELRELIA.TSCompta
Imports VELRELIA.TSAcces
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.Forms

Partial Public Class TS_HoteSelf
    Inherits System.Windows.Forms.UserControl

#Region "Déclaration des variables"

#End Region

#Region "Fonctions Hotellerie Optimum"

    ''' <summary>
    ''' Saves the aid grid for the current host and can then recalculate past meals. Any failure
    ''' jumps to Fin, which skips the commit and still refreshes the aid list.
    ''' </summary>
    Private Sub UpdateHoteAide()

        Dim rwGrille As UltraGridRow
        Dim bAideChangement As Boolean
        Dim bRetroactif As Boolean
        Dim dtDateDebut, dtDateFin, dtDateMinRetro As Date

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Nothing is written unless at least one grid row has changed, but the Fin refresh still
        ' runs.
        bAideChangement = False
        For Each rwGrille In grdHoteAide.Rows
            If rwGrille.DataChanged Then
                bAideChangement = True
                Exit For
            End If
        Next
        If Not bAideChangement Then GoTo Fin

        bRetroactif = False

        ' The date variables passed here become the default period in the period dialog. When this
        ' returns False, the save goes ahead without any retroactive recalculation.
        If IsRecalculRetroactifPossible(True, dtDateDebut, dtDateFin, dtDateMinRetro) Then
            Select Case MessageBox.Show("Voulez-vous appliquer cette configuration d'aide de façon rétroactive sur une période donnée ?", _
                                        Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    Dim fPeriode As frmPeriodeSelect
                    fPeriode = New frmPeriodeSelect(False)
                    fPeriode.DateDebut = dtDateDebut
                    fPeriode.DateFin = dtDateFin
                    ' CDate(Nothing) is the default Date value, so a lower bound is set on the
                    ' dialog only when a real minimum date is available.
                    If dtDateMinRetro <> CDate(Nothing) _
                    Then fPeriode.DateMin = dtDateMinRetro
                    ' Closing the period dialog without OK leaves bRetroactif False, so the
                    ' configuration is still saved but nothing is recalculated.
                    If fPeriode.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Select
                    dtDateDebut = fPeriode.DateDebut
                    dtDateFin = fPeriode.DateFin
                    bRetroactif = True
                Case Windows.Forms.DialogResult.No
                    bRetroactif = False
                ' Cancel stops the whole save before the database is opened, so nothing is
                ' written.
                Case Else
                    Exit Sub
            End Select
        Else
            ' Retroactive application is refused here, so both messages are shown and the save
            ' continues as non-retroactive.
            MessageBox.Show("Vous avez dans votre sélection des personnes qui ont une aide soumise à montant maximum sur une période " & _
                            "ou à seuil minimal sur une période." & vbCrLf & _
                            "Cet outil ne permet pas d'appliquer ce genre d'aides rétroactivement.", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            MessageBox.Show(rmMessage.GetString("TS_HoteSelf.MsgBoxModifConfigAideNonRetroactif"), _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        Dim strSql As String
        ' Every existing aid link of the host is removed first. The checked grid rows then become
        ' the complete new set, and unchecked rows are dropped.
        strSql = "DELETE "
        strSql &= "FROM AID_HoteAide "
        strSql &= "WHERE Hote_Id = " & _Hote_Id & " "
        If Not BDD.ExecuteDelete(strSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Each checked row becomes one INSERT. A failed insert jumps to Fin without committing, so
        ' the delete above is not committed either.
        For Each rwGrille In grdHoteAide.Rows
            If CBool(rwGrille.Cells("Select_Aide").Value) Then
                strSql = "INSERT INTO AID_HoteAide "
                strSql &= "(Hote_Id, Aide_Id, HoteAide_Montant_Max, HoteAide_Date_Debut, HoteAide_Date_Fin, HoteAide_Nb_Repas_Seuil) "
                strSql &= "VALUES (" & _Hote_Id & ", "
                strSql &= rwGrille.Cells("Aide_Id").Value & ", "
                ' An empty maximum is stored as SQL Null. A filled maximum is converted to the
                ' integer amount form used in the database, which is the inverse of the
                ' AmountToDecimal display conversion in ModifGridHoteAide.
                If IsDBNull(rwGrille.Cells("HoteAide_Montant_Max").Value) _
                Then strSql &= "Null, " _
                Else strSql &= CStr(Conversion.Convert.AmountToInteger(rwGrille.Cells("HoteAide_Montant_Max").Value)) & ", "
                ' The start date is written without a null check, because IsSaisieValideHoteAide
                ' rejects checked rows that have no start date.
                strSql &= Conversion.Convert.ToDateBDD(CStr(rwGrille.Cells("HoteAide_Date_Debut").Value)) & ", "
                If IsDBNull(rwGrille.Cells("HoteAide_Date_Fin").Value) _
                Then strSql &= "Null, " _
                Else strSql &= Conversion.Convert.ToDateBDD(CStr(rwGrille.Cells("HoteAide_Date_Fin").Value)) & ", "
                ' The meal threshold is added as raw text with no trailing comma, because it is
                ' the last value before the closing parenthesis.
                If IsDBNull(rwGrille.Cells("HoteAide_Nb_Repas_Seuil").Value) _
                Then strSql &= "Null " _
                Else strSql &= rwGrille.Cells("HoteAide_Nb_Repas_Seuil").Value & " "
                strSql &= ")"
                If Not BDD.ExecuteUpdate(strSql, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If
            End If
        Next

        ' The recalculation runs inside the same open transaction, so the new aid rows and the
        ' recalculated meals are committed together or not at all.
        If bRetroactif Then
            Dim bResultatRecalcul As RestoCalcul.ResultatRecalcul

            Dim bRemettreMontantMax As Boolean = True

            ' The question about restoring the maximum amount is asked only when TSReserv is
            ' active and the establishment has the ValraZoVie specificity. Otherwise it stays
            ' True.
            If Variables.ListAppli(Appli.TSReserv).IsActivate AndAlso _
                Collectivite.IsEtabConcerne(Etab_Id, CollectiviteSpecificite.ValraZoVie) Then
                Select Case MessageBox.Show(rmMessageTSReserv.GetString("frmDebitReservNonConso.MsgBoxValraZoRefuseAider"), _
                                            Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                    Case Windows.Forms.DialogResult.Yes
                        bRemettreMontantMax = True
                    Case Windows.Forms.DialogResult.No
                        bRemettreMontantMax = False
                End Select
            End If

            ' Aids on meals for this one host (its id passed as a string) are recalculated over
            ' the chosen period first. A False result stops everything before the second step and
            ' before the commit.
            bResultatRecalcul = RestoCalcul.RecalculerAidesAuxRepas(_Etab_Id, Appli.TSResto, Usage.Tous, _
                                                               dtDateDebut, dtDateFin, _
                                                               CStr(_Hote_Id), Nothing, _
                                                               bRemettreMontantMax, 0D, 50D)

            If Not bResultatRecalcul.bResultat Then
                GoTo Fin
            End If

            ' Passage pricing is recalculated second, over the same period and host, once the aid
            ' amounts have been updated.
            bResultatRecalcul = RestoCalcul.RecalculerPassageDivisionQualiteTranche(_Etab_Id, Appli.TSResto, Usage.Tous, _
                                                                               dtDateDebut, dtDateFin, _
                                                                               CStr(_Hote_Id), Nothing, 50D, 100D)

            If Not bResultatRecalcul.bResultat Then
                GoTo Fin
            End If
        End If

        ' The commit comes only after the delete, all inserts and the optional recalculations have
        ' succeeded.
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Rafraichit les grids de gauche tarifs et aides pour Selfcontrol
        clsTarif.SelectGridTarif(Me.grdSelfTarif, CInt(Me.cboSelfTarif.Value))
        ' Clears any earlier error marker on the tariff combo once it holds a value.
        If Me.cboSelfTarif.Text <> String.Empty Then Me.ErrorProvider.SetError(Me.cboSelfTarif, String.Empty)

        ' When the stock application is active, any tariff row whose amount after aid is below
        ' zero is shown in red.
        If Variables.ListAppli(Appli.TSRestoStock).IsActivate Then
            For Each rwGrille In grdSelfTarif.Rows
                If Not IsDBNull(rwGrille.Cells("Mnt_ApresAide").Value) Then
                    If rwGrille.Cells("Mnt_ApresAide").Value < 0 Then
                        rwGrille.Cells("Mnt_ApresAide").Appearance.BackColor = System.Drawing.Color.Red
                    End If
                End If
            Next
        End If

' Reached on success and on every failure path, so the aid tab always reloads. The history reloads
' only when a retroactive period was applied.
Fin:
        ' Rafraichit la grille de l'onglet aides
        SelectListeAide()

        ' Rafraichit l'historique des aides
        If bRetroactif Then SelectAideHistorique()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Sets up the aid grid after binding, including captions, a computed remaining-amount column,
    ''' amount conversion, date masks, widths and a sort that puts checked aids first.
    ''' </summary>
    Private Sub ModifGridHoteAide()

        Dim bandFiche As UltraGridBand
        Dim col As UltraGridColumn
        Dim row As UltraGridRow

        bandFiche = grdHoteAide.Bands(0)

        For Each col In bandFiche.Columns
            col.Header.Caption = rmLibelle.GetString("TS_HoteSelf." & col.Key)
        Next

        bandFiche.Columns("select_aide").Header.Caption = ""

        bandFiche.Columns("Aide_Id").Hidden = True
        bandFiche.Columns("Source_Id").Hidden = True

        ' Removes a Reste column added by an earlier call, so repeated formatting does not add it
        ' twice.
        bandFiche.Columns.ClearUnbound()
        ' The Reste column is added only if at least one row has a numeric maximum amount.
        Dim bReste As Boolean = False
        For Each row In grdHoteAide.Rows
            If IsNumeric(row.Cells("HoteAide_Montant_Max").Value) Then
                bReste = True
                Exit For
            End If
        Next
        Dim mntMax As Integer
        Dim mntDepense As Integer
        If bReste Then
            bandFiche.Columns.Add("Reste", "Reste au " & CStr(Date.Today))
            bandFiche.Columns("Reste").Header.VisiblePosition = bandFiche.Columns("HoteAide_Montant_Max").Header.VisiblePosition + 1
            bandFiche.Columns("Reste").CellAppearance.TextHAlign = HAlign.Right
            bandFiche.Columns("Reste").Width = 100
        End If


        ' Cell values are rewritten in place here. Aide_Usage becomes localized text, and the
        ' amounts change from stored integers to decimals.
        For Each row In grdHoteAide.Rows
            row.Cells("Aide_Usage").Value = rmUsage.GetString(CStr(row.Cells("Aide_Usage").Value))
            row.Cells("Aide_Mnt_Aide").Value = Conversion.Convert.AmountToDecimal(row.Cells("Aide_Mnt_Aide").Value)
            If IsNumeric(row.Cells("HoteAide_Montant_Max").Value) Then
                If bReste Then
                    ' Reste is computed before the maximum is converted on the next line, because
                    ' CInt must read the stored integer. For example, a maximum of 5000 with 1200
                    ' already spent since the start date gives AmountToDecimal(3800).
                    mntMax = CInt(row.Cells("HoteAide_Montant_Max").Value)
                    mntDepense = Journal.GetTotalAide(CInt(row.Cells("Aide_Id").Value), _Hote_Id, CDate(row.Cells("HoteAide_Date_Debut").Value), CDate(Now.ToShortDateString))
                    row.Cells("Reste").Value = Conversion.Convert.AmountToDecimal(mntMax - mntDepense)
                End If
                row.Cells("HoteAide_Montant_Max").Value = Conversion.Convert.AmountToDecimal(row.Cells("HoteAide_Montant_Max").Value)
            End If
        Next

        ' Both date columns use a calendar drop-down with a day/month/two-digit-year mask, and the
        ' literals are kept in the edited value.
        bandFiche.Columns("HoteAide_Date_Debut").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownCalendar
        bandFiche.Columns("HoteAide_Date_Debut").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivation
        bandFiche.Columns("HoteAide_Date_Debut").MaskInput = "dd/mm/yy"
        bandFiche.Columns("HoteAide_Date_Debut").MaskDataMode = MaskMode.IncludeLiterals
        bandFiche.Columns("HoteAide_Date_Debut").MaskDisplayMode = MaskMode.IncludeLiterals

        bandFiche.Columns("HoteAide_Date_Fin").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownCalendar
        bandFiche.Columns("HoteAide_Date_Fin").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivation
        bandFiche.Columns("HoteAide_Date_Fin").MaskInput = "dd/mm/yy"
        bandFiche.Columns("HoteAide_Date_Fin").MaskDataMode = MaskMode.IncludeLiterals
        bandFiche.Columns("HoteAide_Date_Fin").MaskDisplayMode = MaskMode.IncludeLiterals

        bandFiche.Columns("HoteAide_Nb_Repas_Seuil").MaskInput = "nnn"
        ' The maximum accepts up to three integer digits and two decimals, which matches the
        ' decimal form set above.
        bandFiche.Columns("HoteAide_Montant_Max").MaskInput = "nnn.nn"

        bandFiche.Columns("select_aide").Width = 25
        bandFiche.Columns("select_aide").MinWidth = 25
        bandFiche.Columns("select_aide").MaxWidth = 25

        bandFiche.Columns("Source_Lib").Width = 110
        bandFiche.Columns("Aide_Usage").Width = 95
        bandFiche.Columns("Aide_Mnt_Aide").Width = 60
        bandFiche.Columns("Aide_Mnt_Aide").CellAppearance.TextHAlign = HAlign.Right
        bandFiche.Columns("HoteAide_Date_Debut").Width = 65
        bandFiche.Columns("HoteAide_Date_Fin").Width = 65
        bandFiche.Columns("HoteAide_Nb_Repas_Seuil").Width = 45
        bandFiche.Columns("HoteAide_Nb_Repas_Seuil").CellAppearance.TextHAlign = HAlign.Right
        bandFiche.Columns("HoteAide_Montant_Max").Width = 70
        bandFiche.Columns("HoteAide_Montant_Max").CellAppearance.TextHAlign = HAlign.Right

        bandFiche.Columns("Aide_Mnt_Aide").Header.ToolTipText = rmLibelle.GetString("TS_HoteSelf.hoteaide_montant_repas_tt")
        bandFiche.Columns("HoteAide_Nb_Repas_Seuil").Header.ToolTipText = rmLibelle.GetString("TS_HoteSelf.hoteaide_nb_repas_seuil_tt")
        bandFiche.Columns("HoteAide_Montant_Max").Header.ToolTipText = rmLibelle.GetString("TS_HoteSelf.hoteaide_montant_max_tt")


        bandFiche.Columns("Source_Lib").CellActivation = Activation.NoEdit
        bandFiche.Columns("Aide_Usage").CellActivation = Activation.NoEdit
        bandFiche.Columns("Aide_Mnt_Aide").CellActivation = Activation.NoEdit
        If bReste Then bandFiche.Columns("Reste").CellActivation = Activation.NoEdit

        grdHoteAide.ShowSelect("Select_Aide")

        ' SortedColumns.Add with True sorts descending on the check column, so selected aids are
        ' listed first.
        grdHoteAide.Bands(0).SortedColumns.Clear()
        grdHoteAide.Bands(0).SortedColumns.Add("Select_Aide", True)
        bandFiche.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        grdHoteAide.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        ' Pushes the in-place value changes made above into the bound data.
        grdHoteAide.UpdateData()

    End Sub

    ''' <summary>
    ''' Checks only the checked rows, in grid order. At the first invalid cell it focuses that cell
    ''' with a message and returns False. Unchecked rows and empty optional fields are accepted.
    ''' </summary>
    Private Function IsSaisieValideHoteAide() As Boolean

        Dim i As Integer
        Dim rwGrille As UltraGridRow

        For i = 0 To grdHoteAide.Rows.Count - 1
            rwGrille = grdHoteAide.Rows(i)
            If CBool(rwGrille.Cells("Select_Aide").Value) Then
                ' A start date is required, because UpdateHoteAide writes it without a null check.
                If IsDBNull(rwGrille.Cells("HoteAide_Date_Debut").Value) _
                OrElse rwGrille.Cells("HoteAide_Date_Debut").Value Is Nothing _
                Then
                    grdHoteAide.CellFocus(i, "HoteAide_Date_Debut", False, _
                                        "Veuillez saisir une date de début pour cette aide")
                    Return False
                End If
                If Not IsDBNull(rwGrille.Cells("HoteAide_Date_Fin").Value) _
                AndAlso rwGrille.Cells("HoteAide_Date_Fin").Value IsNot Nothing _
                Then
                    ' The end date is optional but cannot come before the start date. For example,
                    ' a start on 10/05/24 and an end on 01/05/24 is rejected.
                    If CDate(rwGrille.Cells("HoteAide_Date_Fin").Value) < CDate(rwGrille.Cells("HoteAide_Date_Debut").Value) Then
                        grdHoteAide.CellFocus(i, "HoteAide_Date_Fin", False, _
                                            "La date de fin ne peut être inférieure à la date de début")
                        Return False
                    End If
                End If

                If Not IsDBNull(rwGrille.Cells("HoteAide_Nb_Repas_Seuil").Value) _
                AndAlso rwGrille.Cells("HoteAide_Nb_Repas_Seuil").Value IsNot Nothing Then
                    ' If a meal threshold is filled in, it must be above zero. With Option Strict
                    ' Off, this comparison is late-bound on the cell value.
                    If rwGrille.Cells("HoteAide_Nb_Repas_Seuil").Value <= 0 Then
                        grdHoteAide.CellFocus(i, "HoteAide_Nb_Repas_Seuil", False, _
                                            "Veuillez saisir le nombre de repas à consommer avant de pouvoir bénéficier de l'aide")
                        Return False
                    End If
                End If

                If Not IsDBNull(rwGrille.Cells("HoteAide_Montant_Max").Value) _
                AndAlso rwGrille.Cells("HoteAide_Montant_Max").Value IsNot Nothing Then
                    ' If a maximum amount is filled in, it must be above zero. An empty maximum
                    ' means the aid has no cap.
                    If rwGrille.Cells("HoteAide_Montant_Max").Value <= 0 Then
                        grdHoteAide.CellFocus(i, "HoteAide_Montant_Max", False, _
                                            "Veuillez saisir un montant positif")
                        Return False
                    End If
                End If

            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Rebuilds the aid history grid for the host over the dtAideHisto period, using two result
    ''' tables linked by day.
    ''' </summary>
    Private Sub SelectAideHistorique()

        Dim strSql As String = String.Empty
        Dim ds As New DataSet
        Dim rel As DataRelation

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Parent table: one row per day text DD/MM/YY, with the count of distinct journal serial
        ' numbers that carry an aid, for meal and extra acts.
        strSql &= " SELECT TO_CHAR(Journal_Date_Heure_Action, 'DD/MM/YY') As Jour, COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS Total_Jour"
        strSql &= " FROM TSC_Journal"
        strSql &= " LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        strSql &= " LEFT JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
        strSql &= " WHERE TSC_Journal.Journal_Passage_Ok"
        strSql &= " AND TSF_Hote.Hote_Id = " & Me._Hote_Id
        strSql &= " AND TSC_Journal.Journal_Acte In (" & VELRELIA.Global.Data.GetActe(Usage.TousRepas & ", " & Usage.Extra) & ")"
        strSql &= " AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtAideHisto.DateDebut.ToString)
        ' The upper bound is the day after DateFin, exclusive, so passages at any time on the last
        ' day are included. For example, an end on the 15th gives a cut at the 16th, 00:00.
        strSql &= " AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtAideHisto.DateFin.AddDays(1).ToString)
        strSql &= " AND Not Aide_Id Is Null"
        strSql &= " GROUP BY Jour"
        strSql &= " ORDER BY Jour"

        If Not BDD.ExecuteSelect(strSql, "Jour", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Child table: one line per day, usage and second-level time, limited to journal rows
        ' linked to an existing aid. Min(Journal_Piece) collapses journal lines that share those
        ' three values.
        strSql = "SELECT Min(Journal_Piece) As Journal_Piece, TO_CHAR(Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour, Journal_Usage, TO_CHAR(Journal_Date_Heure_Action, 'HH24:MI:SS') AS Heure"
        strSql &= " FROM TSC_Journal"
        strSql &= " LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        strSql &= " INNER JOIN AID_Aide ON TSC_Journal.Aide_Id = AID_Aide.Aide_Id"
        strSql &= " WHERE TSC_Journal.Journal_Passage_Ok"
        strSql &= " AND TSF_Hote.Hote_Id = " & Me._Hote_Id
        strSql &= " AND TSC_Journal.Journal_Acte In (" & VELRELIA.Global.Data.GetActe(Usage.TousRepas & ", " & Usage.Extra) & ")"
        strSql &= " AND Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtAideHisto.DateDebut.ToString)
        strSql &= " AND Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtAideHisto.DateFin.AddDays(1).ToString)
        strSql &= " GROUP BY Jour, Journal_Usage, Heure"
        strSql &= " ORDER BY Journal_Usage"

        If Not BDD.ExecuteSelect(strSql, "Passage", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Links each passage to its day through the formatted day text, which gives the grid its
        ' two bands. Because the parent query groups by Jour, each parent day value is unique.
        rel = New DataRelation("relA", ds.Tables("Jour").Columns("Jour"), ds.Tables("Passage").Columns("Jour"))
        ds.Relations.Add(rel)

        grdAideHistorique.BeginUpdate()

        grdAideHistorique.DataSource = ds

        grdAideHistorique.DataBind()

        ModifGridAideHistorique()

        grdAideHistorique.EndUpdate()

        ' The delete button is enabled only when the history has at least one day.
        Me.BoutonsAideHistorique.Suppression = (grdAideHistorique.Rows.Count <> 0)

Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Formats the two history bands: band 0 for days and band 1 for passages. It then calls
    ''' InsertAideGridHisto and pushes the changes to the data.
    ''' </summary>
    Private Sub ModifGridAideHistorique()

        Dim bandHisto As UltraGridBand = Me.grdAideHistorique.Bands(0)
        Dim bandPassage As UltraGridBand = Me.grdAideHistorique.Bands(1)
        Dim col As UltraGridColumn

        For Each col In bandHisto.Columns
            col.Header.Caption = rmLibelle.GetString("TS_HoteSelf." & col.Key)
        Next

        For Each col In bandPassage.Columns
            col.Header.Caption = rmLibelle.GetString("TS_HoteSelf." & col.Key)
        Next

        ' Jour in the child band repeats the parent row's value, and Journal_Piece is used only
        ' for grouping, so both are hidden.
        bandPassage.Columns("Jour").Hidden = True
        bandPassage.Columns("Journal_Piece").Hidden = True

        ' Synchronized sizing keeps the column widths of the day and passage bands aligned.
        Me.grdAideHistorique.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized

        bandHisto.Columns("Jour").Width = 65
        bandHisto.Columns("Total_Jour").Width = 85

        bandPassage.Columns("Journal_Usage").Width = 120
        bandPassage.Columns("Heure").Width = 68

        ' The stored usage value is shown through the TSResto usage list as a drop-down.
        bandPassage.Columns("Journal_Usage").ValueList = Liste.ListeUsage(Appli.TSResto)
        bandPassage.Columns("Journal_Usage").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        bandPassage.Columns("Journal_Usage").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivation

        bandHisto.Columns("Total_Jour").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        InsertAideGridHisto()

        grdAideHistorique.UpdateData()

    End Sub

#End Region

End Class
