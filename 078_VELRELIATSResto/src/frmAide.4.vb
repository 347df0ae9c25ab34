' Drives the aid form's load, lazy tab loading, report printing and aid grid guards. On load, a
' query for aids with a Bareme_Id decides whether the Attribution tab and its reset checkbox are
' shown. Printing follows optEdition: a builder method fills a DataSet, it is written to a
' numbered XML file in EditionDir, and a Crystal viewer shows the report with a title, filter
' text, sort and extra values. The 405 and 407 RTF templates, edited through the two RTF buttons,
' go into those reports as Content_Rtf. The grid handlers keep aids from the configured RENMEMEX
' source from being changed.
#Region " Imports "
Option Strict Off
Option Explicit On 


Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

Imports VELRELIA.Affichage
Imports VELRELIA.Affichage.Affichage.Message
Imports VELRELIA.[Global]
Imports VELRELIA.Edition
Imports VELRELIA.ControlsLook
#End Region

Partial Public Class frmAide
    Inherits VELRELIA.Forms.FormTS

    Private Sub frmAide_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As New DataSet

        ' The query fills the table "NbAidesBareme" with every aid linked to a scale. If it fails,
        ' the error is shown and both controls keep their designer visibility.
        If Not Variables.BDD.ExecuteSelect("SELECT * FROM AID_Aide WHERE Bareme_Id IS NOT NULL", "NbAidesBareme", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' One matching row is enough to show the Attribution tab and the checkbox. Zero rows
            ' hides both.
            If ds.Tables("NbAidesBareme").Rows.Count > 0 Then
                chkRazUniquementAideBareme.Visible = True
                tabAide.Tabs("Attribution").Visible = True
            Else
                chkRazUniquementAideBareme.Visible = False
                tabAide.Tabs("Attribution").Visible = False
            End If
        End If

        ' The handler is attached only at the end of Load, so tab changes before this point do not
        ' trigger ChargeTabAide.
        AddHandler tabAide.SelectedTabChanged, AddressOf tabAide_SelectedTabChanged
    End Sub

    Private Sub tabAide_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' A selected tab whose Tag is Nothing or False goes through ChargeTabAide. A Tag of True
        ' skips the load.
        If tabAide.SelectedTab.Tag Is Nothing Or tabAide.SelectedTab.Tag = False Then
            ChargeTabAide()
        End If
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        Cursor.Current = Curseur(Curseurs.Attente)

        Dim ds As DataSet
        Dim oEdit As XMLEdit
        Dim sReportTitle As String
        Dim sWhereText As String
        Dim iNomEtat As Integer
        Dim ht As Hashtable
        Dim tri As TS_ComboTri
        Dim sPath As String = Variables.EditionDir & "\"

        ' The XMLEdit works on file 400 in FilterDir and is given tabPageEdition. This happens
        ' before any report is built, even when the report later turns out to have no data.
        oEdit = New XMLEdit(Variables.FilterDir & "\" & 400)
        oEdit.WriteSelect(tabPageEdition, False)

        ds = Nothing
        sReportTitle = String.Empty
        tri = Nothing
        sWhereText = String.Empty
        ht = Nothing

        ' An option value that matches no Case leaves ds as Nothing. The no-data message at the
        ' end then covers it.
        Select Case optEdition.Value.ToString
            Case "Detail"
                ds = EditionDetail()
                iNomEtat = 401
                tri = triDetail
                sWhereText = filterDetail.WhereValueToText

                sReportTitle = "AIDES CONSOMMÉES "

            Case "Recap"
                Dim iParticipationFamilleAide_NbRepas As Decimal = 0
                Dim iParticipationFamilleAide_MntRepas As Decimal = 0
                Dim iParticipationFamilleNonAide_NbRepas As Decimal = 0
                Dim iParticipationFamilleNonAide_MntRepas As Decimal = 0

                ' The four totals start at zero and are passed in. Whatever they hold afterwards
                ' is forwarded to the report as named values under the same keys.
                ds = EditionRecap(iParticipationFamilleAide_NbRepas, _
                                  iParticipationFamilleAide_MntRepas, _
                                  iParticipationFamilleNonAide_NbRepas, _
                                  iParticipationFamilleNonAide_MntRepas)

                iNomEtat = 402
                tri = Nothing
                sWhereText = filterRecap.WhereValueToText
                sReportTitle = "RECAPITULATIF DES AIDES CONSOMMÉES "

                ht = New Hashtable
                ht.Add("iParticipationFamilleAide_NbRepas", iParticipationFamilleAide_NbRepas)
                ht.Add("iParticipationFamilleAide_MntRepas", iParticipationFamilleAide_MntRepas)
                ht.Add("iParticipationFamilleNonAide_NbRepas", iParticipationFamilleNonAide_NbRepas)
                ht.Add("iParticipationFamilleNonAide_MntRepas", iParticipationFamilleNonAide_MntRepas)

            Case "ParticipationFamille"
                ds = EditionParticipationFamille()
                iNomEtat = 403
                tri = triParticipationFamille
                sWhereText = filterParticipationFamille.WhereValueToText
                sReportTitle = "PARTICIPATION DES FAMILLES "

            Case "AvisFamille"
                ds = EditionAvisFamille()
                iNomEtat = 405
                tri = Nothing
                sWhereText = ""
                sReportTitle = "AVIS DETAILLE DES AIDES AUX FAMILLES "

                ' This read uses sPath before ".xml" is appended below, so it opens
                ' EditionDir\405.rtf, the template edited by cmdEditerRTFAvisFamille.
                Dim f As New IO.FileRW(sPath & iNomEtat.ToString & ".rtf")

                ht = New Hashtable
                ht.Add("Content_Rtf", f.ReadText)
            Case "DecisionAide"
                ds = EditionDecisionAide()
                iNomEtat = 407
                tri = Nothing
                sWhereText = ""
                sReportTitle = "DÉCISION D'AIDE À LA RESTAURATION SCOLAIRE" & vbCrLf & _
                          "ANNÉE SCOLAIRE " & Data.GetAnneeScolaire(Date.Now)

                Dim f As New IO.FileRW(sPath & iNomEtat.ToString & ".rtf")

                ht = New Hashtable
                ht.Add("Content_Rtf", f.ReadText)
            Case "HoteAide"
                ds = EditionHoteAide()
                iNomEtat = 404
                tri = Nothing
                sWhereText = " "
                sReportTitle = "LISTE DES HOTES AIDES"

            Case "HoteBareme"
                ds = EditionHoteBareme()
                iNomEtat = 406
                tri = triHoteBareme
                sWhereText = filterHoteBareme.WhereValueToText
                sReportTitle = "LISTE DES TRANCHES DES HOTES"

                ht = New Hashtable
                ' CBool turns the stored parameter text into the flag the report receives.
                ht.Add("bUseRevenuFiscalAuLieuDeQF", CBool(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur))

        End Select
        ' For example, Detail gives EditionDir\401.xml. This works because every branch set
        ' iNomEtat before this line.
        sPath &= iNomEtat.ToString & ".xml"

        ' Only the first table is checked for rows.
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                ' Any earlier export of the same report is deleted first, then the data is written
                ' with its inline schema.
                If System.IO.File.Exists(sPath) Then System.IO.File.Delete(sPath)
                ds.WriteXml(sPath, XmlWriteMode.WriteSchema)

                ' AvisFamille (405) and HoteBareme (406) titles leave out the usage text.
                If iNomEtat <> 405 AndAlso iNomEtat <> 406 Then
                    sReportTitle &= vbCrLf & EditionUsage.ValeurToText
                End If

                ' Every report except HoteBareme gets a period line. Equal start and end days give
                ' "Journée du" plus the long date; otherwise the line reads "Période du <start> au
                ' <end>".
                If iNomEtat <> 406 Then
                    If dtPeriodeEdition.DateDebut.ToShortDateString = dtPeriodeEdition.DateFin.ToShortDateString Then
                        sReportTitle &= vbCrLf & "Journée du " & _
                                        DateTime.DateTime.ToShortDateString(dtPeriodeEdition.DateDebut, True)
                    Else
                        sReportTitle &= vbCrLf & "Période du " & dtPeriodeEdition.DateDebut.ToShortDateString & " au " & dtPeriodeEdition.DateFin.ToShortDateString
                    End If
                End If

                With New Crystal.frmCrystal(cboImprimante.PrinterName)
                    ' The PrintEtat overload depends on the sort and filter. With no sort control
                    ' or no sort value, only the filter text is passed. A sort with empty filter
                    ' text uses the sort-only overload, and otherwise both are passed. For
                    ' example, Detail with a chosen sort and an empty filter takes the sort-only
                    ' call.
                    If tri Is Nothing OrElse tri.DataValue Is Nothing Then
                        .PrintEtat(iNomEtat, 1, sReportTitle, sWhereText, ht)
                    Else
                        If sWhereText = "" Then
                            .PrintEtat(iNomEtat, 1, sReportTitle, CType(tri.DataValue, Tri), ht)
                        Else
                            .PrintEtat(iNomEtat, 1, sReportTitle, sWhereText, CType(tri.DataValue, Tri), ht)
                        End If
                    End If
                    ' The viewer is modal, so Dispose runs only after the user closes it.
                    .ShowDialog()
                    .Dispose()
                End With
            Catch ex As Exception
                ' Errors from writing the XML or printing are reported here, and the cursor is
                ' still reset below.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If


        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub
   
    Private Sub dtPeriodeEdition_ValueChanged() Handles dtPeriodeEdition.ValueChanged
        ' A new period rebuilds the filters through InitFilter.
        InitFilter()
    End Sub

    Private Sub optEdition_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optEdition.ValueChanged
        ' Each report enables only the inputs it uses. Detail, Recap and HoteAide fall into Case
        ' Else with every input enabled, while HoteBareme and DecisionAide disable the period
        ' picker.
        Select Case optEdition.Value
            Case "ParticipationFamille"
                grdSourceEdition.Enabled = False
                EditionUsage.Enabled = True
                dtPeriodeEdition.Enabled = True
            Case "AvisFamille"
                grdSourceEdition.Enabled = False
                EditionUsage.Enabled = False
                dtPeriodeEdition.Enabled = True
            Case "HoteBareme", "DecisionAide"
                grdSourceEdition.Enabled = False
                EditionUsage.Enabled = False
                dtPeriodeEdition.Enabled = False
            Case Else
                grdSourceEdition.Enabled = True
                EditionUsage.Enabled = True
                dtPeriodeEdition.Enabled = True
        End Select
    End Sub

    Private Sub cmdEditerRTFAvisFamille_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditerRTFAvisFamille.Click
        Try

            Dim sUtilitairePath As String
            ' The editor path comes from the sCheminLocal setting, which defaults to C:\VELRELIA.
            sUtilitairePath = Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe"

            ' Opens the AvisFamille template (405.rtf), the same file cmdImprimer_Click reads for
            ' that report.
            IO.File.OpenRTF(sUtilitairePath, Variables.EditionDir & "\" & 405 & ".rtf")
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdEditerRTFDecisionAide_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditerRTFDecisionAide.Click
        Try

            Dim sUtilitairePath As String
            sUtilitairePath = Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe"

            ' Opens the DecisionAide template (407.rtf), the file read when printing report 407.
            IO.File.OpenRTF(sUtilitairePath, Variables.EditionDir & "\" & 407 & ".rtf")
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#Region " Cacher la source de l'aide sur le grid des aides "

    Private Sub grdAide_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdAide.BeforeCellActivate
        ' Aids from the RENMEMEX source are locked only in edit mode and only when the RENMEMEX feature is
        ' in use. A configured source id of zero or less locks nothing. Any error while checking
        ' is swallowed, so the cell can then be activated.
        If grdAide.ModeEdit = ModeEdit.Edition AndAlso [Global].Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.RENMEMEX) Then
            Try
                Dim iSourceAideId As Integer = CollectiviteValraZo.GetConfigSourceAide()
                ' A row is locked when its Source_Id equals the configured id. Cancelling the
                ' activation stops the user from entering the cell.
                If iSourceAideId > 0 AndAlso e.Cell.Row.Cells("Source_Id").Value = iSourceAideId Then
                    MessageBox.Show("Les aides de la Région Ile de France (RENMEMEX) ne sont pas modifiables.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    e.Cancel = True
                    Exit Sub
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub grdAide_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdAide.CellChange
        ' Unlike BeforeCellActivate, this check runs in any grid mode whenever the RENMEMEX
        ' feature is in use.
        If [Global].Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.RENMEMEX) Then
            Try
                Dim iSourceAideId As Integer = CollectiviteValraZo.GetConfigSourceAide()
                If iSourceAideId > 0 Then

                    ' The row is committed before its Source_Id is read.
                    e.Cell.Row.Update()

                    Dim ancValue As Object = e.Cell.OriginalValue
                    Dim iValue As String = e.Cell.Row.Cells("Source_Id").Value

                    ' Source_Id is cleared and then set back to the same value that was read just
                    ' before.
                    e.Cell.Row.Cells("Source_Id").Value = DBNull.Value
                    e.Cell.Row.Cells("Source_Id").Value = iValue

                    ' On a match, the cell gets its OriginalValue back and the row is committed
                    ' again, which undoes the edit.
                    If e.Cell.Row.Cells("Source_Id").Value = iSourceAideId Then
                        MessageBox.Show("Les aides de la Région Ile de France (RENMEMEX) ne sont pas modifiables.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        e.Cell.Value = ancValue
                        e.Cell.Row.Update()
                        Exit Sub
                    End If
                End If

            Catch ex As Exception

            End Try
        End If
    End Sub

#End Region

#Region " Remplacemet Point Virgule pour Rep Util = USA "

    Private Sub grdAide_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdAide.KeyPress
        ' A typed "." is swallowed and replaced by the environment's decimal separator, so numbers
        ' entered on a US keyboard still use the local separator.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(Environnement.Environnement.GetDecimalSeparator)
        End If
    End Sub

#End Region

End Class
