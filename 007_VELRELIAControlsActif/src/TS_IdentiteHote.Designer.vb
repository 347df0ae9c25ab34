Partial Class TS_IdentiteHote
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtElepre As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreHote As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreElePre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreDivisionLib As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreRegimeLib As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreMode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCarte As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreEtabNom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDivisionLib As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtCarte As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtEtabNom As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmdRecherche As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtRegimeLib As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtMode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cboHote As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grpHote As Infragistics.Win.Misc.UltraGroupBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_IdentiteHote))
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.txtDivisionLib = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtElepre = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreHote = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreElePre = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreDivisionLib = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreRegimeLib = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreMode = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreCarte = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreEtabNom = New Infragistics.Win.Misc.UltraLabel
        Me.txtCarte = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEtabNom = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cmdRecherche = New Infragistics.Win.Misc.UltraButton
        Me.txtRegimeLib = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtMode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cboHote = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.grpHote = New Infragistics.Win.Misc.UltraGroupBox
        CType(Me.txtDivisionLib, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtElepre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEtabNom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRegimeLib, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpHote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHote.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtDivisionLib
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtDivisionLib.Appearance = Appearance1
        Me.txtDivisionLib.Enabled = False
        Me.txtDivisionLib.Location = New System.Drawing.Point(75, 108)
        Me.txtDivisionLib.Name = "txtDivisionLib"
        Me.txtDivisionLib.Size = New System.Drawing.Size(172, 22)
        Me.txtDivisionLib.TabIndex = 4
        '
        'txtElepre
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtElepre.Appearance = Appearance2
        Me.txtElepre.Enabled = False
        Me.txtElepre.Location = New System.Drawing.Point(75, 50)
        Me.txtElepre.Name = "txtElepre"
        Me.txtElepre.Size = New System.Drawing.Size(172, 22)
        Me.txtElepre.TabIndex = 2
        '
        'lblTitreHote
        '
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.ForeColorDisabled = System.Drawing.Color.Black
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblTitreHote.Appearance = Appearance3
        Me.lblTitreHote.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreHote.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHote.Location = New System.Drawing.Point(14, 31)
        Me.lblTitreHote.Name = "lblTitreHote"
        Me.lblTitreHote.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreHote.TabIndex = 0
        Me.lblTitreHote.Text = "Nom"
        '
        'lblTitreElePre
        '
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblTitreElePre.Appearance = Appearance4
        Me.lblTitreElePre.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreElePre.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreElePre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreElePre.Location = New System.Drawing.Point(14, 53)
        Me.lblTitreElePre.Name = "lblTitreElePre"
        Me.lblTitreElePre.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreElePre.TabIndex = 0
        Me.lblTitreElePre.Text = "Prénom"
        '
        'lblTitreDivisionLib
        '
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreDivisionLib.Appearance = Appearance5
        Me.lblTitreDivisionLib.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDivisionLib.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDivisionLib.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDivisionLib.Location = New System.Drawing.Point(14, 111)
        Me.lblTitreDivisionLib.Name = "lblTitreDivisionLib"
        Me.lblTitreDivisionLib.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreDivisionLib.TabIndex = 0
        Me.lblTitreDivisionLib.Text = "Division"
        '
        'lblTitreRegimeLib
        '
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblTitreRegimeLib.Appearance = Appearance6
        Me.lblTitreRegimeLib.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreRegimeLib.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreRegimeLib.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRegimeLib.Location = New System.Drawing.Point(14, 132)
        Me.lblTitreRegimeLib.Name = "lblTitreRegimeLib"
        Me.lblTitreRegimeLib.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreRegimeLib.TabIndex = 0
        Me.lblTitreRegimeLib.Text = "Qualité"
        '
        'lblTitreMode
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreMode.Appearance = Appearance7
        Me.lblTitreMode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMode.Location = New System.Drawing.Point(14, 153)
        Me.lblTitreMode.Name = "lblTitreMode"
        Me.lblTitreMode.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreMode.TabIndex = 0
        Me.lblTitreMode.Text = "Mode"
        '
        'lblTitreCarte
        '
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.Color.Black
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblTitreCarte.Appearance = Appearance8
        Me.lblTitreCarte.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCarte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreCarte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCarte.Location = New System.Drawing.Point(14, 173)
        Me.lblTitreCarte.Name = "lblTitreCarte"
        Me.lblTitreCarte.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreCarte.TabIndex = 0
        Me.lblTitreCarte.Text = "Carte"
        '
        'lblTitreEtabNom
        '
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblTitreEtabNom.Appearance = Appearance9
        Me.lblTitreEtabNom.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEtabNom.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreEtabNom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEtabNom.Location = New System.Drawing.Point(14, 90)
        Me.lblTitreEtabNom.Name = "lblTitreEtabNom"
        Me.lblTitreEtabNom.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreEtabNom.TabIndex = 0
        Me.lblTitreEtabNom.Text = "Etab."
        '
        'txtCarte
        '
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance10.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance10.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtCarte.Appearance = Appearance10
        Me.txtCarte.Enabled = False
        Me.txtCarte.Location = New System.Drawing.Point(75, 171)
        Me.txtCarte.Name = "txtCarte"
        Me.txtCarte.Size = New System.Drawing.Size(172, 22)
        Me.txtCarte.TabIndex = 7
        '
        'txtEtabNom
        '
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance11.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtEtabNom.Appearance = Appearance11
        Me.txtEtabNom.Enabled = False
        Me.txtEtabNom.Location = New System.Drawing.Point(75, 87)
        Me.txtEtabNom.Name = "txtEtabNom"
        Me.txtEtabNom.Size = New System.Drawing.Size(172, 22)
        Me.txtEtabNom.TabIndex = 3
        '
        'cmdRecherche
        '
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        Me.cmdRecherche.Appearance = Appearance12
        Me.cmdRecherche.BackColorInternal = System.Drawing.SystemColors.Control
        Me.cmdRecherche.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRecherche.Location = New System.Drawing.Point(94, 206)
        Me.cmdRecherche.Name = "cmdRecherche"
        Me.cmdRecherche.Size = New System.Drawing.Size(83, 28)
        Me.cmdRecherche.TabIndex = 8
        Me.cmdRecherche.Text = "&Recherche"
        '
        'txtRegimeLib
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance13.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtRegimeLib.Appearance = Appearance13
        Me.txtRegimeLib.Enabled = False
        Me.txtRegimeLib.Location = New System.Drawing.Point(75, 129)
        Me.txtRegimeLib.Name = "txtRegimeLib"
        Me.txtRegimeLib.Size = New System.Drawing.Size(172, 22)
        Me.txtRegimeLib.TabIndex = 5
        '
        'txtMode
        '
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance14.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance14.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMode.Appearance = Appearance14
        Me.txtMode.Enabled = False
        Me.txtMode.Location = New System.Drawing.Point(75, 150)
        Me.txtMode.Name = "txtMode"
        Me.txtMode.Size = New System.Drawing.Size(172, 22)
        Me.txtMode.TabIndex = 6
        '
        'cboHote
        '
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance15.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance15.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboHote.Appearance = Appearance15
        Me.cboHote.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboHote.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHote.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.cboHote.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboHote.Location = New System.Drawing.Point(75, 28)
        Me.cboHote.Name = "cboHote"
        Me.cboHote.Size = New System.Drawing.Size(172, 23)
        Me.cboHote.TabIndex = 1
        '
        'grpHote
        '
        Me.grpHote.Controls.Add(Me.lblTitreEtabNom)
        Me.grpHote.Controls.Add(Me.txtDivisionLib)
        Me.grpHote.Controls.Add(Me.cboHote)
        Me.grpHote.Controls.Add(Me.txtElepre)
        Me.grpHote.Controls.Add(Me.txtMode)
        Me.grpHote.Controls.Add(Me.lblTitreHote)
        Me.grpHote.Controls.Add(Me.txtRegimeLib)
        Me.grpHote.Controls.Add(Me.lblTitreElePre)
        Me.grpHote.Controls.Add(Me.cmdRecherche)
        Me.grpHote.Controls.Add(Me.lblTitreDivisionLib)
        Me.grpHote.Controls.Add(Me.txtEtabNom)
        Me.grpHote.Controls.Add(Me.lblTitreRegimeLib)
        Me.grpHote.Controls.Add(Me.txtCarte)
        Me.grpHote.Controls.Add(Me.lblTitreMode)
        Me.grpHote.Controls.Add(Me.lblTitreCarte)
        Me.grpHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpHote.Location = New System.Drawing.Point(0, 0)
        Me.grpHote.Name = "grpHote"
        Me.grpHote.Size = New System.Drawing.Size(270, 240)
        Me.grpHote.TabIndex = 1
        Me.grpHote.Text = "Hôte"
        Me.grpHote.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'TS_IdentiteHote
        '
        Me.Controls.Add(Me.grpHote)
        Me.Name = "TS_IdentiteHote"
        Me.Size = New System.Drawing.Size(270, 240)
        CType(Me.txtDivisionLib, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtElepre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEtabNom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRegimeLib, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpHote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHote.ResumeLayout(False)
        Me.grpHote.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
