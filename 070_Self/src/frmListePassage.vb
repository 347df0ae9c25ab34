' Lists today's card presentations at the terminals and today's meal absentees for the current
' usage, and prints either list as a report. Load sets the delete button's state and visibility,
' the filter file and the usage selector. Any change to the options, checkboxes, usage or filter
' clears the visible grid through InitGrid, so data is fetched again on the next view or print.
' Imprimer and Calculer give frmStopTraitement a thread that runs Impression, then show that form
' modally until StopTraitement closes it. Passages come from the journal tables when SELF is among
' the used applications, and from the pre-control table otherwise. Absentees come from
' Resto.GetAbsentsRepas, and every print writes the grid's DataSet to an XML file that the report
' form reads.
Imports VELRELIA.[Global]
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Ressources
Imports VELRELIA.Crystal
Imports VELRELIA.Forms
Imports VELRELIA.Affichage

Partial Public Class frmListePassage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Message texts, looked up both by plain keys such as "MsgBox_ConfirmSupprPassage" and by keys
    ''' prefixed with the form name.
    ''' </summary>
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_Resto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Labels for Hote_EleCom codes 0, 1 and 2, put into a CASE expression of the host query in
    ''' AbsentsRepas_OBSOLETE.
    ''' </summary>
    Private rmTypeHote As New System.Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Declared WithEvents so fStopTraitement_AnnuleThread can handle its AnnuleThread event. It is
    ''' created once in Load and reused by every print, and StopTraitement closes it through Ferme.
    ''' </summary>
    Private WithEvents fStopTraitement As frmStopTraitement
    Private _ProgressBar As TS_StatusProgressBar
    ''' <summary>
    ''' Backing field of Cancel. CalculAbsents resets it to False before computing absentees, and
    ''' the AnnuleThread handler sets it to True.
    ''' </summary>
    Private _Cancel As Boolean = False

    ''' <summary>
    ''' Has no storage of its own: it reads and writes the progress bar of grdAbsents.
    ''' </summary>
    Public Property ProgressBar() As TS_StatusProgressBar
        Get
            Return grdAbsents.ProgressBar
        End Get
        Set(ByVal Value As TS_StatusProgressBar)
            grdAbsents.ProgressBar = Value
        End Set
    End Property

    ''' <summary>
    ''' Public so code that reaches this form through Variables.fMain can test whether the user
    ''' asked to stop.
    ''' </summary>
    Public Property Cancel() As Boolean
        Get
            Return _Cancel
        End Get
        Set(ByVal Value As Boolean)
            _Cancel = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()

    End Sub

    ''' <summary>
    ''' Picks accepted or refused presentations in the SelectListePassageSelf overload that takes a
    ''' parameter.
    ''' </summary>
    Private Enum TypePassage As Integer
        Accepte = 0
        Refuse
    End Enum

    Private Sub frmPassage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The inner check is skipped only when the user id is -99 and access to the passage log is
        ' read-only. In every other case, having no access to right 1008 disables deletion.
        If Variables.User_Id <> -99 OrElse Autorisation.TypeAcces(Droit.Gestion_Du_Journal_De_Passage) <> TypeAcces.Lecture_seule Then

            ' Si ACR autorisé : possibilité de supprimer un passage
            If Autorisation.TypeAcces(CInt(1008)) = VELRELIA.Global.TypeAcces.AucunAcces Then
                cmdSupprimer.Enabled = False
            End If

        End If

        ' AndAlso binds tighter than OrElse, so this reads (network path and not semi-real-time)
        ' or (local path and bCheminLocalement). For example, a network path with semi-real-time
        ' on and no local path hides the button.
        If Variables.ConfigEVROTEC.Value("bCheminReseau", False) AndAlso Not Variables.ConfigEVROTEC.Value("bSemiTempsReel", False) _
        OrElse Variables.ConfigEVROTEC.Value("bCheminLocal", False) AndAlso Variables.ConfigEVROTEC.Value("bCheminLocalement", False) Then
            cmdSupprimer.Visible = True
        Else
            cmdSupprimer.Visible = False
        End If

        filterPassage.Appli = Appli.SELF
        ' Builds the path of the filter definition file as FilterDir\140.xml.
        filterPassage.Fichier = Variables.FilterDir & "\" & 140 & ".xml"

        ' The usage selector is preset to the current usage only when UsageActuel is nonzero.
        ' Otherwise it keeps whatever Init set.
        EditionUsage.Init()
        If UsageActuel <> 0 Then
            EditionUsage.Valeur = CType(UsageActuel, Usage)
        End If
        grdPassage.Focus()
        ' Created here because cmdImprimer_Click sets ThreadAppele on this instance without
        ' checking for Nothing.
        fStopTraitement = New frmStopTraitement

    End Sub

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' One handler for several controls. Any change clears the visible grid so results computed
    ''' under old settings are never printed, because Impression reloads a grid only when it is
    ''' empty.
    ''' </summary>
    Private Sub optPassage_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optPassage.ValueChanged, chkCarte0.CheckedChanged, EditionUsage.CheckedChanged, chkAbsRepasInclureOpp.CheckedChanged

        InitGrid()

    End Sub

    Private Sub filterPassage_SelectChanged() Handles filterPassage.SelectChanged

        InitGrid()

    End Sub

    ''' <summary>
    ''' Both tabs print through the same path: a confirmation on the absent tab if needed, then the
    ''' stop form running Impression.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdImprimer.Click

        Dim ListMessage As String

        ' The long-computation warning applies only to the absent tab, and only when no absentees
        ' have been computed yet.
        If tabPassage.SelectedTab.Key = "absent" Then

            ListMessage = "ATTENTION : " & vbCr
            ListMessage &= "Cette opération peut être assez longue." & vbCr
            ListMessage &= "Pendant le calcul, les passages aux bornes sont refusés." & vbCr & vbCr
            ListMessage &= "Voulez-vous continuer ?"

            'On effectue la demande seulement si la grille est vide
            If grdAbsents.Rows.Count = 0 Then

                ' Answering No cancels everything. Answering Yes repaints the form so the closed
                ' message box leaves no artifact behind the modal stop form.
                If modMain.msgBox.Show(ListMessage, "ATTENTION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    Me.Refresh()
                End If

            End If

        End If

        ' ShowDialog blocks this handler until the stop form closes. The thread's own calls to
        ' StopTraitement are what close it.
        fStopTraitement.ThreadAppele = New Threading.Thread(AddressOf Impression)
        fStopTraitement.ShowDialog()

    End Sub

    ''' <summary>
    ''' Cancelling every cell activation keeps the passage grid read-only. Rows can still be
    ''' selected for deletion.
    ''' </summary>
    Private Sub grdPassage_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdPassage.BeforeCellActivate

        e.Cancel = True

    End Sub

    ''' <summary>
    ''' Only the first selected row is named in the confirmation and deleted. With no selection, the
    ''' user is asked to pick a passage.
    ''' </summary>
    Private Sub cmdSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSupprimer.Click

        If grdPassage.Selected.Rows.Count > 0 Then
            If modMain.msgBox.Show(rmMessage.GetString("MsgBox_ConfirmSupprPassage") & vbCr & grdPassage.Selected.Rows(0).Cells("Hote_EleNom").Value & " " & grdPassage.Selected.Rows(0).Cells("Hote_ElePre").Value, _
                           Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                DeletePassage()
            End If
        Else
            modMain.msgBox.Show(rmMessage.GetString("MsgBox_SelectPassage"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

    Private Sub frmListePassage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Windows.Forms.Keys.Escape Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Loads only the passage grid. The absent tab is filled by Calculer or Imprimer.
    ''' </summary>
    Private Sub cmdVisualiserPassage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdVisualiserPassage.Click

        SelectListePassage()

    End Sub

    ''' <summary>
    ''' Tag "calcul" tells Impression to compute the absentees without printing them. Impression
    ''' resets Tag once the absent branch has run.
    ''' </summary>
    Private Sub cmdCalculer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCalculer.Click

        cmdCalculer.Tag = "calcul"
        cmdImprimer.PerformClick()

    End Sub

    ''' <summary>
    ''' Clears only the grid of the selected tab. Any exception, for example when no tab is selected
    ''' yet, is ignored.
    ''' </summary>
    Private Sub InitGrid()

        Try
            Select Case tabPassage.SelectedTab.Key
                Case "passage"
                    grdPassage.Clear()
                Case "absent"
                    grdAbsents.Clear()
            End Select
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the thread handed to frmStopTraitement. An empty grid is filled first, so a print
    ''' matches what is shown whenever the grid already holds data.
    ''' </summary>
    Private Sub Impression()

        Select Case tabPassage.SelectedTab.Key
            Case "passage"
                If grdPassage.Rows.Count = 0 Then
                    SelectListePassage()
                End If
                ImpressionPassage()
            Case "absent"
                If grdAbsents.Rows.Count = 0 Then
                    CalculAbsents()
                End If
                ' A Tag of Nothing means the call came from Imprimer and not from Calculer.
                If cmdCalculer.Tag = Nothing Then
                    ImpressionAbsent()
                End If
                ' Closes the stop form in every absent-tab case, including calculation only, where
                ' no print routine would close it.
                StopTraitement()
                cmdCalculer.Tag = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' Report 101 reads its data from EditionDir\101.xml. The grid's DataSet is written there with
    ''' its schema, so column types survive the round trip.
    ''' </summary>
    Private Sub ImpressionPassage()

        Dim FichierEtat As String = Variables.EditionDir & "\"
        Dim NumEtat As Integer
        Dim Titre As String = String.Empty
        Dim Filtre As String = String.Empty
        Dim dsEtat As DataSet = CType(grdPassage.DataSource, DataSet)
        Dim Parametre As Hashtable = New Hashtable

        NumEtat = 101
        Titre = "JOURNAL DES PASSAGES" : Titre &= vbCrLf & "(Cartes Jetables comprises)"
        Filtre = Me.filterPassage.WhereValueToText
        Parametre.Add("bUseStagiaire", False)
        Parametre.Add("bUseCJ", True)

        FichierEtat &= NumEtat.ToString & ".xml"

        ' The stop form is closed before the message box is shown, so the box does not sit behind
        ' the modal dialog.
        If dsEtat Is Nothing OrElse dsEtat.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                ' The previous print's file is deleted first so stale data is never reused if
                ' writing fails.
                If IO.File.Exists(FichierEtat) Then IO.File.Delete(FichierEtat)
                Titre &= vbCrLf & "Journée du " & VELRELIA.DateTime.DateTime.ToShortDateString(Date.Now, True)
                dsEtat.WriteXml(FichierEtat, XmlWriteMode.WriteSchema)

                Dim fCrystal As New VELRELIA.Crystal.frmCrystal
                fCrystal.PrintEtat(NumEtat, 1, Titre, Filtre, Parametre)
                ' The stop form is closed before the report window opens, because both are modal.
                StopTraitement()
                fCrystal.ShowDialog()
                fCrystal.Dispose()
            Catch ex As Exception
                StopTraitement()
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

    Private Sub StopTraitement()

        If Not fStopTraitement Is Nothing Then
            fStopTraitement.Ferme()
        End If

    End Sub

    ''' <summary>
    ''' With SELF, passages come from the journal tables for either option. Without SELF, only
    ''' accepted pre-control passages exist, and choosing "refused" just empties the bound table.
    ''' </summary>
    Private Sub SelectListePassage()

        If AppliUsed.Contains(Appli.SELF) Then
            SelectListePassageSelf()
        Else
            If optPassage.Value = "accepte" Then
                SelectListePassagePreControl()
            Else
                If Not grdPassage.DataSource Is Nothing Then
                    CType(grdPassage.DataSource, DataTable).Rows.Clear()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the SQL text by concatenation, runs it into a new DataSet named JournalPassage and
    ''' binds that DataSet to grdPassage. The hourglass cursor is shown while the query runs.
    ''' </summary>
    Private Sub SelectListePassageSelf()

        Dim i_Usage As Integer
        Dim lAnomalie As Long
        Dim Ordre As String
        Dim dsListe As New DataSet

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        lAnomalie = 4096

        'Construction de la requete
        Ordre = "SELECT "

        'Usage
        Ordre &= vbTab & "CASE TSC_Journal.Journal_Usage "
        ' Adds one WHEN branch for each Usage value up to 5, with labels from rmUsage. Journal
        ' rows with a larger usage code get a null label.
        For Each i_Usage In [Enum].GetValues(GetType(Usage))
            If i_Usage <= 5 Then
                Ordre &= vbTab & "WHEN " & i_Usage & " THEN '" & rmUsage.GetString(i_Usage) & "' "
            End If
        Next
        Ordre &= " END AS Journal_Usage, "

        ' Journal rows with no matching host row, such as disposable cards, get host type 3
        ' instead of null.
        Ordre &= " COALESCE(TSF_Hote.Hote_EleCom, " & 3 & ") AS Hote_EleCom, "

        'Date/Heure du passage
        Ordre &= " TSC_Journal.Journal_Date_Heure_Action, "

        'Nom & prenom de l'hote 
        Ordre &= " COALESCE(TSF_Hote.Hote_Elenom, 'Carte Jetable ' || TSF_Jet.Jet_Utilisateur) AS Hote_Elenom, TSF_Hote.Hote_ElePre, "

        'Division de l'hote
        Ordre &= " COALESCE(TSC_Journal.Division_Divcod,'') as Passage_Division_Lib, "

        'Carte de l'hote
        Ordre &= " COALESCE(TSF_Hote.Hote_Carte, TSF_Jet.Jet_CJ) AS Hote_Carte, TSF_Hote.Hote_Carte2, "

        'Mode
        Ordre &= " CASE TSC_Journal.Journal_Mode "
        ' Turns the numeric Journal_Mode into its label through rmMode. Modes outside these three
        ' become null.
        Ordre &= "   WHEN " & Mode.No_ & " THEN '" & rmMode.GetString(Mode.No_) & "' "
        Ordre &= vbTab & "WHEN " & Mode.Passage & " THEN '" & rmMode.GetString(Mode.Passage) & "' "
        Ordre &= vbTab & "WHEN " & Mode.Valide & " THEN '" & rmMode.GetString(Mode.Valide) & "' "
        Ordre &= " END AS Hote_Mode, "

        'regime de l'hote
        Ordre &= " TSF_Regime.Regime_Lib, "

        ' Journal_Num_Serie and Hote_Id are selected only to be hidden later. DeletePassage reads
        ' them from the selected row.
        Ordre &= " TSC_Journal.Journal_Num_Tarif, TSC_JournalResto.JournalResto_Borne, Journal_Num_Serie, TSC_Journal.Hote_Id "

        'From
        Ordre &= "   FROM TSC_Journal "
        ' Accepted presentations need a restaurant journal row (inner join). Refused ones keep
        ' rows that have none (left join).
        Select Case optPassage.Value
            Case "accepte"
                Ordre &= " INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
            Case "refuse"
                Ordre &= " LEFT JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        End Select
        Ordre &= " LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        Ordre &= " LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        Ordre &= " LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        Ordre &= " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Ordre &= " LEFT JOIN TSF_Regime ON TSC_Journal.Regime_Id = TSF_Regime.Regime_Id "

        'Where
        Ordre &= "   WHERE TSC_Journal.Journal_Acte = " & CInt(Acte.PRESENTATION_CARTE) & " "

        'Date
        Ordre &= vbTab & "AND TSC_Journal.Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(Date.Now.ToShortDateString)
        ' The window runs from today at midnight, inclusive, to tomorrow at midnight, exclusive. A
        ' presentation at 23:59:59 is included.
        Ordre &= vbTab & "AND TSC_Journal.Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(Date.Now.AddDays(1).ToShortDateString)

        ' The selected usages are inserted unchanged inside IN (...), so an empty selection leaves
        ' usage unfiltered.
        If EditionUsage.Valeur <> "" Then
            Ordre &= " AND TSC_Journal.Journal_Usage IN (" & EditionUsage.Valeur & ") "
        End If

        'Usager
        If Me.filterPassage.WhereValue.Length Then
            ' Drops the first four characters of the filter's WHERE fragment before wrapping it.
            ' Rows with a disposable card (Jet_Id set) pass whatever the host filter says.
            Ordre &= " AND (" & _
                        " (" & Me.filterPassage.WhereValue.Substring(4) & ") "
            Ordre &= vbTab & vbTab & "OR (TSC_Journal.Jet_Id IS NOT Null)" & _
                     " ) "
        End If

        ' Treats lAnomalie as a bit mask: a row is excluded when all its bits are set in
        ' Journal_Anomalie. For example, 4097 & 4096 = 4096 excludes the row, 1 & 4096 = 0 keeps
        ' it, and a null anomaly is kept.
        Ordre &= vbTab & "AND (TSC_Journal.Journal_Anomalie & " & lAnomalie & " <> " & lAnomalie & _
                vbTab & vbTab & "OR TSC_Journal.Journal_Anomalie IS Null) "

        Select Case optPassage.Value
            Case "accepte"
                Ordre &= vbTab & "AND TSC_Journal.Journal_Passage_Ok = True "
            Case "refuse"
                Ordre &= vbTab & "AND TSC_Journal.Journal_Anomalie IS NOT NULL "
                Ordre &= vbTab & "AND NOT Journal_Passage_Ok "
                ' For refused presentations, only the highest journal id per serial number is
                ' kept, so repeated refusals of one serial show as a single row.
                Ordre &= vbTab & "AND TSC_Journal.Journal_Id IN (" & _
                                vbTab & vbTab & "SELECT MAX(TSC_Journal.Journal_Id) " & _
                                vbTab & vbTab & "FROM TSC_Journal " & _
                                vbTab & vbTab & "WHERE NOT TSC_Journal.Journal_Passage_Ok " & _
                                vbTab & vbTab & "GROUP BY TSC_Journal.Journal_Num_Serie) "
        End Select

        ' Rows are grouped by usage and host type before time, so the printed list comes out per
        ' usage.
        Ordre &= " ORDER BY Journal_Usage, TSF_Hote.Hote_Elecom, TSC_Journal.Journal_Date_Heure_Action ASC, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

        'Exécution de la requete
        If Not Variables.BDD.ExecuteSelect(Ordre, "JournalPassage", dsListe) Then
            ' On a failed query the grid keeps its previous content.
            Exit Sub
        End If

        'Affichage des données dans la grille.
        grdPassage.BeginUpdate()
        ' BeginUpdate and EndUpdate suspend repainting while the grid is rebound and its columns
        ' are set up.
        grdPassage.DataSource = dsListe
        grdPassage.DataBind()
        ' ModifGridPassage must run after binding, because it addresses the columns this query
        ' produces by key.
        ModifGridPassage()
        grdPassage.EndUpdate()

        'Curseur time
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.par_Defaut)

    End Sub

    ''' <summary>
    ''' Fills the grid through RempliGrid with the presentations of UsageActuel only. It keeps
    ''' hosts, or disposable-card distributors, of the establishments in Autorisation.GetListEtab,
    ''' and then writes a caption with the row count.
    ''' </summary>
    Private Sub SelectListePassageSelf(ByVal type As TypePassage)

        Dim lAnomalie As Long
        Dim sql As String
        Dim dsListe As New DataSet

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        lAnomalie = 4096

        'Construction de la requete
        sql = "SELECT TSC_Journal.Journal_Date_Heure_Action, "
        sql &= vbTab & "COALESCE(TSF_Hote.Hote_EleNom, 'Carte Jetable') AS Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_Divcod, "
        sql &= vbTab & "COALESCE(TSF_Hote.Hote_Carte, Jet_Cj) AS Hote_Carte, "
        sql &= vbTab & "TSC_JournalResto.JournalResto_Borne, TSC_Journal.Journal_Num_Serie, "
        ' Host id falls back to the disposable-card id, so every row has a value in Hote_Id.
        sql &= " COALESCE(TSC_Journal.Hote_Id, TSC_Journal.Jet_Id) As Hote_Id "

        sql &= "FROM TSC_Journal "

        Select Case type
            Case TypePassage.Accepte
                sql &= vbTab & "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
            Case TypePassage.Refuse
                sql &= vbTab & "LEFT JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        End Select
        sql &= vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sql &= vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        sql &= vbTab & "LEFT JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "
        sql &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "

        sql &= "WHERE TSC_Journal.Journal_Acte = " & CInt(Acte.PRESENTATION_CARTE) & " "
        sql &= vbTab & "AND TSC_Journal.Journal_Usage = " & CInt(UsageActuel) & " "

        ' Unlike the other overload, the day is bounded inclusively from 00:00:00 to 23:59:59.
        sql &= vbTab & "AND TSC_Journal.Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(CStr(New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0))) & " "
        sql &= vbTab & "AND TSC_Journal.Journal_Date_Heure_Action <= " & VELRELIA.Conversion.Convert.ToDateBDD(CStr(New Date(Now.Year, Now.Month, Now.Day, 23, 59, 59))) & " "
        sql &= vbTab & "AND (TSC_Journal.Journal_Anomalie & " & lAnomalie & " <> " & lAnomalie & " " & _
                    vbTab & vbTab & "OR TSC_Journal.Journal_Anomalie IS Null) "

        Select Case type
            Case TypePassage.Accepte
                sql &= vbTab & "AND TSC_Journal.Journal_Passage_Ok = True "

            Case TypePassage.Refuse
                sql &= vbTab & "AND TSC_Journal.Journal_Anomalie IS NOT NULL "
                sql &= vbTab & "AND TSC_Journal.Journal_Passage_Ok = False "
                sql &= vbTab & "AND TSC_Journal.Journal_Id IN (" & _
                                vbTab & vbTab & "SELECT MAX(TSC_Journal.Journal_Id) " & _
                                vbTab & vbTab & "FROM TSC_Journal " & _
                                vbTab & vbTab & "WHERE TSC_Journal.Journal_Passage_Ok " & _
                                vbTab & vbTab & "GROUP BY TSC_Journal.Journal_Num_Serie) "
        End Select

        ' A row passes when either its host or its card distributor belongs to an authorized
        ' establishment. Rows with neither fail both IN tests.
        sql &= " AND (   TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        sql &= "      OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        sql &= "     ) "

        sql &= "ORDER BY TSC_Journal.Journal_Date_Heure_Action "

        grdPassage.BeginUpdate()
        grdPassage.RempliGrid(sql, True, False, False, False)
        ModifGridPassage()
        grdPassage.EndUpdate()
        grdPassage.Focus()

        ' Example: 12 accepted rows give "Liste des 12 passages acceptés pour <usage label> du
        ' <today's short date>".
        grdPassage.Text = "Liste des " & grdPassage.Rows.Count & " passages " & IIf(type = TypePassage.Accepte, "acceptés", "refusés") & " pour " & rmUsage.GetString(CInt(UsageActuel)) _
            & " du " & Now.ToShortDateString

        'Curseur time
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.par_Defaut)
    End Sub

    ''' <summary>
    ''' Reads the pre-control table, filtered only on the current usage. Its columns are aliased to
    ''' the journal names so DeletePassage can read Journal_Num_Serie, which here holds
    ''' JournalPreControl_Id, and Hote_EleNom.
    ''' </summary>
    Private Sub SelectListePassagePreControl()

        Dim dsListe As New DataSet
        Dim sql As String

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        sql = "SELECT JournalPreControl_Date_Heure As Journal_Date_Heure_Action, "
        sql &= vbTab & "COALESCE(TSF_Hote.Hote_EleNom, 'Carte Jetable') As Hote_Elenom,"
        sql &= "   TSF_Hote.Hote_ElePre, TSF_Division.Division_Divcod As Passage_Division_Lib, "
        sql &= vbTab & "COALESCE(TSF_Hote.Hote_Carte, Jet_Cj) As Hote_Carte, "
        ' The pre-control row id is exposed as Journal_Num_Serie because the non-SELF branch of
        ' DeletePassage deletes by that value.
        sql &= vbTab & "JournalPreControl_Borne As JournalResto_Borne, JournalPreControl_Id As Journal_Num_Serie,"
        sql &= "   COALESCE(TSF_Hote.Hote_Id, TSC_JournalPreControl.Jet_Id) As Hote_Id"
        sql &= " FROM TSC_JournalPreControl "
        sql &= vbTab & "LEFT JOIN TSF_Hote ON TSC_JournalPreControl.Hote_Id = TSF_Hote.Hote_Id "
        sql &= vbTab & "LEFT JOIN TSF_Jet ON TSC_JournalPreControl.Jet_Id = TSF_Jet.Jet_Id "
        sql &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "

        sql &= " WHERE JournalPreControl_Usage = " & CInt(UsageActuel)

        Me.grdPassage.BeginUpdate()
        Me.grdPassage.RempliGrid(sql, True, False, False, False)
        ModifGridPassage()
        Me.grdPassage.EndUpdate()

        grdPassage.Focus()

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.par_Defaut)

    End Sub

    ''' <summary>
    ''' Sets captions, hidden columns, widths, alignment, the date column style and the default
    ''' search column on the first band of grdPassage.
    ''' </summary>
    Private Sub ModifGridPassage()

        Dim x As Integer
        Dim oColBand As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.grdPassage.Bands(0)
        Dim rm As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_Resto", GetType(VELRELIA.Ressources.Ressources).Assembly)

        'Libellé des colonnes
        For x = 0 To Me.grdPassage.Bands(0).Columns.Count - 1
            ' Each caption comes from Libelle_Resto under the key "<form name>.<column key>".
            oColBand.Columns(x).Header.Caption = rm.GetString(Me.Name & "." & Me.grdPassage.Bands(0).Columns(x).Key)
        Next

        'Enlever les colonnes inutiles
        oColBand.Columns("Journal_Num_Serie").Hidden = True
        ' These columns stay in the rows while hidden. Hote_Id and Journal_Num_Serie are still
        ' needed by DeletePassage.
        oColBand.Columns("Hote_Id").Hidden = True
        oColBand.Columns("Hote_Elecom").Hidden = True
        oColBand.Columns("Journal_Usage").Hidden = True
        oColBand.Columns("Hote_Carte2").Hidden = True
        oColBand.Columns("Hote_Mode").Hidden = True
        oColBand.Columns("Regime_Lib").Hidden = True
        oColBand.Columns("Journal_Num_Tarif").Hidden = True

        'Largeur des colonnes
        oColBand.Columns("journal_date_heure_action").Width = 115
        oColBand.Columns("hote_elenom").Width = 220
        oColBand.Columns("Hote_Elepre").Width = 180
        oColBand.Columns("hote_carte").Width = 85
        oColBand.Columns("passage_division_lib").Width = 125
        oColBand.Columns("journalresto_borne").Width = 70

        'Alignement des colonnes
        oColBand.Columns("hote_carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        oColBand.Columns("journalresto_borne").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        'Edition de la date par un bouton
        oColBand.Columns("Journal_Date_Heure_Action").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        ' Shows the date column with a date editor and a button when a cell becomes active.
        oColBand.Columns("Journal_Date_Heure_Action").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Date

        'Colonne par défaut de la recherche
        grdPassage.ColToSearch = "Hote_EleNom"

    End Sub

    ''' <summary>
    ''' Works on the first selected row, and reloads the list afterwards so the grid reflects the
    ''' deletion.
    ''' </summary>
    Private Sub DeletePassage()

        If AppliUsed.Contains(Appli.SELF) Then
            ' A meal that has already been billed, identified by its serial number, is never
            ' deleted.
            If Resto.IsRepasFacture(grdPassage.Selected.Rows(0).Cells("Journal_Num_Serie").Value) Then
                MessageBox.Show("Repas déjà facturé." & vbCrLf & "Impossible de le supprimer", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim lngIdHote As Integer = -1
            ' Host id -1 is passed when the name cell equals "Carte Jetable". Otherwise the row's
            ' Hote_Id is converted to an integer.
            If grdPassage.Selected.Rows(0).Cells("Hote_EleNom").Value <> "Carte Jetable" Then lngIdHote = CInt(grdPassage.Selected.Rows(0).Cells("Hote_Id").Value)
            modMain.fMain.VisuPassage.DeletePassage(grdPassage.Selected.Rows(0).Cells("Journal_Num_Serie").Value, lngIdHote)
            SelectListePassage()
        Else
            Dim sSQL As String
            sSQL = "DELETE FROM TSC_JournalPreControl "
            ' Without SELF, the selected pre-control row is deleted directly by its id.
            sSQL &= " WHERE JournalPreControl_Id = " & grdPassage.Selected.Rows(0).Cells("Journal_Num_Serie").Value
            Variables.BDD.ExecuteDelete(sSQL)
            SelectListePassage()
        End If
    End Sub

    ''' <summary>
    ''' Builds a one-table DataSet of absentees for today. It selects the hosts planned for the
    ''' current usage and week, keeps those whose planned weekdays, holidays and exceptional
    ''' presence include today, and adds a row for each such day that Resto.GetJoursRepas does not
    ''' report as eaten.
    ''' </summary>
    Private Function AbsentsRepas_OBSOLETE() As DataSet

        Dim dsHote As New DataSet

        Dim dtListe As New DataTable("AbsentsRepas")
        dtListe.Columns.Add("Jour", GetType(String))
        dtListe.Columns.Add("Usage", GetType(String))
        dtListe.Columns.Add("Hote_Id", GetType(Decimal))
        dtListe.Columns.Add("Hote_EleNom", GetType(String))
        dtListe.Columns.Add("Hote_ElePre", GetType(String))
        dtListe.Columns.Add("Division_Divcod", GetType(String))
        dtListe.Columns.Add("Hote_Carte", GetType(Integer))
        dtListe.Columns.Add("Hote_EleCom", GetType(Integer))
        dtListe.Columns.Add("Hote_EleComLib", GetType(String))
        dtListe.Columns.Add("Regime_Lib", GetType(String))
        dtListe.Columns.Add("Hote_Mode", GetType(String))

        Dim iPos As Decimal = 0

        Dim sSQL As String

        Dim dtJours As DataTable
        Dim dtsJour As Date
        Dim dr As DataRow

        sSQL = "SELECT TSF_Hote.Hote_Id, "
        sSQL &= vbTab & "TSF_Hote.Etab_Id, "
        ' Each weekday flag becomes true when at least one of the host's time slots has it set.
        ' For example, slots with Monday true and false give SUM 1 > 0, so Monday is true.
        sSQL &= vbTab & "(SUM(CASE HotePlageHoraireUsage.Lundi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Lundi, "
        sSQL &= vbTab & "(SUM(CASE HotePlageHoraireUsage.Mardi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Mardi, "
        sSQL &= vbTab & "(SUM(CASE HotePlageHoraireUsage.Mercredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Mercredi, "
        sSQL &= vbTab & "(SUM(CASE HotePlageHoraireUsage.Jeudi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Jeudi, "
        sSQL &= vbTab & "(SUM(CASE HotePlageHoraireUsage.Vendredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Vendredi, "
        sSQL &= vbTab & "(SUM(CASE HotePlageHoraireUsage.Samedi   WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Samedi, "
        sSQL &= vbTab & "(SUM(CASE HotePlageHoraireUsage.Dimanche WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Dimanche, "
        sSQL &= vbTab & "TSF_Hote.Hote_EleNom, "
        sSQL &= vbTab & "TSF_Hote.Hote_ElePre, "
        sSQL &= vbTab & "TSF_Division.Division_Divcod, "
        sSQL &= vbTab & "TSF_Hote.Hote_Carte, "
        sSQL &= vbTab & "TSF_Hote.Hote_EleCom, "
        sSQL &= vbTab & "CASE TSF_Hote.Hote_EleCom "
        sSQL &= vbTab & vbTab & "WHEN " & 0 & " THEN '" & rmTypeHote.GetString(CStr(0)) & "' "
        sSQL &= vbTab & vbTab & "WHEN " & 1 & " THEN '" & rmTypeHote.GetString(CStr(1)) & "' "
        sSQL &= vbTab & vbTab & "WHEN " & 2 & " THEN '" & rmTypeHote.GetString(CStr(2)) & "' "
        sSQL &= vbTab & "END AS Hote_EleComLib, "
        sSQL &= vbTab & "TSF_Regime.Regime_Lib, "
        sSQL &= vbTab & "CASE TSF_Hote.Hote_Mode "
        sSQL &= vbTab & vbTab & "WHEN " & CInt(Mode.No_) & " THEN '" & rmMode.GetString(CInt(Mode.No_)) & "' "
        sSQL &= vbTab & vbTab & "WHEN " & CInt(Mode.Passage) & " THEN '" & rmMode.GetString(CInt(Mode.Passage)) & "' "
        sSQL &= vbTab & vbTab & "WHEN " & CInt(Mode.Valide) & " THEN '" & rmMode.GetString(CInt(Mode.Valide)) & "' "
        sSQL &= vbTab & "END AS Hote_Mode "
        sSQL &= "FROM TSF_Hote "
        sSQL &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSQL &= vbTab & "INNER JOIN HotePlageHoraireUsage ON TSF_Hote.Hote_Id = HotePlageHoraireUsage.Hote_Id "
        sSQL &= vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sSQL &= "WHERE TSF_Hote.Hote_Supprime = False "

        sSQL &= vbTab & "AND HotePlageHoraireUsage.Appli_Id = " & CInt(Appli.SELF) & " "
        sSQL &= vbTab & "AND HotePlageHoraireUsage.Usage = " & CInt(UsageActuel) & " "

        ' Hosts in a division marked as outgoing are left out. Hosts without any division are
        ' kept.
        sSQL &= vbTab & "AND ((TSF_Hote.Division_Id IS NOT Null "
        sSQL &= vbTab & vbTab & "AND TSF_Division.Division_Sortante = False) "
        sSQL &= vbTab & vbTab & "OR TSF_Hote.Division_Id IS Null) "

        'On ne regarde qu'une semaine
        sSQL &= " AND HotePlageHoraireUsage.Semaine = " & Resto.GetSemaine(Now)

        ' Unless hosts without a card are included, a null card or card number 0 removes the host.
        If Not chkCarte0.Checked Then
            sSQL &= " AND TSF_Hote.Hote_Carte IS NOT Null "
            sSQL &= " AND TSF_Hote.Hote_Carte <> 0 "
        End If

        ' Hosts with an opposition active today are excluded. The opposition counts when it is for
        ' this usage or for every usage, and a null end date means it is still open.
        If Not chkAbsRepasInclureOpp.Checked Then
            sSQL &= " AND TSF_Hote.Hote_Id NOT IN ( "
            sSQL &= "                              SELECT DISTINCT Hote_Id "
            sSQL &= "                              FROM TSF_Opposition "
            sSQL &= "                              WHERE Appli_Id = " & CInt(Appli.SELF)
            sSQL &= "                                AND (Opposition_Usage = " & CInt(UsageActuel) & " OR Opposition_Usage = " & CInt(Usage.TOUT) & ") "
            sSQL &= "                                AND Opposition_Debut <= " & VELRELIA.Conversion.Convert.ToDateBDD(CStr(Now.Date)) & " "
            sSQL &= "                                AND (Opposition_Fin >= " & VELRELIA.Conversion.Convert.ToDateBDD(CStr(Now.Date)) & " OR Opposition_Fin IS Null) "
            sSQL &= "                             ) "
        End If

        'Seul les adhérents.
        sSQL &= vbTab & "AND TSF_Hote.Hote_EleCom <> " & 1 & " "

        'Autorisation de voir les hotes des etablissements rattachés 
        sSQL &= "   AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "

        ' Every column that is not aggregated is grouped on, so the weekday flags are aggregated
        ' per host.
        sSQL &= " GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Etab_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Carte, TSF_Hote.Hote_Mode, "
        sSQL &= vbTab & "  TSF_Hote.Hote_EleCom, TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib "
        sSQL &= " ORDER BY Hote_EleNom, Hote_ElePre "

        ' On a query failure the database error is shown and Nothing is returned.
        If Not Variables.BDD.ExecuteSelect(sSQL, "Hote", dsHote, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        grdAbsents.ProgressBar.Visible = True

        ' dtJours holds a single row for today. Each host's conditions are applied to it with
        ' DataTable.Select.
        dtJours = New DataTable("Jours")
        dtJours.Columns.Add("Date")
        dtJours.Columns.Add("Jour")

        ' The round trip through the short date string drops the time of day.
        dtsJour = CDate(Now.ToShortDateString)

        'On vérifie si la journée est non travaillé
        dr = dtJours.NewRow : dr("Date") = dtsJour.ToString("dd/MM/yy") : dr("Jour") = dtsJour.DayOfWeek : dtJours.Rows.Add(dr)

        Dim sJourRepas As String
        Dim sJourVacance As String
        Dim sJourPresenceExceptionelle As String
        Dim sWhereJour As String

        Dim DrJour As DataRow
        Dim DrRepas() As DataRow
        Dim sListeUsageJourRepasActuel As String
        Dim vTab() As String
        Dim dr_CreateAbsent As DataRow

        For Each drHote As DataRow In dsHote.Tables("Hote").Rows

            sJourVacance = ""
            sJourPresenceExceptionelle = ""

            ' The holiday list for the host's establishment is turned into a "Date NOT IN (...)"
            ' condition.
            sJourVacance = VELRELIA.[Global].Data.GetJoursVacances(dtsJour, dtsJour, drHote("Etab_Id"))

            ' Hosts for which HotePresence returns False are skipped entirely.
            If VELRELIA.[Global].Data.HotePresence(drHote("Hote_Id"), dtsJour, dtsJour, sJourPresenceExceptionelle) Then

                'On vérifie si le jour est prevu (pour un hote) en concordance avec les Plages Horaires au repas 
                sWhereJour = ""
                ' Builds an OR list of planned weekday names. For example, Monday and Thursday
                ' flags give "Jour = 'Monday' OR Jour = 'Thursday' ".
                If drHote("Lundi") Then sWhereJour = "Jour = '" & DayOfWeek.Monday.ToString & "' "
                If drHote("Mardi") Then
                    If sWhereJour <> "" Then sWhereJour &= "OR "
                    sWhereJour &= "Jour = '" & DayOfWeek.Tuesday.ToString & "' "
                End If
                If drHote("Mercredi") Then
                    If sWhereJour <> "" Then sWhereJour &= "OR "
                    sWhereJour &= "Jour = '" & DayOfWeek.Wednesday.ToString & "' "
                End If
                If drHote("Jeudi") Then
                    If sWhereJour <> "" Then sWhereJour &= "OR "
                    sWhereJour &= "Jour = '" & DayOfWeek.Thursday.ToString & "' "
                End If
                If drHote("Vendredi") Then
                    If sWhereJour <> "" Then sWhereJour &= "OR "
                    sWhereJour &= "Jour = '" & DayOfWeek.Friday.ToString & "' "
                End If
                If drHote("Samedi") Then
                    If sWhereJour <> "" Then sWhereJour &= "OR "
                    sWhereJour &= "Jour = '" & DayOfWeek.Saturday.ToString & "' "
                End If
                If drHote("Dimanche") Then
                    If sWhereJour <> "" Then sWhereJour &= "OR "
                    sWhereJour &= "Jour = '" & DayOfWeek.Sunday.ToString & "' "
                End If

                sJourRepas = ""
                ' Joins the non-empty parts with AND. Holidays with Mondays planned give " Date
                ' NOT IN (...) AND ( (Jour = 'Monday' ) ) ". If all three parts are empty, no day
                ' is checked.
                If sJourVacance <> "" Then sJourRepas = " Date NOT IN (" & sJourVacance & ") "
                If sWhereJour <> "" Then
                    If sJourRepas.Length > 0 Then sJourRepas &= " AND "
                    sJourRepas &= " ( (" & sWhereJour & ") ) "
                End If
                If sJourPresenceExceptionelle <> "" Then
                    If sJourRepas.Length > 0 Then sJourRepas &= " AND "
                    sJourRepas &= " Date IN (" & sJourPresenceExceptionelle & ") "
                End If

                'On vérifie les jours ou cette hote a un repas pour ce jour de la semaine et que cette date a un droit de passage
                If sJourRepas <> "" Then

                    sListeUsageJourRepasActuel = ""

                    ' Keeps today only if it satisfies the combined condition. The kept dates are
                    ' then quoted into a comma list for GetJoursRepas.
                    DrRepas = dtJours.Select(sJourRepas)
                    For Each DrJour In DrRepas
                        If sListeUsageJourRepasActuel <> "" Then sListeUsageJourRepasActuel &= ","
                        sListeUsageJourRepasActuel &= "'" & DrJour("Date") & "'"
                    Next

                    If sListeUsageJourRepasActuel <> "" Then
                        ' vTab lists the dates on which the host already has a meal. A kept date
                        ' missing from it becomes an absentee row.
                        vTab = Resto.GetJoursRepas(drHote("Hote_Id"), sListeUsageJourRepasActuel, Acte.PRESENTATION_CARTE, UsageActuel, True)

                        For Each DrJour In DrRepas
                            If Array.IndexOf(vTab, DrJour("Date")) = -1 Then
                                dr_CreateAbsent = dtListe.NewRow
                                dr_CreateAbsent("Jour") = DrJour("Date")
                                dr_CreateAbsent("Usage") = rmUsage.GetString(CInt(UsageActuel))
                                dr_CreateAbsent("Hote_Id") = drHote("Hote_Id")
                                dr_CreateAbsent("Hote_EleNom") = drHote("Hote_EleNom")
                                dr_CreateAbsent("Hote_ElePre") = drHote("Hote_ElePre")
                                dr_CreateAbsent("Division_Divcod") = drHote("Division_Divcod")
                                dr_CreateAbsent("Hote_Carte") = drHote("Hote_Carte")
                                dr_CreateAbsent("Hote_EleCom") = drHote("Hote_EleCom")
                                dr_CreateAbsent("Hote_EleComLib") = drHote("Hote_EleComLib")
                                dr_CreateAbsent("Regime_Lib") = drHote("Regime_Lib")
                                dr_CreateAbsent("Hote_Mode") = drHote("Hote_Mode")
                                dtListe.Rows.Add(dr_CreateAbsent)
                            End If
                        Next
                    End If
                End If
            End If

            ' Each host adds 100 / host count. With 8 hosts, the first adds 12.5, so the label
            ' shows "12.5%" and the bar gets Convert.ToInt32(12.5) = 12. After the third host,
            ' 37.5 rounds to 38.
            iPos = CDec(CDbl(iPos) + (100 / dsHote.Tables("Hote").Rows.Count))
            grdAbsents.ProgressBar.Position = Convert.ToInt32(iPos)
            grdAbsents.ProgressBar.LabelMessage = iPos.ToString("0.0") & "%"
        Next

        grdAbsents.ProgressBar.Visible = False

        Dim DsReturn As New DataSet
        DsReturn.Tables.Add(dtListe)

        Return DsReturn

    End Function

    ''' <summary>
    ''' Absentees for today are computed by Resto.GetAbsentsRepas, with the selected usages, the
    ''' card condition and the passage filter. Oppositions are excluded unless the checkbox includes
    ''' them.
    ''' </summary>
    Private Sub CalculAbsents()

        grdAbsents.BeginUpdate()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim sWhere As String = ""

        If Not chkCarte0.Checked Then
            sWhere = " AND TSF_Hote.Hote_Carte IS NOT Null "
            sWhere &= " AND TSF_Hote.Hote_Carte <> 0 "
        End If

        ' The filter's WHERE fragment is appended after the card condition without trimming. With
        ' no filter, only a space is added.
        sWhere &= " " & filterPassage.WhereValue

        ' The form is registered in Variables.fMain only for the length of the computation, so the
        ' AnnuleThread handler can reach Cancel. Outside that window, the handler's Try absorbs
        ' the null reference.
        Variables.fMain = Me
        Variables.fMain.Cancel = False ' Permet de tester un clic sur l'annulation pour arrêter le traitement

        grdAbsents.DataSource = Resto.GetAbsentsRepas(CDate(Date.Now.ToShortDateString), CDate(Date.Now.ToShortDateString), Appli.SELF, _
                                                EditionUsage.Valeur, sWhere, Tri.Classique, "ASC", Not chkAbsRepasInclureOpp.Checked, True, False, 0, False)

        grdAbsents.DataBind()

        Variables.fMain = Nothing 'Termine le test

        ' Column setup needs a bound band. When GetAbsentsRepas returns Nothing, the grid is left
        ' unformatted.
        If Not grdAbsents.DataSource Is Nothing Then
            ModifGridAbsent()
        End If

        Cursor.Current = Cursors.Default
        grdAbsents.EndUpdate()

    End Sub

    ''' <summary>
    ''' Same flow as ImpressionPassage, but with report 108, data in EditionDir\108.xml and
    ''' Tri.Classique passed to the report.
    ''' </summary>
    Private Sub ImpressionAbsent()

        Dim FichierEtat As String = Variables.EditionDir & "\"
        Dim NumEtat As Integer
        Dim Titre As String = String.Empty
        Dim Filtre As String = String.Empty
        Dim dsEtat As DataSet = CType(grdAbsents.DataSource, DataSet)
        Dim Parametre As Hashtable = New Hashtable

        NumEtat = 108
        Titre = "ABSENTS AU REPAS"
        Filtre = Me.filterPassage.WhereValueToText
        Parametre.Add("bUseStagiaire", False)

        FichierEtat &= NumEtat.ToString & ".xml"

        If dsEtat Is Nothing OrElse dsEtat.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                If IO.File.Exists(FichierEtat) Then IO.File.Delete(FichierEtat)
                Titre &= vbCrLf & "Journée du " & VELRELIA.DateTime.DateTime.ToShortDateString(Date.Now, True)
                dsEtat.WriteXml(FichierEtat, XmlWriteMode.WriteSchema)

                Dim fCrystal As New VELRELIA.Crystal.frmCrystal
                fCrystal.PrintEtat(NumEtat, 1, Titre, Filtre, Tri.Classique, Parametre)
                StopTraitement()
                fCrystal.ShowDialog()
                fCrystal.Dispose()
            Catch ex As Exception
                StopTraitement()
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Captions are looked up with the column key in lower case. Every column is hidden first, then
    ''' only the listed ones are shown.
    ''' </summary>
    Private Sub ModifGridAbsent()

        Dim oColBand As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.grdAbsents.Bands(0)
        Dim rm As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_Resto", GetType(VELRELIA.Ressources.Ressources).Assembly)

        'Libellé des colonnes
        For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In oColBand.Columns
            column.Header.Caption = rm.GetString(Me.Name & "." & column.Key.ToLower)
            column.Hidden = True
        Next

        'Visu
        oColBand.Columns("Hote_EleNom").Hidden = False
        oColBand.Columns("Hote_ElePre").Hidden = False
        oColBand.Columns("Division_DivCod").Hidden = False
        oColBand.Columns("Hote_Carte").Hidden = False
        oColBand.Columns("Regime_Lib").Hidden = False
        oColBand.Columns("Hote_Mode").Hidden = False
        oColBand.Columns("DroitPassage").Hidden = False

        ' The Usage column is hidden when the usage selection is a single character, that is one
        ' single-digit usage code, and is moved to position 10 otherwise.
        oColBand.Columns("Usage").Hidden = EditionUsage.Valeur.Length = 1
        oColBand.Columns("Usage").Header.VisiblePosition = 10

        'Colonne par défaut de la recherche
        Me.grdPassage.ColToSearch = "Hote_EleNom"

    End Sub

    ''' <summary>
    ''' Lets other forms open this one directly on the absent tab, the second tab (index 1).
    ''' </summary>
    Public Sub AfficheAbsent()

        Me.tabPassage.SelectedTab = Me.tabPassage.Tabs(1)

    End Sub

    ''' <summary>
    ''' Sets Cancel on the registered form and hides both progress bars. Any exception, for example
    ''' when no computation has registered the form, is ignored.
    ''' </summary>
    Private Sub fStopTraitement_AnnuleThread() Handles fStopTraitement.AnnuleThread

        Try
            Variables.fMain.Cancel = True
            grdAbsents.ProgressBar.Visible = False
            grdPassage.ProgressBar.Visible = False
        Catch ex As Exception
        End Try

    End Sub

End Class
