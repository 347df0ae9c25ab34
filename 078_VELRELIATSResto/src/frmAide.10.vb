' Attributes scale-based aids to hosts from a form tab. One routine sets up the grid where the
' user ticks aid sources, and AttribAide then reads the ticked sources and the optional host
' filter. AttribAide loads hosts and aids that have a scale. It keeps, for each host, source and
' usage, the aid with the highest amount in an in-memory table. A simulation only counts the
' result into two labels; a real run rewrites AID_HoteAide inside one transaction and shows a
' report. The remaining subs switch between the form's tabs or load the form.
Option Explicit On 

Imports VELRELIA.Forms.FOpenRTF
Imports VELRELIA.[Global]

Partial Public Class frmAide
    Inherits VELRELIA.Forms.FormTS

#Region "Variables"

    ' Messages provenant du resourcemanager
    ' Libellés provenant du resourcemanager
    ' Libellés de l'usage provenant du resourcemanager

#End Region

#Region "Attribution"

    ''' <summary>
    ''' Configures the grid whose "select" and "Source_Id" cells AttribAide reads to build its
    ''' source list.
    ''' </summary>
    Private Sub ModifGridSourceAideBaremeAttribution()

        Dim uBand As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.grdSourceAideBaremeAttribution.Bands(0)

        ' Définition de l'entête
        Dim uCol As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each uCol In uBand.Columns
            ' Each caption is looked up in rmLibelle under the form name and the column key, for
            ' example "frmAide.Source_Lib".
            uCol.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & uCol.Key)
        Next

        ' Définition des colonnes visibles
        uBand.Columns("select").Header.Caption = ""
        Me.grdSourceAideBaremeAttribution.ColonneSelect = "select"

        ' Colonnes non visibles
        uBand.Columns("Source_Id").Hidden = True

        ' Ajout largeur mini/maxi
        uBand.Columns("select").MinWidth = 30
        ' Equal minimum and maximum widths pin the selection column at 30.
        uBand.Columns("select").MaxWidth = 30

        uBand.Columns("Source_Lib").Width = 100

        ' Maj et bind
        Me.grdSourceAideBaremeAttribution.UpdateData()
        Me.grdSourceAideBaremeAttribution.SetSelectColonne("select")
        Me.grdSourceAideBaremeAttribution.DataBind()
        ' Pyjama
        Me.grdSourceAideBaremeAttribution.Pyjama()

    End Sub

    ''' <summary>
    ''' With Simulation True nothing is written to the database and the counts go to the labels;
    ''' with False, AID_HoteAide is rewritten and a report is shown. Returns True only when
    ''' execution reaches the end, because every failure shows BDD.ErrorMessage and jumps to fin
    ''' past the assignment.
    ''' </summary>
    Private Function AttribAide(ByVal Simulation As Boolean) As Boolean

        Dim blnOk As Boolean = False

        Dim strMsg As String
        ' Stays empty when the filter is unchecked, so no host restriction is appended to the
        ' queries.
        Dim strCritereHote As String = ""

        ' Attribution toutes Aides : on attribue les modes d'hébergement pour toutes les aides
        ' de toutes les sources.
        '
        ' Attribution des aides avec fiche barème : 
        ' On attribue les aides qui ont une fiche et qui est visible dans le grid
        ' c'est à dire : 
        '       - la source est sur True dans le grid des sources.
        '       - qui ont une fiche barème
        Dim strCritereAide As String = " AND Aide_Id IN (SELECT Aide_Id FROM AID_Aide WHERE Bareme_Id IS NOT NULL) "

        ' Initialisation du curseur
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        If Me.filtreAttribution.Checked Then
            ' The filter text is appended directly after other conditions ("IS NOT NULL", "WHERE
            ' True"), so it has to carry its own leading connector such as AND.
            strCritereHote = Me.filtreAttribution.WhereValue
        End If

        Dim strAideAttrib As String = ""

        ' Boucle sur les sources
        Dim ugrRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        ' Ticked rows with ids 3 and 7 give "3,7".
        For Each ugrRow In Me.grdSourceAideBaremeAttribution.Rows
            If CBool(ugrRow.Cells("select").Value) Then
                If strAideAttrib.Length > 0 Then
                    strAideAttrib &= ","
                End If
                strAideAttrib &= ugrRow.Cells("Source_Id").Value
            End If
        Next

        ' With no source ticked, the default criterion is kept, so every aid with a scale is
        ' considered rather than none.
        If strAideAttrib.Length > 0 Then
            strCritereAide = " AND Aide_Id IN (SELECT Aide_Id FROM Aid_Aide WHERE Bareme_Id IS NOT NULL AND Source_Id IN (" & strAideAttrib & ")) "
        End If

        ' Création dataset
        Dim ds As New DataSet

        ' Définition requête
        Dim strSQL As String


        'Récupération des hôtes
        strSQL = "  SELECT Hote_Id, Hote_Elenom, Hote_Elepre, TSF_HoteInfos.Bareme_Id "
        strSQL &= " FROM TSF_Hote "
        strSQL &= "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
        strSQL &= " WHERE TSF_HoteInfos.Bareme_Id IS NOT NULL "
        strSQL &= strCritereHote
        ' Hosts are further limited to the establishments returned by Autorisation.GetListEtab.
        strSQL &= "   AND Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        If Not BDD.ExecuteSelect(strSQL, "Hote", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If

        ' Récupération des Aides par fiche barème et par usage
        strSQL = "  SELECT AID_Aide.Aide_Id, AID_Aide.Source_Id, AID_Source.Source_Lib, AID_Aide.Aide_Usage, AID_Aide.Aide_Mnt_Aide, AID_Aide.Bareme_Id, "
        ' The CASE turns each Usage enum value into its rmUsage label; doubling quotes keeps a
        ' label containing an apostrophe a valid SQL literal.
        strSQL &= " CASE AID_Aide.Aide_Usage"
        For Each uUsage As Integer In [Enum].GetValues(GetType(Usage))
            strSQL &= vbTab & "WHEN " & uUsage & " THEN '" & Replace(Me.rmUsage.GetString(uUsage), "'", "''") & "' "
        Next
        strSQL &= " END AS Aide_Usage_Lib "
        strSQL &= " FROM AID_Aide "
        strSQL &= "   INNER JOIN AID_Source ON AID_Source.Source_Id = AID_Aide.Source_Id "
        ' The inner join on TSC_Bareme also drops aids whose Bareme_Id matches no scale row.
        strSQL &= "   INNER JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = AID_Aide.Bareme_Id "
        ' "WHERE True" lets strCritereAide, which starts with AND, be appended unconditionally.
        strSQL &= " WHERE True "
        strSQL &= strCritereAide
        ' Rows arrive in Source_Lib order, and a later aid replaces an earlier one only when
        ' strictly greater, so on equal amounts the first in this order is kept.
        strSQL &= " ORDER BY Source_Lib "
        If Not BDD.ExecuteSelect(strSQL, "AideBareme", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If

        ' Création de la table en mémoire qui contiendra pour chaque hôte toutes les aides à attribuer
        ds.Tables.Add("HoteAideBaremeAttrib")
        ' The columns mirror the values copied from the Hote and AideBareme tables in the loop
        ' below.
        ds.Tables("HoteAideBaremeAttrib").Columns.Add("Hote_Id", GetType(Integer))
        ds.Tables("HoteAideBaremeAttrib").Columns.Add("Hote_Elenom", GetType(String))
        ds.Tables("HoteAideBaremeAttrib").Columns.Add("Hote_Elepre", GetType(String))
        ds.Tables("HoteAideBaremeAttrib").Columns.Add("Aide_Id", GetType(Integer))
        ds.Tables("HoteAideBaremeAttrib").Columns.Add("Source_Id", GetType(Integer))
        ds.Tables("HoteAideBaremeAttrib").Columns.Add("Source_Lib", GetType(String))
        ds.Tables("HoteAideBaremeAttrib").Columns.Add("Aide_Usage", GetType(Integer))
        ds.Tables("HoteAideBaremeAttrib").Columns.Add("Aide_Usage_Lib", GetType(String))
        ds.Tables("HoteAideBaremeAttrib").Columns.Add("Aide_Mnt_Aide", GetType(Integer))

        ' Clearing the report first leaves only this run's lines in it.
        Rapport.Clear()
        ' Affichage
        Me.Refresh()

        ' Declared Decimal so fractional steps such as 100/3 accumulate without being truncated.
        Dim intPos As Decimal = 0
        If Not Simulation Then
            fMain.ProgressBar.Position = intPos
            fMain.ProgressBar.Visible = True
        End If

        Dim intHoteId As Integer = 0
        Dim intBaremeId As Integer = 0
        Dim drs() As DataRow = Nothing

        ' Boucle sur les hôtes
        For Each drH As DataRow In ds.Tables("Hote").Rows
            intHoteId = CInt(drH("Hote_Id"))
            ' CInt cannot meet a null here because the host query keeps only rows where Bareme_Id
            ' IS NOT NULL.
            intBaremeId = CInt(drH("Bareme_Id"))

            ' Boucle sur les aides possibles sur l'hôte
            For Each drA As DataRow In ds.Tables("AideBareme").Rows
                ' An aid applies to a host only when both share the same scale.
                If drA("Bareme_Id") = intBaremeId Then
                    ' The key is host, source and usage, and a second match updates the existing
                    ' row instead of adding one, so each key has at most one row. Example: host 5
                    ' with aids 10 (amount 40) and 11 (amount 60) for the same source and usage
                    ' ends with aid 11 and amount 60.
                    drs = ds.Tables("HoteAideBaremeAttrib").Select("Hote_Id = " & intHoteId & " AND Source_Id = " & drA("Source_Id") & " AND Aide_Usage = " & drA("Aide_Usage"))
                    If drs.Length = 1 Then
                        ' L'aide est déjà attribuée à l'hôte
                        ' On prend la plus grande valeur
                        If drA("Aide_Mnt_Aide") > drs(0)("Aide_Mnt_Aide") Then
                            ' Le nouveau montant est supérieur, on lui attribue
                            drs(0)("Aide_Id") = drA("Aide_Id")
                            drs(0)("Aide_Mnt_Aide") = drA("Aide_Mnt_Aide")
                        End If
                    Else
                        ' Création de la ligne
                        Dim drAideHote As DataRow = ds.Tables("HoteAideBaremeAttrib").NewRow
                        drAideHote("Hote_Id") = intHoteId
                        drAideHote("Hote_Elenom") = drH("Hote_Elenom")
                        drAideHote("Hote_Elepre") = drH("Hote_Elepre")
                        drAideHote("Aide_Id") = drA("Aide_Id")
                        drAideHote("Source_Id") = drA("Source_Id")
                        drAideHote("Source_Lib") = drA("Source_Lib")
                        drAideHote("Aide_Usage") = drA("Aide_Usage")
                        drAideHote("Aide_Usage_Lib") = drA("Aide_Usage_Lib")
                        drAideHote("Aide_Mnt_Aide") = drA("Aide_Mnt_Aide")

                        ' Ajoute la ligne dans le dataset
                        ds.Tables("HoteAideBaremeAttrib").Rows.Add(drAideHote)

                    End If
                End If
            Next

        Next

        Dim strListHoteAvecAide As String = ""
        ' Calcul du nb d'hotes
        For Each drHB As DataRow In ds.Tables("HoteAideBaremeAttrib").Rows
            ' Ids are wrapped in stars so that 5 is not found inside 15; hosts 5 and 8 give
            ' "*5**8*".
            If Not strListHoteAvecAide.Contains("*" & drHB("Hote_Id") & "*") Then
                strListHoteAvecAide &= "*" & drHB("Hote_Id") & "*"
            End If
        Next
        ' "*5**8*" becomes "*5,8*", and removing the remaining stars below gives "5,8".
        strListHoteAvecAide = strListHoteAvecAide.Replace("**", ",")
        strListHoteAvecAide = strListHoteAvecAide.Replace("*", "")

        ' Suppression des aides existantes si pas simulation
        If Not Simulation Then
            If Not BDD.Open() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo fin
            End If

            ' Lancement de la transaction
            If Not BDD.BeginTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo fin
            End If

            Dim strExistHotAide As String = ""

            ' Boucle sur les hôtes
            For Each drH As DataRow In ds.Tables("HoteAideBaremeAttrib").Rows
                If strExistHotAide.Length > 0 Then
                    strExistHotAide &= ","
                End If
                ' Builds the pairs to keep, for example "(5,11),(8,12)".
                strExistHotAide &= "(" & drH("Hote_Id") & "," & drH("Aide_Id") & ")"
            Next

            ' Removes current assignments of hosts in the filter and allowed establishments,
            ' limited to scale aids of the chosen sources, except the host/aid pairs that are
            ' about to be attributed.
            strSQL = "  DELETE FROM AID_HoteAide "
            strSQL &= " WHERE Hote_Id IN "
            strSQL &= " ( SELECT Hote_Id "
            strSQL &= "   FROM TSF_Hote "
            strSQL &= "   WHERE True "
            strSQL &= strCritereHote
            strSQL &= "     AND Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            strSQL &= " ) "
            strSQL &= strCritereAide
            ' When the in-memory table is empty the exclusion is omitted, so every assignment
            ' matching the other conditions is deleted.
            If strExistHotAide.Length > 0 Then strSQL &= " AND (Hote_Id, Aide_Id) NOT IN (" & strExistHotAide & ") "
            If Not BDD.ExecuteDelete(strSQL, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo fin
            End If

            ' Récupération des aides actuellement attribuées
            strSQL = "  SELECT AID_HoteAide.Hote_Id, AID_HoteAide.Aide_Id, AID_Aide.Source_Id, AID_Aide.Aide_Usage, AID_Aide.Aide_Mnt_Aide "
            strSQL &= " FROM AID_HoteAide "
            strSQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = AID_HoteAide.Hote_Id "
            strSQL &= "   INNER JOIN AID_Aide ON AID_Aide.Aide_Id = AID_HoteAide.Aide_Id "
            strSQL &= "   INNER JOIN AID_Source ON AID_Source.Source_Id = AID_Aide.Source_Id "
            strSQL &= " WHERE True "
            strSQL &= strCritereHote
            If Not BDD.ExecuteSelect(strSQL, "HoteAideActuelle", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo fin
            End If

            ' Boucle sur la table HoteAideAttrib pour attribuer les aides aux hôtes
            For Each drHA As DataRow In ds.Tables("HoteAideBaremeAttrib").Rows

                ' Construction du nom de l'hôte à afficher dans le rapport
                Dim strNomHote As String = drHA("Hote_Elenom") & " " & drHA("Hote_Elepre")
                Dim blnAttribuerAide As Boolean = True

                ' Si l'hote possède déjà cette aide on la supprime
                drs = ds.Tables("HoteAideActuelle").Select("Hote_Id = " & drHA("Hote_Id") & " AND Source_Id = " & drHA("Source_Id") & " AND Aide_Usage = " & drHA("Aide_Usage"))
                If drs.Length = 1 Then
                    ' L'aide est déjà attribuée à l'hôte
                    ' On prend la plus grande valeur
                    If drHA("Aide_Mnt_Aide") > drs(0)("Aide_Mnt_Aide") Then

                        strSQL = "  DELETE FROM AID_HoteAide "
                        strSQL &= " WHERE Hote_Id = " & drs(0)("Hote_Id")
                        strSQL &= "   AND Aide_Id = " & drs(0)("Aide_Id")
                        If Not BDD.ExecuteDelete(strSQL, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo fin
                        End If
                    Else
                        blnAttribuerAide = False
                    End If
                End If

                If blnAttribuerAide Then
                    ' Insertion de l'aide à l'hôte
                    ' Récupération des dates de validité
                    Dim dateDebut As Date = Nothing
                    Dim dateFin As Date = Nothing
                    ' dateDebut and dateFin are expected to be set from the current date by this
                    ' call; a dateFin left at the default Date value is written as Null below.
                    Bareme.GetDatesDebutFinAide(Now, dateDebut, dateFin)

                    strSQL = "INSERT INTO AID_HoteAide "
                    strSQL &= " (Hote_Id, HoteAide_Date_Debut, HoteAide_Date_Fin, Aide_Id) "
                    strSQL &= " VALUES (" & drHA("Hote_Id")
                    strSQL &= ", " & Conversion.Convert.ToDateBDD(dateDebut.Date.ToString)
                    If dateFin = Nothing Then
                        strSQL &= ",  Null "
                    Else
                        strSQL &= ", " & Conversion.Convert.ToDateBDD(dateFin.Date.ToString)
                    End If
                    strSQL &= ", " & drHA("Aide_Id") & ")"
                    If Not BDD.ExecuteUpdate(strSQL, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo fin
                    End If
                End If

                ' The report line is added for every row, whether the aid was inserted or the
                ' existing one was kept.
                Variables.Rapport.Add(strNomHote & " : " & Me.rmMessage.GetObject(Me.Name & ".AideBaremeAttribuee").ToString.Replace("[SOURCE_LIB]", drHA("Source_Lib")).Replace("[AIDE_USAGE_LIB]", drHA("Aide_Usage_Lib")))

                ' Each row advances the bar by 100 divided by the row count; with 4 rows the
                ' positions are 25, 50, 75, 100. The count cannot be zero inside this loop.
                intPos += 100 / ds.Tables("HoteAideBaremeAttrib").Rows.Count
                fMain.ProgressBar.Position = intPos
                fMain.ProgressBar.LabelMessage = intPos.ToString("0.0") & "%"

            Next

            ' Fin de la transaction
            If Not BDD.CommitTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo fin
            End If

            ' Fermeture de la base
            If Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo fin
            End If
        End If

        ' Counts every row of the in-memory table, including rows where the existing higher or
        ' equal aid was kept.
        Dim nbAidesTotal As Integer = ds.Tables("HoteAideBaremeAttrib").Rows.Count
        Dim nbHotesTotal As Integer = 0
        ' The length check is needed because splitting an empty string still yields one element,
        ' which would count one host.
        If strListHoteAvecAide.Length > 0 Then
            ' "5,8" splits into 2 hosts.
            nbHotesTotal = strListHoteAvecAide.Split(","c).Length
        End If

        ' A simulation shows the two counts on screen instead of producing a report.
        If Simulation Then
            ' Affichage à l'écran du nb d'aides au lieu d'utiliser le rapport
            Me.lblNbAidesAttribution.Text = nbAidesTotal
            Me.lblNbHotesAttribution.Text = nbHotesTotal
        Else
            fMain.ProgressBar.Visible = False
            ' A real run ends with a summary line in green and opens the report form with the
            ' accumulated text.
            Variables.Rapport.Add(nbAidesTotal & " aides attribuées réparties en " & nbHotesTotal & " hôtes", Color.Green)
            Dim frmRapportTraite As New VELRELIA.Forms.frmRapport
            frmRapportTraite.AfficheRapport(Variables.Rapport.Rtf)
        End If

        blnOk = True

' Reached both on success and on every failure, so the default cursor is always restored.
fin:
        ' Initialisation du curseur
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

        Return blnOk

    End Function

#End Region

#Region "Fonctions/Sub Utiles"

    ''' <summary>
    ''' These helpers select a tab by key; the key must match an existing tab of tabAide.
    ''' </summary>
    Public Sub AfficheConfig()
        Me.tabAide.SelectedTab = Me.tabAide.Tabs("Configuration")
    End Sub

    Public Sub AfficheEdit()
        Me.tabAide.SelectedTab = Me.tabAide.Tabs("Edition")
    End Sub

    Public Sub AfficheRaz()
        Me.tabAide.SelectedTab = Me.tabAide.Tabs("RAZ")
    End Sub

    Public Sub AfficheAttribution()
        Me.tabAide.SelectedTab = Me.tabAide.Tabs("Attribution")
    End Sub

    ' Chargement des informations de la feuille
    Overloads Overrides Sub ChargeFeuille()

        ' Caché
        Me.Visible = False

        ' Seule l'entête est visible
        Me.tabAide.Tabs("Configuration").Tag = True
        'Selection du premier TAB
        Me.tabAide.Tabs("Configuration").Selected = True

        ' Configuration
        Me.ChargeTabAide()

        ' Initialisation des tab
        Me.ResetTab()

        ' The form is shown again only after ChargeTabAide and ResetTab have run, so the tabs are
        ' filled before it appears.
        Me.Visible = True

        Me.Focus()

    End Sub

#End Region

End Class
