<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmHoteListeCache
    Inherits VELRELIA.Forms.FormTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHoteListeCache))
        Me.lblTitre = New System.Windows.Forms.Label
        Me.grdHote = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.grpInfo = New System.Windows.Forms.GroupBox
        Me.imgInfo = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTexteInfo1 = New System.Windows.Forms.Label
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.chkVisuSelectionSeule = New System.Windows.Forms.CheckBox
        Me.cmdVisualiser = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.cmdRestaurer = New VELRELIA.ControlsLook.TS_Bouton
        Me.pnlForm.SuspendLayout()
        Me.grpInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.cmdRestaurer)
        Me.pnlForm.Controls.Add(Me.chkVisuSelectionSeule)
        Me.pnlForm.Controls.Add(Me.cmdVisualiser)
        Me.pnlForm.Controls.Add(Me.cmdImprimer)
        Me.pnlForm.Controls.Add(Me.grpInfo)
        Me.pnlForm.Controls.Add(Me.grdHote)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Size = New System.Drawing.Size(737, 561)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grdHote, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpInfo, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdImprimer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdVisualiser, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.chkVisuSelectionSeule, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdRestaurer, 0)
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(12, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(307, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Liste des fiches cachées"
        '
        'grdHote
        '
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = True
        Me.grdHote.AfficheRecherche = True
        Me.grdHote.Appli = VELRELIA.Global.Appli.TS_Global
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BackColor = System.Drawing.Color.Gainsboro
        Me.grdHote.CheckBoxOnColumnHeaderGrid = False
        Me.grdHote.DataSource = Nothing
        Me.grdHote.Etab = CType(0, Short)
        Me.grdHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.FontData.Name = "Tahoma"
        Appearance2.FontData.SizeInPoints = 8.0!
        Appearance2.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance2.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdHote.HeaderAppearance = Appearance2
        Me.grdHote.HeaderFontData = Appearance2.FontData
        Me.grdHote.Location = New System.Drawing.Point(18, 163)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.Name = "grdHote"
        Me.grdHote.Size = New System.Drawing.Size(699, 383)
        Me.grdHote.TabIndex = 1
        Me.grdHote.TextGrid = ""
        Me.grdHote.Valeur = ""
        Me.grdHote.ValeurArray = CType(resources.GetObject("grdHote.ValeurArray"), System.Collections.ArrayList)
        '
        'grpInfo
        '
        Me.grpInfo.Controls.Add(Me.imgInfo)
        Me.grpInfo.Controls.Add(Me.lblTexteInfo1)
        Me.grpInfo.Location = New System.Drawing.Point(18, 37)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(600, 97)
        Me.grpInfo.TabIndex = 3
        Me.grpInfo.TabStop = False
        '
        'imgInfo
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.Appearance = Appearance3
        Me.imgInfo.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfo.Image = CType(resources.GetObject("imgInfo.Image"), Object)
        Me.imgInfo.Location = New System.Drawing.Point(11, 0)
        Me.imgInfo.Name = "imgInfo"
        Me.imgInfo.Size = New System.Drawing.Size(24, 24)
        Me.imgInfo.TabIndex = 0
        '
        'lblTexteInfo1
        '
        Me.lblTexteInfo1.Location = New System.Drawing.Point(17, 29)
        Me.lblTexteInfo1.Name = "lblTexteInfo1"
        Me.lblTexteInfo1.Size = New System.Drawing.Size(546, 54)
        Me.lblTexteInfo1.TabIndex = 0
        Me.lblTexteInfo1.Text = resources.GetString("lblTexteInfo1.Text")
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Location = New System.Drawing.Point(639, 62)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimer.TabIndex = 9
        '
        'chkVisuSelectionSeule
        '
        Me.chkVisuSelectionSeule.AutoSize = True
        Me.chkVisuSelectionSeule.Location = New System.Drawing.Point(18, 140)
        Me.chkVisuSelectionSeule.Name = "chkVisuSelectionSeule"
        Me.chkVisuSelectionSeule.Size = New System.Drawing.Size(279, 17)
        Me.chkVisuSelectionSeule.TabIndex = 12
        Me.chkVisuSelectionSeule.Text = "Afficher uniquement les fiches sélectionnées"
        Me.chkVisuSelectionSeule.UseVisualStyleBackColor = True
        '
        'cmdVisualiser
        '
        Me.cmdVisualiser.BackColor = System.Drawing.Color.Transparent
        Me.cmdVisualiser.Location = New System.Drawing.Point(18, 156)
        Me.cmdVisualiser.Name = "cmdVisualiser"
        Me.cmdVisualiser.SetText = "Visualiser"
        Me.cmdVisualiser.Size = New System.Drawing.Size(78, 33)
        Me.cmdVisualiser.TabIndex = 11
        '
        'cmdRestaurer
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Appearance1.TextHAlignAsString = "Right"
        Me.cmdRestaurer.Appearance = Appearance1
        Me.cmdRestaurer.BackColor = System.Drawing.Color.Transparent
        Me.cmdRestaurer.Enabled = False
        Me.cmdRestaurer.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdRestaurer.Location = New System.Drawing.Point(639, 101)
        Me.cmdRestaurer.Name = "cmdRestaurer"
        Me.cmdRestaurer.Size = New System.Drawing.Size(78, 35)
        Me.cmdRestaurer.TabIndex = 16
        Me.cmdRestaurer.Text = "Restaurer"
        '
        'frmHoteListeCache
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(745, 590)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(745, 590)
        Me.Name = "frmHoteListeCache"
        Me.Text = "Liste des hotes cachés"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlForm.PerformLayout()
        Me.grpInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents grpInfo As System.Windows.Forms.GroupBox
    Friend WithEvents imgInfo As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTexteInfo1 As System.Windows.Forms.Label
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents chkVisuSelectionSeule As System.Windows.Forms.CheckBox
    Friend WithEvents cmdVisualiser As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents cmdRestaurer As VELRELIA.ControlsLook.TS_Bouton
End Class
