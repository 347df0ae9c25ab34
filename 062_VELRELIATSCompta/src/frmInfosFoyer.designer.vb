<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfosFoyer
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
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInfosFoyer))
        Me.grpInformations = New System.Windows.Forms.GroupBox()
        Me.lblIneNonRenseigne = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlTS = New System.Windows.Forms.Panel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblQualite = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDivision = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlELRETRA = New System.Windows.Forms.Panel()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPeriode = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCreance = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPrenom = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblNom = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtRevenuFiscal = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.lblTitreRevenuFiscal = New Infragistics.Win.Misc.UltraLabel()
        Me.txtNbEnfants = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.lblTitreNbEnfants = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler()
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk()
        Me.grpInfosFoyer = New System.Windows.Forms.GroupBox()
        Me.pnlValraZo1 = New System.Windows.Forms.Panel()
        Me.cboTypeJustQf = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreTypeJustQf = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlValraZo2 = New System.Windows.Forms.Panel()
        Me.cboStatut = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreStatut = New Infragistics.Win.Misc.UltraLabel()
        Me.cboBareme = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreBareme = New Infragistics.Win.Misc.UltraLabel()
        Me.chkInfosFoyerForcees = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpUtilisateurDossier = New System.Windows.Forms.GroupBox()
        Me.txtPrenomUtilisateur = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtNomUtilisateur = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitrePrenomUtilisateur = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreNomUtilisateur = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdHoteInscription = New System.Windows.Forms.Button()
        Me.lnkCalculQFM = New System.Windows.Forms.LinkLabel()
        Me.grpInformations.SuspendLayout()
        Me.pnlTS.SuspendLayout()
        Me.pnlELRETRA.SuspendLayout()
        Me.grpInfosFoyer.SuspendLayout()
        Me.pnlValraZo1.SuspendLayout()
        CType(Me.cboTypeJustQf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlValraZo2.SuspendLayout()
        CType(Me.cboStatut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBareme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUtilisateurDossier.SuspendLayout()
        CType(Me.txtPrenomUtilisateur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNomUtilisateur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpInformations
        '
        Me.grpInformations.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpInformations.BackColor = System.Drawing.Color.Transparent
        Me.grpInformations.Controls.Add(Me.lblIneNonRenseigne)
        Me.grpInformations.Controls.Add(Me.pnlTS)
        Me.grpInformations.Controls.Add(Me.pnlELRETRA)
        Me.grpInformations.Controls.Add(Me.lblPrenom)
        Me.grpInformations.Controls.Add(Me.UltraLabel5)
        Me.grpInformations.Controls.Add(Me.lblNom)
        Me.grpInformations.Controls.Add(Me.UltraLabel2)
        Me.grpInformations.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpInformations.Location = New System.Drawing.Point(150, 12)
        Me.grpInformations.Name = "grpInformations"
        Me.grpInformations.Size = New System.Drawing.Size(494, 128)
        Me.grpInformations.TabIndex = 1
        Me.grpInformations.TabStop = False
        Me.grpInformations.Text = "Identification de la créance"
        '
        'lblIneNonRenseigne
        '
        Appearance11.ForeColor = System.Drawing.Color.Red
        Appearance11.ForeColorDisabled = System.Drawing.Color.Red
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblIneNonRenseigne.Appearance = Appearance11
        Me.lblIneNonRenseigne.AutoSize = True
        Me.lblIneNonRenseigne.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblIneNonRenseigne.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblIneNonRenseigne.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblIneNonRenseigne.Location = New System.Drawing.Point(16, 109)
        Me.lblIneNonRenseigne.Name = "lblIneNonRenseigne"
        Me.lblIneNonRenseigne.Size = New System.Drawing.Size(462, 15)
        Me.lblIneNonRenseigne.TabIndex = 20
        Me.lblIneNonRenseigne.Text = "L'I.N.E. de cet élève n'est pas renseigné. Il est conseillé de le saisir sur sa fi" & _
            "che."
        Me.lblIneNonRenseigne.Visible = False
        '
        'pnlTS
        '
        Me.pnlTS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTS.Controls.Add(Me.UltraLabel3)
        Me.pnlTS.Controls.Add(Me.lblQualite)
        Me.pnlTS.Controls.Add(Me.lblDivision)
        Me.pnlTS.Controls.Add(Me.UltraLabel1)
        Me.pnlTS.Location = New System.Drawing.Point(12, 63)
        Me.pnlTS.Name = "pnlTS"
        Me.pnlTS.Size = New System.Drawing.Size(476, 43)
        Me.pnlTS.TabIndex = 4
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
        Me.UltraLabel3.Location = New System.Drawing.Point(4, 4)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(58, 15)
        Me.UltraLabel3.TabIndex = 2
        Me.UltraLabel3.Text = "Division :"
        '
        'lblQualite
        '
        Me.lblQualite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Left"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblQualite.Appearance = Appearance10
        Me.lblQualite.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblQualite.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblQualite.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblQualite.Location = New System.Drawing.Point(68, 25)
        Me.lblQualite.Name = "lblQualite"
        Me.lblQualite.Size = New System.Drawing.Size(405, 15)
        Me.lblQualite.TabIndex = 1
        '
        'lblDivision
        '
        Me.lblDivision.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance20.ForeColor = System.Drawing.Color.Black
        Appearance20.ForeColorDisabled = System.Drawing.Color.Black
        Appearance20.TextHAlignAsString = "Left"
        Appearance20.TextVAlignAsString = "Middle"
        Me.lblDivision.Appearance = Appearance20
        Me.lblDivision.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDivision.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblDivision.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDivision.Location = New System.Drawing.Point(68, 4)
        Me.lblDivision.Name = "lblDivision"
        Me.lblDivision.Size = New System.Drawing.Size(405, 15)
        Me.lblDivision.TabIndex = 3
        '
        'UltraLabel1
        '
        Appearance19.ForeColor = System.Drawing.Color.Black
        Appearance19.ForeColorDisabled = System.Drawing.Color.Black
        Appearance19.TextHAlignAsString = "Left"
        Appearance19.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance19
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(4, 25)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(54, 15)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Qualité :"
        '
        'pnlELRETRA
        '
        Me.pnlELRETRA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlELRETRA.Controls.Add(Me.UltraLabel6)
        Me.pnlELRETRA.Controls.Add(Me.lblPeriode)
        Me.pnlELRETRA.Controls.Add(Me.UltraLabel7)
        Me.pnlELRETRA.Controls.Add(Me.lblCreance)
        Me.pnlELRETRA.Location = New System.Drawing.Point(12, 63)
        Me.pnlELRETRA.Name = "pnlELRETRA"
        Me.pnlELRETRA.Size = New System.Drawing.Size(476, 47)
        Me.pnlELRETRA.TabIndex = 19
        Me.pnlELRETRA.Visible = False
        '
        'UltraLabel6
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.ForeColorDisabled = System.Drawing.Color.Black
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.UltraLabel6.Appearance = Appearance12
        Me.UltraLabel6.AutoSize = True
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel6.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel6.Location = New System.Drawing.Point(4, 4)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(56, 15)
        Me.UltraLabel6.TabIndex = 4
        Me.UltraLabel6.Text = "Période :"
        '
        'lblPeriode
        '
        Me.lblPeriode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance17.ForeColor = System.Drawing.Color.Black
        Appearance17.ForeColorDisabled = System.Drawing.Color.Black
        Appearance17.TextHAlignAsString = "Left"
        Appearance17.TextVAlignAsString = "Middle"
        Me.lblPeriode.Appearance = Appearance17
        Me.lblPeriode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblPeriode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPeriode.Location = New System.Drawing.Point(67, 4)
        Me.lblPeriode.Name = "lblPeriode"
        Me.lblPeriode.Size = New System.Drawing.Size(406, 15)
        Me.lblPeriode.TabIndex = 5
        '
        'UltraLabel7
        '
        Appearance18.ForeColor = System.Drawing.Color.Black
        Appearance18.ForeColorDisabled = System.Drawing.Color.Black
        Appearance18.TextHAlignAsString = "Left"
        Appearance18.TextVAlignAsString = "Middle"
        Me.UltraLabel7.Appearance = Appearance18
        Me.UltraLabel7.AutoSize = True
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel7.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel7.Location = New System.Drawing.Point(4, 25)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(59, 15)
        Me.UltraLabel7.TabIndex = 6
        Me.UltraLabel7.Text = "Créance :"
        '
        'lblCreance
        '
        Me.lblCreance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance22.ForeColor = System.Drawing.Color.Black
        Appearance22.ForeColorDisabled = System.Drawing.Color.Black
        Appearance22.TextHAlignAsString = "Left"
        Appearance22.TextVAlignAsString = "Middle"
        Me.lblCreance.Appearance = Appearance22
        Me.lblCreance.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCreance.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblCreance.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCreance.Location = New System.Drawing.Point(67, 25)
        Me.lblCreance.Name = "lblCreance"
        Me.lblCreance.Size = New System.Drawing.Size(406, 15)
        Me.lblCreance.TabIndex = 7
        '
        'lblPrenom
        '
        Me.lblPrenom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance23.ForeColor = System.Drawing.Color.Black
        Appearance23.ForeColorDisabled = System.Drawing.Color.Black
        Appearance23.TextHAlignAsString = "Left"
        Appearance23.TextVAlignAsString = "Middle"
        Me.lblPrenom.Appearance = Appearance23
        Me.lblPrenom.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPrenom.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblPrenom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPrenom.Location = New System.Drawing.Point(79, 46)
        Me.lblPrenom.Name = "lblPrenom"
        Me.lblPrenom.Size = New System.Drawing.Size(409, 15)
        Me.lblPrenom.TabIndex = 3
        '
        'UltraLabel5
        '
        Appearance24.ForeColor = System.Drawing.Color.Black
        Appearance24.ForeColorDisabled = System.Drawing.Color.Black
        Appearance24.TextHAlignAsString = "Left"
        Appearance24.TextVAlignAsString = "Middle"
        Me.UltraLabel5.Appearance = Appearance24
        Me.UltraLabel5.AutoSize = True
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel5.Location = New System.Drawing.Point(16, 46)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(57, 15)
        Me.UltraLabel5.TabIndex = 2
        Me.UltraLabel5.Text = "Prénom :"
        '
        'lblNom
        '
        Me.lblNom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.ForeColor = System.Drawing.Color.Black
        Appearance16.ForeColorDisabled = System.Drawing.Color.Black
        Appearance16.TextHAlignAsString = "Left"
        Appearance16.TextVAlignAsString = "Middle"
        Me.lblNom.Appearance = Appearance16
        Me.lblNom.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNom.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblNom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNom.Location = New System.Drawing.Point(79, 25)
        Me.lblNom.Name = "lblNom"
        Me.lblNom.Size = New System.Drawing.Size(409, 15)
        Me.lblNom.TabIndex = 1
        '
        'UltraLabel2
        '
        Appearance14.ForeColor = System.Drawing.Color.Black
        Appearance14.ForeColorDisabled = System.Drawing.Color.Black
        Appearance14.TextHAlignAsString = "Left"
        Appearance14.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance14
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(16, 25)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(40, 15)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Nom :"
        '
        'txtRevenuFiscal
        '
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance25.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance25.TextHAlignAsString = "Right"
        Me.txtRevenuFiscal.Appearance = Appearance25
        Me.txtRevenuFiscal.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtRevenuFiscal.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[Decimal]
        Me.txtRevenuFiscal.InputMask = "nnnnnnn.nn"
        Me.txtRevenuFiscal.Location = New System.Drawing.Point(164, 48)
        Me.txtRevenuFiscal.MaxValue = 9999999.99R
        Me.txtRevenuFiscal.MinValue = "0"
        Me.txtRevenuFiscal.Name = "txtRevenuFiscal"
        Me.txtRevenuFiscal.Size = New System.Drawing.Size(105, 21)
        Me.txtRevenuFiscal.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.txtRevenuFiscal.TabIndex = 2
        '
        'lblTitreRevenuFiscal
        '
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblTitreRevenuFiscal.Appearance = Appearance15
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
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance6.TextHAlignAsString = "Right"
        Me.txtNbEnfants.Appearance = Appearance6
        Me.txtNbEnfants.DisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtNbEnfants.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Int16
        Me.txtNbEnfants.InputMask = "nnn"
        Me.txtNbEnfants.Location = New System.Drawing.Point(426, 48)
        Me.txtNbEnfants.MaxValue = "999"
        Me.txtNbEnfants.MinValue = "0"
        Me.txtNbEnfants.Name = "txtNbEnfants"
        Me.txtNbEnfants.Nullable = False
        Me.txtNbEnfants.Size = New System.Drawing.Size(60, 21)
        Me.txtNbEnfants.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.txtNbEnfants.TabIndex = 4
        Me.txtNbEnfants.Text = "0"
        Me.txtNbEnfants.Visible = False
        '
        'lblTitreNbEnfants
        '
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblTitreNbEnfants.Appearance = Appearance9
        Me.lblTitreNbEnfants.AutoSize = True
        Me.lblTitreNbEnfants.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNbEnfants.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNbEnfants.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbEnfants.Location = New System.Drawing.Point(301, 52)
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
        Me.cmdAnnuler.Location = New System.Drawing.Point(409, 396)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 5
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(314, 391)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 4
        '
        'grpInfosFoyer
        '
        Me.grpInfosFoyer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpInfosFoyer.Controls.Add(Me.lblTitreNbEnfants)
        Me.grpInfosFoyer.Controls.Add(Me.lnkCalculQFM)
        Me.grpInfosFoyer.Controls.Add(Me.pnlValraZo1)
        Me.grpInfosFoyer.Controls.Add(Me.pnlValraZo2)
        Me.grpInfosFoyer.Controls.Add(Me.cboBareme)
        Me.grpInfosFoyer.Controls.Add(Me.lblTitreBareme)
        Me.grpInfosFoyer.Controls.Add(Me.chkInfosFoyerForcees)
        Me.grpInfosFoyer.Controls.Add(Me.txtNbEnfants)
        Me.grpInfosFoyer.Controls.Add(Me.lblTitreRevenuFiscal)
        Me.grpInfosFoyer.Controls.Add(Me.txtRevenuFiscal)
        Me.grpInfosFoyer.Location = New System.Drawing.Point(150, 151)
        Me.grpInfosFoyer.Name = "grpInfosFoyer"
        Me.grpInfosFoyer.Size = New System.Drawing.Size(495, 143)
        Me.grpInfosFoyer.TabIndex = 2
        Me.grpInfosFoyer.TabStop = False
        Me.grpInfosFoyer.Text = "Informations du foyer"
        '
        'pnlValraZo1
        '
        Me.pnlValraZo1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlValraZo1.Controls.Add(Me.cboTypeJustQf)
        Me.pnlValraZo1.Controls.Add(Me.lblTitreTypeJustQf)
        Me.pnlValraZo1.Location = New System.Drawing.Point(13, 17)
        Me.pnlValraZo1.Name = "pnlValraZo1"
        Me.pnlValraZo1.Size = New System.Drawing.Size(476, 27)
        Me.pnlValraZo1.TabIndex = 0
        '
        'cboTypeJustQf
        '
        Me.cboTypeJustQf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance21.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance21.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboTypeJustQf.Appearance = Appearance21
        Me.cboTypeJustQf.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboTypeJustQf.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTypeJustQf.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboTypeJustQf.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboTypeJustQf.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboTypeJustQf.Location = New System.Drawing.Point(151, 3)
        Me.cboTypeJustQf.Name = "cboTypeJustQf"
        Me.cboTypeJustQf.Size = New System.Drawing.Size(322, 23)
        Me.cboTypeJustQf.TabIndex = 1
        '
        'lblTitreTypeJustQf
        '
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblTitreTypeJustQf.Appearance = Appearance13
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
        Me.pnlValraZo2.Location = New System.Drawing.Point(13, 99)
        Me.pnlValraZo2.Name = "pnlValraZo2"
        Me.pnlValraZo2.Size = New System.Drawing.Size(476, 31)
        Me.pnlValraZo2.TabIndex = 7
        Me.pnlValraZo2.Visible = False
        '
        'cboStatut
        '
        Me.cboStatut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboStatut.Appearance = Appearance1
        Me.cboStatut.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboStatut.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboStatut.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboStatut.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboStatut.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboStatut.Location = New System.Drawing.Point(151, 4)
        Me.cboStatut.Name = "cboStatut"
        Me.cboStatut.Size = New System.Drawing.Size(172, 23)
        Me.cboStatut.TabIndex = 1
        '
        'lblTitreStatut
        '
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblTitreStatut.Appearance = Appearance4
        Me.lblTitreStatut.AutoSize = True
        Me.lblTitreStatut.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreStatut.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreStatut.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreStatut.Location = New System.Drawing.Point(3, 8)
        Me.lblTitreStatut.Name = "lblTitreStatut"
        Me.lblTitreStatut.Size = New System.Drawing.Size(97, 15)
        Me.lblTitreStatut.TabIndex = 0
        Me.lblTitreStatut.Text = "Statut de l'élève"
        '
        'cboBareme
        '
        Me.cboBareme.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboBareme.Appearance = Appearance3
        Me.cboBareme.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBareme.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboBareme.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboBareme.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboBareme.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboBareme.Location = New System.Drawing.Point(164, 75)
        Me.cboBareme.Name = "cboBareme"
        Me.cboBareme.Size = New System.Drawing.Size(322, 23)
        Me.cboBareme.TabIndex = 6
        '
        'lblTitreBareme
        '
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreBareme.Appearance = Appearance5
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
        Appearance7.FontData.BoldAsString = "False"
        Appearance7.FontData.Name = "Verdana"
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkInfosFoyerForcees.Appearance = Appearance7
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
        Me.grpUtilisateurDossier.Location = New System.Drawing.Point(150, 305)
        Me.grpUtilisateurDossier.Name = "grpUtilisateurDossier"
        Me.grpUtilisateurDossier.Size = New System.Drawing.Size(495, 78)
        Me.grpUtilisateurDossier.TabIndex = 3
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
        Appearance8.ForeColor = System.Drawing.Color.Black
        Appearance8.ForeColorDisabled = System.Drawing.Color.Black
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Middle"
        Me.lblTitrePrenomUtilisateur.Appearance = Appearance8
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
        Appearance26.ForeColor = System.Drawing.Color.Black
        Appearance26.ForeColorDisabled = System.Drawing.Color.Black
        Appearance26.TextHAlignAsString = "Left"
        Appearance26.TextVAlignAsString = "Middle"
        Me.lblTitreNomUtilisateur.Appearance = Appearance26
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
        'cmdHoteInscription
        '
        Me.cmdHoteInscription.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHoteInscription.Image = CType(resources.GetObject("cmdHoteInscription.Image"), System.Drawing.Image)
        Me.cmdHoteInscription.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdHoteInscription.Location = New System.Drawing.Point(516, 396)
        Me.cmdHoteInscription.Name = "cmdHoteInscription"
        Me.cmdHoteInscription.Size = New System.Drawing.Size(129, 28)
        Me.cmdHoteInscription.TabIndex = 6
        Me.cmdHoteInscription.Text = "Année suivante"
        Me.cmdHoteInscription.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdHoteInscription.UseVisualStyleBackColor = True
        '
        'lnkCalculQFM
        '
        Me.lnkCalculQFM.AutoSize = True
        Me.lnkCalculQFM.Location = New System.Drawing.Point(275, 52)
        Me.lnkCalculQFM.Name = "lnkCalculQFM"
        Me.lnkCalculQFM.Size = New System.Drawing.Size(132, 13)
        Me.lnkCalculQFM.TabIndex = 8
        Me.lnkCalculQFM.TabStop = True
        Me.lnkCalculQFM.Text = "Aide au calcul du QFM"
        Me.lnkCalculQFM.Visible = False
        '
        'frmInfosFoyer
        '
        Me.ClientSize = New System.Drawing.Size(652, 435)
        Me.Controls.Add(Me.cmdHoteInscription)
        Me.Controls.Add(Me.grpUtilisateurDossier)
        Me.Controls.Add(Me.grpInfosFoyer)
        Me.Controls.Add(Me.grpInformations)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.KeyPreview = True
        Me.Name = "frmInfosFoyer"
        Me.Text = "Définition des informations du foyer"
        Me.Titre = "Informations du foyer"
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.grpInformations, 0)
        Me.Controls.SetChildIndex(Me.grpInfosFoyer, 0)
        Me.Controls.SetChildIndex(Me.grpUtilisateurDossier, 0)
        Me.Controls.SetChildIndex(Me.cmdHoteInscription, 0)
        Me.grpInformations.ResumeLayout(False)
        Me.grpInformations.PerformLayout()
        Me.pnlTS.ResumeLayout(False)
        Me.pnlTS.PerformLayout()
        Me.pnlELRETRA.ResumeLayout(False)
        Me.pnlELRETRA.PerformLayout()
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
        Me.ResumeLayout(False)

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
    Friend WithEvents lblCreance As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPrenom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpInfosFoyer As System.Windows.Forms.GroupBox
    Friend WithEvents lblPeriode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkInfosFoyerForcees As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblTitreBareme As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboBareme As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents pnlELRETRA As System.Windows.Forms.Panel
    Friend WithEvents lblQualite As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDivision As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlTS As System.Windows.Forms.Panel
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
    Friend WithEvents cmdHoteInscription As System.Windows.Forms.Button
    Friend WithEvents pnlValraZo1 As System.Windows.Forms.Panel
    Friend WithEvents lblIneNonRenseigne As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lnkCalculQFM As System.Windows.Forms.LinkLabel
End Class
