' Shows the software event log from table TSF_EventSoft in a read-only grid, newest first, and
' offers a print preview of it. Both ChargeFeuille and Actualiser reload through
' SelectListeEventSoft, which runs the query, fills the grid and then calls ModifGridEventSoft to
' label and format the columns. Column captions come from the Libelle_TSAnnexe resource table. The
' print preview takes its page header from the form's title label.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VELRELIA.Forms
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.Audio
Imports VELRELIA.Ressources
Imports VELRELIA.ControlsLook
Imports System.Math
Public Class frmEventSoft
    Inherits FormTS
#Region " Declare "
    'Déclare un objet resource permettant de récupèrer les éléments de la table resources.
    Private rmLibelle As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSAnnexe", GetType(VELRELIA.Ressources.Ressources).Assembly)
#End Region

#Region " Form "

    Private Sub frmEventSoft_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid is put in the AucunEdit mode, so the log can be viewed but not edited here.
        grdEventSoft.ModeEdit = ModeEdit.AucunEdit
    End Sub

#End Region

#Region " Print "

    Private Sub grdEventSoft_InitializePrintPreview(ByVal sender As Object, _
                                                    ByVal e As CancelablePrintPreviewEventArgs) Handles grdEventSoft.InitializePrintPreview
        ' set the page header and font
        e.PrintDocument.DefaultPageSettings.Landscape = False
        ' The header text is read from lblTitre each time the preview opens, so it follows the
        ' current title.
        e.DefaultLogicalPageLayoutInfo.PageHeader = lblTitre.Text

        ' set the page header height
        e.DefaultLogicalPageLayoutInfo.PageHeaderHeight = 40

        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Name = "Tahoma"
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.SizeInPoints = 14.25
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Bold = DefaultableBoolean.True
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextHAlign = HAlign.Center
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextVAlign = VAlign.Middle
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        grdEventSoft.PrintPreview()
    End Sub

#End Region

#Region " SELECT "

    Private Sub SelectListeEventSoft()
        Dim strRequete As String

        Cursor.Current = Curseur(Curseurs.Attente)
        strRequete = "SELECT EventSoft_Id, EventSoft_Date_Heure, EventSoft_Acte, EventSoft_Detail, EventSoft_User "
        strRequete &= "FROM TSF_EventSoft "
        ' Descending date order puts the most recent event in the first row.
        strRequete &= "ORDER BY EventSoft_Date_Heure DESC "

        ' Fill and column setup sit between BeginUpdate and EndUpdate, so the grid redraws once,
        ' already formatted.
        grdEventSoft.BeginUpdate()
        grdEventSoft.RempliGrid(strRequete, True, False, False, False)
        ' This must follow RempliGrid, because the columns it looks up by key only exist once the
        ' query has filled the grid.
        ModifGridEventSoft()
        grdEventSoft.EndUpdate()
        Cursor.Current = Curseur(Curseurs.Pointeur)
    End Sub

    Private Sub ModifGridEventSoft()
        Dim ugbBand As UltraGridBand = grdEventSoft.Bands(0)
        Dim ugcColonne As UltraGridColumn

        ' Libellé des colonnes
        For Each ugcColonne In ugbBand.Columns
            ' ResourceManager.GetObject returns Nothing when a key is absent.
            ugcColonne.Header.Caption = rmLibelle.GetObject(Me.Name & "." & ugcColonne.Key)
        Next

        ' The Id column stays in the data but is not shown.
        ugbBand.Columns("EventSoft_Id").Hidden = True

        ' Configuration de la grille
        ugbBand.Columns("EventSoft_Acte").ValueList = Liste.ListeActe()
        ugbBand.Columns("EventSoft_Acte").Style = ColumnStyle.DropDownList
        ugbBand.Columns("EventSoft_Acte").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        ugbBand.Columns("EventSoft_Date_Heure").Width = 110
        ugbBand.Columns("EventSoft_Acte").Width = 200
        ugbBand.Columns("EventSoft_Detail").Width = 460
        ugbBand.Columns("EventSoft_User").Width = 100

        ' The fixed widths apply to the first columns, and the last visible column
        ' (EventSoft_User) stretches to fill the rest.
        grdEventSoft.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        ' Clearing the active row leaves no row selected after a reload.
        grdEventSoft.ActiveRow = Nothing
    End Sub

#End Region

#Region " ChargeFeuille "

    Public Overrides Sub ChargeFeuille()
        ' The form stays hidden while the grid is filled and formatted.
        Me.Visible = False
        SelectListeEventSoft()
        Me.Visible = True
        Me.Focus()
    End Sub

#End Region

#Region " Actualiser "

    ''' <summary>
    ''' A refresh runs the full query again and rebuilds the column setup.
    ''' </summary>
    Public Overrides Sub Actualiser()
        SelectListeEventSoft()
    End Sub

#End Region

End Class
