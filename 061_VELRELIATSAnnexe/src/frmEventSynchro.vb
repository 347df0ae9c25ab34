' Lists synchronisation events from TSF_EventSynchro for a chosen period and act in a grid, with
' an image per row for success or failure, and can print the grid. ChargeFeuille and Actualiser
' fill the act combo first and then run the query. Changing the period or the act only clears the
' grid. The grid's Cleared event shows the Apply button again, and applying reloads the rows and
' hides the button. ModifGridEventSynchro must run after RempliGrid, because it reads the grid's
' DataSource as a DataTable and formats the columns that were just loaded.
Imports VELRELIA.ControlsLook
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Ressources
Imports VELRELIA.Graphisme
Imports VELRELIA.Conversion
Imports VELRELIA.Forms

Partial Public Class frmEventSynchro
    Inherits FormTS

    ''' <summary>
    ''' Supplies the grid column captions, looked up under the key form name + "." + column key in
    ''' ModifGridEventSynchro.
    ''' </summary>
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSAnnexe", GetType(Ressources.Ressources).Assembly)

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Procédures Form "

    Private Sub frmEventSynchro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Clears the grid rather than querying, so the list is reloaded only when the user clicks
    ''' Apply.
    ''' </summary>
    Private Sub tsPeriode_ValueChanged() Handles tsPeriode.ValueChanged
        InitGrid()
    End Sub

    Private Sub cboActe_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboActe.ValueChanged
        InitGrid()
    End Sub

    Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        SelectListeEventSynchro()
    End Sub

    ''' <summary>
    ''' Pairs with the end of SelectListeEventSynchro: the button is hidden once data is loaded and
    ''' shown again whenever the filters clear the grid.
    ''' </summary>
    Private Sub grdEventSynchro_Cleared() Handles grdEventSynchro.Cleared
        cmdAppliquer.Visible = True
    End Sub

    Private Sub grdEventSynchro_InitializePrintPreview(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintPreviewEventArgs) Handles grdEventSynchro.InitializePrintPreview
        ' Sets up the printed page as landscape, with lblTitre's text as a 40-high, bold, centred
        ' Tahoma 14.25 header.
        CType(e, Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs).PrintDocument.DefaultPageSettings.Landscape = True

        CType(e, Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs).DefaultLogicalPageLayoutInfo.PageHeader = lblTitre.Text
        CType(e, Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs).DefaultLogicalPageLayoutInfo.PageHeaderHeight = 40
        CType(e, Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs).DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Name = "Tahoma"
        CType(e, Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs).DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.SizeInPoints = 14.25
        CType(e, Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs).DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        CType(e, Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs).DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        CType(e, Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs).DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        grdEventSynchro.PrintPreview()
    End Sub

#End Region

#Region " Procédures Privates "

    Private Sub InitGrid()
        grdEventSynchro.Clear()
    End Sub

    ''' <summary>
    ''' Rebuilds the act filter as a fixed list of act codes, each labelled from the Acte resources.
    ''' It is preceded by an "all" entry with code 0.
    ''' </summary>
    Public Sub SelectListeActe()
        Dim itmActe As Item
        Dim lstActe As New ArrayList
        Dim rmActe As Resources.ResourceManager
        Dim rmCombo As New Resources.ResourceManager("VELRELIA.Ressources.LibelleCombo", GetType(Ressources.Ressources).Assembly)
        rmActe = New Resources.ResourceManager("VELRELIA.Ressources.Acte", GetType(Ressources.Ressources).Assembly)

        itmActe = New Item
        ' Code 0 means no act filter: SelectListeEventSynchro adds the act condition only when the
        ' combo value is not 0.
        itmActe.Code = CStr(0)
        itmActe.Libelle = rmCombo.GetString("ActeTous")
        lstActe.Add(itmActe)

        itmActe = New Item
        itmActe.Code = CStr(1302)
        itmActe.Libelle = rmActe.GetString(CStr(1302))
        lstActe.Add(itmActe)

        itmActe = New Item
        itmActe.Code = CStr(1303)
        itmActe.Libelle = rmActe.GetString(CStr(1303))
        lstActe.Add(itmActe)

        itmActe = New Item
        itmActe.Code = CStr(809)
        itmActe.Libelle = rmActe.GetString(CStr(809))
        lstActe.Add(itmActe)

        itmActe = New Item
        itmActe.Code = CStr(1301)
        itmActe.Libelle = rmActe.GetString(CStr(1301))
        lstActe.Add(itmActe)

        itmActe = New Item
        itmActe.Code = CStr(1304)
        itmActe.Libelle = rmActe.GetString(CStr(1304))
        lstActe.Add(itmActe)

        itmActe = New Item
        itmActe.Code = CStr(1305)
        itmActe.Libelle = rmActe.GetString(CStr(1305))
        lstActe.Add(itmActe)

        ' This act code appears in the list only when the collectivity uses this specificity.
        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.INTER_COMMUNE_AVEC_AUTRE_SYSTEME_GESTION_TRANSPORT) Then
            itmActe = New Item
            itmActe.Code = CStr(1306)
            itmActe.Libelle = rmActe.GetString(CStr(1306))
            lstActe.Add(itmActe)
        End If

        itmActe = New Item
        itmActe.Code = CStr(1309)
        itmActe.Libelle = rmActe.GetString(CStr(1309))
        lstActe.Add(itmActe)

        [Global].Controls.RempliCombo(lstActe, cboActe)
        ' Selecting the "all" entry can raise cboActe.ValueChanged, which clears the grid, so
        ' callers run the query after this method.
        cboActe.Value = 0
    End Sub

    Private Sub SelectListeEventSynchro()

        ' Shows the wait cursor while the query runs and the grid is formatted, and the arrow
        ' cursor afterwards.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim Cmd As String

        Cmd = "  SELECT EventSynchro_Id, EventSynchro_Date_Heure, EventSynchro_Acte, EventSynchro_Ok, EventSynchro_Detail, EventSynchro_User "
        Cmd &= " FROM TSF_EventSynchro "
        Cmd &= " WHERE EventSynchro_Date_Heure "
        Cmd &= "   BETWEEN" & vbTab & Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToShortDateString)
        ' One day is added to the end date so events at any time on the last day still fall inside
        ' BETWEEN. For example, a period from the 1st to the 5th queries from the 1st up to the
        ' 6th.
        Cmd &= "   AND" & vbTab & vbTab & Conversion.Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToShortDateString)
        ' The act code from the combo is concatenated directly into the SQL text.
        If cboActe.Value <> 0 Then Cmd &= " AND EventSynchro_Acte = " & cboActe.Value

        ' Newest events come first.
        Cmd &= "ORDER BY EventSynchro_Date_Heure DESC "

        ' Suspends painting while the grid is filled and reformatted, and EndUpdate then redraws
        ' it once.
        grdEventSynchro.BeginUpdate()
        grdEventSynchro.RempliGrid(Cmd, True, False, False, False)
        ModifGridEventSynchro()
        grdEventSynchro.EndUpdate()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fléche)

        cmdImprimer.Enabled = True

        cmdAppliquer.Visible = False
    End Sub

    Private Sub ModifGridEventSynchro()

        ' The image column is added only when the table lacks it, so a repeated call does not add
        ' it twice.
        If Not CType(grdEventSynchro.DataSource, DataTable).Columns.Contains("eventsynchro_ok_image") Then
            CType(grdEventSynchro.DataSource, DataTable).Columns.Add("eventsynchro_ok_image", GetType(System.Byte()))
        End If

        Dim Bd As Infragistics.Win.UltraWinGrid.UltraGridBand = grdEventSynchro.Bands(0)
        Dim Col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each Col In Bd.Columns
            ' Every column, the image column included, takes its caption from the Libelle_TSAnnexe
            ' resources.
            Col.Header.Caption = rmLibelle.GetObject(Me.Name & "." & Col.Key)
        Next

        ' The Ok flag is hidden because the image column shows it. The act code is shown through
        ' the ListeActe value list as a drop-down.
        Bd.Columns("EventSynchro_Id").Hidden = True
        Bd.Columns("EventSynchro_Ok").Hidden = True
        Bd.Columns("EventSynchro_Acte").ValueList = Liste.ListeActe
        Bd.Columns("EventSynchro_Acte").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        Bd.Columns("EventSynchro_Acte").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        Bd.Columns("EventSynchro_Date_Heure").Width = 80
        Bd.Columns("EventSynchro_Acte").Width = 160
        Bd.Columns("EventSynchro_Ok_Image").Width = 60
        Bd.Columns("EventSynchro_Detail").Width = 580
        Bd.Columns("EventSynchro_User").Width = 70

        ' All cells are multi-line plain text, and rows size freely so long details can wrap. Only
        ' the image column uses full editor display, so its image renderer draws the picture.
        Bd.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.True
        Bd.Override.CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.PlainText
        Bd.Columns("EventSynchro_Ok_Image").CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.FullEditorDisplay
        Bd.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        grdEventSynchro.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFree
        Bd.Columns("EventSynchro_Ok_Image").CellAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
        Bd.Columns("EventSynchro_Ok_Image").CellAppearance.ImageVAlign = Infragistics.Win.VAlign.Middle
        Bd.Columns("EventSynchro_Ok_Image").Editor = New Infragistics.Win.EmbeddableImageRenderer()
        ' Moves the image column to the display position of the detail column, so the status image
        ' sits beside the details.
        Bd.Columns("EventSynchro_Ok_Image").Header.VisiblePosition = Bd.Columns("EventSynchro_Detail").Header.VisiblePosition

        ' Successful events get the ok image. Failed ones get the cancel image and a bold row so
        ' they stand out.
        For Each Row In grdEventSynchro.Rows
            If Row.Cells("EventSynchro_Ok").Value Then
                grdEventSynchro.InsertCellImage(Row.Cells("EventSynchro_Ok_Image"), Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                grdEventSynchro.InsertCellImage(Row.Cells("EventSynchro_Ok_Image"), Graphisme.Image.GetFromRessource("VELRELIA.Ressources.annuler.gif"))
                Row.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            End If
        Next

        ' Leaves no row active after loading. UpdateData then commits the inserted cell images to
        ' the data source.
        grdEventSynchro.ActiveRow = Nothing
        grdEventSynchro.UpdateData()
    End Sub

#End Region

#Region " surcharges de la classe "

    ''' <summary>
    ''' The form stays hidden while it loads. The period starts with no preset dates, and the act
    ''' list is built before the query because resetting the combo can clear the grid.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False
        tsPeriode.InitPeriode(TS_Periode.InitDate.Aucune)
        SelectListeActe()
        SelectListeEventSynchro()
        Me.Visible = True
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Actualiser les données de la feuille
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Actualiser()
        ' Rebuilding the combo resets the act filter to "all" before the list is reloaded.
        SelectListeActe()
        SelectListeEventSynchro()
    End Sub

#End Region

End Class
