' Maintains a form's two settings grids: the subsidies that apply to a chosen period, and the list
' of subsidy reasons. Each grid is filled from a SQL query and then reformatted, and rows already
' referenced by allocations are marked and shown in bold. Saving the period grid runs one
' transaction that updates or inserts each changed row and deletes the period's rows for subsidies
' absent from the grid, then reloads the grid. The period queries read the form's iPeriode field,
' so it must hold the period being shown. The period grid can also be printed through an XML file
' and a report viewer.
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.TSGlobal
Imports VELRELIA.TSGlobal.Compilation
Imports VELRELIA.TSGlobal.RegClef
Imports VELRELIA.Config
Imports VELRELIA.Crystal
Imports VELRELIA.Ressources
Imports VELRELIA.TSCompta
Imports VELRELIA.Edition
Imports VELRELIA.TSMaintenance
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports System.Text

Partial Public Class frmSubvention
    Inherits VELRELIA.Forms.FormTS

#Region " Attributs "
#End Region

#Region " Rempli la grille de la Subvention par période "
    ''' <summary>
    ''' Loads every subsidy for the period. The first branch returns the subsidies already
    ''' configured for the period. The second returns the others, with no default amount or rate and
    ''' with the flags taken from ELRETRA_Subvention. The NOT IN keeps a subsidy out of both branches at
    ''' once.
    ''' </summary>
    Private Sub SelectListeSubventionPeriode(ByVal Periode_Id As Integer)
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)

        Dim requete As String

        requete = "  SELECT ELRETRA_SubventionPeriode.Subvention_Id, Subvention_Lib, Source_Lib,"
        ' Amounts and rates are stored as integers in hundredths. Dividing by 100 and applying the
        ' mask gives two decimals, so a stored 1250 is displayed as 12.50, with the decimal sign
        ' taken from the database locale (D).
        requete += "     To_Char( Float4(SubventionPeriode_Mnt_Defo) /100 ,'999990D99') As SubventionPeriode_Mnt_Defo, "
        requete += "     To_Char( Float4(SubventionPeriode_Taux_Defo) /100 ,'999990D99') As SubventionPeriode_Taux_Defo, "
        requete += "     SubventionPeriode_Paiement_Separe, SubventionPeriode_Avant_RP, "
        ' Every configured row starts as blocked here. UpdateCellulePeriodeBloque later replaces
        ' this value with whether allocations exist, so the constant only lasts until the grid is
        ' post-processed.
        requete += "     True::Boolean AS PeriodeBloque "
        requete += " FROM ELRETRA_SubventionPeriode "
        requete += "     INNER JOIN ELRETRA_Subvention ON ELRETRA_Subvention.Subvention_Id = ELRETRA_SubventionPeriode.Subvention_Id "
        requete += vbTab & "  INNER JOIN ELRETRA_Source ON ELRETRA_Subvention.Source_Id = ELRETRA_Source.Source_Id"
        requete += " WHERE Periode_Id = " & Periode_Id

        requete += " UNION "

        requete += " SELECT Subv.Subvention_Id, Subvention_Lib, Source_Lib,"
        requete += "     Null As SubventionPeriode_Mnt_Defo, "
        requete += "     Null As SubventionPeriode_Taux_Defo, "
        requete += "     Subvention_Paiement_Separe AS SubventionPeriode_Paiement_Separe, "
        requete += "     Subvention_Avant_RP AS SubventionPeriode_Avant_RP, "
        requete += "     False::Boolean AS PeriodeBloque "
        requete += " FROM ELRETRA_Subvention AS Subv"
        requete += "     INNER JOIN ELRETRA_Source AS S ON S.Source_Id = Subv.Source_Id"
        requete += " WHERE Subv.Subvention_Id Not In (SELECT BP.Subvention_Id FROM ELRETRA_SubventionPeriode AS BP WHERE BP.Periode_Id = " & Periode_Id & ") "

        ' The ORDER BY applies to the whole UNION, so configured and unconfigured subsidies are
        ' interleaved by id rather than grouped by branch.
        requete += " ORDER BY Subvention_Id"

        ' Captions, styles and the blocked flags are applied between BeginUpdate and EndUpdate, so
        ' the grid repaints once after all of them.
        grdSubventionPeriode.BeginUpdate()
        grdSubventionPeriode.RempliGrid(requete, True, False, False, False)
        ModifGridSubventionPeriode()
        grdSubventionPeriode.EndUpdate()

        ' Both this refresh and the row flags query with iPeriode, not the Periode_Id argument.
        ' Callers therefore pass iPeriode, as UpdateSubventionPeriode does.
        ActualiserRappelPeriodePrecedent()

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Each header caption is read from the resource manager under the key "&lt;form
    ''' name&gt;.&lt;column key&gt;". Hidden columns stay in the data because the save and the bold
    ''' rule read them.
    ''' </summary>
    Private Sub ModifGridSubventionPeriode()
        Dim bd As UltraGridBand

        bd = grdSubventionPeriode.Bands(0)
        For Each ug As UltraGridColumn In bd.Columns
            ug.Header.Caption = rmLibelle.GetString(Me.Name & "." & ug.Key)
        Next

        bd.Columns("PeriodeBloque").Hidden = True
        bd.Columns("Subvention_Id").Hidden = True
        bd.Columns("Source_Lib").Hidden = True
        ' The id column carries a value list of all subsidies so any id maps to its label. It is
        ' hidden and disabled, so the user cannot change which subsidy a row belongs to.
        bd.Columns("Subvention_Id").ValueList = ListSubvention()
        bd.Columns("Subvention_Id").Style = ColumnStyle.DropDownValidate
        bd.Columns("Subvention_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        bd.Columns("Subvention_Id").CellActivation = Activation.Disabled
        ' The Double style makes the amount and rate cells edit as decimal numbers, matching the
        ' two-decimal text loaded by the query.
        bd.Columns("SubventionPeriode_Mnt_Defo").Style = ColumnStyle.Double
        bd.Columns("SubventionPeriode_Taux_Defo").Style = ColumnStyle.Double
        bd.Columns("SubventionPeriode_Mnt_Defo").CellAppearance.TextHAlign = HAlign.Right
        bd.Columns("SubventionPeriode_Taux_Defo").CellAppearance.TextHAlign = HAlign.Right
        bd.Columns("Subvention_Lib").Width = 200
        bd.Columns("SubventionPeriode_Mnt_Defo").Width = 90
        bd.Columns("SubventionPeriode_Taux_Defo").Width = 90
        bd.Columns("SubventionPeriode_Paiement_Separe").Width = 100
        bd.Columns("SubventionPeriode_Avant_RP").Width = 90

        grdSubventionPeriode.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        ' This must run before the bold loop below, because it overwrites PeriodeBloque with the
        ' real allocation count.
        UpdateCellulePeriodeBloque()

        For Each ugr As UltraGridRow In grdSubventionPeriode.Rows
            If CBool(ugr.Cells("PeriodeBloque").Value) = True Then
                ugr.Appearance.FontData.Bold = DefaultableBoolean.True
            Else
                ugr.Appearance.FontData.Bold = DefaultableBoolean.False
            End If
        Next

        ' UpdateData pushes the PeriodeBloque values written into the cells back to the grid's
        ' data source.
        grdSubventionPeriode.UpdateData()
    End Sub

    ''' <summary>
    ''' Runs one COUNT query per row. For each row with an id, PeriodeBloque becomes True when at
    ''' least one allocation for that subsidy is linked to a claim of the current period. For
    ''' example, a count of 3 gives True and a count of 0 gives False. On a query error it shows the
    ''' message and stops at that row.
    ''' </summary>
    Private Sub UpdateCellulePeriodeBloque()
        Dim ds As DataSet
        Dim requete As String

        For Each ugr As UltraGridRow In grdSubventionPeriode.Rows
            If Not IsDBNull(ugr.Cells("Subvention_Id").Value) Then
                ds = New DataSet

                requete = "  SELECT COUNT (ELRETRA_SubventionAttrib.Creance_Id) as NbAttrib "
                requete += " FROM ELRETRA_SubventionAttrib "
                requete += "    INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_SubventionAttrib.Creance_Id "
                requete += " WHERE Periode_Id = " & iPeriode
                requete += "    AND Subvention_Id = " & ugr.Cells("Subvention_Id").Value
                If BDD.ExecuteSelect(requete, "SubventionPeriodeSupprimable", ds) = False Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                ugr.Cells("PeriodeBloque").Value = ds.Tables(0).Rows(0).Item("NbAttrib") > 0
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enables the recall-previous-period button only while no allocation exists for any claim of
    ''' the current period. A single allocation is enough to disable it.
    ''' </summary>
    Private Sub ActualiserRappelPeriodePrecedent()
        Dim ds As DataSet
        Dim requete As String

        requete = "  SELECT COUNT (SubventionAttrib_Id) as NbAttrib "
        requete += " FROM ELRETRA_SubventionAttrib "
        requete += "     INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_SubventionAttrib.Creance_Id "
        requete += " WHERE ELRETRA_Creance.Periode_Id = " & iPeriode

        ds = New DataSet
        If Not BDD.ExecuteSelect(requete, "SubventionAttribPeriode", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            cmdRappelPeriodePrecedente.Enabled = False
        End If
        If ds.Tables(0).Rows(0).Item("NbAttrib") = 0 Then
            cmdRappelPeriodePrecedente.Enabled = True
        Else
            cmdRappelPeriodePrecedente.Enabled = False
        End If
    End Sub
#End Region

#Region " Remplir la value liste"
    ''' <summary>
    ''' Builds an id-to-label list over every subsidy, ordered by id, for the hidden id column. The
    ''' hourglass cursor is shown during the query.
    ''' </summary>
    Private Function ListSubvention() As ValueList
        Dim myValueList As New ValueList

        Dim requete As String

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)

        requete = "  SELECT Subvention_Id, Subvention_Lib"
        requete += " FROM ELRETRA_Subvention"
        requete += " ORDER BY Subvention_Id"

        myValueList = RempliValueList(requete, "Subvention_Id", "Subvention_Lib")

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)

        ListSubvention = myValueList
    End Function
#End Region

#Region " Contrôle de l'état du grid "
    ''' <summary>
    ''' Checks rows in grid order and stops at the first error, focusing the amount cell and showing
    ''' the message. A row must have exactly one of amount or rate filled in; zero counts as filled,
    ''' since only the text length is tested. An empty row whose subsidy is blocked is tolerated,
    ''' triggers one warning after the loop, and the result is still True.
    ''' </summary>
    Private Function IsSaisieValideSubventionPeriode() As Boolean
        Dim i, j As Integer
        Dim ugr As UltraGridRow
        Dim bExisteSubvNonSaisie As Boolean

        i = 0
        j = 0
        bExisteSubvNonSaisie = False

        For i = 0 To grdSubventionPeriode.Rows.Count - 1
            ugr = grdSubventionPeriode.Rows(i)

            If ugr.Cells("SubventionPeriode_Mnt_Defo").Text.Length = 0 AndAlso _
               ugr.Cells("SubventionPeriode_Taux_Defo").Text.Length = 0 Then
                ' A blocked row already has allocations, so it is not rejected; it only sets the
                ' flag for the warning.
                If CBool(ugr.Cells("PeriodeBloque").Value) Then
                    bExisteSubvNonSaisie = True
                Else
                    grdSubventionPeriode.CellFocus(ugr.Cells("SubventionPeriode_Mnt_Defo"), _
                                                   "Vous devez spécifier soit un montant soit un taux pour cette subvention (même nul)")

                    Return False
                End If
            End If

            ' A row with both values is refused even when blocked. For example, an amount of 12.50
            ' together with a rate of 5 fails here.
            If ugr.Cells("SubventionPeriode_Mnt_Defo").Text.Length > 0 AndAlso _
               ugr.Cells("SubventionPeriode_Taux_Defo").Text.Length > 0 Then
                grdSubventionPeriode.CellFocus(ugr.Cells("SubventionPeriode_Mnt_Defo"), _
                                               "Vous devez spécifier soit un montant soit un taux pour cette subvention mais pas les 2 en même temps")

                Return False
            End If
        Next

        If bExisteSubvNonSaisie Then
            msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSubventionUtiliseeMaisNonConfiguree"), _
                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        Return True
    End Function
#End Region

#Region " Mise à jour des subventions par période "
    ''' <summary>
    ''' Returns True only when every step succeeds. Any failure shows the database error, jumps to
    ''' Fin and returns the default False. Only rows flagged DataChanged are written, but every
    ''' row's id goes into the list that decides deletions.
    ''' </summary>
    Private Function UpdateSubventionPeriode() As Boolean
        Dim intLoop As Integer
        Dim requete As String = ""
        Dim bSupprToutesPeriodes As Boolean
        Dim strLstSubvention As String

        intLoop = 0
        bSupprToutesPeriodes = False
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)

        If Not BDD.Open() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' The updates, inserts and the delete below all run between BeginTransaction and
        ' CommitTransaction, and the commit is reached only after each of them succeeded.
        If BDD.BeginTransaction(False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        strLstSubvention = ""

        For intLoop = 0 To grdSubventionPeriode.Rows.Count - 1
            Dim ugr As UltraGridRow
            Dim ds As DataSet
            Dim Subvention_Id As Integer

            ugr = grdSubventionPeriode.Rows(intLoop)

            ' Builds a comma-separated list of every grid row's id, such as "1,2,5", which the
            ' final DELETE uses.
            If strLstSubvention.Length > 0 Then
                strLstSubvention += ","
            End If
            strLstSubvention &= ugr.Cells("Subvention_Id").Value

            ' si la ligne a été modifiée
            If ugr.DataChanged Then
                Subvention_Id = ugr.Cells("Subvention_Id").Value

                ds = New DataSet

                'on vérifie si la subvention existe déjà pour la période 
                requete = "  SELECT Count(Subvention_Id)"
                requete += " FROM ELRETRA_SubventionPeriode"
                requete += " WHERE Subvention_Id = " & Subvention_Id
                requete += "   AND Periode_Id = " & iPeriode
                If BDD.ExecuteSelect(requete, "SubventionPeriode", ds) = False Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If

                ' An existing period row is updated in place; otherwise a new one is inserted. The
                ' UPDATE writes SQL Null for an empty amount or rate cell.
                If ds.Tables("SubventionPeriode").Rows(0).Item(0) > 0 Then
                    requete = "  UPDATE ELRETRA_SubventionPeriode"
                    requete += " SET"
                    requete += "   Periode_Id = " & iPeriode
                    requete += ",  Subvention_Id = " & Subvention_Id
                    requete += ",  SubventionPeriode_Mnt_Defo = " & IIf(IsDBNull(ugr.Cells("SubventionPeriode_Mnt_Defo").Value), "Null", AmountToInteger(ugr.Cells("SubventionPeriode_Mnt_Defo").Value))
                    requete += ",  SubventionPeriode_Taux_Defo = " & IIf(IsDBNull(ugr.Cells("SubventionPeriode_Taux_Defo").Value), "Null", AmountToInteger(ugr.Cells("SubventionPeriode_Taux_Defo").Value))
                    requete += ",  SubventionPeriode_Paiement_Separe = " & ugr.Cells("SubventionPeriode_Paiement_Separe").Value
                    requete += ",  SubventionPeriode_Avant_RP = " & ugr.Cells("SubventionPeriode_Avant_RP").Value
                    requete += " WHERE Subvention_Id = " & Subvention_Id
                    requete += "    AND Periode_Id = " & iPeriode

                    If Not BDD.ExecuteUpdate(requete, False) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Fin
                    End If
                Else
                    ' For the insert, -1 is passed in place of an empty amount or rate cell.
                    If Not InsererSubventionPeriode(iPeriode, _
                                                    Subvention_Id, _
                                                    IIf(IsDBNull(ugr.Cells("SubventionPeriode_Mnt_Defo").Value), -1, AmountToInteger(ugr.Cells("SubventionPeriode_Mnt_Defo").Value)), _
                                                    IIf(IsDBNull(ugr.Cells("SubventionPeriode_Taux_Defo").Value), -1, AmountToInteger(ugr.Cells("SubventionPeriode_Taux_Defo").Value)), _
                                                    ugr.Cells("SubventionPeriode_Paiement_Separe").Value, _
                                                    ugr.Cells("SubventionPeriode_Avant_RP").Value, _
                                                    False) Then
                        GoTo Fin
                    End If
                End If
            End If
        Next

        ' Removes the period's rows for subsidies not in the grid. With the list "1,2,5", rows for
        ' any other subsidy are deleted. If the grid has no rows, the NOT IN is left out and the
        ' delete covers all of the period's rows.
        requete = "  DELETE"
        requete += " FROM ELRETRA_SubventionPeriode"
        requete += " WHERE Periode_Id = " & iPeriode
        ' On supprime toutes les lignes de la période
        If strLstSubvention.Length > 0 Then
            requete += " AND Subvention_Id NOT IN (" & strLstSubvention & ")"
        End If
        ' Restricts the delete to period rows whose subsidy still exists in ELRETRA_Subvention.
        requete += " AND Subvention_Id IN ( SELECT ELRETRA_Subvention.Subvention_Id FROM ELRETRA_Subvention ) "

        If Not BDD.ExecuteDelete(requete, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.CommitTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.Close() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' On success the grid is reloaded from the database, which recomputes the blocked rows and
        ' the recall button, and True is returned.
        If Not bSupprToutesPeriodes Then
            SelectListeSubventionPeriode(iPeriode)

            UpdateSubventionPeriode = True
        End If

Fin:
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Function

#End Region

#Region " Edition "
    ''' <summary>
    ''' Sends the period grid's data to report 1152. The data is written with its schema to
    ''' &lt;EditionDir&gt;\1152.xml, replacing any older file. A report window then opens for the
    ''' chosen printer, titled with the report's title and, on a second line, the period text.
    ''' Nothing is printed when the grid has no rows.
    ''' </summary>
    Private Sub EditionImpression()
        Dim dsEtat As New System.Data.DataSet
        Dim numEtat As Integer
        Dim CheminFichierXML As String
        Dim NomEtatWithoutExtension As String = String.Empty

        CheminFichierXML = EditionDir & "\"
        numEtat = 1152

        NomEtatWithoutExtension = GetEditionELRETRA_Titre(numEtat) & vbNewLine & _
                                  "PÉRIODE : " & cboFiltrePeriode.Texte

        ' The grid's own data source table is added, not a copy.
        dsEtat.Tables.Add(grdSubventionPeriode.DataSource)

        CheminFichierXML &= numEtat.ToString & ".xml"

        'Si aucune donne trouvè on n'imprime pas 
        If dsEtat Is Nothing OrElse dsEtat.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), _
                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Exit Sub
        End If

        Try
            StopAnnulation()
            'si le fichier xml existe, on le supprimer pour le regerer 
            If System.IO.File.Exists(CheminFichierXML) Then
                System.IO.File.Delete(CheminFichierXML)
            End If
            dsEtat.WriteXml(CheminFichierXML, System.Data.XmlWriteMode.WriteSchema)

            ' The report window is shown modally and disposed once closed. StopTraitement runs
            ' just before it is shown.
            With New frmCrystal(cboImprimante.PrinterName)
                .PrintEtat(numEtat, 1, NomEtatWithoutExtension, "")

                StopTraitement()

                .ShowDialog()
                .Dispose()
            End With
        Catch ex As Exception
            ' An error from the file or the report is shown to the user, and the method exits.
            StopTraitement()

            msgBox.Show(ex.Message, _
                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Exit Sub
        End Try

        ' Detaches the grid's table from dsEtat, since a DataTable can belong to only one DataSet
        ' and the next print adds it again.
        dsEtat.Tables.Clear()
    End Sub
#End Region

#Region "TabPage Subvention par motif"
    ''' <summary>
    ''' Opening the reasons tab sets its buttons for creation rights, then fills the grid.
    ''' </summary>
    Private Sub ChargeTabPageSubventionMotif()
        BoutonsSubventionMotif.AccesBoutons(Droit.DroitCréation)
        SelectListeSubventionMotif()
    End Sub

#Region "Grille ELRETRA_SubventionMotif"

    Private Sub SelectListeSubventionMotif()
        Dim requete As String


        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)

        ' Motif_Original keeps the label as loaded, next to the editable SubventionMotif_Lib. The
        ' LEFT JOIN with GROUP BY counts allocations per reason, so Bloque is True when at least
        ' one allocation uses it: two allocations give True, none give False. Deleted reasons and
        ' empty labels are excluded, and rows are sorted by label.
        requete = "  SELECT ELRETRA_SubventionMotif.SubventionMotif_Id, SubventionMotif_Lib As Motif_Original, SubventionMotif_Lib, SubventionMotif_Supprime, "
        requete += "    (COUNT (ELRETRA_SubventionAttrib.SubventionAttrib_Id) > 0) AS Bloque "
        requete += " FROM ELRETRA_SubventionMotif "
        requete += "    LEFT JOIN ELRETRA_SubventionAttrib ON ELRETRA_SubventionAttrib.SubventionMotif_Id = ELRETRA_SubventionMotif.SubventionMotif_Id "
        requete += " WHERE SubventionMotif_Supprime = False "
        requete += "   AND SubventionMotif_Lib <> '' "
        requete += " GROUP BY ELRETRA_SubventionMotif.SubventionMotif_Id, SubventionMotif_Lib, SubventionMotif_Supprime "
        requete += " ORDER BY SubventionMotif_Lib"

        grdSubventionMotif.BeginUpdate()
        grdSubventionMotif.RempliGrid(requete, True, False, False, False)

        ModifGridSubventionMotif()

        grdSubventionMotif.EndUpdate()

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub ModifGridSubventionMotif()
        Dim bd As UltraGridBand

        bd = grdSubventionMotif.Bands(0)
        For Each ug As UltraGridColumn In bd.Columns
            ug.Header.Caption = rmLibelle.GetString(Me.Name & "." & ug.Key)
        Next

        bd.Columns("SubventionMotif_Id").Hidden = True
        bd.Columns("Motif_Original").Hidden = True
        bd.Columns("SubventionMotif_Supprime").Hidden = True
        bd.Columns("Bloque").Hidden = True

        ' Labels are limited to 40 characters in the grid.
        bd.Columns("SubventionMotif_Lib").MaxLength = 40

        bd.Columns("SubventionMotif_Lib").Width = 300

        grdSubventionMotif.AutoFitStyle = AutoFitStyle.ResizeAllColumns

        ' Reasons already used by allocations are shown in bold.
        For Each ugr As UltraGridRow In grdSubventionMotif.Rows
            If CBool(ugr.Cells("Bloque").Value) = True Then
                ugr.Appearance.FontData.Bold = DefaultableBoolean.True
            Else
                ugr.Appearance.FontData.Bold = DefaultableBoolean.False
            End If
        Next

        grdSubventionMotif.UpdateData()
    End Sub
#End Region

    ''' <summary>
    ''' Each label must be non-empty after trimming, and labels must be unique ignoring case and
    ''' surrounding spaces. For example, " Aide" on row 0 and "aide" on row 2 are duplicates, and
    ''' focus moves to row 2, the later one. The first problem found stops the check.
    ''' </summary>
    Private Function IsSaisieValideSubventionMotif() As Boolean
        Dim i, j As Integer
        Dim ligneActuelle As UltraGridRow
        Dim Libelle As String

        i = 0
        j = 0

        ' Vérification des champs obligatoires
        For i = 0 To grdSubventionMotif.Rows.Count - 1
            ligneActuelle = grdSubventionMotif.Rows(i)
            If ligneActuelle.Cells("SubventionMotif_Lib").Text.Trim = "" Then
                grdSubventionMotif.CellFocus(ligneActuelle.Cells("SubventionMotif_Lib"), "Un libellé de motif doit être saisi")
                Return False
            End If

            Libelle = ligneActuelle.Cells("SubventionMotif_Lib").Text.Trim

            ' Vérification des doublons. On compare uniquement avec les lignes suivant l'index
            ' de la ligne sur laquelle on itère, puisqu'on a déjà vérifié les lignes précédentes.
            For j = i + 1 To grdSubventionMotif.Rows.Count - 1
                If grdSubventionMotif.Rows(j).Cells("SubventionMotif_Lib").Text.Trim.ToUpper = Libelle.ToUpper Then
                    msgBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSubventionMotifExiste"), _
                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    grdSubventionMotif.CellFocus(j, "SubventionMotif_Lib")

                    Return False
                End If
            Next
        Next

        Return True
    End Function

    ''' <summary>
    ''' Works on the last grid row, taken as the newly added reason. The id returned for its trimmed
    ''' label selects the action: 0 does nothing and returns False, -1 inserts a new reason, and any
    ''' other value clears the deleted flag of that reason. After an insert or a revival the grid is
    ''' reloaded and True is returned; a database error returns False.
    ''' </summary>
    Private Function InsertSubventionMotif() As Boolean
        Dim LigneActuelle As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim requete As String
        Dim Ok As Boolean
        Dim Motif_Id As Object

        ' Initialisation
        Ok = False

        LigneActuelle = grdSubventionMotif.Rows(grdSubventionMotif.Rows.Count - 1)

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)

        ' Vérification pour savoir si il existe un motif supprimé portant le meme nom
        Motif_Id = GetIdSubventionMotif(LigneActuelle.Cells("SubventionMotif_Lib").Text.Trim)
        If Motif_Id = 0 Then
            ' Faire rien
        Else
            If Motif_Id = -1 Then
                ' Insertion dans la table
                requete = " INSERT INTO ELRETRA_SubventionMotif ("
                requete += "SubventionMotif_Id, "
                requete += "SubventionMotif_Lib, "
                requete += "SubventionMotif_Supprime "
                requete += ") "
                requete += "VALUES ("
                ' The key is produced in the database by NextId for this table, so the form never
                ' computes it.
                requete += "NextId('ELRETRA_SubventionMotif'), "
                requete += ToTxtBDD(LigneActuelle.Cells("SubventionMotif_Lib").Text.Trim) & ", "
                requete += "False) "

                If Not BDD.ExecuteInsert(requete) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If
            Else
                requete = "  UPDATE ELRETRA_SubventionMotif"
                requete += " SET "
                requete += "   SubventionMotif_Supprime = False "
                requete += " WHERE SubventionMotif_Id = " & Motif_Id

                If Not BDD.ExecuteUpdate(requete) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If
            End If

            SelectListeSubventionMotif()

            Ok = True
        End If

Fin:
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
        Return Ok

    End Function

#End Region
End Class
