<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHoteListeSupprime
    Inherits VELRELIA.Forms.FormTS

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHoteListeSupprime))
        Me.lblTitre = New System.Windows.Forms.Label
        Me.grdHote = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.lblTexteInfo1 = New System.Windows.Forms.Label
        Me.imgInfo = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grpInfo = New System.Windows.Forms.GroupBox
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.cmdVisualiser = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.chkVisuSelectionSeule = New System.Windows.Forms.CheckBox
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
        Me.pnlForm.Size = New System.Drawing.Size(737, 571)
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
        Me.lblTitre.Size = New System.Drawing.Size(381, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Liste des fiches supprimées"
        '
        'grdHote
        '
        Me.grdHote.AfficheExpand = False
        Me.grdHote.AfficheExportExcel = False
        Me.grdHote.AfficheNbLigne = True
        Me.grdHote.AfficheNbSelect = True
        Me.grdHote.AfficheRecherche = True
        Me.grdHote.Appli = CType(0, VELRELIA.[Global].Appli)
        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHote.BackColor = System.Drawing.Color.Gainsboro
        Me.grdHote.CheckBoxOnColumnHeaderGrid = False
        Me.grdHote.DataSource = Nothing
        Me.grdHote.Etab = 0
        Me.grdHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance9.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.FontData.Name = "Tahoma"
        Appearance9.FontData.SizeInPoints = 8.0!
        Appearance9.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance9.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdHote.HeaderAppearance = Appearance9
        Me.grdHote.HeaderFontData = Appearance9.FontData
        Me.grdHote.Location = New System.Drawing.Point(18, 179)
        Me.grdHote.MarqueeText = ""
        Me.grdHote.Name = "grdHote"
        Me.grdHote.Size = New System.Drawing.Size(699, 376)
        Me.grdHote.TabIndex = 1
        Me.grdHote.TextGrid = ""
        Me.grdHote.Valeur = ""
        Me.grdHote.ValeurArray = CType(resources.GetObject("grdHote.ValeurArray"), System.Collections.ArrayList)
        '
        'lblTexteInfo1
        '
        Me.lblTexteInfo1.Location = New System.Drawing.Point(17, 28)
        Me.lblTexteInfo1.Name = "lblTexteInfo1"
        Me.lblTexteInfo1.Size = New System.Drawing.Size(566, 67)
        Me.lblTexteInfo1.TabIndex = 0
        Me.lblTexteInfo1.Text = resources.GetString("lblTexteInfo1.Text")
        '
        'imgInfo
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.Appearance = Appearance10
        Me.imgInfo.BackColor = System.Drawing.Color.Transparent
        Me.imgInfo.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgInfo.Image = CType(resources.GetObject("imgInfo.Image"), Object)
        Me.imgInfo.Location = New System.Drawing.Point(11, 0)
        Me.imgInfo.Name = "imgInfo"
        Me.imgInfo.Size = New System.Drawing.Size(24, 24)
        Me.imgInfo.TabIndex = 0
        '
        'grpInfo
        '
        Me.grpInfo.Controls.Add(Me.imgInfo)
        Me.grpInfo.Controls.Add(Me.lblTexteInfo1)
        Me.grpInfo.Location = New System.Drawing.Point(18, 42)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(602, 106)
        Me.grpInfo.TabIndex = 0
        Me.grpInfo.TabStop = False
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Enabled = False
        Me.cmdImprimer.Location = New System.Drawing.Point(639, 76)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimer.TabIndex = 8
        '
        'cmdVisualiser
        '
        Me.cmdVisualiser.BackColor = System.Drawing.Color.Transparent
        Me.cmdVisualiser.Location = New System.Drawing.Point(18, 172)
        Me.cmdVisualiser.Name = "cmdVisualiser"
        Me.cmdVisualiser.SetText = "Visualiser"
        Me.cmdVisualiser.Size = New System.Drawing.Size(78, 33)
        Me.cmdVisualiser.TabIndex = 9
        '
        'chkVisuSelectionSeule
        '
        Me.chkVisuSelectionSeule.AutoSize = True
        Me.chkVisuSelectionSeule.Location = New System.Drawing.Point(18, 156)
        Me.chkVisuSelectionSeule.Name = "chkVisuSelectionSeule"
        Me.chkVisuSelectionSeule.Size = New System.Drawing.Size(279, 17)
        Me.chkVisuSelectionSeule.TabIndex = 10
        Me.chkVisuSelectionSeule.Text = "Afficher uniquement les fiches sélectionnées"
        Me.chkVisuSelectionSeule.UseVisualStyleBackColor = True
        '
        'cmdRestaurer
        '
        Appearance7.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Appearance7.TextHAlignAsString = "Right"
        Me.cmdRestaurer.Appearance = Appearance7
        Me.cmdRestaurer.BackColor = System.Drawing.Color.Transparent
        Me.cmdRestaurer.Enabled = False
        Me.cmdRestaurer.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdRestaurer.Location = New System.Drawing.Point(639, 113)
        Me.cmdRestaurer.Name = "cmdRestaurer"
        Me.cmdRestaurer.Size = New System.Drawing.Size(78, 35)
        Me.cmdRestaurer.TabIndex = 17
        Me.cmdRestaurer.Text = "Restaurer"
        '
        'frmHoteListeSupprime
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(745, 600)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(745, 600)
        Me.Name = "frmHoteListeSupprime"
        Me.Text = "Liste des hotes supprimés"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlForm.PerformLayout()
        Me.grpInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents lblTexteInfo1 As System.Windows.Forms.Label
    Friend WithEvents imgInfo As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grpInfo As System.Windows.Forms.GroupBox
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cmdVisualiser As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents chkVisuSelectionSeule As System.Windows.Forms.CheckBox
    Friend WithEvents cmdRestaurer As VELRELIA.ControlsLook.TS_Bouton
End Class
