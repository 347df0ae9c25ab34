' Builds the restaurant day-count grid, the report selection mask and the meal forecast for one
' day, all for the frmSelf form. RepasJour counts passages per meal usage and host type and lays
' them out in a grid. ListeHotePrevu selects candidate hosts with SQL, then filters them in memory
' by school day, terminal rights, reservation, quota and presence, while moving a progress bar and
' stopping when TraitementAnnule is set. ChargeTabPagePrevisionRepas prepares the forecast tab,
' and PrevisionMax then calls NbRepas once per selected usage to fill the forecast grid.
#Region " Imports "

Imports VELRELIA.Global
Imports VELRELIA.DataClass
Imports VELRELIA.Database
Imports VELRELIA.Environnement
Imports VELRELIA.Graphisme
Imports VELRELIA.Validation
Imports VELRELIA.Edition
Imports VELRELIA.Config
Imports VELRELIA.Passe
Imports VELRELIA.Conversion
Imports VELRELIA.ControlsLook

Imports System.Resources

#End Region

Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

#Region " Code généré par le Concepteur Windows Form "

#End Region

#Region " Déclaration des variables "

#End Region

#Region " Function & Sub  par ordre alphabétique "

    ''' <summary>
    ''' Fills grdRepasJour with one row per restaurant usage and one column per host type the user
    ''' may see, each cell holding that day's passage count, then sizes the visible columns evenly.
    ''' </summary>
    Private Sub RepasJour()
        Dim dtRepas As DataTable = New DataTable
        Dim ligneDetail As DataRow
        Dim TypeHote As TypeHote
        Dim i, j As Integer
        Dim Min As Integer
        Dim index As Integer
        Dim vlTypeHote As Infragistics.Win.ValueList = Liste.ListeTypeHote(True)
        Dim vlUsage As Infragistics.Win.ValueList
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim bCJAutorise As Boolean

        dtRepas.Columns.Add("Repas", GetType(String))

        For IndexTypeHote As Integer = 0 To vlTypeHote.ValueListItems.Count - 1
            TypeHote = vlTypeHote.ValueListItems(IndexTypeHote).DataValue
            ' Students and guests share the ResRepasJour right, staff need ResRepasJourPersonnel,
            ' and trainees always get a column, whose visibility is decided later by the
            ' disposable-card checkbox.
            If ((TypeHote = TypeHote.Eleve Or TypeHote = TypeHote.Invite) AndAlso Autorisation.TypeAcces(Droit.ResRepasJour) <> TypeAcces.Aucun) _
        OrElse _
         (TypeHote = TypeHote.Personnel AndAlso Autorisation.TypeAcces(Droit.ResRepasJourPersonnel) <> TypeAcces.Aucun) _
        OrElse _
         (TypeHote = TypeHote.Stagiaire) Then
                ' The column key is the host type value as text; the lookups by
                ' CInt(DataValue).ToString further down only find it because both forms give the
                ' same string.
                dtRepas.Columns.Add(vlTypeHote.ValueListItems(IndexTypeHote).DataValue.ToString, GetType(String))
                dtRepas.Columns(dtRepas.Columns.Count - 1).Caption = rmTypeHote.GetString(CType(vlTypeHote.ValueListItems(IndexTypeHote).DataValue, String))
            End If
        Next
        vlUsage = Liste.ListeUsage(Appli.TSResto)
        For i = 0 To vlUsage.ValueListItems.Count - 1
            ligneDetail = dtRepas.NewRow

            ligneDetail("Repas") = vlUsage.ValueListItems(i).DisplayText
            For Each hote As Infragistics.Win.ValueListItem In vlTypeHote.ValueListItems
                ' Non-trainee counts come from Resto.GetNbPassages over the one-day window from
                ' DateDebut to DateDebut+1; trainee counts come from CarteJetable and are only
                ' queried when disposable cards are included.
                If hote.DataValue <> [Global].TypeHote.Stagiaire Then
                    index = Resto.GetNbPassages(Acte.TSResto_Acte_PrisR, CType(vlUsage.ValueListItems(i).DataValue, Usage), tsPeriodeEdition.DateDebut, tsPeriodeEdition.DateDebut.AddDays(1), CType(hote.DataValue, TypeHote), CInt(cboEditionEtab.Value))
                Else
                    If chkEditionInclureCJ.Checked Then
                        index = CarteJetable.GetNbPassages(Acte.TSResto_Acte_PrisR, CType(vlUsage.ValueListItems(i).DataValue, Usage), tsPeriodeEdition.DateDebut, tsPeriodeEdition.DateDebut.AddDays(1), CInt(cboEditionEtab.Value))
                    Else
                        index = 0
                    End If
                End If

                ' A zero count leaves the cell empty instead of writing 0, and a host type with no
                ' column (no right) is skipped.
                If index <> 0 Then
                    If dtRepas.Columns.Contains(hote.DataValue.ToString) Then
                        ligneDetail(CInt(hote.DataValue).ToString) = index
                    End If
                End If
            Next

            dtRepas.Rows.Add(ligneDetail)
        Next

        grdRepasJour.BeginUpdate()

        grdRepasJour.DataSource = dtRepas
        grdRepasJour.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        grdRepasJour.Pyjama()

        grdRepasJour.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

        band = grdRepasJour.Bands(0)
        ' bCJAutorise tells the width calculation whether the trainee column counts as a visible
        ' data column; with no trainee column there is nothing to discount, so it is forced True.
        bCJAutorise = chkEditionInclureCJ.Checked AndAlso chkEditionInclureCJ.Visible

        If band.Columns.Exists(CInt([Global].TypeHote.Stagiaire).ToString) Then
            band.Columns.Item(CInt([Global].TypeHote.Stagiaire).ToString).Hidden = Not chkEditionInclureCJ.Checked
        Else
            bCJAutorise = True
        End If
        band.Override.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Repas").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
        band.Columns("Repas").Width = 85

        Min = 50
        ' Number of data columns to share the width: subtract Repas, and one more when the trainee
        ' column does not count. Example: Repas plus four host columns with cards unchecked gives
        ' 5 - 2 = 3; with a 400-pixel grid, Min = (400 - 85) / 3 = 105.
        i = band.Columns.Count - IIf(bCJAutorise, 1, 2)
        If i > 0 Then Min = (grdRepasJour.Width - band.Columns("Repas").Width) / i
        ' With no data column left the grid is hidden rather than shown with only meal names.
        grdRepasJour.Visible = (i > 0)

        ' Starts at 1 because column 0 is Repas, which keeps its fixed width of 85.
        For j = 1 To band.Columns.Count - 1
            If Not band.Columns(j).Hidden Then
                band.Columns(j).Width = Min
            End If
        Next

        grdRepasJour.ActiveRow = Nothing

        grdRepasJour.EndUpdate()

    End Sub

    ''' <summary>
    ''' Returns a bit mask of the checked reports, each checkbox adding its own power of two, and
    ''' adds one to NbCheck per checked box. NbCheck is only incremented, so the caller must start
    ''' it at 0. Example: passage log and meal total checked gives 1 + 8 = 9 and NbCheck 2.
    ''' </summary>
    Private Function GetEdition(ByRef NbCheck As Integer) As Integer
        If chkJournalPassage.Checked Then
            GetEdition += 1
            NbCheck += 1
        End If
        If chkJournalAnomalie.Checked Then
            GetEdition += 2
            NbCheck += 1
        End If
        If chkJournalOubliCarte.Checked Then
            GetEdition += 4
            NbCheck += 1
        End If
        If chkTotalRepas.Checked Then
            GetEdition += 8
            NbCheck += 1
        End If
        If chkTotalRepasNiveau.Checked Then
            GetEdition += 2048
            NbCheck += 1
        End If
        If chkTotalRepasBorne.Checked Then
            GetEdition += 1024
            NbCheck += 1
        End If
        If chkDetailMois.Checked Then
            GetEdition += 16
            NbCheck += 1
        End If
        If chkRecapMois.Checked Then
            GetEdition += 32
            NbCheck += 1
        End If
        If chkRepasConsomme.Checked Then
            GetEdition += 64
            NbCheck += 1
        End If
        If chkAbsentRepas.Checked Then
            GetEdition += 128
            NbCheck += 1
        End If
    End Function

    ''' <summary>
    ''' Returns a comma-separated list of host ids expected to eat on Jour for Usage, Nothing if the
    ''' query fails, or "" when cancelled or when no host passes. The SQL joins each host to
    ''' IsRepasPrevuSQL, whose DroitResto_Borne gives the terminals the host may use; the remaining
    ''' filters run row by row below.
    ''' </summary>
    Private Function ListeHotePrevu( _
        ByVal sWhereValue As String, _
        ByVal Jour As Date, _
        ByVal Usage As Usage, _
        ByVal bConsidererOppositionEleves As Boolean, _
        ByVal bConsidererOppositionCommensaux As Boolean, ByVal bConsidererOppositionStagiaires As Boolean, _
        ByVal bInclure0 As Boolean, _
        ByVal bComptabiliserReserv As Boolean, _
        ByVal bComptabiliserQuota As Boolean, _
        ByVal bExclureForfaitModuleJoursHorsForfait As Boolean, _
        ByVal bComptabiliserDroitsCafet As Boolean, _
        Optional ByVal bEdition As Boolean = True) As String

        Dim sSql As String
        Dim ds As DataSet
        Dim row As DataRow
        Dim iEtab As Integer
        Dim iBorne As Integer
        Dim MaxBorne As Integer
        Dim pc As Decimal
        Dim i As Integer
        Dim aBorne() As String
        Dim sBornePrevu As String
        Dim bRepasPrevuReserv As Boolean
        Dim iPrixRepas As Integer
        Dim sHotePresent As String

        sSql = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Etab_Id, TSF_Hote.Hote_EleCom, TSF_HoteProfil.HoteProfil_Reserve, HoteBorne.DroitResto_Borne "
        sSql &= "FROM TSF_Hote "
        sSql &= "INNER JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id "

        sSql &= "INNER JOIN ( " & IsRepasPrevuSQL(Jour, Usage, bConsidererOppositionEleves, bConsidererOppositionCommensaux, bConsidererOppositionStagiaires, Appli.TSResto, bExclureForfaitModuleJoursHorsForfait, bComptabiliserDroitsCafet) & " ) AS HoteBorne ON TSF_Hote.Hote_Id = HoteBorne.Hote_Id "

        sSql &= "WHERE True "
        ' A non-empty sWhereValue is appended right after "WHERE True", so it must start with its
        ' own AND; when it is empty the hosts are limited to the establishments returned by
        ' Autorisation.GetListEtab.
        If sWhereValue.Length Then
            sSql &= sWhereValue
        Else
            sSql &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        If bExclureForfaitModuleJoursHorsForfait Then
            sSql &= " AND (TSF_Hote.Hote_Mode <> " & HoteRegime.ForfaitModule
            sSql &= "      OR "
            ' Weekday maps to a bit of HoteProfil_Forfait_Module, Sunday 1 up to Saturday 64. A
            ' host stays when it is not in ForfaitModule mode or when that day's bit is clear; on
            ' a Wednesday, for example, forfait-module hosts with bit 8 set are dropped.
            Select Case Jour.DayOfWeek
                Case DayOfWeek.Sunday : sSql &= " HoteProfil_Forfait_Module & 1 <> 1 "
                Case DayOfWeek.Monday : sSql &= " HoteProfil_Forfait_Module & 2 <> 2 "
                Case DayOfWeek.Tuesday : sSql &= " HoteProfil_Forfait_Module & 4 <> 4 "
                Case DayOfWeek.Wednesday : sSql &= " HoteProfil_Forfait_Module & 8 <> 8 "
                Case DayOfWeek.Thursday : sSql &= " HoteProfil_Forfait_Module & 16 <> 16 "
                Case DayOfWeek.Friday : sSql &= " HoteProfil_Forfait_Module & 32 <> 32 "
                Case DayOfWeek.Saturday : sSql &= " HoteProfil_Forfait_Module & 64 <> 64 "
            End Select
            sSql &= "      ) "
        End If
        ' Unless bInclure0 is set, hosts with card number 0 or no card are excluded.
        If Not bInclure0 Then
            sSql &= "AND TSF_Hote.Hote_Carte <> 0 "
            sSql &= "AND TSF_Hote.Hote_Carte IS NOT Null "
        End If
        ds = New DataSet
        If Variables.BDD.ExecuteSelect(sSql, "Hote", ds) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        If TraitementAnnule Then Return ""

        ListeHotePrevu = ""
        ' bEdition picks the progress bar: the main window's for a printed edition, the forecast
        ' grid's own one otherwise.
        If bEdition Then
            Variables.fMain.ProgressBar.Visible = True
        Else
            grdPrevisionRepas.ProgressBar.Visible = True
            grdPrevisionRepas.AfficheNbLigne = True
        End If
        For Each row In ds.Tables(0).Rows
            ' iEtab holds the host id here, not an establishment, and is what gets added to the
            ' result.
            iEtab = row("Hote_Id")

            MaxBorne = row("DroitResto_Borne")

            If Not IsJourEcole(CInt(row("Etab_Id")), Jour) Then GoTo HoteSuivant
            With ListAppli(Appli.TSResto)
                iBorne = .Appli_Nb_Bornes_Used
                sBornePrevu = ""
                ' Collects the terminal numbers from 1 to the count in use for which IsBitTrue
                ' accepts MaxBorne, e.g. "1,3"; a host with none is skipped.
                For i = 1 To iBorne
                    If IsBitTrue(MaxBorne, i) Then
                        If sBornePrevu <> "" Then sBornePrevu &= ","
                        sBornePrevu &= i
                    End If
                Next
                If sBornePrevu = "" Then GoTo HoteSuivant
                aBorne = CStr(sBornePrevu).Split(","c)
                sBornePrevu = ""

                ' Prise en compte de l'état de la réserve
                If bComptabiliserReserv AndAlso ListAppli(Appli.TSReserv).IsActivate Then
                    ' The reservation check only applies when bit 1 of the profile's reserve flag
                    ' is not set (a null flag is read as an integer through SiDbNull).
                    ' "avecReserv" keeps only hosts with a reservation, "sansReserv" only those
                    ' without, and any other option keeps both.
                    If Not IsBitTrue(CInt(SiDbNull(row("HoteProfil_Reserve"), RetourDbNull.Int)), 1) Then
                        bRepasPrevuReserv = IsRepasReserv(iEtab, Jour, Appli.TSResto, Usage)

                        If optPrevReserv.Value.ToString.ToLower = "avecReserv".ToLower Then
                            If Not bRepasPrevuReserv Then GoTo HoteSuivant
                        ElseIf optPrevReserv.Value.ToString.ToLower = "sansReserv".ToLower Then
                            If bRepasPrevuReserv Then GoTo HoteSuivant
                        End If
                    End If
                End If

                ' sBornePrevu was cleared above, so it is rebuilt here from the terminals whose
                ' quota is still OK at that terminal's meal price; if none is left, the host is
                ' skipped.
                If bComptabiliserQuota Then
                    For i = 0 To aBorne.Length - 1
                        iPrixRepas = GetPrixRepas(iEtab, Appli.TSResto, Usage, CInt(aBorne(i)))
                        If Journal.IsQuotaOK(iEtab, Jour, Appli.TSResto, Usage, CInt(aBorne(i)), 0, iPrixRepas) Then
                            If sBornePrevu <> "" Then sBornePrevu &= ","
                            sBornePrevu &= aBorne(i)
                        End If
                    Next
                    If sBornePrevu = "" Then GoTo HoteSuivant
                End If

                sHotePresent = ""
                ' The host must also be recorded as present by HotePresence for the single day
                ' Jour.
                If HotePresence(iEtab, Jour, Jour, sHotePresent) = False Then GoTo HoteSuivant

                If ListeHotePrevu <> "" Then ListeHotePrevu &= ","
                ListeHotePrevu &= iEtab
            End With
' Every row, kept or skipped through GoTo, lands here, so cancellation is checked and the progress
' advances once per host.
HoteSuivant:
            If TraitementAnnule Then
                Return ""
            End If

            ' Each host adds an equal share of 100 percent; with 400 rows, for example, the bar
            ' moves 0.25 per host and reaches 100 on the last one.
            pc += 100.0 / ds.Tables("Hote").Rows.Count
            If bEdition Then
                Variables.fMain.ProgressBar.Position = pc
                Variables.fMain.ProgressBar.LabelMessage = pc.ToString("0.0") & "%"
            Else
                grdPrevisionRepas.ProgressBar.Position = pc
                grdPrevisionRepas.ProgressBar.LabelMessage = pc.ToString("0.0") & "%"
            End If
        Next
        If bEdition Then
            Variables.fMain.ProgressBar.Visible = False
        Else
            grdPrevisionRepas.ProgressBar.Visible = False
            grdPrevisionRepas.AfficheNbLigne = False
        End If
    End Function

    ''' <summary>
    ''' Adds a second title line stating whether disposable cards are included, but only when the
    ''' UseCarteJetable parameter is on; otherwise the title gets nothing.
    ''' </summary>
    Private Function CJDansTitreEdition() As String
        If CType(Variables.ListParametre.Item("UseCarteJetable").Parametre_Valeur, Boolean) Then
            Return ControlChars.CrLf & "(Cartes Jetables " & IIf(chkEditionInclureCJ.Checked, "", "NON ") & "comprises)"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Prepares the forecast tab: checks the access right, loads the usage selector and printer
    ''' list, points the filter at its file, restores saved selections from the edition XML, then
    ''' enables or hides options according to the parameters and active applications.
    ''' </summary>
    Private Sub ChargeTabPagePrevisionRepas()
        Dim DroitNecessaire As Droit = Droit.ResPrevuRepas
        Dim el As XMLEdit
        Dim vlTriPrevisionRepas As Infragistics.Win.ValueList
        Dim rmTri As ResourceManager
        Dim LocalPath As String

        Autorisation.AccesTab(DroitNecessaire, tabSelf.Tabs("PrevisionsRepas"))

        PrevisionUsage.Init()

        cboImprimantePrevision.Charger()

        LocalPath = Variables.FilterDir & "\"
        filtrePrevision.Fichier = LocalPath & CType(VELRELIA.Edition.Self.PrevisionRepas, String)

        el = New XMLEdit(Variables.EditionDir & "\" & CType(VELRELIA.Edition.Self.PrevisionRepas, String))
        el.ReadSelect(tabPagePrevisionRepas)

        dtJour.Value = Now()
        chkInclureStagiaire.Visible = CType(Variables.ListParametre.Item("UseStagiaire").Parametre_Valeur, Boolean)
        chkComptabiliserQuota.Enabled = CType(Variables.ListParametre.Item("UseQuota").Parametre_Valeur, Boolean)
        chkComptabiliserReserv.Enabled = ListAppli(Appli.TSReserv).IsActivate
        optPrevReserv.Enabled = chkComptabiliserReserv.Checked

        chkComptabiliserDroitsCafet.Visible = ListAppli(Appli.TSAnnexe).IsActivate

        ' Options that are disabled or hidden are also forced unchecked, so a value restored from
        ' the XML cannot still act on the forecast.
        If Not chkComptabiliserQuota.Enabled Then
            chkComptabiliserQuota.Checked = False
        End If
        If Not chkComptabiliserReserv.Enabled Then
            chkComptabiliserReserv.Checked = False
        End If
        If Not chkComptabiliserDroitsCafet.Visible Then
            chkComptabiliserDroitsCafet.Checked = False
        End If
        If CType(ListParametre.Item("UseForfaitModule").Parametre_Valeur, Boolean) Then
            chkPrevisionExclureForfaitModuleJourArgent.Visible = True
        Else
            chkPrevisionExclureForfaitModuleJourArgent.Visible = False
            chkPrevisionExclureForfaitModuleJourArgent.Checked = False
        End If

        ' Sort choices are room or name, with name as the default.
        vlTriPrevisionRepas = New Infragistics.Win.ValueList
        rmTri = New ResourceManager("VELRELIA.Ressources.Tri", GetType(VELRELIA.Ressources.Ressources).Assembly)
        vlTriPrevisionRepas.ValueListItems.Add(Tri.Chambre, rmTri.GetString(CType(Tri.Chambre, String)))
        vlTriPrevisionRepas.ValueListItems.Add(Tri.Nom, rmTri.GetString(CType(Tri.Nom, String)))
        triPrevisionRepas.ValueList = vlTriPrevisionRepas
        triPrevisionRepas.DataValue = Tri.Nom

        ' The handler is attached after dtJour.Value is set to now, so that first assignment does
        ' not reach dtJour_ValueChanged through this handler.
        AddHandler dtJour.ValueChanged, AddressOf dtJour_ValueChanged
    End Sub

    ''' <summary>
    ''' Builds the forecast grid for dtJour: one row per usage listed in PrevisionUsage.Valeur (a
    ''' comma-separated list), with student, staff and guest counts and their total.
    ''' </summary>
    Private Sub PrevisionMax()
        Dim dtPrevision As DataTable
        Dim vlUsage As Infragistics.Win.ValueList
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand

        dtPrevision = New DataTable
        dtPrevision.Columns.Add("Repas", GetType(String))
        dtPrevision.Columns.Add(TypeHote.Eleve.ToString, GetType(Integer))
        dtPrevision.Columns.Add(TypeHote.Personnel.ToString, GetType(Integer))
        dtPrevision.Columns.Add(TypeHote.Invite.ToString, GetType(Integer))
        dtPrevision.Columns.Add("Total", GetType(Integer))
        vlUsage = Liste.ListeUsage(Appli.TSResto)

        ' Each value in the list is converted to a Usage and handed to NbRepas, which adds that
        ' usage's row to dtPrevision.
        For Each s As String In PrevisionUsage.Valeur.Split(","c)
            NbRepas(dtPrevision, CType(s, Usage))
        Next

        grdPrevisionRepas.BeginUpdate()

        ' The grid title is the localized caption followed by the forecast day as a long date.
        grdPrevisionRepas.Text = rmMessage.GetString(Me.Name & ".TitreGrillePrevisionRepas") & dtJour.Value.ToLongDateString
        grdPrevisionRepas.DataSource = dtPrevision
        band = grdPrevisionRepas.Bands(0)
        band.Columns("Repas").Header.Caption = rmMessage.GetString(Me.Name & ".Repas")
        band.Columns(TypeHote.Eleve.ToString).Header.Caption = rmTypeHote.GetString(CStr(TypeHote.Eleve))
        band.Columns(TypeHote.Personnel.ToString).Header.Caption = rmTypeHote.GetString(CStr(TypeHote.Personnel))
        band.Columns(TypeHote.Invite.ToString).Header.Caption = rmTypeHote.GetString(CStr(TypeHote.Invite))
        band.Columns("Total").Header.Caption = rmMessage.GetString(Me.Name & ".Total")
        ' The Invite column's visibility follows the UseStagiaire parameter.
        band.Columns(TypeHote.Invite.ToString).Hidden = Not CType(ListParametre.Item("UseStagiaire").Parametre_Valeur, Boolean)
        band.Columns("Repas").Width = 120
        grdPrevisionRepas.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        grdPrevisionRepas.Pyjama()
        grdPrevisionRepas.ActiveRow = Nothing

        grdPrevisionRepas.EndUpdate()
    End Sub


    ''' <summary>
    ''' Adds to dtPrevision one row for Usage, taking meal counts per host category from
    ''' EditionPrevisionRecap.
    ''' </summary>
    Private Function NbRepas(ByRef dtPrevision As DataTable, ByVal Usage As Usage) As Integer
        Dim dsNbRepas As DataSet
        Dim TabPoniard() As Integer = New Integer(2) {}
        Dim LignePrevision As DataRow

        dsNbRepas = EditionPrevisionRecap(Usage, True)

        If dsNbRepas IsNot Nothing Then
            For Each row As DataRow In dsNbRepas.Tables(0).Rows
                ' Hote_EleCom is used as the array slot: 0 goes to Eleve, 1 to Personnel and 2 to
                ' Invite. Example: rows (0, 12) and (1, 3) give 12, 3, 0 and a total of 15.
                TabPoniard(CType(row("Hote_EleCom"), Integer)) = CType(row("NbRepas"), Integer)
            Next
        Else
            ' With no dataset, all three counts stay 0, so the usage still gets a row of zeros.
            TabPoniard(0) = 0
            TabPoniard(1) = 0
            TabPoniard(2) = 0
        End If

        LignePrevision = dtPrevision.NewRow
        LignePrevision("Repas") = rmUsage.GetString(CStr(Usage))
        LignePrevision(TypeHote.Eleve.ToString) = TabPoniard(0)
        LignePrevision(TypeHote.Personnel.ToString) = TabPoniard(1)
        LignePrevision(TypeHote.Invite.ToString) = TabPoniard(2)
        LignePrevision("Total") = CInt(TabPoniard(0) + TabPoniard(1) + TabPoniard(2))
        dtPrevision.Rows.Add(LignePrevision)
    End Function

#End Region

End Class
