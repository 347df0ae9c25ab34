<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCMC7Multiple
    Inherits VELRELIA.Forms.PopupTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCMC7Multiple))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdAnnuler = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.grdHoteRib = New VELRELIA.ControlsLook.TS_Grid
        Me.SuspendLayout()
        '
        'UltraLabel1
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(154, 12)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(408, 29)
        Me.UltraLabel1.TabIndex = 1
        Me.UltraLabel1.Text = "Le numéro de compte de ce chèque correspond à plusieurs personnes." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Veuillez s" & _
            "électionnez l'hôte sur qui ce chèque doit être encaissé."
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnuler.Image = CType(resources.GetObject("cmdAnnuler.Image"), System.Drawing.Image)
        Me.cmdAnnuler.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnuler.Location = New System.Drawing.Point(441, 310)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 6
        Me.cmdAnnuler.Text = "&Annuler"
        Me.cmdAnnuler.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAnnuler.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOk.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOk.Location = New System.Drawing.Point(301, 310)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.cmdOk.Size = New System.Drawing.Size(78, 28)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Text = "   &Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'grdHoteRib
        '
        Me.grdHoteRib.ActiveCell = Nothing
        Me.grdHoteRib.ActiveRow = Nothing
        Me.grdHoteRib.AfficheAjoutPanier = False
        Me.grdHoteRib.AfficheAucuneDonnee = False
        Me.grdHoteRib.AfficheExpand = False
        Me.grdHoteRib.AfficheExportExcel = False
        Me.grdHoteRib.AfficheExportMail = False
        Me.grdHoteRib.AfficheImprimer = False
        Me.grdHoteRib.AfficheLigneActive = False
        Me.grdHoteRib.AfficheNbLigne = True
        Me.grdHoteRib.AfficheNbSelect = False
        Me.grdHoteRib.AfficheRecherche = False
        Me.grdHoteRib.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdHoteRib.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdHoteRib.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdHoteRib.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdHoteRib.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdHoteRib.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdHoteRib.ColonneSelect = Nothing
        Me.grdHoteRib.ColToSearch = Nothing
        Me.grdHoteRib.ColumnsSortedByValue = CType(resources.GetObject("grdHoteRib.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHoteRib.CreationFilter = Nothing
        Me.grdHoteRib.DataErrorCellAppearance = Appearance2
        Me.grdHoteRib.DataSource = Nothing
        Me.grdHoteRib.DefaultRowHeight = -1
        Me.grdHoteRib.ExpandDetail = True
        Me.grdHoteRib.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdHoteRib.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdHoteRib.LigneActive = 0
        Me.grdHoteRib.Location = New System.Drawing.Point(154, 47)
        Me.grdHoteRib.MarqueeText = ""
        Me.grdHoteRib.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
        Me.grdHoteRib.ModeExpand = VELRELIA.ControlsLook.ModeExpand.AucunDetail
        Me.grdHoteRib.Name = "grdHoteRib"
        Me.grdHoteRib.NbSelect = 0
        Me.grdHoteRib.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdHoteRib.RowSelectorWidth = 0
        Me.grdHoteRib.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdHoteRib.RowSpacingBefore = -1
        Me.grdHoteRib.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHoteRib.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdHoteRib.Size = New System.Drawing.Size(512, 247)
        Me.grdHoteRib.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHoteRib.TabIndex = 7
        Me.grdHoteRib.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHoteRib.Text = "Listes des hôtes correspondants"
        Me.grdHoteRib.ToolTipText = ""
        Me.grdHoteRib.UnSelectRow = True
        Me.grdHoteRib.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'frmCMC7Multiple
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdAnnuler
        Me.ClientSize = New System.Drawing.Size(678, 352)
        Me.Controls.Add(Me.grdHoteRib)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Name = "frmCMC7Multiple"
        Me.Text = "Sélection de l'hôte à associer à ce chèque"
        Me.Titre = "Sélection de l'hôte"
        Me.Controls.SetChildIndex(Me.UltraLabel1, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.grdHoteRib, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdAnnuler As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents grdHoteRib As VELRELIA.ControlsLook.TS_Grid
End Class
