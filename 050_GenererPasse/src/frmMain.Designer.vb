<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Exécute l'opération de changement de mot de passe pour la sélection de personne.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Imprime un courrier avec le mot de passe généré.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueList3 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Personnalisation du pied de page de la lettre.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Laisser cette option décochée pour attribuer un mot de passe uniquement à ceux qu" & _
                "i n'en n'ont pas." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sinon, cocher la case pour réaffecter un mot de passe.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("N'affiche pas les personnes qui ont changées leur mot de passe sur le site de pai" & _
                "ement", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer()
        Me.cmdExecuter = New VELRELIA.ControlsLook.TS_BoutonExecuter()
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter()
        Me.filterHote = New VELRELIA.ControlsActif.TS_Filtrer()
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.panTypeEdition = New System.Windows.Forms.Panel()
        Me.optCourrier = New System.Windows.Forms.RadioButton()
        Me.optListe = New System.Windows.Forms.RadioButton()
        Me.triGenererPasse = New VELRELIA.ControlsLook.TS_ComboTri()
        Me.cmdEditerRTF = New VELRELIA.ControlsLook.TS_BoutonEditer()
        Me.chkEcraserPwd = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.toolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.chkOptEmail = New System.Windows.Forms.CheckBox()
        Me.optEspaceNum = New System.Windows.Forms.RadioButton()
        Me.optKiosk = New System.Windows.Forms.RadioButton()
        Me.lblTitreForm = New System.Windows.Forms.Label()
        Me.chkExclureMotPassePrive = New System.Windows.Forms.CheckBox()
        Me.GroupBox2.SuspendLayout()
        Me.panTypeEdition.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.Location = New System.Drawing.Point(353, 515)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(85, 34)
        Me.cmdFermer.TabIndex = 3
        '
        'cmdExecuter
        '
        Me.cmdExecuter.BackColor = System.Drawing.Color.Transparent
        Me.cmdExecuter.Location = New System.Drawing.Point(18, 70)
        Me.cmdExecuter.Name = "cmdExecuter"
        Me.cmdExecuter.Size = New System.Drawing.Size(77, 34)
        Me.cmdExecuter.TabIndex = 4
        UltraToolTipInfo1.ToolTipText = "Exécute l'opération de changement de mot de passe pour la sélection de personne."
        Me.toolTip.SetUltraToolTip(Me.cmdExecuter, UltraToolTipInfo1)
        '
        'cboImprimante
        '
        Me.cboImprimante.BackColor = System.Drawing.Color.Transparent
        Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimante.Location = New System.Drawing.Point(19, 82)
        Me.cboImprimante.Name = "cboImprimante"
        Me.cboImprimante.PrinterName = ""
        Me.cboImprimante.PrinterSelectedIsDefault = False
        Me.cboImprimante.Size = New System.Drawing.Size(267, 27)
        Me.cboImprimante.TabIndex = 5
        '
        'filterHote
        '
        Me.filterHote.Appli = CType(0, VELRELIA.Global.Appli)
        Me.filterHote.Checked = False
        Me.filterHote.DateDebut = New Date(CType(0, Long))
        Me.filterHote.DateFin = New Date(CType(0, Long))
        Me.filterHote.Detail = True
        Me.filterHote.Etab_Id = 0
        Me.filterHote.FicheBloque = False
        Me.filterHote.FicheCache = False
        Me.filterHote.FicheSupprime = False
        Me.filterHote.Fichier = ""
        Me.filterHote.FiltreBorne = False
        Me.filterHote.FiltreFicheBloque = False
        Me.filterHote.FiltreFicheCache = False
        Me.filterHote.FiltreFicheSupprime = False
        Me.filterHote.FiltreHistorique = False
        Me.filterHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filterHote.Location = New System.Drawing.Point(19, 24)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(140, 28)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Horizontal
        Me.filterHote.TabIndex = 6
        Me.filterHote.WhereValue = ""
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(309, 74)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(77, 35)
        Me.cmdImprimer.TabIndex = 8
        UltraToolTipInfo2.ToolTipText = "Imprime un courrier avec le mot de passe généré."
        Me.toolTip.SetUltraToolTip(Me.cmdImprimer, UltraToolTipInfo2)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.panTypeEdition)
        Me.GroupBox2.Controls.Add(Me.triGenererPasse)
        Me.GroupBox2.Controls.Add(Me.cmdEditerRTF)
        Me.GroupBox2.Controls.Add(Me.cboImprimante)
        Me.GroupBox2.Controls.Add(Me.cmdImprimer)
        Me.GroupBox2.Location = New System.Drawing.Point(162, 326)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(476, 162)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Edition"
        '
        'panTypeEdition
        '
        Me.panTypeEdition.Controls.Add(Me.optCourrier)
        Me.panTypeEdition.Controls.Add(Me.optListe)
        Me.panTypeEdition.Location = New System.Drawing.Point(17, 20)
        Me.panTypeEdition.Name = "panTypeEdition"
        Me.panTypeEdition.Size = New System.Drawing.Size(281, 54)
        Me.panTypeEdition.TabIndex = 7
        '
        'optCourrier
        '
        Me.optCourrier.AutoSize = True
        Me.optCourrier.Checked = True
        Me.optCourrier.Location = New System.Drawing.Point(3, 3)
        Me.optCourrier.Name = "optCourrier"
        Me.optCourrier.Size = New System.Drawing.Size(131, 17)
        Me.optCourrier.TabIndex = 1
        Me.optCourrier.TabStop = True
        Me.optCourrier.Text = "Courriers envoyés"
        Me.optCourrier.UseVisualStyleBackColor = True
        '
        'optListe
        '
        Me.optListe.AutoSize = True
        Me.optListe.Location = New System.Drawing.Point(3, 26)
        Me.optListe.Name = "optListe"
        Me.optListe.Size = New System.Drawing.Size(162, 17)
        Me.optListe.TabIndex = 1
        Me.optListe.Text = "Liste des mots de passe"
        Me.optListe.UseVisualStyleBackColor = True
        '
        'triGenererPasse
        '
        Me.triGenererPasse.BackColor = System.Drawing.SystemColors.Control
        Me.triGenererPasse.DataValue = Nothing
        Me.triGenererPasse.DisplayText = ""
        Me.triGenererPasse.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triGenererPasse.Location = New System.Drawing.Point(19, 123)
        Me.triGenererPasse.Name = "triGenererPasse"
        Me.triGenererPasse.Ordre = VELRELIA.Global.OrdreTri.Croissant
        Me.triGenererPasse.Size = New System.Drawing.Size(267, 24)
        Me.triGenererPasse.TabIndex = 23
        Me.triGenererPasse.ValueList = ValueList3
        '
        'cmdEditerRTF
        '
        Me.cmdEditerRTF.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTF.Location = New System.Drawing.Point(309, 115)
        Me.cmdEditerRTF.Name = "cmdEditerRTF"
        Me.cmdEditerRTF.SetText = "Editer le pied de page"
        Me.cmdEditerRTF.Size = New System.Drawing.Size(140, 37)
        Me.cmdEditerRTF.TabIndex = 7
        UltraToolTipInfo5.ToolTipText = "Personnalisation du pied de page de la lettre."
        Me.toolTip.SetUltraToolTip(Me.cmdEditerRTF, UltraToolTipInfo5)
        '
        'chkEcraserPwd
        '
        Me.chkEcraserPwd.Location = New System.Drawing.Point(18, 27)
        Me.chkEcraserPwd.Name = "chkEcraserPwd"
        Me.chkEcraserPwd.Size = New System.Drawing.Size(250, 16)
        Me.chkEcraserPwd.TabIndex = 15
        Me.chkEcraserPwd.Text = "Ecraser les mots de passe déjà attribué"
        UltraToolTipInfo3.ToolTipText = "Laisser cette option décochée pour attribuer un mot de passe uniquement à ceux qu" & _
    "i n'en n'ont pas." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sinon, cocher la case pour réaffecter un mot de passe."
        Me.toolTip.SetUltraToolTip(Me.chkEcraserPwd, UltraToolTipInfo3)
        '
        'toolTip
        '
        Me.toolTip.ContainingControl = Me
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.filterHote)
        Me.GroupBox1.Location = New System.Drawing.Point(162, 198)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(173, 113)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sélection"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdExecuter)
        Me.GroupBox3.Controls.Add(Me.lblInfo)
        Me.GroupBox3.Controls.Add(Me.chkEcraserPwd)
        Me.GroupBox3.Location = New System.Drawing.Point(349, 199)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(289, 112)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Générer les mots de passe"
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(11, 17)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(256, 53)
        Me.lblInfo.TabIndex = 17
        Me.lblInfo.Text = "Les identifiants / mot de passe seront attribués uniquement aux personnes qui poss" & _
    "èdent une adresse E-mail de responsable."
        Me.lblInfo.Visible = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.chkExclureMotPassePrive)
        Me.GroupBox7.Controls.Add(Me.chkOptEmail)
        Me.GroupBox7.Controls.Add(Me.optEspaceNum)
        Me.GroupBox7.Controls.Add(Me.optKiosk)
        Me.GroupBox7.Location = New System.Drawing.Point(162, 52)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(476, 124)
        Me.GroupBox7.TabIndex = 14
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Options"
        '
        'chkOptEmail
        '
        Me.chkOptEmail.Checked = True
        Me.chkOptEmail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOptEmail.Enabled = False
        Me.chkOptEmail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOptEmail.Location = New System.Drawing.Point(41, 75)
        Me.chkOptEmail.Name = "chkOptEmail"
        Me.chkOptEmail.Size = New System.Drawing.Size(429, 20)
        Me.chkOptEmail.TabIndex = 193
        Me.chkOptEmail.Text = "Traiter uniquement les hôtes dont l'envoi d'E-mail n'a pas été effectué"
        Me.chkOptEmail.UseVisualStyleBackColor = True
        '
        'optEspaceNum
        '
        Me.optEspaceNum.AutoSize = True
        Me.optEspaceNum.Location = New System.Drawing.Point(22, 49)
        Me.optEspaceNum.Name = "optEspaceNum"
        Me.optEspaceNum.Size = New System.Drawing.Size(130, 17)
        Me.optEspaceNum.TabIndex = 0
        Me.optEspaceNum.Text = "Espace numérique"
        Me.optEspaceNum.UseVisualStyleBackColor = True
        '
        'optKiosk
        '
        Me.optKiosk.AutoSize = True
        Me.optKiosk.Checked = True
        Me.optKiosk.Location = New System.Drawing.Point(22, 24)
        Me.optKiosk.Name = "optKiosk"
        Me.optKiosk.Size = New System.Drawing.Size(56, 17)
        Me.optKiosk.TabIndex = 0
        Me.optKiosk.TabStop = True
        Me.optKiosk.Text = "Kiosk"
        Me.optKiosk.UseVisualStyleBackColor = True
        '
        'lblTitreForm
        '
        Me.lblTitreForm.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreForm.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreForm.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreForm.Location = New System.Drawing.Point(158, 16)
        Me.lblTitreForm.Name = "lblTitreForm"
        Me.lblTitreForm.Size = New System.Drawing.Size(468, 24)
        Me.lblTitreForm.TabIndex = 16
        Me.lblTitreForm.Text = "Kiosk"
        '
        'chkExclureMotPassePrive
        '
        Me.chkExclureMotPassePrive.Checked = True
        Me.chkExclureMotPassePrive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExclureMotPassePrive.Enabled = False
        Me.chkExclureMotPassePrive.Location = New System.Drawing.Point(41, 95)
        Me.chkExclureMotPassePrive.Name = "chkExclureMotPassePrive"
        Me.chkExclureMotPassePrive.Size = New System.Drawing.Size(273, 18)
        Me.chkExclureMotPassePrive.TabIndex = 194
        Me.chkExclureMotPassePrive.Text = "Exclure les 'Mots de passe privés'"
        UltraToolTipInfo4.ToolTipText = "N'affiche pas les personnes qui ont changées leur mot de passe sur le site de pai" & _
    "ement"
        Me.toolTip.SetUltraToolTip(Me.chkExclureMotPassePrive, UltraToolTipInfo4)
        Me.chkExclureMotPassePrive.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(661, 560)
        Me.Controls.Add(Me.lblTitreForm)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.Name = "frmMain"
        Me.ShowIcon = True
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Génération de mot de passe"
        Me.Titre = "Mots de passe"
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.Controls.SetChildIndex(Me.GroupBox7, 0)
        Me.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.lblTitreForm, 0)
        Me.GroupBox2.ResumeLayout(False)
        Me.panTypeEdition.ResumeLayout(False)
        Me.panTypeEdition.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents cmdExecuter As VELRELIA.ControlsLook.TS_BoutonExecuter
    Friend WithEvents cboImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkEcraserPwd As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents toolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdEditerRTF As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents triGenererPasse As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents optEspaceNum As System.Windows.Forms.RadioButton
    Friend WithEvents optKiosk As System.Windows.Forms.RadioButton
    Friend WithEvents lblTitreForm As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents panTypeEdition As System.Windows.Forms.Panel
    Friend WithEvents optCourrier As System.Windows.Forms.RadioButton
    Friend WithEvents optListe As System.Windows.Forms.RadioButton
    Friend WithEvents chkOptEmail As System.Windows.Forms.CheckBox
    Friend WithEvents chkExclureMotPassePrive As System.Windows.Forms.CheckBox

End Class
