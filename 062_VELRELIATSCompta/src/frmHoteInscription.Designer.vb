<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHoteInscription
    Inherits Forms.PopupTS

#Region " Windows Form Designer generated code "

    'UserControl1 remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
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
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHoteInscription))
        Me.grpInformations = New System.Windows.Forms.GroupBox
        Me.lblIneNonRenseigne = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.lblQualite = New Infragistics.Win.Misc.UltraLabel
        Me.lblDivision = New Infragistics.Win.Misc.UltraLabel
        Me.lblPrenom = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.lblNom = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.txtRevenuFiscal = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.lblTitreRevenuFiscal = New Infragistics.Win.Misc.UltraLabel
        Me.txtNbEnfants = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.lblTitreNbEnfants = New Infragistics.Win.Misc.UltraLabel
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.grpInfosFoyer = New System.Windows.Forms.GroupBox
        Me.pnlValraZo1 = New System.Windows.Forms.Panel
        Me.cboTypeJustQf = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreTypeJustQf = New Infragistics.Win.Misc.UltraLabel
        Me.pnlValraZo2 = New System.Windows.Forms.Panel
        Me.cboStatut = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreStatut = New Infragistics.Win.Misc.UltraLabel
        Me.cboBareme = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreBareme = New Infragistics.Win.Misc.UltraLabel
        Me.chkInfosFoyerForcees = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grpUtilisateurDossier = New System.Windows.Forms.GroupBox
        Me.txtPrenomUtilisateur = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtNomUtilisateur = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitrePrenomUtilisateur = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreNomUtilisateur = New Infragistics.Win.Misc.UltraLabel
        Me.cboAnneeSco = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.grpInfosScolarite = New System.Windows.Forms.GroupBox
        Me.cboQualite = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cboDivision = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.grpInformations.SuspendLayout()
        Me.grpInfosFoyer.SuspendLayout()
        Me.pnlValraZo1.SuspendLayout()
        CType(Me.cboTypeJustQf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlValraZo2.SuspendLayout()
        CType(Me.cboStatut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBareme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUtilisateurDossier.SuspendLayout()
        CType(Me.txtPrenomUtilisateur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNomUtilisateur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAnneeSco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInfosScolarite.SuspendLayout()
        CType(Me.cboQualite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDivision, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpInformations
        '
        Me.grpInformations.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpInformations.BackColor = System.Drawing.Color.Transparent
        Me.grpInformations.Controls.Add(Me.lblIneNonRenseigne)
        Me.grpInformations.Controls.Add(Me.UltraLabel3)
        Me.grpInformations.Controls.Add(Me.lblQualite)
        Me.grpInformations.Controls.Add(Me.lblDivision)
        Me.grpInformations.Controls.Add(Me.lblPrenom)
        Me.grpInformations.Controls.Add(Me.UltraLabel1)
        Me.grpInformations.Controls.Add(Me.UltraLabel5)
        Me.grpInformations.Controls.Add(Me.lblNom)
        Me.grpInformations.Controls.Add(Me.UltraLabel2)
        Me.grpInformations.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpInformations.Location = New System.Drawing.Point(150, 9)
        Me.grpInformations.Name = "grpInformations"
        Me.grpInformations.Size = New System.Drawing.Size(494, 125)
        Me.grpInformations.TabIndex = 1
        Me.grpInformations.TabStop = False
        Me.grpInformations.Text = "Identification de l'hôte"
        '
        'lblIneNonRenseigne
        '
        Appearance1.ForeColor = System.Drawing.Color.Red
        Appearance1.ForeColorDisabled = System.Drawing.Color.Red
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblIneNonRenseigne.Appearance = Appearance1
        Me.lblIneNonRenseigne.AutoSize = True
        Me.lblIneNonRenseigne.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblIneNonRenseigne.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblIneNonRenseigne.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblIneNonRenseigne.Location = New System.Drawing.Point(16, 107)
        Me.lblIneNonRenseigne.Name = "lblIneNonRenseigne"
        Me.lblIneNonRenseigne.Size = New System.Drawing.Size(462, 15)
        Me.lblIneNonRenseigne.TabIndex = 21
        Me.lblIneNonRenseigne.Text = "L'I.N.E. de cet élève n'est pas renseigné. Il est conseillé de le saisir sur sa fi" & _
            "che."
        Me.lblIneNonRenseigne.Visible = False
        '
        'UltraLabel3
        '
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance2
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel3.Location = New System.Drawing.Point(16, 65)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(58, 15)
        Me.UltraLabel3.TabIndex = 2
        Me.UltraLabel3.Text = "Division :"
        '
        'lblQualite
        '
        Me.lblQualite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.ForeColorDisabled = System.Drawing.Color.Black
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblQualite.Appearance = Appearance3
        Me.lblQualite.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblQualite.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblQualite.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblQualite.Location = New System.Drawing.Point(80, 86)
        Me.lblQualite.Name = "lblQualite"
        Me.lblQualite.Size = New System.Drawing.Size(405, 15)
        Me.lblQualite.TabIndex = 1
        '
        'lblDivision
        '
        Me.lblDivision.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblDivision.Appearance = Appearance4
        Me.lblDivision.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDivision.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblDivision.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDivision.Location = New System.Drawing.Point(80, 65)
        Me.lblDivision.Name = "lblDivision"
        Me.lblDivision.Size = New System.Drawing.Size(405, 15)
        Me.lblDivision.TabIndex = 3
        '
        'lblPrenom
        '
        Me.lblPrenom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblPrenom.Appearance = Appearance5
        Me.lblPrenom.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPrenom.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblPrenom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPrenom.Location = New System.Drawing.Point(79, 44)
        Me.lblPrenom.Name = "lblPrenom"
        Me.lblPrenom.Size = New System.Drawing.Size(409, 15)
        Me.lblPrenom.TabIndex = 3
        '
        'UltraLabel1
        '
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance6
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(16, 86)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(54, 15)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Qualité :"
        '
        'UltraLabel5
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.UltraLabel5.Appearance = Appearance7
        Me.UltraLabel5.AutoSize = True
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel5.Location = New System.Drawing.Point(16, 44)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(57, 15)
        Me.UltraLabel5.TabIndex = 2
        Me.UltraLabel5.Text = "Prénom :"
        '
        'lblNom
        '
        Me.lblNom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.Color.Black
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblNom.Appearance = Appearance8
        Me.lblNom.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNom.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblNom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNom.Location = New System.Drawing.Point(79, 23)
        Me.lblNom.Name = "lblNom"
        Me.lblNom.Size = New System.Drawing.Size(409, 15)
        Me.lblNom.TabIndex = 1
        '
        'UltraLabel2
        '
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance9
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(16, 23)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(40, 15)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Nom :"
        '
        'txtRevenuFiscal
        '
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance10.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance10.TextHAlignAsString = "Right"
        Me.txtRevenuFiscal.Appearance = Appearance10
        Me.txtRevenuFiscal.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtRevenuFiscal.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[Single]
        Me.txtRevenuFiscal.InputMask = "nnnnnnn.nn"
        Me.txtRevenuFiscal.Location = New System.Drawing.Point(164, 48)
        Me.txtRevenuFiscal.MaxValue = 9999999.99
        Me.txtRevenuFiscal.MinValue = "0"
        Me.txtRevenuFiscal.Name = "txtRevenuFiscal"
        Me.txtRevenuFiscal.Size = New System.Drawing.Size(105, 21)
        Me.txtRevenuFiscal.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.txtRevenuFiscal.TabIndex = 2
        '
        'lblTitreRevenuFiscal
        '
        Appearance11.ForeColor = System.Drawing.Color.Black
        Appearance11.ForeColorDisabled = System.Drawing.Color.Black
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblTitreRevenuFiscal.Appearance = Appearance11
        Me.lblTitreRevenuFiscal.AutoSize = True
        Me.lblTitreRevenuFiscal.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreRevenuFiscal.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreRevenuFiscal.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRevenuFiscal.Location = New System.Drawing.Point(16, 52)
        Me.lblTitreRevenuFiscal.Name = "lblTitreRevenuFiscal"
        Me.lblTitreRevenuFiscal.Size = New System.Drawing.Size(108, 15)
        Me.lblTitreRevenuFiscal.TabIndex = 1
        Me.lblTitreRevenuFiscal.Text = "Revenu fiscal / QF"
        '
        'txtNbEnfants
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance12.TextHAlignAsString = "Right"
        Me.txtNbEnfants.Appearance = Appearance12
        Me.txtNbEnfants.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtNbEnfants.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[Integer]
        Me.txtNbEnfants.InputMask = "nnn"
        Me.txtNbEnfants.Location = New System.Drawing.Point(430, 48)
        Me.txtNbEnfants.MaxValue = "999"
        Me.txtNbEnfants.MinValue = "0"
        Me.txtNbEnfants.Name = "txtNbEnfants"
        Me.txtNbEnfants.Nullable = False
        Me.txtNbEnfants.Size = New System.Drawing.Size(56, 21)
        Me.txtNbEnfants.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.txtNbEnfants.TabIndex = 4
        Me.txtNbEnfants.Text = "0"
        Me.txtNbEnfants.Visible = False
        '
        'lblTitreNbEnfants
        '
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblTitreNbEnfants.Appearance = Appearance13
        Me.lblTitreNbEnfants.AutoSize = True
        Me.lblTitreNbEnfants.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNbEnfants.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNbEnfants.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbEnfants.Location = New System.Drawing.Point(305, 52)
        Me.lblTitreNbEnfants.Name = "lblTitreNbEnfants"
        Me.lblTitreNbEnfants.Size = New System.Drawing.Size(119, 15)
        Me.lblTitreNbEnfants.TabIndex = 3
        Me.lblTitreNbEnfants.Text = "Nb enfants à charge"
        Me.lblTitreNbEnfants.Visible = False
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(409, 508)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 8
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(314, 503)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 7
        '
        'grpInfosFoyer
        '
        Me.grpInfosFoyer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpInfosFoyer.Controls.Add(Me.pnlValraZo1)
        Me.grpInfosFoyer.Controls.Add(Me.pnlValraZo2)
        Me.grpInfosFoyer.Controls.Add(Me.cboBareme)
        Me.grpInfosFoyer.Controls.Add(Me.lblTitreBareme)
        Me.grpInfosFoyer.Controls.Add(Me.chkInfosFoyerForcees)
        Me.grpInfosFoyer.Controls.Add(Me.lblTitreNbEnfants)
        Me.grpInfosFoyer.Controls.Add(Me.txtNbEnfants)
        Me.grpInfosFoyer.Controls.Add(Me.lblTitreRevenuFiscal)
        Me.grpInfosFoyer.Controls.Add(Me.txtRevenuFiscal)
        Me.grpInfosFoyer.Location = New System.Drawing.Point(150, 265)
        Me.grpInfosFoyer.Name = "grpInfosFoyer"
        Me.grpInfosFoyer.Size = New System.Drawing.Size(495, 142)
        Me.grpInfosFoyer.TabIndex = 5
        Me.grpInfosFoyer.TabStop = False
        Me.grpInfosFoyer.Text = "Informations du foyer"
        '
        'pnlValraZo1
        '
        Me.pnlValraZo1.Controls.Add(Me.cboTypeJustQf)
        Me.pnlValraZo1.Controls.Add(Me.lblTitreTypeJustQf)
        Me.pnlValraZo1.Location = New System.Drawing.Point(13, 15)
        Me.pnlValraZo1.Name = "pnlValraZo1"
        Me.pnlValraZo1.Size = New System.Drawing.Size(475, 28)
        Me.pnlValraZo1.TabIndex = 0
        '
        'cboTypeJustQf
        '
        Me.cboTypeJustQf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance14.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance14.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboTypeJustQf.Appearance = Appearance14
        Me.cboTypeJustQf.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboTypeJustQf.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTypeJustQf.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboTypeJustQf.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboTypeJustQf.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboTypeJustQf.Location = New System.Drawing.Point(151, 3)
        Me.cboTypeJustQf.Name = "cboTypeJustQf"
        Me.cboTypeJustQf.Size = New System.Drawing.Size(322, 23)
        Me.cboTypeJustQf.TabIndex = 1
        '
        'lblTitreTypeJustQf
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblTitreTypeJustQf.Appearance = Appearance15
        Me.lblTitreTypeJustQf.AutoSize = True
        Me.lblTitreTypeJustQf.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTypeJustQf.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreTypeJustQf.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTypeJustQf.Location = New System.Drawing.Point(3, 7)
        Me.lblTitreTypeJustQf.Name = "lblTitreTypeJustQf"
        Me.lblTitreTypeJustQf.Size = New System.Drawing.Size(109, 15)
        Me.lblTitreTypeJustQf.TabIndex = 0
        Me.lblTitreTypeJustQf.Text = "Type de justificatif"
        '
        'pnlValraZo2
        '
        Me.pnlValraZo2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlValraZo2.Controls.Add(Me.cboStatut)
        Me.pnlValraZo2.Controls.Add(Me.lblTitreStatut)
        Me.pnlValraZo2.Location = New System.Drawing.Point(13, 102)
        Me.pnlValraZo2.Name = "pnlValraZo2"
        Me.pnlValraZo2.Size = New System.Drawing.Size(475, 30)
        Me.pnlValraZo2.TabIndex = 7
        Me.pnlValraZo2.Visible = False
        '
        'cboStatut
        '
        Me.cboStatut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance16.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance16.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboStatut.Appearance = Appearance16
        Me.cboStatut.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboStatut.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboStatut.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboStatut.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboStatut.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboStatut.Location = New System.Drawing.Point(151, 3)
        Me.cboStatut.Name = "cboStatut"
        Me.cboStatut.Size = New System.Drawing.Size(111, 23)
        Me.cboStatut.TabIndex = 1
        '
        'lblTitreStatut
        '
        Appearance17.ForeColor = System.Drawing.Color.Black
        Appearance17.ForeColorDisabled = System.Drawing.Color.Black
        Appearance17.TextHAlignAsString = "Left"
        Appearance17.TextVAlignAsString = "Middle"
        Me.lblTitreStatut.Appearance = Appearance17
        Me.lblTitreStatut.AutoSize = True
        Me.lblTitreStatut.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreStatut.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreStatut.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreStatut.Location = New System.Drawing.Point(3, 7)
        Me.lblTitreStatut.Name = "lblTitreStatut"
        Me.lblTitreStatut.Size = New System.Drawing.Size(97, 15)
        Me.lblTitreStatut.TabIndex = 0
        Me.lblTitreStatut.Text = "Statut de l'élève"
        '
        'cboBareme
        '
        Me.cboBareme.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance18.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboBareme.Appearance = Appearance18
        Me.cboBareme.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBareme.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboBareme.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboBareme.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboBareme.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboBareme.Location = New System.Drawing.Point(164, 75)
        Me.cboBareme.Name = "cboBareme"
        Me.cboBareme.Size = New System.Drawing.Size(322, 23)
        Me.cboBareme.TabIndex = 6
        '
        'lblTitreBareme
        '
        Appearance19.ForeColor = System.Drawing.Color.Black
        Appearance19.TextHAlignAsString = "Left"
        Appearance19.TextVAlignAsString = "Middle"
        Me.lblTitreBareme.Appearance = Appearance19
        Me.lblTitreBareme.AutoSize = True
        Me.lblTitreBareme.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreBareme.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreBareme.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreBareme.Location = New System.Drawing.Point(16, 80)
        Me.lblTitreBareme.Name = "lblTitreBareme"
        Me.lblTitreBareme.Size = New System.Drawing.Size(115, 15)
        Me.lblTitreBareme.TabIndex = 5
        Me.lblTitreBareme.Text = "Tranche de barème"
        '
        'chkInfosFoyerForcees
        '
        Appearance20.FontData.BoldAsString = "False"
        Appearance20.FontData.Name = "Verdana"
        Appearance20.ForeColor = System.Drawing.Color.Black
        Appearance20.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkInfosFoyerForcees.Appearance = Appearance20
        Me.chkInfosFoyerForcees.BackColor = System.Drawing.Color.Transparent
        Me.chkInfosFoyerForcees.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkInfosFoyerForcees.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkInfosFoyerForcees.Location = New System.Drawing.Point(16, 106)
        Me.chkInfosFoyerForcees.Name = "chkInfosFoyerForcees"
        Me.chkInfosFoyerForcees.Size = New System.Drawing.Size(161, 16)
        Me.chkInfosFoyerForcees.TabIndex = 4
        Me.chkInfosFoyerForcees.Text = "Informations forcées"
        '
        'grpUtilisateurDossier
        '
        Me.grpUtilisateurDossier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpUtilisateurDossier.Controls.Add(Me.txtPrenomUtilisateur)
        Me.grpUtilisateurDossier.Controls.Add(Me.txtNomUtilisateur)
        Me.grpUtilisateurDossier.Controls.Add(Me.lblTitrePrenomUtilisateur)
        Me.grpUtilisateurDossier.Controls.Add(Me.lblTitreNomUtilisateur)
        Me.grpUtilisateurDossier.Location = New System.Drawing.Point(150, 418)
        Me.grpUtilisateurDossier.Name = "grpUtilisateurDossier"
        Me.grpUtilisateurDossier.Size = New System.Drawing.Size(495, 78)
        Me.grpUtilisateurDossier.TabIndex = 6
        Me.grpUtilisateurDossier.TabStop = False
        Me.grpUtilisateurDossier.Text = "Utilisateur ayant créé le dossier"
        Me.grpUtilisateurDossier.Visible = False
        '
        'txtPrenomUtilisateur
        '
        Me.txtPrenomUtilisateur.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPrenomUtilisateur.Location = New System.Drawing.Point(164, 48)
        Me.txtPrenomUtilisateur.MaxLength = 40
        Me.txtPrenomUtilisateur.Name = "txtPrenomUtilisateur"
        Me.txtPrenomUtilisateur.Size = New System.Drawing.Size(322, 22)
        Me.txtPrenomUtilisateur.TabIndex = 3
        '
        'txtNomUtilisateur
        '
        Me.txtNomUtilisateur.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNomUtilisateur.Location = New System.Drawing.Point(164, 20)
        Me.txtNomUtilisateur.MaxLength = 40
        Me.txtNomUtilisateur.Name = "txtNomUtilisateur"
        Me.txtNomUtilisateur.Size = New System.Drawing.Size(322, 22)
        Me.txtNomUtilisateur.TabIndex = 1
        '
        'lblTitrePrenomUtilisateur
        '
        Appearance21.ForeColor = System.Drawing.Color.Black
        Appearance21.ForeColorDisabled = System.Drawing.Color.Black
        Appearance21.TextHAlignAsString = "Left"
        Appearance21.TextVAlignAsString = "Middle"
        Me.lblTitrePrenomUtilisateur.Appearance = Appearance21
        Me.lblTitrePrenomUtilisateur.AutoSize = True
        Me.lblTitrePrenomUtilisateur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePrenomUtilisateur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitrePrenomUtilisateur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePrenomUtilisateur.Location = New System.Drawing.Point(16, 52)
        Me.lblTitrePrenomUtilisateur.Name = "lblTitrePrenomUtilisateur"
        Me.lblTitrePrenomUtilisateur.Size = New System.Drawing.Size(48, 15)
        Me.lblTitrePrenomUtilisateur.TabIndex = 2
        Me.lblTitrePrenomUtilisateur.Text = "Prénom"
        '
        'lblTitreNomUtilisateur
        '
        Appearance22.ForeColor = System.Drawing.Color.Black
        Appearance22.ForeColorDisabled = System.Drawing.Color.Black
        Appearance22.TextHAlignAsString = "Left"
        Appearance22.TextVAlignAsString = "Middle"
        Me.lblTitreNomUtilisateur.Appearance = Appearance22
        Me.lblTitreNomUtilisateur.AutoSize = True
        Me.lblTitreNomUtilisateur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNomUtilisateur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNomUtilisateur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNomUtilisateur.Location = New System.Drawing.Point(16, 24)
        Me.lblTitreNomUtilisateur.Name = "lblTitreNomUtilisateur"
        Me.lblTitreNomUtilisateur.Size = New System.Drawing.Size(31, 15)
        Me.lblTitreNomUtilisateur.TabIndex = 0
        Me.lblTitreNomUtilisateur.Text = "Nom"
        '
        'cboAnneeSco
        '
        Me.cboAnneeSco.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance23.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance23.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAnneeSco.Appearance = Appearance23
        Me.cboAnneeSco.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAnneeSco.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAnneeSco.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboAnneeSco.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAnneeSco.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboAnneeSco.Location = New System.Drawing.Point(418, 145)
        Me.cboAnneeSco.Name = "cboAnneeSco"
        Me.cboAnneeSco.Size = New System.Drawing.Size(134, 23)
        Me.cboAnneeSco.TabIndex = 3
        '
        'UltraLabel4
        '
        Appearance24.ForeColor = System.Drawing.Color.Black
        Appearance24.ForeColorDisabled = System.Drawing.Color.Black
        Appearance24.TextHAlignAsString = "Left"
        Appearance24.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance24
        Me.UltraLabel4.AutoSize = True
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel4.Location = New System.Drawing.Point(166, 149)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(241, 15)
        Me.UltraLabel4.TabIndex = 2
        Me.UltraLabel4.Text = "Dossier d'inscription pour l'année scolaire"
        '
        'grpInfosScolarite
        '
        Me.grpInfosScolarite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpInfosScolarite.Controls.Add(Me.cboQualite)
        Me.grpInfosScolarite.Controls.Add(Me.cboDivision)
        Me.grpInfosScolarite.Controls.Add(Me.UltraLabel6)
        Me.grpInfosScolarite.Controls.Add(Me.UltraLabel7)
        Me.grpInfosScolarite.Location = New System.Drawing.Point(150, 174)
        Me.grpInfosScolarite.Name = "grpInfosScolarite"
        Me.grpInfosScolarite.Size = New System.Drawing.Size(495, 80)
        Me.grpInfosScolarite.TabIndex = 4
        Me.grpInfosScolarite.TabStop = False
        Me.grpInfosScolarite.Text = "Informations sur la scolarité"
        '
        'cboQualite
        '
        Me.cboQualite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance25.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance25.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboQualite.Appearance = Appearance25
        Me.cboQualite.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboQualite.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboQualite.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboQualite.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboQualite.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboQualite.Location = New System.Drawing.Point(164, 47)
        Me.cboQualite.Name = "cboQualite"
        Me.cboQualite.Size = New System.Drawing.Size(322, 23)
        Me.cboQualite.TabIndex = 3
        '
        'cboDivision
        '
        Me.cboDivision.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance26.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance26.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboDivision.Appearance = Appearance26
        Me.cboDivision.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDivision.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDivision.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboDivision.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboDivision.Location = New System.Drawing.Point(164, 18)
        Me.cboDivision.Name = "cboDivision"
        Me.cboDivision.Size = New System.Drawing.Size(322, 23)
        Me.cboDivision.TabIndex = 1
        '
        'UltraLabel6
        '
        Appearance27.ForeColor = System.Drawing.Color.Black
        Appearance27.ForeColorDisabled = System.Drawing.Color.Black
        Appearance27.TextHAlignAsString = "Left"
        Appearance27.TextVAlignAsString = "Middle"
        Me.UltraLabel6.Appearance = Appearance27
        Me.UltraLabel6.AutoSize = True
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel6.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel6.Location = New System.Drawing.Point(16, 52)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(44, 15)
        Me.UltraLabel6.TabIndex = 2
        Me.UltraLabel6.Text = "Qualité"
        '
        'UltraLabel7
        '
        Appearance28.ForeColor = System.Drawing.Color.Black
        Appearance28.ForeColorDisabled = System.Drawing.Color.Black
        Appearance28.TextHAlignAsString = "Left"
        Appearance28.TextVAlignAsString = "Middle"
        Me.UltraLabel7.Appearance = Appearance28
        Me.UltraLabel7.AutoSize = True
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel7.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel7.Location = New System.Drawing.Point(16, 24)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(49, 15)
        Me.UltraLabel7.TabIndex = 0
        Me.UltraLabel7.Text = "Division"
        '
        'frmHoteInscription
        '
        Me.ClientSize = New System.Drawing.Size(652, 547)
        Me.Controls.Add(Me.grpInfosScolarite)
        Me.Controls.Add(Me.cboAnneeSco)
        Me.Controls.Add(Me.UltraLabel4)
        Me.Controls.Add(Me.grpUtilisateurDossier)
        Me.Controls.Add(Me.grpInfosFoyer)
        Me.Controls.Add(Me.grpInformations)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.KeyPreview = True
        Me.Name = "frmHoteInscription"
        Me.Text = "Dossier d'inscription pour l'année prochaine"
        Me.Titre = "Dossier d'inscription"
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.grpInformations, 0)
        Me.Controls.SetChildIndex(Me.grpInfosFoyer, 0)
        Me.Controls.SetChildIndex(Me.grpUtilisateurDossier, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel4, 0)
        Me.Controls.SetChildIndex(Me.cboAnneeSco, 0)
        Me.Controls.SetChildIndex(Me.grpInfosScolarite, 0)
        Me.grpInformations.ResumeLayout(False)
        Me.grpInformations.PerformLayout()
        Me.grpInfosFoyer.ResumeLayout(False)
        Me.grpInfosFoyer.PerformLayout()
        Me.pnlValraZo1.ResumeLayout(False)
        Me.pnlValraZo1.PerformLayout()
        CType(Me.cboTypeJustQf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlValraZo2.ResumeLayout(False)
        Me.pnlValraZo2.PerformLayout()
        CType(Me.cboStatut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBareme, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUtilisateurDossier.ResumeLayout(False)
        Me.grpUtilisateurDossier.PerformLayout()
        CType(Me.txtPrenomUtilisateur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNomUtilisateur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAnneeSco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInfosScolarite.ResumeLayout(False)
        Me.grpInfosScolarite.PerformLayout()
        CType(Me.cboQualite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDivision, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Private WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Private WithEvents grpInformations As System.Windows.Forms.GroupBox
    Friend WithEvents txtNbEnfants As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents lblTitreNbEnfants As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtRevenuFiscal As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents lblTitreRevenuFiscal As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblNom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPrenom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpInfosFoyer As System.Windows.Forms.GroupBox
    Friend WithEvents chkInfosFoyerForcees As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblTitreBareme As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboBareme As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblQualite As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDivision As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreTypeJustQf As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboTypeJustQf As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreStatut As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboStatut As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grpUtilisateurDossier As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitrePrenomUtilisateur As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreNomUtilisateur As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPrenomUtilisateur As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtNomUtilisateur As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents pnlValraZo2 As System.Windows.Forms.Panel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboAnneeSco As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpInfosScolarite As System.Windows.Forms.GroupBox
    Friend WithEvents cboQualite As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboDivision As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlValraZo1 As System.Windows.Forms.Panel
    Friend WithEvents lblIneNonRenseigne As Infragistics.Win.Misc.UltraLabel

#End Region

End Class
