' Recalculates, for one receivable, its RO (day-based deduction) amounts and its variable subsidy
' amounts from current rates, writing the results back to the ELRETRA tables. Both routines read
' rows through BDD.ExecuteSelect and compare each stored amount with a freshly computed one. On
' any difference they stamp the receivable's modification date. A row with no Constat value is
' then edited in place or deleted, while a constated row is left untouched and balanced by a
' negating row plus a new one. Every database or consistency failure shows a message box and
' returns False.
Imports VELRELIA.Config.Init
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.[Global].Variables
Imports VELRELIA.Validation.Numeric
Imports VELRELIA.Ressources

Imports VELRELIA.Message

'-- Début de la partie classe
Partial Public Class ELRETRA

#Region "Structures de données"


    ''' <summary>
    ''' Structure pour le chargement d'une source
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Source
        ''' <summary>
        ''' All four fields start at zero, so an instance holds zeros until a caller fills it.
        ''' </summary>
        Public a As Integer = 0
        Public Compte As Integer = 0
        Public Solde As Integer = 0
        Public NewSolde As Integer = 0
    End Class

    ''' <summary>
    ''' Structure pour le chargement d'une avance
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Avance
        ''' <summary>
        ''' Fields start at zero; SoldeMax and SoldeAprèsEquilibrage are plain integers with no
        ''' bound enforced here.
        ''' </summary>
        Public TypeAvance As Integer = 0
        Public Compte As Integer = 0
        Public Solde As Integer = 0
        Public SoldeMax As Integer = 0
        Public SoldeAprèsEquilibrage As Integer = 0
    End Class

#End Region

    ''' <summary>
    ''' The four main members take values 0 to 3 in order; the last three members are aliases, so
    ''' CreanceBeneficiaire equals CreancesAvecResteDu, Avance equals CreancesAvecAvance and
    ''' Original equals Toutes, and no comparison can tell an alias from its target.
    ''' </summary>
    Public Enum TypeSoldeCreance
        Toutes
        CreancesAvecAvance
        CreancesZero
        CreancesAvecResteDu
        CreanceBeneficiaire = CreancesAvecResteDu
        ' Nom(s) employé(s) par 005 ELRETRA (autre version de l'énumération)
        Avance = CreancesAvecAvance
        Original = Toutes
    End Enum


#Region "Recalculs"

    ''' <summary>
    ''' Returns True when nothing needed changing or every change succeeded. A constated
    ''' sub-receivable whose RO amounts no longer match is replaced by a negating copy and a fresh
    ''' copy, its RO are copied over, and the work restarts on the fresh copy.
    ''' </summary>
    Private Shared Function RecalculerRO(ByVal Creance_Id As Integer, ByVal Periode_Id As Integer) As Boolean
        'Recalcule les RO
        Dim Row_SousCreance As DataRow
        Dim Row_RO As DataRow
        Dim Data_SousCreance_RP As New DataSet
        Dim Data_RO As New DataSet
        Dim i_SousCreance_Num As Integer
        Dim i_RO_Num As Integer
        Dim d_Forfait_Mnt_1jRO As Double
        Dim d_RO_Jour As New Double
        Dim i_RO_Mnt_Ro As Integer
        Dim i_RO_Mnt_Ro_calc As Integer
        Dim i_SousCreance_Id As Integer
        Dim sSql As String

        sSql = "  SELECT * "
        sSql = sSql & " FROM ELRETRA_SousCreance "
        sSql = sSql & " WHERE Creance_Id = " & Creance_Id
        ' Deduplication below keeps only the first row of each SousCreance_Num; PostgreSQL puts
        ' NULLs first in DESC order, so the kept row is one without Constat if any exists, else
        ' the latest constated one, ties going to the most days.
        sSql = sSql & " ORDER BY SousCreance_Num, SousCreance_Constat DESC, SousCreance_Nb_Jour DESC "
        If Not BDD.ExecuteSelect(sSql, "SousCreance", Data_SousCreance_RP, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        'SupprimerLesIncoheretes SousCreances
        i_SousCreance_Num = -1
        ' Walking backwards lets RemoveAt drop the current row without shifting row i_count-1,
        ' which the next comparison still reads.
        For i_count As Integer = Data_SousCreance_RP.Tables("SousCreance").Rows.Count - 1 To 0 Step -1
            Row_SousCreance = Data_SousCreance_RP.Tables("SousCreance").Rows(i_count)

            If i_count = 0 Then
                i_SousCreance_Num = -1
            Else
                i_SousCreance_Num = Data_SousCreance_RP.Tables("SousCreance").Rows(i_count - 1).Item("SousCreance_Num")
            End If

            ' A row is dropped when it repeats the previous row's number or has negative days; if
            ' the kept row of a number has negative days, that number vanishes entirely.
            If Row_SousCreance.Item("SousCreance_Num") = i_SousCreance_Num _
                    OrElse Row_SousCreance.Item("SousCreance_Nb_Jour") < 0 Then
                Data_SousCreance_RP.Tables("SousCreance").Rows.RemoveAt(i_count)
            End If
        Next

        ' No usable sub-receivable means nothing to recalculate, which counts as success.
        If Data_SousCreance_RP.Tables("SousCreance").Rows.Count = 0 Then
            Return True
        End If

        i_RO_Num = -1
        d_RO_Jour = 0.0
        i_RO_Mnt_Ro = 0
        i_RO_Mnt_Ro_calc = 0

        For Each Row_SousCreance In Data_SousCreance_RP.Tables("SousCreance").Rows
            i_SousCreance_Id = Row_SousCreance.Item("SousCreance_Id")

' Reached again by GoTo after a replacement; i_SousCreance_Id then holds the fresh
' sub-receivable's id, so the reload below reads the copied RO.
Recalcul_RP:

            i_RO_Num = -1
            d_RO_Jour = 0.0
            i_RO_Mnt_Ro = 0
            i_RO_Mnt_Ro_calc = 0

            'Récupération des RO
            Data_RO = Nothing
            sSql = "  SELECT * "
            sSql = sSql & " FROM ELRETRA_RO "
            sSql = sSql & " WHERE SousCreance_Id = " & i_SousCreance_Id
            sSql = sSql & " ORDER BY RO_Num, RO_Constat DESC, RO_Jour DESC "
            If Not BDD.ExecuteSelect(sSql, "RO", Data_RO, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            'SupprimerLesRoIncoheretes
            For i_count As Integer = Data_RO.Tables("RO").Rows.Count - 1 To 0 Step -1
                Row_RO = Data_RO.Tables("RO").Rows(i_count)

                If i_count = 0 Then
                    i_RO_Num = -1
                Else
                    i_RO_Num = Data_RO.Tables("RO").Rows(i_count - 1).Item("RO_Num")
                End If

                ' Same rule as for sub-receivables: one RO per RO_Num, preferring no Constat, and
                ' none with negative days.
                If Row_RO.Item("RO_Num") = i_RO_Num _
                        OrElse Row_RO.Item("RO_Jour") < 0 Then
                    Data_RO.Tables("RO").Rows.RemoveAt(i_count)
                End If
            Next

            ' Sub-receivables without RO skip both the rate lookup and the total checks.
            If Data_RO.Tables("RO").Rows.Count > 0 Then
                'Récupération Nombre de jour à appliqué le RP
                sSql = "  SELECT (Forfait_Mnt_1jRO::float8 / 100) As Forfait_Mnt_1jRO, (Forfait_Mnt_Forfait/(Forfait_Nb_Jour*100))::Numeric As MontantParJour "
                sSql = sSql & " FROM ELRETRA_Forfait "
                sSql = sSql & " WHERE Forfait_Id = " & Row_SousCreance.Item("Forfait_Id")
                If Not BDD.ExecuteSelect(sSql, "Forfait", Data_RO, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                d_Forfait_Mnt_1jRO = 0.0
                Dim montantJourRO As Double = 0.0

                If Data_RO.Tables("Forfait").Rows.Count > 0 Then
                    d_Forfait_Mnt_1jRO = Data_RO.Tables("Forfait").Rows(0).Item("Forfait_Mnt_1jRO")
                    montantJourRO = Data_RO.Tables("Forfait").Rows(0).Item("MontantParJour")
                    ' A zero daily rate would compute every RO as zero and delete them all, so the
                    ' run stops first.
                    If d_Forfait_Mnt_1jRO = 0 Then
                        msgBox.Show("Le recalcul de la créance (#" & Creance_Id & ") est impossible." & vbCrLf & _
                            "Le montant d'un jour de RO ne peut être nul." & vbCrLf & vbCrLf & _
                            "Veuillez vérifier vos montants de forfait et d'une journée de remise d'ordre", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                Else
                    msgBox.Show("Le recalcul de la créance (#" & Creance_Id & ") est impossible." & vbCrLf & _
                        "Des remises d'ordre ne peuvent exister sur une sous-créance sans forfait", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                'Fin Récupération Nombre de jour à appliqué le RP


                For Each Row_RO In Data_RO.Tables("RO").Rows
                    d_RO_Jour = Row_RO.Item("RO_Jour")
                    i_RO_Mnt_Ro = Row_RO.Item("RO_Mnt_Ro")
                    ' Negative days are clamped to zero before multiplying; for a rate of 12.5 and
                    ' 3 days, 37.5 is passed to AmountToInteger.
                    i_RO_Mnt_Ro_calc = VELRELIA.Conversion.Convert.AmountToInteger(d_Forfait_Mnt_1jRO * Math.Max(d_RO_Jour, 0))

                    ' The stored amount is clamped at zero too, so a negative stored amount
                    ' matches a computed zero and causes no change.
                    If i_RO_Mnt_Ro_calc <> Math.Max(i_RO_Mnt_Ro, 0) Then
                        'Mise à jour de la date de modif de la Creance
                        UpdateDateModifCreance(Creance_Id, Now)

                        ' The id test holds only on the first pass for this row; after a
                        ' replacement i_SousCreance_Id is the new id, so this branch cannot fire
                        ' twice.
                        If Not IsDBNull(Row_SousCreance.Item("SousCreance_Constat")) AndAlso i_SousCreance_Id = Row_SousCreance.Item("SousCreance_Id") Then
                            ' Recalcul de l'ensemble des RO
                            If CreationSousCreance(Creance_Id, Row_SousCreance.Item("Forfait_Id"), Row_SousCreance.Item("Hote_Mode"), Row_SousCreance.Item("Categorie_Id"), Row_SousCreance.Item("Division_Divcod"), Row_SousCreance.Item("Regime_Lib"), -Row_SousCreance.Item("SousCreance_Nb_Jour"), Row_SousCreance.Item("SousCreance_Num")) < 1 Then
                                Return False
                            Else
                                ' The positive copy's id becomes the current sub-receivable for
                                ' the RO reload and the total checks.
                                i_SousCreance_Id = CreationSousCreance(Creance_Id, Row_SousCreance.Item("Forfait_Id"), Row_SousCreance.Item("Hote_Mode"), Row_SousCreance.Item("Categorie_Id"), Row_SousCreance.Item("Division_Divcod"), Row_SousCreance.Item("Regime_Lib"), Row_SousCreance.Item("SousCreance_Nb_Jour"), Row_SousCreance.Item("SousCreance_Num"))

                                If i_SousCreance_Id < 1 Then
                                    Return False
                                Else
                                    If Not RecopieAnciennesRO(Row_SousCreance.Item("SousCreance_Id"), i_SousCreance_Id) Then
                                        Return False
                                    Else
                                        ' Jumping to the label leaves this RO loop, so the old
                                        ' sub-receivable's remaining RO are processed only through
                                        ' their copies.
                                        GoTo Recalcul_RP
                                    End If
                                End If
                            End If

                        ElseIf Not IsDBNull(Row_RO.Item("RO_Constat")) Then
                            ' Reached when a constated RO hangs off an unconstated or already
                            ' replaced sub-receivable, where it cannot be adjusted in place.
                            msgBox.Show("Alors là gros probleme d'algo de Recalcul des RO", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        Else
                            ' A negative day count leads to a new RO with the absolute day count
                            ' and the recomputed amount, inserted only when that amount is
                            ' positive.
                            If d_RO_Jour < 0 Then
                                'les insérts forages font une insertion complete d'une sous creance, meme si elle est horfait
                                If i_RO_Mnt_Ro_calc > 0 Then
                                    If CreationRO(i_SousCreance_Id, Math.Abs(d_RO_Jour), i_RO_Mnt_Ro_calc, Row_RO.Item("RO_Motif_Ro"), Row_RO.Item("RO_Num")) < 1 Then
                                        Return False
                                    End If
                                End If
                            Else
                                ' An unconstated RO with a positive recomputed amount is
                                ' overwritten; one that computes to zero is deleted.
                                If i_RO_Mnt_Ro_calc > 0 Then
                                    sSql = "  UPDATE ELRETRA_RO "
                                    sSql = sSql & " SET "
                                    sSql = sSql & "   RO_Mnt_Ro = " & i_RO_Mnt_Ro_calc
                                    sSql = sSql & " WHERE RO_Id = " & Row_RO.Item("RO_Id")
                                    If Not BDD.ExecuteUpdate(sSql, False) Then
                                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Return False
                                    End If
                                Else
                                    If Not SuppressionRO(Row_RO.Item("RO_Id")) Then
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next

                ' Total value of the forfait for this sub-receivable, e.g. 30 per day over 10 days
                ' passes 300 to AmountToInteger.
                Dim forfaitJour As Integer = VELRELIA.Conversion.Convert.AmountToInteger(montantJourRO * Row_SousCreance.Item("SousCreance_Nb_Jour"))
                Dim forfaitNbJours As Integer = Row_SousCreance.Item("SousCreance_Nb_Jour")

                ' Totals cover only RO with positive days on the current sub-receivable, the fresh
                ' copy if a replacement happened.
                sSql = "  SELECT SUM(RO_Jour) AS Total_RO_Jour, SUM(RO_Mnt_Ro) AS Total_RO_Mnt_Ro "
                sSql = sSql & " FROM ELRETRA_RO "
                sSql = sSql & " WHERE SousCreance_Id = " & i_SousCreance_Id
                sSql = sSql & " AND RO_Jour > 0 "
                If Not BDD.ExecuteSelect(sSql, "TotauxRO", Data_RO, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Else
                    If Data_RO.Tables("TotauxRO").Rows.Count > 0 Then
                        ' Recomputed RO may not exceed the forfait they reduce; the message tells
                        ' the user to check the rates.
                        If forfaitJour < Data_RO.Tables("TotauxRO").Rows(0).Item("Total_RO_Mnt_Ro") Then
                            msgBox.Show("Le recalcul de la créance (#" & Creance_Id & ") est impossible." & vbCrLf & _
                                "Le montant total des RO recalculé dépasse celui du forfait de la sous créance associée" & vbCrLf & vbCrLf & _
                                "Veuillez vérifier vos montants de forfait et d'une journée de remise d'ordre", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If

                        ' Same bound on days: total RO days may not exceed the sub-receivable's
                        ' day count.
                        If forfaitNbJours < Data_RO.Tables("TotauxRO").Rows(0).Item("Total_RO_Jour") Then
                            msgBox.Show("Le recalcul de la créance (#" & Creance_Id & ") est impossible." & vbCrLf & _
                                "Le nombre total de jours de RO recalculé dépasse celui du forfait de la sous créance associée", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Recomputes each variable subsidy attribution with CalculerMntSubventionVar. On a mismatch it
    ''' adds a row for a negative stored amount, edits or deletes an unconstated row, or negates a
    ''' constated row and adds the new amount.
    ''' </summary>
    Private Shared Function RecalculerSubventionVariable(ByVal Creance_Id As Integer, ByVal Periode_Id As Integer) As Boolean
        'Recalcule les subventions variables'
        Dim Data_SubventionMnt As DataSet = SelectListeSubventionMnt(Creance_Id)
        Dim i_SubventionAttrib_Mnt_Calc As Integer
        Dim i_SubventionAttrib_Mnt_Old As Integer = 0

        i_SubventionAttrib_Mnt_Calc = 0
        For Each Row_SubventionMnt As DataRow In Data_SubventionMnt.Tables("SubventionMnt").Rows
            ' Only rows with a SubventionVar_Id are variable subsidies; fixed ones pass through
            ' untouched.
            If Not IsDBNull(Row_SubventionMnt.Item("SubventionVar_Id")) Then
                i_SubventionAttrib_Mnt_Old = Row_SubventionMnt.Item("SubventionAttrib_Mnt")

                i_SubventionAttrib_Mnt_Calc = CalculerMntSubventionVar(Creance_Id, Row_SubventionMnt.Item("Subvention_Id"), Nothing)

                ' A negative computed amount is treated as a failed calculation and stops the run.
                If i_SubventionAttrib_Mnt_Calc < 0 Then
                    Return False
                ElseIf i_SubventionAttrib_Mnt_Calc <> Math.Max(i_SubventionAttrib_Mnt_Old, 0) Then
                    UpdateDateModifCreance(Creance_Id, Now)

                    ' A negative stored amount marks a counter-entry, so the new amount is simply
                    ' added: stored -500, computed 300 inserts 300.
                    If i_SubventionAttrib_Mnt_Old < 0 Then
                        If CreationSubventionAttrib(Creance_Id, Row_SubventionMnt.Item("Subvention_Id"), Row_SubventionMnt.Item("SubventionMotif_Id"), i_SubventionAttrib_Mnt_Calc, 0, Row_SubventionMnt.Item("SubventionAttrib_Paiement_Separe"), Row_SubventionMnt.Item("SubventionAttrib_Avant_RP"), Row_SubventionMnt.Item("SubventionAttrib_Num")) < 1 Then
                            Return False
                        End If
                    ElseIf IsDBNull(Row_SubventionMnt.Item("SubventionAttrib_Constat")) Then
                        ' Unconstated attributions are corrected directly, deleted when the new
                        ' amount is zero.
                        If i_SubventionAttrib_Mnt_Calc = 0 Then
                            If Not SuppressionSubvention(Row_SubventionMnt.Item("SubventionAttrib_Id")) Then
                                Return False
                            End If
                        Else
                            Dim sSql As String = "  UPDATE ELRETRA_SubventionAttrib "
                            sSql = sSql & " SET "
                            sSql = sSql & "   SubventionAttrib_Mnt = " & i_SubventionAttrib_Mnt_Calc
                            sSql = sSql & " WHERE SubventionAttrib_Id = " & Row_SubventionMnt.Item("SubventionAttrib_Id")
                            If Not BDD.ExecuteUpdate(sSql, False) Then
                                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        End If
                    Else
                        'inserer un montant nul meme si le cumul des montants est nul. c'est ridicule mais c'est prévu pour
                        If CreationSubventionAttrib(Creance_Id, Row_SubventionMnt.Item("Subvention_Id"), Row_SubventionMnt.Item("SubventionMotif_Id"), -Math.Abs(i_SubventionAttrib_Mnt_Old), 0, Row_SubventionMnt.Item("SubventionAttrib_Paiement_Separe"), Row_SubventionMnt.Item("SubventionAttrib_Avant_RP"), Row_SubventionMnt.Item("SubventionAttrib_Num")) < 1 Then
                            Return False
                        ElseIf i_SubventionAttrib_Mnt_Calc > 0 Then
                            ' Constated attributions stay; the negation of the old amount was
                            ' inserted just above, so stored 500 and computed 300 inserts -500
                            ' then 300, while computed 0 stops after -500.
                            If CreationSubventionAttrib(Creance_Id, Row_SubventionMnt.Item("Subvention_Id"), Row_SubventionMnt.Item("SubventionMotif_Id"), i_SubventionAttrib_Mnt_Calc, 0, Row_SubventionMnt.Item("SubventionAttrib_Paiement_Separe"), Row_SubventionMnt.Item("SubventionAttrib_Avant_RP"), Row_SubventionMnt.Item("SubventionAttrib_Num")) < 1 Then
                                Return False
                            End If
                        End If
                    End If
                End If
            End If
        Next

        ' True means every variable subsidy now matches its computed amount or no difference was
        ' found.
        Return True
    End Function 'RecalculerSubventionVariable

#End Region

End Class
