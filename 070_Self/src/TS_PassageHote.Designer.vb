<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_PassageHote
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTitreQualite As System.Windows.Forms.Label
    Friend WithEvents lblQualite As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents lblTitreMode As System.Windows.Forms.Label
    Friend WithEvents lblCarte As System.Windows.Forms.Label
    Friend WithEvents lblTitreCarte As System.Windows.Forms.Label
    Friend WithEvents lblDivision As System.Windows.Forms.Label
    Friend WithEvents lblTitreDivision As System.Windows.Forms.Label
    Friend WithEvents imgPhoto As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblInfoL1 As System.Windows.Forms.Label
    Friend WithEvents cmdForcage As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblMessageL1 As System.Windows.Forms.Label
    Friend WithEvents lblMessageL3 As System.Windows.Forms.Label
    Friend WithEvents pnlSeparateur As System.Windows.Forms.Panel
    Public WithEvents lblMessageL2 As System.Windows.Forms.Label
    Friend WithEvents lblInfoL3 As System.Windows.Forms.Label
    Friend WithEvents lblInfoL4 As System.Windows.Forms.Label
    Friend WithEvents lblInfoL5 As System.Windows.Forms.Label
    Friend WithEvents pnlFlash As System.Windows.Forms.Panel
    Friend WithEvents imgAlerte As System.Windows.Forms.PictureBox
    Friend WithEvents lblHoteId As System.Windows.Forms.Label
    'Remarque : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_PassageHote))
        Me.lblInfoL1 = New System.Windows.Forms.Label
        Me.lblTitreQualite = New System.Windows.Forms.Label
        Me.lblQualite = New System.Windows.Forms.Label
        Me.lblMode = New System.Windows.Forms.Label
        Me.lblTitreMode = New System.Windows.Forms.Label
        Me.lblCarte = New System.Windows.Forms.Label
        Me.lblTitreCarte = New System.Windows.Forms.Label
        Me.lblDivision = New System.Windows.Forms.Label
        Me.lblTitreDivision = New System.Windows.Forms.Label
        Me.imgPhoto = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdForcage = New Infragistics.Win.Misc.UltraButton
        Me.lblMessageL1 = New System.Windows.Forms.Label
        Me.lblMessageL2 = New System.Windows.Forms.Label
        Me.lblMessageL3 = New System.Windows.Forms.Label
        Me.pnlSeparateur = New System.Windows.Forms.Panel
        Me.lblInfoL3 = New System.Windows.Forms.Label
        Me.lblInfoL4 = New System.Windows.Forms.Label
        Me.lblInfoL5 = New System.Windows.Forms.Label
        Me.pnlFlash = New System.Windows.Forms.Panel
        Me.lblHoteId = New System.Windows.Forms.Label
        Me.imgAlerte = New System.Windows.Forms.PictureBox
        Me.lblLibBorne = New System.Windows.Forms.Label
        Me.txtMessagePerso = New System.Windows.Forms.RichTextBox
        Me.lblInfoL2 = New System.Windows.Forms.Label
        CType(Me.imgAlerte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblInfoL1
        '
        Me.lblInfoL1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblInfoL1.Font = New System.Drawing.Font("Tahoma", 33.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoL1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblInfoL1.Location = New System.Drawing.Point(3, 0)
        Me.lblInfoL1.Name = "lblInfoL1"
        Me.lblInfoL1.Size = New System.Drawing.Size(700, 110)
        Me.lblInfoL1.TabIndex = 0
        Me.lblInfoL1.Text = "Ligne 1  Ligne 1  Ligne 1  Ligne 1  Ligne 1  Ligne 1  Ligne 1"
        '
        'lblTitreQualite
        '
        Me.lblTitreQualite.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblTitreQualite.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreQualite.Location = New System.Drawing.Point(715, 350)
        Me.lblTitreQualite.Name = "lblTitreQualite"
        Me.lblTitreQualite.Size = New System.Drawing.Size(64, 45)
        Me.lblTitreQualite.TabIndex = 0
        Me.lblTitreQualite.Text = "Qualité"
        Me.lblTitreQualite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblQualite
        '
        Me.lblQualite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblQualite.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblQualite.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQualite.Location = New System.Drawing.Point(768, 350)
        Me.lblQualite.Name = "lblQualite"
        Me.lblQualite.Size = New System.Drawing.Size(249, 45)
        Me.lblQualite.TabIndex = 0
        Me.lblQualite.Text = "QUALITÉ"
        Me.lblQualite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMode
        '
        Me.lblMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblMode.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.Location = New System.Drawing.Point(768, 395)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(249, 45)
        Me.lblMode.TabIndex = 0
        Me.lblMode.Text = "MODE"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitreMode
        '
        Me.lblTitreMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblTitreMode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreMode.Location = New System.Drawing.Point(715, 395)
        Me.lblTitreMode.Name = "lblTitreMode"
        Me.lblTitreMode.Size = New System.Drawing.Size(64, 45)
        Me.lblTitreMode.TabIndex = 0
        Me.lblTitreMode.Text = "Mode"
        Me.lblTitreMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCarte
        '
        Me.lblCarte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCarte.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblCarte.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarte.ForeColor = System.Drawing.Color.Purple
        Me.lblCarte.Location = New System.Drawing.Point(768, 443)
        Me.lblCarte.Name = "lblCarte"
        Me.lblCarte.Size = New System.Drawing.Size(249, 55)
        Me.lblCarte.TabIndex = 0
        Me.lblCarte.Text = "12345678"
        '
        'lblTitreCarte
        '
        Me.lblTitreCarte.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblTitreCarte.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCarte.Location = New System.Drawing.Point(715, 448)
        Me.lblTitreCarte.Name = "lblTitreCarte"
        Me.lblTitreCarte.Size = New System.Drawing.Size(64, 45)
        Me.lblTitreCarte.TabIndex = 0
        Me.lblTitreCarte.Text = "Carte"
        '
        'lblDivision
        '
        Me.lblDivision.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDivision.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblDivision.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDivision.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDivision.Location = New System.Drawing.Point(768, 305)
        Me.lblDivision.Name = "lblDivision"
        Me.lblDivision.Size = New System.Drawing.Size(249, 45)
        Me.lblDivision.TabIndex = 0
        Me.lblDivision.Text = "DIVISION"
        Me.lblDivision.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitreDivision
        '
        Me.lblTitreDivision.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblTitreDivision.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreDivision.Location = New System.Drawing.Point(715, 305)
        Me.lblTitreDivision.Name = "lblTitreDivision"
        Me.lblTitreDivision.Size = New System.Drawing.Size(52, 45)
        Me.lblTitreDivision.TabIndex = 0
        Me.lblTitreDivision.Text = "Division"
        Me.lblTitreDivision.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'imgPhoto
        '
        Me.imgPhoto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgPhoto.BorderShadowColor = System.Drawing.Color.Silver
        Me.imgPhoto.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.imgPhoto.Image = CType(resources.GetObject("imgPhoto.Image"), Object)
        Me.imgPhoto.Location = New System.Drawing.Point(838, 0)
        Me.imgPhoto.Name = "imgPhoto"
        Me.imgPhoto.ScaleImage = Infragistics.Win.ScaleImage.Always
        Me.imgPhoto.Size = New System.Drawing.Size(185, 205)
        Me.imgPhoto.TabIndex = 1
        '
        'cmdForcage
        '
        Me.cmdForcage.BackColorInternal = System.Drawing.Color.Transparent
        Me.cmdForcage.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdForcage.Location = New System.Drawing.Point(565, 330)
        Me.cmdForcage.Name = "cmdForcage"
        Me.cmdForcage.Size = New System.Drawing.Size(130, 50)
        Me.cmdForcage.TabIndex = 3
        Me.cmdForcage.Text = "Forcer (F8)"
        Me.cmdForcage.Visible = False
        '
        'lblMessageL1
        '
        Me.lblMessageL1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblMessageL1.Font = New System.Drawing.Font("Tahoma", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessageL1.ForeColor = System.Drawing.Color.Black
        Me.lblMessageL1.Location = New System.Drawing.Point(3, 222)
        Me.lblMessageL1.Name = "lblMessageL1"
        Me.lblMessageL1.Size = New System.Drawing.Size(700, 85)
        Me.lblMessageL1.TabIndex = 4
        Me.lblMessageL1.Text = "Message L1 Message "
        Me.lblMessageL1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMessageL2
        '
        Me.lblMessageL2.BackColor = System.Drawing.Color.DarkCyan
        Me.lblMessageL2.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessageL2.ForeColor = System.Drawing.Color.White
        Me.lblMessageL2.Location = New System.Drawing.Point(3, 308)
        Me.lblMessageL2.Name = "lblMessageL2"
        Me.lblMessageL2.Size = New System.Drawing.Size(700, 95)
        Me.lblMessageL2.TabIndex = 4
        Me.lblMessageL2.Text = "Message L2"
        Me.lblMessageL2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMessageL3
        '
        Me.lblMessageL3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblMessageL3.Font = New System.Drawing.Font("Tahoma", 33.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessageL3.ForeColor = System.Drawing.Color.Black
        Me.lblMessageL3.Location = New System.Drawing.Point(3, 404)
        Me.lblMessageL3.Name = "lblMessageL3"
        Me.lblMessageL3.Size = New System.Drawing.Size(700, 95)
        Me.lblMessageL3.TabIndex = 4
        Me.lblMessageL3.Text = "Message L3"
        Me.lblMessageL3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSeparateur
        '
        Me.pnlSeparateur.BackColor = System.Drawing.Color.Silver
        Me.pnlSeparateur.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSeparateur.Location = New System.Drawing.Point(703, 0)
        Me.pnlSeparateur.Name = "pnlSeparateur"
        Me.pnlSeparateur.Size = New System.Drawing.Size(5, 505)
        Me.pnlSeparateur.TabIndex = 5
        '
        'lblInfoL3
        '
        Me.lblInfoL3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfoL3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblInfoL3.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoL3.Location = New System.Drawing.Point(714, 205)
        Me.lblInfoL3.Name = "lblInfoL3"
        Me.lblInfoL3.Size = New System.Drawing.Size(304, 30)
        Me.lblInfoL3.TabIndex = 0
        Me.lblInfoL3.Text = "Ligne 3"
        Me.lblInfoL3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInfoL4
        '
        Me.lblInfoL4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfoL4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblInfoL4.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoL4.Location = New System.Drawing.Point(714, 235)
        Me.lblInfoL4.Name = "lblInfoL4"
        Me.lblInfoL4.Size = New System.Drawing.Size(304, 30)
        Me.lblInfoL4.TabIndex = 0
        Me.lblInfoL4.Text = "Ligne 4"
        Me.lblInfoL4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInfoL5
        '
        Me.lblInfoL5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfoL5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblInfoL5.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoL5.Location = New System.Drawing.Point(714, 265)
        Me.lblInfoL5.Name = "lblInfoL5"
        Me.lblInfoL5.Size = New System.Drawing.Size(304, 30)
        Me.lblInfoL5.TabIndex = 0
        Me.lblInfoL5.Text = "Ligne 5"
        Me.lblInfoL5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlFlash
        '
        Me.pnlFlash.BackColor = System.Drawing.Color.SkyBlue
        Me.pnlFlash.Location = New System.Drawing.Point(786, 72)
        Me.pnlFlash.Name = "pnlFlash"
        Me.pnlFlash.Size = New System.Drawing.Size(30, 27)
        Me.pnlFlash.TabIndex = 6
        Me.pnlFlash.Visible = False
        '
        'lblHoteId
        '
        Me.lblHoteId.BackColor = System.Drawing.Color.Transparent
        Me.lblHoteId.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHoteId.ForeColor = System.Drawing.Color.Gray
        Me.lblHoteId.Location = New System.Drawing.Point(783, 0)
        Me.lblHoteId.Name = "lblHoteId"
        Me.lblHoteId.Size = New System.Drawing.Size(51, 15)
        Me.lblHoteId.TabIndex = 0
        Me.lblHoteId.Text = "HoteId"
        Me.lblHoteId.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'imgAlerte
        '
        Me.imgAlerte.Image = CType(resources.GetObject("imgAlerte.Image"), System.Drawing.Image)
        Me.imgAlerte.Location = New System.Drawing.Point(711, 45)
        Me.imgAlerte.Name = "imgAlerte"
        Me.imgAlerte.Size = New System.Drawing.Size(137, 132)
        Me.imgAlerte.TabIndex = 7
        Me.imgAlerte.TabStop = False
        Me.imgAlerte.Visible = False
        '
        'lblLibBorne
        '
        Me.lblLibBorne.BackColor = System.Drawing.Color.Transparent
        Me.lblLibBorne.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLibBorne.Location = New System.Drawing.Point(714, 0)
        Me.lblLibBorne.Name = "lblLibBorne"
        Me.lblLibBorne.Size = New System.Drawing.Size(84, 33)
        Me.lblLibBorne.TabIndex = 2
        Me.lblLibBorne.Text = "Borne"
        '
        'txtMessagePerso
        '
        Me.txtMessagePerso.BackColor = System.Drawing.Color.AliceBlue
        Me.txtMessagePerso.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMessagePerso.Font = New System.Drawing.Font("Verdana", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessagePerso.Location = New System.Drawing.Point(321, 219)
        Me.txtMessagePerso.Name = "txtMessagePerso"
        Me.txtMessagePerso.ReadOnly = True
        Me.txtMessagePerso.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.txtMessagePerso.ShowSelectionMargin = True
        Me.txtMessagePerso.Size = New System.Drawing.Size(267, 81)
        Me.txtMessagePerso.TabIndex = 10
        Me.txtMessagePerso.TabStop = False
        Me.txtMessagePerso.Text = "Message Personnel"
        Me.txtMessagePerso.Visible = False
        '
        'lblInfoL2
        '
        Me.lblInfoL2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblInfoL2.Font = New System.Drawing.Font("Tahoma", 33.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoL2.ForeColor = System.Drawing.Color.Purple
        Me.lblInfoL2.Location = New System.Drawing.Point(3, 110)
        Me.lblInfoL2.Name = "lblInfoL2"
        Me.lblInfoL2.Size = New System.Drawing.Size(700, 111)
        Me.lblInfoL2.TabIndex = 0
        Me.lblInfoL2.Text = "Ligne 2 Ligne 2 Ligne 2 Ligne 2 Ligne 2 Ligne 2 Ligne 2 Ligne 2 Ligne 2 Ligne 2 L" & _
            "igne 2 Ligne 2"
        '
        'TS_PassageHote
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.imgPhoto)
        Me.Controls.Add(Me.lblTitreDivision)
        Me.Controls.Add(Me.txtMessagePerso)
        Me.Controls.Add(Me.imgAlerte)
        Me.Controls.Add(Me.pnlFlash)
        Me.Controls.Add(Me.pnlSeparateur)
        Me.Controls.Add(Me.cmdForcage)
        Me.Controls.Add(Me.lblMessageL2)
        Me.Controls.Add(Me.lblMessageL1)
        Me.Controls.Add(Me.lblInfoL2)
        Me.Controls.Add(Me.lblInfoL1)
        Me.Controls.Add(Me.lblCarte)
        Me.Controls.Add(Me.lblDivision)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.lblQualite)
        Me.Controls.Add(Me.lblMessageL3)
        Me.Controls.Add(Me.lblInfoL3)
        Me.Controls.Add(Me.lblInfoL4)
        Me.Controls.Add(Me.lblInfoL5)
        Me.Controls.Add(Me.lblHoteId)
        Me.Controls.Add(Me.lblLibBorne)
        Me.Controls.Add(Me.lblTitreCarte)
        Me.Controls.Add(Me.lblTitreMode)
        Me.Controls.Add(Me.lblTitreQualite)
        Me.Name = "TS_PassageHote"
        Me.Size = New System.Drawing.Size(1023, 498)
        CType(Me.imgAlerte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLibBorne As System.Windows.Forms.Label
    Friend WithEvents txtMessagePerso As System.Windows.Forms.RichTextBox
    Friend WithEvents lblInfoL2 As System.Windows.Forms.Label

End Class
