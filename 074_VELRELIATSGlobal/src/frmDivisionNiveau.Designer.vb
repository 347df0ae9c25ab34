<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDivisionNiveau
    Inherits System.Windows.Forms.Form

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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDivisionNiveau))
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblTitre2 = New Infragistics.Win.Misc.UltraLabel
        Me.grdDivision = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.cboNiveau = New Infragistics.Win.UltraWinGrid.UltraCombo
        CType(Me.cboNiveau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitre
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ForeColorDisabled = System.Drawing.Color.Black
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTitre.Appearance = Appearance1
        Me.lblTitre.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(16, 15)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(154, 18)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Sélectionner les divisions"
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(452, 231)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 3
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(363, 226)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 33)
        Me.cmdOk.TabIndex = 2
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(191, 11)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(339, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'lblTitre2
        '
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitre2.Appearance = Appearance2
        Me.lblTitre2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitre2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre2.Location = New System.Drawing.Point(363, 159)
        Me.lblTitre2.Name = "lblTitre2"
        Me.lblTitre2.Size = New System.Drawing.Size(163, 34)
        Me.lblTitre2.TabIndex = 4
        Me.lblTitre2.Text = "Choisir le niveau à attribuer"
        '
        'grdDivision
        '
        Me.grdDivision.AfficheExpand = False
        Me.grdDivision.AfficheExportExcel = False
        Me.grdDivision.AfficheNbLigne = True
        Me.grdDivision.AfficheNbSelect = True
        Me.grdDivision.AfficheRecherche = True
        Me.grdDivision.Appli = VELRELIA.Global.Appli.TSScolaire
        Me.grdDivision.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdDivision.BackColor = System.Drawing.Color.Gainsboro
        Me.grdDivision.CheckBoxOnColumnHeaderGrid = False
        Me.grdDivision.DataSource = Nothing
        Me.grdDivision.Etab = 0
        Me.grdDivision.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.FontData.Name = "Tahoma"
        Appearance3.FontData.SizeInPoints = 8.0!
        Appearance3.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance3.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdDivision.HeaderAppearance = Appearance3
        Me.grdDivision.HeaderFontData = Appearance3.FontData
        Me.grdDivision.Location = New System.Drawing.Point(16, 45)
        Me.grdDivision.MarqueeText = ""
        Me.grdDivision.Name = "grdDivision"
        Me.grdDivision.Size = New System.Drawing.Size(336, 362)
        Me.grdDivision.TabIndex = 7
        Me.grdDivision.TextGrid = ""
        Me.grdDivision.Valeur = ""
        Me.grdDivision.ValeurArray = CType(resources.GetObject("grdDivision.ValeurArray"), System.Collections.ArrayList)
        '
        'cboNiveau
        '
        Me.cboNiveau.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboNiveau.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboNiveau.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboNiveau.Location = New System.Drawing.Point(363, 197)
        Me.cboNiveau.Name = "cboNiveau"
        Me.cboNiveau.Size = New System.Drawing.Size(167, 23)
        Me.cboNiveau.TabIndex = 8
        '
        'frmDivisionNiveau
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(542, 419)
        Me.Controls.Add(Me.cboNiveau)
        Me.Controls.Add(Me.grdDivision)
        Me.Controls.Add(Me.lblTitre2)
        Me.Controls.Add(Me.cboEtab)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDivisionNiveau"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Attribution de niveau"
        CType(Me.cboNiveau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitre2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdDivision As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents cboNiveau As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
