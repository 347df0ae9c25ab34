' Manages deposit slips and their payment history on this form. It lays out the history grid,
' deletes the selected slip inside a database transaction, decides whether a slip may be deleted,
' prints a duplicate of a slip through an XML export and a report window, and refreshes or loads
' the form's tabs. Most methods read the first selected row of grdBE, so a slip must be selected
' before they run. The history grid's DataTable feeds the duplicate print, and the shared BDD
' connection carries every query.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.DateTime
Imports VELRELIA.Database
Imports VELRELIA.Config
Imports VELRELIA.IO
Imports VELRELIA.Conversion
Imports VELRELIA.Crystal
Imports VELRELIA.Validation
Imports VELRELIA.DataClass
Imports VELRELIA.Edition
Imports VELRELIA.ControlsLook

Imports System.IO
Imports System.Data
Imports System.Resources

Partial Public Class frmBE
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Takes captions from rmLibelle using the key "&lt;form name&gt;.&lt;column key&gt;". It then
    ''' normalises Hote_EleCom values containing a comma to one type, checked in the order Axess,
    ''' Saga, Pegase, Sigale. For example, a value holding both the Saga and Axess strings becomes
    ''' the Axess string, and one holding none of the four becomes empty. Values without a comma are
    ''' left unchanged.
    ''' </summary>
    Private Sub ModifGridEncaissHisto()
        Dim oGridBand As UltraGridBand
        Dim oDRow As DataRow

        oGridBand = grdEncaissHisto.Bands(0)

        Dim ugB As UltraGridColumn
        For Each ugB In grdEncaissHisto.Bands(0).Columns
            ugB.Header.Caption = rmLibelle.GetString(Me.Name + "." + ugB.Key)
        Next

        oGridBand.Columns("Journal_Date_Heure_Action").CellActivation = Activation.NoEdit
        oGridBand.Columns("JournalEncaiss_Id").Hidden = True
        oGridBand.Columns("Numero_Bulletin").Hidden = True
        ' The disposable-card column shows only when the UseCarteJetable parameter converts to
        ' True.
        oGridBand.Columns("Jet_Cj").Hidden = Not CType(ListParametre("UseCarteJetable").Parametre_Valeur, Boolean)
        oGridBand.Columns("Journal_Mnt_Debit_Num").Hidden = True

        oGridBand.Columns("Journal_Date_Heure_Action").Width = 120
        oGridBand.Columns("Compte_Lib").Width = 160
        oGridBand.Columns("Hote_Elenom").Width = 140
        oGridBand.Columns("Jet_Cj").Width = 70
        oGridBand.Columns("Hote_Carte").Width = 70
        oGridBand.Columns("Journal_Piece").Width = 55
        oGridBand.Columns("Journal_Mnt_Debit").Width = 70
        oGridBand.Columns("JournalEncaiss_Etab_Payeur").Width = 130
        oGridBand.Columns("JournalEncaiss_Lieu_Compens").Width = 120
        oGridBand.Columns("JournalEncaiss_Num_Chq").Width = 120
        oGridBand.Columns("JournalEncaiss_Tireur").Width = 120
        oGridBand.Columns("Hote_Carte").CellAppearance.TextHAlign = HAlign.Right
        oGridBand.Columns("Jet_Cj").CellAppearance.TextHAlign = HAlign.Right
        oGridBand.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = HAlign.Right
        oGridBand.Columns("Journal_Piece").CellAppearance.TextHAlign = HAlign.Right

        ' Edits the bound DataTable rows directly rather than the grid cells.
        For Each oDRow In CType(grdEncaissHisto.DataSource, DataTable).Rows
            If oDRow("Hote_EleCom").ToString().Contains(",") Then
                If oDRow("Hote_EleCom").ToString().Contains(rmTypeHote.GetString(eTypeHote.Axess)) Then
                    oDRow("Hote_EleCom") = rmTypeHote.GetString(eTypeHote.Axess)
                Else
                    If oDRow("Hote_EleCom").ToString().Contains(rmTypeHote.GetString(eTypeHote.Saga)) Then
                        oDRow("Hote_EleCom") = rmTypeHote.GetString(eTypeHote.Saga)
                    Else
                        If oDRow("Hote_EleCom").ToString().Contains(rmTypeHote.GetString(eTypeHote.Pegase)) Then
                            oDRow("Hote_EleCom") = rmTypeHote.GetString(eTypeHote.Pegase)
                        Else
                            If oDRow("Hote_EleCom").ToString().Contains(rmTypeHote.GetString(eTypeHote.Sigale)) Then
                                oDRow("Hote_EleCom") = rmTypeHote.GetString(eTypeHote.Sigale)
                            Else
                                oDRow("Hote_EleCom") = String.Empty
                            End If
                        End If
                    End If
                End If
            End If
        Next

        ' Pushes pending grid edits to the data source once normalisation is done.
        grdEncaissHisto.UpdateData()

    End Sub

    ''' <summary>
    ''' Runs the steps in sequence: open, begin transaction, unlink journal entries, delete the
    ''' slip, commit, close. The first failure shows BDD.ErrorMessage, and none of the later steps
    ''' run. The grid refresh and the event log happen only when every database step succeeds.
    ''' </summary>
    Private Sub DeleteBE()

        Cursor.Current = Curseur(Curseurs.Defaut)

        If (BDD.Open() = False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf (BDD.BeginTransaction(False) = False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim sSQL As String

            ' Journal entries are detached from the slip before it is deleted, so no entry is left
            ' pointing at a removed BE_Id.
            sSQL = "UPDATE TSC_JournalEncaiss "
            sSQL += "SET "
            sSQL += "Be_Id = Null "
            ' The id is the cell text of the first selected row and is concatenated into the SQL,
            ' so a selected row is required.
            sSQL += "WHERE BE_Id = " & grdBE.Selected.Rows(0).Cells("BE_Id").Text & " "
            If (BDD.ExecuteUpdate(sSQL, False) = False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                sSQL = "DELETE "
                sSQL += "FROM TSC_BE "
                sSQL += "WHERE BE_Id = " & grdBE.Selected.Rows(0).Cells("BE_Id").Text & " "
                If (BDD.ExecuteDelete(sSQL, False) = False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf (BDD.CommitTransaction(False) = False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf (BDD.Close() = False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' Be_Num is read from the selection before SelectBE reloads grdBE.
                    Call Evenement.SetEvenSoft(Acte.Suppression_BE, "Suppression BE N°" & grdBE.Selected.Rows(0).Cells("Be_Num").Text)

                    ' ActiveRowSave must come before SelectBE and ActiveRowRestaure after it,
                    ' bracketing the reload.
                    grdBE.ActiveRowSave()

                    Call SelectBE()

                    grdBE.ActiveRowRestaure()

                    ' The history rows belonged to the deleted slip, so the grid is emptied.
                    grdEncaissHisto.DataSource = Nothing

                    ResetTab()
                End If
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Sablier)

    End Sub

    ''' <summary>
    ''' A slip with a null Etab_Id covers all establishments. In that case its date must be
    ''' modifiable for every row of TSF_Etab: the first False returns False, and an empty table
    ''' returns True. A failed query shows the error and returns False. Otherwise a single
    ''' Journal.IsModifiable check on the slip's own establishment decides.
    ''' </summary>
    Private Function IsSupprimableBE(ByVal row As UltraGridRow) As Boolean

        Dim sTitre As String = String.Empty
        Dim dsEtab As New DataSet
        Dim blnOk As Boolean

        If IsDBNull((row.Cells("Etab_Id").Value)) Then
            If (BDD.ExecuteSelect("SELECT Etab_Id FROM TSF_Etab", "Etab", dsEtab) = False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            For Each oDRow As DataRow In dsEtab.Tables("Etab").Rows
                blnOk = Journal.IsModifiable(CDate(row.Cells("Be_Date").Value), CType(oDRow("Etab_Id"), Integer))
                If blnOk = False Then
                    Return False
                End If
            Next

            Return True
        End If


        Return Journal.IsModifiable(CDate(row.Cells("Be_Date").Value), CInt(row.Cells("Etab_Id").Value))

    End Function

    ''' <summary>
    ''' Rebuilds the report's XML file from the history grid. The file is named after the integer
    ''' value of Etat.BE inside EditionDir. The old file is deleted first, so the report opens only
    ''' when fresh data was written.
    ''' </summary>
    Private Sub ImprimeDuplicata()

        Dim sNomFichierXml As String

        Dim dsDonneeEdit As DataSet

        Cursor.Current = Curseur(Curseurs.Defaut)

        sNomFichierXml = EditionDir + "\" & CInt(Etat.BE) & ".xml"

        Try
            If System.IO.File.Exists(sNomFichierXml) = True Then
                System.IO.File.Delete(sNomFichierXml)
            End If

            dsDonneeEdit = New DataSet

            ' Copies the table so renaming it does not affect the grid's data source. If the grid
            ' has no data source, this line throws and the catch shows the exception message.
            dsDonneeEdit.Tables.Add(CType(grdEncaissHisto.DataSource, DataTable).Copy())

            dsDonneeEdit.Tables(0).TableName = "BordereauxEncaissements"

            If (dsDonneeEdit Is Nothing OrElse dsDonneeEdit.Tables(0).Rows.Count() = 0) Then
                MessageBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Writes the schema with the data, so the file carries its column types.
                dsDonneeEdit.WriteXml(sNomFichierXml, XmlWriteMode.WriteSchema)
            End If
        Catch exception As Exception
            MessageBox.Show(exception.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The file exists here only if rows were written, since an empty history shows a message
        ' instead.
        If System.IO.File.Exists(sNomFichierXml) = True Then
            Dim Crystal As New frmCrystal
            Dim hDico As New Hashtable
            Dim bRegroper As Boolean
            Dim swhotelecom As String

            Dim dsEtabRibTresor As DataSet
            dsEtabRibTresor = New DataSet

            Dim sSQL As String
            sSQL = "SELECT * "
            sSQL += "FROM TSC_EtabRib "
            ' For a slip without an establishment, the query covers every authorised establishment
            ' ordered by Etab_Id. Only the first row is used below, so the lowest Etab_Id's bank
            ' details are printed.
            If IsDBNull(grdBE.Selected.Rows(0).Cells("Etab_Id").Value) = False Then
                sSQL += "WHERE Etab_Id = " & grdBE.Selected.Rows(0).Cells("Etab_Id").Value
            Else
                sSQL += "WHERE Etab_Id IN (" & Autorisation.GetListEtab & ") ORDER BY Etab_Id "
            End If

            If BDD.ExecuteSelect(sSQL, "EtabRib", dsEtabRibTresor) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                hDico.Add("dtDateBE", grdBE.Selected.Rows(0).Cells("Be_Date").Value)

                ' Null bank fields become blank through SiDbNull.
                If (dsEtabRibTresor.Tables(0).Rows.Count > 0) Then

                    hDico.Add("sEtabRib_Lib_Tresor", Convert.SiDbNull(dsEtabRibTresor.Tables(0).Rows(0)("EtabRib_Lib_Tresor"), Convert.RetourDbNull.Blanc))

                    ' Under the SEPA IBAN/BIC setting the IBAN is printed; otherwise the older
                    ' account number is printed.
                    If (ConfigGeneral.Config_NormeSepa_IBANBIC) Then
                        hDico.Add("sEtabRib_Num_Tresor", Convert.SiDbNull(dsEtabRibTresor.Tables(0).Rows(0)("EtabRib_Iban"), Convert.RetourDbNull.Blanc))
                    Else
                        hDico.Add("sEtabRib_Num_Tresor", Convert.SiDbNull(dsEtabRibTresor.Tables(0).Rows(0)("EtabRib_Num_Tresor"), Convert.RetourDbNull.Blanc))
                    End If

                Else
                    ' Both keys are still added so the report receives every parameter.
                    hDico.Add("sEtabRib_Lib_Tresor", "")
                    hDico.Add("sEtabRib_Num_Tresor", "")
                End If

                ' Builds the uppercased title from Be_Titre, or from the form caption when
                ' Be_Titre is empty. A line is added for all establishments when Etab_Id is null,
                ' and DUPLICATA is appended unless already present in any case. Example:
                ' "bordereau" with an establishment gives "BORDEREAU" then a new line with
                ' "DUPLICATA".
                Dim SwTitreDuplicata As String
                SwTitreDuplicata = grdBE.Selected.Rows(0).Cells("Be_Titre").Text

                ' Dans le cas où le titre est vide
                If String.Empty.Equals(SwTitreDuplicata) Then
                    SwTitreDuplicata = Me.Text.ToUpper()
                Else
                    SwTitreDuplicata = grdBE.Selected.Rows(0).Cells("Be_Titre").Text.ToUpper()
                End If

                If (IsDBNull(grdBE.Selected.Rows(0).Cells("Etab_Id").Value)) Then
                    SwTitreDuplicata += vbNewLine + "Tous les établissements"
                End If

                If SwTitreDuplicata.ToUpper().IndexOf("DUPLICATA") < 0 Then
                    SwTitreDuplicata = SwTitreDuplicata & vbNewLine & "DUPLICATA".ToUpper()
                End If

                bRegroper = False
                swhotelecom = ""

                ' Test si au moins deux type de carte different
                For Each oURow As UltraGridRow In grdEncaissHisto.Rows
                    If swhotelecom.Length = 0 Then
                        swhotelecom = oURow.Cells("Hote_EleCom").Text
                    Else
                        If oURow.Cells("Hote_EleCom").Text.CompareTo(swhotelecom) <> 0 AndAlso oURow.Cells("Hote_EleCom").Text.Length() <> 0 Then
                            bRegroper = True
                            Exit For
                        End If
                    End If
                Next

                hDico.Add("bRegrouperElecom", bRegroper)

                ' A slip without an establishment is printed with establishment 1.
                Crystal.PrintEtat(Etat.BE, _
                    CInt(IIf(IsDBNull(grdBE.Selected.Rows(0).Cells("Etab_Id").Value), 1, grdBE.Selected.Rows(0).Cells("Etab_Id").Value)), _
                    SwTitreDuplicata, hDico)

                Crystal.ShowDialog(Me)
            End If

        End If

        Cursor.Current = Curseur(Curseurs.Sablier)

    End Sub

    ''' <summary>
    ''' On the Edition tab, payments are reloaded only while cmdAppliquer is hidden. The Historique
    ''' tab has no refresh action.
    ''' </summary>
    Public Overrides Sub Actualiser()

        Select Case tabBE.SelectedTab.Key
            Case "Edition"
                If cmdAppliquer.Visible = False Then
                    Call SelectEncaiss()
                End If
            Case "Historique"
        End Select


    End Sub

    ''' <summary>
    ''' The form stays hidden while the Edition tab is flagged through its Tag, selected, and loaded
    ''' by ChargeTabBE. It is then shown and focused.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()

        Me.Visible = False

        Me.tabBE.Tabs("Edition").Tag = True
        Me.tabBE.Tabs("Edition").Selected = True

        ChargeTabBE()

        Me.Visible = True
        Me.Focus()

    End Sub

    ''' <summary>
    ''' Clicking the label reloads the oldest-payment date.
    ''' </summary>
    Private Sub lblTitreDateAncienEncaiss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTitreDateAncienEncaiss.Click

        Call SelectDateAncienEncaiss()

    End Sub

End Class
