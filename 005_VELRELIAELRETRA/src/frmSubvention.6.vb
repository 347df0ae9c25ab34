' Manages two lookup lists of the subsidy form and opens the tranche tab. The reason list is in
' grdSubventionMotif and the variable list is in grdSubventionVar. Each write routine follows the
' same sequence: set the wait cursor, call BDD.Open and then BeginTransaction, run SQL built from
' grid cells, then CommitTransaction and Close, and finally reload the grid through its Select
' routine. A failed BDD step shows BDD.ErrorMessage and jumps to the routine's exit label, which
' only resets the cursor. The Bloque column tells used rows from unused ones: it decides between a
' soft and a hard delete for reasons, and sets bold rows for variables.
Option Strict Off
Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Resources
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Config
Imports VELRELIA.DateTime
Imports VELRELIA.Environnement
Imports VELRELIA.Message
Imports VELRELIA.Graphisme

Partial Public Class frmSubvention
    Inherits FormTS

    '
    ' Met à jour les motifs de subvention
    '
    Private Function UpdateSubventionMotif() As Boolean
        ' Handles only rows whose DataChanged flag is set, in grid order. For each one,
        ' GetIdSubventionMotif looks up the trimmed label, and the result picks the path. With -1,
        ' the row's own record is renamed and reactivated. With 0, the whole save stops. With any
        ' other id, that existing record is reactivated and the row's own record may be retired.
        ' The Boolean result keeps its default False unless every step, including the reload,
        ' succeeds.
        Dim i As Integer
        Dim oSubventionMotif_Id As Object
        Dim strRequete As String
        Dim j As Integer = 0
        Dim fModifEnCours As Boolean = False

        strRequete = ""
        i = 0
        j = 0
        fModifEnCours = True
        ' Declared as Object, so the later comparisons with 0 and -1 are late-bound under Option
        ' Strict Off.
        oSubventionMotif_Id = -1

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)
        ' Dans le cas d'une modification
        If BDD.Open = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo SortieMotif
        End If

        If BDD.BeginTransaction(False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo SortieMotif
        End If


        For i = 0 To grdSubventionMotif.Rows.Count - 1 Step 1
            With grdSubventionMotif.Rows(i)
                If .DataChanged = True Then

                    ' The trimmed label, not the stored id, decides which record gets updated.
                    ' This is how a row renamed to an existing label is detected.
                    oSubventionMotif_Id = VELRELIA.Global.ELRETRA.GetIdSubventionMotif(.Cells("SubventionMotif_Lib").Text.Trim)

                    ' Si le motif a déjà été attribué à un élève
                    If oSubventionMotif_Id = 0 Then
                        ' Leaves before CommitTransaction, so no reload happens and the function
                        ' returns False, even if earlier rows were already written inside the
                        ' transaction.
                        GoTo SortieMotif
                    End If

                    ' Example: row with SubventionMotif_Id 7 is edited to "Transport" and the
                    ' lookup returns -1. The UPDATE sets that label and Supprime False on record
                    ' 7.
                    If oSubventionMotif_Id = -1 Then
                        strRequete = "  UPDATE ELRETRA_SubventionMotif"
                        strRequete += " SET"
                        strRequete += "  SubventionMotif_Lib = " & ToTxtBDD(.Cells("SubventionMotif_Lib").Text.Trim)
                        strRequete += ", SubventionMotif_Supprime = False "
                        strRequete &= " WHERE SubventionMotif_Id = " & .Cells("SubventionMotif_Id").Value

                        If Not BDD.ExecuteUpdate(strRequete, False) Then
                            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo SortieMotif
                        End If
                    Else
                        ' The label now matches another record, whose id came back from the
                        ' lookup. That record is reactivated instead of giving record 7 a
                        ' duplicate label.
                        strRequete = "  UPDATE ELRETRA_SubventionMotif"
                        strRequete += " SET "
                        strRequete += "   SubventionMotif_Supprime = False "
                        strRequete &= " WHERE SubventionMotif_Id = " & oSubventionMotif_Id
                        If Not BDD.ExecuteUpdate(strRequete, False) Then
                            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo SortieMotif
                        End If

                        ' The flag is reused here to mean "retire this row's own record". It is
                        ' reset to True for every changed row that reaches this branch.
                        fModifEnCours = True
                        ' rechercher s'il existe des doublons
                        For j = 0 To grdSubventionMotif.Rows.Count - 1 Step 1
                            ' Compares this row's untrimmed Motif_Original against every other
                            ' row's trimmed label, case-sensitively. A hit means the old label is
                            ' still shown elsewhere in the grid, so the flag drops to False and
                            ' the row's record is kept.
                            If i <> j Then
                                If String.Compare(.Cells("Motif_Original").Text, grdSubventionMotif.Rows(j).Cells("SubventionMotif_Lib").Text.Trim) = 0 Then
                                    fModifEnCours = False
                                    Exit For
                                End If
                            End If
                        Next

                        ' Mettre le motif a supprime car il existe déjà
                        If fModifEnCours = True Then
                            ' Retires the row's own record, using the SubventionMotif_Id cell
                            ' rather than the looked-up id, so only the duplicate loses out.
                            ' Example: row 2 (id 4, originally "Bourse") is renamed to an existing
                            ' label with id 5. Record 5 is reactivated, and record 4 gets Supprime
                            ' True unless another row still reads "Bourse".
                            strRequete = "  UPDATE ELRETRA_SubventionMotif"
                            strRequete += " SET "
                            strRequete += "   SubventionMotif_Supprime = True "
                            strRequete &= " WHERE SubventionMotif_Id = " & .Cells("SubventionMotif_Id").Value

                            If Not BDD.ExecuteUpdate(strRequete, False) Then
                                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                GoTo SortieMotif
                            End If
                        End If

                    End If
                End If
            End With
        Next

        ' Commit runs once, after every changed row has been processed, so all row updates of one
        ' save belong to the same transaction.
        If BDD.CommitTransaction(False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo SortieMotif
        End If

        If BDD.Close = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo SortieMotif
        End If

        ' Recharge de la grille
        SelectListeSubventionMotif()

        ' Set only after the reload, so True means the database and the grid both reflect the
        ' save.
        UpdateSubventionMotif = True

SortieMotif:
        ' Every path, success or error, ends here, so the wait cursor set earlier is always
        ' replaced.
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Encours)
    End Function

    ''' <summary>
    ''' Acts only on the first selected row, so a row must be selected before the call. The Bloque
    ''' cell of that row chooses between flagging the record as deleted and removing it.
    ''' </summary>
    Private Sub DeleteSubventionMotif()
        Dim strRequete As String

        ' Answering No jumps to Sortie before the wait cursor is set. Resetting the cursor there
        ' is harmless.
        If msgBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSupprSubventionMotif"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.No Then GoTo Sortie

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)
        If BDD.Open = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If


        If BDD.BeginTransaction(False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If

        ' S'il existe déjà des subventions avec ce motif 
        If CType(grdSubventionMotif.Selected.Rows(0).Cells("Bloque").Value, Boolean) Then
            ' Soft delete: the record and its id stay in the table, only SubventionMotif_Supprime
            ' changes.
            strRequete = "  UPDATE ELRETRA_SubventionMotif"
            strRequete += " SET "
            strRequete += "  SubventionMotif_Supprime = True "
            strRequete &= " WHERE SubventionMotif_Id = " & grdSubventionMotif.Selected.Rows(0).Cells("SubventionMotif_Id").Value

            If BDD.ExecuteUpdate(strRequete, False) = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Sortie
            End If
        Else
            ' Hard delete, reached only when Bloque is False.
            strRequete = "  DELETE"
            strRequete += " FROM ELRETRA_SubventionMotif"
            strRequete &= " WHERE SubventionMotif_Id = " & grdSubventionMotif.Selected.Rows(0).Cells("SubventionMotif_Id").Value

            If BDD.ExecuteUpdate(strRequete, False) = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Sortie
            End If
        End If

        If BDD.CommitTransaction(False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If

        If BDD.Close = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If

        ' The active row is saved before the reload and restored after it, because the reload
        ' rebuilds every row. Swapping this order would lose the user's position.
        grdSubventionMotif.ActiveRowSave()

        ' Recharge de la grille
        SelectListeSubventionMotif()

        grdSubventionMotif.ActiveRowRestaure()

Sortie:
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Encours)

    End Sub

    ' Charge le contenu d'un TabPage à la première sélection
    Private Sub ChargeTabPageSubventionVar()

        ' Définit les autorisations d'accès aux boutons 
        BoutonsSubventionVar.AccesBoutons(Droit.ELRETRA)

        ' Sélectionne la liste des subventions
        SelectListeSubventionVar()

    End Sub

    ''' <summary>
    ''' Reloads the variable grid. The LEFT JOIN keeps variables with no subvention: their COUNT is
    ''' 0, so Bloque is False. Example: a variable used by two subventions gets COUNT 2, so Bloque
    ''' is True. Every non-aggregated column appears in GROUP BY, as the grouped count requires.
    ''' </summary>
    Private Sub SelectListeSubventionVar()
        Dim strRequete As String

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)
        strRequete = "  SELECT ELRETRA_SubventionVar.SubventionVar_Id, SubventionVar_Lib, SubventionVar_Departements, SubventionVar_SansExcedent, "
        strRequete &= "    (COUNT (ELRETRA_Subvention.Subvention_Id) > 0) AS Bloque "
        strRequete &= " FROM ELRETRA_SubventionVar "
        strRequete &= "    LEFT JOIN ELRETRA_Subvention ON ELRETRA_Subvention.SubventionVar_Id = ELRETRA_SubventionVar.SubventionVar_Id "
        strRequete &= " GROUP BY ELRETRA_SubventionVar.SubventionVar_Id, SubventionVar_Lib, SubventionVar_Departements, SubventionVar_SansExcedent "
        strRequete &= " ORDER BY SubventionVar_Lib"

        ' BeginUpdate and EndUpdate bracket both the fill and the formatting, so the grid repaints
        ' once.
        grdSubventionVar.BeginUpdate()

        grdSubventionVar.RempliGrid(strRequete, True, False, False, False)

        ' Must run after RempliGrid, because it reaches columns by the keys the query produced
        ' (SubventionVar_Id, Bloque and so on).
        ModifGridSubventionVar()

        grdSubventionVar.EndUpdate()

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Encours)
    End Sub

    ''' <summary>
    ''' Applies captions, widths, tooltips and bold styling after each reload. Any column key used
    ''' here must exist in the SELECT of SelectListeSubventionVar.
    ''' </summary>
    Private Sub ModifGridSubventionVar()
        Dim MaBande As UltraGridBand
        Dim MaColonne As UltraGridColumn
        Dim strToolTipDpt As String
        Dim strToolTipSansExc As String

        With grdSubventionVar
            MaBande = .Bands(0)

            ' Modifie les libellés des colonnes
            For Each MaColonne In MaBande.Columns
                ' Captions come from resources keyed by the form's Name plus the column key, e.g.
                ' the form name followed by ".SubventionVar_Lib".
                MaColonne.Header.Caption = rmLibelle.GetString(Me.Name & "." & MaColonne.Key)
            Next

            ' Masque la première colonne car elle ne sert qu'au filtre 
            MaBande.Columns("SubventionVar_Id").Hidden = True


            ' Hidden from the user but still read below to pick bold rows, and by
            ' DeleteSubventionMotif-style logic through its value.
            MaBande.Columns("Bloque").Hidden = True

            ' Caps what the user can type in the label cell at 50 characters.
            MaBande.Columns("SubventionVar_Lib").MaxLength = 50
            MaBande.Columns("SubventionVar_Lib").Width = 190

            MaBande.Columns("SubventionVar_Departements").Width = 250

            MaBande.Columns("SubventionVar_SansExcedent").Width = 60

            strToolTipDpt = "En renseignant des départements ici, seuls les élèves dont" & vbCrLf & _
                "le code postal du responsable 1 fait partie des départements" & vbCrLf & _
                "listés auront le droit de recevoir cette aide."
            strToolTipSansExc = "En cochant cette case, le montant maximum de l'aide" & vbCrLf & _
                "attribuée à un élève est égal à : Forfait - RO - RP."

            ' Header tooltips explain the two columns. The same texts are copied onto every cell
            ' below.
            MaBande.Columns("SubventionVar_Departements").Header.ToolTipText = strToolTipDpt
            MaBande.Columns("SubventionVar_SansExcedent").Header.ToolTipText = strToolTipSansExc
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn


            Dim MyRow As UltraGridRow


            ' Walks every loaded row: cells get the tooltips, and rows whose Bloque is True are
            ' shown in bold, others explicitly not bold.
            For Each MyRow In .Rows
                MyRow.Cells("SubventionVar_Departements").ToolTipText = strToolTipDpt
                MyRow.Cells("SubventionVar_SansExcedent").ToolTipText = strToolTipSansExc
                If CType(MyRow.Cells("Bloque").Value, Boolean) Then
                    MyRow.Appearance.FontData.Bold = DefaultableBoolean.True
                Else
                    MyRow.Appearance.FontData.Bold = DefaultableBoolean.False
                End If
            Next

            ' Commits pending grid changes to its data source once formatting is done.
            .UpdateData()
        End With
    End Sub

    ' Vérifie la validité des données des contrôles
    Private Function IsSaisieValideSubventionVar() As Boolean
        ' Returns False at the first problem, after moving focus to the offending cell. A label is
        ' checked for being non-empty, then compared against later rows, ignoring case.
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim strLibelle As String

        For i = 0 To grdSubventionVar.Rows.Count - 1
            With grdSubventionVar.Rows(i)
                ' Vérifie que les données obligatoires sont présentes (Libellé)
                If .Cells("SubventionVar_Lib").Text = "" Then
                    grdSubventionVar.CellFocus(.Cells("SubventionVar_Lib"), "Un libellé doit être saisi")
                    Return False
                End If

                strLibelle = .Cells("SubventionVar_Lib").Text

                ' j starts at i, so each pair of rows is compared once. Example: labels "Aide",
                ' "x", "AIDE" give a match at i=0, j=2, and focus goes to row 2.
                For j = i To grdSubventionVar.Rows.Count - 1
                    ' The Index test skips comparing a row with itself when j equals i.
                    If .Index <> grdSubventionVar.Rows(j).Index AndAlso grdSubventionVar.Rows(j).Cells("SubventionVar_Lib").Text.ToUpper = strLibelle.ToUpper Then
                        msgBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSubventionVarExiste"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        grdSubventionVar.CellFocus(j, "SubventionVar_Lib")
                        Return False
                    End If
                Next
            End With
        Next

        Return True

    End Function

    ' Insère une variable de subvention
    Private Function InsertSubventionVar() As Boolean
        Dim strRequete As String
        ' The last grid row is taken as the new line being entered, so the grid must hold at least
        ' one row. With zero rows, Rows(-1) is requested.
        Dim elretraLigneVide As UltraGridRow = grdSubventionVar.Rows(grdSubventionVar.Rows.Count - 1)

        ' Stays False unless the insert and the reload both finish.
        InsertSubventionVar = False

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)
        strRequete = " INSERT INTO ELRETRA_SubventionVar ("
        strRequete += "SubventionVar_Id, "
        strRequete += "SubventionVar_Lib, "
        strRequete += "SubventionVar_Departements, "
        strRequete += "SubventionVar_SansExcedent "
        strRequete += ") "
        strRequete += "VALUES ("
        ' The id is generated inside the SQL by NextId, not read from the grid.
        strRequete += "NextId('ELRETRA_SubventionVar'), "
        strRequete &= ToTxtBDD(elretraLigneVide.Cells("SubventionVar_Lib").Value) & ", "
        ' ToString comes before Trim, so the department list is stored without surrounding spaces.
        strRequete &= ToTxtBDD(elretraLigneVide.Cells("SubventionVar_Departements").Value.ToString.Trim) & ", "
        ' The checkbox value is concatenated as-is, so its string form must be one the database
        ' accepts as a Boolean.
        strRequete &= elretraLigneVide.Cells("SubventionVar_SansExcedent").Value & ") "

        If BDD.ExecuteInsert(strRequete) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If

        ' Recharge de la grille
        SelectListeSubventionVar()

        InsertSubventionVar = True

Sortie:
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Encours)
    End Function

    ' Met à jour les variables de subvention
    Private Function UpdateSubventionVar() As Boolean
        ' Writes one UPDATE per row whose DataChanged flag is set, all inside one transaction,
        ' then reloads. Returns True only when commit, close and reload are all reached.
        Dim strRequete As String = ""
        Dim i As Integer = 0

        UpdateSubventionVar = False

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)
        If BDD.Open = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If

        If Not BDD.BeginTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If

        For i = 0 To grdSubventionVar.Rows.Count - 1
            With grdSubventionVar.Rows(i)
                If .DataChanged Then
                    strRequete = "  UPDATE ELRETRA_SubventionVar"
                    strRequete += " SET"

                    ' The id is written back with its own value. The WHERE clause uses the same
                    ' id, so the key never changes.
                    strRequete &= " SubventionVar_Id = " & .Cells("SubventionVar_Id").Value

                    strRequete &= ",SubventionVar_Lib = " & ToTxtBDD(.Cells("SubventionVar_Lib").Value)
                    ' Departments are trimmed here as in InsertSubventionVar, so both paths store
                    ' the same form.
                    strRequete += ",SubventionVar_Departements = " & ToTxtBDD(.Cells("SubventionVar_Departements").Value.ToString.Trim)
                    strRequete &= ",SubventionVar_SansExcedent = " & .Cells("SubventionVar_SansExcedent").Value

                    strRequete &= " WHERE SubventionVar_Id = " & .Cells("SubventionVar_Id").Value

                    If Not BDD.ExecuteUpdate(strRequete, False) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Sortie
                    End If
                End If
            End With
        Next

        If BDD.CommitTransaction(False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If

        If BDD.Close = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If

        ' Recharge de la grille
        SelectListeSubventionVar()

        UpdateSubventionVar = True

Sortie:
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Encours)
    End Function

    ' Supprime une variable de subvention
    Private Sub DeleteSubventionVar()
        ' Deletes the selected variable and its dependents in child-to-parent order: regime links
        ' of its tranches, then the tranches, then the variable. No tranche or link is left
        ' pointing at a removed variable.
        Dim strRequete As String

        If msgBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSupprSubventionVar"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.No Then GoTo Sortie

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)
        If BDD.Open = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If

        If BDD.BeginTransaction(False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If

        strRequete = "  DELETE"
        strRequete += " FROM ELRETRA_SubventionVarTranche_Regime"
        strRequete += " WHERE SubventionVarTranche_Id IN ("
        ' The subquery finds tranches through ELRETRA_SubventionVarTranche. It must run before the
        ' tranches are deleted, or it would match nothing and the regime rows would stay.
        strRequete &= "SELECT SubventionVarTranche_Id FROM ELRETRA_SubventionVarTranche WHERE SubventionVar_Id = " & grdSubventionVar.Selected.Rows(0).Cells("SubventionVar_Id").Value
        strRequete &= ")"

        If BDD.ExecuteDelete(strRequete, False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If

        strRequete = "  DELETE"
        strRequete += " FROM ELRETRA_SubventionVarTranche"
        ' Runs second: the regime rows that referenced these tranches are already gone.
        strRequete &= " WHERE SubventionVar_Id = " & grdSubventionVar.Selected.Rows(0).Cells("SubventionVar_Id").Value

        If BDD.ExecuteDelete(strRequete, False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If

        strRequete = "  DELETE"
        strRequete += " FROM ELRETRA_SubventionVar"
        ' Runs last, once nothing below still refers to this SubventionVar_Id.
        strRequete &= " WHERE SubventionVar_Id = " & grdSubventionVar.Selected.Rows(0).Cells("SubventionVar_Id").Value

        If BDD.ExecuteDelete(strRequete, False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If

        ' One commit covers all three deletes, so they succeed or are kept together.
        If BDD.CommitTransaction(False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If

        If BDD.Close = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Sortie
        End If

        ' Keeps the user's position across the reload, as in DeleteSubventionMotif.
        grdSubventionVar.ActiveRowSave()

        ' Recharge de la grille
        SelectListeSubventionVar()

        grdSubventionVar.ActiveRowRestaure()

Sortie:
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Encours)

    End Sub

    ' Charge le contenu d'un TabPage à la première sélection
    Private Sub ChargeTabPageSubventionVarTranche()

        ' Définit les autorisations d'accès aux boutons 
        BoutonsSubventionVarTranche.AccesBoutons(Droit.ELRETRA)

        ' Définit les autorisations d'accès aux zones
        Call Autorisation.AccesControl(Droit.ELRETRA, cmdRappelPeriodePrecedenteSubventionVarTranche)

        ' Définit les autorisations d'accès aux boutons 
        BoutonsBareme.AccesBoutons(Droit.Assistante)

        ' The period filter combo is initialised before the two loads below.
        cboFiltrePeriodeTranche.Init(Appli.ELRETRA)

        ' Both the tranche list and SelectBareme take the same iPeriodeTranche value, so the two
        ' grids are loaded for the same selection.
        SelectListeSubventionVarTranche(iPeriodeTranche)
        SelectBareme(iPeriodeTranche)

    End Sub

End Class
