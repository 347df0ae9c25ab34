' Builds the printable restaurant tariff grid and sets up the cafeteria tab of the time-slot form.
' EditionGrilleSelfAvecPlagesEnLettre reads the grid, turning each weekday column into its own
' row. It passes each day's slot string to GetLibellePeriodesOuvertes, which returns readable time
' ranges, and each range after the first becomes an extra row. ChargeTabPageCafet loads the
' cafeteria grid through SelectListeGrilleCafet and ModifGridGrilleCafet, then builds the week and
' usage tabs in PosControlCafet. PosControlCafet sets ctrlGrilleCafet, the outermost container,
' which ChargeTabPageCafet then hides. Event handlers stay off until the grid, tabs and saved
' state are all in place.
#Region "Imports"
Imports VELRELIA.Global
Imports VELRELIA.Data
Imports VELRELIA.Affichage
Imports VELRELIA.Ressources
Imports VELRELIA.Edition
Imports VELRELIA.IO.Fichier.TypeFichier
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Web.Utilitaire
Imports System.Text
Imports System.Globalization.CultureInfo
Imports VELRELIA.DateTime
Imports VELRELIA.Passe
Imports VELRELIA.Passe.Ressources
Imports VELRELIA.Config
Imports System.Collections.Generic
Imports VELRELIA.Global.Usage
#End Region

#Region "frmPlageHoraire"

Partial Public Class frmPlageHoraire
    Inherits Forms.FormTS

#Region "Déclarations"

#End Region

#Region "Tab Cafet ==> Grille tarifaire pour le débit du ticket"

#Region "Gestion des mises à jour automatiques pour la grille dans la base client"
    ''' <summary>
    ''' Returns a DataSet whose "Grille" table has one row per restaurant, week, usage, day and
    ''' service, with the open periods written as text. iNbSemaine receives the number of distinct
    ''' weeks met. Returns Nothing if the query fails or if TraitementAnnule is set during or after
    ''' the loop.
    ''' </summary>
    Private Function EditionGrilleSelfAvecPlagesEnLettre(ByRef iNbSemaine As Integer) As DataSet
        'Renvoie les informations par service sous la forme "de 13h40 à 16h31, 21h40 à 22h50"
        Dim sSqlSelect As String = String.Empty
        Dim dsTmp As DataSet = Nothing
        Dim drTmp As DataRow = Nothing
        Dim drNew As DataRow = Nothing
        Dim sStatut As String = ""
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim s As String()
        Dim dc As DataColumn
        Dim listeSemaines As List(Of Integer)
        Dim sUsageLib As String = ""
        Dim sPeriodesOuvertes As String = ""

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        sStatut = ""
        'Récupération des Resto Self sélectionnés dans la grille php
        If grdGrilleSelf.Selected.Rows.Count > 0 Then
            ' Joins the DroitResto_Id of every selected row into a comma list. For ids 4 and 9 the
            ' filter becomes " AND TSF_DroitResto.DroitResto_Id IN (4,9) ". With no selection
            ' sStatut stays empty, so every grid of the Restaurant application is read.
            For Each row As UltraGridRow In grdGrilleSelf.Selected.Rows
                If sStatut.Length > 0 Then sStatut += ","
                sStatut &= row.Cells("DroitResto_Id").Value
            Next
            If sStatut.Length > 0 Then
                sStatut = " AND TSF_DroitResto.DroitResto_Id IN (" & sStatut & ") "
            End If
        End If

        ' Seven SELECTs, one per weekday column (Lun to Dim), turn the day columns into rows
        ' numbered 1 to 7 with a day label. Each branch repeats the same filter, so the selection
        ' applies to all days. The empty text columns (PostgreSQL ::text casts) are placeholders
        ' filled in the loop below. NumService starts at 1 for the first range of each day.
        sSqlSelect = "  SELECT Appli_Id, TSF_DroitResto.DroitResto_Id, DroitResto_Lib, DroitResto_Borne, DroitRestoGrille_Semaine, 1 AS Jour, 'Lundi' AS Jour_Lib, " & _
                            "   DroitRestoGrille_Usage, ''::text AS DroitRestoGrille_Usage_Lib, DroitRestoGrille_Lun AS DroitRestoGrille_Jour, ''::text AS PeriodesOuvertes, 1 As NumService "
        sSqlSelect &= " FROM TSF_DroitRestoGrille LEFT JOIN TSF_DroitResto ON TSF_DroitRestoGrille.DroitResto_Id = TSF_DroitResto.DroitResto_Id WHERE Appli_Id = " & Appli.Restaurant & sStatut
        ' UNION rather than UNION ALL, so identical rows from the branches are merged.
        sSqlSelect &= " UNION "
        sSqlSelect &= " SELECT Appli_Id, TSF_DroitResto.DroitResto_Id, DroitResto_Lib, DroitResto_Borne, DroitRestoGrille_Semaine, 2 AS Jour, 'Mardi' AS Jour_Lib, " & _
                           "   DroitRestoGrille_Usage, ''::text AS DroitRestoGrille_Usage_Lib, DroitRestoGrille_Mar AS DroitRestoGrille_Jour, ''::text AS PeriodesOuvertes, 1 As NumService "
        sSqlSelect &= " FROM TSF_DroitRestoGrille LEFT JOIN TSF_DroitResto ON TSF_DroitRestoGrille.DroitResto_Id = TSF_DroitResto.DroitResto_Id WHERE Appli_Id = " & Appli.Restaurant & sStatut
        sSqlSelect &= " UNION "
        sSqlSelect &= " SELECT Appli_Id, TSF_DroitResto.DroitResto_Id, DroitResto_Lib, DroitResto_Borne, DroitRestoGrille_Semaine, 3 AS Jour, 'Mercredi' AS Jour_Lib, " & _
                           "DroitRestoGrille_Usage, ''::text AS DroitRestoGrille_Usage_Lib, DroitRestoGrille_Mer AS DroitRestoGrille_Jour, ''::text AS PeriodesOuvertes, 1 As NumService "
        sSqlSelect &= " FROM TSF_DroitRestoGrille LEFT JOIN TSF_DroitResto ON TSF_DroitRestoGrille.DroitResto_Id = TSF_DroitResto.DroitResto_Id WHERE Appli_Id = " & Appli.Restaurant & sStatut
        sSqlSelect &= " UNION "
        sSqlSelect &= " SELECT Appli_Id, TSF_DroitResto.DroitResto_Id, DroitResto_Lib, DroitResto_Borne, DroitRestoGrille_Semaine, 4 AS Jour, 'Jeudi' AS Jour_Lib, " & _
                           "   DroitRestoGrille_Usage, ''::text AS DroitRestoGrille_Usage_Lib, DroitRestoGrille_Jeu AS DroitRestoGrille_Jour, ''::text AS PeriodesOuvertes, 1 As NumService "
        sSqlSelect &= " FROM TSF_DroitRestoGrille LEFT JOIN TSF_DroitResto ON TSF_DroitRestoGrille.DroitResto_Id = TSF_DroitResto.DroitResto_Id WHERE Appli_Id = " & Appli.Restaurant & sStatut
        sSqlSelect &= " UNION "
        sSqlSelect &= " SELECT Appli_Id, TSF_DroitResto.DroitResto_Id, DroitResto_Lib, DroitResto_Borne, DroitRestoGrille_Semaine, 5 AS Jour, 'Vendredi' AS Jour_Lib, " & _
                          "DroitRestoGrille_Usage, ''::text AS DroitRestoGrille_Usage_Lib, DroitRestoGrille_Ven AS DroitRestoGrille_Jour, ''::text AS PeriodesOuvertes, 1 As NumService "
        sSqlSelect &= " FROM TSF_DroitRestoGrille LEFT JOIN TSF_DroitResto ON TSF_DroitRestoGrille.DroitResto_Id = TSF_DroitResto.DroitResto_Id WHERE Appli_Id = " & Appli.Restaurant & sStatut
        sSqlSelect &= " UNION "
        sSqlSelect &= " SELECT Appli_Id, TSF_DroitResto.DroitResto_Id, DroitResto_Lib, DroitResto_Borne, DroitRestoGrille_Semaine, 6 AS Jour, 'Samedi' AS Jour_Lib, " & _
                          "  DroitRestoGrille_Usage, ''::text AS DroitRestoGrille_Usage_Lib, DroitRestoGrille_Sam AS DroitRestoGrille_Jour, ''::text AS PeriodesOuvertes, 1 As NumService "
        sSqlSelect &= " FROM TSF_DroitRestoGrille LEFT JOIN TSF_DroitResto ON TSF_DroitRestoGrille.DroitResto_Id = TSF_DroitResto.DroitResto_Id WHERE Appli_Id = " & Appli.Restaurant & sStatut
        sSqlSelect &= " UNION "
        sSqlSelect &= " SELECT Appli_Id, TSF_DroitResto.DroitResto_Id, DroitResto_Lib, DroitResto_Borne, DroitRestoGrille_Semaine, 7 AS Jour, 'Dimanche' AS Jour_Lib, " & _
                           "DroitRestoGrille_Usage, ''::text AS DroitRestoGrille_Usage_Lib, DroitRestoGrille_Dim AS DroitRestoGrille_Jour, ''::text AS PeriodesOuvertes, 1 As NumService "
        sSqlSelect &= " FROM TSF_DroitRestoGrille LEFT JOIN TSF_DroitResto ON TSF_DroitRestoGrille.DroitResto_Id = TSF_DroitResto.DroitResto_Id WHERE Appli_Id = " & Appli.Restaurant & sStatut
        ' Only restaurant name, id and usage are ordered; day order within them is not set here.
        sSqlSelect &= " ORDER BY DroitResto_Lib, DroitResto_Id, DroitRestoGrille_Usage "
        If Not variables.BDD.ExecuteSelect(sSqlSelect, "Grille", dsTmp) Then
            MessageBox.Show(variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        'Mise à jour des plages horaires en lettre
        sPeriodesOuvertes = ""
        sUsageLib = ""
        listeSemaines = New List(Of Integer)()
        ' Walks backwards from the last row read. RemoveAt(i) then shifts only rows already
        ' visited. Rows added at the end lie above the start index fixed when the loop began, so
        ' they are never reprocessed.
        For i = dsTmp.Tables("Grille").Rows.Count - 1 To 0 Step -1
            drTmp = dsTmp.Tables("Grille").Rows(i)
            ' The week is recorded before the row can be removed, so it still counts in iNbSemaine
            ' even if none of its usages has an open slot.
            If Not listeSemaines.Contains(CInt(drTmp("DroitRestoGrille_Semaine"))) Then
                listeSemaines.Add(CInt(drTmp("DroitRestoGrille_Semaine")))
            End If
            'Chargement des valeurs en lettre des plages horaires
            If Not GetLibellePeriodesOuvertes(CInt(drTmp("DroitRestoGrille_Usage")), drTmp("DroitRestoGrille_Jour"), sUsageLib, sPeriodesOuvertes) Then
                dsTmp = Nothing
                Exit For
            End If
            ' The text is empty when no '1' slot falls inside the configured window for that
            ' usage, including usages the Select Case in GetLibellePeriodesOuvertes does not
            ' handle.
            If sPeriodesOuvertes = "" Then
                'Supprime les lignes où l'usage n'est pas paramétré dans la base client
                dsTmp.Tables("Grille").Rows.RemoveAt(i)
            Else
                drTmp("DroitRestoGrille_Usage_Lib") = sUsageLib
                ' Ranges are comma-separated without spaces. For "13h40 à 16h30,21h40 à 22h50" the
                ' first range stays on this row. A copy of the row gets the second range and
                ' NumService 2.
                s = sPeriodesOuvertes.Split(CChar(","))
                drTmp("PeriodesOuvertes") = s(0)
                For j = 1 To s.Length - 1
                    drNew = dsTmp.Tables("Grille").NewRow
                    ' Copies every column so the new row keeps the restaurant, week, day and usage
                    ' keys. Only the period and service number are then overwritten.
                    For Each dc In dsTmp.Tables("Grille").Columns
                        drNew(dc.ColumnName) = drTmp(dc.ColumnName)
                    Next
                    drNew("PeriodesOuvertes") = s(j)
                    drNew("NumService") = j + 1
                    dsTmp.Tables("Grille").Rows.Add(drNew)
                Next
            End If
            ' Cancellation is checked after each row and drops all work done so far.
            If TraitementAnnule Then Return Nothing
        Next
        ' For a usage-ordered print, the names of Jour and DroitRestoGrille_Usage are swapped, and
        ' so are the names of Jour_Lib and DroitRestoGrille_Usage_Lib. Temporary "2" names are
        ' needed because two columns cannot share a name during the swap. Only names change, not
        ' values, so anything keyed on "Jour" now sees the usage.
        If optImpressionGrilleSelf.Value = "Usage" Then
            dsTmp.Tables("Grille").Columns("Jour").ColumnName = "DroitRestoGrille_Usage2"
            dsTmp.Tables("Grille").Columns("DroitRestoGrille_Usage").ColumnName = "Jour"
            dsTmp.Tables("Grille").Columns("DroitRestoGrille_Usage2").ColumnName = "DroitRestoGrille_Usage"
            dsTmp.Tables("Grille").Columns("Jour_Lib").ColumnName = "DroitRestoGrille_Usage_Lib2"
            dsTmp.Tables("Grille").Columns("DroitRestoGrille_Usage_Lib").ColumnName = "Jour_Lib"
            dsTmp.Tables("Grille").Columns("DroitRestoGrille_Usage_Lib2").ColumnName = "DroitRestoGrille_Usage_Lib"
        End If
        If TraitementAnnule Then Return Nothing
        iNbSemaine = listeSemaines.Count
        Return dsTmp
    End Function

    ''' <summary>
    ''' Reads _PeriodesOuvertes as one flag per 5-minute slot starting at a fixed hour per usage. It
    ''' writes the runs of '1' that fall inside the configured window as "HHhmm à HHhmm" ranges
    ''' joined by commas. sUsageLib receives the usage label from rmUsage. The shown code returns
    ''' True in every case.
    ''' </summary>
    Private Function GetLibellePeriodesOuvertes(ByVal _Usage As Usage, ByVal _PeriodesOuvertes As String, ByRef sUsageLib As String, ByRef sLibPeriodesOuvertes As String) As Boolean
        'Renvoie les informations par service sous la forme "de 13h40 à 16h31, 21h40 à 22h50"
        Dim bPlageUse As Boolean
        Dim dtDebutHor As Date
        Dim dtPlageDebut, dtPlageFin As Date
        Dim cPeriodeCour, cPeriodePrec As Char
        Dim bCritereAffichage As Boolean = False

        sUsageLib = rmUsage.GetString(_Usage)
        sLibPeriodesOuvertes = ""
        _PeriodesOuvertes = _PeriodesOuvertes.Trim
        ' Each handled usage supplies its configured window and the clock time of character 0. For
        ' any other usage the dates keep their default value. The first slot is then already past
        ' the window end, so the result is empty.
        Select Case _Usage
            Case Usage.Petit_Dejeuner
                bPlageUse = variables.ConfigGeneral.Config_Pdj_Use
                dtPlageDebut = variables.ConfigGeneral.Config_Pdj_Debut
                dtPlageFin = variables.ConfigGeneral.Config_Pdj_Fin
                dtDebutHor = #5:00:00 AM#
            Case Usage.Collation
                bPlageUse = variables.ConfigGeneral.Config_Coll_Use
                dtPlageDebut = variables.ConfigGeneral.Config_Coll_Debut
                dtPlageFin = variables.ConfigGeneral.Config_Coll_Fin
                dtDebutHor = #9:00:00 AM#
            Case Usage.Dejeuner
                bPlageUse = variables.ConfigGeneral.Config_Dej_Use
                dtPlageDebut = variables.ConfigGeneral.Config_Dej_Debut
                dtPlageFin = variables.ConfigGeneral.Config_Dej_Fin
                dtDebutHor = #10:00:00 AM#
            Case Usage.gouter_PDN
                bPlageUse = variables.ConfigGeneral.Config_Gout_Use
                dtPlageDebut = variables.ConfigGeneral.Config_Gout_Debut
                dtPlageFin = variables.ConfigGeneral.Config_Gout_Fin
                dtDebutHor = #3:00:00 PM#
            Case Usage.Diner
                bPlageUse = variables.ConfigGeneral.Config_Din_Use
                dtPlageDebut = variables.ConfigGeneral.Config_Din_Debut
                dtPlageFin = variables.ConfigGeneral.Config_Din_Fin
                dtDebutHor = #5:00:00 PM#
        End Select
        ' Starting from '0' means a '1' in the first slot inside the window opens a range.
        cPeriodePrec = "0"c
        For i As Integer = 0 To _PeriodesOuvertes.Length - 1
            ' Slot i starts at dtDebutHor plus 5*i minutes. For lunch with a 10:00 base, i = 24
            ' gives 12:00. Only slots in [dtPlageDebut, dtPlageFin) are examined.
            If dtDebutHor.AddMinutes(5 * i) >= dtPlageDebut AndAlso dtDebutHor.AddMinutes(5 * i) < dtPlageFin Then
                cPeriodeCour = _PeriodesOuvertes.Chars(i)
                ' Text is written only when the flag changes. A change to '1' writes the start
                ' time. Any other character closes the range at the start of that slot. With a
                ' 10:00 base and ones at i = 2 to 4, the result is "10h10 à 10h25".
                If _PeriodesOuvertes.Chars(i) <> cPeriodePrec Then
                    If _PeriodesOuvertes.Chars(i) = "1"c Then
                        If sLibPeriodesOuvertes.Length > 0 Then
                            sLibPeriodesOuvertes &= ","
                        End If
                        sLibPeriodesOuvertes &= dtDebutHor.AddMinutes(5 * i).ToString("HH'h'mm")
                        bCritereAffichage = True
                    Else
                        sLibPeriodesOuvertes &= " à " & dtDebutHor.AddMinutes(5 * i).ToString("HH'h'mm")
                        bCritereAffichage = False
                    End If
                    cPeriodeCour = _PeriodesOuvertes.Chars(i)
                    cPeriodePrec = cPeriodeCour
                End If
            Else
                ' Leaving the window while a range is open closes it at dtPlageFin, not at a slot
                ' time. Slots before the window also take this branch, but no range is open then.
                If bCritereAffichage Then
                    sLibPeriodesOuvertes &= " à " & dtPlageFin.ToString("HH'h'mm")
                    bCritereAffichage = False
                End If
                If dtDebutHor.AddMinutes(5 * i) >= dtPlageFin Then Exit For
            End If
        Next
        ' The string ended inside an open range, so it is closed at the time just after the last
        ' slot: the base plus 5 times the string length.
        If bCritereAffichage Then
            sLibPeriodesOuvertes &= " à " & dtDebutHor.AddMinutes(5 * _PeriodesOuvertes.Length).ToString("HH'h'mm")
        End If
        Return True
    End Function

#End Region

#Region "Remplissage de la tab Cafet en mode édition"

    ''' <summary>
    ''' Handlers are switched off before the grid is filled and the tabs are rebuilt, and switched
    ''' back on only after SaveGrilleCafet. Rights and edit mode are applied last, on the finished
    ''' controls.
    ''' </summary>
    Private Sub ChargeTabPageCafet()
        BoutonsGrilleCafet.ModeEdit = ControlsLook.ModeEdit.Browse

        InitHandlerCafet(False)
        SelectListeGrilleCafet()

        ' The panel is first placed on the tab page. PosControlCafet may then move it into a week
        ' or usage tab, since adding a control to another container re-parents it.
        tabPageCafet.Controls.Add(pnlGrilleCafet)

        ' Clearing both tab sets lets a reload rebuild them without duplicates.
        tabSemaineCafet.Tabs.Clear()
        tabUsageCafet.Tabs.Clear()

        'Création dynamique des tab semaine en fonction du nombre de semaine défini dans le paramétrage
        PosControlCafet()

        'sauvegarde de l'état du grid dans le tag
        SaveGrilleCafet()

        InitHandlerCafet(True)

        If ctrlGrilleCafet IsNot Nothing Then
            ctrlGrilleCafet.SendToBack()
            ctrlGrilleCafet.Visible = False
        End If

        BoutonsGrilleCafet.AccesBoutons(Droit.Cafet_Grille)
        cmdAppliquerGrilleCafet.AccesBoutons(Droit.Cafet_Grille)
        Autorisation.AccesTab(Droit.Cafet_Grille, tabDroitResto.Tabs("Cafet"))

        ModeControlCafet(False)

        pnlGrilleCafet.Visible = True
    End Sub

    ''' <summary>
    ''' Adds usage tabs for the enabled usages plus an extra-dinner tab, and week tabs from the
    ''' configured week count. It then nests the grid panel according to how many of each exist and
    ''' stores the outermost container in ctrlGrilleCafet.
    ''' </summary>
    Private Sub PosControlCafet()
        'cette procédure crée les tabs usage et semaine
        '           affecte leurs tailles
        '           positionne le grid au bon endroit

        Dim nMarge As Integer = 0
        Dim nUsageVisible As Integer = 0
        Dim j As Integer = 0
        Dim rmUsage As New System.Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)

        'récupération du nombre de semaine
        nUsageVisible = variables.ConfigGeneral.Config_Nb_Semaine

        If variables.ConfigGeneral.Config_Pdj_Use Then tabUsageCafet.Tabs.Add(Usage.Petit_Dejeuner, rmUsage.GetString(Usage.Petit_Dejeuner))
        If variables.ConfigGeneral.Config_Coll_Use Then tabUsageCafet.Tabs.Add(Usage.Collation, rmUsage.GetString(Usage.Collation))
        If variables.ConfigGeneral.Config_Dej_Use Then tabUsageCafet.Tabs.Add(Usage.Dejeuner, rmUsage.GetString(Usage.Dejeuner))
        If variables.ConfigGeneral.Config_Gout_Use Then tabUsageCafet.Tabs.Add(Usage.gouter_PDN, rmUsage.GetString(Usage.gouter_PDN))
        If variables.ConfigGeneral.Config_Din_Use Then tabUsageCafet.Tabs.Add(Usage.Diner, rmUsage.GetString(Usage.Diner))

        'BCS-338 Ajout du droit pour la commande des extras
        tabUsageCafet.Tabs.Add(Usage.Extra_Diner, rmUsage.GetString(Usage.Extra_Diner))

        ' Although named for usages, nUsageVisible holds the week count. Tab keys run from 1, and
        ' each caption is the ".semaine" label followed by the week number.
        For j = 0 To nUsageVisible - 1
            tabSemaineCafet.Tabs.Add(j + 1, rmLibelle.GetString(Me.Name & ".semaine") & j + 1)
        Next

        If tabUsageCafet.Tabs.Count = 0 Then tabUsageCafet.Tabs.Add(Usage.Dejeuner, rmUsage.GetString(Usage.Dejeuner))

        ' With zero weeks configured, one week tab with key 1 and no number is still created.
        If nUsageVisible = 0 Then tabSemaineCafet.Tabs.Add(1, rmLibelle.GetString(Me.Name & ".semaine"))
        ' The extra-dinner tab is always added, so the count is 1 only when none of the five
        ' configured usages is enabled. With several weeks the panel sits in the week tab at
        ' (10,40). Otherwise every tab control is hidden and the panel itself is the container.
        If tabUsageCafet.Tabs.Count = 1 Then
            If nUsageVisible > 1 Then
                tabSemaineCafet.Tabs(0).Selected = True
                tabSemaineCafetOnglet.Controls.Add(pnlGrilleCafet)
                tabUsageSelf.Visible = False
                pnlGrilleCafet.Visible = True
                pnlGrilleCafet.Left = 10
                pnlGrilleCafet.Top = 40
                ctrlGrilleCafet = tabSemaineCafet
            Else
                tabUsageCafet.Visible = False
                tabSemaineCafet.Visible = False
                cmdTouteSemaineCafet.Visible = False
                ctrlGrilleCafet = pnlGrilleCafet
            End If
        Else
            ' With several usage tabs the panel sits in the first usage tab at (0,30). With
            ' several weeks that usage tab control is then placed in the first week tab at
            ' (10,10).
            tabUsageCafet.Tabs(0).Selected = True
            tabUsageCafetOnglet.Controls.Add(pnlGrilleCafet)
            tabUsageCafet.Visible = True
            pnlGrilleCafet.Visible = True
            pnlGrilleCafet.Top = 30
            pnlGrilleCafet.Left = 0
            If nUsageVisible > 1 Then
                tabSemaineCafet.Tabs(0).Selected = True
                tabSemaineCafetOnglet.Controls.Add(tabUsageCafet)
                tabUsageCafet.Left = 10
                tabUsageCafet.Top = 10
                ctrlGrilleCafet = tabSemaineCafet
            Else
                tabSemaineCafet.Visible = False
                cmdTouteSemaineCafet.Visible = False
                ctrlGrilleCafet = tabUsageCafet
            End If
        End If
        ctrlGrilleCafet.Visible = False
    End Sub

    ''' <summary>
    ''' Loads every TSF_DroitResto row of the cafeteria application, ordered by id. BeginUpdate and
    ''' EndUpdate suspend grid painting while it is filled and reshaped. The wait cursor is restored
    ''' at the end.
    ''' </summary>
    Private Sub SelectListeGrilleCafet()
        Dim strReq As String = ""

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        'remplissage de la grille self demandée
        strReq = "SELECT * "
        strReq &= "FROM TSF_DroitResto "
        strReq &= "WHERE Appli_Id = " & Appli.Cafet & " "
        strReq &= "ORDER BY DroitResto_Id "

        grdGrilleCafet.BeginUpdate()

        grdGrilleCafet.RempliGrid(strReq, True, False, False, False)
        ModifGridGrilleCafet()

        grdGrilleCafet.EndUpdate()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Hides and captions every bound column from "form name.column key" resources, then shows only
    ''' the name and in-service columns. The host type becomes a drop-down list, and new rows
    ''' default to in service. Unbound columns and groups are cleared first, so repeated calls do
    ''' not stack terminal columns.
    ''' </summary>
    Private Sub ModifGridGrilleCafet()
        Dim nIndColBorne As Integer
        Dim nNblgn As Integer
        Dim group1, group2 As UltraGridGroup
        Dim colKey1, captionBorne As String

        With grdGrilleCafet.Bands(0)
            For Each col As UltraGridColumn In .Columns
                col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
                col.Hidden = True
            Next

            .Columns("DroitResto_Lib").Hidden = False
            .Columns("DroitResto_En_Service").Hidden = False
            .Columns("DroitResto_En_Service").DefaultCellValue = True

            ListTypeHote = Liste.ListeTypeHote()
            .Columns("DroitResto_Elecom").ValueList = ListTypeHote 'DropDownList
            .Columns("DroitResto_Elecom").Style = ColumnStyle.DropDownList
            .Columns("DroitResto_Elecom").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns("DroitResto_Elecom").Width = 95

            .Columns("DroitResto_Lib").MaxLength = 50
            .Columns("DroitResto_Lib").Width = 150

            .Columns.ClearUnbound()
            .Groups.Clear()

            nNblgn = 0

            group1 = Nothing
            group2 = Nothing

            group2 = .Groups.Add("grpConfig", rmLibelle.GetString(Me.Name & ".groupe_config"))
            group1 = .Groups.Add("grpBorne", rmLibelle.GetString(Me.Name & ".groupe_borne"))

            ' This runs before the terminal columns exist, so only the bound columns go into the
            ' config group.
            For Each col As UltraGridColumn In .Columns
                group2.Columns.Add(col)
            Next

            ' One unbound text column per used terminal goes into the terminal group. With 3
            ' terminals this gives Bornes1 to Bornes3, captioned B1 to B3 and 30 wide.
            nNblgn = variables.ListAppli(Appli.Cafet).Appli_Nb_Bornes_Used
            If nNblgn > 0 Then
                For nIndColBorne = 1 To nNblgn
                    colKey1 = "Bornes" & nIndColBorne.ToString()
                    captionBorne = "B" & nIndColBorne.ToString()
                    .Columns.Add(colKey1, captionBorne)
                    .Columns(colKey1).DataType = GetType(System.String)
                    .Columns(colKey1).Width = 30
                    group1.Columns.Add(.Columns(colKey1))
                Next
            End If

            ' AfficheBornes runs for each row only after the terminal columns have been created.
            For nIndColBorne = 0 To grdGrilleCafet.Rows.Count - 1
                AfficheBornes(Appli.Cafet, grdGrilleCafet.Rows(nIndColBorne))
            Next
        End With

        grdGrilleCafet.CollapseRow()
        grdGrilleCafet.UpdateData()
    End Sub

#End Region


#End Region

End Class

#End Region
