' Saves a debt's reminders: three single-amount families (RemiseOrdre, RemiseVariable, Bourse)
' that each come from an amount field and a reason field, plus a grid of aid reminders linked to
' subventions. Each function compares the form values with what Me.Creance holds, sets the ByRef
' bUpdateNecessaire flag when they differ, then calls Creance.InsertRappel, UpdateRappel or
' DeleteRappel. After each write it logs a line through SetEvenFicheELRETRA, tied to _Hote_Id and
' the period chosen in cboFiltrePeriode. A False result means a database or log call failed, and
' the writes made before it stay in place. True means the work finished or there was nothing to
' do.
Imports VELRELIA.Validation
Imports VELRELIA.DateTime
Imports VELRELIA.Affichage
Imports VELRELIA.DataClass
Imports VELRELIA.Passe
Imports VELRELIA.Graphisme
Imports VELRELIA.Environnement
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.Maintenance

Partial Public Class frmHote

    Inherits FormTS

#Region "Propriétés privées"

#End Region

#Region " Classes heritées"

#Region "Créance"

    ''' <summary>
    ''' Chooses insert, delete or update by comparing the stored RemiseOrdre amount with
    ''' txtRappelRemiseOrdre_Num. For example, stored 0 and field 1500 inserts, stored 1500 and
    ''' field 0 deletes, and stored 1500 and field 2000 updates. Returns the Creance call's result,
    ''' or False if logging fails.
    ''' </summary>
    Private Function UpdateRappelRemiseOrdre(ByRef bUpdateNecessaire As Boolean) As Boolean

        ' The reason is compared after ToLower, so a change of case alone does not count as a
        ' change.
        If (Me.Creance.MontantRappel(RappelFamille.RemiseOrdre) <> txtRappelRemiseOrdre_Num) _
           OrElse (txtRappelRemiseOrdreMotif.Text.ToLower.CompareTo(Me.Creance.MotifRappel(RappelFamille.RemiseOrdre).ToLower) <> 0) Then
            ' The flag is only ever set to True, never reset, so the caller must start it at
            ' False. It is already True when the branch below returns early.
            bUpdateNecessaire = True

            Dim b As Boolean
            Dim txtLog As String
            ' No stored reminder exists. A field value above 0 creates one, and 0 or less returns
            ' True with nothing written or logged.
            If (Me.Creance.MontantRappel(RappelFamille.RemiseOrdre) = 0) Then
                If (txtRappelRemiseOrdre_Num > 0) Then
                    'RAJOUT D'UN RAPPEL
                    txtLog = "Ajout Rappel RO : " & Convert.AmountToDecimal(txtRappelRemiseOrdre_Num) & " " & GetCurrencySymbol()
                    txtLog &= IIf(txtRappelRemiseOrdreMotif.Text.Trim.Length > 0, " (Motif : " & txtRappelRemiseOrdreMotif.Text.Trim & ")", "")
                    ' The fixed families pass -1 as the id and an empty label. Only the aid
                    ' reminders below supply their own id and label.
                    b = Me.Creance.InsertRappel(RappelFamille.RemiseOrdre, -1, "", txtRappelRemiseOrdre_Num, txtRappelRemiseOrdreMotif.Text)
                Else
                    Return True
                End If
            ElseIf (txtRappelRemiseOrdre_Num = 0) Then
                'SUPPRESSION DU RAPPEL
                txtLog = "Suppr Rappel RO : " & Convert.AmountToDecimal(Me.Creance.MontantRappel(RappelFamille.RemiseOrdre)) & " " & GetCurrencySymbol()
                ' A deletion logs the stored reason, because the one in the text field may already
                ' have been changed or cleared.
                txtLog &= IIf(Me.Creance.MotifRappel(RappelFamille.RemiseOrdre).Trim.Length > 0, " (Motif : " & Me.Creance.MotifRappel(RappelFamille.RemiseOrdre).Trim & ")", "")
                b = Me.Creance.DeleteRappel(RappelFamille.RemiseOrdre)
            Else
                'MODIFICATION DU RAPPEL
                txtLog = "Modif Rappel RO : " & Convert.AmountToDecimal(Me.Creance.MontantRappel(RappelFamille.RemiseOrdre)) & " " & GetCurrencySymbol()
                txtLog &= " -> " & Convert.AmountToDecimal(txtRappelRemiseOrdre_Num) & " " & GetCurrencySymbol()
                txtLog &= IIf(txtRappelRemiseOrdreMotif.Text.Trim.Length > 0, " (Motif : " & txtRappelRemiseOrdreMotif.Text.Trim & ")", "")
                b = Me.Creance.UpdateRappel(RappelFamille.RemiseOrdre, txtRappelRemiseOrdre_Num, txtRappelRemiseOrdreMotif.Text)
            End If
            ' The log entry is written whether or not the Creance call succeeded. A failed log
            ' overrides b and returns False.
            If Not SetEvenFicheELRETRA(_Hote_Id, txtLog, cboFiltrePeriode.Value) Then Return False

            Return b
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Same flow as UpdateRappelRemiseOrdre, applied to the RemiseVariable family with its own
    ''' fields. Its log lines are tagged "RP".
    ''' </summary>
    Private Function UpdateRappelRemiseVariable(ByRef bUpdateNecessaire As Boolean) As Boolean

        If (Me.Creance.MontantRappel(RappelFamille.RemiseVariable) <> txtRappelRemiseVariable_Num) _
           OrElse (txtRappelRemiseVariableMotif.Text.ToLower.CompareTo(Me.Creance.MotifRappel(RappelFamille.RemiseVariable).ToLower) <> 0) Then
            bUpdateNecessaire = True

            Dim b As Boolean
            Dim txtLog As String
            ' As for RemiseOrdre, a stored amount of 0 means no reminder exists yet, so only a
            ' positive field value leads to an insert.
            If (Me.Creance.MontantRappel(RappelFamille.RemiseVariable) = 0) Then
                If (txtRappelRemiseVariable_Num > 0) Then
                    'RAJOUT D'UN RAPPEL
                    txtLog = "Ajout Rappel RP : " & Convert.AmountToDecimal(txtRappelRemiseVariable_Num) & " " & GetCurrencySymbol()
                    txtLog &= IIf(txtRappelRemiseVariableMotif.Text.Trim.Length > 0, " (Motif : " & txtRappelRemiseVariableMotif.Text.Trim & ")", "")
                    b = Me.Creance.InsertRappel(RappelFamille.RemiseVariable, -1, "", txtRappelRemiseVariable_Num, txtRappelRemiseVariableMotif.Text)
                Else
                    Return True
                End If
            ElseIf (txtRappelRemiseVariable_Num = 0) Then
                'SUPPRESSION DU RAPPEL
                txtLog = "Suppr Rappel RP : " & Convert.AmountToDecimal(Me.Creance.MontantRappel(RappelFamille.RemiseVariable)) & " " & GetCurrencySymbol()
                txtLog &= IIf(Me.Creance.MotifRappel(RappelFamille.RemiseVariable).Trim.Length > 0, " (Motif : " & Me.Creance.MotifRappel(RappelFamille.RemiseVariable).Trim & ")", "")
                b = Me.Creance.DeleteRappel(RappelFamille.RemiseVariable)
            Else
                'MODIFICATION DU RAPPEL
                txtLog = "Modif Rappel RP : " & Convert.AmountToDecimal(Me.Creance.MontantRappel(RappelFamille.RemiseVariable)) & " " & GetCurrencySymbol()
                txtLog &= " -> " & Convert.AmountToDecimal(txtRappelRemiseVariable_Num) & " " & GetCurrencySymbol()
                txtLog &= IIf(txtRappelRemiseVariableMotif.Text.Trim.Length > 0, " (Motif : " & txtRappelRemiseVariableMotif.Text.Trim & ")", "")
                b = Me.Creance.UpdateRappel(RappelFamille.RemiseVariable, txtRappelRemiseVariable_Num, txtRappelRemiseVariableMotif.Text)
            End If
            ' Logged after the write, and a failed log returns False even when b is True.
            If Not SetEvenFicheELRETRA(_Hote_Id, txtLog, cboFiltrePeriode.Value) Then Return False

            Return b
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Same flow as UpdateRappelRemiseOrdre, applied to the Bourse family. Its log lines are tagged
    ''' "Bourse".
    ''' </summary>
    Private Function UpdateRappelBourse(ByRef bUpdateNecessaire As Boolean) As Boolean

        If (Me.Creance.MontantRappel(RappelFamille.Bourse) <> txtRappelBourse_Num) _
           OrElse (txtRappelBourseMotif.Text.ToLower.CompareTo(Me.Creance.MotifRappel(RappelFamille.Bourse).ToLower) <> 0) Then
            bUpdateNecessaire = True

            Dim b As Boolean
            Dim txtLog As String
            ' A stored amount of 0 with a field value of 0 or less returns True without writing or
            ' logging, although the flag has already been set.
            If (Me.Creance.MontantRappel(RappelFamille.Bourse) = 0) Then
                If (txtRappelBourse_Num > 0) Then
                    'RAJOUT D'UN RAPPEL
                    txtLog = "Ajout Rappel Bourse : " & Convert.AmountToDecimal(txtRappelBourse_Num) & " " & GetCurrencySymbol()
                    txtLog &= IIf(txtRappelBourseMotif.Text.Trim.Length > 0, " (Motif : " & txtRappelBourseMotif.Text.Trim & ")", "")
                    b = Me.Creance.InsertRappel(RappelFamille.Bourse, -1, "", txtRappelBourse_Num, txtRappelBourseMotif.Text)
                Else
                    Return True
                End If
            ElseIf (txtRappelBourse_Num = 0) Then
                'SUPPRESSION DU RAPPEL
                txtLog = "Suppr Rappel Bourse : " & Convert.AmountToDecimal(Me.Creance.MontantRappel(RappelFamille.Bourse)) & " " & GetCurrencySymbol()
                txtLog &= IIf(Me.Creance.MotifRappel(RappelFamille.Bourse).Trim.Length > 0, " (Motif : " & Me.Creance.MotifRappel(RappelFamille.Bourse).Trim & ")", "")
                b = Me.Creance.DeleteRappel(RappelFamille.Bourse)
            Else
                'MODIFICATION DU RAPPEL
                txtLog = "Modif Rappel Bourse : " & Convert.AmountToDecimal(Me.Creance.MontantRappel(RappelFamille.Bourse)) & " " & GetCurrencySymbol()
                txtLog &= " -> " & Convert.AmountToDecimal(txtRappelBourse_Num) & " " & GetCurrencySymbol()
                txtLog &= IIf(txtRappelBourseMotif.Text.Trim.Length > 0, " (Motif : " & txtRappelBourseMotif.Text.Trim & ")", "")
                b = Me.Creance.UpdateRappel(RappelFamille.Bourse, txtRappelBourse_Num, txtRappelBourseMotif.Text)
            End If
            ' As in the other families, a logging failure takes precedence over the Creance
            ' result.
            If Not SetEvenFicheELRETRA(_Hote_Id, txtLog, cboFiltrePeriode.Value) Then Return False

            Return b
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Synchronises the aid reminder grid with Creance.ListeRappelSubvention in three passes:
    ''' detect changes, then insert or update each grid row, then delete stored reminders whose id
    ''' no longer appears in the grid. Each write is logged right after it is made. The first
    ''' failure returns False.
    ''' </summary>
    Private Function UpdateListeRappelSubvention(ByRef bUpdateNecessaire As Boolean) As Boolean


        'RECHERCHE GENERALE
        Dim txtLog As String = ""
        Dim i As Integer = 0
        Dim drRappel As DataRow
        Dim dsNumero As New DataSet
        Dim iNumero As Integer
        Dim alRappelSubvention As ArrayList
        Dim bDataChanged As Boolean = False

        ' Rows deleted from the grid are no longer among its rows, so a separate flag has to
        ' record them. The DataChanged scan alone cannot see a deletion.
        If grdRappelSubvention_LigneSupprimee Then
            bDataChanged = True
        Else
            ' The scan stops at Count - 2, so the last grid row is never checked here or in the
            ' save loop below.
            For i = 0 To grdRappelSubvention.Rows.Count - 2
                If grdRappelSubvention.Rows(i).DataChanged Then
                    bDataChanged = True
                    Exit For
                End If
            Next i
        End If

        ' If nothing changed, the flag is left untouched and nothing is written.
        If Not bDataChanged Then Return True

        bUpdateNecessaire = True
        ' Collects the id of every grid row, new or existing. The deletion pass removes each
        ' stored reminder whose id is missing from this list.
        alRappelSubvention = New ArrayList

        'AJOUT ET MODIF
        For i = 0 To grdRappelSubvention.Rows.Count - 2
            With grdRappelSubvention.Rows(i)

                ' A null Rappel_Id marks a row not yet saved, so it gets a fresh id and is
                ' inserted. Any other row is updated.
                If (IsDBNull(.Cells("Rappel_Id").Value)) Then
                    'AJOUT
                    dsNumero = New DataSet()
                    ' The new id comes from the database's NextId function for ELRETRA_Rappel. On
                    ' failure the database error is shown in a message box and the save stops.
                    If Not BDD.ExecuteSelect("SELECT NextId('ELRETRA_Rappel')", "Rappel_Id", dsNumero) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                    'Stockage de l'ID pour le traitement spécifique suivant
                    iNumero = CType(dsNumero.Tables("Rappel_Id").Rows(0).Item(0), Integer)
                    ' The new id is recorded before the insert so the deletion pass keeps this
                    ' row.
                    alRappelSubvention.Add(iNumero)

                    If Not Me.Creance.InsertRappel(RappelFamille.AideCode, iNumero, .Cells("Rappel_Lib").Text, CInt(.Cells("Rappel_Mnt_Rappel").Value), .Cells("Rappel_Motif").Text, CBool(.Cells("Rappel_Paiement_Separe").Value), CBool(.Cells("Rappel_Avant_RP").Value), CInt(.Cells("Subvention_Id").Value)) Then Return False
                    ' The log entry for a new row uses the amount, the subvention cell's displayed
                    ' text and the trimmed reason when one is present.
                    txtLog = "Ajout Rappel Aide : " & Convert.AmountToDecimal(.Cells("Rappel_Mnt_Rappel").Value) & " " & GetCurrencySymbol()
                    txtLog &= " '" + .Cells("Subvention_Id").Text + "'"
                    txtLog &= IIf(.Cells("Rappel_Motif").Text.Trim.Length > 0, " (Motif : " & .Cells("Rappel_Motif").Text.Trim & ")", "")
                    If Not SetEvenFicheELRETRA(_Hote_Id, txtLog, cboFiltrePeriode.Value) Then Return False
                Else
                    ' Existing ids are added as the raw cell value. In the update that follows,
                    ' the Constat argument is True when Rappel_Constat holds any value and False
                    ' when it is null.
                    alRappelSubvention.Add(.Cells("Rappel_Id").Value)
                    'MODIFICATION
                    If Not Me.Creance.UpdateRappel(RappelFamille.AideCode, CInt(.Cells("Rappel_Id").Value), CBool(IIf(IsDBNull(.Cells("Rappel_Constat").Value), False, True)), .Cells("Rappel_Lib").Text, CInt(.Cells("Rappel_Mnt_Rappel").Value), .Cells("Rappel_Motif").Text, CBool(.Cells("Rappel_Paiement_Separe").Value), CBool(.Cells("Rappel_Avant_RP").Value), CInt(.Cells("Subvention_Id").Value)) Then Return False
                    ' The left side of the log comes from the matching row in
                    ' Creance.ListeRappelSubvention. If no row matches, the entry has only the new
                    ' values after the arrow.
                    txtLog = "Modif Rappel Aide : "
                    For Each drRappel In Me.Creance.ListeRappelSubvention.Tables(0).Rows
                        If .Cells("Rappel_Id").Value = drRappel.Item("Rappel_Id") Then
                            txtLog &= Convert.AmountToDecimal(drRappel.Item("Rappel_Mnt_Rappel")) & " " & GetCurrencySymbol()
                            ' The stored subvention id is turned into its display text through
                            ' ListSubvention, so the log shows names rather than ids.
                            txtLog &= " '" & ListSubvention.FindByDataValue(drRappel.Item("Subvention_Id")).DisplayText & "'"
                            Exit For
                        End If
                    Next drRappel
                    ' The right side of the arrow shows the grid's amount and subvention text.
                    txtLog &= " -> " & Convert.AmountToDecimal(.Cells("Rappel_Mnt_Rappel").Value) & " " & GetCurrencySymbol()
                    txtLog &= " '" + .Cells("Subvention_Id").Text + "'"
                    txtLog &= IIf(.Cells("Rappel_Motif").Text.Trim.Length > 0, " (Motif : " & .Cells("Rappel_Motif").Text.Trim & ")", "")
                    If Not SetEvenFicheELRETRA(_Hote_Id, txtLog, cboFiltrePeriode.Value) Then Return False
                End If

            End With
        Next i

        'SUPPRESSION
        For Each drRappel In Me.Creance.ListeRappelSubvention.Tables(0).Rows
            ' A stored reminder whose id was not collected from the grid was removed by the user,
            ' so it is deleted. Its Constat flag is derived the same way as for updates.
            If Not alRappelSubvention.Contains(drRappel("Rappel_Id")) Then
                If Not Me.Creance.DeleteRappel(CInt(drRappel("Rappel_Id")), CBool(IIf(IsDBNull(drRappel("Rappel_Constat")), False, True))) Then Return False
                txtLog = "Suppr Rappel Aide : " & Convert.AmountToDecimal(drRappel("Rappel_Mnt_Rappel")) & " " & GetCurrencySymbol()
                ' A deletion logs the stored amount, subvention name and reason, because the grid
                ' row no longer exists.
                txtLog &= " '" & ListSubvention.FindByDataValue(drRappel("Subvention_Id")).DisplayText & "'"
                txtLog &= IIf(drRappel("Rappel_Motif").ToString.Trim.Length > 0, " (Motif : " & drRappel("Rappel_Motif").ToString.Trim & ")", "")
                If Not SetEvenFicheELRETRA(_Hote_Id, txtLog, cboFiltrePeriode.Value) Then Return False
            End If

        Next drRappel

        ' Reached only when every insert, update, delete and log call has succeeded.
        Return True

    End Function

#End Region

#End Region
End Class
