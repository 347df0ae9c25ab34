<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBiometrieEnroller
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBiometrieEnroller))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdFermer = New Infragistics.Win.Misc.UltraButton
        Me.lblPatienter = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.imgGif = New System.Windows.Forms.PictureBox
        Me.pnlPatienter = New System.Windows.Forms.Panel
        Me.pnlActions = New System.Windows.Forms.Panel
        Me.grpGabarit = New System.Windows.Forms.GroupBox
        Me.pnlMainInconnue = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmdGabaritAppliquerSeuil = New Infragistics.Win.Misc.UltraButton
        Me.txtGabaritLecteurBorne = New System.Windows.Forms.TextBox
        Me.txtGabaritDateHeureSvg = New System.Windows.Forms.TextBox
        Me.numGabaritSeuilRejet = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.IdentiteHote = New VELRELIA.ControlsActif.TS_IdentiteHote
        Me.lblResultat = New System.Windows.Forms.Label
        Me.imgPhoto = New System.Windows.Forms.PictureBox
        Me.cmdEnrollerMain = New Infragistics.Win.Misc.UltraButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboLecteur = New System.Windows.Forms.ComboBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.imgGif, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPatienter.SuspendLayout()
        Me.pnlActions.SuspendLayout()
        Me.grpGabarit.SuspendLayout()
        Me.pnlMainInconnue.SuspendLayout()
        CType(Me.numGabaritSeuilRejet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.cmdFermer.Appearance = Appearance1
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.ImageSize = New System.Drawing.Size(23, 23)
        Me.cmdFermer.Location = New System.Drawing.Point(595, 12)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(110, 40)
        Me.cmdFermer.TabIndex = 4
        Me.cmdFermer.Text = "&Fermer"
        '
        'lblPatienter
        '
        Me.lblPatienter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPatienter.ForeColor = System.Drawing.Color.Black
        Me.lblPatienter.Location = New System.Drawing.Point(53, 10)
        Me.lblPatienter.Name = "lblPatienter"
        Me.lblPatienter.Size = New System.Drawing.Size(412, 130)
        Me.lblPatienter.TabIndex = 0
        Me.lblPatienter.Text = "Message expliquant ce qu'il se passe." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Veuillez patienter ..."
        Me.lblPatienter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(15, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(690, 43)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Cet écran vous permet d'enrôler les mains les unes après les autres sur le lecteur" & _
            " de votre choix."
        '
        'UltraLabel1
        '
        Appearance2.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance2
        Me.UltraLabel1.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(22, 12)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(341, 42)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Enrôlement de mains"
        '
        'imgGif
        '
        Me.imgGif.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.imgGif.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgGif.Image = CType(resources.GetObject("imgGif.Image"), System.Drawing.Image)
        Me.imgGif.Location = New System.Drawing.Point(15, 58)
        Me.imgGif.Name = "imgGif"
        Me.imgGif.Size = New System.Drawing.Size(34, 35)
        Me.imgGif.TabIndex = 107
        Me.imgGif.TabStop = False
        '
        'pnlPatienter
        '
        Me.pnlPatienter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlPatienter.BackColor = System.Drawing.Color.White
        Me.pnlPatienter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPatienter.Controls.Add(Me.lblPatienter)
        Me.pnlPatienter.Controls.Add(Me.imgGif)
        Me.pnlPatienter.Location = New System.Drawing.Point(122, 184)
        Me.pnlPatienter.Name = "pnlPatienter"
        Me.pnlPatienter.Size = New System.Drawing.Size(476, 152)
        Me.pnlPatienter.TabIndex = 0
        Me.pnlPatienter.Visible = False
        '
        'pnlActions
        '
        Me.pnlActions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlActions.Controls.Add(Me.grpGabarit)
        Me.pnlActions.Controls.Add(Me.Label3)
        Me.pnlActions.Controls.Add(Me.IdentiteHote)
        Me.pnlActions.Controls.Add(Me.lblResultat)
        Me.pnlActions.Controls.Add(Me.imgPhoto)
        Me.pnlActions.Controls.Add(Me.cmdEnrollerMain)
        Me.pnlActions.Controls.Add(Me.Label2)
        Me.pnlActions.Controls.Add(Me.cboLecteur)
        Me.pnlActions.Location = New System.Drawing.Point(12, 118)
        Me.pnlActions.Name = "pnlActions"
        Me.pnlActions.Size = New System.Drawing.Size(693, 397)
        Me.pnlActions.TabIndex = 3
        '
        'grpGabarit
        '
        Me.grpGabarit.Controls.Add(Me.pnlMainInconnue)
        Me.grpGabarit.Controls.Add(Me.cmdGabaritAppliquerSeuil)
        Me.grpGabarit.Controls.Add(Me.txtGabaritLecteurBorne)
        Me.grpGabarit.Controls.Add(Me.txtGabaritDateHeureSvg)
        Me.grpGabarit.Controls.Add(Me.numGabaritSeuilRejet)
        Me.grpGabarit.Controls.Add(Me.Label7)
        Me.grpGabarit.Controls.Add(Me.Label6)
        Me.grpGabarit.Controls.Add(Me.Label5)
        Me.grpGabarit.Controls.Add(Me.Label4)
        Me.grpGabarit.Location = New System.Drawing.Point(464, 51)
        Me.grpGabarit.Name = "grpGabarit"
        Me.grpGabarit.Size = New System.Drawing.Size(226, 237)
        Me.grpGabarit.TabIndex = 9
        Me.grpGabarit.TabStop = False
        Me.grpGabarit.Text = "Informations de cette main"
        '
        'pnlMainInconnue
        '
        Me.pnlMainInconnue.Controls.Add(Me.Label8)
        Me.pnlMainInconnue.Location = New System.Drawing.Point(4, 22)
        Me.pnlMainInconnue.Name = "pnlMainInconnue"
        Me.pnlMainInconnue.Size = New System.Drawing.Size(216, 209)
        Me.pnlMainInconnue.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(25, 64)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 80)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Aucune information" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sur cette main dans" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "la ba" & _
            "se de données"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdGabaritAppliquerSeuil
        '
        Me.cmdGabaritAppliquerSeuil.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Appearance3.FontData.Name = "default"
        Me.cmdGabaritAppliquerSeuil.Appearance = Appearance3
        Me.cmdGabaritAppliquerSeuil.Enabled = False
        Me.cmdGabaritAppliquerSeuil.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.cmdGabaritAppliquerSeuil.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdGabaritAppliquerSeuil.Location = New System.Drawing.Point(36, 194)
        Me.cmdGabaritAppliquerSeuil.Name = "cmdGabaritAppliquerSeuil"
        Me.cmdGabaritAppliquerSeuil.Size = New System.Drawing.Size(155, 29)
        Me.cmdGabaritAppliquerSeuil.TabIndex = 10
        Me.cmdGabaritAppliquerSeuil.Text = "&Appliquer ce seuil"
        '
        'txtGabaritLecteurBorne
        '
        Me.txtGabaritLecteurBorne.Location = New System.Drawing.Point(9, 99)
        Me.txtGabaritLecteurBorne.Name = "txtGabaritLecteurBorne"
        Me.txtGabaritLecteurBorne.ReadOnly = True
        Me.txtGabaritLecteurBorne.Size = New System.Drawing.Size(208, 23)
        Me.txtGabaritLecteurBorne.TabIndex = 6
        Me.txtGabaritLecteurBorne.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtGabaritDateHeureSvg
        '
        Me.txtGabaritDateHeureSvg.Location = New System.Drawing.Point(9, 44)
        Me.txtGabaritDateHeureSvg.Name = "txtGabaritDateHeureSvg"
        Me.txtGabaritDateHeureSvg.ReadOnly = True
        Me.txtGabaritDateHeureSvg.Size = New System.Drawing.Size(208, 23)
        Me.txtGabaritDateHeureSvg.TabIndex = 5
        Me.txtGabaritDateHeureSvg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'numGabaritSeuilRejet
        '
        Me.numGabaritSeuilRejet.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numGabaritSeuilRejet.Location = New System.Drawing.Point(24, 156)
        Me.numGabaritSeuilRejet.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.numGabaritSeuilRejet.Name = "numGabaritSeuilRejet"
        Me.numGabaritSeuilRejet.Size = New System.Drawing.Size(63, 23)
        Me.numGabaritSeuilRejet.TabIndex = 4
        Me.numGabaritSeuilRejet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(93, 152)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 31)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "(0 = pas de seuil individuel)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 132)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(172, 16)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Seuil de rejet individuel :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(133, 16)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Issue de la borne :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Modifiée le :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Choix de l'hôte à enrôler"
        '
        'IdentiteHote
        '
        Me.IdentiteHote.Hote_Id = -1
        Me.IdentiteHote.Location = New System.Drawing.Point(188, 48)
        Me.IdentiteHote.Name = "IdentiteHote"
        Me.IdentiteHote.Size = New System.Drawing.Size(270, 240)
        Me.IdentiteHote.TabIndex = 1
        Me.IdentiteHote.Titre = "Hôte"
        '
        'lblResultat
        '
        Me.lblResultat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblResultat.ForeColor = System.Drawing.Color.Green
        Me.lblResultat.Location = New System.Drawing.Point(29, 356)
        Me.lblResultat.Name = "lblResultat"
        Me.lblResultat.Size = New System.Drawing.Size(587, 36)
        Me.lblResultat.TabIndex = 3
        Me.lblResultat.Text = "RESULTAT"
        Me.lblResultat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblResultat.Visible = False
        '
        'imgPhoto
        '
        Me.imgPhoto.Location = New System.Drawing.Point(16, 89)
        Me.imgPhoto.Name = "imgPhoto"
        Me.imgPhoto.Size = New System.Drawing.Size(157, 173)
        Me.imgPhoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgPhoto.TabIndex = 7
        Me.imgPhoto.TabStop = False
        '
        'cmdEnrollerMain
        '
        Me.cmdEnrollerMain.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Appearance4.FontData.Name = "default"
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.cmdEnrollerMain.Appearance = Appearance4
        Me.cmdEnrollerMain.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEnrollerMain.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdEnrollerMain.Location = New System.Drawing.Point(206, 303)
        Me.cmdEnrollerMain.Name = "cmdEnrollerMain"
        Me.cmdEnrollerMain.Size = New System.Drawing.Size(232, 47)
        Me.cmdEnrollerMain.TabIndex = 2
        Me.cmdEnrollerMain.Text = "&Enrôler cette main"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(176, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Lecteur sur lequel enrôler"
        '
        'cboLecteur
        '
        Me.cboLecteur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLecteur.FormattingEnabled = True
        Me.cboLecteur.Location = New System.Drawing.Point(188, 6)
        Me.cboLecteur.Name = "cboLecteur"
        Me.cboLecteur.Size = New System.Drawing.Size(270, 24)
        Me.cboLecteur.TabIndex = 4
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 15000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'frmBiometrieEnroller
        '
        Me.AcceptButton = Me.cmdEnrollerMain
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.SeaShell
        Me.CancelButton = Me.cmdFermer
        Me.ClientSize = New System.Drawing.Size(720, 520)
        Me.Controls.Add(Me.pnlPatienter)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlActions)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.cmdFermer)
        Me.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBiometrieEnroller"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ecran de gestion des enrôlements de mains sur les lecteurs de biométrie"
        CType(Me.imgGif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPatienter.ResumeLayout(False)
        Me.pnlActions.ResumeLayout(False)
        Me.pnlActions.PerformLayout()
        Me.grpGabarit.ResumeLayout(False)
        Me.grpGabarit.PerformLayout()
        Me.pnlMainInconnue.ResumeLayout(False)
        Me.pnlMainInconnue.PerformLayout()
        CType(Me.numGabaritSeuilRejet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdFermer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblPatienter As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgGif As System.Windows.Forms.PictureBox
    Friend WithEvents pnlPatienter As System.Windows.Forms.Panel
    Friend WithEvents pnlActions As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdEnrollerMain As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboLecteur As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblResultat As System.Windows.Forms.Label
    Friend WithEvents imgPhoto As System.Windows.Forms.PictureBox
    Friend WithEvents IdentiteHote As TS_IdentiteHote
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grpGabarit As System.Windows.Forms.GroupBox
    Friend WithEvents numGabaritSeuilRejet As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtGabaritLecteurBorne As System.Windows.Forms.TextBox
    Friend WithEvents txtGabaritDateHeureSvg As System.Windows.Forms.TextBox
    Friend WithEvents cmdGabaritAppliquerSeuil As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pnlMainInconnue As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
