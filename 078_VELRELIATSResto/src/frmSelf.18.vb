' Builds the data behind the self-service restaurant form's meal-forecast report and its
' absence/presence screen. GetDroitResto turns one meal usage and day into the comma-separated ids
' of active meal rights whose weekly grid allows that usage. PrevisionImpression picks the
' detailed or summary forecast query, writes the resulting DataSet next to the report definition
' as XML with schema, and then opens the Crystal viewer on it. Both forecast queries start from
' the host id list returned by ListeHotePrevu and stop with Nothing when that list is empty.
' SelectAbsencePresence opens the database, fills or clears grdAbsence according to the selected
' mode and ends through StopTraitement.
Option Strict Off
Option Explicit On
Imports System.Resources.ResourceManager
Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Crystal
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Edition
Imports VELRELIA.Global
Imports VELRELIA.DataClass.Logement
Imports VELRELIA.DataClass.PDA
Imports VELRELIA.DateTime
Imports ClientWinsock.Winsock
Imports LecteurPortable
Imports VELRELIA.Ressources

Partial Public Class frmSelf
       Inherits VELRELIA.Forms.FormTS

#Region " Code généré par le Concepteur Windows Form "

#End Region

#Region "Variables"
#End Region

#Region "Droits"
       ''' <summary>
       ''' Returns "" when Jour is unset or the usage is switched off in the general configuration;
       ''' otherwise it returns the matching DroitResto_Id values in ascending order, joined with ",
       ''' ", for example "4, 7".
       ''' </summary>
       Private Function GetDroitResto(ByVal Usage As Usage, ByVal Jour As Date) As String
           If Jour = Nothing Then Return ""
           Dim TimeMinute As Date
           Dim DroitResto As String = ""
           Dim sel As String
           Dim TimeNumMin As Date
           Dim TimeNumMax As Date
           Dim use As Boolean
           ' Each usage reads its own enable flag and start and end times from the configuration,
           ' plus a tick-based reference date that is passed as the third argument to
           ' GetNumMinute; a usage outside these five cases leaves use False, so the result is "".
           Select Case Usage
               Case Usage.Pdej
                   use = Variables.ConfigGeneral.Config_Pdj_Use
                   TimeNumMin = Variables.ConfigGeneral.Config_Pdj_Debut
                   TimeNumMax = Variables.ConfigGeneral.Config_Pdj_Fin
                   TimeMinute = New Date(12L * 60 * 10000000 * 25)
               Case Usage.Collation
                   use = Variables.ConfigGeneral.Config_Coll_Use
                   TimeNumMin = Variables.ConfigGeneral.Config_Coll_Debut
                   TimeNumMax = Variables.ConfigGeneral.Config_Coll_Fin
                   TimeMinute = New Date(15L * 60 * 10000000 * 36)
               Case Usage.Dejeuner
                   use = Variables.ConfigGeneral.Config_Dej_Use
                   TimeNumMin = Variables.ConfigGeneral.Config_Dej_Debut
                   TimeNumMax = Variables.ConfigGeneral.Config_Dej_Fin
                   TimeMinute = New Date(20L * 60 * 10000000 * 30)
               Case Usage.Gouter
                   use = Variables.ConfigGeneral.Config_Gout_Use
                   TimeNumMin = Variables.ConfigGeneral.Config_Gout_Debut
                   TimeNumMax = Variables.ConfigGeneral.Config_Gout_Fin
                   TimeMinute = New Date(30L * 60 * 10000000 * 30)
               Case Usage.Diner
                   use = Variables.ConfigGeneral.Config_Din_Use
                   TimeNumMin = Variables.ConfigGeneral.Config_Din_Debut
                   TimeNumMax = Variables.ConfigGeneral.Config_Din_Fin
                   TimeMinute = New Date(34L * 60 * 10000000 * 30)
           End Select
           If use = True Then

               ' NumDebut and NumFin are 1-based positions in the day's grid string, and NumFin is
               ' inclusive because of the -1; with NumDebut = 3 and NumFin = 6, the filter below
               ' reads SUBSTRING FROM 3 FOR 4, that is positions 3 to 6.
               Dim NumDebut As Integer = VELRELIA.DateTime.DateTime.GetNumMinute(TimeNumMin, 5, TimeMinute)
               Dim NumFin As Integer = VELRELIA.DateTime.DateTime.GetNumMinute(TimeNumMax, 5, TimeMinute) - 1

               sel = "SELECT DISTINCT TSF_DroitResto.DroitResto_Id "
               sel += "FROM TSF_DroitResto INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id "
               sel += "WHERE TSF_DroitResto.DroitResto_En_Service = True "
               ' Usage and the current week number are written straight into the SQL, so Usage
               ' appears as its numeric enum value.
               sel += "AND TSF_DroitRestoGrille.DroitRestoGrille_Usage = " & Usage & " "
               sel += "AND TSF_DroitRestoGrille.DroitRestoGrille_Semaine = " & Variables.ConfigGeneral.Config_Semaine_Actuel & " "
               ' Only the grid column for Jour's weekday is tested, and a right matches when at
               ' least one '1' falls inside the usage's time window.
               Select Case Jour.DayOfWeek
                   Case DayOfWeek.Monday
                       sel += "AND (STRPOS(SUBSTRING(DroitRestoGrille_Lun FROM " & NumDebut & "  FOR " & (NumFin - NumDebut + 1) & "), '1') > 0)"
                   Case DayOfWeek.Tuesday
                       sel += "AND (STRPOS(SUBSTRING(DroitRestoGrille_Mar FROM " & NumDebut & "  FOR " & (NumFin - NumDebut + 1) & "), '1') > 0)"
                   Case DayOfWeek.Wednesday
                       sel += "AND (STRPOS(SUBSTRING(DroitRestoGrille_Mer FROM " & NumDebut & "  FOR " & (NumFin - NumDebut + 1) & "), '1') > 0)"
                   Case DayOfWeek.Thursday
                       sel += "AND (STRPOS(SUBSTRING(DroitRestoGrille_Jeu FROM " & NumDebut & "  FOR " & (NumFin - NumDebut + 1) & "), '1') > 0)"
                   Case DayOfWeek.Friday
                       sel += "AND (STRPOS(SUBSTRING(DroitRestoGrille_Ven FROM " & NumDebut & "  FOR " & (NumFin - NumDebut + 1) & "), '1') > 0)"
                   Case DayOfWeek.Saturday
                       sel += "AND (STRPOS(SUBSTRING(DroitRestoGrille_Sam FROM " & NumDebut & "  FOR " & (NumFin - NumDebut + 1) & "), '1') > 0)"
                   Case DayOfWeek.Sunday
                       sel += "AND (STRPOS(SUBSTRING(DroitRestoGrille_Dim FROM " & NumDebut & "  FOR " & (NumFin - NumDebut + 1) & "), '1') > 0)"
               End Select
               sel += " ORDER BY DroitResto_Id "
               Dim dsDroit As New DataSet()
               ' On a query error the user sees the database message and gets "", the same result
               ' as when no right matches.
               If Variables.BDD.ExecuteSelect(sel, "Liste", dsDroit) = False Then
                   MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                   Return ""
               End If
               Dim drDroit As DataRow
               For Each drDroit In dsDroit.Tables(0).Rows
                   ' The first id is added without a separator, so the list never starts with a
                   ' comma.
                   If DroitResto = "" Then
                       DroitResto &= drDroit("DroitResto_Id")
                   Else
                       DroitResto &= ", " & drDroit("DroitResto_Id")
                   End If
               Next
           End If
           Return DroitResto
       End Function
#End Region

#Region " Impression Prévision "
       Private Sub PrevisionImpression()
           Dim strPath As String = Variables.EditionDir & "\"
           Dim intNumEtat As Integer
           Dim dsPrevision As DataSet
           ' Before anything else, the current choices on the forecast tab are saved to edition
           ' file 120 so the report can read them.
           Dim xmlEdition As New XMLEdit(Variables.EditionDir & "\" & CStr(120))
           Dim strTitre As String
           Dim TriId As Tri
           xmlEdition.WriteSelect(tabPagePrevisionRepas, False)
           dsPrevision = Nothing
           strTitre = String.Empty
           TriId = Tri.NomPrenom

           ' "Detail" prints report 121 with the user's sort, and "Recap" prints report 122 with
           ' TriId -1; any other option value leaves dsPrevision Nothing, so the no-data message
           ' below is shown.
           Select Case optEditionPrevision.Value.ToString()
               Case "Detail"
                   dsPrevision = EditionPrevisionDetail()
                   intNumEtat = 121
                   strTitre = "PREVISION DE REPAS"
                   TriId = triPrevisionRepas.DataValue
               Case "Recap"
                   dsPrevision = EditionPrevisionRecap(PrevisionUsage.Valeur, True)
                   intNumEtat = 122
                   strTitre = "PREVISION DE REPAS" & vbNewLine & "(RECAPITULATIF)"
                   TriId = -1
           End Select
           ' The title always ends with the usage label and the selected day, whichever layout was
           ' chosen.
           strTitre += vbNewLine & rmUsage.GetString(PrevisionUsage.Valeur) & " DU " & dtJour.DateTime.ToShortDateString
           ' The cancel check comes before the Nothing test, so a cancelled query (whose function
           ' returns Nothing) closes quietly and does not show the no-data message.
           If TraitementAnnule = True Then Exit Sub
           strPath = strPath & intNumEtat.ToString & ".xml"
           If dsPrevision Is Nothing Then
               StopTraitement()
               MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
               Exit Sub
           End If
           Try
               StopAnnulation()
               ' The report reads the file named after its number, for example 121.xml, so an
               ' older copy is deleted and the new data is written together with its schema.
               If File.Exists(strPath) Then System.IO.File.Delete(strPath)
               dsPrevision.WriteXml(strPath, XmlWriteMode.WriteSchema)

               Dim frmEtat As New frmCrystal(cboImprimantePrevision.PrinterName)
               frmEtat.PrintEtat(intNumEtat, 1, strTitre, filtrePrevision.WhereValueToText, TriId)
               ' Processing is stopped before the viewer opens because ShowDialog blocks until the
               ' user closes it.
               StopTraitement()
               frmEtat.ShowDialog()
               frmEtat.Dispose()
           Catch ex As Exception
               StopTraitement()
               MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Sub

       ''' <summary>
       ''' Returns the detailed forecast rows for hosts expected at the selected usage and day, or
       ''' Nothing when no host is expected, the query fails or the user cancels.
       ''' </summary>
       Private Function EditionPrevisionDetail() As DataSet

           Dim strReq As String
           Dim strListeHote As String
           Dim namComm As Boolean, nameSta As Boolean, namEle As Boolean

           Dim sqlParamDate As Date
           sqlParamDate = CDate(Me.dtJour.Value)
           Dim usage As Usage
           usage = PrevisionUsage.Valeur

           ' These flags are the negation of the checkboxes, so a flag is True when that host
           ' category must be left out.
           namEle = chkInclureEleve.Checked = False
           namComm = chkInclureCommensal.Checked = False
           nameSta = chkInclureStagiaire.Checked = False
           strListeHote = ""

           strListeHote = ListeHotePrevu(filtrePrevision.WhereValue, sqlParamDate, usage, namEle, namComm, nameSta, chkInclure0.Checked, chkComptabiliserReserv.Checked, chkComptabiliserQuota.Checked, chkPrevisionExclureForfaitModuleJourArgent.Checked, chkComptabiliserDroitsCafet.Checked, True)
           If TraitementAnnule = True Then Exit Function
           ' ListeHotePrevu's result is placed inside IN (...), so an empty string has to return
           ' Nothing here rather than produce invalid SQL.
           If strListeHote <> "" Then

               strReq = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
               strReq += "	TSF_Division.Division_DivCod, "
               strReq += "	TSF_Hote.Hote_Carte, TSF_Hote.Hote_EleCom, "
               ' Host type and mode codes 0, 1 and 2 are turned into labels from the resource
               ' managers; any other code comes back as NULL.
               strReq += "	CASE TSF_Hote.Hote_EleCom "
               strReq += "		WHEN " & CStr(0) & " THEN '" + rmTypeHote.GetString(CStr(0)) + "' "
               strReq += "		WHEN " & CStr(1) & " THEN '" + rmTypeHote.GetString(CStr(1)) + "' "
               strReq += "		WHEN " & CStr(2) & " THEN '" + rmTypeHote.GetString(CStr(2)) + "' "
               strReq += "	END AS Hote_EleComLib, "
               strReq += "	TSF_Regime.Regime_Lib, "
               strReq += "	CASE TSF_Hote.Hote_Mode "
               strReq += "		WHEN " & CStr(0) & " THEN '" + rmMode.GetString(CStr(0)) + "' "
               strReq += "		WHEN " & CStr(1) & " THEN '" + rmMode.GetString(CStr(1)) + "' "
               strReq += "		WHEN " & CStr(2) & " THEN '" + rmMode.GetString(CStr(2)) + "' "
               strReq += "	END AS Hote_Mode "
               strReq += "FROM TSF_Hote "
               strReq += "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
               strReq += "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
               strReq += "WHERE TSF_Hote.Hote_Id IN (" & strListeHote & ") "
               ' Hosts in an outgoing division are left out, hosts with no division are kept, and
               ' only establishments granted by Autorisation are included.
               strReq += "	AND ((TSF_Hote.Division_Id IS NOT Null "
               strReq += "		AND TSF_Division.Division_Sortante = False) "
               strReq += "		OR TSF_Hote.Division_Id IS Null) "
               strReq += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
               ' With no sort chosen, or with the name sort, rows are grouped by division code
               ' before name and first name; any other sort orders only by name and first name,
               ' and the direction text from Ordre is added to every key.
               If triPrevisionRepas.DataValue Is Nothing OrElse (Not triPrevisionRepas.DataValue Is Nothing AndAlso CInt(triPrevisionRepas.DataValue) = Tri.NomPrenom) Then
                   strReq += "ORDER BY TSF_Division.Division_DivCod " & triPrevisionRepas.Ordre.ToString & ","
                   strReq += " TSF_Hote.Hote_EleNom " & triPrevisionRepas.Ordre.ToString & ","
                   strReq += " TSF_Hote.Hote_ElePre " & triPrevisionRepas.Ordre.ToString
               Else
                   strReq += "ORDER BY TSF_Hote.Hote_EleNom " & triPrevisionRepas.Ordre.ToString() & ","
                   strReq += " TSF_Hote.Hote_ElePre " & triPrevisionRepas.Ordre.ToString
               End If

               Dim dsPrevision As New DataSet
               ' A failed query returns Nothing without any message of its own, so the caller
               ' reports it as "no data".
               If Variables.BDD.ExecuteSelect(strReq, "PrevisionDetaillee", dsPrevision) = False Then
                   Return Nothing
               End If
               If TraitementAnnule = True Then Exit Function
               Return dsPrevision


           Else
               Return Nothing
           End If
       End Function

       ''' <summary>
       ''' Counts the expected meals for each host type; bEdition True applies the forecast tab's
       ''' filter and checkboxes, while False uses an empty filter and turns every option off.
       ''' </summary>
       Private Function EditionPrevisionRecap(ByVal usage As Usage, ByVal bEdition As Boolean) As DataSet
           Dim strReq As String
           Dim sqlParamDate As Date
           sqlParamDate = CDate(Me.dtJour.Value)

           Dim strListeHote As String = ""
           If bEdition Then
               strListeHote = ListeHotePrevu(filtrePrevision.WhereValue, sqlParamDate, usage, chkInclureEleve.Checked = False, chkInclureCommensal.Checked = False, chkInclureStagiaire.Checked = False, chkInclure0.Checked, chkComptabiliserReserv.Checked, chkComptabiliserQuota.Checked, chkPrevisionExclureForfaitModuleJourArgent.Checked, chkComptabiliserDroitsCafet.Checked, True)
           Else
               strListeHote = ListeHotePrevu("", sqlParamDate, usage, False, False, False, False, False, False, False, False, False)
           End If

           If TraitementAnnule = True Then Exit Function

           If strListeHote <> "" Then
               strReq = "SELECT COUNT(TSF_Hote.Hote_Id) As NbRepas, "
               strReq += "	CASE TSF_Hote.Hote_EleCom "
               strReq += "		WHEN " & CStr(0) & " THEN '" + rmTypeHote.GetString(CStr(0)) + "' "
               strReq += "		WHEN " & CStr(1) & " THEN '" + rmTypeHote.GetString(CStr(1)) + "' "
               strReq += "		WHEN " & CStr(2) & " THEN '" + rmTypeHote.GetString(CStr(2)) + "' "
               strReq += "	END AS Hote_EleComLib, "
               strReq += " TSF_Hote.Hote_EleCom "
               strReq += "FROM TSF_Hote "
               strReq += "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
               strReq += "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
               strReq += "WHERE TSF_Hote.Hote_Id IN (" & strListeHote & ") "
               strReq += "	AND ((TSF_Hote.Division_Id IS NOT Null "
               strReq += "		AND TSF_Division.Division_Sortante = False) "
               strReq += "		OR TSF_Hote.Division_Id IS Null) "
               strReq += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
               ' Rows are grouped by type code and label, so each host type present in the list
               ' gives one NbRepas row, and a type with no expected host gives none.
               strReq += "GROUP BY Hote_EleComLib, Hote_EleCom "

               Dim dsPrevision As New DataSet
               If Variables.BDD.ExecuteSelect(strReq, "PrevisionRecapitulative", dsPrevision) = False Then
                   Return Nothing
               End If
               If TraitementAnnule = True Then Exit Function
               Return dsPrevision
           Else
               Return Nothing
           End If
       End Function
#End Region

#Region " Absences "
       ''' <summary>
       ''' Applies the access right for the Absences tab, then points the absence filter at filter
       ''' file 150 and restores the saved tab selections from that same file.
       ''' </summary>
       Private Sub ChargeTabPageAbsences()
           Dim edtAbsence As XMLEdit
           Autorisation.AccesTab(Droit.Self_Absence, Me.tabSelf.Tabs("Absences"))
           tsPeriodeAbsence.InitPeriode(1) '0=PeriodePasse ; 1=PeriodeActuel

           filtreAbsence.Appli = Appli.Self
           filtreAbsence.Fichier = Variables.FilterDir + "\" & CStr(150)
           edtAbsence = New XMLEdit(Variables.FilterDir + "\" & CStr(150))
           edtAbsence.ReadSelect(tabPageAbsences)

       End Sub

       ''' <summary>
       ''' The grid mode comes from optAbsencePresence, and every normal path ends at Fin so that
       ''' StopTraitement runs.
       ''' </summary>
       Private Sub SelectAbsencePresence()
           Dim dtAbsence As New DataTable("Absence")
           Dim nbJoursPeriode As Integer
           ' on ouvre la base de données
           If Variables.BDD.Open() = False Then
               MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               ' If the database cannot be opened, the grid is left as it was and processing is
               ' simply stopped.
               GoTo Fin
           End If


           'Ajotuer colonnes Tableaux
           dtAbsence.Columns.Add("Hote_Id")
           ' The columns are added without a type, so every value is stored as text.
           dtAbsence.Columns.Add("Hote_EleNom")
           dtAbsence.Columns.Add("Hote_ElePre")
           dtAbsence.Columns.Add("Division_Divcod")
           dtAbsence.Columns.Add("Regime_Lib")
           dtAbsence.Columns.Add("Hote_Mode")
           dtAbsence.Columns.Add("Hote_Carte")
           dtAbsence.Columns.Add("Date_Debut")
           dtAbsence.Columns.Add("Date_Fin")
           dtAbsence.Columns.Add("Nb_Jours")

           ' The day count includes both ends of the period, so 1 to 10 of a month gives 9 + 1 =
           ' 10 days.
           nbJoursPeriode = tsPeriodeAbsence.DateFin.Subtract(tsPeriodeAbsence.DateDebut).Days + 1

           Select Case optAbsencePresence.Value
               Case "Consecutif"
                   ' A period shorter than the required number of days cannot hold a match, so the
                   ' grid is bound to the empty table, its layout is applied and the search is
                   ' skipped.
                   If nbJoursPeriode < cptJourAbsenceConsecutif.Value Then
                       grdAbsence.BeginUpdate()
                       grdAbsence.DataSource = dtAbsence
                       ModifGridAbsence()
                       grdAbsence.EndUpdate()
                       GoTo Fin
                   Else
                       AbsenceConsecutif(dtAbsence)
                   End If

               Case "NonConsecutif"
                   ' The same short-period rule is applied with the threshold for non-consecutive
                   ' absences.
                   If nbJoursPeriode < cptJourAbsenceNonConsecutif.Value Then
                       grdAbsence.BeginUpdate()
                       grdAbsence.DataSource = dtAbsence
                       ModifGridAbsence()
                       grdAbsence.EndUpdate()
                       GoTo Fin
                   Else
                       AbsenceNonConsecutif(dtAbsence)
                   End If
               Case "Present"
                   ' The same rule is applied with the threshold for required presence days.
                   If nbJoursPeriode < cptJourPresence.Value Then
                       grdAbsence.BeginUpdate()
                       grdAbsence.DataSource = dtAbsence
                       ModifGridAbsence()
                       grdAbsence.EndUpdate()
                       GoTo Fin
                   Else
                       Presence(dtAbsence)
                   End If
               ' Multiple passages do not use dtAbsence; SelectPassagesMultis fills the grid
               ' itself, and the code then jumps straight to Fin.
               Case "PassageMulti"
                   grdAbsence.BeginUpdate()
                   SelectPassagesMultis()
                   grdAbsence.EndUpdate()
                   GoTo Fin
           End Select
           If Variables.BDD.Close() = False Then
               MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               GoTo Fin
           End If

           ' A cancellation seen here goes to AnnuleAbsence and returns without binding the filled
           ' table.
           If TraitementAnnule = True Then
               AnnuleAbsence()
               Exit Sub
           End If
           grdAbsence.BeginUpdate()
           ' The filled table replaces the grid's data source, and ModifGridAbsence then applies
           ' the column layout to it.
           grdAbsence.DataSource = dtAbsence
           ModifGridAbsence()
           If TraitementAnnule = True Then
               AnnuleAbsence()
               Exit Sub
           End If
           grdAbsence.EndUpdate()

Fin:
           ' StopTraitement is the single shared exit for success, an open or close error, a
           ' too-short period and the multiple-passage mode.
           StopTraitement()
       End Sub
#End Region

   End Class
