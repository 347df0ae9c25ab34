Option Strict Off
Option Explicit On


Imports Infragistics.Win.UltraWinEditors

Imports System.Data.SqlClient

Imports VELRELIA.Data.DonneesComptables
Imports VELRELIA.Data.DonneesParametrage
Imports VELRELIA.Data.DAO.Parametrage


Imports System.Math
Imports VELRELIA.Environnement
Imports VELRELIA.Data
Imports VELRELIA.Passe
Imports VELRELIA.Data.Exploitation
Imports VELRELIA.Data.Stocks
Imports VELRELIA.Data.Comptabilite
Imports VELRELIA.Globales.Affectation
Imports VELRELIA.Environnement.EnvConsts
Imports VELRELIA.Globales.AppMain
Imports VELRELIA.Forms

Partial Public Class frmSelf
    Inherits FormTS

#Region " Code généré par le Concepteur Windows Form "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelf))
        '
        'lblAsterisque2Com
        '
        Me.lblAsterisque2Com.Name = "lblAsterisque2Com"
        Me.lblAsterisque2Com.Size = New System.Drawing.Size(15, 10)
        Me.lblAsterisque2Com.TabIndex = 0
        Me.lblAsterisque2Com.Text = "*"
        '
        'lblAsterisque1Com
        '
        appearance7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblAsterisque1Com.Appearance = appearance7
        Me.lblAsterisque1Com.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAsterisque1Com.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsterisque1Com.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAsterisque1Com.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAsterisque1Com.Location = New System.Drawing.Point(17, 240)
        Me.lblAsterisque1Com.Name = "lblAsterisque1Com"
        Me.lblAsterisque1Com.Size = New System.Drawing.Size(15, 10)
        Me.lblAsterisque1Com.TabIndex = 0
        Me.lblAsterisque1Com.Text = "*"
        '
        'fraForceCom
        '
        Me.fraForceCom.BackColorInternal = System.Drawing.Color.Transparent
        Me.fraForceCom.Controls.Add(Me.chkAutorisationComBorneInterdit)
        Me.fraForceCom.Controls.Add(Me.chkAutorisationComQuota)
        Me.fraForceCom.Controls.Add(Me.chkAutorisationComOublieCarteArg)
        Me.fraForceCom.Controls.Add(Me.chkAutorisationComOublieCarteFor)
        Me.fraForceCom.Controls.Add(Me.chkAutorisationComNonPrevu)
        Me.fraForceCom.Controls.Add(Me.chkAutorisationComNonReserve)
        Me.fraForceCom.Controls.Add(Me.chkAutorisationComSoldeNeg)
        Me.fraForceCom.Controls.Add(Me.chkAutorisationComHorsPlage)
        Me.fraForceCom.Controls.Add(Me.chkAutorisationComOpp)
        Me.fraForceCom.Controls.Add(Me.chkAutorisationComPassageMulti)
        Me.fraForceCom.Enabled = False
        Me.fraForceCom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraForceCom.ForeColor = System.Drawing.Color.Transparent
        appearance18.ForeColor = System.Drawing.Color.Blue
        appearance18.ForeColorDisabled = System.Drawing.Color.Blue
        Me.fraForceCom.HeaderAppearance = appearance18
        Me.fraForceCom.Location = New System.Drawing.Point(20, 8)
        Me.fraForceCom.Name = "fraForceCom"
        Me.fraForceCom.Size = New System.Drawing.Size(232, 224)
        Me.fraForceCom.TabIndex = 1
        Me.fraForceCom.Text = "Autoriser le forçage sur :"
        '
        'chkAutorisationComBorneInterdit
        '
        appearance22.FontData.BoldAsString = "False"
        appearance22.FontData.Name = "Verdana"
        appearance22.ForeColor = System.Drawing.Color.Black
        appearance22.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationComBorneInterdit.Appearance = appearance22
        Me.chkAutorisationComBorneInterdit.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationComBorneInterdit.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationComBorneInterdit.Location = New System.Drawing.Point(13, 200)
        Me.chkAutorisationComBorneInterdit.Name = "chkAutorisationComBorneInterdit"
        Me.chkAutorisationComBorneInterdit.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationComBorneInterdit.TabIndex = 10
        Me.chkAutorisationComBorneInterdit.Text = "Borne interdite"
        '
        'chkAutorisationComQuota
        '
        appearance17.FontData.BoldAsString = "False"
        appearance17.FontData.Name = "Verdana"
        appearance17.ForeColor = System.Drawing.Color.Black
        appearance17.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationComQuota.Appearance = appearance17
        Me.chkAutorisationComQuota.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationComQuota.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationComQuota.Location = New System.Drawing.Point(13, 180)
        Me.chkAutorisationComQuota.Name = "chkAutorisationComQuota"
        Me.chkAutorisationComQuota.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationComQuota.TabIndex = 9
        Me.chkAutorisationComQuota.Text = "Quota dépassé"
        '
        'chkAutorisationComOublieCarteArg
        '
        appearance16.FontData.BoldAsString = "False"
        appearance16.FontData.Name = "Verdana"
        appearance16.ForeColor = System.Drawing.Color.Black
        appearance16.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationComOublieCarteArg.Appearance = appearance16
        Me.chkAutorisationComOublieCarteArg.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationComOublieCarteArg.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationComOublieCarteArg.Location = New System.Drawing.Point(13, 20)
        Me.chkAutorisationComOublieCarteArg.Name = "chkAutorisationComOublieCarteArg"
        Me.chkAutorisationComOublieCarteArg.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationComOublieCarteArg.TabIndex = 1
        Me.chkAutorisationComOublieCarteArg.Text = "Carte oubliée en mode argent"
        '
        'chkAutorisationComOublieCarteFor
        '
        appearance15.FontData.BoldAsString = "False"
        appearance15.FontData.Name = "Verdana"
        appearance15.ForeColor = System.Drawing.Color.Black
        appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationComOublieCarteFor.Appearance = appearance15
        Me.chkAutorisationComOublieCarteFor.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationComOublieCarteFor.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationComOublieCarteFor.Location = New System.Drawing.Point(13, 40)
        Me.chkAutorisationComOublieCarteFor.Name = "chkAutorisationComOublieCarteFor"
        Me.chkAutorisationComOublieCarteFor.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationComOublieCarteFor.TabIndex = 2
        Me.chkAutorisationComOublieCarteFor.Text = "Carte oubliée en mode forfait"
        '
        'chkAutorisationComNonPrevu
        '
        appearance14.FontData.BoldAsString = "False"
        appearance14.FontData.Name = "Verdana"
        appearance14.ForeColor = System.Drawing.Color.Black
        appearance14.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationComNonPrevu.Appearance = appearance14
        Me.chkAutorisationComNonPrevu.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationComNonPrevu.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationComNonPrevu.Location = New System.Drawing.Point(13, 60)
        Me.chkAutorisationComNonPrevu.Name = "chkAutorisationComNonPrevu"
        Me.chkAutorisationComNonPrevu.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationComNonPrevu.TabIndex = 3
        Me.chkAutorisationComNonPrevu.Text = "Repas non prévu"
        '
        'chkAutorisationComNonReserve
        '
        appearance13.FontData.BoldAsString = "False"
        appearance13.FontData.Name = "Verdana"
        appearance13.ForeColor = System.Drawing.Color.Black
        appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationComNonReserve.Appearance = appearance13
        Me.chkAutorisationComNonReserve.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationComNonReserve.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationComNonReserve.Location = New System.Drawing.Point(13, 80)
        Me.chkAutorisationComNonReserve.Name = "chkAutorisationComNonReserve"
        Me.chkAutorisationComNonReserve.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationComNonReserve.TabIndex = 4
        Me.chkAutorisationComNonReserve.Text = "Repas non réservé"
        '
        'chkAutorisationComSoldeNeg
        '
        appearance12.FontData.BoldAsString = "False"
        appearance12.FontData.Name = "Verdana"
        appearance12.ForeColor = System.Drawing.Color.Black
        appearance12.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationComSoldeNeg.Appearance = appearance12
        Me.chkAutorisationComSoldeNeg.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationComSoldeNeg.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationComSoldeNeg.Location = New System.Drawing.Point(13, 100)
        Me.chkAutorisationComSoldeNeg.Name = "chkAutorisationComSoldeNeg"
        Me.chkAutorisationComSoldeNeg.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationComSoldeNeg.TabIndex = 5
        Me.chkAutorisationComSoldeNeg.Text = "Solde insuffisant"
        '
        'chkAutorisationComHorsPlage
        '
        appearance11.FontData.BoldAsString = "False"
        appearance11.FontData.Name = "Verdana"
        appearance11.ForeColor = System.Drawing.Color.Black
        appearance11.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationComHorsPlage.Appearance = appearance11
        Me.chkAutorisationComHorsPlage.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationComHorsPlage.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationComHorsPlage.Location = New System.Drawing.Point(13, 120)
        Me.chkAutorisationComHorsPlage.Name = "chkAutorisationComHorsPlage"
        Me.chkAutorisationComHorsPlage.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationComHorsPlage.TabIndex = 6
        Me.chkAutorisationComHorsPlage.Text = "Hors plage horaire"
        '
        'chkAutorisationComOpp
        '
        appearance10.FontData.BoldAsString = "False"
        appearance10.FontData.Name = "Verdana"
        appearance10.ForeColor = System.Drawing.Color.Black
        appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationComOpp.Appearance = appearance10
        Me.chkAutorisationComOpp.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationComOpp.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationComOpp.Location = New System.Drawing.Point(13, 160)
        Me.chkAutorisationComOpp.Name = "chkAutorisationComOpp"
        Me.chkAutorisationComOpp.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationComOpp.TabIndex = 8
        Me.chkAutorisationComOpp.Text = "Opposition"
        '
        'chkAutorisationComPassageMulti
        '
        appearance9.FontData.BoldAsString = "False"
        appearance9.FontData.Name = "Verdana"
        appearance9.ForeColor = System.Drawing.Color.Black
        appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationComPassageMulti.Appearance = appearance9
        Me.chkAutorisationComPassageMulti.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationComPassageMulti.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationComPassageMulti.Location = New System.Drawing.Point(13, 140)
        Me.chkAutorisationComPassageMulti.Name = "chkAutorisationComPassageMulti"
        Me.chkAutorisationComPassageMulti.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationComPassageMulti.TabIndex = 7
        Me.chkAutorisationComPassageMulti.Text = "Passages multiples"
        '
        'lblTitreExploitSelf_NbMulti_Com_Arg
        '
        appearance19.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreExploitSelf_NbMulti_Com_Arg.Appearance = appearance19
        Me.lblTitreExploitSelf_NbMulti_Com_Arg.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreExploitSelf_NbMulti_Com_Arg.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreExploitSelf_NbMulti_Com_Arg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreExploitSelf_NbMulti_Com_Arg.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreExploitSelf_NbMulti_Com_Arg.Location = New System.Drawing.Point(34, 240)
        Me.lblTitreExploitSelf_NbMulti_Com_Arg.Name = "lblTitreExploitSelf_NbMulti_Com_Arg"
        Me.lblTitreExploitSelf_NbMulti_Com_Arg.Size = New System.Drawing.Size(160, 32)
        Me.lblTitreExploitSelf_NbMulti_Com_Arg.TabIndex = 0
        Me.lblTitreExploitSelf_NbMulti_Com_Arg.Text = "Nombre de passages autorisés en mode argent"
        '
        'lblTitreExploitSelf_NbMulti_Com_For
        '
        appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreExploitSelf_NbMulti_Com_For.Appearance = appearance6
        Me.lblTitreExploitSelf_NbMulti_Com_For.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreExploitSelf_NbMulti_Com_For.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreExploitSelf_NbMulti_Com_For.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreExploitSelf_NbMulti_Com_For.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreExploitSelf_NbMulti_Com_For.Location = New System.Drawing.Point(34, 273)
        Me.lblTitreExploitSelf_NbMulti_Com_For.Name = "lblTitreExploitSelf_NbMulti_Com_For"
        Me.lblTitreExploitSelf_NbMulti_Com_For.Size = New System.Drawing.Size(160, 32)
        Me.lblTitreExploitSelf_NbMulti_Com_For.TabIndex = 0
        Me.lblTitreExploitSelf_NbMulti_Com_For.Text = "Nombre de passages autorisés en mode forfait"
        '
        'cptExploitSelf_NbMulti_Com_Arg
        '
        appearance36.BackColor = System.Drawing.SystemColors.Window
        appearance36.BackColorDisabled = System.Drawing.SystemColors.Window
        appearance36.ForeColor = System.Drawing.SystemColors.WindowText
        appearance36.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cptExploitSelf_NbMulti_Com_Arg.Appearance = appearance36
        Me.cptExploitSelf_NbMulti_Com_Arg.Enabled = False
        Me.cptExploitSelf_NbMulti_Com_Arg.Location = New System.Drawing.Point(198, 244)
        Me.cptExploitSelf_NbMulti_Com_Arg.MaskInput = "nnn"
        Me.cptExploitSelf_NbMulti_Com_Arg.MaxValue = 999
        Me.cptExploitSelf_NbMulti_Com_Arg.MinValue = 0
        Me.cptExploitSelf_NbMulti_Com_Arg.Name = "cptExploitSelf_NbMulti_Com_Arg"
        Me.cptExploitSelf_NbMulti_Com_Arg.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cptExploitSelf_NbMulti_Com_Arg.Size = New System.Drawing.Size(54, 22)
        Me.cptExploitSelf_NbMulti_Com_Arg.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.cptExploitSelf_NbMulti_Com_Arg.TabIndex = 2
        '
        'cptExploitSelf_NbMulti_Com_For
        '
        appearance23.BackColor = System.Drawing.SystemColors.Window
        appearance23.BackColorDisabled = System.Drawing.SystemColors.Window
        appearance23.ForeColor = System.Drawing.SystemColors.WindowText
        appearance23.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cptExploitSelf_NbMulti_Com_For.Appearance = appearance23
        Me.cptExploitSelf_NbMulti_Com_For.Enabled = False
        Me.cptExploitSelf_NbMulti_Com_For.Location = New System.Drawing.Point(198, 278)
        Me.cptExploitSelf_NbMulti_Com_For.MaskInput = "nnn"
        Me.cptExploitSelf_NbMulti_Com_For.MaxValue = 999
        Me.cptExploitSelf_NbMulti_Com_For.MinValue = 0
        Me.cptExploitSelf_NbMulti_Com_For.Name = "cptExploitSelf_NbMulti_Com_For"
        Me.cptExploitSelf_NbMulti_Com_For.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cptExploitSelf_NbMulti_Com_For.Size = New System.Drawing.Size(54, 22)
        Me.cptExploitSelf_NbMulti_Com_For.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.cptExploitSelf_NbMulti_Com_For.TabIndex = 3
        '
        'tabPageStg
        '
        Me.tabPageStg.Controls.Add(Me.UltraLabel8)
        Me.tabPageStg.Controls.Add(Me.cptExploitSelf_NbRepasNeg_Stg)
        Me.tabPageStg.Controls.Add(Me.lblAsterisque2Stg)
        Me.tabPageStg.Controls.Add(Me.lblAsterisque1Stg)
        Me.tabPageStg.Controls.Add(Me.fraForceStg)
        Me.tabPageStg.Controls.Add(Me.lblTitreExploitSelf_NbMulti_Stg_Arg)
        Me.tabPageStg.Controls.Add(Me.lblTitreExploitSelf_NbMulti_Stg_For)
        Me.tabPageStg.Controls.Add(Me.cptExploitSelf_NbMulti_Stg_Arg)
        Me.tabPageStg.Controls.Add(Me.cptExploitSelf_NbMulti_Stg_For)
        Me.tabPageStg.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageStg.Name = "tabPageStg"
        Me.tabPageStg.Size = New System.Drawing.Size(278, 346)
        '
        'UltraLabel8
        '
        appearance24.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel8.Appearance = appearance24
        Me.UltraLabel8.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel8.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraLabel8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel8.Location = New System.Drawing.Point(34, 307)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(139, 32)
        Me.UltraLabel8.TabIndex = 10
        Me.UltraLabel8.Text = "Nombre de repas autorisés en négatif"
        '
        'cptExploitSelf_NbRepasNeg_Stg
        '
        appearance25.BackColor = System.Drawing.SystemColors.Window
        appearance25.BackColorDisabled = System.Drawing.SystemColors.Window
        appearance25.ForeColor = System.Drawing.SystemColors.WindowText
        appearance25.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cptExploitSelf_NbRepasNeg_Stg.Appearance = appearance25
        Me.cptExploitSelf_NbRepasNeg_Stg.Enabled = False
        Me.cptExploitSelf_NbRepasNeg_Stg.Location = New System.Drawing.Point(198, 312)
        Me.cptExploitSelf_NbRepasNeg_Stg.MaskInput = "nnn"
        Me.cptExploitSelf_NbRepasNeg_Stg.MaxValue = 999
        Me.cptExploitSelf_NbRepasNeg_Stg.MinValue = 0
        Me.cptExploitSelf_NbRepasNeg_Stg.Name = "cptExploitSelf_NbRepasNeg_Stg"
        Me.cptExploitSelf_NbRepasNeg_Stg.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cptExploitSelf_NbRepasNeg_Stg.Size = New System.Drawing.Size(54, 22)
        Me.cptExploitSelf_NbRepasNeg_Stg.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.cptExploitSelf_NbRepasNeg_Stg.TabIndex = 12
        Me.ToolTip.SetToolTip(Me.cptExploitSelf_NbRepasNeg_Stg, "Autorise un dépassement de ""n"" repas en négatif." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pour valider ce paramètre," & _
                " laissez décoché l'autorisation " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de dépassement du solde en négatif sur l" & _
                "a fiche hôte.")
        '
        'lblAsterisque2Stg
        '
        appearance26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        appearance26.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblAsterisque2Stg.Appearance = appearance26
        Me.lblAsterisque2Stg.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAsterisque2Stg.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsterisque2Stg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAsterisque2Stg.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAsterisque2Stg.Location = New System.Drawing.Point(17, 273)
        Me.lblAsterisque2Stg.Name = "lblAsterisque2Stg"
        Me.lblAsterisque2Stg.Size = New System.Drawing.Size(15, 10)
        Me.lblAsterisque2Stg.TabIndex = 0
        Me.lblAsterisque2Stg.Text = "*"
        '
        'lblAsterisque1Stg
        '
        appearance27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        appearance27.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblAsterisque1Stg.Appearance = appearance27
        Me.lblAsterisque1Stg.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAsterisque1Stg.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsterisque1Stg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAsterisque1Stg.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAsterisque1Stg.Location = New System.Drawing.Point(17, 240)
        Me.lblAsterisque1Stg.Name = "lblAsterisque1Stg"
        Me.lblAsterisque1Stg.Size = New System.Drawing.Size(15, 10)
        Me.lblAsterisque1Stg.TabIndex = 0
        Me.lblAsterisque1Stg.Text = "*"
        '
        'fraForceStg
        '
        Me.fraForceStg.BackColorInternal = System.Drawing.Color.Transparent
        Me.fraForceStg.Controls.Add(Me.chkAutorisationStgBorneInterdit)
        Me.fraForceStg.Controls.Add(Me.chkAutorisationStgQuota)
        Me.fraForceStg.Controls.Add(Me.chkAutorisationStgOublieCarteArg)
        Me.fraForceStg.Controls.Add(Me.chkAutorisationStgOublieCarteFor)
        Me.fraForceStg.Controls.Add(Me.chkAutorisationStgNonPrevu)
        Me.fraForceStg.Controls.Add(Me.chkAutorisationStgNonReserve)
        Me.fraForceStg.Controls.Add(Me.chkAutorisationStgSoldeNeg)
        Me.fraForceStg.Controls.Add(Me.chkAutorisationStgHorsPlage)
        Me.fraForceStg.Controls.Add(Me.chkAutorisationStgOpp)
        Me.fraForceStg.Controls.Add(Me.chkAutorisationStgPassageMulti)
        Me.fraForceStg.Enabled = False
        Me.fraForceStg.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraForceStg.ForeColor = System.Drawing.Color.Transparent
        appearance61.ForeColor = System.Drawing.Color.Blue
        appearance61.ForeColorDisabled = System.Drawing.Color.Blue
        Me.fraForceStg.HeaderAppearance = appearance61
        Me.fraForceStg.Location = New System.Drawing.Point(20, 8)
        Me.fraForceStg.Name = "fraForceStg"
        Me.fraForceStg.Size = New System.Drawing.Size(232, 224)
        Me.fraForceStg.TabIndex = 1
        Me.fraForceStg.Text = "Autoriser le forçage sur :"
        '
        'chkAutorisationStgBorneInterdit
        '
        appearance60.FontData.BoldAsString = "False"
        appearance60.FontData.Name = "Verdana"
        appearance60.ForeColor = System.Drawing.Color.Black
        appearance60.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationStgBorneInterdit.Appearance = appearance60
        Me.chkAutorisationStgBorneInterdit.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationStgBorneInterdit.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationStgBorneInterdit.Location = New System.Drawing.Point(13, 200)
        Me.chkAutorisationStgBorneInterdit.Name = "chkAutorisationStgBorneInterdit"
        Me.chkAutorisationStgBorneInterdit.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationStgBorneInterdit.TabIndex = 10
        Me.chkAutorisationStgBorneInterdit.Text = "Borne interdite"
        '
        'chkAutorisationStgQuota
        '
        appearance59.FontData.BoldAsString = "False"
        appearance59.FontData.Name = "Verdana"
        appearance59.ForeColor = System.Drawing.Color.Black
        appearance59.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationStgQuota.Appearance = appearance59
        Me.chkAutorisationStgQuota.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationStgQuota.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationStgQuota.Location = New System.Drawing.Point(13, 180)
        Me.chkAutorisationStgQuota.Name = "chkAutorisationStgQuota"
        Me.chkAutorisationStgQuota.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationStgQuota.TabIndex = 9
        Me.chkAutorisationStgQuota.Text = "Quota dépassé"
        '
        'chkAutorisationStgOublieCarteArg
        '
        appearance58.FontData.BoldAsString = "False"
        appearance58.FontData.Name = "Verdana"
        appearance58.ForeColor = System.Drawing.Color.Black
        appearance58.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationStgOublieCarteArg.Appearance = appearance58
        Me.chkAutorisationStgOublieCarteArg.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationStgOublieCarteArg.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationStgOublieCarteArg.Location = New System.Drawing.Point(13, 20)
        Me.chkAutorisationStgOublieCarteArg.Name = "chkAutorisationStgOublieCarteArg"
        Me.chkAutorisationStgOublieCarteArg.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationStgOublieCarteArg.TabIndex = 1
        Me.chkAutorisationStgOublieCarteArg.Text = "Carte oubliée en mode argent"
        '
        'chkAutorisationStgOublieCarteFor
        '
        appearance57.FontData.BoldAsString = "False"
        appearance57.FontData.Name = "Verdana"
        appearance57.ForeColor = System.Drawing.Color.Black
        appearance57.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationStgOublieCarteFor.Appearance = appearance57
        Me.chkAutorisationStgOublieCarteFor.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationStgOublieCarteFor.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationStgOublieCarteFor.Location = New System.Drawing.Point(13, 40)
        Me.chkAutorisationStgOublieCarteFor.Name = "chkAutorisationStgOublieCarteFor"
        Me.chkAutorisationStgOublieCarteFor.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationStgOublieCarteFor.TabIndex = 2
        Me.chkAutorisationStgOublieCarteFor.Text = "Carte oubliée en mode forfait"
        '
        'chkAutorisationStgNonPrevu
        '
        appearance56.FontData.BoldAsString = "False"
        appearance56.FontData.Name = "Verdana"
        appearance56.ForeColor = System.Drawing.Color.Black
        appearance56.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationStgNonPrevu.Appearance = appearance56
        Me.chkAutorisationStgNonPrevu.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationStgNonPrevu.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationStgNonPrevu.Location = New System.Drawing.Point(13, 60)
        Me.chkAutorisationStgNonPrevu.Name = "chkAutorisationStgNonPrevu"
        Me.chkAutorisationStgNonPrevu.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationStgNonPrevu.TabIndex = 3
        Me.chkAutorisationStgNonPrevu.Text = "Repas non prévu"
        '
        'chkAutorisationStgNonReserve
        '
        appearance55.FontData.BoldAsString = "False"
        appearance55.FontData.Name = "Verdana"
        appearance55.ForeColor = System.Drawing.Color.Black
        appearance55.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationStgNonReserve.Appearance = appearance55
        Me.chkAutorisationStgNonReserve.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationStgNonReserve.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationStgNonReserve.Location = New System.Drawing.Point(13, 80)
        Me.chkAutorisationStgNonReserve.Name = "chkAutorisationStgNonReserve"
        Me.chkAutorisationStgNonReserve.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationStgNonReserve.TabIndex = 4
        Me.chkAutorisationStgNonReserve.Text = "Repas non réservé"
        '
        'chkAutorisationStgSoldeNeg
        '
        appearance54.FontData.BoldAsString = "False"
        appearance54.FontData.Name = "Verdana"
        appearance54.ForeColor = System.Drawing.Color.Black
        appearance54.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationStgSoldeNeg.Appearance = appearance54
        Me.chkAutorisationStgSoldeNeg.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationStgSoldeNeg.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationStgSoldeNeg.Location = New System.Drawing.Point(13, 100)
        Me.chkAutorisationStgSoldeNeg.Name = "chkAutorisationStgSoldeNeg"
        Me.chkAutorisationStgSoldeNeg.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationStgSoldeNeg.TabIndex = 5
        Me.chkAutorisationStgSoldeNeg.Text = "Solde insuffisant"
        '
        'chkAutorisationStgHorsPlage
        '
        appearance53.FontData.BoldAsString = "False"
        appearance53.FontData.Name = "Verdana"
        appearance53.ForeColor = System.Drawing.Color.Black
        appearance53.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationStgHorsPlage.Appearance = appearance53
        Me.chkAutorisationStgHorsPlage.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationStgHorsPlage.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationStgHorsPlage.Location = New System.Drawing.Point(13, 120)
        Me.chkAutorisationStgHorsPlage.Name = "chkAutorisationStgHorsPlage"
        Me.chkAutorisationStgHorsPlage.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationStgHorsPlage.TabIndex = 6
        Me.chkAutorisationStgHorsPlage.Text = "Hors plage horaire"
        '
        'chkAutorisationStgOpp
        '
        appearance52.FontData.BoldAsString = "False"
        appearance52.FontData.Name = "Verdana"
        appearance52.ForeColor = System.Drawing.Color.Black
        appearance52.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationStgOpp.Appearance = appearance52
        Me.chkAutorisationStgOpp.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationStgOpp.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationStgOpp.Location = New System.Drawing.Point(13, 160)
        Me.chkAutorisationStgOpp.Name = "chkAutorisationStgOpp"
        Me.chkAutorisationStgOpp.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationStgOpp.TabIndex = 8
        Me.chkAutorisationStgOpp.Text = "Opposition"
        '
        'chkAutorisationStgPassageMulti
        '
        appearance51.FontData.BoldAsString = "False"
        appearance51.FontData.Name = "Verdana"
        appearance51.ForeColor = System.Drawing.Color.Black
        appearance51.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkAutorisationStgPassageMulti.Appearance = appearance51
        Me.chkAutorisationStgPassageMulti.BackColor = System.Drawing.Color.Transparent
        Me.chkAutorisationStgPassageMulti.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutorisationStgPassageMulti.Location = New System.Drawing.Point(13, 140)
        Me.chkAutorisationStgPassageMulti.Name = "chkAutorisationStgPassageMulti"
        Me.chkAutorisationStgPassageMulti.Size = New System.Drawing.Size(200, 16)
        Me.chkAutorisationStgPassageMulti.TabIndex = 7
        Me.chkAutorisationStgPassageMulti.Text = "Passages multiples"
        '
        'lblTitreExploitSelf_NbMulti_Stg_Arg
        '
        appearance31.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreExploitSelf_NbMulti_Stg_Arg.Appearance = appearance31
        Me.lblTitreExploitSelf_NbMulti_Stg_Arg.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreExploitSelf_NbMulti_Stg_Arg.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreExploitSelf_NbMulti_Stg_Arg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreExploitSelf_NbMulti_Stg_Arg.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreExploitSelf_NbMulti_Stg_Arg.Location = New System.Drawing.Point(34, 240)
        Me.lblTitreExploitSelf_NbMulti_Stg_Arg.Name = "lblTitreExploitSelf_NbMulti_Stg_Arg"
        Me.lblTitreExploitSelf_NbMulti_Stg_Arg.Size = New System.Drawing.Size(160, 32)
        Me.lblTitreExploitSelf_NbMulti_Stg_Arg.TabIndex = 0
        Me.lblTitreExploitSelf_NbMulti_Stg_Arg.Text = "Nombre de passages autorisés en mode argent"
        '
        'lblTitreExploitSelf_NbMulti_Stg_For
        '
        appearance20.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreExploitSelf_NbMulti_Stg_For.Appearance = appearance20
        Me.lblTitreExploitSelf_NbMulti_Stg_For.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreExploitSelf_NbMulti_Stg_For.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreExploitSelf_NbMulti_Stg_For.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreExploitSelf_NbMulti_Stg_For.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreExploitSelf_NbMulti_Stg_For.Location = New System.Drawing.Point(34, 273)
        Me.lblTitreExploitSelf_NbMulti_Stg_For.Name = "lblTitreExploitSelf_NbMulti_Stg_For"
        Me.lblTitreExploitSelf_NbMulti_Stg_For.Size = New System.Drawing.Size(160, 32)
        Me.lblTitreExploitSelf_NbMulti_Stg_For.TabIndex = 0
        Me.lblTitreExploitSelf_NbMulti_Stg_For.Text = "Nombre de passages autorisés en mode forfait"
        '
        'cptExploitSelf_NbMulti_Stg_Arg
        '
        appearance48.BackColor = System.Drawing.SystemColors.Window
        appearance48.BackColorDisabled = System.Drawing.SystemColors.Window
        appearance48.ForeColor = System.Drawing.SystemColors.WindowText
        appearance48.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cptExploitSelf_NbMulti_Stg_Arg.Appearance = appearance48
        Me.cptExploitSelf_NbMulti_Stg_Arg.Enabled = False
        Me.cptExploitSelf_NbMulti_Stg_Arg.Location = New System.Drawing.Point(198, 244)
        Me.cptExploitSelf_NbMulti_Stg_Arg.MaskInput = "nnn"
        Me.cptExploitSelf_NbMulti_Stg_Arg.MaxValue = 999
        Me.cptExploitSelf_NbMulti_Stg_Arg.MinValue = 0
        Me.cptExploitSelf_NbMulti_Stg_Arg.Name = "cptExploitSelf_NbMulti_Stg_Arg"
        Me.cptExploitSelf_NbMulti_Stg_Arg.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cptExploitSelf_NbMulti_Stg_Arg.Size = New System.Drawing.Size(54, 22)
        Me.cptExploitSelf_NbMulti_Stg_Arg.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.cptExploitSelf_NbMulti_Stg_Arg.TabIndex = 2
        '
        'cptExploitSelf_NbMulti_Stg_For
        '
        appearance49.BackColor = System.Drawing.SystemColors.Window
        appearance49.BackColorDisabled = System.Drawing.SystemColors.Window
        appearance49.ForeColor = System.Drawing.SystemColors.WindowText
        appearance49.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cptExploitSelf_NbMulti_Stg_For.Appearance = appearance49
        Me.cptExploitSelf_NbMulti_Stg_For.Enabled = False
        Me.cptExploitSelf_NbMulti_Stg_For.Location = New System.Drawing.Point(198, 278)
        Me.cptExploitSelf_NbMulti_Stg_For.MaskInput = "nnn"
        Me.cptExploitSelf_NbMulti_Stg_For.MaxValue = 999
        Me.cptExploitSelf_NbMulti_Stg_For.MinValue = 0
        Me.cptExploitSelf_NbMulti_Stg_For.Name = "cptExploitSelf_NbMulti_Stg_For"
        Me.cptExploitSelf_NbMulti_Stg_For.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cptExploitSelf_NbMulti_Stg_For.Size = New System.Drawing.Size(54, 22)
        Me.cptExploitSelf_NbMulti_Stg_For.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.cptExploitSelf_NbMulti_Stg_For.TabIndex = 3
        '
        'tabPageConfigExploitation
        '
        Me.tabPageConfigExploitation.Controls.Add(Me.GroupBox1)
        Me.tabPageConfigExploitation.Controls.Add(Me.grpAvertissement)
        Me.tabPageConfigExploitation.Controls.Add(Me.cboEtab)
        Me.tabPageConfigExploitation.Controls.Add(Me.grpExploitSelf)
        Me.tabPageConfigExploitation.Controls.Add(Me.lblTexte1)
        Me.tabPageConfigExploitation.Controls.Add(Me.lblAsterisque)
        Me.tabPageConfigExploitation.Controls.Add(Me.tabForcage)
        Me.tabPageConfigExploitation.Controls.Add(Me.BoutonsExploitation)
        Me.tabPageConfigExploitation.Location = New System.Drawing.Point(2, 24)
        Me.tabPageConfigExploitation.Name = "tabPageConfigExploitation"
        Me.tabPageConfigExploitation.Size = New System.Drawing.Size(974, 435)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.UltraPictureBox2)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Location = New System.Drawing.Point(690, 333)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(260, 88)
        Me.GroupBox1.TabIndex = 120
        Me.GroupBox1.TabStop = False
        '
        'UltraPictureBox2
        '
        appearance62.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.Appearance = appearance62
        Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(8, 1)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox2.TabIndex = 119
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.ForeColor = System.Drawing.Color.Navy
        Me.Label42.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label42.Location = New System.Drawing.Point(8, 32)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(246, 48)
        Me.Label42.TabIndex = 118
        Me.Label42.Text = "Pour accepter les passages aux Self pour les dépôts non validés : Voir la rubrique" & _
            " ""Anomalies"" dans l'onglet ""Self avancé"""
        '
        'grpAvertissement
        '
        Me.grpAvertissement.Controls.Add(Me.cptExploitSelf_Seuil_Averto)
        Me.grpAvertissement.Controls.Add(Me.lblTitreAverto3)
        Me.grpAvertissement.Controls.Add(Me.lblTitreAverto1)
        Me.grpAvertissement.Controls.Add(Me.lblTitreAverto2)
        appearance92.ForeColor = System.Drawing.Color.Blue
        appearance92.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpAvertissement.HeaderAppearance = appearance92
        Me.grpAvertissement.Location = New System.Drawing.Point(15, 225)
        Me.grpAvertissement.Name = "grpAvertissement"
        Me.grpAvertissement.Size = New System.Drawing.Size(357, 89)
        Me.grpAvertissement.TabIndex = 5
        Me.grpAvertissement.Text = "Avertissement"
        '
        'cptExploitSelf_Seuil_Averto
        '
        appearance93.BackColor = System.Drawing.SystemColors.Window
        appearance93.BackColorDisabled = System.Drawing.SystemColors.Window
        appearance93.ForeColor = System.Drawing.SystemColors.WindowText
        appearance93.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cptExploitSelf_Seuil_Averto.Appearance = appearance93
        Me.cptExploitSelf_Seuil_Averto.FormatString = ""
        Me.cptExploitSelf_Seuil_Averto.Location = New System.Drawing.Point(195, 44)
        Me.cptExploitSelf_Seuil_Averto.MaskInput = "nnnn"
        Me.cptExploitSelf_Seuil_Averto.MaxValue = 9999
        Me.cptExploitSelf_Seuil_Averto.MinValue = -9999
        Me.cptExploitSelf_Seuil_Averto.Name = "cptExploitSelf_Seuil_Averto"
        Me.cptExploitSelf_Seuil_Averto.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.cptExploitSelf_Seuil_Averto.Size = New System.Drawing.Size(57, 22)
        Me.cptExploitSelf_Seuil_Averto.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.cptExploitSelf_Seuil_Averto.TabIndex = 1
        '
        'lblTitreAverto3
        '
        appearance94.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreAverto3.Appearance = appearance94
        Me.lblTitreAverto3.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAverto3.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreAverto3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreAverto3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAverto3.Location = New System.Drawing.Point(256, 50)
        Me.lblTitreAverto3.Name = "lblTitreAverto3"

    End Sub

#End Region

End Class
