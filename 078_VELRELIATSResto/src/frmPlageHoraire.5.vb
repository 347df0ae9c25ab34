' Caches, shows, updates and prints the self-service access grids, in which each access right has
' seven day strings per week tab and meal-usage tab. SaveGrilleSelf fills listGrilleSelf from
' TSF_DroitRestoGrille under keys of the form "DroitResto_Id|week key|usage key". AffectGrilleSelf
' then loads one entry into GrilleSemaineSelf, and MajGrilleSelf writes the control's values back
' into the same entry, so SaveGrilleSelf must run before either. InitLabelHeure sets the hour
' labels and the editable 5-minute zones for a usage, and the print routine exports a dataset to
' XML for a Crystal report.
Imports VELRELIA.[Global]

Partial Public Class frmPlageHoraire
    Inherits VELRELIA.Forms.FormTS

    '*********************************************************************** 
    'Sauvegarde de la grille self de la semaine en cours
    '
    '*********************************************************************** 
    Private Sub SaveGrilleSelf()

        Dim tmpData As New DataSet
        Dim i, j, k As Integer
        Dim Rows() As DataRow

        ' The table is replaced before the query runs, so a failed query or an empty result leaves
        ' an empty cache and any earlier entries are lost.
        listGrilleSelf = New Hashtable

        Dim stSQL As String
        stSQL = " SELECT * "
        stSQL = stSQL & "FROM TSF_DroitRestoGrille "
        stSQL = stSQL & "ORDER BY DroitResto_Id "
        If Not Variables.BDD.ExecuteSelect(stSQL, "DroitResto", tmpData) Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Dim Key As String = ""

        Dim CurrentTabSemaine As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim CurrentTabUsage As Infragistics.Win.UltraWinTabControl.UltraTab

        Try

            ' With no stored rows at all, nothing is cached, not even blank entries;
            ' AffectGrilleSelf then finds no key and falls back to AjoutGrilleSelf.
            If tmpData.Tables(0).Rows.Count = 0 Then Return

            ' Builds one entry for every combination of grid row, week tab and usage tab, so with
            ' 3 rights, 2 weeks and 5 usages the cache holds 30 entries.
            For i = 0 To grdGrilleSelf.Rows.Count - 1
                For j = 0 To tabSemaineSelf.Tabs.Count - 1
                    CurrentTabSemaine = tabSemaineSelf.Tabs(j)            ' Choix du jour de la semaine
                    For k = 0 To tabUsageSelf.Tabs.Count - 1

                        ' A fresh array is declared on each pass so that every cache entry owns
                        ' its own array rather than sharing one.
                        Dim itemVal(6) As String
                        CurrentTabUsage = tabUsageSelf.Tabs(k)
                        ' The DataTable.Select filter joins usage, week and right with AND, and
                        ' the tab keys are inserted unquoted, so they must be numeric to compare
                        ' with those columns.
                        Key = "DroitRestoGrille_Usage = " & CurrentTabUsage.Key & " "
                        Key = Key & vbTab & "AND DroitRestoGrille_Semaine = " & CurrentTabSemaine.Key & " "
                        Key = Key & vbTab & "AND DroitResto_Id = " & grdGrilleSelf.Rows(i).Cells("DroitResto_Id").Text & " "

                        Rows = tmpData.Tables(0).Select(Key)
                        If Rows.Length > 0 Then
                            ' Only the first matching row is used, and a DBNull day is stored as
                            ' an empty string, so every slot of the array holds a string.
                            itemVal(0) = IIf(IsDBNull(Rows.GetValue(0).item("DroitRestoGrille_Lun")), "", Rows.GetValue(0).item("DroitRestoGrille_Lun"))
                            itemVal(1) = IIf(IsDBNull(Rows.GetValue(0).item("DroitRestoGrille_Mar")), "", Rows.GetValue(0).item("DroitRestoGrille_Mar"))
                            itemVal(2) = IIf(IsDBNull(Rows.GetValue(0).item("DroitRestoGrille_Mer")), "", Rows.GetValue(0).item("DroitRestoGrille_Mer"))
                            itemVal(3) = IIf(IsDBNull(Rows.GetValue(0).item("DroitRestoGrille_Jeu")), "", Rows.GetValue(0).item("DroitRestoGrille_Jeu"))
                            itemVal(4) = IIf(IsDBNull(Rows.GetValue(0).item("DroitRestoGrille_Ven")), "", Rows.GetValue(0).item("DroitRestoGrille_Ven"))
                            itemVal(5) = IIf(IsDBNull(Rows.GetValue(0).item("DroitRestoGrille_Sam")), "", Rows.GetValue(0).item("DroitRestoGrille_Sam"))
                            itemVal(6) = IIf(IsDBNull(Rows.GetValue(0).item("DroitRestoGrille_Dim")), "", Rows.GetValue(0).item("DroitRestoGrille_Dim"))

                            ' Hashtable.Add throws on a duplicate key, for example two grid rows
                            ' with the same DroitResto_Id; the Catch below then ends the whole
                            ' build with a message, and the entries added up to that point are
                            ' kept.
                            listGrilleSelf.Add(grdGrilleSelf.Rows(i).Cells("DroitResto_Id").Text & "|" & CurrentTabSemaine.Key & "|" & CurrentTabUsage.Key, itemVal)

                        Else
                            ' A combination with no stored row still gets an entry of seven empty
                            ' strings, so MajGrilleSelf, which only updates existing keys, can
                            ' save edits for it.
                            itemVal(0) = ""
                            itemVal(1) = ""
                            itemVal(2) = ""
                            itemVal(3) = ""
                            itemVal(4) = ""
                            itemVal(5) = ""
                            itemVal(6) = ""
                            listGrilleSelf.Add(grdGrilleSelf.Rows(i).Cells("DroitResto_Id").Text & "|" & CurrentTabSemaine.Key & "|" & CurrentTabUsage.Key, itemVal)
                        End If
                    Next
                Next
            Next

        Catch ex As Exception
            MessageBox.Show("SaveGrille Err:" & ex.Message)
        End Try
    End Sub

    '*********************************************************************** 
    'Affecte la grille self de la semaine en cours
    '
    '*********************************************************************** 
    Private Sub AffectGrilleSelf(ByVal CurrentTabUsage As Infragistics.Win.UltraWinTabControl.UltraTab, _
                                 ByVal CurrentTabSemaine As Infragistics.Win.UltraWinTabControl.UltraTab)

        Dim itemvalue As Object

        ' Hashtable.Item returns Nothing for an absent key rather than throwing; the key is built
        ' from DroitRestoId in the same format as in SaveGrilleSelf.
        itemvalue = listGrilleSelf.Item(DroitRestoId.ToString & "|" & CurrentTabSemaine.Key & "|" & CurrentTabUsage.Key)

        If itemvalue Is Nothing Then
            ' A missing entry goes to AjoutGrilleSelf instead of assigning Nothing to the grid
            ' control.
            AjoutGrilleSelf()
        Else
            GrilleSemaineSelf.Valeur = itemvalue
        End If
    End Sub

    '*********************************************************************** 
    'Description    : Mise a jour de la grille self de la semaine en cours
    '
    '' 25/07/2011 - Ajout de la mise a jour de toutes les lignes grille
    '*********************************************************************** 
    Private Sub MajGrilleSelf(ByVal CurrentTabUsage As Infragistics.Win.UltraWinTabControl.UltraTab, _
                              ByVal CurrentTabSemaine As Infragistics.Win.UltraWinTabControl.UltraTab)

        Dim itemVal(6) As String

        ' The control's values are copied into a new array, so the cached entry does not share the
        ' array that Valeur returns.
        GrilleSemaineSelf.Valeur.CopyTo(itemVal, 0)
        ' An edit for a combination that is not already cached is dropped; no entry is added here.
        If CBool(listGrilleSelf.ContainsKey(DroitRestoId.ToString & "|" & CurrentTabSemaine.Key & "|" & CurrentTabUsage.Key)) Then
            listGrilleSelf.Item(DroitRestoId.ToString & "|" & CurrentTabSemaine.Key & "|" & CurrentTabUsage.Key) = itemVal
        End If

        ' In Selection mode the En_Service cell is inverted and then inverted back, so its value
        ' ends up unchanged and the only effect is the two writes to the active row.
        If BoutonsGrilleSelf.ModeEdit = ControlsLook.ModeEdit.Selection Then
            ' --- Met à jour automatiquement toutes les lignes 
            grdGrilleSelf.ActiveRow.Cells("DroitResto_En_Service").Value = Not grdGrilleSelf.ActiveRow.Cells("DroitResto_En_Service").Value
            grdGrilleSelf.ActiveRow.Cells("DroitResto_En_Service").Value = Not grdGrilleSelf.ActiveRow.Cells("DroitResto_En_Service").Value

        End If
    End Sub

    '*********************************************************************** 
    'Initialisation des labels Heures
    '
    '*********************************************************************** 
    Private Sub InitLabelHeure(ByVal CurrentTabUsage As Infragistics.Win.UltraWinTabControl.UltraTab)
        Dim HeurePlanDebut, HeurePlanFin As Date
        Dim HeurePlageDebut As Date
        Dim Balise As Date

        Dim Pos, PosDebut, PosFin, Nb As Integer
        Pos = 0
        PosDebut = 0
        PosFin = 0

        Dim Trait As String = String.Empty
        Dim c As Windows.Forms.Control = Nothing

        ' Each usage key from 1 to 5 has its own configured planned hours and first label time.
        ' Any other key leaves every Date at its default of midnight, so the labels start at 00h00
        ' and no zone is trimmed.
        Select Case CurrentTabUsage.Key
            Case "1"
                HeurePlanDebut = Variables.ConfigGeneral.Config_Pdj_Debut
                HeurePlanFin = Variables.ConfigGeneral.Config_Pdj_Fin
                HeurePlageDebut = #5:00:00 AM#
                Balise = #9:59:00 AM#
            Case "2"
                HeurePlanDebut = Variables.ConfigGeneral.Config_Coll_Debut
                HeurePlanFin = Variables.ConfigGeneral.Config_Coll_Fin
                HeurePlageDebut = #9:00:00 AM#
                Balise = #10:59:00 AM#
            Case "3"
                HeurePlanDebut = Variables.ConfigGeneral.Config_Dej_Debut
                HeurePlanFin = Variables.ConfigGeneral.Config_Dej_Fin
                HeurePlageDebut = #10:00:00 AM#
                Balise = #3:59:00 PM#
            Case "4"
                HeurePlanDebut = Variables.ConfigGeneral.Config_Gout_Debut
                HeurePlanFin = Variables.ConfigGeneral.Config_Gout_Fin
                HeurePlageDebut = #3:00:00 PM#
                Balise = #5:59:00 PM#
            Case "5"
                HeurePlanDebut = Variables.ConfigGeneral.Config_Din_Debut
                HeurePlanFin = Variables.ConfigGeneral.Config_Din_Fin
                HeurePlageDebut = #5:00:00 PM#
                Balise = #10:59:00 PM#
        End Select
        Dim Heure As Date = HeurePlageDebut
        ' Each control whose name starts with lblHeure gets the next half-hour, taken in the order
        ' of the panel's Controls collection. For example, ten labels starting at 5:00 read 05h00
        ' through 09h30.
        For Each c In pnlGrilleSelf.Controls
            If c.Name.Substring(0, 8) = "lblHeure" Then
                c.Text = Format(Heure, "HH'h'mm")
                Heure = Heure.AddMinutes(30)
            End If
        Next

        ' Charge la balise pour pouvoir effacer la dernière ligne sans données
        Heure = Heure.AddMinutes(-30)

        ' Nb is the number of 5-minute slots from the first label to the last. In the example the
        ' last label is 9:30, giving 270 minutes and 54 slots.
        Nb = DateDiff(DateInterval.Minute, HeurePlageDebut, Heure) \ 5
        ' Slots before the planned start become zeros. A plan start of 6:00 against a first label
        ' of 5:00 gives 60 / 5 = 12.
        If HeurePlanDebut > HeurePlageDebut Then
            PosDebut = CInt(DateDiff(DateInterval.Minute, HeurePlageDebut, HeurePlanDebut) \ 5)
            PosDebut = CInt(IIf(PosDebut < 0, 0, PosDebut))
        End If
        ' Slots after the planned end become zeros. A plan end of 9:00 against a last label of
        ' 9:30 gives 30 / 5 = 6, and a midnight end is treated as no end.
        If HeurePlanFin < Heure And HeurePlanFin <> #12:00:00 AM# Then
            PosFin = CInt(DateDiff(DateInterval.Minute, HeurePlanFin, Heure) \ 5)
            PosFin = CInt(IIf(PosFin < 0, 0, PosFin))
        End If

        ' With the example numbers the mask is 12 zeros, then 54 - 12 - 6 = 36 ones, then 6 zeros,
        ' which is one character per 5-minute slot.
        Trait &= New String("0", PosDebut)
        Trait &= New String("1", Nb - PosDebut - PosFin)
        Trait &= New String("0", PosFin)

        GrilleSemaineSelf.BoutonVisible = True
        ' The same valid-zone mask is applied to all seven days, from index 0 to 6.
        GrilleSemaineSelf.ZoneValide(0) = Trait
        GrilleSemaineSelf.ZoneValide(1) = Trait
        GrilleSemaineSelf.ZoneValide(2) = Trait
        GrilleSemaineSelf.ZoneValide(3) = Trait
        GrilleSemaineSelf.ZoneValide(4) = Trait
        GrilleSemaineSelf.ZoneValide(5) = Trait
        GrilleSemaineSelf.ZoneValide(6) = Trait
        ' The grid start time is taken from the first label's text, so "05h00" becomes "05:00";
        ' the labels must therefore be filled before this line runs.
        GrilleSemaineSelf.BeginTime = lblHeure1.Text.Replace("h", ":")

    End Sub

#Region " Traitement "

    '*********************************************************************** 
    'Description    : Initialisation des handlers seftants à la Hashtable
    '                 du self
    '
    '*********************************************************************** 
    Private Sub InitHandlerSelf(ByVal Add As Boolean)

        ' True attaches both tab-change handlers and False detaches them. Calling it twice with
        ' True attaches each handler twice, so calls must alternate.
        If Add Then
            AddHandler tabSemaineSelf.ActiveTabChanged, AddressOf tabSemaineSelf_ActiveTabChanged
            AddHandler tabUsageSelf.ActiveTabChanged, AddressOf tabUsageSelf_ActiveTabChanged
        Else
            RemoveHandler tabSemaineSelf.ActiveTabChanged, AddressOf tabSemaineSelf_ActiveTabChanged
            RemoveHandler tabUsageSelf.ActiveTabChanged, AddressOf tabUsageSelf_ActiveTabChanged

        End If


    End Sub

#End Region

#Region " Impression "

    '*********************************************************************** 
    'Description    : Permet l'impression des grilles horaires
    '
    '*********************************************************************** 
    Private Sub EditionImpressionGrilleSelf()
        Dim tmpData As DataSet = Nothing
        Dim ColsCaption As Hashtable
        Dim NbGrille As Integer
        Dim DirName As String
        Dim IntNumEtat As Integer
        Dim stSQL As String = String.Empty

        NbGrille = 1
        DirName = Variables.EditionDir & "\"
        ' Report number 5312 names both the exported XML file and the report passed to PrintEtat.
        IntNumEtat = 5312

        ' Despite its name, stSQL holds the two-line report title separated by CR/LF, not a query.
        stSQL = "GRILLES D'ACCES AU SELF" & Chr(13) & Chr(10) & "HORAIRES PAR JOUR"
        tmpData = EditionGrilleSelfAvecPlagesEnLettre(NbGrille)

        ColsCaption = New Hashtable
        ' bShowWeek stays False unless the call above changes NbGrille, because NbGrille is set to
        ' 1.
        ColsCaption.Add("bShowWeek", (NbGrille > 1)) ' Pour savoir si l'état doit
        ' afficher une ligne avec S1 + numéro de semaine
        DirName &= IntNumEtat.ToString & ".xml"
        ' A missing dataset and an empty first table are handled the same way: processing ends and
        ' an information message is shown instead of a report.
        If tmpData Is Nothing OrElse tmpData.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            System.Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Try

            StopAnnulation()

            ' Any existing file is deleted first so the export replaces it. WriteSchema embeds the
            ' schema so the report reads the columns with their types.
            If System.IO.File.Exists(DirName) Then System.IO.File.Delete(DirName)
            tmpData.WriteXml(DirName, XmlWriteMode.WriteSchema)
            Dim MonEtat As New Crystal.frmCrystal(Me.cboImprimanteGrilleSelf.PrinterName)
            MonEtat.PrintEtat(IntNumEtat, 1, stSQL, ColsCaption)
            ' Processing is ended before the modal preview opens, so it does not stay active while
            ' the dialog is shown.
            StopTraitement()
            MonEtat.ShowDialog()
            MonEtat.Dispose()
        Catch ex As Exception

            ' Processing is also ended when the export or the report throws, before the error is
            ' shown.
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

#End Region
End Class
