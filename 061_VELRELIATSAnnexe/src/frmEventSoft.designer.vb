<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmEventSoft
    Inherits VELRELIA.Forms.FormTS

    'Form 1 remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents grdEventSoft As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form.
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmEventSoft))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grdEventSoft = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitre = New System.Windows.Forms.Label
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.pnlForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.grdEventSoft)
        Me.pnlForm.Controls.Add(Me.cmdImprimer)
        Me.pnlForm.Size = New System.Drawing.Size(942, 556)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdImprimer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdEventSoft, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        '
        'grdEventSoft
        '
        Me.grdEventSoft.ActiveCell = Nothing
        Me.grdEventSoft.ActiveRow = Nothing
        Me.grdEventSoft.AfficheAucuneDonnee = False
        Me.grdEventSoft.AfficheExpand = False
        Me.grdEventSoft.AfficheExportExcel = True
        Me.grdEventSoft.AfficheExportMail = False
        Me.grdEventSoft.AfficheImprimer = False
        Me.grdEventSoft.AfficheLigneActive = False
        Me.grdEventSoft.AfficheNbLigne = True
        Me.grdEventSoft.AfficheNbSelect = False
        Me.grdEventSoft.AfficheRecherche = False
        Me.grdEventSoft.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdEventSoft.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdEventSoft.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdEventSoft.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdEventSoft.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdEventSoft.ColonneSelect = Nothing
        Me.grdEventSoft.ColToSearch = Nothing
        Me.grdEventSoft.ColumnsSortedByValue = CType(resources.GetObject("grdEventSoft.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdEventSoft.CreationFilter = Nothing
        Me.grdEventSoft.DataErrorCellAppearance = Appearance3
        Me.grdEventSoft.DataSource = Nothing
        Me.grdEventSoft.DefaultRowHeight = -1
        Me.grdEventSoft.ExpandDetail = True
        Me.grdEventSoft.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdEventSoft.LigneActive = 0
        Me.grdEventSoft.Location = New System.Drawing.Point(15, 55)
        Me.grdEventSoft.MarqueeText = ""
        Me.grdEventSoft.ModeEdit = VELRELIA.ControlsLook.ModeEdit.AucunEdit
        Me.grdEventSoft.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SeulementPremier
        Me.grdEventSoft.Name = "grdEventSoft"
        Me.grdEventSoft.NbSelect = 0
        Me.grdEventSoft.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdEventSoft.RowSelectorWidth = 0
        Me.grdEventSoft.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdEventSoft.RowSpacingBefore = -1
        Me.grdEventSoft.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdEventSoft.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdEventSoft.Size = New System.Drawing.Size(911, 488)
        Me.grdEventSoft.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdEventSoft.TabIndex = 2
        Me.grdEventSoft.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdEventSoft.Text = "Evénements"
        Me.grdEventSoft.ToolTipText = ""
        Me.grdEventSoft.UnSelectRow = True
        Me.grdEventSoft.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(424, 25)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Evénements globaux sur le logiciel"
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(849, 17)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(77, 32)
        Me.cmdImprimer.TabIndex = 1
        '
        'frmEventSoft
        '
        Me.ClientSize = New System.Drawing.Size(950, 585)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.MaximumSize = New System.Drawing.Size(950, 585)
        Me.Name = "frmEventSoft"
        Me.Text = "Evénements globaux sur le logiciel"
        Me.pnlForm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
