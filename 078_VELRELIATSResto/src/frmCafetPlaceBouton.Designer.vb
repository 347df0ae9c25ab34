<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCafetPlaceBouton
    Inherits VELRELIA.Forms.PopupTS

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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCafetPlaceBouton))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.grdFamille = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.cmdUp = New Infragistics.Win.Misc.UltraButton
        Me.cmdDown = New Infragistics.Win.Misc.UltraButton
        Me.cboCaisse = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreEtape2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkEcranParFamille = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        CType(Me.cboCaisse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdFamille
        '
        Me.grdFamille.AfficheExpand = False
        Me.grdFamille.AfficheExportExcel = False
        Me.grdFamille.AfficheNbLigne = True
        Me.grdFamille.AfficheNbSelect = True
        Me.grdFamille.Appli = VELRELIA.Global.Appli.TSResto
        Me.grdFamille.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdFamille.BackColor = System.Drawing.Color.Gainsboro
        Me.grdFamille.CheckBoxOnColumnHeaderGrid = False
        Me.grdFamille.DataSource = Nothing
        Me.grdFamille.Etab = 0
        Me.grdFamille.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance1.BackColor = System.Drawing.Color.FromArgb(85, 152, 215)
        Appearance1.BackColor2 = System.Drawing.Color.FromArgb(60, 114, 165)
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.FontData.Name = "Tahoma"
        Appearance1.FontData.SizeInPoints = 8.0!
        Appearance1.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance1.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdFamille.HeaderAppearance = Appearance1
        Me.grdFamille.HeaderFontData = Appearance1.FontData
        Me.grdFamille.Location = New System.Drawing.Point(165, 60)
        Me.grdFamille.MarqueeText = ""
        Me.grdFamille.Name = "grdFamille"
        Me.grdFamille.Size = New System.Drawing.Size(284, 341)
        Me.grdFamille.TabIndex = 3
        Me.grdFamille.TextGrid = "Familles d'articles"
        Me.grdFamille.Valeur = ""
        Me.grdFamille.ValeurArray = CType(resources.GetObject("grdFamille.ValeurArray"), System.Collections.ArrayList)
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(323, 474)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 6
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(228, 469)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 5
        '
        'cmdUp
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdUp.Appearance = Appearance2
        Me.cmdUp.Location = New System.Drawing.Point(476, 161)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(37, 35)
        Me.cmdUp.TabIndex = 7
        '
        'cmdDown
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdDown.Appearance = Appearance3
        Me.cmdDown.Location = New System.Drawing.Point(476, 231)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(37, 35)
        Me.cmdDown.TabIndex = 7
        '
        'cboCaisse
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboCaisse.Appearance = Appearance4
        Me.cboCaisse.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCaisse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCaisse.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboCaisse.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCaisse.Location = New System.Drawing.Point(209, 31)
        Me.cboCaisse.Name = "cboCaisse"
        Me.cboCaisse.Size = New System.Drawing.Size(240, 23)
        Me.cboCaisse.TabIndex = 9
        '
        'lblTitreEtape2
        '
        Me.lblTitreEtape2.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtape2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtape2.Location = New System.Drawing.Point(162, 34)
        Me.lblTitreEtape2.Name = "lblTitreEtape2"
        Me.lblTitreEtape2.Size = New System.Drawing.Size(50, 14)
        Me.lblTitreEtape2.TabIndex = 8
        Me.lblTitreEtape2.Text = "Caisse"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(469, 206)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 14)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Priorité"
        '
        'chkEcranParFamille
        '
        Me.chkEcranParFamille.Location = New System.Drawing.Point(165, 412)
        Me.chkEcranParFamille.Name = "chkEcranParFamille"
        Me.chkEcranParFamille.Size = New System.Drawing.Size(278, 16)
        Me.chkEcranParFamille.TabIndex = 11
        Me.chkEcranParFamille.Text = "1 groupe par famille"
        '
        'frmCafetPlaceBouton
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(542, 522)
        Me.Controls.Add(Me.chkEcranParFamille)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboCaisse)
        Me.Controls.Add(Me.lblTitreEtape2)
        Me.Controls.Add(Me.cmdDown)
        Me.Controls.Add(Me.cmdUp)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.grdFamille)
        Me.KeyPreview = True
        Me.Name = "frmCafetPlaceBouton"
        Me.Text = "Disposition des articles"
        Me.Titre = "Disposition"
        Me.Controls.SetChildIndex(Me.grdFamille, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.cmdUp, 0)
        Me.Controls.SetChildIndex(Me.cmdDown, 0)
        Me.Controls.SetChildIndex(Me.lblTitreEtape2, 0)
        Me.Controls.SetChildIndex(Me.cboCaisse, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.chkEcranParFamille, 0)
        CType(Me.cboCaisse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdFamille As VELRELIA.ControlsLook.TS_SelectGrid
    Private WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Private WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents cmdUp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdDown As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboCaisse As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreEtape2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkEcranParFamille As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
