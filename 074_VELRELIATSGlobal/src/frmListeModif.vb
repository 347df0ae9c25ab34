' Lists the change events recorded on host records (rows of TSF_EventFiche) for a chosen period,
' establishment, act type and host filter, and prints that list as a report. ChargeFeuille
' prepares the criteria controls while the form is hidden, then fills the act combo. Every change
' to a criterion clears the grid, and the grid's Cleared event makes the Apply button visible
' again. Apply builds and runs the SQL query, then formats the grid columns, enables printing and
' hides itself. Printing copies the grid rows into a DataSet and writes it with its schema to an
' XML file named after report model 5305. It then opens the report dialog with a title built from
' the period.
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global

Public Class frmListeModif
    Inherits VELRELIA.Forms.FormTS


    ''' <summary>
    ''' Column captions are looked up in this resource as "&lt;form name&gt;.&lt;column key&gt;",
    ''' and the empty-result message as "&lt;form name&gt;.MsgBoxAucuneDonnee" in rmMessage below.
    ''' </summary>
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(Ressources.Ressources).Assembly)
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Defaults to TeamSoft and is only read in ChargeFeuille, so Appli must be set before the form
    ''' loads for it to change the filter file path or the filter's application.
    ''' </summary>
    Private _Appli As VELRELIA.Global.Appli = VELRELIA.Global.Appli.TeamSoft

    Public Property Appli() As VELRELIA.Global.Appli
        Get
            Return _Appli
        End Get
        Set(ByVal Value As VELRELIA.Global.Appli)
            _Appli = Value
        End Set
    End Property


    Public Sub New()

        InitializeComponent()

    End Sub


    ''' <summary>
    ''' Each criterion handler here and below only clears the grid, so shown results never mix with
    ''' changed criteria until Apply runs the query again.
    ''' </summary>
    Private Sub tsPeriode_ValueChanged() Handles tsPeriode.ValueChanged
        InitGrid()
    End Sub

    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        InitGrid()
    End Sub

    Private Sub filtrer_SelectChanged() Handles filtreHote.SelectChanged
        InitGrid()
    End Sub

    ''' <summary>
    ''' The query runs before the buttons change state, so Imprimer becomes usable only once the
    ''' grid holds a result for the current criteria.
    ''' </summary>
    Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        SelectModifFiche()
        cmdImprimer.Enabled = True
        cmdAppliquer.Visible = False
    End Sub

    ''' <summary>
    ''' Makes Apply available again whenever the grid is emptied, which InitGrid does on every
    ''' criterion change.
    ''' </summary>
    Private Sub grdModifFiche_Cleared() Handles grdModifFiche.Cleared
        cmdAppliquer.Visible = True
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' The report data file is always EditionDir\5305.xml, so each print replaces the previous
        ' one.
        Dim FileName As String = VELRELIA.Global.Variables.EditionDir & "\"
        Dim ds As DataSet = Nothing
        Dim iModele As Integer = 5305
        Dim sTitre As String = String.Empty

        sTitre = "LISTE DES MODIFICATIONS"

        ds = EditionListeModif()

        FileName &= iModele.ToString & ".xml"

        ' An empty grid gives a DataSet whose table has zero rows, so the user gets an information
        ' message and no file or report is produced.
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                'Génération du fichier de données XML
                If System.IO.File.Exists(FileName) Then System.IO.File.Delete(FileName)
                ' The schema is written into the same file as the rows, so the reader of the file
                ' gets the column definitions along with the data.
                ds.WriteXml(FileName, XmlWriteMode.WriteSchema)

                ' Comparing the short date strings treats a period that starts and ends on the
                ' same calendar day as a single day, whatever the times are. Example: 05/03 to
                ' 05/03 gives "Journée du …", while 05/03 to 07/03 gives "Période du 05/03/… au
                ' 07/03/…".
                If tsPeriode.DateDebut.ToShortDateString = tsPeriode.DateFin.ToShortDateString Then
                    sTitre &= ControlChars.CrLf & "Journée du " & VELRELIA.DateTime.DateTime.ToShortDateString(tsPeriode.DateDebut, True)
                Else
                    sTitre &= ControlChars.CrLf & "Période du " & tsPeriode.DateDebut.ToShortDateString & " au " & tsPeriode.DateFin.ToShortDateString
                End If

                Dim frm As New Crystal.frmCrystal
                Dim etab As Integer
                ' A combo value of 0 means all establishments, and the report is then given
                ' establishment 1. Example: value 0 gives etab = 1, and value 3 gives etab = 3.
                If cboEtab.Value <> 0 Then etab = CType(cboEtab.Value, Integer) Else etab = 1
                ' The host filter's text form is passed along with the model, establishment and
                ' title, so the printed report can show which filter was applied.
                frm.PrintEtat(iModele, etab, sTitre, filtreHote.WhereValueToText)
                frm.ShowDialog()
                frm.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    Private Sub cboActe_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboActe.ValueChanged
        InitGrid()
    End Sub

    '-------------------'
    ' Methodes privées '
    '-----------------'

    Private Sub InitGrid()
        ' Clearing is the only thing done on a criterion change; the grid is refilled only through
        ' Apply.
        grdModifFiche.Clear()
    End Sub

    ''' <summary>
    ''' Builds the act combo from Item objects whose Code is the act's numeric value as text. The
    ''' matching label is read from the Acte resource under that same text. The first entry, code
    ''' "0", means every act, and SelectModifFiche adds no act condition for that value.
    ''' </summary>
    Public Sub SelectListeActe()

        Dim _ListeActe As New ArrayList
        Dim _ItemActe As VELRELIA.Global.Item
        Dim rmLibelleCombo As New Resources.ResourceManager("VELRELIA.Ressources.LibelleCombo", GetType(Ressources.Ressources).Assembly)
        Dim rmActe As New Resources.ResourceManager("VELRELIA.Ressources.Acte", GetType(Ressources.Ressources).Assembly)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(0, String)
        _ItemActe.Libelle = rmLibelleCombo.GetString("ActeTous")
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.AccepterHote, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.AccepterHote, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.DateSortie, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.DateSortie, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.ModifEntree, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.ModifEntree, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.ModifSortie, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.ModifSortie, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.Sanction, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.Sanction, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.ModifSanction, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.ModifSanction, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.DecisionCDD, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.DecisionCDD, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.DecisionCDDHote, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.DecisionCDDHote, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.DecisionCDB, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.DecisionCDB, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.RecoursFondHote, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.RecoursFondHote, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.DecisionOuverture, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.DecisionOuverture, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.DecisionOuvCDDHote, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.DecisionOuvCDDHote, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.DecisionUEHA, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.DecisionUEHA, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.DecisionOuvCDB, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.DecisionOuvCDB, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.Evaluation, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.Evaluation, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.FinEvaluation, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.FinEvaluation, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.DesactivationEvaluation, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.DesactivationEvaluation, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.Orientation, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.Orientation, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.FinOrientation, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.FinOrientation, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.Information, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.Information, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.ApprentiCfa, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.ApprentiCfa, String))
        _ListeActe.Add(_ItemActe)

        _ItemActe = New VELRELIA.Global.Item
        _ItemActe.Code = CType(Acte.ApprentiEtab, String)
        _ItemActe.Libelle = rmActe.GetString(CType(Acte.ApprentiEtab, String))
        _ListeActe.Add(_ItemActe)

        ' The Afec act is offered only when the EspaceNum application is active.
        If Variables.ListAppli(VELRELIA.Global.Appli.EspaceNum).IsActivate() Then
            _ItemActe = New VELRELIA.Global.Item
            _ItemActe.Code = CType(Acte.Afec, String)
            _ItemActe.Libelle = rmActe.GetString(CType(Acte.Afec, String))
            _ListeActe.Add(_ItemActe)
        End If

        ' The BonDesert act is offered only when Bareme.UseBareme is on.
        If Bareme.UseBareme Then
            _ItemActe = New VELRELIA.Global.Item()
            _ItemActe.Code = CType(Acte.BonDesert, String)
            _ItemActe.Libelle = rmActe.GetString(CType(Acte.BonDesert, String))
            _ListeActe.Add(_ItemActe)
        End If

        VELRELIA.Global.Controls.RempliCombo(_ListeActe, cboActe)

        ' Selecting 0 puts the combo on "all acts" after every load. If this changes the value,
        ' cboActe_ValueChanged also clears the grid.
        cboActe.Value = 0

    End Sub

    ''' <summary>
    ''' Builds the query text by concatenation, fills the grid and formats its columns between
    ''' BeginUpdate and EndUpdate. It is the only place the grid receives data.
    ''' </summary>
    Private Sub SelectModifFiche()

        Dim _szSelect As String = String.Empty

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        _szSelect = "  SELECT    EventFiche_Id,"
        _szSelect &= "" & vbTab & "" & vbTab & "" & vbTab & "EventFiche_Date_Heure,"
        _szSelect &= "" & vbTab & "" & vbTab & "" & vbTab & "TSF_Hote.Hote_Id,"
        _szSelect &= "" & vbTab & "" & vbTab & "" & vbTab & "Hote_Elenom,"
        _szSelect &= "" & vbTab & "" & vbTab & "" & vbTab & "Hote_Elepre,"
        _szSelect &= "" & vbTab & "" & vbTab & "" & vbTab & "Hote_Carte,"
        _szSelect &= "" & vbTab & "" & vbTab & "" & vbTab & "EventFiche_CJ,"
        _szSelect &= "" & vbTab & "" & vbTab & "" & vbTab & "EventFiche_Acte,"
        ' Joins the calendar-year label and the period label as "year : period". With no matching
        ' period the LEFT JOIN yields nulls, and ModifGridModifFiche shows this column only if
        ' some row has a non-null value.
        _szSelect &= "           (TSC_AnneeCivile.AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib,"
        _szSelect &= "" & vbTab & "" & vbTab & "" & vbTab & "EventFiche_Detail,"
        _szSelect &= "" & vbTab & "" & vbTab & "" & vbTab & "EventFiche_User"
        _szSelect &= " FROM      TSF_EventFiche "
        _szSelect &= "   INNER JOIN TSF_Hote ON TSF_EventFiche.Hote_Id = TSF_Hote.Hote_Id"
        _szSelect &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        _szSelect &= "   LEFT JOIN TSC_Periode ON TSC_Periode.Periode_Id = TSF_EventFiche.Periode_Id "
        _szSelect &= "   LEFT JOIN TSC_AnneeCivile ON TSC_AnneeCivile.AnneeCivile_Id = TSC_Periode.AnneeCivile_Id "
        ' Only events of hosts not marked as deleted are listed.
        _szSelect &= " WHERE TSF_Hote.Hote_Supprime = False "
        ' When the UseStagiaire parameter is false, hosts whose civility code equals
        ' Civilite.Stagiaire are left out.
        If CBool(VELRELIA.Global.Variables.ListParametre("UseStagiaire").Parametre_Valeur) = False Then
            _szSelect &= "AND TSF_Hote.Hote_Elecom <> " & CType(Civilite.Stagiaire, String) & " "
        End If
        ' Unless bVisuDivisionSortante is set, outgoing divisions are excluded. A host with no
        ' division then drops out too, since its null Division_Sortante does not meet the test.
        If Not VELRELIA.Global.Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            _szSelect &= "AND TSF_Division.Division_Sortante = False "
        End If
        ' The upper bound is the day after DateFin, so events at any time on the last day are
        ' included. Example: 01/03 to 05/03 queries BETWEEN 01/03 and 06/03.
        _szSelect &= " AND" & vbTab & "EventFiche_Date_Heure "
        _szSelect &= "   BETWEEN" & vbTab & Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToShortDateString)
        _szSelect &= "   AND" & vbTab & vbTab & Conversion.Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToShortDateString)

        ' With no establishment chosen (0), the query is limited to the establishments listed by
        ' Autorisation.GetListEtab rather than left open.
        If cboEtab.Value <> 0 Then
            _szSelect &= " AND TSF_Hote.Etab_Id = " & cboEtab.Value
        Else
            _szSelect &= " AND TSF_Hote.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab & ") "
        End If

        ' An act value of 0 ("all acts") adds no condition.
        If cboActe.Value <> 0 Then
            _szSelect &= " AND EventFiche_Acte = " & cboActe.Value
        End If

        ' The host filter's clause is appended exactly as it comes, after the other conditions and
        ' before ORDER BY.
        _szSelect &= filtreHote.WhereValue

        _szSelect &= " ORDER BY  EventFiche_Date_Heure "

        grdModifFiche.BeginUpdate()

        grdModifFiche.RempliGrid(_szSelect, True, False, False, False)

        ' Formatting has to follow the fill, because band 0's columns come from the query's result
        ' columns.
        ModifGridModifFiche()

        grdModifFiche.EndUpdate()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Captions every column from rmLibelle, hides the id columns, and sets formats, alignment,
    ''' widths and the act drop-down. Every column key used here must be present in the
    ''' SelectModifFiche query.
    ''' </summary>
    Private Sub ModifGridModifFiche()

        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdModifFiche.Bands(0)
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing
        Dim ligne As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each col In band.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next

        band.Columns("EventFiche_Id").Hidden = True
        band.Columns("Hote_Id").Hidden = True
        ' Periode_Lib starts hidden and is shown as soon as one row has a period. The loop stops
        ' at the first such row.
        band.Columns("Periode_Lib").Hidden = True

        For Each ligne In grdModifFiche.Rows
            If Not IsDBNull(ligne.Cells("Periode_Lib").Value) Then
                band.Columns("Periode_Lib").Hidden = False
                Exit For
            End If
        Next

        band.Columns("EventFiche_Date_Heure").Format = "dd/MM/yy HH:mm:ss"
        band.Columns("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("EventFiche_CJ").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("EventFiche_Date_Heure").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        band.Columns("EventFiche_Detail").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Word
        ' The act column keeps its numeric code but displays the matching entry of
        ' Liste.ListeActe. For this reason EditionListeModif copies this cell's Text rather than
        ' its Value.
        band.Columns("EventFiche_Acte").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        band.Columns("EventFiche_Acte").ValueList = Liste.ListeActe
        band.Columns("EventFiche_Acte").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        band.Columns("EventFiche_Date_Heure").Width = 105
        band.Columns("Hote_Elenom").Width = 110
        band.Columns("Hote_Elepre").Width = 110
        band.Columns("Hote_Carte").Width = 60
        band.Columns("EventFiche_CJ").Width = 60
        band.Columns("EventFiche_Acte").Width = 135
        band.Columns("Periode_Lib").Width = 130
        band.Columns("EventFiche_Detail").Width = 268
        band.Columns("EventFiche_User").Width = 80

        band.Columns("EventFiche_Date_Heure").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending

        grdModifFiche.Pyjama()

    End Sub

    ''' <summary>
    ''' Copies the grid rows, in the grid's row order, into a new table "ListeModif". Periode_Lib is
    ''' not copied. The columns are added by name only, so they hold text. The returned DataSet is
    ''' never Nothing; an empty grid gives a table with zero rows.
    ''' </summary>
    Private Function EditionListeModif() As DataSet

        Dim ds As New DataSet
        Dim dt As New DataTable("ListeModif")
        dt.Columns.Add("EventFiche_Id")
        dt.Columns.Add("EventFiche_Date_Heure")
        dt.Columns.Add("Hote_Id")
        dt.Columns.Add("Hote_Elenom")
        dt.Columns.Add("Hote_Elepre")
        dt.Columns.Add("Hote_Carte")
        dt.Columns.Add("EventFiche_CJ")
        dt.Columns.Add("EventFiche_Acte")
        dt.Columns.Add("EventFiche_Detail")
        dt.Columns.Add("EventFiche_User")
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim dr As DataRow
        For Each row In grdModifFiche.Rows
            dr = dt.NewRow
            dr("EventFiche_Id") = row.Cells("EventFiche_Id").Value
            dr("EventFiche_Date_Heure") = row.Cells("EventFiche_Date_Heure").Value
            dr("Hote_Id") = row.Cells("Hote_Id").Value
            dr("Hote_Elenom") = row.Cells("Hote_Elenom").Value
            dr("Hote_Elepre") = row.Cells("Hote_Elepre").Value
            dr("Hote_Carte") = row.Cells("Hote_Carte").Value
            dr("EventFiche_CJ") = row.Cells("EventFiche_CJ").Value
            ' Text gives the act's label as displayed through the value list, not its numeric
            ' code.
            dr("EventFiche_Acte") = row.Cells("EventFiche_Acte").Text
            dr("EventFiche_Detail") = row.Cells("EventFiche_Detail").Value
            dr("EventFiche_User") = row.Cells("EventFiche_User").Value
            dt.Rows.Add(dr)
        Next
        ds.Tables.Add(dt)

        Return ds

    End Function

    ''' <summary>
    ''' Sets up the criteria while the form is hidden: establishment combo, default period, filter
    ''' application and file, then the saved selection, then the act list. The form is shown and
    ''' focused only when everything is ready.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()

        Visible = False

        cboEtab.InitTous()
        ' The period starts from the InitDate.MoisAvantJour option of TS_Periode.
        tsPeriode.InitPeriode(TS_Periode.InitDate.MoisAvantJour)
        filtreHote.Appli = _Appli
        ' EspaceNum keeps its filter files under "\ELRETRA" followed by the list number; other
        ' applications use FilterDir\ plus the number.
        filtreHote.Fichier = Variables.FilterDir & CStr(IIf(_Appli = VELRELIA.Global.Appli.EspaceNum, "\ELRETRA", "\")) & CType(Edition.GeneralTS.ListeModif, String)

        ' XMLEdit gets the same path as filtreHote.Fichier, and its ReadSelect is applied to the
        ' controls on pnlForm.
        Dim xmlEdit As New Edition.XMLEdit(Variables.FilterDir & CStr(IIf(_Appli = VELRELIA.Global.Appli.EspaceNum, "\ELRETRA", "\")) & CType(Edition.GeneralTS.ListeModif, String))
        xmlEdit.ReadSelect(pnlForm)

        ' The act list is filled after the saved selection is read, and it always leaves the act
        ' combo on "all acts".
        SelectListeActe()

        Visible = True
        Focus()

    End Sub

End Class
