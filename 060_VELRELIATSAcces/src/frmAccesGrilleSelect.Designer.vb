Option Strict On
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccesGrilleSelect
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccesGrilleSelect))
        Me.lblTitre = New System.Windows.Forms.Label()
        Me.lblTitreGrilleType = New Infragistics.Win.Misc.UltraLabel()
        Me.cboGrilleType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreLecteur = New Infragistics.Win.Misc.UltraLabel()
        Me.cboLecteur = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cboHote = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreHote = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreHoteLecteur = New Infragistics.Win.Misc.UltraLabel()
        Me.cboHoteLecteur = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreGroupeLecteur = New Infragistics.Win.Misc.UltraLabel()
        Me.cboGroupeLecteur = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cboGroupe = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreGroupe = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk()
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler()
        Me.grpSeparateur = New System.Windows.Forms.GroupBox()
        Me.lblTitreApercu = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlGrille = New System.Windows.Forms.Panel()
        Me.Grille = New VELRELIA.ControlsLook.TS_Grille()
        Me.lblTitreGrilleDim = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrilleSam = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrilleVen = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrilleJeu = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrilleMer = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrilleMar = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrilleLun = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille0 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille4 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille6 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille8 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille10 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille12 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille14 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille16 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille18 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille20 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille22 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGrille24 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.cboGrilleType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLecteur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHoteLecteur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGroupeLecteur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGroupe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGrille.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(15, 8)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(315, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Reprendre une grille existante"
        '
        'lblTitreGrilleType
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.ForeColorDisabled = System.Drawing.Color.Black
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleType.Appearance = Appearance1
        Me.lblTitreGrilleType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleType.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGrilleType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGrilleType.Location = New System.Drawing.Point(23, 63)
        Me.lblTitreGrilleType.Name = "lblTitreGrilleType"
        Me.lblTitreGrilleType.Size = New System.Drawing.Size(75, 18)
        Me.lblTitreGrilleType.TabIndex = 0
        Me.lblTitreGrilleType.Text = "Grille type"
        '
        'cboGrilleType
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboGrilleType.Appearance = Appearance2
        Me.cboGrilleType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboGrilleType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboGrilleType.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboGrilleType.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboGrilleType.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboGrilleType.Location = New System.Drawing.Point(124, 61)
        Me.cboGrilleType.MaxDropDownItems = 12
        Me.cboGrilleType.Name = "cboGrilleType"
        Me.cboGrilleType.Size = New System.Drawing.Size(152, 23)
        Me.cboGrilleType.TabIndex = 1
        '
        'lblTitreLecteur
        '
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.ForeColorDisabled = System.Drawing.Color.Black
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblTitreLecteur.Appearance = Appearance3
        Me.lblTitreLecteur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreLecteur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreLecteur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreLecteur.Location = New System.Drawing.Point(23, 101)
        Me.lblTitreLecteur.Name = "lblTitreLecteur"
        Me.lblTitreLecteur.Size = New System.Drawing.Size(96, 18)
        Me.lblTitreLecteur.TabIndex = 0
        Me.lblTitreLecteur.Text = "Grille du lecteur"
        '
        'cboLecteur
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboLecteur.Appearance = Appearance4
        Me.cboLecteur.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboLecteur.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLecteur.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboLecteur.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboLecteur.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLecteur.Location = New System.Drawing.Point(124, 99)
        Me.cboLecteur.MaxDropDownItems = 12
        Me.cboLecteur.Name = "cboLecteur"
        Me.cboLecteur.Size = New System.Drawing.Size(152, 23)
        Me.cboLecteur.TabIndex = 2
        '
        'cboHote
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboHote.Appearance = Appearance5
        Me.cboHote.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboHote.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHote.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboHote.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHote.Location = New System.Drawing.Point(124, 199)
        Me.cboHote.MaxDropDownItems = 12
        Me.cboHote.Name = "cboHote"
        Me.cboHote.Size = New System.Drawing.Size(152, 23)
        Me.cboHote.TabIndex = 5
        '
        'lblTitreHote
        '
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblTitreHote.Appearance = Appearance6
        Me.lblTitreHote.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreHote.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHote.Location = New System.Drawing.Point(23, 204)
        Me.lblTitreHote.Name = "lblTitreHote"
        Me.lblTitreHote.Size = New System.Drawing.Size(96, 18)
        Me.lblTitreHote.TabIndex = 0
        Me.lblTitreHote.Text = "Grille de"
        '
        'lblTitreHoteLecteur
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreHoteLecteur.Appearance = Appearance7
        Me.lblTitreHoteLecteur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreHoteLecteur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreHoteLecteur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreHoteLecteur.Location = New System.Drawing.Point(23, 225)
        Me.lblTitreHoteLecteur.Name = "lblTitreHoteLecteur"
        Me.lblTitreHoteLecteur.Size = New System.Drawing.Size(96, 18)
        Me.lblTitreHoteLecteur.TabIndex = 0
        Me.lblTitreHoteLecteur.Text = "pour le lecteur"
        '
        'cboHoteLecteur
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboHoteLecteur.Appearance = Appearance8
        Me.cboHoteLecteur.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboHoteLecteur.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHoteLecteur.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboHoteLecteur.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboHoteLecteur.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHoteLecteur.Location = New System.Drawing.Point(124, 220)
        Me.cboHoteLecteur.MaxDropDownItems = 12
        Me.cboHoteLecteur.Name = "cboHoteLecteur"
        Me.cboHoteLecteur.Size = New System.Drawing.Size(152, 23)
        Me.cboHoteLecteur.TabIndex = 6
        '
        'lblTitreGroupeLecteur
        '
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblTitreGroupeLecteur.Appearance = Appearance9
        Me.lblTitreGroupeLecteur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGroupeLecteur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGroupeLecteur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGroupeLecteur.Location = New System.Drawing.Point(23, 163)
        Me.lblTitreGroupeLecteur.Name = "lblTitreGroupeLecteur"
        Me.lblTitreGroupeLecteur.Size = New System.Drawing.Size(96, 18)
        Me.lblTitreGroupeLecteur.TabIndex = 0
        Me.lblTitreGroupeLecteur.Text = "pour le lecteur"
        '
        'cboGroupeLecteur
        '
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance10.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance10.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboGroupeLecteur.Appearance = Appearance10
        Me.cboGroupeLecteur.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboGroupeLecteur.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboGroupeLecteur.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboGroupeLecteur.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboGroupeLecteur.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboGroupeLecteur.Location = New System.Drawing.Point(124, 161)
        Me.cboGroupeLecteur.MaxDropDownItems = 12
        Me.cboGroupeLecteur.Name = "cboGroupeLecteur"
        Me.cboGroupeLecteur.Size = New System.Drawing.Size(152, 23)
        Me.cboGroupeLecteur.TabIndex = 4
        '
        'cboGroupe
        '
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance11.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboGroupe.Appearance = Appearance11
        Me.cboGroupe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboGroupe.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboGroupe.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboGroupe.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboGroupe.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboGroupe.Location = New System.Drawing.Point(124, 140)
        Me.cboGroupe.MaxDropDownItems = 12
        Me.cboGroupe.Name = "cboGroupe"
        Me.cboGroupe.Size = New System.Drawing.Size(152, 23)
        Me.cboGroupe.TabIndex = 3
        '
        'lblTitreGroupe
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.ForeColorDisabled = System.Drawing.Color.Black
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblTitreGroupe.Appearance = Appearance12
        Me.lblTitreGroupe.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGroupe.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGroupe.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGroupe.Location = New System.Drawing.Point(23, 142)
        Me.lblTitreGroupe.Name = "lblTitreGroupe"
        Me.lblTitreGroupe.Size = New System.Drawing.Size(96, 18)
        Me.lblTitreGroupe.TabIndex = 0
        Me.lblTitreGroupe.Text = "Grille du groupe"
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(555, 47)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 34)
        Me.cmdOk.TabIndex = 7
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(555, 86)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 8
        '
        'grpSeparateur
        '
        Me.grpSeparateur.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSeparateur.Location = New System.Drawing.Point(70, 270)
        Me.grpSeparateur.Name = "grpSeparateur"
        Me.grpSeparateur.Size = New System.Drawing.Size(563, 3)
        Me.grpSeparateur.TabIndex = 0
        Me.grpSeparateur.TabStop = False
        '
        'lblTitreApercu
        '
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblTitreApercu.Appearance = Appearance13
        Me.lblTitreApercu.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreApercu.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreApercu.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreApercu.Location = New System.Drawing.Point(18, 262)
        Me.lblTitreApercu.Name = "lblTitreApercu"
        Me.lblTitreApercu.Size = New System.Drawing.Size(54, 18)
        Me.lblTitreApercu.TabIndex = 0
        Me.lblTitreApercu.Text = "Aperçu"
        '
        'pnlGrille
        '
        Me.pnlGrille.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGrille.Controls.Add(Me.Grille)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleDim)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleSam)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleVen)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleJeu)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleMer)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleMar)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleLun)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille0)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille2)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille4)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille6)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille8)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille10)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille12)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille14)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille16)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille18)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille20)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille22)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille24)
        Me.pnlGrille.Location = New System.Drawing.Point(18, 289)
        Me.pnlGrille.Name = "pnlGrille"
        Me.pnlGrille.Size = New System.Drawing.Size(615, 210)
        Me.pnlGrille.TabIndex = 0
        '
        'Grille
        '
        Me.Grille.AllowDrop = True
        Me.Grille.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.Grille.BackColor = System.Drawing.Color.Transparent
        Me.Grille.BeginTime = "00:00"
        Me.Grille.BoutonVisible = False
        Me.Grille.Enabled = False
        Me.Grille.Location = New System.Drawing.Point(62, 24)
        Me.Grille.Name = "Grille"
        Me.Grille.NbJours = 7
        Me.Grille.NbMinuteSection = 15
        Me.Grille.NbSections = 96
        Me.Grille.Regroupements = 4
        Me.Grille.Size = New System.Drawing.Size(527, 174)
        Me.Grille.SpaceGroup = 2
        Me.Grille.SpaceJour = 2
        Me.Grille.TabIndex = 0
        Me.Grille.Valeur = New String() {"", "", "", "", "", "", ""}
        Me.Grille.ZoneValide = New String() {"", "", "", "", "", "", ""}
        '
        'lblTitreGrilleDim
        '
        Appearance14.ForeColor = System.Drawing.Color.Black
        Appearance14.TextHAlignAsString = "Left"
        Appearance14.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleDim.Appearance = Appearance14
        Me.lblTitreGrilleDim.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleDim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleDim.Location = New System.Drawing.Point(8, 174)
        Me.lblTitreGrilleDim.Name = "lblTitreGrilleDim"
        Me.lblTitreGrilleDim.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleDim.TabIndex = 0
        Me.lblTitreGrilleDim.Text = "Dimanche"
        '
        'lblTitreGrilleSam
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSam.Appearance = Appearance15
        Me.lblTitreGrilleSam.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSam.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSam.Location = New System.Drawing.Point(8, 149)
        Me.lblTitreGrilleSam.Name = "lblTitreGrilleSam"
        Me.lblTitreGrilleSam.Size = New System.Drawing.Size(44, 18)
        Me.lblTitreGrilleSam.TabIndex = 0
        Me.lblTitreGrilleSam.Text = "Samedi"
        '
        'lblTitreGrilleVen
        '
        Appearance16.ForeColor = System.Drawing.Color.Black
        Appearance16.TextHAlignAsString = "Left"
        Appearance16.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleVen.Appearance = Appearance16
        Me.lblTitreGrilleVen.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleVen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleVen.Location = New System.Drawing.Point(8, 124)
        Me.lblTitreGrilleVen.Name = "lblTitreGrilleVen"
        Me.lblTitreGrilleVen.Size = New System.Drawing.Size(52, 18)
        Me.lblTitreGrilleVen.TabIndex = 0
        Me.lblTitreGrilleVen.Text = "Vendredi"
        '
        'lblTitreGrilleJeu
        '
        Appearance17.ForeColor = System.Drawing.Color.Black
        Appearance17.TextHAlignAsString = "Left"
        Appearance17.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleJeu.Appearance = Appearance17
        Me.lblTitreGrilleJeu.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleJeu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleJeu.Location = New System.Drawing.Point(8, 99)
        Me.lblTitreGrilleJeu.Name = "lblTitreGrilleJeu"
        Me.lblTitreGrilleJeu.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleJeu.TabIndex = 0
        Me.lblTitreGrilleJeu.Text = "Jeudi"
        '
        'lblTitreGrilleMer
        '
        Appearance18.ForeColor = System.Drawing.Color.Black
        Appearance18.TextHAlignAsString = "Left"
        Appearance18.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleMer.Appearance = Appearance18
        Me.lblTitreGrilleMer.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleMer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleMer.Location = New System.Drawing.Point(8, 74)
        Me.lblTitreGrilleMer.Name = "lblTitreGrilleMer"
        Me.lblTitreGrilleMer.Size = New System.Drawing.Size(49, 18)
        Me.lblTitreGrilleMer.TabIndex = 0
        Me.lblTitreGrilleMer.Text = "Mercredi"
        '
        'lblTitreGrilleMar
        '
        Appearance19.ForeColor = System.Drawing.Color.Black
        Appearance19.TextHAlignAsString = "Left"
        Appearance19.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleMar.Appearance = Appearance19
        Me.lblTitreGrilleMar.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleMar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleMar.Location = New System.Drawing.Point(8, 49)
        Me.lblTitreGrilleMar.Name = "lblTitreGrilleMar"
        Me.lblTitreGrilleMar.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleMar.TabIndex = 0
        Me.lblTitreGrilleMar.Text = "Mardi"
        '
        'lblTitreGrilleLun
        '
        Appearance20.ForeColor = System.Drawing.Color.Black
        Appearance20.TextHAlignAsString = "Left"
        Appearance20.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleLun.Appearance = Appearance20
        Me.lblTitreGrilleLun.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleLun.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleLun.Location = New System.Drawing.Point(8, 24)
        Me.lblTitreGrilleLun.Name = "lblTitreGrilleLun"
        Me.lblTitreGrilleLun.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleLun.TabIndex = 0
        Me.lblTitreGrilleLun.Text = "Lundi"
        '
        'lblTitreGrille0
        '
        Appearance21.ForeColor = System.Drawing.Color.Blue
        Appearance21.TextHAlignAsString = "Center"
        Me.lblTitreGrille0.Appearance = Appearance21
        Me.lblTitreGrille0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille0.Location = New System.Drawing.Point(50, 1)
        Me.lblTitreGrille0.Name = "lblTitreGrille0"
        Me.lblTitreGrille0.Size = New System.Drawing.Size(27, 24)
        Me.lblTitreGrille0.TabIndex = 0
        Me.lblTitreGrille0.Text = "0h |"
        '
        'lblTitreGrille2
        '
        Appearance22.TextHAlignAsString = "Center"
        Me.lblTitreGrille2.Appearance = Appearance22
        Me.lblTitreGrille2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille2.Location = New System.Drawing.Point(97, 1)
        Me.lblTitreGrille2.Name = "lblTitreGrille2"
        Me.lblTitreGrille2.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille2.TabIndex = 0
        Me.lblTitreGrille2.Text = "2h |"
        '
        'lblTitreGrille4
        '
        Appearance23.TextHAlignAsString = "Center"
        Me.lblTitreGrille4.Appearance = Appearance23
        Me.lblTitreGrille4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille4.Location = New System.Drawing.Point(141, 1)
        Me.lblTitreGrille4.Name = "lblTitreGrille4"
        Me.lblTitreGrille4.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille4.TabIndex = 0
        Me.lblTitreGrille4.Text = "4h |"
        '
        'lblTitreGrille6
        '
        Appearance24.TextHAlignAsString = "Center"
        Me.lblTitreGrille6.Appearance = Appearance24
        Me.lblTitreGrille6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille6.Location = New System.Drawing.Point(185, 1)
        Me.lblTitreGrille6.Name = "lblTitreGrille6"
        Me.lblTitreGrille6.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille6.TabIndex = 0
        Me.lblTitreGrille6.Text = "6h |"
        '
        'lblTitreGrille8
        '
        Appearance25.TextHAlignAsString = "Center"
        Me.lblTitreGrille8.Appearance = Appearance25
        Me.lblTitreGrille8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille8.Location = New System.Drawing.Point(229, 1)
        Me.lblTitreGrille8.Name = "lblTitreGrille8"
        Me.lblTitreGrille8.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille8.TabIndex = 0
        Me.lblTitreGrille8.Text = "8h |"
        '
        'lblTitreGrille10
        '
        Appearance26.TextHAlignAsString = "Center"
        Me.lblTitreGrille10.Appearance = Appearance26
        Me.lblTitreGrille10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille10.Location = New System.Drawing.Point(269, 1)
        Me.lblTitreGrille10.Name = "lblTitreGrille10"
        Me.lblTitreGrille10.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille10.TabIndex = 0
        Me.lblTitreGrille10.Text = "10h |"
        '
        'lblTitreGrille12
        '
        Appearance27.ForeColor = System.Drawing.Color.Blue
        Appearance27.TextHAlignAsString = "Center"
        Me.lblTitreGrille12.Appearance = Appearance27
        Me.lblTitreGrille12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille12.Location = New System.Drawing.Point(313, 1)
        Me.lblTitreGrille12.Name = "lblTitreGrille12"
        Me.lblTitreGrille12.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille12.TabIndex = 0
        Me.lblTitreGrille12.Text = "12h |"
        '
        'lblTitreGrille14
        '
        Appearance28.TextHAlignAsString = "Center"
        Me.lblTitreGrille14.Appearance = Appearance28
        Me.lblTitreGrille14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille14.Location = New System.Drawing.Point(357, 1)
        Me.lblTitreGrille14.Name = "lblTitreGrille14"
        Me.lblTitreGrille14.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille14.TabIndex = 0
        Me.lblTitreGrille14.Text = "14h |"
        '
        'lblTitreGrille16
        '
        Appearance29.TextHAlignAsString = "Center"
        Me.lblTitreGrille16.Appearance = Appearance29
        Me.lblTitreGrille16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille16.Location = New System.Drawing.Point(401, 1)
        Me.lblTitreGrille16.Name = "lblTitreGrille16"
        Me.lblTitreGrille16.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille16.TabIndex = 0
        Me.lblTitreGrille16.Text = "16h |"
        '
        'lblTitreGrille18
        '
        Appearance30.TextHAlignAsString = "Center"
        Me.lblTitreGrille18.Appearance = Appearance30
        Me.lblTitreGrille18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille18.Location = New System.Drawing.Point(445, 1)
        Me.lblTitreGrille18.Name = "lblTitreGrille18"
        Me.lblTitreGrille18.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille18.TabIndex = 0
        Me.lblTitreGrille18.Text = "18h |"
        '
        'lblTitreGrille20
        '
        Appearance31.TextHAlignAsString = "Center"
        Me.lblTitreGrille20.Appearance = Appearance31
        Me.lblTitreGrille20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille20.Location = New System.Drawing.Point(489, 1)
        Me.lblTitreGrille20.Name = "lblTitreGrille20"
        Me.lblTitreGrille20.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille20.TabIndex = 0
        Me.lblTitreGrille20.Text = "20h |"
        '
        'lblTitreGrille22
        '
        Appearance32.TextHAlignAsString = "Center"
        Me.lblTitreGrille22.Appearance = Appearance32
        Me.lblTitreGrille22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille22.Location = New System.Drawing.Point(533, 1)
        Me.lblTitreGrille22.Name = "lblTitreGrille22"
        Me.lblTitreGrille22.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille22.TabIndex = 0
        Me.lblTitreGrille22.Text = "22h |"
        '
        'lblTitreGrille24
        '
        Appearance33.ForeColor = System.Drawing.Color.Blue
        Appearance33.TextHAlignAsString = "Center"
        Me.lblTitreGrille24.Appearance = Appearance33
        Me.lblTitreGrille24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille24.Location = New System.Drawing.Point(575, 1)
        Me.lblTitreGrille24.Name = "lblTitreGrille24"
        Me.lblTitreGrille24.Size = New System.Drawing.Size(27, 24)
        Me.lblTitreGrille24.TabIndex = 0
        Me.lblTitreGrille24.Text = "24h |"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "OU"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 126)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "OU"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 188)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(23, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "OU"
        '
        'frmAccesGrilleSelect
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(232, 234, 236)
        Me.ClientSize = New System.Drawing.Size(652, 519)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlGrille)
        Me.Controls.Add(Me.lblTitreApercu)
        Me.Controls.Add(Me.grpSeparateur)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblTitreGrilleType)
        Me.Controls.Add(Me.cboGrilleType)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.lblTitreLecteur)
        Me.Controls.Add(Me.cboLecteur)
        Me.Controls.Add(Me.cboHote)
        Me.Controls.Add(Me.lblTitreHote)
        Me.Controls.Add(Me.lblTitreHoteLecteur)
        Me.Controls.Add(Me.cboHoteLecteur)
        Me.Controls.Add(Me.lblTitreGroupeLecteur)
        Me.Controls.Add(Me.cboGroupeLecteur)
        Me.Controls.Add(Me.cboGroupe)
        Me.Controls.Add(Me.lblTitreGroupe)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAccesGrilleSelect"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sélection de grille d'accès"
        CType(Me.cboGrilleType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLecteur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHoteLecteur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGroupeLecteur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGroupe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGrille.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents pnlGrille As System.Windows.Forms.Panel
    Friend WithEvents Grille As VELRELIA.ControlsLook.TS_Grille
    Friend WithEvents lblTitreGrilleDim As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleSam As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleVen As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleJeu As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleMer As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleMar As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleLun As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille0 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille20 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille22 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille24 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboGrilleType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboLecteur As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboHote As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboHoteLecteur As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboGroupeLecteur As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboGroupe As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreGrilleType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreLecteur As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreHote As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreHoteLecteur As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGroupeLecteur As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGroupe As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpSeparateur As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTitreApercu As Infragistics.Win.Misc.UltraLabel
End Class
