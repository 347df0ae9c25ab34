' Manages the periods of a school year in an editable grid. The user picks one of up to six school
' years in cboAnneeScolaire, which loads that year's rows from TSC_Periode, then adds, edits or
' deletes periods through the BoutonsPeriode button bar. Add and Modify put the grid into an edit
' mode. Validate runs IsSaisieValidePeriode over all rows, then InsertPeriode or UpdatePeriode
' according to the bar's mode, while Cancel discards edits by reloading from the database. The
' selected year id lives in iAnneeSco_Id, and each successful write ends with SelectListePeriode,
' which also refreshes the hidden Periode_Num_Trim_Old snapshot used to detect renumbered periods.
Imports VELRELIA.Conversion

Public Class frmPeriode
    Inherits Forms.FormTS


#Region " Déclaration des variables "

    ''' <summary>
    ''' Message keys are built as the form Name, a dot and a suffix such as MsgBoxSelectPeriode, so
    ''' renaming the form changes which resource strings are found.
    ''' </summary>
    Private rmMessage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(Ressources.Ressources).Assembly) 'Représente le gestionnaire de ressources par défaut d'un fichier de ressources spécifique, sous forme localisée
    ''' <summary>
    ''' Column captions are looked up as the form Name, a dot and the grid column key, so every
    ''' column returned by the period query needs a matching entry here.
    ''' </summary>
    Private rmLibelle As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(Ressources.Ressources).Assembly) 'Représente le gestionnaire de ressources par défaut d'un fichier de ressources spécifique, sous forme localisée

    ''' <summary>
    ''' Id of the school year chosen in cboAnneeScolaire; it stays 0 until a row is selected and is
    ''' reused as the filter for every reload and as the AnneeSco_Id written by InsertPeriode.
    ''' </summary>
    Private iAnneeSco_Id As Integer = 0

#End Region

#Region " PROCEDURES "

#Region " Evènements Form "

    Private Sub frmPeriode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When the form is not shown modally, this handler returns at once, so it neither centres
        ' the form nor fills it.
        If Not Modal Then
            Exit Sub
        End If
        CenterToParent()

        ChargeFeuille()

    End Sub


    Private Sub frmPeriode_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only an unsaved modification is cancelled on close. Cancelling goes through the bar's
        ' own Annuler path, which resets the grid mode and reloads the stored periods.
        If BoutonsPeriode.ModeEdit = ControlsLook.ModeEdit.Modification Then
            BoutonsPeriode.PerformAnnulerClick()
        End If
    End Sub

#End Region

    Private Sub cboAnneeScolaire_RowSelected(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboAnneeScolaire.RowSelected
        ' The value is kept in the field before loading, because later inserts, updates, deletes
        ' and cancels reload with this id rather than reading the combo again.
        iAnneeSco_Id = CType(cboAnneeScolaire.Value, Integer)
        SelectListePeriode(iAnneeSco_Id)
    End Sub


    ''' <summary>
    ''' Prepares a new row whose start date and period number are proposed from the existing rows,
    ''' leaving the label cell focused for input.
    ''' </summary>
    Private Sub BoutonsPeriode_AjouterClick() Handles BoutonsPeriode.AjouterClick
        grdPeriode.ModeEdit = ControlsLook.ModeEdit.Insertion
        ModeSaisiePeriode(True)

        ' Calcul de la date de début de la nouvelle période
        Dim dDateDebutPeriode As Date = Nothing
        Dim vPeriode As Infragistics.Win.UltraWinGrid.UltraGridRow
        ' Keeps the latest end date plus one day, whatever the row order. For example, rows ending
        ' 31/10 and 20/12 give a start of 21/12. A Date left at Nothing (its minimum value) means
        ' no row was seen yet, so an empty grid proposes no start date.
        For Each vPeriode In grdPeriode.Rows
            If dDateDebutPeriode <> Nothing Then
                If dDateDebutPeriode >= CDate(vPeriode.Cells("Periode_Fin").Value).AddDays(1) Then
                    Continue For
                End If
            End If
            dDateDebutPeriode = CDate(vPeriode.Cells("Periode_Fin").Value).AddDays(1)
        Next

        ' Calcul du nouveau n° de trimestre
        Dim iTrimestre As Integer = 1
        ' Proposes one more than the highest existing number, with 1 as the floor. Numbers 1, 2
        ' and 3 give 4, and an empty grid gives 1.
        For Each vPeriode In grdPeriode.Rows
            iTrimestre = Math.Max(iTrimestre, vPeriode.Cells("Periode_Num_Trim").Value + 1)
        Next

        ' AddNew appends the row at the end, which is why the new row is addressed as Rows.Count -
        ' 1 here and in InsertPeriode.
        grdPeriode.Bands(0).AddNew()
        grdPeriode.CellFocus(grdPeriode.Rows.Count - 1, "Periode_Lib")

        If dDateDebutPeriode <> Nothing Then
            grdPeriode.Rows(grdPeriode.Rows.Count - 1).Cells("Periode_Debut").Value = dDateDebutPeriode
        End If
        grdPeriode.Rows(grdPeriode.Rows.Count - 1).Cells("Periode_Num_Trim").Value = iTrimestre

    End Sub

    Private Sub BoutonsPeriode_ModifierClick() Handles BoutonsPeriode.ModifierClick
        ' Editing needs at least one row. Otherwise the click is flagged as cancelled on the
        ' button bar.
        If grdPeriode.Rows.Count > 0 Then
            grdPeriode.ModeEdit = ControlsLook.ModeEdit.Modification
            ModeSaisiePeriode(True)
            If Not grdPeriode.ActiveRow Is Nothing Then
                grdPeriode.CellFocus(grdPeriode.ActiveRow.Index, "Periode_Lib")
            End If
        Else
            BoutonsPeriode.Cancel = True
        End If
    End Sub

    Private Sub BoutonsPeriode_SupprimerClick() Handles BoutonsPeriode.SupprimerClick
        ' Aucune période sélectionnée
        If grdPeriode.Selected.Rows.Count <= 0 Then
            modMain.msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectPeriode"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' When the check itself fails on a database error, IsPeriodeSupprimable returns False, so
        ' the user sees the error box followed by the not-deletable message.
        If IsPeriodeSupprimable() Then
            ' On peut supprimer la période car aucune créance associée n'existe
            DeletePeriode()
        Else
            modMain.msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxNonSupprPeriode"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' The bar's mode, not the grid's, decides between inserting the last row and updating every
    ''' changed row.
    ''' </summary>
    Private Sub BoutonsPeriode_ValiderClick() Handles BoutonsPeriode.ValiderClick
        If IsSaisieValidePeriode() Then
            If BoutonsPeriode.ModeEdit = ControlsLook.ModeEdit.Insertion Then
                ' A failed write leaves the grid in edit mode so the entry can be corrected and
                ' validated again.
                If Not InsertPeriode() Then Exit Sub
            ElseIf BoutonsPeriode.ModeEdit = ControlsLook.ModeEdit.Modification Then
                If Not UpdatePeriode() Then Exit Sub
            End If

            grdPeriode.ModeEdit = ControlsLook.ModeEdit.Aucune
            ModeSaisiePeriode(False)
        Else
            ' Invalid input is reported by IsSaisieValidePeriode, which focuses the faulty cell.
            ' The click is flagged as cancelled so editing continues.
            BoutonsPeriode.Cancel = True
        End If
    End Sub

    Private Sub BoutonsPeriode_AnnulerClick() Handles BoutonsPeriode.AnnulerClick
        ' Reloading from the database drops a row added by Ajouter as well as any uncommitted cell
        ' edits.
        grdPeriode.ModeEdit = ControlsLook.ModeEdit.Aucune
        ModeSaisiePeriode(False)
        SelectListePeriode(iAnneeSco_Id)
    End Sub

    ''' <summary>
    ''' Cette procédure sélectionne les années scolaires autour de l'année en cours
    ''' </summary>
    Private Sub SelectListeAnneeScolaire()
        ' Builds an OR list of six school-year labels, from two years before now to three years
        ' after, each label produced by GetAnneeScolaire for a shifted date.
        Dim strRequest As String = "  SELECT AnneeSco_Id, AnneeSco_Annee_Sco"

        strRequest &= " FROM TSC_AnneeSco"
        strRequest &= " WHERE AnneeSco_Annee_Sco = " & ToTxtBDD([Global].Data.GetAnneeScolaire(Now.AddYears(-2)))
        strRequest &= " OR AnneeSco_Annee_Sco = " & ToTxtBDD([Global].Data.GetAnneeScolaire(Now.AddYears(-1)))
        strRequest &= " OR AnneeSco_Annee_Sco = " & ToTxtBDD([Global].Data.GetAnneeScolaire(Now))
        strRequest &= " OR AnneeSco_Annee_Sco = " & ToTxtBDD([Global].Data.GetAnneeScolaire(Now.AddYears(1)))
        strRequest &= " OR AnneeSco_Annee_Sco = " & ToTxtBDD([Global].Data.GetAnneeScolaire(Now.AddYears(2)))
        strRequest &= " OR AnneeSco_Annee_Sco = " & ToTxtBDD([Global].Data.GetAnneeScolaire(Now.AddYears(3)))
        strRequest &= " ORDER BY AnneeSco_Annee_Sco"

        [Global].Controls.RempliCombo(strRequest, cboAnneeScolaire, "AnneeSco_Id", "AnneeSco_Annee_Sco")

        ' Index 2 is the third label in order, which is the current school year when all six exist
        ' and their labels sort chronologically. With fewer rows, the last available one is taken
        ' instead: for example, 2 rows select index 1.
        If cboAnneeScolaire.Rows.Count > 0 Then
            cboAnneeScolaire.Rows(Math.Min(2, cboAnneeScolaire.Rows.Count - 1)).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Cette procédure sélectionne toutes les périodes enregistrées
    ''' </summary>
    Private Sub SelectListePeriode(ByVal iAnneeSco_Id As Integer)
        ' The parameter shadows the field of the same name, so this method filters on whatever id
        ' the caller passes.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Periode_Num_Trim is read twice. The Old alias keeps the stored number while the user
        ' edits the other copy, letting validation and UpdatePeriode detect a renumbered period.
        Dim strRequest As String = "  SELECT Periode_Id, Periode_Lib, Periode_Num_Trim AS Periode_Num_Trim_Old, Periode_Num_Trim, Periode_Debut, Periode_Fin, Periode_Nbr_Jours"
        strRequest &= " FROM TSC_Periode"
        ' Rows are filtered on the same fixed Appli_Id that InsertPeriode writes, so inserted
        ' periods reappear after the reload.
        strRequest &= " WHERE Appli_Id = " & 11
        strRequest &= " AND AnneeSco_Id = " & iAnneeSco_Id
        strRequest &= " ORDER BY Periode_Debut"

        'remplit le grid
        grdPeriode.BeginUpdate()
        grdPeriode.RempliGrid(strRequest, True, False, False, False)

        ModifGridPeriode()
        grdPeriode.EndUpdate()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.PointeurFlecheSablier)
    End Sub

    ''' <summary>
    ''' Applies captions, hidden columns, limits, date editors, alignment and widths to the band
    ''' created by the period query; it depends on the exact column keys selected there.
    ''' </summary>
    Private Sub ModifGridPeriode()
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdPeriode.Bands(0)

        Dim Colonne As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each Colonne In Band.Columns
            Colonne.Header.Caption = rmLibelle.GetString(Me.Name & "." & Colonne.Key)
        Next

        ' The id and the stored-number snapshot stay in the grid for the SQL statements and the
        ' renumbering checks, but are hidden from the user.
        Band.Columns("Periode_Id").Hidden = True
        Band.Columns("Periode_Num_Trim_Old").Hidden = True

        Band.Columns("Periode_Lib").MaxLength = 30

        ' The spin editor accepts 0 to 999. Validation later rejects 0 or negative numbers, and 0
        ' days, so these bounds alone do not make a row valid.
        With Band.Columns("Periode_Num_Trim")
            .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.IntegerNonNegativeWithSpin
            .MaxValue = 999
            .MinValue = 0
        End With

        With Band.Columns("Periode_Nbr_Jours")
            .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.IntegerNonNegativeWithSpin
            .MaxValue = 999
            .MinValue = 0
        End With

        ' One settings object with a two-digit-year day/month/year mask is shared by the editors
        ' of both date columns.
        Dim objEdMask As Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings = Nothing
        objEdMask = New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings

        objEdMask.DataType = GetType(System.DateTime)
        objEdMask.MaskInput = "dd/mm/yy"

        Band.Columns("Periode_Debut").Editor = New Infragistics.Win.DateTimeEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(objEdMask))
        Band.Columns("Periode_Debut").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        ' Keeping literals in the mask data mode means the separators are part of the value handed
        ' back to the cell, and likewise in display.
        Band.Columns("Periode_Debut").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Band.Columns("Periode_Debut").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        Band.Columns("Periode_Fin").Editor = New Infragistics.Win.DateTimeEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(objEdMask))
        Band.Columns("Periode_Fin").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        Band.Columns("Periode_Fin").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Band.Columns("Periode_Fin").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        Band.Columns("Periode_Num_Trim").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns("Periode_Nbr_Jours").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        Band.Columns("Periode_Lib").Width = 160
        Band.Columns("Periode_Num_Trim").Width = 65
        Band.Columns("Periode_Debut").Width = 75
        Band.Columns("Periode_Fin").Width = 75
        Band.Columns("Periode_Nbr_Jours").Width = 50

        grdPeriode.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
    End Sub

    ''' <summary>
    ''' Validates every row of the grid, not only the edited one, and stops at the first problem by
    ''' focusing the faulty cell with its message. Single-row rules come first, then pairwise
    ''' uniqueness and overlap, then the renumbering confirmation.
    ''' </summary>
    Private Function IsSaisieValidePeriode() As Boolean
        Dim iIndexPeriode As Integer
        Dim objReader As System.Data.DataSet
        Dim strRequest As String

        ' Contrôle des champs obligatoires (certains sont imposés par la structure de la grille)
        For iIndexPeriode = 0 To grdPeriode.Rows.Count - 1
            ' Fields are checked in a fixed order: label, number (must be above 0), day count
            ' (must not be 0), start date, then end date. Only the first missing one is reported.
            If grdPeriode.Rows(iIndexPeriode).Cells("Periode_Lib").Text.Trim.Length = 0 Then
                grdPeriode.CellFocus(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Lib"), "Veuillez indiquer un libellé de cette période")
                Return False
            ElseIf grdPeriode.Rows(iIndexPeriode).Cells("Periode_Num_Trim").Text.Trim.Length = 0 OrElse _
                    grdPeriode.Rows(iIndexPeriode).Cells("Periode_Num_Trim").Value <= 0 Then
                grdPeriode.CellFocus(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Num_Trim"), "Veuillez indiquer un numéro de période")
                Return False
            ElseIf grdPeriode.Rows(iIndexPeriode).Cells("Periode_Nbr_Jours").Text.Trim.Length = 0 OrElse _
                    grdPeriode.Rows(iIndexPeriode).Cells("Periode_Nbr_Jours").Value = 0 Then
                grdPeriode.CellFocus(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Nbr_Jours"), "Veuillez indiquer le nombre de jours de cette période")
                Return False
            ElseIf IsDBNull(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Debut").Value) OrElse _
                    grdPeriode.Rows(iIndexPeriode).Cells("Periode_Debut").Value = Nothing Then
                grdPeriode.CellFocus(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Debut"), "Veuillez indiquer une date de début de période")
                Return False
            ElseIf IsDBNull(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Fin").Value) OrElse _
                    grdPeriode.Rows(iIndexPeriode).Cells("Periode_Fin").Value = Nothing Then
                grdPeriode.CellFocus(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Fin"), "Veuillez indiquer une date de fin de période")
                Return False
            End If

            ' Les dates de début et fin de période doivent être cohérentes
            Dim dDateDebutPeriode As Date = CDate(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Debut").Value)
            Dim dDateFinPeriode As Date = CDate(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Fin").Value)
            If dDateDebutPeriode > dDateFinPeriode Then
                grdPeriode.CellFocus(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Debut"), "La date de début de la période doit être antérieure à la date de fin")
                Return False
            End If

            ' Les dates de début et fin de période doivent être dans la même année civile
            If dDateDebutPeriode.Year <> dDateFinPeriode.Year Then
                grdPeriode.CellFocus(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Debut"), "Une période ne peut pas être à cheval sur 2 années civiles différentes")
                Return False
            End If

            ' Les dates de début et fin de période doivent être dans l'année scolaire sélectionnée
            If [Global].Data.GetAnneeScolaire(dDateDebutPeriode).Trim <> cboAnneeScolaire.Text.Trim Then
                grdPeriode.CellFocus(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Debut"), "La date de début de période doit rester dans l'année scolaire choisie")
                Return False
            ElseIf [Global].Data.GetAnneeScolaire(dDateFinPeriode).Trim <> cboAnneeScolaire.Text.Trim Then
                grdPeriode.CellFocus(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Fin"), "La date de fin de période doit rester dans l'année scolaire choisie")
                Return False
            End If

        Next

        ' Compares each pair of rows once, as i with every j > i. The outer loop stops at the
        ' second-to-last row because the last one has no later partner.
        For iIndexPeriode = 0 To grdPeriode.Rows.Count - 2

            Dim dDateDebutPeriode As Date = CDate(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Debut").Value)
            Dim dDateFinPeriode As Date = CDate(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Fin").Value)
            Dim iIndexPeriodeSuivante As Integer
            For iIndexPeriodeSuivante = iIndexPeriode + 1 To grdPeriode.Rows.Count - 1

                ' Deux périodes de la même année scolaire ne peuvent pas avoir le même libellé
                If grdPeriode.Rows(iIndexPeriode).Cells("Periode_Lib").Text = grdPeriode.Rows(iIndexPeriodeSuivante).Cells("Periode_Lib").Text Then
                    grdPeriode.CellFocus(grdPeriode.Rows(iIndexPeriodeSuivante).Cells("Periode_Lib"), "Chaque période d'une même année scolaire doit avoir un libellé unique")
                    Return False
                End If

                ' Deux périodes de la même année scolaire ne peuvent pas avoir le même numéro de période
                If grdPeriode.Rows(iIndexPeriode).Cells("Periode_Num_Trim").Value = grdPeriode.Rows(iIndexPeriodeSuivante).Cells("Periode_Num_Trim").Value Then
                    grdPeriode.CellFocus(grdPeriode.Rows(iIndexPeriodeSuivante).Cells("Periode_Num_Trim"), "Chaque période d'une même année scolaire doit avoir un numéro de période unique")
                    Return False
                End If

                ' Calcul des dates de début et fin de la période alimentée dans la grille
                Dim dDateDebutPeriodeSuivante As Date = CDate(grdPeriode.Rows(iIndexPeriodeSuivante).Cells("Periode_Debut").Value)
                Dim dDateFinPeriodeSuivante As Date = CDate(grdPeriode.Rows(iIndexPeriodeSuivante).Cells("Periode_Fin").Value)

                ' Les périodes ne doivent pas se chevaucher
                If dDateDebutPeriode < dDateFinPeriodeSuivante AndAlso _
                        dDateDebutPeriodeSuivante < dDateFinPeriode Then
                    grdPeriode.CellFocus(grdPeriode.Rows(iIndexPeriodeSuivante).Cells("Periode_Debut"), "Les périodes ne doivent pas se chevaucher")
                    Return False
                End If

            Next

        Next

        Dim iAncienNumTrim As Integer = 0
        Dim iNouveauNumTrim As Integer = 0

        objReader = New System.Data.DataSet

        ' Si on modifie le numéro de période alors qu'il y a déjà des créances associées
        ' C'est important du point de vue de GFC
        If grdPeriode.ModeEdit = ControlsLook.ModeEdit.Modification Then
            For iIndexPeriode = 0 To grdPeriode.Rows.Count - 1
                ' A DBNull number on either side counts as 0, so a new row or a cleared cell still
                ' compares as an integer.
                iAncienNumTrim = IIf(IsDBNull(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Num_Trim_Old").Value), 0, grdPeriode.Rows(iIndexPeriode).Cells("Periode_Num_Trim_Old").Value)
                iNouveauNumTrim = IIf(IsDBNull(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Num_Trim").Value), 0, grdPeriode.Rows(iIndexPeriode).Cells("Periode_Num_Trim").Value)
                If iAncienNumTrim <> iNouveauNumTrim Then
                    strRequest = "  SELECT ELRETRA_Creance.Creance_Id "
                    strRequest &= " FROM ELRETRA_Creance "
                    ' Only rows whose number changed are looked up for Creance rows. A period
                    ' without any Creance rows can be renumbered without a prompt.
                    strRequest &= " WHERE ELRETRA_Creance.Periode_Id = " & grdPeriode.Rows(iIndexPeriode).Cells("Periode_Id").Value
                    objReader = Nothing
                    If Not [Global].Variables.BDD.ExecuteSelect(strRequest, "Creances", objReader) Then
                        modMain.msgBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    If objReader.Tables("Creances").Rows.Count > 0 Then
                        Dim strMesssage As String = "Attention !"
                        strMesssage &= vbNewLine & vbNewLine & "Si vous utilisez le fichier de transfert GFC,"
                        strMesssage &= vbNewLine & "il est fortement déconseillé de modifier le numéro de période,"
                        strMesssage &= vbNewLine & "qui changera le numéro des créances existantes de cette"
                        strMesssage &= vbNewLine & "période dans les droits constatés."
                        strMesssage &= vbNewLine & "Voulez-vous quand même le modifier ?"
                        ' Answering No focuses the number cell and fails validation. Answering Yes
                        ' leaves the loop, so the first confirmed period ends the checks and later
                        ' renumbered rows are not asked about.
                        If modMain.msgBox.Show(strMesssage, "LORBEVO Droits Constatés", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            grdPeriode.CellFocus(grdPeriode.Rows(iIndexPeriode).Cells("Periode_Num_Trim"), "")
                            Return False
                        Else
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        Return True
    End Function

    ''' <summary>
    ''' Counts the Creance rows of the first selected period and returns True only when that count
    ''' is 0; a query failure shows the error and returns False.
    ''' </summary>
    Private Function IsPeriodeSupprimable() As Boolean
        Dim objReader As New System.Data.DataSet

        Dim strRequest As String = "SELECT COUNT(Creance_Id) AS NbCreances "
        strRequest &= "FROM ELRETRA_Creance "
        strRequest &= "WHERE Periode_Id = " & grdPeriode.Selected.Rows(0).Cells("Periode_Id").Value

        If Not [Global].Variables.BDD.ExecuteSelect(strRequest, "CreancePeriode", objReader) Then
            modMain.msgBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' une période n'est supprimable que s'il n'y a aucune créance associée
        Return objReader.Tables("CreancePeriode").Rows(0)("NbCreances") = 0

    End Function

    ''' <summary>
    ''' Inserts the last grid row, the one appended by Ajouter, under the selected school year and
    ''' the calendar year of its start date. It returns False without writing if that calendar year
    ''' is not found.
    ''' </summary>
    Private Function InsertPeriode() As Boolean
        Dim blnInsertOK As Boolean = False

        Dim currentRow As Infragistics.Win.UltraWinGrid.UltraGridRow = grdPeriode.Rows(grdPeriode.Rows.Count - 1)

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim dDateDebutPeriode As Date = CDate(currentRow.Cells("Periode_Debut").Value)
        ' GetAnneeCivileId reports only query errors. A year missing from TSC_AnneeCivile returns
        ' -1 silently, so the insert is skipped with no message and ValiderClick keeps edit mode.
        Dim iAnneeCivileId As Integer = GetAnneeCivileId(dDateDebutPeriode.Year)

        If iAnneeCivileId <> -1 Then
            Dim strRequest As String = " INSERT INTO TSC_Periode ("
            strRequest &= "Periode_Id, "
            strRequest &= "AnneeSco_Id, "
            strRequest &= "AnneeCivile_Id, "
            strRequest &= "Periode_Lib, "
            strRequest &= "Periode_Num_Trim, "
            strRequest &= "Periode_Nbr_Jours, "
            strRequest &= "Appli_Id, "
            strRequest &= "Periode_Debut, "
            strRequest &= "Periode_Fin "
            strRequest &= ") "
            strRequest &= "VALUES ("
            ' The id comes from the database-side NextId function rather than from the grid, whose
            ' Periode_Id cell is empty for a new row.
            strRequest &= " NextId('TSC_Periode'), "
            strRequest &= iAnneeSco_Id & " , "
            strRequest &= iAnneeCivileId & " , "
            strRequest &= ToTxtBDD(currentRow.Cells("Periode_Lib").Value) & ", "
            strRequest &= currentRow.Cells("Periode_Num_Trim").Value & ", "
            strRequest &= currentRow.Cells("Periode_Nbr_Jours").Value & ", "
            strRequest &= 11 & ", "
            strRequest &= ToDateBDD(currentRow.Cells("Periode_Debut").Value) & ", "
            strRequest &= ToDateBDD(currentRow.Cells("Periode_Fin").Value) & ")"

            If Not [Global].Variables.BDD.ExecuteInsert(strRequest) Then
                modMain.msgBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Reloading replaces the appended row with the stored one and refreshes the
                ' Periode_Num_Trim_Old snapshot.
                SelectListePeriode(iAnneeSco_Id)
                blnInsertOK = True
            End If
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.PointeurFlecheSablier)
        Return blnInsertOK

    End Function

    ''' <summary>
    ''' Writes back every row whose DataChanged flag is set, then reloads. Any failure jumps to
    ''' FinUpdate and returns False, which keeps the form in edit mode.
    ''' </summary>
    Private Function UpdatePeriode() As Boolean
        Dim blnUpdateOK As Boolean = False
        Dim strRequest As String = ""
        Dim iIndexPeriode As Integer = 0
        Dim dDateDebutPeriode As Date
        Dim iAnneeCivileId As Integer = -1
        Dim currentRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' On ouvre la connexion
        If Not [Global].Variables.BDD.Open() Then
            modMain.msgBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinUpdate
        End If

        ' Parcourrir toutes les périodes alimentées dans la grille
        For iIndexPeriode = 0 To grdPeriode.Rows.Count - 1
            currentRow = grdPeriode.Rows(iIndexPeriode)

            If currentRow.DataChanged Then
                ' Modification de la période en base
                dDateDebutPeriode = CDate(currentRow.Cells("Periode_Debut").Value)
                iAnneeCivileId = GetAnneeCivileId(dDateDebutPeriode.Year)

                ' Si l'année civile de la période n'est pas trouvée en base, inutile de faire une mise à jour
                If iAnneeCivileId = -1 Then
                    GoTo FinUpdate
                End If

                strRequest = "  UPDATE TSC_Periode"
                strRequest &= " SET"
                strRequest &= " AnneeCivile_Id = " & iAnneeCivileId
                strRequest &= ",Periode_Lib = " & ToTxtBDD(currentRow.Cells("Periode_Lib").Value)
                strRequest &= ",Periode_Num_Trim = " & currentRow.Cells("Periode_Num_Trim").Value
                strRequest &= ",Periode_Nbr_Jours = " & currentRow.Cells("Periode_Nbr_Jours").Value
                strRequest &= ",Periode_Debut = " & ToDateBDD(currentRow.Cells("Periode_Debut").Value)
                strRequest &= ",Periode_Fin = " & ToDateBDD(currentRow.Cells("Periode_Fin").Value)
                strRequest &= " WHERE Periode_Id = " & currentRow.Cells("Periode_Id").Value

                If Not [Global].Variables.BDD.ExecuteUpdate(strRequest, False) Then
                    modMain.msgBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo FinUpdate
                End If

                ' Si on a changé le trimestre de la période
                ' Il faut mettre à jour les créances rattachées à la période en tenant compte du fait
                ' qu'elles peuvent avoir subi des modifications pour l'export GFC
                ' Attention ! Mettre à jour cette fonction dès que la structure de la table ELRETRA_Creance évolue
                If currentRow.Cells("Periode_Num_Trim").Value <> currentRow.Cells("Periode_Num_Trim_Old").Value Then
                    If Not [Global].ELRETRA.RenommerCreances(currentRow.Cells("Periode_Id").Value, -1, False) Then
                        modMain.msgBox.Show("Erreur lors du renommage des créances de cette période", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo FinUpdate
                    End If
                End If

            End If
        Next

        ' On ferme la connexion
        If Not [Global].Variables.BDD.Close() Then
            modMain.msgBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListePeriode(iAnneeSco_Id)
            blnUpdateOK = True
        End If

FinUpdate:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.PointeurFlecheSablier)
        Return blnUpdateOK

    End Function

    ''' <summary>
    ''' Deletes the first selected period by id; IsPeriodeSupprimable has already confirmed that no
    ''' Creance row refers to it.
    ''' </summary>
    Private Sub DeletePeriode()
        Dim objReader As New System.Data.DataSet
        Dim strRequest As String = ""

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        strRequest = "  DELETE"
        strRequest &= " FROM TSC_Periode"
        strRequest &= " WHERE Periode_Id = " & grdPeriode.Selected.Rows(0).Cells("Periode_Id").Value

        If Not [Global].Variables.BDD.ExecuteDelete(strRequest) Then
            modMain.msgBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The active row is saved before the reload and restored after it, so the reloaded
            ' grid does not lose its position.
            grdPeriode.ActiveRowSave() 'Sauvegarde le contenu de la ligne active
            SelectListePeriode(iAnneeSco_Id)
            grdPeriode.ActiveRowRestaure() 'Restaure le contenu de la ligne active
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.PointeurFlecheSablier)

    End Sub

    ''' <summary>
    ''' Renvoie l'id d'une année civile
    ''' </summary>
    ''' <param name="annee">année dont on veut l'Id</param>
    ''' <returns>-1 si non trouvé</returns>
    Private Function GetAnneeCivileId(ByVal annee As Integer) As Integer
        Dim objReader As System.Data.DataSet

        Dim strRequest As String = "  SELECT AnneeCivile_Id"
        strRequest &= " FROM TSC_AnneeCivile"
        strRequest &= " WHERE AnneeCivile_Lib = " & ToTxtBDD(CStr(annee))

        objReader = New System.Data.DataSet

        If Not [Global].Variables.BDD.ExecuteSelect(strRequest, "AnneeCivile", objReader) Then
            modMain.msgBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        Else
            If objReader.Tables(0).Rows.Count > 0 Then
                Return objReader.Tables(0).Rows(0)("AnneeCivile_Id")
            End If
        End If
        Return -1
    End Function

#End Region


    ''' <summary>
    ''' Fills the year combo and applies the user's rights to the button bar while hidden, then
    ''' shows the form. It closes the form if those rights give no access to the periods screen.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Visible = False

        ' initialisation
        SelectListeAnneeScolaire()

        ' Button availability follows the ELRETRA_Periodes right before the form becomes visible.
        BoutonsPeriode.AccesBoutons([Global].Droit.ELRETRA_Periodes)

        Visible = True
        Focus()

        ' The access check runs after the form is shown, so a user without access sees the form
        ' briefly before it closes.
        If [Global].Autorisation.TypeAcces([Global].Droit.ELRETRA_Periodes, True) = [Global].TypeAcces.Inacces Then
            Close()
        End If
    End Sub

End Class
