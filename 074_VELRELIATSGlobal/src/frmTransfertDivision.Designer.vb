Partial Class frmTransfertDivision

#Region " Windows Form Designer generated code "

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
    Friend WithEvents imgEtape2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreEtape2 As System.Windows.Forms.Label
    Friend WithEvents imgEtape3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreEtape1 As System.Windows.Forms.Label
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents cboEtabSource As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents cboEtabDestination As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents grdDivision As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTransfertDivision))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.imgEtape2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreEtape2 = New System.Windows.Forms.Label
        Me.imgEtape3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.imgEtape1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreEtape1 = New System.Windows.Forms.Label
        Me.cboEtabSource = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grdHote = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.lblTitre = New System.Windows.Forms.Label
        Me.cboEtabDestination = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grdDivision = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.pnlForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.grdDivision)
        Me.pnlForm.Controls.Add(Me.lblTitreEtape2)
        Me.pnlForm.Controls.Add(Me.lblTitreEtape1)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.imgEtape3)
        Me.pnlForm.Controls.Add(Me.imgEtape2)
        Me.pnlForm.Controls.Add(Me.imgEtape1)
        Me.pnlForm.Controls.Add(Me.grdHote)
        Me.pnlForm.Controls.Add(Me.cmdAppliquer)
        Me.pnlForm.Controls.Add(Me.cboEtabSource)
        Me.pnlForm.Controls.Add(Me.cboEtabDestination)
        Me.pnlForm.Size = New System.Drawing.Size(792, 571)
        Me.pnlForm.Controls.SetChildIndex(Me.cboEtabDestination, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cboEtabSource, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdAppliquer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdHote, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.imgEtape1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.imgEtape2, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.imgEtape3, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitreEtape1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitreEtape2, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdDivision, 0)
        '
        'imgEtape2
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape2.Appearance = Appearance1
        Me.imgEtape2.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape2.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape2.Image = CType(resources.GetObject("imgEtape2.Image"), Object)
        Me.imgEtape2.Location = New System.Drawing.Point(397, 48)
        Me.imgEtape2.Name = "imgEtape2"
        Me.imgEtape2.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape2.TabIndex = 0
        '
        'lblTitreEtape2
        '
        Me.lblTitreEtape2.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtape2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtape2.Location = New System.Drawing.Point(397, 86)
        Me.lblTitreEtape2.Name = "lblTitreEtape2"
        Me.lblTitreEtape2.Size = New System.Drawing.Size(258, 15)
        Me.lblTitreEtape2.TabIndex = 0
        Me.lblTitreEtape2.Text = "Division de destination"
        '
        'imgEtape3
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape3.Appearance = Appearance2
        Me.imgEtape3.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape3.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape3.Image = CType(resources.GetObject("imgEtape3.Image"), Object)
        Me.imgEtape3.Location = New System.Drawing.Point(715, 48)
        Me.imgEtape3.Name = "imgEtape3"
        Me.imgEtape3.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape3.TabIndex = 0
        '
        'imgEtape1
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape1.Appearance = Appearance3
        Me.imgEtape1.BackColor = System.Drawing.Color.Transparent
        Me.imgEtape1.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgEtape1.Image = CType(resources.GetObject("imgEtape1.Image"), Object)
        Me.imgEtape1.Location = New System.Drawing.Point(12, 48)
        Me.imgEtape1.Name = "imgEtape1"
        Me.imgEtape1.Size = New System.Drawing.Size(33, 36)
        Me.imgEtape1.TabIndex = 0
        '
        'lblTitreEtape1
        '
        Me.lblTitreEtape1.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtape1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtape1.Location = New System.Drawing.Point(12, 86)
        Me.lblTitreEtape1.Name = "lblTitreEtape1"
        Me.lblTitreEtape1.Size = New System.Drawing.Size(255, 15)
        Me.lblTitreEtape1.TabIndex = 0
        Me.lblTitreEtape1.Text = "Personnes à transférer"
        '
        'cboEtabSource
        '
        Me.cboEtabSource.ActiveRow = Nothing
        Me.cboEtabSource.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabSource.ConfigCommune = False
        Me.cboEtabSource.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabSource.Location = New System.Drawing.Point(12, 102)
        Me.cboEtabSource.Name = "cboEtabSource"
        Me.cboEtabSource.SelectedRow = Nothing
        Me.cboEtabSource.Size = New System.Drawing.Size(348, 23)
        Me.cboEtabSource.TabIndex = 1
        Me.cboEtabSource.ToujoursVisible = False
        Me.cboEtabSource.Value = Nothing
        '
        'grdHote
        '
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = True
        Me.grdHote.Appli = 0
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdHote.BackColor = System.Drawing.Color.Transparent
        Me.grdHote.CheckBoxOnColumnHeaderGrid = False
        Me.grdHote.DataSource = Nothing
        Me.grdHote.Etab = 0
        Me.grdHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.FontData.Name = "Tahoma"
        Appearance4.FontData.SizeInPoints = 8.0!
        Appearance4.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance4.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.grdHote.HeaderAppearance = Appearance4
        Me.grdHote.HeaderFontData = Appearance4.FontData
        Me.grdHote.Location = New System.Drawing.Point(12, 124)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.Name = "grdHote"
        Me.grdHote.Size = New System.Drawing.Size(349, 436)
        Me.grdHote.TabIndex = 2
        Me.grdHote.TextGrid = ""
        Me.grdHote.Valeur = ""
        Me.grdHote.ValeurArray = CType(resources.GetObject("grdHote.ValeurArray"), System.Collections.ArrayList)
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(12, 15)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(399, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Transfert de Division"
        '
        'cboEtabDestination
        '
        Me.cboEtabDestination.ActiveRow = Nothing
        Me.cboEtabDestination.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabDestination.ConfigCommune = False
        Me.cboEtabDestination.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabDestination.Location = New System.Drawing.Point(400, 102)
        Me.cboEtabDestination.Name = "cboEtabDestination"
        Me.cboEtabDestination.SelectedRow = Nothing
        Me.cboEtabDestination.Size = New System.Drawing.Size(274, 23)
        Me.cboEtabDestination.TabIndex = 3
        Me.cboEtabDestination.ToujoursVisible = False
        Me.cboEtabDestination.Value = Nothing
        '
        'grdDivision
        '
        Me.grdDivision.ActiveCell = Nothing
        Me.grdDivision.ActiveRow = Nothing
        Me.grdDivision.AfficheAucuneDonnee = False
        Me.grdDivision.AfficheExpand = False
        Me.grdDivision.AfficheExportExcel = False
        Me.grdDivision.AfficheExportMail = False
        Me.grdDivision.AfficheLigneActive = False
        Me.grdDivision.AfficheNbLigne = True
        Me.grdDivision.AfficheNbSelect = False
        Me.grdDivision.AfficheRecherche = False
        Me.grdDivision.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdDivision.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.None
        Me.grdDivision.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdDivision.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdDivision.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdDivision.ColonneSelect = Nothing
        Me.grdDivision.ColToSearch = Nothing
        Me.grdDivision.ColumnsSortedByValue = CType(resources.GetObject("grdDivision.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdDivision.CreationFilter = Nothing
        Me.grdDivision.DataErrorCellAppearance = Appearance5
        Me.grdDivision.DataSource = Nothing
        Me.grdDivision.DefaultRowHeight = -1
        Me.grdDivision.ExpandDetail = True
        Me.grdDivision.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdDivision.LigneActive = 0
        Me.grdDivision.Location = New System.Drawing.Point(400, 124)
        Me.grdDivision.MarqueeText = ""
        Me.grdDivision.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Defaut
        Me.grdDivision.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Defaut
        Me.grdDivision.Name = "grdDivision"
        Me.grdDivision.NbSelect = 0
        Me.grdDivision.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdDivision.RowSelectorWidth = 0
        Me.grdDivision.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdDivision.RowSpacingBefore = -1
        Me.grdDivision.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdDivision.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdDivision.Size = New System.Drawing.Size(275, 436)
        Me.grdDivision.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdDivision.TabIndex = 4
        Me.grdDivision.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdDivision.ToolTipText = ""
        Me.grdDivision.UnSelectRow = True
        Me.grdDivision.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'cmdAppliquer
        '
        Me.cmdAppliquer.BackColor = System.Drawing.Color.Transparent
        Me.cmdAppliquer.Location = New System.Drawing.Point(695, 93)
        Me.cmdAppliquer.Name = "cmdAppliquer"
        Me.cmdAppliquer.SetText = "Appliquer"
        Me.cmdAppliquer.Size = New System.Drawing.Size(78, 34)
        Me.cmdAppliquer.TabIndex = 5
        '
        'frmTransfertDivision
        '
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmTransfertDivision"
        Me.RefreshAuto = False
        Me.Text = "Transfert de Division"
        Me.pnlForm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
