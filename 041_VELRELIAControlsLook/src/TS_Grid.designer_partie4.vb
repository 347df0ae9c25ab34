' Builds a grid user control. The designer code docks an Infragistics grid above a status bar of
' keyed panels, most of them hidden at first, and adds hidden overlay labels. The helpers work on
' that layout. They recolour child band headers and walk rows band by band to test whether a
' column's cells all read as numbers or dates. They also show or hide the status bar from its
' panels' visibility, tick or untick rows while updating the count panel, style rows by a cell's
' text, and build an establishment address block from a database query.
Imports VELRELIA.Ressources
Imports VELRELIA.Global
Imports System.Text.RegularExpressions

Partial Public Class TS_Grid
    Inherits System.Windows.Forms.UserControl

#Region " Code généré par le Concepteur Windows Form "

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim NbLigne As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim NbSelection As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim LigneActive As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Progress As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Marquee As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Separator As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Recherche As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_Grid))
        Dim Panel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Panel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ExpandTous As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ReduireTous As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ExportMails As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ExportExcel As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Imprimer As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AjoutPanier As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.pnlStatusBar = New System.Windows.Forms.Panel()
        Me.StatusBarGrid = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.grd = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.toolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.grdExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.lblAucuneDonnee = New System.Windows.Forms.Label()
        Me.toolTipError = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.tmrClignote = New System.Windows.Forms.Timer(Me.components)
        Me.lblClear = New System.Windows.Forms.Label()
        Me.pnlStatusBar.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlStatusBar
        '
        Me.pnlStatusBar.Controls.Add(Me.StatusBarGrid)
        Me.pnlStatusBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlStatusBar.Location = New System.Drawing.Point(0, 352)
        Me.pnlStatusBar.Name = "pnlStatusBar"
        Me.pnlStatusBar.Size = New System.Drawing.Size(616, 24)
        Me.pnlStatusBar.TabIndex = 2
        '
        'StatusBarGrid
        '
        Me.StatusBarGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusBarGrid.InterPanelSpacing = 5
        Me.StatusBarGrid.Location = New System.Drawing.Point(0, 0)
        Me.StatusBarGrid.Name = "StatusBarGrid"
        Appearance2.FontData.Name = "Verdana"
        Appearance2.FontData.SizeInPoints = 7.0!
        NbLigne.Appearance = Appearance2
        NbLigne.Key = "NbLigne"
        NbLigne.ToolTipText = "Nombre de lignes dans le tableau"
        NbLigne.Width = 80
        Appearance3.FontData.Name = "Verdana"
        Appearance3.FontData.SizeInPoints = 7.0!
        NbSelection.Appearance = Appearance3
        NbSelection.Key = "NbSelect"
        NbSelection.ToolTipText = "Nombre de lignes sélectionnées"
        NbSelection.Visible = False
        Appearance4.FontData.Name = "Verdana"
        Appearance4.FontData.SizeInPoints = 7.0!
        LigneActive.Appearance = Appearance4
        LigneActive.Key = "LigneActive"
        LigneActive.ToolTipText = "Indice de la ligne active"
        LigneActive.Visible = False
        LigneActive.Width = 80
        Appearance5.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Progress.Appearance = Appearance5
        Progress.Key = "Progress"
        Appearance1.BackColor = System.Drawing.Color.Khaki
        Appearance1.BackColor2 = System.Drawing.Color.LemonChiffon
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.FontData.Name = "Verdana"
        Appearance1.ForeColor = System.Drawing.Color.Black
        Progress.ProgressBarInfo.Appearance = Appearance1
        Appearance6.BackColor = System.Drawing.Color.MediumSeaGreen
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance6.FontData.Name = "Verdana"
        Appearance6.ForeColor = System.Drawing.Color.Black
        Progress.ProgressBarInfo.FillAppearance = Appearance6
        Progress.ProgressBarInfo.Label = "..."
        Progress.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
        Progress.Visible = False
        Progress.Width = 200
        Marquee.Key = "Marquee"
        Marquee.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Marquee
        Separator.MinWidth = 0
        Separator.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Appearance7.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance7.ImageVAlign = Infragistics.Win.VAlign.Middle
        Recherche.Appearance = Appearance7
        Recherche.Key = "Recherche"
        Recherche.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Button
        Recherche.ToolTipText = "Rechercher un texte dans le tableau (CTRL+ F)"
        Recherche.Visible = False
        Recherche.Width = 30
        Appearance8.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Appearance8.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance8.ImageVAlign = Infragistics.Win.VAlign.Middle
        Panel1.Appearance = Appearance8
        Panel1.Key = "Suivant"
        Panel1.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Button
        Panel1.Text = "&S"
        Panel1.ToolTipText = "Trouve la prochaine occurence (CTRL + ALT+ S)"
        Panel1.Visible = False
        Panel1.Width = 30
        Appearance9.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Appearance9.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance9.ImageVAlign = Infragistics.Win.VAlign.Middle
        Panel2.Appearance = Appearance9
        Panel2.Key = "Precedent"
        Panel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Button
        Panel2.Text = "&P"
        Panel2.ToolTipText = "Trouve l'occurence précédente (CTRL + ALT + P)"
        Panel2.Visible = False
        Panel2.Width = 30
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        Appearance10.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance10.ImageVAlign = Infragistics.Win.VAlign.Middle
        ExpandTous.Appearance = Appearance10
        ExpandTous.Key = "Expand"
        ExpandTous.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Button
        ExpandTous.ToolTipText = "Etendre tout"
        ExpandTous.Visible = False
        ExpandTous.Width = 30
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        Appearance11.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance11.ImageVAlign = Infragistics.Win.VAlign.Middle
        ReduireTous.Appearance = Appearance11
        ReduireTous.Key = "Collapse"
        ReduireTous.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Button
        ReduireTous.ToolTipText = "Réduire tous"
        ReduireTous.Visible = False
        ReduireTous.Width = 30
        Appearance12.FontData.BoldAsString = "True"
        Appearance12.TextHAlignAsString = "Center"
        ExportMails.Appearance = Appearance12
        ExportMails.Key = "ExportMail"
        ExportMails.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Button
        ExportMails.Text = "@"
        ExportMails.ToolTipText = "Exporter les mails des Hôtes vers le presse-papier"
        ExportMails.Visible = False
        ExportMails.Width = 30
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        Appearance13.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance13.ImageVAlign = Infragistics.Win.VAlign.Middle
        ExportExcel.Appearance = Appearance13
        ExportExcel.Key = "ExportExcel"
        ExportExcel.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Button
        ExportExcel.ToolTipText = "Exporter vers Excel"
        ExportExcel.Visible = False
        ExportExcel.Width = 30
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        Appearance14.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance14.ImageVAlign = Infragistics.Win.VAlign.Middle
        Imprimer.Appearance = Appearance14
        Imprimer.Key = "Imprimer"
        Imprimer.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Button
        Imprimer.ToolTipText = "Imprime les données de la grille"
        Imprimer.Visible = False
        Imprimer.Width = 30
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        Appearance15.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance15.ImageVAlign = Infragistics.Win.VAlign.Middle
        AjoutPanier.Appearance = Appearance15
        AjoutPanier.Key = "AjoutPanier"
        AjoutPanier.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Button
        AjoutPanier.ToolTipText = "Ajouter les hôtes au panier (CTRL + B)"
        AjoutPanier.Visible = False
        AjoutPanier.Width = 30
        Me.StatusBarGrid.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {NbLigne, NbSelection, LigneActive, Progress, Marquee, Separator, Recherche, Panel1, Panel2, ExpandTous, ReduireTous, ExportMails, ExportExcel, Imprimer, AjoutPanier})
        Me.StatusBarGrid.Size = New System.Drawing.Size(616, 24)
        Me.StatusBarGrid.TabIndex = 1
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Enabled = False
        Me.Splitter1.Location = New System.Drawing.Point(0, 351)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(616, 1)
        Me.Splitter1.TabIndex = 0
        Me.Splitter1.TabStop = False
        '
        'grd
        '
        Me.grd.Cursor = System.Windows.Forms.Cursors.Default
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance16.FontData.Name = "Tahoma"
        Me.grd.DisplayLayout.Appearance = Appearance16
        Appearance17.FontData.BoldAsString = "True"
        UltraGridBand1.Header.Appearance = Appearance17
        Me.grd.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(230, Byte), Integer))
        Appearance18.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance18.FontData.Name = "Tahoma"
        Appearance18.FontData.SizeInPoints = 8.0!
        Appearance18.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance18.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grd.DisplayLayout.CaptionAppearance = Appearance18
        Me.grd.DisplayLayout.MaxColScrollRegions = 1
        Me.grd.DisplayLayout.MaxRowScrollRegions = 1
        Me.grd.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.grd.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.grd.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance20.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance20.FontData.Name = "Tahoma"
        Appearance20.FontData.SizeInPoints = 8.0!
        Appearance20.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance20.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grd.DisplayLayout.Override.HeaderAppearance = Appearance20
        Me.grd.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.grd.DisplayLayout.Override.MinRowHeight = 5
        Me.grd.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grd.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.grd.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grd.Location = New System.Drawing.Point(0, 0)
        Me.grd.Name = "grd"
        Me.grd.Size = New System.Drawing.Size(616, 351)
        Me.grd.TabIndex = 1
        Me.grd.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'toolTip
        '
        Me.toolTip.ContainingControl = Me
        Me.toolTip.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Standard
        '
        'lblAucuneDonnee
        '
        Me.lblAucuneDonnee.BackColor = System.Drawing.Color.LightSeaGreen
        Me.lblAucuneDonnee.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAucuneDonnee.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAucuneDonnee.ForeColor = System.Drawing.Color.White
        Me.lblAucuneDonnee.Location = New System.Drawing.Point(37, 45)
        Me.lblAucuneDonnee.Name = "lblAucuneDonnee"
        Me.lblAucuneDonnee.Size = New System.Drawing.Size(304, 27)
        Me.lblAucuneDonnee.TabIndex = 3
        Me.lblAucuneDonnee.Tag = ""
        Me.lblAucuneDonnee.Text = "Aucune  donnée"
        Me.lblAucuneDonnee.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblAucuneDonnee.Visible = False
        '
        'toolTipError
        '
        Me.toolTipError.ContainingControl = Me
        Me.toolTipError.ToolTipImage = Infragistics.Win.ToolTipImage.Error
        '
        'tmrClignote
        '
        Me.tmrClignote.Interval = 200
        '
        'lblClear
        '
        Me.lblClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.lblClear.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClear.ForeColor = System.Drawing.Color.White
        Me.lblClear.Location = New System.Drawing.Point(37, 86)
        Me.lblClear.Name = "lblClear"
        Me.lblClear.Size = New System.Drawing.Size(304, 60)
        Me.lblClear.TabIndex = 3
        Me.lblClear.Tag = ""
        Me.lblClear.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblClear.Visible = False
        '
        'TS_Grid
        '
        Me.Controls.Add(Me.lblClear)
        Me.Controls.Add(Me.lblAucuneDonnee)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.pnlStatusBar)
        Me.Name = "TS_Grid"
        Me.Size = New System.Drawing.Size(616, 376)
        Me.pnlStatusBar.ResumeLayout(False)
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

    ''' <summary>
    ''' Affecte le couleur aux headers des bands
    ''' </summary>
    Private Sub ColorBands()
        Dim band As Integer
        Dim AppearHeader As Infragistics.Win.Appearance

        ' Band 0 keeps the header appearance set in the designer; a clone with the second-band
        ' colours is built only when child bands exist.
        If Me.grd.DisplayLayout.Bands.Count > 1 Then
            AppearHeader = New Infragistics.Win.Appearance
            AppearHeader = Me.grd.DisplayLayout.Override.HeaderAppearance.Clone
            AppearHeader.BackColor = BackColorBand2
            AppearHeader.BackColor2 = BackColor2Band2

            ' The same appearance instance is assigned to every band from index 1 upward, so all
            ' child bands share these colours.
            For band = 1 To Me.grd.DisplayLayout.Bands.Count - 1
                Me.grd.DisplayLayout.Bands(band).Override.HeaderAppearance = AppearHeader
            Next
        End If
    End Sub

    ''' <summary>
    ''' Vérifie si tous les items d'une colonne sont numériques
    ''' </summary>
    ''' <param name="Colonne">Colonne</param>
    ''' <returns>True : tous les items sont numériques</returns>
    Private Function ColumnIsNumeric(ByVal Colonne As Infragistics.Win.UltraWinGrid.UltraGridColumn) As Boolean
        Return ColumnIsNumeric(Colonne, Me.grd.Rows)
    End Function
    ''' <summary>
    ''' Walks Rows depth first: rows of the column's band are tested directly, and other rows are
    ''' treated as ancestors whose first child band is searched. An empty collection returns True,
    ''' so a grid with no rows counts as numeric.
    ''' </summary>
    Private Function ColumnIsNumeric(ByVal Colonne As Infragistics.Win.UltraWinGrid.UltraGridColumn, ByVal Rows As Infragistics.Win.UltraWinGrid.RowsCollection) As Boolean
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each row In Rows
            If row.Band.Index = Colonne.Band.Index Then
                ' The displayed Text is tested, so a blank cell fails IsNumeric and makes the
                ' whole column non-numeric.
                If Not IsNumeric(row.Cells(Colonne.Key).Text) Then
                    Return False
                End If
            Else
                If Not ColumnIsNumeric(Colonne, row.ChildBands(0).Rows) Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Vérifie si tous les items d'une colonne sont de type date
    ''' </summary>
    Private Function ColumnIsDate(ByVal Colonne As Infragistics.Win.UltraWinGrid.UltraGridColumn) As Boolean
        Return ColumnIsDate(Colonne, Me.grd.Rows)
    End Function
    ''' <summary>
    ''' Uses the same traversal as the numeric check, with an extra pattern test on cells that
    ''' IsDate accepts.
    ''' </summary>
    Private Function ColumnIsDate(ByVal Colonne As Infragistics.Win.UltraWinGrid.UltraGridColumn, ByVal Rows As Infragistics.Win.UltraWinGrid.RowsCollection) As Boolean
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim r As Regex

        For Each row In Rows
            If row.Band.Index = Colonne.Band.Index Then
                If Not IsDate(row.Cells(Colonne.Key).Text) Then
                    Return False
                Else
                    'pb si la cellule contient que des chiffres 
                    r = New Regex("^([0-9]+\.){2}[0-9]+$")
                    ' Text made of exactly three dot-separated digit groups, such as "1.5.10", can
                    ' pass IsDate, but it is rejected here so that it doesn't make the column
                    ' count as dates.
                    If r.IsMatch(row.Cells(Colonne.Key).Text) Then
                        Return False
                    End If
                End If
            Else
                If Not ColumnIsDate(Colonne, row.ChildBands(0).Rows) Then
                    Return False
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Affiche ou masque le panel qui contient la barre d'état de la grille
    ''' </summary>
    Private Sub AfficheStatusBar()
        ' The bar's panel is shown when any of these ten panels is visible. Marquee, Separator,
        ' Suivant, Precedent and Collapse aren't tested, so if only those are visible the bar
        ' stays hidden.
        If Me.StatusBarGrid.Panels("NbLigne").Visible _
            Or Me.StatusBarGrid.Panels("NbSelect").Visible _
            Or Me.StatusBarGrid.Panels("LigneActive").Visible _
            Or Me.StatusBarGrid.Panels("Recherche").Visible _
            Or Me.StatusBarGrid.Panels("ExportExcel").Visible _
            Or Me.StatusBarGrid.Panels("ExportMail").Visible _
            Or Me.StatusBarGrid.Panels("AjoutPanier").Visible _
            Or Me.StatusBarGrid.Panels("Progress").Visible _
            Or Me.StatusBarGrid.Panels("Imprimer").Visible _
            Or Me.StatusBarGrid.Panels("Expand").Visible Then
            Me.pnlStatusBar.Visible = True
        Else
            Me.pnlStatusBar.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Coche/Décoche toutes les lignes de la grille
    ''' </summary>
    ''' <param name="Selection">Sélectionne toutes les lignes de la grille</param>
    Public Sub CheckAll(ByVal Selection As Boolean)
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each row In Me.grd.Rows
            ' Only top-level rows of grd.Rows are set; rows in child bands are left unchanged.
            row.Cells(SelectColonne).Value = Selection
        Next
        ' UpdateData commits the edited cells before the count is updated and listeners are
        ' notified.
        Me.grd.UpdateData()

        If Selection Then
            ' The count comes from VisibleRowCount, not from the number of rows the loop changed.
            Me._NbSelect = Me.grd.Rows.VisibleRowCount
        Else
            Me._NbSelect = 0
        End If

        ' The label is the rmLibelle resource text followed by the count, so a count of 12 is
        ' appended as "12".
        Me.StatusBarGrid.Panels("NbSelect").Text = rmLibelle.GetObject("TS_Grid.nbselect") & Me._NbSelect.ToString
        ' SelectChange is raised only after _NbSelect and the label are updated, so handlers read
        ' the new count.
        RaiseEvent SelectChange()
    End Sub

    ''' <summary>
    ''' Modifie la couleur des items sélectionnés en gras
    ''' </summary>
    ''' <param name="row">Ligne</param>
    Private Sub ChangeSelectApparence(ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow)
        ' Compares against the exact string "True"; any other text, including empty, gives the
        ' grey, non-bold style.
        If row.Cells(ShowSelectColonne).Text = "True" Then
            row.Appearance.ForeColor = Color.Black
            row.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        Else
            row.Appearance.ForeColor = Color.Gray
            row.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    ''' <summary>
    ''' Returns lines that each end in a newline: the name, the first address line, the second
    ''' address line only when non-empty, then the postal code and town joined by a space. A row
    ''' with an empty Adr2 therefore gives three lines. Returns an empty string for -1, for a failed
    ''' query (after showing the error) or when no row matches.
    ''' </summary>
    Private Function EnteteEtab(ByVal Etab_Id As Integer) As String
        Dim Requete As String
        Dim RetourSQL As System.Data.DataSet
        Dim Resultat As String

        If Etab_Id <> -1 Then
            Requete = String.Empty
            RetourSQL = New System.Data.DataSet

            Requete = " SELECT TSF_Etab.Etab_Nom, TSF_EtabInfos.* FROM TSF_Etab"
            Requete += " INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
            Requete += " WHERE Etab_Id = " & Etab_Id

            If Not Variables.BDD.ExecuteSelect(Requete, "Etab", RetourSQL) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ""
            End If

            Resultat = String.Empty

            ' Only the first returned row is used.
            If Not RetourSQL.Tables("Etab").Rows.Count <= 0 Then
                Resultat = RetourSQL.Tables("Etab").Rows(0).Item("Etab_Nom") & vbNewLine
                Resultat &= RetourSQL.Tables("Etab").Rows(0).Item("EtabInfos_Adr1") & vbNewLine
                If RetourSQL.Tables("Etab").Rows(0).Item("EtabInfos_Adr2").ToString() <> String.Empty Then
                    Resultat &= RetourSQL.Tables("Etab").Rows(0).Item("EtabInfos_Adr2") & vbNewLine
                End If
                Resultat &= RetourSQL.Tables("Etab").Rows(0).Item("EtabInfos_Cp") & " " & RetourSQL.Tables("Etab").Rows(0).Item("EtabInfos_Ville") & vbNewLine

                Return Resultat
            End If
        End If
        Return String.Empty
    End Function

End Class
