<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDiskROLMREInfo
    Inherits VELRELIA.Forms.PopupTS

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
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  Ne la modifiez pas
    'à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.dtDateComp = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.lblTitreFormat = New Infragistics.Win.Misc.UltraLabel
        Me.grpFichier = New System.Windows.Forms.GroupBox
        Me.txtRolmreNumTitre = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreRolmreNumTitre = New System.Windows.Forms.Label
        Me.txtRolmreNumPremiereDette = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreRolmreNumPremiereDette = New System.Windows.Forms.Label
        Me.txtRolmreCodePeriode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtRolmreNumRole = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtRolmreNatureRole = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreRolmreCodePeriode = New System.Windows.Forms.Label
        Me.lblTitreRolmreNumRole = New System.Windows.Forms.Label
        Me.txtRolmreCodeRecette = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreRolmreCodeRecette = New System.Windows.Forms.Label
        Me.lblTitreRolmreNatureRole = New System.Windows.Forms.Label
        Me.txtRolmreCodeCollectivite = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreRolmreCodeCollectivite = New System.Windows.Forms.Label
        Me.txtRolmreImputation = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreRolmreImputation = New System.Windows.Forms.Label
        Me.cboFormat = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.txtRolmreMessage = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreRolmreMessage = New Infragistics.Win.Misc.UltraLabel
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.dtDateComp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFichier.SuspendLayout()
        CType(Me.txtRolmreNumTitre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreNumPremiereDette, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreCodePeriode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreNumRole, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreNatureRole, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreCodeRecette, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreCodeCollectivite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreImputation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtDateComp
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateComp.Appearance = Appearance1
        Me.dtDateComp.Location = New System.Drawing.Point(375, 18)
        Me.dtDateComp.Name = "dtDateComp"
        Me.dtDateComp.Size = New System.Drawing.Size(98, 22)
        Me.dtDateComp.TabIndex = 2
        '
        'UltraLabel2
        '
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance4
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(164, 22)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(204, 15)
        Me.UltraLabel2.TabIndex = 1
        Me.UltraLabel2.Text = "Date de règlement (compensation)"
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(361, 421)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 5
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(254, 416)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 4
        '
        'lblTitreFormat
        '
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblTitreFormat.Appearance = Appearance3
        Me.lblTitreFormat.AutoSize = True
        Me.lblTitreFormat.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreFormat.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreFormat.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreFormat.Location = New System.Drawing.Point(14, 23)
        Me.lblTitreFormat.Name = "lblTitreFormat"
        Me.lblTitreFormat.Size = New System.Drawing.Size(102, 15)
        Me.lblTitreFormat.TabIndex = 0
        Me.lblTitreFormat.Text = "Format du fichier"
        '
        'grpFichier
        '
        Me.grpFichier.Controls.Add(Me.txtRolmreNumTitre)
        Me.grpFichier.Controls.Add(Me.lblTitreRolmreNumTitre)
        Me.grpFichier.Controls.Add(Me.txtRolmreNumPremiereDette)
        Me.grpFichier.Controls.Add(Me.lblTitreRolmreNumPremiereDette)
        Me.grpFichier.Controls.Add(Me.txtRolmreCodePeriode)
        Me.grpFichier.Controls.Add(Me.txtRolmreNumRole)
        Me.grpFichier.Controls.Add(Me.txtRolmreNatureRole)
        Me.grpFichier.Controls.Add(Me.lblTitreRolmreCodePeriode)
        Me.grpFichier.Controls.Add(Me.lblTitreRolmreNumRole)
        Me.grpFichier.Controls.Add(Me.txtRolmreCodeRecette)
        Me.grpFichier.Controls.Add(Me.lblTitreRolmreCodeRecette)
        Me.grpFichier.Controls.Add(Me.lblTitreRolmreNatureRole)
        Me.grpFichier.Controls.Add(Me.txtRolmreCodeCollectivite)
        Me.grpFichier.Controls.Add(Me.lblTitreRolmreCodeCollectivite)
        Me.grpFichier.Controls.Add(Me.txtRolmreImputation)
        Me.grpFichier.Controls.Add(Me.lblTitreRolmreImputation)
        Me.grpFichier.Controls.Add(Me.cboFormat)
        Me.grpFichier.Controls.Add(Me.txtRolmreMessage)
        Me.grpFichier.Controls.Add(Me.lblTitreRolmreMessage)
        Me.grpFichier.Controls.Add(Me.lblTitreFormat)
        Me.grpFichier.Location = New System.Drawing.Point(150, 54)
        Me.grpFichier.Name = "grpFichier"
        Me.grpFichier.Size = New System.Drawing.Size(418, 351)
        Me.grpFichier.TabIndex = 3
        Me.grpFichier.TabStop = False
        Me.grpFichier.Text = "Informations du fichier à générer"
        '
        'txtRolmreNumTitre
        '
        Me.txtRolmreNumTitre.Location = New System.Drawing.Point(131, 158)
        Me.txtRolmreNumTitre.MaxLength = 10
        Me.txtRolmreNumTitre.Name = "txtRolmreNumTitre"
        Me.txtRolmreNumTitre.Size = New System.Drawing.Size(75, 22)
        Me.txtRolmreNumTitre.TabIndex = 11
        '
        'lblTitreRolmreNumTitre
        '
        Me.lblTitreRolmreNumTitre.AutoSize = True
        Me.lblTitreRolmreNumTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreNumTitre.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreNumTitre.Location = New System.Drawing.Point(14, 162)
        Me.lblTitreRolmreNumTitre.Name = "lblTitreRolmreNumTitre"
        Me.lblTitreRolmreNumTitre.Size = New System.Drawing.Size(100, 13)
        Me.lblTitreRolmreNumTitre.TabIndex = 10
        Me.lblTitreRolmreNumTitre.Text = "Numéro de Titre"
        '
        'txtRolmreNumPremiereDette
        '
        Me.txtRolmreNumPremiereDette.Location = New System.Drawing.Point(131, 256)
        Me.txtRolmreNumPremiereDette.MaxLength = 9
        Me.txtRolmreNumPremiereDette.Name = "txtRolmreNumPremiereDette"
        Me.txtRolmreNumPremiereDette.Size = New System.Drawing.Size(75, 22)
        Me.txtRolmreNumPremiereDette.TabIndex = 17
        Me.ToolTip.SetToolTip(Me.txtRolmreNumPremiereDette, "Exemple : 8564")
        '
        'lblTitreRolmreNumPremiereDette
        '
        Me.lblTitreRolmreNumPremiereDette.AutoSize = True
        Me.lblTitreRolmreNumPremiereDette.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreNumPremiereDette.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreNumPremiereDette.Location = New System.Drawing.Point(14, 260)
        Me.lblTitreRolmreNumPremiereDette.Name = "lblTitreRolmreNumPremiereDette"
        Me.lblTitreRolmreNumPremiereDette.Size = New System.Drawing.Size(102, 13)
        Me.lblTitreRolmreNumPremiereDette.TabIndex = 16
        Me.lblTitreRolmreNumPremiereDette.Text = "Premier n° dette"
        Me.ToolTip.SetToolTip(Me.lblTitreRolmreNumPremiereDette, "Numéro de la première dette (facture) de ce rôle." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Les numéros sont ensuite auto-incrém" & _
                "entés au sein du rôle.")
        '
        'txtRolmreCodePeriode
        '
        Me.txtRolmreCodePeriode.Location = New System.Drawing.Point(131, 228)
        Me.txtRolmreCodePeriode.MaxLength = 1
        Me.txtRolmreCodePeriode.Name = "txtRolmreCodePeriode"
        Me.txtRolmreCodePeriode.Size = New System.Drawing.Size(28, 22)
        Me.txtRolmreCodePeriode.TabIndex = 15
        Me.ToolTip.SetToolTip(Me.txtRolmreCodePeriode, "Exemple : 4")
        '
        'txtRolmreNumRole
        '
        Me.txtRolmreNumRole.Location = New System.Drawing.Point(131, 200)
        Me.txtRolmreNumRole.MaxLength = 2
        Me.txtRolmreNumRole.Name = "txtRolmreNumRole"
        Me.txtRolmreNumRole.Size = New System.Drawing.Size(28, 22)
        Me.txtRolmreNumRole.TabIndex = 13
        Me.ToolTip.SetToolTip(Me.txtRolmreNumRole, "Exemple : 03")
        '
        'txtRolmreNatureRole
        '
        Me.txtRolmreNatureRole.Location = New System.Drawing.Point(131, 75)
        Me.txtRolmreNatureRole.MaxLength = 2
        Me.txtRolmreNatureRole.Name = "txtRolmreNatureRole"
        Me.txtRolmreNatureRole.Size = New System.Drawing.Size(28, 22)
        Me.txtRolmreNatureRole.TabIndex = 5
        Me.ToolTip.SetToolTip(Me.txtRolmreNatureRole, "Exemple : 01 ou 10")
        '
        'lblTitreRolmreCodePeriode
        '
        Me.lblTitreRolmreCodePeriode.AutoSize = True
        Me.lblTitreRolmreCodePeriode.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreCodePeriode.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreCodePeriode.Location = New System.Drawing.Point(14, 232)
        Me.lblTitreRolmreCodePeriode.Name = "lblTitreRolmreCodePeriode"
        Me.lblTitreRolmreCodePeriode.Size = New System.Drawing.Size(84, 13)
        Me.lblTitreRolmreCodePeriode.TabIndex = 14
        Me.lblTitreRolmreCodePeriode.Text = "Code période"
        '
        'lblTitreRolmreNumRole
        '
        Me.lblTitreRolmreNumRole.AutoSize = True
        Me.lblTitreRolmreNumRole.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreNumRole.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreNumRole.Location = New System.Drawing.Point(14, 204)
        Me.lblTitreRolmreNumRole.Name = "lblTitreRolmreNumRole"
        Me.lblTitreRolmreNumRole.Size = New System.Drawing.Size(96, 13)
        Me.lblTitreRolmreNumRole.TabIndex = 12
        Me.lblTitreRolmreNumRole.Text = "Numéro du rôle"
        '
        'txtRolmreCodeRecette
        '
        Me.txtRolmreCodeRecette.Location = New System.Drawing.Point(131, 102)
        Me.txtRolmreCodeRecette.MaxLength = 2
        Me.txtRolmreCodeRecette.Name = "txtRolmreCodeRecette"
        Me.txtRolmreCodeRecette.Size = New System.Drawing.Size(28, 22)
        Me.txtRolmreCodeRecette.TabIndex = 7
        Me.ToolTip.SetToolTip(Me.txtRolmreCodeRecette, "Exemple : 01 ou 07")
        '
        'lblTitreRolmreCodeRecette
        '
        Me.lblTitreRolmreCodeRecette.AutoSize = True
        Me.lblTitreRolmreCodeRecette.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreCodeRecette.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreCodeRecette.Location = New System.Drawing.Point(14, 106)
        Me.lblTitreRolmreCodeRecette.Name = "lblTitreRolmreCodeRecette"
        Me.lblTitreRolmreCodeRecette.Size = New System.Drawing.Size(81, 13)
        Me.lblTitreRolmreCodeRecette.TabIndex = 6
        Me.lblTitreRolmreCodeRecette.Text = "Code recette"
        '
        'lblTitreRolmreNatureRole
        '
        Me.lblTitreRolmreNatureRole.AutoSize = True
        Me.lblTitreRolmreNatureRole.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreNatureRole.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreNatureRole.Location = New System.Drawing.Point(14, 79)
        Me.lblTitreRolmreNatureRole.Name = "lblTitreRolmreNatureRole"
        Me.lblTitreRolmreNatureRole.Size = New System.Drawing.Size(89, 13)
        Me.lblTitreRolmreNatureRole.TabIndex = 4
        Me.lblTitreRolmreNatureRole.Text = "Nature du rôle"
        '
        'txtRolmreCodeCollectivite
        '
        Me.txtRolmreCodeCollectivite.Location = New System.Drawing.Point(131, 47)
        Me.txtRolmreCodeCollectivite.MaxLength = 2
        Me.txtRolmreCodeCollectivite.Name = "txtRolmreCodeCollectivite"
        Me.txtRolmreCodeCollectivite.Size = New System.Drawing.Size(28, 22)
        Me.txtRolmreCodeCollectivite.TabIndex = 3
        Me.ToolTip.SetToolTip(Me.txtRolmreCodeCollectivite, "Exemple : 02 ou 37")
        '
        'lblTitreRolmreCodeCollectivite
        '
        Me.lblTitreRolmreCodeCollectivite.AutoSize = True
        Me.lblTitreRolmreCodeCollectivite.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreCodeCollectivite.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreCodeCollectivite.Location = New System.Drawing.Point(14, 51)
        Me.lblTitreRolmreCodeCollectivite.Name = "lblTitreRolmreCodeCollectivite"
        Me.lblTitreRolmreCodeCollectivite.Size = New System.Drawing.Size(101, 13)
        Me.lblTitreRolmreCodeCollectivite.TabIndex = 2
        Me.lblTitreRolmreCodeCollectivite.Text = "Code collectivité"
        '
        'txtRolmreImputation
        '
        Me.txtRolmreImputation.Location = New System.Drawing.Point(131, 130)
        Me.txtRolmreImputation.MaxLength = 23
        Me.txtRolmreImputation.Name = "txtRolmreImputation"
        Me.txtRolmreImputation.Size = New System.Drawing.Size(75, 22)
        Me.txtRolmreImputation.TabIndex = 9
        Me.ToolTip.SetToolTip(Me.txtRolmreImputation, "Exemple : 7067")
        '
        'lblTitreRolmreImputation
        '
        Me.lblTitreRolmreImputation.AutoSize = True
        Me.lblTitreRolmreImputation.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreImputation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreImputation.Location = New System.Drawing.Point(14, 134)
        Me.lblTitreRolmreImputation.Name = "lblTitreRolmreImputation"
        Me.lblTitreRolmreImputation.Size = New System.Drawing.Size(69, 13)
        Me.lblTitreRolmreImputation.TabIndex = 8
        Me.lblTitreRolmreImputation.Text = "Imputation"
        '
        'cboFormat
        '
        EditorButton1.Text = "..."
        EditorButton1.Visible = False
        Me.cboFormat.ButtonsRight.Add(EditorButton1)
        Me.cboFormat.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.cboFormat.Location = New System.Drawing.Point(131, 19)
        Me.cboFormat.MaxLength = 30
        Me.cboFormat.Name = "cboFormat"
        Me.cboFormat.Size = New System.Drawing.Size(173, 22)
        Me.cboFormat.TabIndex = 1
        '
        'txtRolmreMessage
        '
        Me.txtRolmreMessage.Location = New System.Drawing.Point(17, 318)
        Me.txtRolmreMessage.MaxLength = 32
        Me.txtRolmreMessage.Name = "txtRolmreMessage"
        Me.txtRolmreMessage.Size = New System.Drawing.Size(383, 22)
        Me.txtRolmreMessage.TabIndex = 19
        '
        'lblTitreRolmreMessage
        '
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreRolmreMessage.Appearance = Appearance2
        Me.lblTitreRolmreMessage.AutoSize = True
        Me.lblTitreRolmreMessage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreRolmreMessage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreRolmreMessage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRolmreMessage.Location = New System.Drawing.Point(17, 298)
        Me.lblTitreRolmreMessage.Name = "lblTitreRolmreMessage"
        Me.lblTitreRolmreMessage.Size = New System.Drawing.Size(323, 15)
        Me.lblTitreRolmreMessage.TabIndex = 18
        Me.lblTitreRolmreMessage.Text = "Libellé explicatif de la facture (à l'attention du débiteur)"
        '
        'frmDiskROLMREInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 461)
        Me.Controls.Add(Me.grpFichier)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.dtDateComp)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Name = "frmDiskROLMREInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Création du fichier ROLMRE pour le trésor"
        Me.Titre = "Informations ROLMRE"
        Me.Controls.SetChildIndex(Me.UltraLabel2, 0)
        Me.Controls.SetChildIndex(Me.dtDateComp, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.grpFichier, 0)
        CType(Me.dtDateComp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFichier.ResumeLayout(False)
        Me.grpFichier.PerformLayout()
        CType(Me.txtRolmreNumTitre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreNumPremiereDette, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreCodePeriode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreNumRole, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreNatureRole, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreCodeRecette, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreCodeCollectivite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreImputation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreMessage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtDateComp As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents lblTitreFormat As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpFichier As System.Windows.Forms.GroupBox
    Friend WithEvents txtRolmreMessage As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreMessage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboFormat As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtRolmreCodeRecette As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreCodeRecette As System.Windows.Forms.Label
    Friend WithEvents lblTitreRolmreNatureRole As System.Windows.Forms.Label
    Friend WithEvents txtRolmreCodeCollectivite As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreCodeCollectivite As System.Windows.Forms.Label
    Friend WithEvents txtRolmreImputation As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreImputation As System.Windows.Forms.Label
    Friend WithEvents lblTitreRolmreCodePeriode As System.Windows.Forms.Label
    Friend WithEvents lblTitreRolmreNumRole As System.Windows.Forms.Label
    Friend WithEvents txtRolmreCodePeriode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtRolmreNumRole As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtRolmreNatureRole As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents txtRolmreNumPremiereDette As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreNumPremiereDette As System.Windows.Forms.Label
    Friend WithEvents txtRolmreNumTitre As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreNumTitre As System.Windows.Forms.Label
End Class
