' Cancels a batch of advance reassignments, identified by a list of journal piece values, and then
' rebalances every debt they touched. The list is checked first, and the user is asked to confirm.
' A second warning lists any affected debts currently in litigation. The affected debts are read
' into a shared DataSet before the journal rows are deleted. Each debt is then rebalanced while
' the main progress bar advances, and an RTF report is shown. TraitementAnnule is polled between
' steps so processing can stop early.
#Region "Imports"
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports VELRELIA.[Global]
#End Region

Partial Public Class frmSaisieMultiple
Inherits VELRELIA.Forms.FormTS

#Region "Annuler multi-réaffectation d'avance"
    ''' <summary>
    ''' Annule les réaffectations d'avances d'un journal
    ''' </summary>
    ''' <param name="Periode_Id">Période en cours</param>
    ''' <param name="LstJournalPiece">Journal à annuler</param>
    ''' <returns>Renvoie True en cas de suppression, False sinon</returns>
    Private Function AnnulerMultiReaffect(ByVal Periode_Id As Integer, ByVal LstJournalPiece As String) As Boolean

        Dim bRet As Boolean = False
        Dim DS As New DataSet
        Dim Row As DataRow
        Dim MessageSQL As String = ""
        Dim Avancement As Decimal = 0
        Dim CRtf As New VELRELIA.[Global].clsRapport
        Dim fFen As New Forms.frmRapport
        Dim NbrCreancesModifiees As Integer
        Dim MessageConfirmation As String
        Dim NbrCreances As Integer

        fFen.Succes = True
        NbrCreancesModifiees = 0

        ' The same list is pasted into three SQL statements below, so it must match the
        ' literal-list pattern first; Nothing or malformed input shows an error and returns False.
        If Not EstListeLitterauxSQL(LstJournalPiece) Then
            msgBox.Show("Liste de pièces de journal invalide.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' The count shown comes from splitting on commas, so "'P1','P2','P3'" announces 3
        ' reassignments.
        MessageConfirmation = "Vous êtes sur le point de supprimer les " & LstJournalPiece.Split(CType(",", Char)).Length & " réaffectations d'avance effectuées sur des créances." & vbCrLf
        MessageConfirmation &= "Toute modification éventuelle faite sur la réaffectation d'avance d'une de ces créances après cette application multiple sera également perdue." & vbCrLf & vbCrLf
        MessageConfirmation &= "Voulez-vous vraiment continuer ?"
        If msgBox.Show(MessageConfirmation, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            Return False
        End If
        ' No data has been changed yet at this point, so stopping here leaves the database
        ' untouched.
        If TraitementAnnule Then Return False

        ' Vérifie si certaines créances sont actuellement au contentieux
        NbrCreances = 0
        MessageSQL = "  SELECT DISTINCT ELRETRA_Creance.Creance_Id, (Creance_Lib || ' : ' || Hote_EleNom || ' ' || Hote_ElePre) AS Creance_Au_Contentieux "
        MessageSQL &= " FROM ELRETRA_Creance "
        MessageSQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        MessageSQL &= "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Creance_Id = ELRETRA_Creance.Creance_Id "
        MessageSQL &= "   INNER JOIN TSC_Journal ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        MessageSQL &= " WHERE Journal_Piece IN ( " & LstJournalPiece & " ) "
        MessageSQL &= "   AND Creance_Contentieux = True "
        MessageSQL &= " ORDER BY Creance_Au_Contentieux "
        ' Both SELECTs fill the same DS under different table names, so "CreancesContentieux" and
        ' "CreancesTouchees" live side by side.
        If Not Variables.BDD.ExecuteSelect(MessageSQL, "CreancesContentieux", DS) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False   ' Arrêt sur erreur SQL
        Else
            NbrCreances = DS.Tables("CreancesContentieux").Rows.Count
            ' The second confirmation appears only when at least one litigation debt is found;
            ' each line shows the "Lib : Name FirstName" label built by the query.
            If NbrCreances > 0 Then
                MessageConfirmation = "ATTENTION : Parmi les créances concernées par cette annulation de réaffectation d'avance, " & NbrCreances & " sont actuellement au contentieux (liste ci-dessous)." & vbCrLf & vbCrLf
                MessageConfirmation &= "Voulez-vous quand même annuler toutes ces réaffectations d'avance ?"
                MessageConfirmation &= vbCrLf & vbCrLf
                For Each Row In DS.Tables("CreancesContentieux").Rows
                    MessageConfirmation &= Row("Creance_Au_Contentieux") & vbCrLf
                Next
                If msgBox.Show(MessageConfirmation, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.No Then
                    Return False   ' Arrêt à la demande
                End If
                If TraitementAnnule Then Return False
            End If
        End If

        ' Ajout du descriptif théorique
        CRtf.Add("Liste des créances modifiées par cette annulation de réaffectations d'avance multiples")
        CRtf.Add("")

        ' Récupération des créances concernées par la réaffectation d'avance multiple annulée
        MessageSQL = "  SELECT DISTINCT ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Hote_Id, Hote_EleNom, Hote_ElePre, (AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib "
        MessageSQL &= " FROM TSC_Journal "
        MessageSQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
        MessageSQL &= "   INNER JOIN TSC_JournalCreance ON TSC_Journal.Journal_Id = TSC_JournalCreance.Journal_Id "
        MessageSQL &= "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id "
        MessageSQL &= "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = ELRETRA_Creance.Periode_Id"
        MessageSQL &= vbTab & "  INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id"
        MessageSQL &= " WHERE Journal_Piece IN (" & LstJournalPiece & ")"
        MessageSQL &= " ORDER BY Hote_EleNom, Hote_ElePre, Hote_Id "
        If Not Variables.BDD.ExecuteSelect(MessageSQL, "CreancesTouchees", DS) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False   ' Arrêt sur erreur SQL
        End If

        ' Suppression des réaffectations d'avances
        MessageSQL = " DELETE FROM TSC_Journal WHERE Journal_Piece IN (" & LstJournalPiece & ") "
        If Not Variables.BDD.ExecuteDelete(MessageSQL, False) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False   ' Arrêt sur erreur SQL
        End If

        ' Lancement du rééquilibrage des créances concernées
        For Each Row In DS.Tables("CreancesTouchees").Rows

            If Not VELRELIA.[Global].ELRETRA.ReequilibrerCreance(CInt(Row("Creance_Id"))) Then
                Return False   ' Arrêt sur erreur SQL
            End If

            ' Trace dans le rapport
            CRtf.Add(Row("Hote_EleNom") & " " & Row("Hote_ElePre") & " sur '" & Row("Periode_Lib") & "'")

            NbrCreancesModifiees += 1

            ' Cancelling mid-loop returns False after the delete has already been applied, with
            ' only part of the debts rebalanced.
            If TraitementAnnule Then
                Return False
            End If

            ' Each debt adds an equal share of 100, e.g. 3 debts give 33.3, 66.7, then 100. With
            ' no rows the loop body never runs, so no division by zero occurs.
            Avancement += 100 / DS.Tables("CreancesTouchees").Rows.Count
            Variables.fMain.ProgressBar.Position = Avancement
            Variables.fMain.ProgressBar.LabelMessage = Avancement.ToString("0.0") & "%"
        Next

        ' This forces the bar to exactly 100, covering both rounding drift and an empty debt list.
        Avancement = 100
        Variables.fMain.ProgressBar.Position = Avancement
        Variables.fMain.ProgressBar.LabelMessage = Avancement.ToString("0.0") & "%"

        ' Ajout du nombre de créances modifiées
        CRtf.Add("")
        ' The count equals the number of debts rebalanced successfully, which is the full row
        ' count whenever this line is reached.
        CRtf.Add("Nombre de créances modifiées : " & NbrCreancesModifiees)

        ' On ajoute le contenu du rapport
        fFen.AfficheRapport(CRtf.Rtf)

        ' The report has already been displayed, so a cancellation here only changes the returned
        ' value.
        If TraitementAnnule Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Vérifie que la liste ne contient que des littéraux SQL (nombres ou chaînes entre apostrophes) séparés par des virgules
    ''' </summary>
    Private Shared Function EstListeLitterauxSQL(ByVal Liste As String) As Boolean
        ' The pattern accepts one or more literals separated by commas with optional spaces. A
        ' literal is either a quoted string, where a doubled apostrophe stands for one apostrophe,
        ' or a signed integer or decimal. For example, "12, 'A''B', -3.5" matches, while "",
        ' "1,,2" and "abc" do not.
        If Liste Is Nothing Then Return False
        Const Litteral As String = "(?:'(?:[^']|'')*'|-?\d+(?:\.\d+)?)"
        Return Regex.IsMatch(Liste, "^\s*" & Litteral & "(?:\s*,\s*" & Litteral & ")*\s*$")
    End Function
#End Region

End Class
