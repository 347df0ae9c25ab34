' Wraps an UltraGrid named grd in a user control and exposes its layout, appearance and selection
' settings as pass-through properties, so callers configure the inner grid without reaching into
' DisplayLayout themselves. Beside it, StatusBarGrid holds panels looked up by string key; each
' Affiche property toggles one or two of those panels and then calls AfficheStatusBar. Counters
' such as NbSelect and LigneActive keep a private copy and also write a localized label followed
' by the number into their panel, using the resource manager built in the constructor. Setting
' DataSource resets the selection count, rebinds grd, then calls AucuneDonnee and writes the row
' count, so rmLibelle must exist before the first bind.
Imports System.Collections
Imports System.ComponentModel

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win
Imports System.Drawing
Imports Infragistics.Win.UltraWinStatusBar

Partial Public Class TS_Grid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Tooltip manager whose entry for grd backs the ToolTipText property, so the tooltip belongs
    ''' to the inner grid rather than to this control.
    ''' </summary>
    Friend WithEvents toolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents lblAucuneDonnee As System.Windows.Forms.Label
    Friend WithEvents toolTipError As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents tmrClignote As System.Windows.Forms.Timer
    Friend WithEvents pnlStatusBar As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter

    ''' <summary>
    ''' Designer container for components created alongside the controls.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Looks up status bar labels by key, for example TS_Grid.nbligne, TS_Grid.nbselect and
    ''' TS_Grid.ligneactive; it is Nothing until the constructor runs, so LigneActive, NbSelect and
    ''' DataSource must not be set before then.
    ''' </summary>
    Private rmLibelle As System.Resources.ResourceManager
    ''' <summary>
    ''' Backing flag for AfficheAucuneDonnee; it is read back as stored, and AucuneDonnee is called
    ''' whenever it changes and after every DataSource assignment.
    ''' </summary>
    Private _AfficheAucuneDonnee As Boolean
    Private _ColonneSelect As String
    ''' <summary>
    ''' Has no initializer, so it is Nothing until a list is assigned; the property hands out this
    ''' same reference, so a caller that adds to the returned list changes the list held here.
    ''' </summary>
    Private _ColumnsSortedByValue As System.Collections.ArrayList
    Private _ExpandDetail As Boolean
    Private _FixedRowStyle As Infragistics.Win.UltraWinGrid.FixedRowStyle
    Private _ForceMultiSelect As Boolean
    ''' <summary>
    ''' Copy of the last value given to LigneActive; it is not read back from grd, so it is only as
    ''' current as the last assignment.
    ''' </summary>
    Private _LigneActive As Integer
    Private _ModeEdit As ModeEdit
    Private _ModeExpand As ModeExpand
    ''' <summary>
    ''' Selection count shown in the NbSelect panel; the DataSource setter sets it to zero directly,
    ''' which bypasses the NbSelect setter and leaves that panel's text as it was.
    ''' </summary>
    Private _NbSelect As Integer
    ''' <summary>
    ''' Created in the constructor around the Progress panel; the ProgressBar setter can replace it
    ''' with any other instance.
    ''' </summary>
    Private _ProgressBar As TS_StatusProgressBar
    Private _UnSelectRow As Boolean
    Private _ColToSearch As String
    Private RowDefaultColor As Color
    ''' <summary>
    ''' Starts as an empty list, so code reading it never meets Nothing.
    ''' </summary>
    Private IndexRowActive As New ArrayList
    Private CouleurBord, CouleurPyjama0, CouleurPyjama1, BackColorBand2, BackColor2Band2 As Color
    ''' <summary>
    ''' Created once in the constructor and held for the life of the control.
    ''' </summary>
    Private filter As VELRELIA.ControlsLook.UltraWinGrid.HeaderCheckBox
    Private SelectColonne As String
    Private ShowSelectColonne As String
    Private TexteRecherche As String
    Private TitreImpression As String
    Private Etab_Id As Integer
    Private cellError As UltraGridCell
    Private RechercheCommnencePar As Boolean
    Private bSelect As Boolean
    ''' <summary>
    ''' Builds the grid, its status bar and the progress panel that ProgressBar hands to callers;
    ''' the labels of the status bar are read from Libelle_ControlsLook.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' The base name and the assembly of the Ressources type together decide where keys are
        ' searched; a key that is missing makes GetObject return Nothing, which the &
        ' concatenations in this class turn into an empty label.
        rmLibelle = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_ControlsLook", GetType(VELRELIA.Ressources.Ressources).Assembly)
        filter = New VELRELIA.ControlsLook.UltraWinGrid.HeaderCheckBox
        ' Reads StatusBarGrid.Panels by the key Progress, so that panel must already exist when
        ' this runs, which is why this comes after InitializeComponent.
        _ProgressBar = New TS_StatusProgressBar(StatusBarGrid.Panels("Progress"))
    End Sub

#Region "Propriétés"
#Region "Propriétés Hidden"
    ''' <summary>
    ''' Hidden from the property grid because the active cell only means something at run time; get
    ''' and set go straight to grd with no copy kept here.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property ActiveCell() As UltraGridCell
        Get
            ActiveCell = grd.ActiveCell
        End Get
        Set(ByVal Value As UltraGridCell)
            grd.ActiveCell = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> Public Property ActiveRow() As UltraGridRow
        Get
            ActiveRow = grd.ActiveRow
        End Get
        Set(ByVal Value As UltraGridRow)
            grd.ActiveRow = Value
        End Set
    End Property
    ''' <summary>
    ''' Browsable(False) together with Hidden serialization keeps this out of the designer and out
    ''' of generated designer code, so appearance set on it is applied at run time only.
    ''' </summary>
    <System.ComponentModel.Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
      Public Property ActiveRowAppearance() As AppearanceBase
        Get
            ActiveRowAppearance = grd.DisplayLayout.Override.ActiveRowAppearance
        End Get
        Set(ByVal Value As AppearanceBase)
            grd.DisplayLayout.Override.ActiveRowAppearance = Value
        End Set
    End Property
#End Region
#Region "Propriétés Statusbar"
    ''' <summary>
    ''' No field backs this; the getter reads the panel's Visible flag back, so the value is
    ''' whatever the panel currently holds, even if it was changed elsewhere.
    ''' </summary>
    Public Property AfficheExportExcel() As Boolean
        Get
            AfficheExportExcel = StatusBarGrid.Panels("ExportExcel").Visible
        End Get
        Set(ByVal Value As Boolean)
            StatusBarGrid.Panels("ExportExcel").Visible = Value
            AfficheStatusBar()
        End Set
    End Property
    Public Property AfficheExportMail() As Boolean
        Get
            AfficheExportMail = StatusBarGrid.Panels("ExportMail").Visible
        End Get
        Set(ByVal Value As Boolean)
            StatusBarGrid.Panels("ExportMail").Visible = Value
            AfficheStatusBar()
        End Set
    End Property
    Public Property AfficheAjoutPanier() As Boolean
        Get
            AfficheAjoutPanier = StatusBarGrid.Panels("AjoutPanier").Visible
        End Get
        Set(ByVal Value As Boolean)
            StatusBarGrid.Panels("AjoutPanier").Visible = Value
            AfficheStatusBar()
        End Set
    End Property
    ''' <summary>
    ''' One flag drives both the Expand and the Collapse panels, but the getter reads only Expand,
    ''' so if Collapse is changed elsewhere the two can differ without this property showing it.
    ''' </summary>
    Public Property AfficheExpand() As Boolean
        Get
            AfficheExpand = StatusBarGrid.Panels("Expand").Visible
        End Get
        Set(ByVal Value As Boolean)
            StatusBarGrid.Panels("Expand").Visible = Value
            StatusBarGrid.Panels("Collapse").Visible = Value
            AfficheStatusBar()
        End Set
    End Property
    Public Property AfficheImprimer() As Boolean
        Get
            AfficheImprimer = StatusBarGrid.Panels("Imprimer").Visible
        End Get
        Set(ByVal Value As Boolean)
            StatusBarGrid.Panels("Imprimer").Visible = Value
            AfficheStatusBar()
        End Set
    End Property
    Public Property AfficheLigneActive() As Boolean
        Get
            AfficheLigneActive = StatusBarGrid.Panels("LigneActive").Visible
        End Get
        Set(ByVal Value As Boolean)
            StatusBarGrid.Panels("LigneActive").Visible = Value
            AfficheStatusBar()
        End Set
    End Property
    Public Property AfficheNbLigne() As Boolean
        Get
            AfficheNbLigne = StatusBarGrid.Panels("NbLigne").Visible
        End Get
        Set(ByVal Value As Boolean)
            StatusBarGrid.Panels("NbLigne").Visible = Value
            AfficheStatusBar()
        End Set
    End Property
    Public Property AfficheNbSelect() As Boolean
        Get
            AfficheNbSelect = StatusBarGrid.Panels("NbSelect").Visible
        End Get
        Set(ByVal Value As Boolean)
            StatusBarGrid.Panels("NbSelect").Visible = Value
            AfficheStatusBar()
        End Set
    End Property
    Public Property AfficheRecherche() As Boolean
        Get
            AfficheRecherche = StatusBarGrid.Panels("Recherche").Visible
        End Get
        Set(ByVal Value As Boolean)
            StatusBarGrid.Panels("Recherche").Visible = Value
            AfficheStatusBar()
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Storing the flag before calling AucuneDonnee matters, since that call runs with the new
    ''' value.
    ''' </summary>
    Public Property AfficheAucuneDonnee() As Boolean
        Get
            AfficheAucuneDonnee = _AfficheAucuneDonnee
        End Get
        Set(ByVal Value As Boolean)
            _AfficheAucuneDonnee = Value
            AucuneDonnee()
        End Set
    End Property
    Public Property AllowColSizing() As AllowColSizing
        Get
            AllowColSizing = grd.DisplayLayout.Override.AllowColSizing
        End Get
        Set(ByVal Value As AllowColSizing)
            grd.DisplayLayout.Override.AllowColSizing = Value
        End Set
    End Property
    Public Property AllowRowLayoutCellSizing() As RowLayoutSizing
        Get
            AllowRowLayoutCellSizing = grd.DisplayLayout.Override.AllowRowLayoutCellSizing
        End Get
        Set(ByVal Value As RowLayoutSizing)
            grd.DisplayLayout.Override.AllowRowLayoutCellSizing = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Appearance() As AppearanceBase
        Get
            Appearance = grd.DisplayLayout.Appearance
        End Get
        Set(ByVal Value As AppearanceBase)
            grd.DisplayLayout.Appearance = Value
        End Set
    End Property
    Public Property AutoFitStyle() As Infragistics.Win.UltraWinGrid.AutoFitStyle
        Get
            AutoFitStyle = grd.DisplayLayout.AutoFitStyle
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.AutoFitStyle)
            grd.DisplayLayout.AutoFitStyle = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> Public ReadOnly Property Bands() As BandsCollection
        Get
            Bands = grd.DisplayLayout.Bands
        End Get
    End Property
    Public Property BorderStyle() As UIElementBorderStyle
        Get
            BorderStyle = grd.DisplayLayout.BorderStyle
        End Get
        Set(ByVal Value As UIElementBorderStyle)
            grd.DisplayLayout.BorderStyle = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
      Public Property CaptionAppearance() As AppearanceBase
        Get
            CaptionAppearance = grd.DisplayLayout.CaptionAppearance
        End Get
        Set(ByVal Value As AppearanceBase)
            grd.DisplayLayout.CaptionAppearance = Value
        End Set
    End Property
    ''' <summary>
    ''' Hidden from serialization; the setter copies six attributes one by one onto the FontData grd
    ''' already owns instead of replacing the object, and a Nothing value is ignored, so attributes
    ''' not listed here keep their previous values.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property CaptionFontData() As FontData
        Get
            CaptionFontData = grd.DisplayLayout.CaptionAppearance.FontData
        End Get
        Set(ByVal Value As FontData)
            If Not Value Is Nothing Then
                grd.DisplayLayout.CaptionAppearance.FontData.Bold = Value.Bold
                grd.DisplayLayout.CaptionAppearance.FontData.Italic = Value.Italic
                grd.DisplayLayout.CaptionAppearance.FontData.Name = Value.Name
                grd.DisplayLayout.CaptionAppearance.FontData.SizeInPoints = Value.SizeInPoints
                grd.DisplayLayout.CaptionAppearance.FontData.Strikeout = Value.Strikeout
                grd.DisplayLayout.CaptionAppearance.FontData.Underline = Value.Underline
            End If
        End Set
    End Property
    <System.ComponentModel.Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
      Public Property CellAppearance() As AppearanceBase
        Get
            CellAppearance = grd.DisplayLayout.Override.CellAppearance
        End Get
        Set(ByVal Value As AppearanceBase)
            grd.DisplayLayout.Override.CellAppearance = Value
        End Set
    End Property
    ''' <summary>
    ''' Works like CaptionFontData, but on the override cell appearance: six attributes are copied,
    ''' Nothing is skipped, and the getter returns the live object, so changing it changes the grid
    ''' at once.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
      Public Property CellFontData() As FontData
        Get
            CellFontData = grd.DisplayLayout.Override.CellAppearance.FontData
        End Get
        Set(ByVal Value As FontData)
            If Not Value Is Nothing Then
                grd.DisplayLayout.Override.CellAppearance.FontData.Bold = Value.Bold
                grd.DisplayLayout.Override.CellAppearance.FontData.Italic = Value.Italic
                grd.DisplayLayout.Override.CellAppearance.FontData.Name = Value.Name
                grd.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = Value.SizeInPoints
                grd.DisplayLayout.Override.CellAppearance.FontData.Strikeout = Value.Strikeout
                grd.DisplayLayout.Override.CellAppearance.FontData.Underline = Value.Underline
            End If
        End Set
    End Property
    Public Property CellClickAction() As Infragistics.Win.UltraWinGrid.CellClickAction
        Get
            CellClickAction = grd.DisplayLayout.Override.CellClickAction
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.CellClickAction)
            grd.DisplayLayout.Override.CellClickAction = Value
        End Set
    End Property
    Public Property ColonneSelect() As String
        Get
            ColonneSelect = _ColonneSelect
        End Get
        Set(ByVal Value As String)
            _ColonneSelect = Value
        End Set
    End Property
    Public Property ColumnsSortedByValue() As System.Collections.ArrayList
        Get
            ColumnsSortedByValue = _ColumnsSortedByValue
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            _ColumnsSortedByValue = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property CreationFilter() As IUIElementCreationFilter
        Get
            CreationFilter = grd.CreationFilter
        End Get
        Set(ByVal Value As IUIElementCreationFilter)
            grd.CreationFilter = Value
        End Set
    End Property
    Public Property DefaultRowHeight() As Integer
        Get
            DefaultRowHeight = grd.DisplayLayout.Override.DefaultRowHeight
        End Get
        Set(ByVal Value As Integer)
            grd.DisplayLayout.Override.DefaultRowHeight = Value
        End Set
    End Property
    Public Property DataErrorCellAppearance() As AppearanceBase
        Get
            DataErrorCellAppearance = grd.DisplayLayout.Override.DataErrorCellAppearance
        End Get
        Set(ByVal Value As AppearanceBase)
            grd.DisplayLayout.Override.DataErrorCellAppearance = Value
        End Set
    End Property
    ''' <summary>
    ''' The order matters: the count is cleared, grd is rebound, AucuneDonnee runs against the new
    ''' rows, and only then is the row count read. For example, binding a table of 25 rows that are
    ''' all visible gives VisibleRowCount 25 and panel text "25 " followed by the TS_Grid.nbligne
    ''' label. Only grd.Rows, the top-level collection, is counted, so child band rows are not
    ''' included.
    ''' </summary>
    Public Property DataSource() As Object
        Get
            DataSource = grd.DataSource
        End Get
        Set(ByVal Value As Object)
            _NbSelect = 0
            grd.DataSource = Value
            Me.AucuneDonnee()
            SetNbLigne(grd.Rows.VisibleRowCount.ToString & " " & rmLibelle.GetObject("TS_Grid.nbligne"))
        End Set
    End Property
    Public Property ExpansionIndicator() As Infragistics.Win.UltraWinGrid.ShowExpansionIndicator
        Get
            ExpansionIndicator = grd.DisplayLayout.Override.ExpansionIndicator
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.ShowExpansionIndicator)
            grd.DisplayLayout.Override.ExpansionIndicator = Value
        End Set
    End Property
    Public Property ExpandDetail() As Boolean
        Get
            ExpandDetail = _ExpandDetail
        End Get
        Set(ByVal Value As Boolean)
            _ExpandDetail = Value
        End Set
    End Property
    ''' <summary>
    ''' Any exception from the exporter is caught and shown in an error box captioned with
    ''' Application.ProductName; nothing is rethrown or returned, so a caller cannot tell from this
    ''' call whether the file was written.
    ''' </summary>
    Public Sub ExportExcel(ByVal FileName As String)
        Try
            grdExcelExporter.Export(grd, FileName)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    <System.ComponentModel.DefaultValue(False), System.ComponentModel.Description("Indique si les lignes fixes sont placées en fin de ligne.")> _
    Public Property FixedRowStyle() As Infragistics.Win.UltraWinGrid.FixedRowStyle
        Get
            FixedRowStyle = grd.DisplayLayout.Override.FixedRowStyle
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.FixedRowStyle)
            grd.DisplayLayout.Override.FixedRowStyle = Value
        End Set
    End Property
    ''' <summary>
    ''' Reports whether grd has focus rather than the user control itself, so focus checks from
    ''' outside see the inner grid.
    ''' </summary>
    Public Overrides ReadOnly Property Focused() As Boolean
        Get
            Focused = grd.Focused
        End Get
    End Property
    <System.ComponentModel.DefaultValue(False), System.ComponentModel.Description("Dans le cas ou la grille est ModeEdit = Modif, la multi-sélection par Espace ne fonctionnera pas. Placer alors cette propriété à True.")> _
    Public Property ForceMultiSelect() As Boolean
        Get
            ForceMultiSelect = _ForceMultiSelect
        End Get
        Set(ByVal Value As Boolean)
            _ForceMultiSelect = Value
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> Public Property HeaderAppearance() As AppearanceBase
        Get
            HeaderAppearance = grd.DisplayLayout.Override.HeaderAppearance
        End Get
        Set(ByVal Value As AppearanceBase)
            grd.DisplayLayout.Override.HeaderAppearance = Value
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property HeaderFontData() As FontData
        Get
            HeaderFontData = grd.DisplayLayout.Override.HeaderAppearance.FontData
        End Get
        Set(ByVal Value As FontData)
            If Not Value Is Nothing Then
                grd.DisplayLayout.Override.HeaderAppearance.FontData.Bold = Value.Bold
                grd.DisplayLayout.Override.HeaderAppearance.FontData.Italic = Value.Italic
                grd.DisplayLayout.Override.HeaderAppearance.FontData.Name = Value.Name
                grd.DisplayLayout.Override.HeaderAppearance.FontData.SizeInPoints = Value.SizeInPoints
                grd.DisplayLayout.Override.HeaderAppearance.FontData.Strikeout = Value.Strikeout
                grd.DisplayLayout.Override.HeaderAppearance.FontData.Underline = Value.Underline
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter stores the value and writes the TS_Grid.ligneactive label followed by the number
    ''' into the LigneActive panel; for example, Value 3 produces that label followed by "3". The
    ''' getter returns the stored number, not the position of grd.ActiveRow.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property LigneActive() As Integer
        Get
            LigneActive = _LigneActive
        End Get
        Set(ByVal Value As Integer)
            _LigneActive = Value
            StatusBarGrid.Panels("LigneActive").Text = rmLibelle.GetObject("TS_Grid.ligneactive") & Value.ToString
        End Set
    End Property
    ''' <summary>
    ''' The text lives only in the Marquee panel, so reading returns whatever that panel holds right
    ''' now.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property MarqueeText() As String
        Get
            MarqueeText = StatusBarGrid.Panels("Marquee").Text
        End Get
        Set(ByVal Value As String)
            StatusBarGrid.Panels("Marquee").Text = Value
        End Set
    End Property
    ''' <summary>
    ''' InitMode runs on every assignment, including one that repeats the current value, so setting
    ''' this again re-applies that setup.
    ''' </summary>
    Public Property ModeEdit() As ModeEdit
        Get
            ModeEdit = _ModeEdit
        End Get
        Set(ByVal Value As ModeEdit)
            _ModeEdit = Value
            InitMode()
        End Set
    End Property
    Public Property ModeExpand() As ModeExpand
        Get
            ModeExpand = _ModeExpand
        End Get
        Set(ByVal Value As ModeExpand)
            _ModeExpand = Value
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as LigneActive: the field is stored and the panel receives the TS_Grid.nbselect
    ''' label followed by the number, for example the label then "2" for two rows.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property NbSelect() As Integer
        Get
            NbSelect = _NbSelect
        End Get
        Set(ByVal Value As Integer)
            _NbSelect = Value
            StatusBarGrid.Panels("NbSelect").Text = rmLibelle.GetObject("TS_Grid.nbselect") & Value.ToString
        End Set
    End Property
    ''' <summary>
    ''' Replacing the instance drops the reference to the one the constructor built around the
    ''' Progress panel; the getter returns whatever was assigned last.
    ''' </summary>
    Public Property ProgressBar() As TS_StatusProgressBar
        Get
            ProgressBar = _ProgressBar
        End Get
        Set(ByVal Value As TS_StatusProgressBar)
            _ProgressBar = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
      Public Property RowAlternateAppearance() As AppearanceBase
        Get
            RowAlternateAppearance = grd.DisplayLayout.Override.RowAlternateAppearance
        End Get
        Set(ByVal Value As AppearanceBase)
            grd.DisplayLayout.Override.RowAlternateAppearance = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
      Public Property RowAppearance() As AppearanceBase
        Get
            RowAppearance = grd.DisplayLayout.Override.RowAppearance
        End Get
        Set(ByVal Value As AppearanceBase)
            grd.DisplayLayout.Override.RowAppearance = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the grid's top-level row collection directly, so changes made through it act on grd.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public ReadOnly Property Rows() As RowsCollection
        Get
            Rows = grd.Rows
        End Get
    End Property
    Public Property RowSelectors() As Infragistics.Win.DefaultableBoolean
        Get
            RowSelectors = grd.DisplayLayout.Override.RowSelectors
        End Get
        Set(ByVal Value As Infragistics.Win.DefaultableBoolean)
            grd.DisplayLayout.Override.RowSelectors = Value
        End Set
    End Property
    Public Property RowSelectorWidth() As Integer
        Get
            RowSelectorWidth = grd.DisplayLayout.Override.RowSelectorWidth
        End Get
        Set(ByVal Value As Integer)
            grd.DisplayLayout.Override.RowSelectorWidth = Value
        End Set
    End Property
    Public Property RowSizing() As Infragistics.Win.UltraWinGrid.RowSizing
        Get
            RowSizing = grd.DisplayLayout.Override.RowSizing
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.RowSizing)
            grd.DisplayLayout.Override.RowSizing = Value
        End Set
    End Property
    Public Property RowSpacingBefore() As Integer
        Get
            RowSpacingBefore = grd.DisplayLayout.Override.RowSpacingBefore
        End Get
        Set(ByVal Value As Integer)
            grd.DisplayLayout.Override.RowSpacingBefore = Value
        End Set
    End Property
    Public Property Scrollbars() As Scrollbars
        Get
            Scrollbars = grd.DisplayLayout.Scrollbars
        End Get
        Set(ByVal Value As Scrollbars)
            grd.DisplayLayout.Scrollbars = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> Public ReadOnly Property Selected() As Selected
        Get
            Selected = grd.Selected
        End Get
    End Property
    Public Property SelectTypeRow() As Infragistics.Win.UltraWinGrid.SelectType
        Get
            SelectTypeRow = grd.DisplayLayout.Override.SelectTypeRow
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.SelectType)
            grd.DisplayLayout.Override.SelectTypeRow = Value
        End Set
    End Property
    Public Property SupportThemes() As Infragistics.Win.DefaultableBoolean
        Get
            SupportThemes = grd.UseOsThemes
        End Get
        Set(ByVal Value As Infragistics.Win.DefaultableBoolean)
            grd.UseOsThemes = Value
        End Set
    End Property
    Public Property TabNavigation() As TabNavigation
        Get
            TabNavigation = grd.DisplayLayout.TabNavigation
        End Get
        Set(ByVal Value As TabNavigation)
            grd.DisplayLayout.TabNavigation = Value
        End Set
    End Property
    ''' <summary>
    ''' Overrides Text so that it reads and writes grd.Text instead of this control's own text;
    ''' Visible serialization makes the designer save it.
    ''' </summary>
    <System.ComponentModel.Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> Public Overrides Property Text() As String
        Get
            Text = grd.Text
        End Get
        Set(ByVal Value As String)
            grd.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the tooltip entry that toolTip holds for grd, so hovering over the grid,
    ''' not over the surrounding control, shows this text.
    ''' </summary>
    <System.ComponentModel.Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> Public Property ToolTipText() As String
        Get
            ToolTipText = toolTip.GetUltraToolTip(Me.grd).ToolTipText
        End Get
        Set(ByVal Value As String)
            toolTip.GetUltraToolTip(Me.grd).ToolTipText = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> Public ReadOnly Property UIElement() As UltraGridUIElement
        Get
            UIElement = grd.DisplayLayout.UIElement
        End Get
    End Property
    ''' <summary>
    ''' Only stored here; setting it touches neither grd nor the status bar.
    ''' </summary>
    Public Property UnSelectRow() As Boolean
        Get
            UnSelectRow = _UnSelectRow
        End Get
        Set(ByVal Value As Boolean)
            _UnSelectRow = Value
        End Set
    End Property
    Public Property UpdateMode() As Infragistics.Win.UltraWinGrid.UpdateMode
        Get
            UpdateMode = grd.UpdateMode
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.UpdateMode)
            grd.UpdateMode = Value
        End Set
    End Property
    Public Property ColToSearch() As String
        Get
            ColToSearch = _ColToSearch
        End Get
        Set(ByVal Value As String)
            _ColToSearch = Value
        End Set
    End Property

#End Region
#Region "Evènements"
    ''' <summary>
    ''' Declared with the grid's own delegate types, so handlers take the same arguments as the
    ''' matching events on grd.
    ''' </summary>
    Public Event AfterCellUpdate As AfterCellUpdateEventHandler
    Public Event AfterRowCollapsed As AfterRowCollapsedEventHandler
    Public Event AfterRowResize As AfterRowResizeEventHandler

#End Region

End Class
