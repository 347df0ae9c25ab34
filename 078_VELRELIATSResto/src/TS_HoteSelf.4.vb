' Drives the self-service restaurant tab for one host: printing the self-service and aid
' histories, the annual summary, and aid notices and decisions; editing the host's aid list in a
' grid; and adding or deleting aid history entries. Every print handler follows the same path. It
' gets a DataSet from an Edition* method and stops with a message if that is empty. Otherwise it
' rewrites an XML file named after the edition number in Variables.EditionDir, then calls
' Crystal.frmCrystal.PrintEtat with that same number, a title and a Hashtable of parameters. The
' fields _Hote_Id, _Etab_Id and _Hote_EleCom feed the dialogs and reports. Aid list edits raise
' ModeSaisieChanged and ConfigAideChanged so the containing form can follow the edit mode.
Imports VELRELIA.Global

Partial Public Class TS_HoteSelf
    Inherits System.Windows.Forms.UserControl

#Region "Variables"

#End Region

#Region "Evènements..."

#End Region

#Region "Self Annuel"
    ''' <summary>
    ''' Prints the self-service history for the period chosen in dtSelfHisto. The parameters are the
    ''' host infos plus the date range and two flags: whether the aid application is active, and
    ''' whether the UseMajoration parameter equals exactly "True". A value such as "true" gives
    ''' False.
    ''' </summary>
    Private Sub cmdPrintHistoSelf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintHistoSelf.Click

        ' The wait cursor is set before the data query and reset after the If, whichever branch
        ' ran.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Dim sNum As String = Variables.EditionDir & "\"

        Dim ds As DataSet = EditionHistoResto()
        ' The edition number is both the XML file's base name and the report id passed to
        ' PrintEtat, so both uses must stay equal; with EditionDir "C:\Ed" the file is
        ' "C:\Ed\5010.xml".
        Dim num As Integer = 5010
        sNum = sNum & num.ToString & ".xml"

        ' Only the first table is checked; OrElse keeps a Nothing DataSet from being dereferenced.
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString("TS_HoteSelf.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                ' The old file is deleted first so WriteXml produces a fresh file, and the schema
                ' is written with the data so column types travel with it.
                If System.IO.File.Exists(sNum) Then System.IO.File.Delete(sNum)

                ds.WriteXml(sNum, XmlWriteMode.WriteSchema)

                Dim frmCrystal As New Crystal.frmCrystal()
                Dim Titre As String = "HISTORIQUE AU SELF"
                Titre += vbCrLf & "Période du " & dtSelfHisto.DateDebut.ToShortDateString & " au " & dtSelfHisto.DateFin.ToShortDateString

                Dim ht As Hashtable = VELRELIA.Global.Data.GetHoteInfos(_Hote_Id)
                ' Hashtable.Add throws if GetHoteInfos already holds one of these keys; the Catch
                ' below would show that message and no report would open.
                ht.Add("DateDebut", dtSelfHisto.DateDebut)
                ht.Add("DateFin", dtSelfHisto.DateFin)
                ht.Add("bUseAide", Variables.ListAppli.Item(Appli.Restauration_Aide).IsActivate)
                ht.Add("bUseMajoration", Variables.ListParametre.Item("UseMajoration").Parametre_Valeur = "True")
                frmCrystal.PrintEtat(num, _Etab_Id, Titre, ht)
                ' The viewer is modal, so Dispose runs only once the user has closed it.
                frmCrystal.ShowDialog()
                frmCrystal.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub
    ''' <summary>
    ''' Opens the absence notice dialog for the current host; nothing on this control is reloaded
    ''' afterwards.
    ''' </summary>
    Private Sub cmdAvisAbsence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAvisAbsence.Click

        Dim frmAvis As New frmAvisAbsence
        frmAvis.Hote_Id = _Hote_Id
        frmAvis.ShowDialog()

    End Sub
    ''' <summary>
    ''' Prints the annual summary together with the host's balance on the default account that
    ''' matches its host type.
    ''' </summary>
    Private Sub cmdPrintSelfAnnuel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintSelfAnnuel.Click

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Dim strFichier As String = Variables.EditionDir & "\"

        Dim ds As DataSet = EditionSelfAnnuel()
        Dim Id_Edition As Integer = 5018
        strFichier = strFichier & Id_Edition.ToString & ".xml"
        Dim Compte_Id As Integer

        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString("TS_HoteSelf.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                If System.IO.File.Exists(strFichier) Then System.IO.File.Delete(strFichier)

                ds.WriteXml(strFichier, XmlWriteMode.WriteSchema)

                Dim frmCrystal As New Crystal.frmCrystal()
                Dim Titre As String = "HISTORIQUE ANNUEL AU SELF"
                ' The school year is computed from the current date, not from any date picker on
                ' the tab.
                Titre += vbCrLf & "Année Scolaire " & VELRELIA.Global.Data.GetAnneeScolaire(Now)

                Dim ht As Hashtable = VELRELIA.Global.Data.GetHoteInfos(_Hote_Id)

                ' Correspondant, Enseignant and Employe each map to their own balance account. Any
                ' other host type leaves Compte_Id at 0, and the balance is then read for account
                ' 0.
                Select Case _Hote_EleCom
                    Case TypeHote.Correspondant : Compte_Id = VELRELIA.Global.Data.GetDefaultCompte(_Etab_Id, CompteAffecte.SoldeFamille, 4)
                    Case TypeHote.Enseignant : Compte_Id = VELRELIA.Global.Data.GetDefaultCompte(_Etab_Id, CompteAffecte.SoldeEnseignant, 4)
                    Case TypeHote.Employe : Compte_Id = VELRELIA.Global.Data.GetDefaultCompte(_Etab_Id, CompteAffecte.SoldeEmploye, 4)
                End Select

                ' The journal balance goes through AmountToDecimal before it is passed to the
                ' report as "Solde".
                ht.Add("Solde", Conversion.Convert.AmountToDecimal(Journal.GetSoldeCompte(Compte_Id, _Hote_Id)))
                frmCrystal.PrintEtat(Id_Edition, _Etab_Id, Titre, ht)
                frmCrystal.ShowDialog()
                frmCrystal.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub
    ''' <summary>
    ''' No Handles clause is attached; when wired to an event, it reloads the annual data through
    ''' SelectSelfAnnuel.
    ''' </summary>
    Private Sub optTypeSelfAnnuel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SelectSelfAnnuel()
    End Sub
#End Region

#Region "Self Aide"
    ''' <summary>
    ''' Applies per-column rules while the aid grid is being edited. The rules cover the selection
    ''' checkbox, the meal threshold, and the maximum amount versus end date.
    ''' </summary>
    Private Sub grdHoteAide_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdHoteAide.CellChange
        Dim nColor As Color
        Select Case e.Cell.Column.Key.ToUpper
            Case "Select_Aide".ToUpper
                ' When the ValraZo specificity is in use, a row whose Source_Id equals the
                ' configured aid source cannot be toggled. Its value is restored from
                ' OriginalValue, its look is reset, a warning is shown and the handler exits. A
                ' configured source of 0 or less turns this lock off. Any error in this block is
                ' swallowed, and the normal rules below then apply.
                If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) Then
                    Try
                        Dim SourceAideId As Integer = CollectiviteValraZo.GetConfigSourceAide
                        If SourceAideId > 0 Then
                            ' UpdateData commits the pending cell edit to the grid's data before
                            ' the row's source is compared.
                            grdHoteAide.UpdateData()
                            If e.Cell.Row.Cells.Item("Source_Id").Value = SourceAideId Then
                                e.Cell.Value = e.Cell.OriginalValue
                                grdHoteAide.UpdateData()
                                ' After the restore, the row looks selected (bold) or deselected
                                ' (grey) according to its original value.
                                If e.Cell.Value Then
                                    e.Cell.Row.Appearance.ForeColor = nColor
                                    e.Cell.Row.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                Else
                                    e.Cell.Row.Appearance.ForeColor = Color.Gray
                                    e.Cell.Row.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                                End If
                                MessageBox.Show("Les aides de la Région Ile de France (RENMEMEX) ne sont pas modifiables directement." & vbCrLf & _
                                                "Elles sont attribuées en fonction du barème rattaché au Quotient Familial de l'élève.", _
                                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Sub
                            End If
                        End If
                    Catch
                    End Try
                End If

                ' Only one selected aid per source and usage is allowed. The key
                ' "Source_Lib|Aide_Usage|True" is compared with every other row's key, which is
                ' built from that row's own checkbox text. For example, if row A is already
                ' checked as "S|1|True", then checking row B with source S and usage 1 builds the
                ' same key, so B is unchecked and greyed, and the user is warned.
                If CBool(e.Cell.Text) Then
                    Dim aideUsage As String = e.Cell.Row.Cells.Item("Source_Lib").Text & "|" & e.Cell.Row.Cells.Item("Aide_Usage").Value & "|" & CBool(e.Cell.Text)
                    Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
                    For Each row In grdHoteAide.Rows
                        If row.Index <> e.Cell.Row.Index Then
                            If aideUsage = row.Cells.Item("Source_Lib").Text & "|" & row.Cells.Item("Aide_Usage").Value & "|" & row.Cells.Item("select_aide").Text Then
                                e.Cell.Value = False
                                e.Cell.Row.Appearance.ForeColor = Color.Gray
                                e.Cell.Row.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False

                                MessageBox.Show(rmMessage.GetString("TS_HoteSelf.MsgBoxAideSourceUnique"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit For
                            End If
                        End If
                    Next
                    ' The start date is stamped with the current time only when the cell text
                    ' still reads true after the duplicate check.
                    If e.Cell.Text Then e.Cell.Row.Cells.Item("HoteAide_Date_Debut").Value = Now
                Else
                    ' Unchecking an aid clears its start date, end date, meal threshold and
                    ' maximum amount, so a deselected aid keeps no limits.
                    e.Cell.Row.Cells.Item("HoteAide_Date_Debut").Value = DBNull.Value
                    e.Cell.Row.Cells.Item("HoteAide_Date_Fin").Value = DBNull.Value
                    e.Cell.Row.Cells.Item("HoteAide_Nb_Repas_Seuil").Value = DBNull.Value
                    e.Cell.Row.Cells.Item("HoteAide_Montant_Max").Value = DBNull.Value
                End If

            Case "HoteAide_Nb_Repas_Seuil".ToUpper
                ' Spaces and underscores are stripped before the value is read. A threshold of 0
                ' is stored as DBNull, while an empty entry is left as it is.
                Dim val As String = e.Cell.Text.Replace(" ", "").Replace("_", "")
                If val.Length > 0 AndAlso CInt(val) = 0 Then e.Cell.Value = DBNull.Value

            ' The maximum amount and the end date exclude each other: entering one clears the
            ' other.
            Case "HoteAide_Montant_Max".ToUpper
                If e.Cell.Text <> "" Then e.Cell.Row.Cells.Item("HoteAide_Date_Fin").Value = DBNull.Value

            Case "HoteAide_Date_Fin".ToUpper
                If e.Cell.Text <> "" Then e.Cell.Row.Cells.Item("HoteAide_Montant_Max").Value = DBNull.Value

        End Select

    End Sub

#Region "Aide liste"

    ''' <summary>
    ''' Copies the current host's aid configuration to other hosts. A screenshot of the aid grid is
    ''' captured for the confirmation dialog. The selection dialog opens with its blocked, hidden
    ''' and deleted filters set to False.
    ''' </summary>
    Private Sub lnkPropagerAide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkPropagerAide.Click
        Dim Selection As New Forms.frmHoteSelect
        Dim propager As New Forms.frmPropager

        propager.CaptureScreen(grdHoteAide)

        Selection.FiltreFicheBloque = False
        Selection.FiltreFicheCache = False
        Selection.FiltreFicheSupprime = False

        ' Valeur is a comma-separated list of host ids, so "12,15,18" puts 3 in place of
        ' [NBHOTES]. A blank result stops here.
        If Selection.ShowDialog() = DialogResult.OK AndAlso Selection.Valeur.Trim <> "" Then
            propager.Message = rmMessage.GetString("TS_HoteSelf.MsgBoxPropagerAide").Replace("[NBHOTES]", Selection.Valeur.Split(","c).Length.ToString)
            If propager.ShowDialog = DialogResult.Yes Then
                _HoteSelects = Selection.Valeur
                ' The chosen ids are kept in _HoteSelects for PropagerAide, which runs as a
                ' treatment of the parent form with the main progress bar. The parent form must be
                ' a FormTS, or the CType throws.
                CType(Me.ParentForm, Forms.FormTS).StartTraitement(AddressOf PropagerAide, Variables.fMain.ProgressBar)
            End If
        End If

        Selection.Dispose()
        Selection = Nothing
    End Sub

    ''' <summary>
    ''' Opens the household information dialog. On OK, everything that depends on the household is
    ''' reloaded: the aid list, the tariff grid, and the red marking of any tariff whose amount
    ''' after aid is negative.
    ''' </summary>
    Private Sub cmdInfosFoyer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfosFoyer.Click

        Dim frmInfosFoyer As New TSCompta.frmInfosFoyer
        frmInfosFoyer.Hote_Id = _Hote_Id
        If frmInfosFoyer.ShowDialog = DialogResult.OK Then
            SelectListeAide()
            clsTarif.SelectGridTarif(grdSelfTarif, cboSelfTarif.Value)
            If cboSelfTarif.Text <> String.Empty Then
                ' A non-empty tariff combo clears its earlier validation error.
                ErrorProvider.SetError(cboSelfTarif, String.Empty)
            End If
            If Variables.ListAppli(Appli.Restauration_Aide).IsActivate Then
                Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
                For Each row In grdSelfTarif.Rows
                    ' DBNull is tested first so that the "less than 0" comparison is applied only
                    ' to real amounts; this runs only when the aid application is active.
                    If Not IsDBNull(row.Cells.Item("Mnt_ApresAide").Value) AndAlso row.Cells.Item("Mnt_ApresAide").Value < 0 Then
                        row.Cells.Item("Mnt_ApresAide").Appearance.BackColor = Color.Red
                    End If
                Next
            End If
            RaiseEvent ConfigAideChanged()
        End If

    End Sub
#End Region

#Region "Aide historique"

    ''' <summary>
    ''' Has no Handles clause; when called, it reloads the aid history through SelectAideHistorique.
    ''' </summary>
    Private Sub dtAideHisto_ValueChanged()
        SelectAideHistorique()
    End Sub

#End Region

#Region "Boutons Aide Liste"

    ''' <summary>
    ''' Puts the aid grid into edit mode, tells the container that editing started, and moves the
    ''' button bar up 31 pixels.
    ''' </summary>
    Private Sub BoutonsHoteAide_ModifierClick() Handles BoutonsHoteAide.ModifierClick
        grdHoteAide.ModeEdit = ControlsLook.ModeEdit.Modif

        RaiseEvent ModeSaisieChanged(True)

        ' Valider and Annuler move the bar back down by the same 31 pixels, so each Modifier must
        ' be followed by exactly one of them to keep the bar in place.
        BoutonsHoteAide.Location = New Point(BoutonsHoteAide.Location.X, BoutonsHoteAide.Location.Y - 31)
    End Sub
    Private Sub BoutonsHoteAide_ValiderClick() Handles BoutonsHoteAide.ValiderClick
        ' If validation fails, Cancel is set, the grid stays in edit mode and the bar is not
        ' moved.
        If IsSaisieValideHoteAide() Then
            ' Changes are saved only when the button bar is in Modif mode.
            If BoutonsHoteAide.ModeEdit = ControlsLook.ModeEdit.Modif Then UpdateHoteAide()
            grdHoteAide.ModeEdit = ControlsLook.ModeEdit.Affiche

            RaiseEvent ModeSaisieChanged(False)
            RaiseEvent ConfigAideChanged()

            BoutonsHoteAide.Location = New Point(BoutonsHoteAide.Location.X, BoutonsHoteAide.Location.Y + 31)
        Else
            BoutonsHoteAide.Cancel = True
        End If
    End Sub
    Private Sub BoutonsHoteAide_AnnulerClick() Handles BoutonsHoteAide.AnnulerClick
        grdHoteAide.ModeEdit = ControlsLook.ModeEdit.Affiche

        RaiseEvent ModeSaisieChanged(False)
        RaiseEvent ConfigAideChanged()

        BoutonsHoteAide.Location = New Point(BoutonsHoteAide.Location.X, BoutonsHoteAide.Location.Y + 31)
        ' Reloading the list throws away the edits that were not saved.
        SelectListeAide()
    End Sub

#End Region

#Region "Boutons Aide Historique"

    ''' <summary>
    ''' Adds aid history entries through frmAjouterAide, which receives the host, the Restauration
    ''' application, the establishment and the history date range. Valeur is a comma-separated list
    ''' of items. Each non-blank item is refused if IsRepasFacturePiece reports an invoiced meal,
    ''' and otherwise goes to InsertAideSelf. Every refusal or failure clears Succes on the report.
    ''' </summary>
    Private Sub BoutonsAideHistorique_AjouterClick() Handles _
    BoutonsAideHistorique.AjouterClick

        Dim frmAjouterAide As New frmAjouterAide
        frmAjouterAide.Hote_Id = _Hote_Id
        frmAjouterAide.Appli_Id = Appli.Restauration
        frmAjouterAide.Etab_Id = _Etab_Id
        frmAjouterAide.dtDebut = dtAideHisto.DateDebut
        frmAjouterAide.dtFin = dtAideHisto.DateFin

        If frmAjouterAide.ShowDialog = DialogResult.OK AndAlso frmAjouterAide.Valeur <> "" Then
            Dim frmRapport As New Forms.frmRapport
            Dim arr As String() = frmAjouterAide.Valeur.Split(","c)
            Dim i As Integer

            ' The shared report is cleared first so that it shows only this run's messages.
            Variables.Rapport.Clear()
            For i = 0 To arr.Length - 1
                If Not arr(i).Trim.Equals(String.Empty) Then
                    If Resto.IsRepasFacturePiece(arr(i)) Then
                        Variables.Rapport.Add(rmErreur.GetString("RepasFacture"), Color.Red)
                        Variables.Rapport.Add(rmErreur.GetString("InsertAideJournalKo"), Color.Red)
                        frmRapport.Succes = False
                    Else
                        If Not InsertAideSelf(arr(i)) Then frmRapport.Succes = False
                    End If
                End If
            Next
            frmRapport.AfficheRapport(Variables.Rapport.Rtf)
            Variables.fMain.RefreshHote()
        End If
        ' Cancel is set whether or not anything was added.
        BoutonsAideHistorique.Cancel = True
    End Sub
    ''' <summary>
    ''' Deletes the selected aid history entry, or a whole day group. Each step must pass in turn: a
    ''' row is selected, its day is still modifiable for the establishment, the user confirms, and
    ''' IsSelfAideSupprimable agrees.
    ''' </summary>
    Private Sub BoutonsAideHistorique_SupprimerClick() Handles BoutonsAideHistorique.SupprimerClick


        If grdAideHistorique.Selected.Rows.Count > 0 Then
            If Journal.IsModifiable(grdAideHistorique.Selected.Rows(0).Cells.Item("Jour").Value, _Etab_Id) Then

                Dim Msg As String

                ' A top-level day row with more than one child gets the "whole day" confirmation;
                ' any other selection gets the single-entry text.
                If grdAideHistorique.Selected.Rows(0).Band.Index = 0 AndAlso _
                grdAideHistorique.Selected.Rows(0).ChildBands(0).Rows.Count > 1 Then

                    ' Le groupe contient :
                    Msg = rmMessage.GetString("TS_HoteSelf.MsgBoxSupprNAideHistoJour")
                    Msg += grdAideHistorique.Selected.Rows(0).Cells.Item("Jour").Text & " ?"
                Else
                    ' Sélection d'une unité :
                    Msg = rmMessage.GetString("TS_HoteSelf.MsgBoxSuppr1AideHisto")
                    Msg += grdAideHistorique.Selected.Rows(0).Cells.Item("Jour").Text & " ?"
                End If

                If MessageBox.Show(Msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                    If IsSelfAideSupprimable() Then
                        DeleteAideHistorique()
                        ' After the delete, the Historique tab's Tag is set to False.
                        tabSelf.Tabs.Item("Historique").Tag = False
                    Else
                        MessageBox.Show(rmMessage.GetString("frmSelf.MsgBoxSupprSelfAideImpossibleFacture"), Application.ProductName, MessageBoxButtons.OK)
                    End If
                End If
            Else
                MessageBox.Show(rmMessage.GetString("TS_HoteSelf.MsgBoxEcritureValide"), Application.ProductName, MessageBoxButtons.OK)
            End If
        Else
            MessageBox.Show(rmMessage.GetString("TS_HoteSelf.MsgBoxSelectSelfPassage"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

#End Region

#Region "Edition Aide"
    ''' <summary>
    ''' Prints the aid history for the dtAideHisto range, passing only the host infos as parameters.
    ''' </summary>
    Private Sub cmdPrintHistoAide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintHistoAide.Click

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Dim sNum As String = Variables.EditionDir & "\"

        Dim ds As DataSet = EditionHistoRestoAide()
        Dim num As Integer = 5012
        sNum = sNum & num.ToString & ".xml"

        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString("TS_HoteSelf.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                If System.IO.File.Exists(sNum) Then System.IO.File.Delete(sNum)

                ds.WriteXml(sNum, XmlWriteMode.WriteSchema)

                Dim frmCrystal As New Crystal.frmCrystal()
                Dim Titre As String = "HISTORIQUE DES AIDES AU SELF"
                ' The dates are compared as short date strings so that their times are ignored.
                ' For example, 03/10 09:00 and 03/10 17:00 give a "Journée du" title, while 03/10
                ' and 04/10 give a "Période du … au …" title.
                If dtAideHisto.DateDebut.ToShortDateString = dtAideHisto.DateFin.ToShortDateString Then
                    Titre += vbCrLf & "Journée du " & DateTime.DateTime.ToShortDateString(dtAideHisto.DateDebut, True)
                Else
                    Titre += vbCrLf & "Période du " & dtAideHisto.DateDebut.ToShortDateString & " au " & dtAideHisto.DateFin.ToShortDateString
                End If
                frmCrystal.PrintEtat(num, _Etab_Id, Titre, VELRELIA.Global.Data.GetHoteInfos(_Hote_Id))
                frmCrystal.ShowDialog()
                frmCrystal.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub
    ''' <summary>
    ''' Prints the detailed aid notice for families. The RTF text of edition 405 is passed as
    ''' "Content_Rtf", and the host infos are not passed.
    ''' </summary>
    Private Sub cmdPrintAvisFamille_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdPrintAvisFamille.Click

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Dim sNum As String = Variables.EditionDir & "\"

        Dim ds As DataSet = EditionAvisFamille()
        Dim num As Integer = 405
        Dim ht As Hashtable = New Hashtable
        Dim f As IO.FileRW

        ' The RTF template is read from EditionDir before the empty-data check and outside the Try
        ' below.
        f = New IO.FileRW(sNum & num.ToString & ".rtf")
        ht.Add("Content_Rtf", f.ReadText)

        sNum = sNum & num.ToString & ".xml"

        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString("TS_HoteSelf.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                If System.IO.File.Exists(sNum) Then System.IO.File.Delete(sNum)

                ds.WriteXml(sNum, XmlWriteMode.WriteSchema)

                Dim frmCrystal As New Crystal.frmCrystal()
                Dim Titre As String = "AVIS DETAILLE DES AIDES AU SELF"
                If dtAideHisto.DateDebut.ToShortDateString = dtAideHisto.DateFin.ToShortDateString Then
                    Titre += vbCrLf & "Journée du " & DateTime.DateTime.ToShortDateString(dtAideHisto.DateDebut, True)
                Else
                    Titre += vbCrLf & "Période du " & dtAideHisto.DateDebut.ToShortDateString & " au " & dtAideHisto.DateFin.ToShortDateString
                End If
                frmCrystal.PrintEtat(num, _Etab_Id, Titre, ht)
                frmCrystal.ShowDialog()
                frmCrystal.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub
    ''' <summary>
    ''' Prints the aid decision for edition 407 in the same way. The RTF template is passed as
    ''' "Content_Rtf", and the title carries the school year of the current date rather than the
    ''' picker range.
    ''' </summary>
    Private Sub cmdPrintDecisionAide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintDecisionAide.Click

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Dim sNum As String = Variables.EditionDir & "\"

        Dim ds As DataSet = EditionDecisionAide()
        Dim num As Integer = 407


        Dim ht As Hashtable = New Hashtable
        Dim f As IO.FileRW

        f = New IO.FileRW(sNum & num.ToString & ".rtf")
        ht.Add("Content_Rtf", f.ReadText)

        sNum = sNum & num.ToString & ".xml"

        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString("TS_HoteSelf.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                If System.IO.File.Exists(sNum) Then System.IO.File.Delete(sNum)

                ds.WriteXml(sNum, XmlWriteMode.WriteSchema)

                Dim frmCrystal As New Crystal.frmCrystal()
                Dim Titre As String = "DÉCISION D'AIDE À LA RESTAURATION SCOLAIRE" & vbCrLf & "ANNÉE SCOLAIRE " & VELRELIA.Global.Data.GetAnneeScolaire(Date.Now)

                frmCrystal.PrintEtat(num, _Etab_Id, Titre, ht)
                frmCrystal.ShowDialog()
                frmCrystal.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message(), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub
#End Region

#End Region

End Class
