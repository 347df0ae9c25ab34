<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHoteMajoration
    Inherits VELRELIA.Forms.PopupTS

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
        Dim Appearance7 As Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHoteMajoration))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Appearance7 = New Infragistics.Win.Appearance()
        Me.dtMajoration = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblTitreEtape2 = New System.Windows.Forms.Label()
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler()
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk()
        Me.grdMajoration = New VELRELIA.ControlsLook.TS_SelectGrid()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.cmdSelectHote = New VELRELIA.ControlsLook.TS_BoutonSelection()
        Me.lblNbHote = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreNbHote = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlDebitMultiple = New System.Windows.Forms.Panel()
        Me.flwPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlButton = New System.Windows.Forms.Panel()
        Me.chkLierMajorationSelfAuPassageSelf = New System.Windows.Forms.CheckBox()
        CType(Me.dtMajoration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.pnlDebitMultiple.SuspendLayout()
        Me.flwPanel.SuspendLayout()
        Me.pnlButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtMajoration
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance1.TextHAlignAsString = "Center"
        Me.dtMajoration.Appearance = Appearance1
        Me.dtMajoration.Location = New System.Drawing.Point(166, 40)
        Me.dtMajoration.Name = "dtMajoration"
        Me.dtMajoration.Size = New System.Drawing.Size(105, 22)
        Me.dtMajoration.TabIndex = 3
        '
        'lblTitreEtape2
        '
        Me.lblTitreEtape2.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtape2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtape2.Location = New System.Drawing.Point(166, 21)
        Me.lblTitreEtape2.Name = "lblTitreEtape2"
        Me.lblTitreEtape2.Size = New System.Drawing.Size(148, 18)
        Me.lblTitreEtape2.TabIndex = 2
        Me.lblTitreEtape2.Text = "Date de la majoration"
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(263, 5)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 14
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(159, 0)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 13
        '
        'grdMajoration
        '
        Me.grdMajoration.AfficheAjoutPanier = False
        Me.grdMajoration.AfficheExpand = False
        Me.grdMajoration.AfficheExportExcel = False
        Me.grdMajoration.AfficheNbLigne = False
        Me.grdMajoration.AfficheNbSelect = False
        Me.grdMajoration.AfficheRecherche = False
        Me.grdMajoration.Appli = VELRELIA.Global.Appli.Aucun
        Me.grdMajoration.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdMajoration.BackColor = System.Drawing.Color.Gainsboro
        Me.grdMajoration.CheckBoxOnColumnHeaderGrid = False
        Me.grdMajoration.DataSource = Nothing
        Me.grdMajoration.Etab = 0
        Me.grdMajoration.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.FontData.Name = "Tahoma"
        Appearance3.FontData.SizeInPoints = 8.0!
        Appearance3.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance3.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdMajoration.HeaderAppearance = Appearance3
        Me.grdMajoration.HeaderFontData = Appearance3.FontData
        Me.grdMajoration.Location = New System.Drawing.Point(166, 92)
        Me.grdMajoration.MarqueeText = ""
        Me.grdMajoration.Name = "grdMajoration"
        Me.grdMajoration.Size = New System.Drawing.Size(467, 119)
        Me.grdMajoration.TabIndex = 15
        Me.grdMajoration.TextGrid = "Majoration à appliquer"
        Me.grdMajoration.Valeur = ""
        Me.grdMajoration.ValeurArray = CType(resources.GetObject("grdMajoration.ValeurArray"), System.Collections.ArrayList)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(41, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(251, 35)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Une seule majoration sera appliquée pour un même usage et une même date."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.UltraPictureBox2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(320, 17)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(313, 59)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        '
        'UltraPictureBox2
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.Appearance = Appearance4
        Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(11, 0)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox2.TabIndex = 120
        '
        'cmdSelectHote
        '
        Me.cmdSelectHote.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectHote.Location = New System.Drawing.Point(151, 3)
        Me.cmdSelectHote.Name = "cmdSelectHote"
        Me.cmdSelectHote.SetText = "Sélectionner les Hôtes"
        Me.cmdSelectHote.Size = New System.Drawing.Size(161, 39)
        Me.cmdSelectHote.TabIndex = 19
        '
        'lblNbHote
        '
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Right"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblNbHote.Appearance = Appearance6
        Me.lblNbHote.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNbHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblNbHote.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNbHote.Location = New System.Drawing.Point(146, 48)
        Me.lblNbHote.Name = "lblNbHote"
        Me.lblNbHote.Size = New System.Drawing.Size(40, 16)
        Me.lblNbHote.TabIndex = 18
        Me.lblNbHote.Text = "0"
        '
        'lblTitreNbHote
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreNbHote.Appearance = Appearance7
        Me.lblTitreNbHote.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNbHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNbHote.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbHote.Location = New System.Drawing.Point(192, 48)
        Me.lblTitreNbHote.Name = "lblTitreNbHote"
        Me.lblTitreNbHote.Size = New System.Drawing.Size(115, 16)
        Me.lblTitreNbHote.TabIndex = 17
        Me.lblTitreNbHote.Text = "hôtes sélectionnés"
        '
        'pnlDebitMultiple
        '
        Me.pnlDebitMultiple.Controls.Add(Me.cmdSelectHote)
        Me.pnlDebitMultiple.Controls.Add(Me.lblTitreNbHote)
        Me.pnlDebitMultiple.Controls.Add(Me.lblNbHote)
        Me.pnlDebitMultiple.Location = New System.Drawing.Point(3, 3)
        Me.pnlDebitMultiple.Name = "pnlDebitMultiple"
        Me.pnlDebitMultiple.Size = New System.Drawing.Size(464, 79)
        Me.pnlDebitMultiple.TabIndex = 20
        Me.pnlDebitMultiple.Visible = False
        '
        'flwPanel
        '
        Me.flwPanel.Controls.Add(Me.pnlDebitMultiple)
        Me.flwPanel.Controls.Add(Me.pnlButton)
        Me.flwPanel.Location = New System.Drawing.Point(166, 234)
        Me.flwPanel.Name = "flwPanel"
        Me.flwPanel.Size = New System.Drawing.Size(467, 141)
        Me.flwPanel.TabIndex = 21
        '
        'pnlButton
        '
        Me.pnlButton.Controls.Add(Me.cmdOk)
        Me.pnlButton.Controls.Add(Me.cmdAnnuler)
        Me.pnlButton.Location = New System.Drawing.Point(3, 88)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(464, 53)
        Me.pnlButton.TabIndex = 22
        '
        'chkLierMajorationSelfAuPassageSelf
        '
        Me.chkLierMajorationSelfAuPassageSelf.AutoSize = True
        Me.chkLierMajorationSelfAuPassageSelf.Checked = True
        Me.chkLierMajorationSelfAuPassageSelf.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLierMajorationSelfAuPassageSelf.Location = New System.Drawing.Point(166, 211)
        Me.chkLierMajorationSelfAuPassageSelf.Name = "chkLierMajorationSelfAuPassageSelf"
        Me.chkLierMajorationSelfAuPassageSelf.Size = New System.Drawing.Size(438, 17)
        Me.chkLierMajorationSelfAuPassageSelf.TabIndex = 22
        Me.chkLierMajorationSelfAuPassageSelf.Text = "Ajouter les majorations Self au passage Self correspondant (si il existe)"
        Me.chkLierMajorationSelfAuPassageSelf.UseVisualStyleBackColor = True
        '
        'frmHoteMajoration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(659, 375)
        Me.Controls.Add(Me.chkLierMajorationSelfAuPassageSelf)
        Me.Controls.Add(Me.flwPanel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grdMajoration)
        Me.Controls.Add(Me.dtMajoration)
        Me.Controls.Add(Me.lblTitreEtape2)
        Me.Name = "frmHoteMajoration"
        Me.Text = "Appliquer une majoration"
        Me.Titre = "Appliquer majoration"
        Me.Controls.SetChildIndex(Me.lblTitreEtape2, 0)
        Me.Controls.SetChildIndex(Me.dtMajoration, 0)
        Me.Controls.SetChildIndex(Me.grdMajoration, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.flwPanel, 0)
        Me.Controls.SetChildIndex(Me.chkLierMajorationSelfAuPassageSelf, 0)
        CType(Me.dtMajoration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlDebitMultiple.ResumeLayout(False)
        Me.flwPanel.ResumeLayout(False)
        Me.pnlButton.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtMajoration As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTitreEtape2 As System.Windows.Forms.Label
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents grdMajoration As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdSelectHote As VELRELIA.ControlsLook.TS_BoutonSelection
    Friend WithEvents lblNbHote As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreNbHote As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlDebitMultiple As System.Windows.Forms.Panel
    Friend WithEvents flwPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents chkLierMajorationSelfAuPassageSelf As System.Windows.Forms.CheckBox
End Class
