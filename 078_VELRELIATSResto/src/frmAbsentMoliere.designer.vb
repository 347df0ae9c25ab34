<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbsentMoliere
    Inherits VELRELIA.Forms.FormTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbsentMoliere))
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblTitreHisto = New System.Windows.Forms.Label
        Me.cmdImportMoliere = New Infragistics.Win.Misc.UltraButton
        Me.cmdInsertOpposition = New Infragistics.Win.Misc.UltraButton
        Me.UltraPictureBox4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblInfo = New System.Windows.Forms.Label
        Me.lnkConfigGlobal = New System.Windows.Forms.LinkLabel
        Me.grdHote = New VELRELIA.ControlsLook.TS_Grid
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlForm.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.GroupBox1)
        Me.pnlForm.Controls.Add(Me.grdHote)
        Me.pnlForm.Controls.Add(Me.cmdInsertOpposition)
        Me.pnlForm.Controls.Add(Me.cmdImportMoliere)
        Me.pnlForm.Controls.Add(Me.lblTitreHisto)
        Me.pnlForm.Size = New System.Drawing.Size(682, 531)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitreHisto, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdImportMoliere, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdInsertOpposition, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdHote, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.GroupBox1, 0)
        '
        'lblTitreHisto
        '
        Me.lblTitreHisto.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreHisto.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreHisto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHisto.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreHisto.Name = "lblTitreHisto"
        Me.lblTitreHisto.Size = New System.Drawing.Size(317, 24)
        Me.lblTitreHisto.TabIndex = 5
        Me.lblTitreHisto.Text = "Absences Molière"
        '
        'cmdImportMoliere
        '
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.cmdImportMoliere.Appearance = Appearance4
        Me.cmdImportMoliere.Location = New System.Drawing.Point(14, 51)
        Me.cmdImportMoliere.Name = "cmdImportMoliere"
        Me.cmdImportMoliere.Size = New System.Drawing.Size(130, 53)
        Me.cmdImportMoliere.TabIndex = 204
        Me.cmdImportMoliere.Text = "Importer les absents du jour depuis Molière"
        '
        'cmdInsertOpposition
        '
        Appearance9.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdInsertOpposition.Appearance = Appearance9
        Me.cmdInsertOpposition.Enabled = False
        Me.cmdInsertOpposition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInsertOpposition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdInsertOpposition.Location = New System.Drawing.Point(14, 119)
        Me.cmdInsertOpposition.Name = "cmdInsertOpposition"
        Me.cmdInsertOpposition.Size = New System.Drawing.Size(130, 52)
        Me.cmdInsertOpposition.TabIndex = 205
        Me.cmdInsertOpposition.Text = "Mettre en opposition"
        '
        'UltraPictureBox4
        '
        Appearance6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UltraPictureBox4.Appearance = Appearance6
        Me.UltraPictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox4.Image = CType(resources.GetObject("UltraPictureBox4.Image"), Object)
        Me.UltraPictureBox4.Location = New System.Drawing.Point(12, 1)
        Me.UltraPictureBox4.Name = "UltraPictureBox4"
        Me.UltraPictureBox4.Size = New System.Drawing.Size(22, 23)
        Me.UltraPictureBox4.TabIndex = 206
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblInfo.Location = New System.Drawing.Point(29, 22)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(430, 73)
        Me.lblInfo.TabIndex = 207
        Me.lblInfo.Text = resources.GetString("lblInfo.Text")
        '
        'lnkConfigGlobal
        '
        Me.lnkConfigGlobal.AutoSize = True
        Me.lnkConfigGlobal.BackColor = System.Drawing.Color.Transparent
        Me.lnkConfigGlobal.Location = New System.Drawing.Point(214, 108)
        Me.lnkConfigGlobal.Name = "lnkConfigGlobal"
        Me.lnkConfigGlobal.Size = New System.Drawing.Size(219, 13)
        Me.lnkConfigGlobal.TabIndex = 208
        Me.lnkConfigGlobal.TabStop = True
        Me.lnkConfigGlobal.Text = "Configuration / Configuration globale"
        '
        'grdHote
        '
        Me.grdHote.ActiveCell = Nothing
        Me.grdHote.ActiveRow = Nothing
        Me.grdHote.AfficheAjoutPanier = False
        Me.grdHote.AfficheAucuneDonnee = True
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = True
        Me.grdHote.AfficheExportMail = False
        Me.grdHote.AfficheImprimer = True
        Me.grdHote.AfficheLigneActive = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = True
        Me.grdHote.AfficheRecherche = True
        Me.grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdHote.ColonneSelect = Nothing
        Me.grdHote.ColToSearch = Nothing
        Me.grdHote.ColumnsSortedByValue = CType(resources.GetObject("grdHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHote.CreationFilter = Nothing
        Me.grdHote.DataErrorCellAppearance = Appearance8
        Me.grdHote.DataSource = Nothing
        Me.grdHote.DefaultRowHeight = -1
        Me.grdHote.ExpandDetail = True
        Me.grdHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdHote.LigneActive = 0
        Me.grdHote.Location = New System.Drawing.Point(14, 184)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Batch
        Me.grdHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Pyjama
        Me.grdHote.Name = "grdHote"
        Me.grdHote.NbSelect = 0
        Me.grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdHote.RowSelectorWidth = 0
        Me.grdHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdHote.RowSpacingBefore = -1
        Me.grdHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.SingleAutoDrag
        Me.grdHote.Size = New System.Drawing.Size(630, 310)
        Me.grdHote.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdHote.TabIndex = 209
        Me.grdHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHote.ToolTipText = ""
        Me.grdHote.UnSelectRow = True
        Me.grdHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lnkConfigGlobal)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblInfo)
        Me.GroupBox1.Controls.Add(Me.UltraPictureBox4)
        Me.GroupBox1.Location = New System.Drawing.Point(174, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(470, 131)
        Me.GroupBox1.TabIndex = 210
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "     "
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(29, 108)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(423, 20)
        Me.Label1.TabIndex = 209
        Me.Label1.Text = "Vous pouvez consulter le menu" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'frmAbsentMoliere
        '
        Me.ClientSize = New System.Drawing.Size(690, 560)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.MaximumSize = New System.Drawing.Size(690, 560)
        Me.MinimumSize = New System.Drawing.Size(690, 490)
        Me.Name = "frmAbsentMoliere"
        Me.Text = "Absences Molière"
        Me.pnlForm.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitreHisto As System.Windows.Forms.Label
    Friend WithEvents cmdImportMoliere As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdInsertOpposition As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraPictureBox4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lnkConfigGlobal As System.Windows.Forms.LinkLabel
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
