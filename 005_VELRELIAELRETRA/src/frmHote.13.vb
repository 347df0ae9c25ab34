' Writes the form's subsidy ("Aide") and flat reminder edits back to the current Creance during a
' save, and logs each change as a text event through SetEvenFicheELRETRA. UpdateListeSubvention
' first decides whether anything changed: the grid's row-deleted flag, a dirty grid row, or a
' difference in one of the five rate slots numbered 0 to 4 (Z, A, B, C, D), checked by
' IsSubventionTauxModifiee. When something changed, it sets the caller's bUpdateNecessaire,
' inserts or updates each grid row, deletes stored amount rows no longer in the grid, then passes
' each rate slot to UpdateSubventionTaux. UpdateRappelForfait follows the same compare, then
' insert, update or delete pattern for the flat reminder. Each method returns False at the first
' failed Creance call or event write and skips the remaining steps.
#Region " Imports "

Imports System.Data
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win

Imports VELRELIA.Forms.FormTS

Imports VELRELIA.Affichage.CurrencyBox
Imports VELRELIA.Config.ConfigCache
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Database.Database
Imports VELRELIA.DataClass.DataSet
Imports VELRELIA.DateTimeManager.DateTimeManager
Imports VELRELIA.Environnement.Environnement
Imports VELRELIA.Global
Imports VELRELIA.Global.Creance
Imports VELRELIA.Global.Debit
Imports VELRELIA.Global.ELRETRA
Imports VELRELIA.Global.Evenement
Imports VELRELIA.Global.Hote
Imports VELRELIA.Global.Identite
Imports VELRELIA.Global.Structure
Imports VELRELIA.Graphisme.Devise
Imports VELRELIA.Message.VB.CompilateurMessage
Imports VELRELIA.ReportManager
Imports VELRELIA.Ressources.Ressources
Imports VELRELIA.TSGlobal.Global
Imports VELRELIA.TSMaintenance.MajDRCWH
Imports VELRELIA.TSMaintenance.CalculStat

#End Region

Partial Public Class frmHote
    Inherits FormTS

#Region " Mise à jour des données (pendant la sauvegarde) "

    ''' <summary>
    ''' Returns True with bUpdateNecessaire left as it was when nothing differs; the flag is only
    ''' ever set to True here, so the caller must reset it before calling. A False return means a
    ''' number allocation, a Creance call or an event write failed.
    ''' </summary>
    Private Function UpdateListeSubvention(ByRef bUpdateNecessaire As Boolean) As Boolean

        Dim sEvent As String = ""
        Dim i As Integer = 0
        Dim bSubventionModifiee As Boolean = False

        ' Checked before the grid rows because deleting a row leaves no DataChanged mark on the
        ' rows that remain.
        If grdSubvention_LigneSupprimee = True Then
            bSubventionModifiee = True
        Else
            ' This loop and the save loop both stop at Count - 2, so the grid's last row is never
            ' read or saved here.
            For i = 0 To grdSubvention.Rows.Count - 2
                If grdSubvention.Rows(i).DataChanged = True Then
                    bSubventionModifiee = True
                    Exit For
                End If
            Next i
        End If

        ' The five rate checks run only until one finds a change. Each passes the slot's combo
        ' value as the new subsidy id, its motif text, its rate field and its separate-payment
        ' checkbox.
        If bSubventionModifiee = False Then
            If IsSubventionTauxModifiee(0, CType(cboSubventionTauxZ.Value, Integer), cboSubventionTauxZMotif.Text, txtSubventionTauxZ_Num, chkSubventionTauxZPaiementSepare.Checked) = True Then
                bSubventionModifiee = True
            End If
        End If

        If bSubventionModifiee = False Then
            If IsSubventionTauxModifiee(1, CType(cboSubventionTauxA.Value, Integer), cboSubventionTauxAMotif.Text, txtSubventionTauxA_Num, chkSubventionTauxAPaiementSepare.Checked) = True Then
                bSubventionModifiee = True
            End If
        End If

        If bSubventionModifiee = False Then
            If IsSubventionTauxModifiee(2, CType(cboSubventionTauxB.Value, Integer), cboSubventionTauxBMotif.Text, txtSubventionTauxB_Num, chkSubventionTauxBPaiementSepare.Checked) = True Then
                bSubventionModifiee = True
            End If
        End If

        If bSubventionModifiee = False Then
            If IsSubventionTauxModifiee(3, CType(cboSubventionTauxC.Value, Integer), cboSubventionTauxCMotif.Text, txtSubventionTauxC_Num, chkSubventionTauxCPaiementSepare.Checked) = True Then
                bSubventionModifiee = True
            End If
        End If

        If bSubventionModifiee = False Then
            If IsSubventionTauxModifiee(4, CType(cboSubventionTauxD.Value, Integer), cboSubventionTauxDMotif.Text, txtSubventionTauxD_Num, chkSubventionTauxDPaiementSepare.Checked) = True Then
                bSubventionModifiee = True
            End If
        End If

        ' No change anywhere: nothing is written and no event is logged.
        If bSubventionModifiee = False Then
            Return True
        End If

        bUpdateNecessaire = True

        Dim sEventFiche = ""
        ' Collects the attribution number of every grid row kept, new or existing. It must be
        ' complete before the deletion pass below, which removes stored rows whose number is
        ' missing from it.
        Dim LstSubventionUpdate As New ArrayList
        For i = 0 To grdSubvention.Rows.Count - 2
            Dim row As UltraGridRow = grdSubvention.Rows(i)
            ' A DBNull number marks a row not yet stored. A number is allocated for it first, and
            ' -1 from the allocator aborts the whole save.
            If IsDBNull(row.Cells("SubventionAttrib_Num").Value) = True Then
                Dim SubventionAttrib_Num As Integer = GetNextSubventionAttribNum(Me.Creance.Creance_Id)
                If SubventionAttrib_Num = -1 Then
                    Return False
                Else
                    LstSubventionUpdate.Add(SubventionAttrib_Num)
                End If

                ' Builds text such as "Ajout Aide : <amount> <symbol> (<short label>, Av. RP, Pai.
                ' sép.) (Motif : <text>)". The Pai. sép. part and the motif part are added only
                ' when they apply.
                sEventFiche = "Ajout Aide : " & AmountToDecimal(row.Cells("SubventionAttrib_Mnt").Value) & " " & GetCurrencySymbol()
                sEventFiche += " (" & GetSubventionLibCourt(row.Cells("Subvention_Id").Value)
                sEventFiche += IIf(CBool(row.Cells("SubventionAttrib_Avant_RP").Value) = True, ", Av. RP", ", Ap. RP")
                sEventFiche += IIf(CBool(row.Cells("SubventionAttrib_Paiement_Separe").Value) = True, ", Pai. sép.", "") & ")"
                sEventFiche += IIf(row.Cells("SubventionMotif_Lib").Text.Trim.Length > 0, " (Motif : " & row.Cells("SubventionMotif_Lib").Text.Trim & ")", "")

                ' Amount rows pass their amount and a rate of 0; the rate slots make the same call
                ' with an amount of 0 and their rate.
                If Me.Creance.InsertSubvention(CType(row.Cells("Subvention_Id").Value, Integer), GetIdSubventionMotif(row.Cells("SubventionMotif_Lib").Text), CType(row.Cells("SubventionAttrib_Mnt").Value, Integer), 0, CBool(row.Cells("SubventionAttrib_Paiement_Separe").Value), CBool(row.Cells("SubventionAttrib_Avant_RP").Value), SubventionAttrib_Num) = False Then Return False
                If SetEvenFicheELRETRA(_Hote_Id, sEventFiche, CType(cboFiltrePeriode.Value, Integer)) = False Then Return False
            Else
                LstSubventionUpdate.Add(row.Cells("SubventionAttrib_Num").Value)

                sEventFiche = ""
                ' Compares the row with its stored copy and fills sEventFiche only when they
                ' differ. UpdateSubvention is called for every existing row either way, but the
                ' event is written only on a real change.
                Dim EvenementCreancePendantSauvegarde As Boolean = IsSubventionMontantModifiee(row.Cells("SubventionAttrib_Num").Value, row.Cells("Subvention_Id").Value, row.Cells("SubventionMotif_Lib").Text, row.Cells("SubventionAttrib_Mnt").Value, CBool(row.Cells("SubventionAttrib_Paiement_Separe").Value), CBool(row.Cells("SubventionAttrib_Avant_RP").Value), sEventFiche)
                ' The constat argument is True whenever the row's SubventionAttrib_Constat holds
                ' any non-null value.
                If Me.Creance.UpdateSubvention(row.Cells("SubventionAttrib_Id").Value, CBool(IIf(IsDBNull(row.Cells("SubventionAttrib_Constat").Value) = True, False, True)), CType(row.Cells("Subvention_Id").Value, Integer), GetIdSubventionMotif(row.Cells("SubventionMotif_Lib").Text), CType(row.Cells("SubventionAttrib_Mnt").Value, Integer), 0, CBool(row.Cells("SubventionAttrib_Paiement_Separe").Value), CBool(row.Cells("SubventionAttrib_Avant_RP").Value), row.Cells("SubventionAttrib_Num").Value) = False Then
                    Return False
                End If
                If EvenementCreancePendantSauvegarde = True Then
                    If SetEvenFicheELRETRA(_Hote_Id, sEventFiche, CType(cboFiltrePeriode.Value, Integer)) = False Then Return False
                End If
            End If
        Next

        Dim DtrSubv As DataRow
        ' Any stored amount row whose number was not kept in the grid was removed by the user, so
        ' it is deleted and logged as "Suppr Aide".
        For Each DtrSubv In Me.Creance.ListeSubventionMnt.Tables(0).Rows
            If LstSubventionUpdate.Contains(DtrSubv("SubventionAttrib_Num")) = False Then
                sEventFiche = "Suppr Aide : " & AmountToDecimal(DtrSubv("SubventionAttrib_Mnt")) & " " & GetCurrencySymbol()
                sEventFiche += " (" & GetSubventionLibCourt(DtrSubv("Subvention_Id"))
                sEventFiche += IIf(CBool(DtrSubv("SubventionAttrib_Avant_RP")) = True, ", Av. RP", ", Ap. RP")
                sEventFiche += IIf(CBool(DtrSubv("SubventionAttrib_Paiement_Separe")) = True, ", Pai. sép.", "") & ")"
                sEventFiche += IIf(DtrSubv("SubventionMotif_Lib").ToString.Trim.Length > 0, " (Motif : " & DtrSubv("SubventionMotif_Lib").ToString.Trim & ")", "")

                If Me.Creance.DeleteSubvention(DtrSubv("SubventionAttrib_Id"), CBool(IIf(IsDBNull(DtrSubv("SubventionAttrib_Constat")) = True, False, True))) = False Then
                    Return False
                End If

                If SetEvenFicheELRETRA(_Hote_Id, sEventFiche, CType(cboFiltrePeriode.Value, Integer)) = False Then Return False
            End If
        Next

        ' The slots run in order 0 to 4 even when only grid rows changed. An unchanged slot that
        ' holds a subsidy still gets an UpdateSubvention call, but no event.
        If UpdateSubventionTaux(0, CType(cboSubventionTauxZ.Value, Integer), cboSubventionTauxZMotif.Text, txtSubventionTauxZ_Num, chkSubventionTauxZPaiementSepare.Checked) = False Then
            Return False
        End If
        If UpdateSubventionTaux(1, CType(cboSubventionTauxA.Value, Integer), cboSubventionTauxAMotif.Text, txtSubventionTauxA_Num, chkSubventionTauxAPaiementSepare.Checked) = False Then
            Return False
        End If
        If UpdateSubventionTaux(2, CType(cboSubventionTauxB.Value, Integer), cboSubventionTauxBMotif.Text, txtSubventionTauxB_Num, chkSubventionTauxBPaiementSepare.Checked) = False Then
            Return False
        End If
        If UpdateSubventionTaux(3, CType(cboSubventionTauxC.Value, Integer), cboSubventionTauxCMotif.Text, txtSubventionTauxC_Num, chkSubventionTauxCPaiementSepare.Checked) = False Then
            Return False
        End If
        If UpdateSubventionTaux(4, CType(cboSubventionTauxD.Value, Integer), cboSubventionTauxDMotif.Text, txtSubventionTauxD_Num, chkSubventionTauxDPaiementSepare.Checked) = False Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Détermine si une subvention (hors taux) a été modifiée/ajoutée/supprimée
    ''' </summary>
    Private Function IsSubventionMontantModifiee(ByVal num As Integer, ByVal newSubvention_Id As Integer, _
                                    ByVal newMotif_Lib As String, _
                                    ByVal newMontant As Integer, _
                                    ByVal newPaiementSepare As Boolean, _
                                    ByVal newAvRP As Boolean, _
                                    ByRef sMsgEventFiche As String) As Boolean
        ' -1 for Subvention_Id means "no stored row"; with no match every old value keeps these
        ' defaults, and the message shows them as the old side.
        Dim Subvention_Id As Integer = -1, Motif_Lib As String = String.Empty, Montant As Integer = 0
        Dim AvRP As Boolean = Nothing, PaiementSepare As Boolean = False, bModif As Object = False
        ' Only the first row carrying this attribution number is read.
        Dim DtrSubvention() As DataRow = Me.Creance.ListeSubventionMnt.Tables(0).Select("SubventionAttrib_Num = " & num)

        If DtrSubvention.Length > 0 Then
            Subvention_Id = DtrSubvention(0)("Subvention_Id")
            Motif_Lib = DtrSubvention(0)("SubventionMotif_Lib")
            Montant = DtrSubvention(0)("SubventionAttrib_Mnt")
            PaiementSepare = DtrSubvention(0)("SubventionAttrib_Paiement_Separe")
            AvRP = DtrSubvention(0)("SubventionAttrib_Avant_RP")
        End If

        ' Differing ids cover add, remove and replace: stored -1 with a new id, or the reverse.
        ' When both are -1 nothing has changed, and the remaining fields are compared only when
        ' the ids match.
        If newSubvention_Id <> Subvention_Id Then
            bModif = True
        ElseIf newSubvention_Id <> -1 Then
            ' String.CompareTo is case-sensitive, so a motif changed only in letter case counts as
            ' a change here.
            If newMotif_Lib.CompareTo(Motif_Lib) <> 0 Then bModif = True
            If newMontant <> Montant Then bModif = True
            If newPaiementSepare <> PaiementSepare Then bModif = True
            If newAvRP <> AvRP Then bModif = True
        End If

        If CBool(bModif) = True Then
            ' Old values come first, then "->" and the new ones; only the new motif is shown.
            ' Example: amount 500 to 700 gives "Modif Aide : <500> ... -> <700> ...", each amount
            ' passed through AmountToDecimal.
            sMsgEventFiche = "Modif Aide : " & AmountToDecimal(Montant) & " " & GetCurrencySymbol()
            sMsgEventFiche += " (" & GetSubventionLibCourt(Subvention_Id)
            sMsgEventFiche += IIf(AvRP = True, ", Av. RP", ", Ap. RP")
            sMsgEventFiche += IIf(PaiementSepare = True, ", Pai. sép.", "") & ")"
            sMsgEventFiche += " -> " & AmountToDecimal(newMontant) & " " & GetCurrencySymbol()
            sMsgEventFiche += " (" & GetSubventionLibCourt(newSubvention_Id)
            sMsgEventFiche += IIf(newAvRP = True, ", Av. RP", ", Ap. RP")
            sMsgEventFiche += IIf(newPaiementSepare = True, ", Pai. sép.", "") & ")"
            sMsgEventFiche += IIf(newMotif_Lib.Trim.Length > 0, " (Motif : " & newMotif_Lib.Trim & ")", "")
        End If

        Return CBool(bModif)
    End Function

    ''' <summary>
    ''' Détermine si une subvention à taux a été modifiée/ajoutée/supprimée
    ''' </summary>
    ''' <returns>True = modif / False = pas de modif</returns>
    Private Function IsSubventionTauxModifiee(ByVal num As Integer, ByVal newSubvention_Id As Integer, _
                                ByVal newMotif_Lib As String, _
                                ByVal newTaux As Integer, _
                                ByVal newPaiementSepare As Boolean) As Boolean
        ' Rate rows are looked up in ListeSubventionTaux by their slot index stored as
        ' SubventionAttrib_Num. Only the id, motif and rate decide the result; newPaiementSepare
        ' is not compared.
        Dim Subvention_Id As Integer = -1, Motif_Lib As String = String.Empty, Taux As Integer = 0, _
                PaiementSepare As Boolean = False
        Dim DtrSubvention() As DataRow = Me.Creance.ListeSubventionTaux.Tables(0).Select("SubventionAttrib_Num = " & num)

        If DtrSubvention.Length > 0 Then
            Subvention_Id = DtrSubvention(0)("Subvention_Id")
            Motif_Lib = DtrSubvention(0)("SubventionMotif_Lib")
            Taux = DtrSubvention(0)("SubventionAttrib_Taux")
            PaiementSepare = DtrSubvention(0)("SubventionAttrib_Paiement_Separe")
        End If

        If newSubvention_Id <> Subvention_Id Then
            ' Ajout ou suppression
            Return True
        ElseIf newSubvention_Id <> -1 Then
            ' Modif
            If newMotif_Lib.CompareTo(Motif_Lib) <> 0 Then Return True
            If newTaux <> Taux Then Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Ajout/modification/suppression d'une subvention à taux.
    ''' </summary>
    ''' <param name="num">0=taux Z ; 1=taux A ; 2=taux B ; 3=taux C ; 4=taux D</param>
    ''' <param name="newMotif_Lib">Texte quelconque saisi par l'utilisateur.</param>
    ''' <returns>False = erreur</returns>
    Private Function UpdateSubventionTaux(ByVal num As Integer, ByVal newSubvention_Id As Integer, _
                                ByVal newMotif_Lib As String, _
                                ByVal newTaux As Integer, _
                                ByVal newPaiementSepare As Boolean) As Boolean
        ' bConstat starts True but is used only by the update and delete branches, which are
        ' reached only when a stored row set it.
        Dim SubventionAttrib_Id As Object = -1, Subvention_Id As Integer = -1, Motif_Lib As String = String.Empty, Taux As Integer = 0, _
                PaiementSepare As Boolean = False, bModif As Boolean = False, bConstat As Boolean = True
        Dim DtrSubvention() As DataRow = Me.Creance.ListeSubventionTaux.Tables(0).Select("SubventionAttrib_Num = " & num)

        If DtrSubvention.Length > 0 Then
            SubventionAttrib_Id = DtrSubvention(0)("SubventionAttrib_Id")
            Subvention_Id = DtrSubvention(0)("Subvention_Id")
            Motif_Lib = DtrSubvention(0)("SubventionMotif_Lib")
            Taux = DtrSubvention(0)("SubventionAttrib_Taux")
            PaiementSepare = DtrSubvention(0)("SubventionAttrib_Paiement_Separe")
            bConstat = CBool(IIf(IsDBNull(DtrSubvention(0)("SubventionAttrib_Constat")) = True, False, True))
        End If

        ' Same rule as the check function: a differing id is an add, remove or replace; with equal
        ' ids only the motif (case-sensitive) and the rate count.
        If newSubvention_Id <> Subvention_Id Then
            ' Ajout ou suppression
            bModif = True
        ElseIf newSubvention_Id <> -1 Then
            ' Modif
            If newMotif_Lib.CompareTo(Motif_Lib) <> 0 OrElse newTaux <> Taux Then bModif = True
        End If

        Dim Action As String = ""
        Dim sEventFiche As String = ""
        Dim TypeDeSubvention As String = ""

        ' The slot number only picks the label used in the event text; any value outside 0 to 4 is
        ' labelled "??".
        Select Case num
            Case 0 : TypeDeSubvention = "Aide à taux Z"
            Case 1 : TypeDeSubvention = "Aide à taux A"
            Case 2 : TypeDeSubvention = "Aide à taux B"
            Case 3 : TypeDeSubvention = "Aide à taux C"
            Case 4 : TypeDeSubvention = "Aide à taux D"
            Case Else : TypeDeSubvention = "Aide à taux ??"
        End Select

        ' A new id with no stored row inserts, an id on both sides updates (even when unchanged),
        ' and a cleared slot with a stored row deletes. When both are -1 nothing is done and the
        ' message stays empty.
        If newSubvention_Id <> -1 Then
            If Subvention_Id = -1 Then
                ' Ajout
                sEventFiche = "Ajout " & TypeDeSubvention & " : " & GetSubventionLibCourt(newSubvention_Id) & " " & AmountToDecimal(newTaux) & " %"
                sEventFiche += IIf(newMotif_Lib.Trim.Length > 0, " (Motif : " & newMotif_Lib.Trim & ")", "")
                ' Slots 0 to 2 (Z, A, B) pass True for the before-RP argument and slots 3 to 4
                ' pass False. The slot number is used as the attribution number, which ties the
                ' row to its slot. Example: inserting slot 3 passes False and number 3.
                If Me.Creance.InsertSubvention(newSubvention_Id, GetIdSubventionMotif(newMotif_Lib), 0, newTaux, newPaiementSepare, IIf(num <= 2, True, False), num) = False Then Return False

            Else
                ' Modif
                sEventFiche = "Modif " & TypeDeSubvention & " : " & GetSubventionLibCourt(Subvention_Id) & " " & AmountToDecimal(Taux) & " %"
                sEventFiche += " -> " & GetSubventionLibCourt(newSubvention_Id) & " " & AmountToDecimal(newTaux) & " %"
                sEventFiche += IIf(newMotif_Lib.Trim.Length > 0, " (Motif : " & newMotif_Lib.Trim & ")", "")
                If Me.Creance.UpdateSubvention(SubventionAttrib_Id, CBool(bConstat), newSubvention_Id, GetIdSubventionMotif(newMotif_Lib), 0, newTaux, newPaiementSepare, IIf(num <= 2, True, False), num) = False Then Return False
            End If

        ElseIf Subvention_Id <> -1 Then
            ' Suppr
            sEventFiche = "Suppr " & TypeDeSubvention & " : " & GetSubventionLibCourt(Subvention_Id) & " " & AmountToDecimal(Taux) & " %"
            sEventFiche += IIf(Motif_Lib.Trim.Length > 0, " (Motif : " & Motif_Lib.Trim & ")", "")
            If Me.Creance.DeleteSubvention(SubventionAttrib_Id, CBool(bConstat)) = False Then Return False
        End If

        ' An unchanged update builds a message but writes no event because bModif stays False.
        If bModif = True AndAlso sEventFiche.Length > 0 Then
            If SetEvenFicheELRETRA(_Hote_Id, sEventFiche, CType(cboFiltrePeriode.Value, Integer)) = False Then Return False
        End If
        Return True
    End Function

#End Region

#Region " Rappels "

    ''' <summary>
    ''' The stored Hote_Forfait amount at index 0 is compared with txtRappelForfait_Num, and the
    ''' motifs are compared after ToLower, so a motif changed only in case triggers nothing.
    ''' bUpdateNecessaire is set before the branches, so an edit where both amounts are 0 still sets
    ''' it, even though that path returns without writing anything.
    ''' </summary>
    Private Function UpdateRappelForfait(ByRef bUpdateNecessaire As Boolean) As Boolean
        If Me.Creance.MontantRappel(RappelFamille.Hote_Forfait, 0) <> txtRappelForfait_Num OrElse txtRappelForfaitMotif.Text.ToLower.CompareTo(Me.Creance.MotifRappel(RappelFamille.Hote_Forfait, 0).ToLower) <> 0 Then
            Dim sEvent As String
            Dim bResult As Boolean

            bUpdateNecessaire = True

            ' A stored amount of 0 means no reminder exists yet: a positive new amount inserts
            ' one, and 0 leaves everything as it is.
            If Me.Creance.MontantRappel(RappelFamille.Hote_Forfait, 0) = 0 Then
                If txtRappelForfait_Num > 0 Then
                    ' Ajout
                    sEvent = "Ajout Rappel Forfait : " & AmountToDecimal(txtRappelForfait_Num) & " " & GetCurrencySymbol()
                    sEvent += IIf(txtRappelForfaitMotif.Text.Trim.Length > 0, " (Motif : " & txtRappelForfaitMotif.Text.Trim & ")", "")
                    bResult = Me.Creance.InsertRappel(RappelFamille.Hote_Forfait, -1, "", txtRappelForfait_Num, txtRappelForfaitMotif.Text, False, False, -1)
                Else
                    ' Rien
                    Return True
                End If
            ElseIf txtRappelForfait_Num = 0 Then
                ' Suppression
                sEvent = "Suppr Rappel Forfait : " & AmountToDecimal(Me.Creance.MontantRappel(RappelFamille.Hote_Forfait, 0)) & " " & GetCurrencySymbol()
                sEvent += IIf(Me.Creance.MotifRappel(RappelFamille.Hote_Forfait, 0).Trim.Length > 0, " (Motif : " & Me.Creance.MotifRappel(RappelFamille.Hote_Forfait, 0).Trim & ")", "")
                bResult = Me.Creance.DeleteRappel(RappelFamille.Hote_Forfait)
            Else
                ' Modification
                sEvent = "Modif Rappel Forfait : " & AmountToDecimal(Me.Creance.MontantRappel(RappelFamille.Hote_Forfait, 0)) & " " & GetCurrencySymbol()
                sEvent += " -> " & AmountToDecimal(txtRappelForfait_Num) & " " & GetCurrencySymbol()
                sEvent += IIf(txtRappelForfaitMotif.Text.Trim.Length > 0, " (Motif : " & txtRappelForfaitMotif.Text.Trim & ")", "")
                bResult = Me.Creance.UpdateRappel(RappelFamille.Hote_Forfait, txtRappelForfait_Num, txtRappelForfaitMotif.Text)
            End If

            ' The event is written before bResult is looked at, so it is logged whatever the
            ' Creance call returned. A failed event write returns False before that result is
            ' returned.
            If SetEvenFicheELRETRA(_Hote_Id, sEvent, CType(cboFiltrePeriode.Value, Integer)) = False Then Return False
            Return bResult
        End If
        Return True
    End Function

#End Region

End Class
