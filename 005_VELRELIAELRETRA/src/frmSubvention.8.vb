' Saves the income-variation bracket grid for the period held in iPeriodeTranche, deletes one
' bracket, and loads the scale grid for a period. UpdateSubventionVarTranche opens the database
' and starts a transaction. It walks every grid row, updates or inserts each changed row keyed by
' SubventionVar_Id, label and period, and rebuilds that bracket's regime links through
' AssocierQualitesDeCetteTranche. It then deletes the period's brackets whose key pair is no
' longer in the grid, commits, closes and reloads. DeleteSubventionVarTranche and
' UpdateSubventionVarTranche leave through the Fin label, which restores the standard cursor.
Imports System.Resources
Imports VELRELIA.Affichage
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.Environnement.BDD
Imports VELRELIA.Forms
Imports VELRELIA.[Global]

Partial Public Class frmSubvention
    Inherits FormTS

#Region "Subventions - Variations de revenus en plus ou en moins - Tranches"

    ''' <summary>
    ''' Returns True only when every database step succeeded and the list was reloaded. Any failure
    ''' shows the database error, jumps to Fin and leaves the default False as the result.
    ''' </summary>
    Private Function UpdateSubventionVarTranche() As Boolean
        Dim str As String = ""
        Dim drRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim i As Integer = 0
        Dim bError As Boolean = False
        Dim dsResult As DataSet
        ' Collects one tuple for every grid row, changed or not, so the final DELETE keeps every
        ' bracket still shown in the grid.
        Dim strNotInList As String

        '-> Curseur
        Cursor.Current = Curseur(Affichage.Curseurs.Blocage)

        '-> Ouverture de la base de données
        If Not BDD.Open() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        '-> Lance la transaction
        If Not BDD.BeginTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If


        '-> Initialisation du critère de suppression des codes de tranches non présent
        strNotInList = ""

        '------------------------------------------------------------------------------------------------
        '-> Parcours des lignes de la grille pour traiter les tranches
        '------------------------------------------------------------------------------------------------
        For i = 0 To grdSubventionVarTranche.Rows.Count - 1

            '-> Récupère la ligne
            drRow = grdSubventionVarTranche.Rows(i)

            '-> Incrémente le critère de suppression des tranches non présentes
            If strNotInList.Length > 0 Then strNotInList &= ","
            ' Each row adds "(SubventionVar_Id,label)", with the label passed through
            ' Convert.ToTxtBDD. Two rows with ids 3 and 5 give "(3,x),(5,y)", where x and y are
            ' the converted labels.
            strNotInList &= "(" & drRow.Cells("SubventionVar_Id").Value & "," & Convert.ToTxtBDD(drRow.Cells("SubventionVarTranche_Lib").Text) & ")"

            '-> Si la ligne a été modifiée
            If drRow.DataChanged Then

                '-> Renseigne la variable
                Dim SubventionVar_Id As Integer = drRow.Cells("SubventionVar_Id").Value
                ' Holds the grid's id. It is used as is when the row already exists and is
                ' replaced by a new key when the row is inserted; either way it is what the regime
                ' links are attached to.
                Dim SubventionVarTranche_Id As String = drRow.Cells("SubventionVarTranche_Id").Value
                Dim SubventionVarTranche_Lib As String = drRow.Cells("SubventionVarTranche_Lib").Text

                '-> Déclaration du Dataset 
                dsResult = New DataSet()

                '-> Vérification de présence du Code de tranches et de sa période
                str = "  SELECT Count(SubventionVarTranche_Id)"
                ' Existence is tested on SubventionVar_Id, label and period rather than on
                ' SubventionVarTranche_Id, so the same natural key drives the UPDATE's WHERE
                ' clause and the NOT IN delete after the loop.
                str &= " FROM ELRETRA_SubventionVarTranche"
                str &= " WHERE SubventionVar_Id = " & SubventionVar_Id
                str &= "   AND SubventionVarTranche_Lib = " & Convert.ToTxtBDD(SubventionVarTranche_Lib)
                str &= "   AND Periode_Id = " & iPeriodeTranche
                If Not BDD.ExecuteSelect(str, "SubventionVarTranche", dsResult) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If

                '-> Si Trouvé dans la Table de liaison, 
                If dsResult.Tables("SubventionVarTranche").Rows(0).Item(0) > 0 Then

                    '-> Puis Mise à jour du Montant
                    str = "  UPDATE ELRETRA_SubventionVarTranche"
                    ' Overwrites every amount column of the matched bracket with the row's current
                    ' values, including the base and the scale id.
                    str &= " SET"
                    str &= "   SubventionVarTranche_Base_Sur_Jour = " & drRow.Cells("SubventionVarTranche_Base_Sur_Jour").Value
                    str &= ",  Bareme_Id = " & Convert.SiDbNull(drRow.Cells("Bareme_Id").Value, Convert.RetourDbNull.Chaine0)
                    str &= ",  SubventionVarTranche_Mnt = " & Convert.AmountToInteger(drRow.Cells("SubventionVarTranche_Mnt").Value)
                    ' The four RP amounts are optional: a DBNull cell writes SQL Null, and any
                    ' other value goes through Convert.AmountToInteger like the main amount.
                    str &= ",  SubventionVarTranche_Mnt_RP20 = " & IIf(IsDBNull(drRow.Cells("SubventionVarTranche_Mnt_RP20").Value), "Null", Convert.AmountToInteger(drRow.Cells("SubventionVarTranche_Mnt_RP20").Value))
                    str &= ",  SubventionVarTranche_Mnt_RP30 = " & IIf(IsDBNull(drRow.Cells("SubventionVarTranche_Mnt_RP30").Value), "Null", Convert.AmountToInteger(drRow.Cells("SubventionVarTranche_Mnt_RP30").Value))
                    str &= ",  SubventionVarTranche_Mnt_RP40 = " & IIf(IsDBNull(drRow.Cells("SubventionVarTranche_Mnt_RP40").Value), "Null", Convert.AmountToInteger(drRow.Cells("SubventionVarTranche_Mnt_RP40").Value))
                    str &= ",  SubventionVarTranche_Mnt_RP100 = " & IIf(IsDBNull(drRow.Cells("SubventionVarTranche_Mnt_RP100").Value), "Null", Convert.AmountToInteger(drRow.Cells("SubventionVarTranche_Mnt_RP100").Value))
                    str &= " WHERE SubventionVar_Id = " & SubventionVar_Id
                    str &= "   AND SubventionVarTranche_Lib = " & Convert.ToTxtBDD(SubventionVarTranche_Lib)
                    str &= "   AND Periode_Id = " & iPeriodeTranche
                    If Not BDD.ExecuteUpdate(str, False) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Fin
                    End If


                Else

                    '-> Récupère le prochain identifiant de tranche
                    dsResult = New DataSet
                    ' The new key comes from the NextId function run as a SELECT; the first cell
                    ' of the first returned table is the value.
                    If Not BDD.ExecuteStoredProcedure("SELECT NextId('ELRETRA_SubventionVarTranche')", dsResult, False) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Fin
                    End If
                    ' Replacing the grid's id here makes the INSERT and the regime links below use
                    ' the freshly reserved key.
                    SubventionVarTranche_Id = dsResult.Tables(0).Rows(0)(0)

                    '-> Sinon, Insertion d'un Nouveau Montant
                    str = " INSERT INTO ELRETRA_SubventionVarTranche ("
                    ' The column order of this list must match the order of the VALUES list built
                    ' below, one value per column.
                    str &= "SubventionVarTranche_Id, "
                    str &= "SubventionVarTranche_Lib, "
                    str &= "SubventionVar_Id, "
                    str &= "SubventionVarTranche_Base_Sur_Jour, "
                    str &= "Periode_Id, "
                    str &= "Bareme_Id, "
                    str &= "SubventionVarTranche_Mnt, "
                    str &= "SubventionVarTranche_Mnt_RP20, "
                    str &= "SubventionVarTranche_Mnt_RP30, "
                    str &= "SubventionVarTranche_Mnt_RP40, "
                    str &= "SubventionVarTranche_Mnt_RP100 "
                    str &= ") "
                    str &= "VALUES ("
                    str &= SubventionVarTranche_Id & ", "
                    str &= Convert.ToTxtBDD(SubventionVarTranche_Lib) & ", "
                    str &= SubventionVar_Id & ", "
                    str &= drRow.Cells("SubventionVarTranche_Base_Sur_Jour").Value & ", "
                    ' Stores the bracket under the same period used for the existence test, the
                    ' final delete and the reload.
                    str &= iPeriodeTranche & ", "
                    str &= Convert.SiDbNull(drRow.Cells("Bareme_Id").Value, Convert.RetourDbNull.Chaine0) & ", "
                    str &= Convert.AmountToInteger(drRow.Cells("SubventionVarTranche_Mnt").Value) & ", "
                    str &= IIf(IsDBNull(drRow.Cells("SubventionVarTranche_Mnt_RP20").Value), "Null", Convert.AmountToInteger(drRow.Cells("SubventionVarTranche_Mnt_RP20").Value)) & ", "
                    str &= IIf(IsDBNull(drRow.Cells("SubventionVarTranche_Mnt_RP30").Value), "Null", Convert.AmountToInteger(drRow.Cells("SubventionVarTranche_Mnt_RP30").Value)) & ", "
                    str &= IIf(IsDBNull(drRow.Cells("SubventionVarTranche_Mnt_RP40").Value), "Null", Convert.AmountToInteger(drRow.Cells("SubventionVarTranche_Mnt_RP40").Value)) & ", "
                    str &= IIf(IsDBNull(drRow.Cells("SubventionVarTranche_Mnt_RP100").Value), "Null", Convert.AmountToInteger(drRow.Cells("SubventionVarTranche_Mnt_RP100").Value)) & ") "
                    If Not BDD.ExecuteInsert(str, False) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Fin
                    End If
                End If

                '-> Mise à jour de la liaison Qualités de cette tranche
                Dim Regime_Ids As String = ""
                ' Reading the Regime_Ids cell is guarded. Any exception, like a DBNull value,
                ' leaves an empty list, so the link step then only removes the bracket's existing
                ' links.
                Try
                    If Not IsDBNull(drRow.Cells("Regime_Ids").Value) Then
                        Regime_Ids = drRow.Cells("Regime_Ids").Value
                    End If
                Catch ex As Exception
                    Regime_Ids = ""
                End Try

                ' Runs for every changed row, updated or inserted, inside the same open
                ' transaction. It returns False without a message when an id fails to parse, so
                ' the save then stops with only the cursor reset.
                If Not AssocierQualitesDeCetteTranche(SubventionVarTranche_Id, Regime_Ids) Then
                    GoTo Fin
                End If


            End If   'Fin du Traitement de la grille

        Next

        '------------------------------------------------------------------------------------------------
        '-> Suppression des codes de tranches Non Présent 
        '------------------------------------------------------------------------------------------------
        str = "  DELETE"
        ' Runs after the loop. With rows present, it removes brackets of the period whose
        ' (SubventionVar_Id,label) pair is absent from strNotInList. With an empty grid, the WHERE
        ' keeps only the period filter, so every bracket of that period is deleted.
        str &= " FROM ELRETRA_SubventionVarTranche"
        str &= " WHERE Periode_Id = " & iPeriodeTranche
        If strNotInList.Length > 0 Then str &= " AND (SubventionVar_Id,SubventionVarTranche_Lib) NOT IN (" & strNotInList & ")"
        If Not BDD.ExecuteDelete(str, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        '-> Valide les actions en BDD
        If Not BDD.CommitTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        '-> Ferme la BDD
        If Not BDD.Close Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If


        '-> Rechargement de la liste des tranches
        If Not bError Then
            ' Reloads with the same period so the grid shows the new ids assigned to inserted rows
            ' and clears the changed flags.
            SelectListeSubventionVarTranche(iPeriodeTranche)
            UpdateSubventionVarTranche = True
        End If

' Reached both on success and after any failure; it only puts the standard cursor back.
Fin:
        '-> Curseur
        Cursor.Current = Curseur(Affichage.Curseurs.Standard)

    End Function

    ''' <summary>
    ''' Asks for confirmation first; answering No jumps straight to Fin. It needs at least one
    ''' selected row, and only the first selected row is deleted.
    ''' </summary>
    Private Sub DeleteSubventionVarTranche()

        '-> Message de suppression
        If msgBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSupprSubventionVarTranche"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then GoTo Fin

        '-> Curseur
        Cursor.Current = Curseur(Affichage.Curseurs.Blocage)

        '-> Ouverture de la base de données
        If Not BDD.Open() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        '-> Lance la transaction
        If Not BDD.BeginTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        '-> Suppression du lien avec les régimes
        Dim str As String = "  DELETE"
        ' Link rows are removed before the bracket row so no link is left pointing at a removed
        ' bracket id. Both deletes share one transaction.
        str &= " FROM ELRETRA_SubventionVarTranche_Regime"
        str &= " WHERE SubventionVarTranche_Id = " & grdSubventionVarTranche.Selected.Rows(0).Cells("SubventionVarTranche_Id").Value
        If Not BDD.ExecuteDelete(str, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        '-> Suppression de la base
        str = "  DELETE"
        str &= " FROM ELRETRA_SubventionVarTranche"
        str &= " WHERE SubventionVarTranche_Id = " & grdSubventionVarTranche.Selected.Rows(0).Cells("SubventionVarTranche_Id").Value
        If Not BDD.ExecuteDelete(str, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        '-> Valide les actions en BDD
        If Not BDD.CommitTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        '-> Ferme la BDD
        If Not BDD.Close Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        '-> Rechargement de la liste 
        grdSubventionVarTranche.ActiveRowSave()
        ' The reload is wrapped between the grid's ActiveRowSave and ActiveRowRestaure calls
        ' around the list refresh for the same period.
        SelectListeSubventionVarTranche(iPeriodeTranche)
        grdSubventionVarTranche.ActiveRowRestaure()

Fin:
        '-> Curseur
        Cursor.Current = Curseur(Affichage.Curseurs.Standard)

    End Sub

    ''' <summary>
    ''' Replaces the bracket's regime links. It deletes all existing link rows, then inserts one row
    ''' per comma-separated id. With "12, 7", Split gives "12" and " 7", trimming and parsing give
    ''' 12 and 7, and two INSERTs run. Nothing or a blank string performs only the delete. It uses
    ''' the caller's open connection and transaction.
    ''' </summary>
    Private Function AssocierQualitesDeCetteTranche(ByVal SubventionVarTranche_Id As String, ByVal Regime_Ids As String) As Boolean

        '-> Suppression du lien avec les qualités
        Dim str As String = "  DELETE "
        str &= " FROM ELRETRA_SubventionVarTranche_Regime "
        str &= " WHERE SubventionVarTranche_Id = " & SubventionVarTranche_Id
        If Not BDD.ExecuteDelete(str, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '-> Insertion du lien avec les qualités
        If Not Regime_Ids Is Nothing AndAlso Regime_Ids.Trim.Length > 0 Then
            For Each Regime_Id As String In Regime_Ids.Split(",")
                Dim lRegime_Id As Long
                ' An entry that is not a whole number stops the loop and returns False with no
                ' message. With "12,,7" the empty middle entry fails after 12 was already
                ' inserted, and the earlier delete and that insert remain in the caller's
                ' transaction.
                If Not Long.TryParse(Regime_Id.Trim, lRegime_Id) Then
                    Return False
                End If
                str = " INSERT INTO ELRETRA_SubventionVarTranche_Regime ("
                str &= "SubventionVarTranche_Id, "
                str &= "Regime_Id "
                str &= ") "
                str &= "VALUES ("
                str &= SubventionVarTranche_Id & ", "
                ' Formatting with the invariant culture keeps the SQL literal independent of the
                ' user's regional settings.
                str &= lRegime_Id.ToString(System.Globalization.CultureInfo.InvariantCulture) & ") "
                If Not BDD.ExecuteInsert(str, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Next
        End If

        Return True

    End Function

#End Region

#Region "Subventions - Montants Forfaitaires - Barèmes"
    ''' <summary>
    ''' Loads every scale once for the given period. Scales with a row for that period show their
    ''' ceilings, and the rest show null ceilings, so scales not yet set for the period still appear
    ''' in the grid.
    ''' </summary>
    Private Sub SelectBareme(ByVal iPeriode As Integer)

        '-> Curseur
        Cursor.Current = Curseur(Affichage.Curseurs.Blocage)

        Dim str As String = "  SELECT TSC_Bareme.Bareme_Id, "
        str &= "   Bareme_Lib, "
        ' The cast to FLOAT8 before dividing by 100 keeps the division in floating point. A stored
        ' 123456 is shown as 1234.56.
        str &= "   FLOAT8(ELRETRA_BaremePeriode.Bareme_Plafond_1_Enfant)  / 100 AS Bareme_Plafond_1_Enfant, "
        str &= "   FLOAT8(ELRETRA_BaremePeriode.Bareme_Plafond_2_Enfants) / 100 AS Bareme_Plafond_2_Enfants, "
        str &= "   FLOAT8(ELRETRA_BaremePeriode.Bareme_Plafond_3_Enfants) / 100 AS Bareme_Plafond_3_Enfants, "
        str &= "   FLOAT8(ELRETRA_BaremePeriode.Bareme_Plafond_4_Enfants) / 100 AS Bareme_Plafond_4_Enfants, "
        str &= "   FLOAT8(ELRETRA_BaremePeriode.Bareme_Plafond_5_Enfants) / 100 AS Bareme_Plafond_5_Enfants, "
        str &= "   FLOAT8(ELRETRA_BaremePeriode.Bareme_Plafond_Enfant_Supplementaire) / 100 AS Bareme_Plafond_Enfant_Supplementaire "
        str &= " FROM TSC_Bareme "
        str &= "   INNER JOIN ELRETRA_BaremePeriode ON TSC_Bareme.Bareme_Id = ELRETRA_BaremePeriode.Bareme_Id "
        str &= " WHERE Periode_Id = " & iPeriode
        str &= " UNION "
        ' The second branch returns the same column list with nulls, since both sides of a UNION
        ' must have matching columns.
        str &= " SELECT TSC_Bareme.Bareme_Id, "
        str &= "   Bareme_Lib, "
        str &= "   null AS Bareme_Plafond_1_Enfant, "
        str &= "   null AS Bareme_Plafond_2_Enfants, "
        str &= "   null AS Bareme_Plafond_3_Enfants, "
        str &= "   null AS Bareme_Plafond_4_Enfants, "
        str &= "   null AS Bareme_Plafond_5_Enfants, "
        str &= "   null AS Bareme_Plafond_Enfant_Supplementaire "
        str &= " FROM TSC_Bareme "
        ' The NOT IN subquery excludes scales already returned by the first branch, so no scale
        ' appears twice.
        str &= " WHERE Bareme_Id NOT IN (SELECT Bareme_Id FROM ELRETRA_BaremePeriode WHERE Periode_Id = " & iPeriode & ") "
        ' This ORDER BY sorts the whole UNION result by label, then by the first two ceilings.
        str &= " ORDER BY Bareme_Lib, Bareme_Plafond_1_Enfant, Bareme_Plafond_2_Enfants "

        ' BeginUpdate and EndUpdate bracket the fill by RempliGrid and the layout pass by
        ' ModifGridBareme, so the grid is redrawn once after both.
        grdBareme.BeginUpdate()
        grdBareme.RempliGrid(str, True, False, False, False)
        ModifGridBareme()
        grdBareme.EndUpdate()

        '-> Curseur standard
        Cursor.Current = Curseur(Affichage.Curseurs.Standard)

    End Sub
#End Region

End Class
