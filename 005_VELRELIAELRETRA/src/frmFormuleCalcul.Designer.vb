<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFormuleCalcul
    Inherits VELRELIA.Forms.FormTS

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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ComponentResourceManager1 As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFormuleCalcul))
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("TOOLTIP DANS LE LOAD", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim ToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Exemple : Somme de toutes les RO de cet élève sur la période." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le total des RO ne peut pas être supérieur au total des Forfaits.", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim ToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le montant de cette aide est égal à : Taux x (Forfaits - RO - Bourse) si (Forfa" & _
                "its - RO - Bourse est positif, 0 sinon." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "On utilise en fait le mêm" & _
                "e principe que celui de la Remise de Principe.", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim ToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le total des réaffectations est égal à la somme des réaffectations reçues sur cet" & _
                "te période moins celles données depuis cette période.", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim ToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ceux encore en attente de validation sur un fichier TG ne sont pas pris en comp" & _
                "te", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.Default)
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
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le montant de cette aide suit le même principe que celui de la Remise de Principe", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim ToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Comme pour l'aide A, le montant de cette remise est non nul si le calcul du rest" & _
                "ant du dessus est positif.", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim ToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le montant de cette aide suit le même principe que celui de la Remise de Principe", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim ToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le montant de cette aide suit le même principe que celui de la Remise de Principe", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim ToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("TOOLTIP DANS LE LOAD", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim ToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ceux encore en attente de validation sur un fichier TG ne sont pas pris en comp" & _
                "te", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim ToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le montant de cette aide est égal à : Taux x (Forfaits - RO - Bourse) si (Forfa" & _
                "its - RO - Bourse est positif, 0 sinon." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "On utilise en fait le mêm" & _
                "e principe que celui de la Remise de Principe.", Nothing, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Me.lblTitreFormuleCalcul = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraLabel44 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel23 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel24 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel25 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel26 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel27 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel28 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel29 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel30 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel31 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel32 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel33 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel34 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel35 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel37 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel38 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel39 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel40 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel41 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel42 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel43 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdSimulation = New Infragistics.Win.Misc.UltraButton
        Me.pnlSimulation = New System.Windows.Forms.Panel
        Me.tauxAideZ = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntAideZ = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.tauxAideA = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.tauxAideB = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.tauxRP = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.tauxAideC = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.UltraLabel36 = New Infragistics.Win.Misc.UltraLabel
        Me.mntResteDu = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntRemboursements = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntTransferts = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntReaffectations = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntPrelevements = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntEncaissements = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntRappels = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntAideD = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntAidesApresRP = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntAideC = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntRP = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntAideB = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntAidesAvantRP = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntAideA = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntBourse = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntRO = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntForfait = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.tauxAideD = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.pnlForm.SuspendLayout()
        Me.pnlSimulation.SuspendLayout()
        CType(Me.tauxAideZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntAideZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tauxAideA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tauxAideB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tauxRP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tauxAideC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntResteDu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntRemboursements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntTransferts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntReaffectations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntPrelevements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntEncaissements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntRappels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntAideD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntAidesApresRP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntAideC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntRP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntAideB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntAidesAvantRP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntAideA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntBourse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntRO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntForfait, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tauxAideD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.UltraLabel44)
        Me.pnlForm.Controls.Add(Me.UltraPictureBox1)
        Me.pnlForm.Controls.Add(Me.UltraGroupBox1)
        Me.pnlForm.Controls.Add(Me.cmdSimulation)
        Me.pnlForm.Controls.Add(Me.pnlSimulation)
        Me.pnlForm.Controls.Add(Me.UltraLabel2)
        Me.pnlForm.Controls.Add(Me.UltraLabel19)
        Me.pnlForm.Controls.Add(Me.UltraLabel18)
        Me.pnlForm.Controls.Add(Me.UltraLabel17)
        Me.pnlForm.Controls.Add(Me.UltraLabel16)
        Me.pnlForm.Controls.Add(Me.UltraLabel15)
        Me.pnlForm.Controls.Add(Me.UltraLabel14)
        Me.pnlForm.Controls.Add(Me.UltraLabel13)
        Me.pnlForm.Controls.Add(Me.UltraLabel12)
        Me.pnlForm.Controls.Add(Me.UltraLabel11)
        Me.pnlForm.Controls.Add(Me.UltraLabel10)
        Me.pnlForm.Controls.Add(Me.UltraLabel9)
        Me.pnlForm.Controls.Add(Me.UltraLabel8)
        Me.pnlForm.Controls.Add(Me.UltraLabel7)
        Me.pnlForm.Controls.Add(Me.UltraLabel6)
        Me.pnlForm.Controls.Add(Me.UltraLabel5)
        Me.pnlForm.Controls.Add(Me.UltraLabel4)
        Me.pnlForm.Controls.Add(Me.UltraLabel3)
        Me.pnlForm.Controls.Add(Me.lblTitreFormuleCalcul)
        Me.pnlForm.Size = New System.Drawing.Size(592, 541)
        Me.pnlForm.TabIndex = 0
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitreFormuleCalcul, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel3, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel4, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel5, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel6, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel7, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel8, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel9, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel10, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel11, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel12, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel13, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel14, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel15, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel16, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel17, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel18, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel19, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel2, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.pnlSimulation, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdSimulation, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraGroupBox1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraPictureBox1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.UltraLabel44, 0)
        '
        'lblTitreFormuleCalcul
        '
        Me.lblTitreFormuleCalcul.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreFormuleCalcul.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreFormuleCalcul.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreFormuleCalcul.Location = New System.Drawing.Point(12, 12)
        Me.lblTitreFormuleCalcul.Name = "lblTitreFormuleCalcul"
        Me.lblTitreFormuleCalcul.Size = New System.Drawing.Size(519, 24)
        Me.lblTitreFormuleCalcul.TabIndex = 0
        Me.lblTitreFormuleCalcul.Text = "Formule de calcul du reste dû d'une période"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(12, 17)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(531, 32)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Les Subventions à Taux ainsi que la Remise de Principe ne peuvent pas générer d'av" & _
            "ance." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ils auront donc une valeur uniquement" & _
            " si le reste dû avant de les appliquer est positif."
        '
        'UltraLabel3
        '
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.Location = New System.Drawing.Point(53, 124)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(105, 15)
        Me.UltraLabel3.TabIndex = 3
        Me.UltraLabel3.Text = "Forfaits constatés"
        ToolTipInfo1.ToolTipText = "TOOLTIP DANS LE LOAD"
        Me.ToolTip.SetUltraToolTip(Me.UltraLabel3, ToolTipInfo1)
        '
        'UltraLabel4
        '
        Me.UltraLabel4.AutoSize = True
        Me.UltraLabel4.Location = New System.Drawing.Point(44, 145)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(107, 15)
        Me.UltraLabel4.TabIndex = 4
        Me.UltraLabel4.Text = "- Remises d'Ordre"
        ToolTipInfo2.ToolTipText = "Exemple : Somme de toutes les RO de cet élève sur la période." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le total des " & _
            "RO ne peut pas être supérieur au total des Forfaits."
        Me.ToolTip.SetUltraToolTip(Me.UltraLabel4, ToolTipInfo2)
        '
        'UltraLabel5
        '
        Me.UltraLabel5.AutoSize = True
        Me.UltraLabel5.Location = New System.Drawing.Point(44, 186)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(53, 15)
        Me.UltraLabel5.TabIndex = 6
        Me.UltraLabel5.Text = "- Bourse"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.AutoSize = True
        Me.UltraLabel6.Location = New System.Drawing.Point(44, 207)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(96, 15)
        Me.UltraLabel6.TabIndex = 7
        Me.UltraLabel6.Text = "- Aide à taux 'A'"
        ToolTipInfo3.ToolTipText = "Le montant de cette aide est égal à : Taux x (Forfaits - RO - Bourse) si (Forfa" & _
            "its - RO - Bourse est positif, 0 sinon." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "On utilise en fait le mêm" & _
            "e principe que celui de la Remise de Principe."
        Me.ToolTip.SetUltraToolTip(Me.UltraLabel6, ToolTipInfo3)
        '
        'UltraLabel7
        '
        Me.UltraLabel7.AutoSize = True
        Me.UltraLabel7.Location = New System.Drawing.Point(44, 228)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(206, 15)
        Me.UltraLabel7.TabIndex = 8
        Me.UltraLabel7.Text = "- Aides avant la Remise de Principe"
        '
        'UltraLabel8
        '
        Me.UltraLabel8.AutoSize = True
        Me.UltraLabel8.Location = New System.Drawing.Point(44, 249)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(96, 15)
        Me.UltraLabel8.TabIndex = 9
        Me.UltraLabel8.Text = "- Aide à taux 'B'"
        ToolTipInfo10.ToolTipText = "Le montant de cette aide suit le même principe que celui de la Remise de Princip" & _
            "e"
        Me.ToolTip.SetUltraToolTip(Me.UltraLabel8, ToolTipInfo10)
        '
        'UltraLabel9
        '
        Me.UltraLabel9.AutoSize = True
        Me.UltraLabel9.Location = New System.Drawing.Point(44, 270)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(121, 15)
        Me.UltraLabel9.TabIndex = 10
        Me.UltraLabel9.Text = "- Remise de Principe"
        ToolTipInfo11.ToolTipText = "Comme pour l'aide A, le montant de cette remise est non nul si le calcul du rest" & _
            "ant du dessus est positif."
        Me.ToolTip.SetUltraToolTip(Me.UltraLabel9, ToolTipInfo11)
        '
        'UltraLabel10
        '
        Me.UltraLabel10.AutoSize = True
        Me.UltraLabel10.Location = New System.Drawing.Point(44, 291)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(96, 15)
        Me.UltraLabel10.TabIndex = 11
        Me.UltraLabel10.Text = "- Aide à taux 'C'"
        ToolTipInfo12.ToolTipText = "Le montant de cette aide suit le même principe que celui de la Remise de Princip" & _
            "e"
        Me.ToolTip.SetUltraToolTip(Me.UltraLabel10, ToolTipInfo12)
        '
        'UltraLabel11
        '
        Me.UltraLabel11.AutoSize = True
        Me.UltraLabel11.Location = New System.Drawing.Point(44, 312)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(205, 15)
        Me.UltraLabel11.TabIndex = 12
        Me.UltraLabel11.Text = "- Aides après la Remise de Principe"
        '
        'UltraLabel12
        '
        Me.UltraLabel12.AutoSize = True
        Me.UltraLabel12.Location = New System.Drawing.Point(44, 333)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(97, 15)
        Me.UltraLabel12.TabIndex = 13
        Me.UltraLabel12.Text = "- Aide à taux 'D'"
        ToolTipInfo13.ToolTipText = "Le montant de cette aide suit le même principe que celui de la Remise de Princip" & _
            "e"
        Me.ToolTip.SetUltraToolTip(Me.UltraLabel12, ToolTipInfo13)
        '
        'UltraLabel13
        '
        Me.UltraLabel13.AutoSize = True
        Me.UltraLabel13.Location = New System.Drawing.Point(44, 354)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(58, 15)
        Me.UltraLabel13.TabIndex = 14
        Me.UltraLabel13.Text = "- Rappels"
        ToolTipInfo8.ToolTipText = "TOOLTIP DANS LE LOAD"
        Me.ToolTip.SetUltraToolTip(Me.UltraLabel13, ToolTipInfo8)
        '
        'UltraLabel14
        '
        Me.UltraLabel14.AutoSize = True
        Me.UltraLabel14.Location = New System.Drawing.Point(44, 375)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(97, 15)
        Me.UltraLabel14.TabIndex = 15
        Me.UltraLabel14.Text = "- Encaissements"
        '
        'UltraLabel15
        '
        Me.UltraLabel15.AutoSize = True
        Me.UltraLabel15.Location = New System.Drawing.Point(44, 396)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(90, 15)
        Me.UltraLabel15.TabIndex = 16
        Me.UltraLabel15.Text = "- Prélèvements"
        ToolTipInfo4.ToolTipText = "Ceux encore en attente de validation sur un fichier TG ne sont pas pris en comp" & _
            "te"
        Me.ToolTip.SetUltraToolTip(Me.UltraLabel15, ToolTipInfo4)
        '
        'UltraLabel16
        '
        Me.UltraLabel16.AutoSize = True
        Me.UltraLabel16.Location = New System.Drawing.Point(44, 417)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(94, 15)
        Me.UltraLabel16.TabIndex = 17
        Me.UltraLabel16.Text = "- Réaffectations"
        ToolTipInfo5.ToolTipText = "Le total des réaffectations est égal à la somme des réaffectations reçues sur cet" & _
            "te période moins celles données depuis cette période."
        Me.ToolTip.SetUltraToolTip(Me.UltraLabel16, ToolTipInfo5)
        '
        'UltraLabel17
        '
        Me.UltraLabel17.AutoSize = True
        Me.UltraLabel17.Location = New System.Drawing.Point(44, 438)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(176, 15)
        Me.UltraLabel17.TabIndex = 18
        Me.UltraLabel17.Text = "- Transferts depuis LorbeVo"
        '
        'UltraLabel18
        '
        Me.UltraLabel18.AutoSize = True
        Me.UltraLabel18.Location = New System.Drawing.Point(42, 459)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(117, 15)
        Me.UltraLabel18.TabIndex = 19
        Me.UltraLabel18.Text = "+ Remboursements"
        ToolTipInfo14.ToolTipText = "Ceux encore en attente de validation sur un fichier TG ne sont pas pris en comp" & _
            "te"
        Me.ToolTip.SetUltraToolTip(Me.UltraLabel18, ToolTipInfo14)
        '
        'UltraLabel19
        '
        Me.UltraLabel19.AutoSize = True
        Me.UltraLabel19.Location = New System.Drawing.Point(42, 501)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(231, 15)
        Me.UltraLabel19.TabIndex = 21
        Me.UltraLabel19.Text = "= Reste dû (appelé Excédent si négatif)"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.Location = New System.Drawing.Point(44, 480)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(159, 15)
        Me.UltraLabel2.TabIndex = 20
        Me.UltraLabel2.Text = "------------------------------"
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 10000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 200
        '
        'UltraLabel44
        '
        Me.UltraLabel44.AutoSize = True
        Me.UltraLabel44.Location = New System.Drawing.Point(44, 165)
        Me.UltraLabel44.Name = "UltraLabel44"
        Me.UltraLabel44.Size = New System.Drawing.Size(96, 15)
        Me.UltraLabel44.TabIndex = 5
        Me.UltraLabel44.Text = "- Aide à taux 'Z'"
        ToolTipInfo16.ToolTipText = "Le montant de cette aide est égal à : Taux x (Forfaits - RO - Bourse) si (Forfa" & _
            "its - RO - Bourse est positif, 0 sinon." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "On utilise en fait le mêm" & _
            "e principe que celui de la Remise de Principe."
        Me.ToolTip.SetUltraToolTip(Me.UltraLabel44, ToolTipInfo16)
        '
        'UltraLabel20
        '
        Me.UltraLabel20.AutoSize = True
        Me.UltraLabel20.Location = New System.Drawing.Point(9, 30)
        Me.UltraLabel20.Name = "UltraLabel20"
        Me.UltraLabel20.Size = New System.Drawing.Size(9, 15)
        Me.UltraLabel20.TabIndex = 94
        Me.UltraLabel20.Text = "-"
        '
        'UltraLabel21
        '
        Me.UltraLabel21.AutoSize = True
        Me.UltraLabel21.Location = New System.Drawing.Point(9, 72)
        Me.UltraLabel21.Name = "UltraLabel21"
        Me.UltraLabel21.Size = New System.Drawing.Size(9, 15)
        Me.UltraLabel21.TabIndex = 95
        Me.UltraLabel21.Text = "-"
        '
        'UltraLabel22
        '
        Me.UltraLabel22.AutoSize = True
        Me.UltraLabel22.Location = New System.Drawing.Point(9, 114)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(9, 15)
        Me.UltraLabel22.TabIndex = 97
        Me.UltraLabel22.Text = "-"
        '
        'UltraLabel23
        '
        Me.UltraLabel23.AutoSize = True
        Me.UltraLabel23.Location = New System.Drawing.Point(9, 93)
        Me.UltraLabel23.Name = "UltraLabel23"
        Me.UltraLabel23.Size = New System.Drawing.Size(9, 15)
        Me.UltraLabel23.TabIndex = 96
        Me.UltraLabel23.Text = "-"
        '
        'UltraLabel24
        '
        Me.UltraLabel24.AutoSize = True
        Me.UltraLabel24.Location = New System.Drawing.Point(9, 156)
        Me.UltraLabel24.Name = "UltraLabel24"
        Me.UltraLabel24.Size = New System.Drawing.Size(9, 15)
        Me.UltraLabel24.TabIndex = 99
        Me.UltraLabel24.Text = "-"
        '
        'UltraLabel25
        '
        Me.UltraLabel25.AutoSize = True
        Me.UltraLabel25.Location = New System.Drawing.Point(9, 135)
        Me.UltraLabel25.Name = "UltraLabel25"
        Me.UltraLabel25.Size = New System.Drawing.Size(9, 15)
        Me.UltraLabel25.TabIndex = 98
        Me.UltraLabel25.Text = "-"
        '
        'UltraLabel26
        '
        Me.UltraLabel26.AutoSize = True
        Me.UltraLabel26.Location = New System.Drawing.Point(9, 198)
        Me.UltraLabel26.Name = "UltraLabel26"
        Me.UltraLabel26.Size = New System.Drawing.Size(9, 15)
        Me.UltraLabel26.TabIndex = 101
        Me.UltraLabel26.Text = "-"
        '
        'UltraLabel27
        '
        Me.UltraLabel27.AutoSize = True
        Me.UltraLabel27.Location = New System.Drawing.Point(9, 177)
        Me.UltraLabel27.Name = "UltraLabel27"
        Me.UltraLabel27.Size = New System.Drawing.Size(9, 15)
        Me.UltraLabel27.TabIndex = 100
        Me.UltraLabel27.Text = "-"
        '
        'UltraLabel28
        '
        Me.UltraLabel28.AutoSize = True
        Me.UltraLabel28.Location = New System.Drawing.Point(9, 240)
        Me.UltraLabel28.Name = "UltraLabel28"
        Me.UltraLabel28.Size = New System.Drawing.Size(9, 15)
        Me.UltraLabel28.TabIndex = 103
        Me.UltraLabel28.Text = "-"
        '
        'UltraLabel29
        '
        Me.UltraLabel29.AutoSize = True
        Me.UltraLabel29.Location = New System.Drawing.Point(9, 219)
        Me.UltraLabel29.Name = "UltraLabel29"
        Me.UltraLabel29.Size = New System.Drawing.Size(9, 15)
        Me.UltraLabel29.TabIndex = 102
        Me.UltraLabel29.Text = "-"
        '
        'UltraLabel30
        '
        Me.UltraLabel30.AutoSize = True
        Me.UltraLabel30.Location = New System.Drawing.Point(9, 282)
        Me.UltraLabel30.Name = "UltraLabel30"
        Me.UltraLabel30.Size = New System.Drawing.Size(9, 15)
        Me.UltraLabel30.TabIndex = 105
        Me.UltraLabel30.Text = "-"
        '
        'UltraLabel31
        '
        Me.UltraLabel31.AutoSize = True
        Me.UltraLabel31.Location = New System.Drawing.Point(9, 261)
        Me.UltraLabel31.Name = "UltraLabel31"
        Me.UltraLabel31.Size = New System.Drawing.Size(9, 15)
        Me.UltraLabel31.TabIndex = 104
        Me.UltraLabel31.Text = "-"
        '
        'UltraLabel32
        '
        Me.UltraLabel32.AutoSize = True
        Me.UltraLabel32.Location = New System.Drawing.Point(9, 324)
        Me.UltraLabel32.Name = "UltraLabel32"
        Me.UltraLabel32.Size = New System.Drawing.Size(9, 15)
        Me.UltraLabel32.TabIndex = 107
        Me.UltraLabel32.Text = "-"
        '
        'UltraLabel33
        '
        Me.UltraLabel33.AutoSize = True
        Me.UltraLabel33.Location = New System.Drawing.Point(9, 303)
        Me.UltraLabel33.Name = "UltraLabel33"
        Me.UltraLabel33.Size = New System.Drawing.Size(9, 15)
        Me.UltraLabel33.TabIndex = 106
        Me.UltraLabel33.Text = "-"
        '
        'UltraLabel34
        '
        Me.UltraLabel34.AutoSize = True
        Me.UltraLabel34.Location = New System.Drawing.Point(7, 345)
        Me.UltraLabel34.Name = "UltraLabel34"
        Me.UltraLabel34.Size = New System.Drawing.Size(13, 15)
        Me.UltraLabel34.TabIndex = 108
        Me.UltraLabel34.Text = "+"
        '
        'UltraLabel35
        '
        Me.UltraLabel35.AutoSize = True
        Me.UltraLabel35.Location = New System.Drawing.Point(7, 387)
        Me.UltraLabel35.Name = "UltraLabel35"
        Me.UltraLabel35.Size = New System.Drawing.Size(13, 15)
        Me.UltraLabel35.TabIndex = 109
        Me.UltraLabel35.Text = "="
        '
        'UltraLabel37
        '
        Me.UltraLabel37.AutoSize = True
        Me.UltraLabel37.Location = New System.Drawing.Point(117, 93)
        Me.UltraLabel37.Name = "UltraLabel37"
        Me.UltraLabel37.Size = New System.Drawing.Size(19, 15)
        Me.UltraLabel37.TabIndex = 111
        Me.UltraLabel37.Text = "<-"
        '
        'UltraLabel38
        '
        Me.UltraLabel38.AutoSize = True
        Me.UltraLabel38.Location = New System.Drawing.Point(117, 134)
        Me.UltraLabel38.Name = "UltraLabel38"
        Me.UltraLabel38.Size = New System.Drawing.Size(19, 15)
        Me.UltraLabel38.TabIndex = 125
        Me.UltraLabel38.Text = "<-"
        '
        'UltraLabel39
        '
        Me.UltraLabel39.AutoSize = True
        Me.UltraLabel39.Location = New System.Drawing.Point(117, 155)
        Me.UltraLabel39.Name = "UltraLabel39"
        Me.UltraLabel39.Size = New System.Drawing.Size(19, 15)
        Me.UltraLabel39.TabIndex = 126
        Me.UltraLabel39.Text = "<-"
        '
        'UltraLabel40
        '
        Me.UltraLabel40.AutoSize = True
        Me.UltraLabel40.Location = New System.Drawing.Point(117, 176)
        Me.UltraLabel40.Name = "UltraLabel40"
        Me.UltraLabel40.Size = New System.Drawing.Size(19, 15)
        Me.UltraLabel40.TabIndex = 127
        Me.UltraLabel40.Text = "<-"
        '
        'UltraLabel41
        '
        Me.UltraLabel41.AutoSize = True
        Me.UltraLabel41.Location = New System.Drawing.Point(117, 218)
        Me.UltraLabel41.Name = "UltraLabel41"
        Me.UltraLabel41.Size = New System.Drawing.Size(19, 15)
        Me.UltraLabel41.TabIndex = 128
        Me.UltraLabel41.Text = "<-"
        '
        'UltraLabel42
        '
        Me.UltraLabel42.AutoSize = True
        Me.UltraLabel42.Location = New System.Drawing.Point(117, 51)
        Me.UltraLabel42.Name = "UltraLabel42"
        Me.UltraLabel42.Size = New System.Drawing.Size(19, 15)
        Me.UltraLabel42.TabIndex = 132
        Me.UltraLabel42.Text = "<-"
        '
        'UltraLabel43
        '
        Me.UltraLabel43.AutoSize = True
        Me.UltraLabel43.Location = New System.Drawing.Point(9, 51)
        Me.UltraLabel43.Name = "UltraLabel43"
        Me.UltraLabel43.Size = New System.Drawing.Size(9, 15)
        Me.UltraLabel43.TabIndex = 131
        Me.UltraLabel43.Text = "-"
        '
        'cmdSimulation
        '
        Appearance2.Image = CType(ComponentResourceManager1.GetObject("Appearance2.Image"), Object)
        Me.cmdSimulation.Appearance = Appearance2
        Me.cmdSimulation.Location = New System.Drawing.Point(324, 257)
        Me.cmdSimulation.Name = "cmdSimulation"
        Me.cmdSimulation.Size = New System.Drawing.Size(91, 28)
        Me.cmdSimulation.TabIndex = 23
        Me.cmdSimulation.Text = "Simuler"
        '
        'pnlSimulation
        '
        Me.pnlSimulation.Controls.Add(Me.tauxAideZ)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel42)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel43)
        Me.pnlSimulation.Controls.Add(Me.mntAideZ)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel41)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel40)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel39)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel38)
        Me.pnlSimulation.Controls.Add(Me.tauxAideA)
        Me.pnlSimulation.Controls.Add(Me.tauxAideB)
        Me.pnlSimulation.Controls.Add(Me.tauxRP)
        Me.pnlSimulation.Controls.Add(Me.tauxAideC)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel37)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel36)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel35)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel34)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel32)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel33)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel30)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel31)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel28)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel29)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel26)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel27)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel24)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel25)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel22)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel23)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel21)
        Me.pnlSimulation.Controls.Add(Me.UltraLabel20)
        Me.pnlSimulation.Controls.Add(Me.mntResteDu)
        Me.pnlSimulation.Controls.Add(Me.mntRemboursements)
        Me.pnlSimulation.Controls.Add(Me.mntTransferts)
        Me.pnlSimulation.Controls.Add(Me.mntReaffectations)
        Me.pnlSimulation.Controls.Add(Me.mntPrelevements)
        Me.pnlSimulation.Controls.Add(Me.mntEncaissements)
        Me.pnlSimulation.Controls.Add(Me.mntRappels)
        Me.pnlSimulation.Controls.Add(Me.mntAideD)
        Me.pnlSimulation.Controls.Add(Me.mntAidesApresRP)
        Me.pnlSimulation.Controls.Add(Me.mntAideC)
        Me.pnlSimulation.Controls.Add(Me.mntRP)
        Me.pnlSimulation.Controls.Add(Me.mntAideB)
        Me.pnlSimulation.Controls.Add(Me.mntAidesAvantRP)
        Me.pnlSimulation.Controls.Add(Me.mntAideA)
        Me.pnlSimulation.Controls.Add(Me.mntBourse)
        Me.pnlSimulation.Controls.Add(Me.mntRO)
        Me.pnlSimulation.Controls.Add(Me.mntForfait)
        Me.pnlSimulation.Controls.Add(Me.tauxAideD)
        Me.pnlSimulation.Location = New System.Drawing.Point(289, 115)
        Me.pnlSimulation.Name = "pnlSimulation"
        Me.pnlSimulation.Size = New System.Drawing.Size(220, 411)
        Me.pnlSimulation.TabIndex = 22
        Me.pnlSimulation.Visible = False
        '
        'tauxAideZ
        '
        Appearance24.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance24.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.tauxAideZ.Appearance = Appearance24
        Me.tauxAideZ.AutoSize = False
        Me.tauxAideZ.Location = New System.Drawing.Point(138, 46)
        Me.tauxAideZ.MaskInput = "nnn.nn%"
        Me.tauxAideZ.MaxValue = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.tauxAideZ.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.tauxAideZ.Name = "tauxAideZ"
        Me.tauxAideZ.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.tauxAideZ.Size = New System.Drawing.Size(66, 22)
        Me.tauxAideZ.TabIndex = 3
        '
        'mntAideZ
        '
        Appearance1.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance1.BackColorDisabled = System.Drawing.Color.WhiteSmoke
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntAideZ.Appearance = Appearance1
        Me.mntAideZ.AutoSize = False
        Me.mntAideZ.Enabled = False
        Me.mntAideZ.Location = New System.Drawing.Point(24, 46)
        Me.mntAideZ.MaskInput = "{currency:4.2}"
        Me.mntAideZ.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntAideZ.MinValue = New Decimal(New Integer() {-751016961, 0, 0, -2147483648})
        Me.mntAideZ.Name = "mntAideZ"
        Me.mntAideZ.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntAideZ.Size = New System.Drawing.Size(91, 22)
        Me.mntAideZ.TabIndex = 2
        '
        'tauxAideA
        '
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.tauxAideA.Appearance = Appearance3
        Me.tauxAideA.AutoSize = False
        Me.tauxAideA.Location = New System.Drawing.Point(138, 88)
        Me.tauxAideA.MaskInput = "nnn.nn%"
        Me.tauxAideA.MaxValue = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.tauxAideA.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.tauxAideA.Name = "tauxAideA"
        Me.tauxAideA.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.tauxAideA.Size = New System.Drawing.Size(66, 22)
        Me.tauxAideA.TabIndex = 6
        '
        'tauxAideB
        '
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.tauxAideB.Appearance = Appearance4
        Me.tauxAideB.AutoSize = False
        Me.tauxAideB.Location = New System.Drawing.Point(138, 130)
        Me.tauxAideB.MaskInput = "nnn.nn%"
        Me.tauxAideB.MaxValue = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.tauxAideB.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.tauxAideB.Name = "tauxAideB"
        Me.tauxAideB.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.tauxAideB.Size = New System.Drawing.Size(66, 22)
        Me.tauxAideB.TabIndex = 9
        '
        'tauxRP
        '
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.tauxRP.Appearance = Appearance5
        Me.tauxRP.AutoSize = False
        Me.tauxRP.Location = New System.Drawing.Point(138, 151)
        Me.tauxRP.MaskInput = "nnn.nn%"
        Me.tauxRP.MaxValue = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.tauxRP.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.tauxRP.Name = "tauxRP"
        Me.tauxRP.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.tauxRP.Size = New System.Drawing.Size(66, 22)
        Me.tauxRP.TabIndex = 11
        '
        'tauxAideC
        '
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.tauxAideC.Appearance = Appearance6
        Me.tauxAideC.AutoSize = False
        Me.tauxAideC.Location = New System.Drawing.Point(138, 172)
        Me.tauxAideC.MaskInput = "nnn.nn%"
        Me.tauxAideC.MaxValue = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.tauxAideC.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.tauxAideC.Name = "tauxAideC"
        Me.tauxAideC.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.tauxAideC.Size = New System.Drawing.Size(66, 22)
        Me.tauxAideC.TabIndex = 13
        '
        'UltraLabel36
        '
        Me.UltraLabel36.AutoSize = True
        Me.UltraLabel36.Location = New System.Drawing.Point(7, 366)
        Me.UltraLabel36.Name = "UltraLabel36"
        Me.UltraLabel36.Size = New System.Drawing.Size(102, 15)
        Me.UltraLabel36.TabIndex = 110
        Me.UltraLabel36.Text = "-------------------"
        '
        'mntResteDu
        '
        Appearance7.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance7.BackColorDisabled = System.Drawing.Color.WhiteSmoke
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntResteDu.Appearance = Appearance7
        Me.mntResteDu.AutoSize = False
        Me.mntResteDu.Enabled = False
        Me.mntResteDu.Location = New System.Drawing.Point(24, 382)
        Me.mntResteDu.MaskInput = "{currency:6.2}"
        Me.mntResteDu.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntResteDu.MinValue = New Decimal(New Integer() {-751016961, 0, 0, -2147483648})
        Me.mntResteDu.Name = "mntResteDu"
        Me.mntResteDu.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntResteDu.Size = New System.Drawing.Size(91, 22)
        Me.mntResteDu.TabIndex = 23
        '
        'mntRemboursements
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntRemboursements.Appearance = Appearance8
        Me.mntRemboursements.AutoSize = False
        Me.mntRemboursements.Location = New System.Drawing.Point(24, 340)
        Me.mntRemboursements.MaskInput = "{currency:4.2}"
        Me.mntRemboursements.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntRemboursements.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.mntRemboursements.Name = "mntRemboursements"
        Me.mntRemboursements.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntRemboursements.Size = New System.Drawing.Size(91, 22)
        Me.mntRemboursements.TabIndex = 22
        '
        'mntTransferts
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance9.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntTransferts.Appearance = Appearance9
        Me.mntTransferts.AutoSize = False
        Me.mntTransferts.Location = New System.Drawing.Point(24, 319)
        Me.mntTransferts.MaskInput = "{currency:4.2}"
        Me.mntTransferts.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntTransferts.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.mntTransferts.Name = "mntTransferts"
        Me.mntTransferts.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntTransferts.Size = New System.Drawing.Size(91, 22)
        Me.mntTransferts.TabIndex = 21
        '
        'mntReaffectations
        '
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance10.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance10.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntReaffectations.Appearance = Appearance10
        Me.mntReaffectations.AutoSize = False
        Me.mntReaffectations.Location = New System.Drawing.Point(24, 298)
        Me.mntReaffectations.MaskInput = "{currency:4.2}"
        Me.mntReaffectations.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntReaffectations.MinValue = New Decimal(New Integer() {-751016961, 0, 0, -2147483648})
        Me.mntReaffectations.Name = "mntReaffectations"
        Me.mntReaffectations.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntReaffectations.Size = New System.Drawing.Size(91, 22)
        Me.mntReaffectations.TabIndex = 20
        '
        'mntPrelevements
        '
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance11.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntPrelevements.Appearance = Appearance11
        Me.mntPrelevements.AutoSize = False
        Me.mntPrelevements.Location = New System.Drawing.Point(24, 277)
        Me.mntPrelevements.MaskInput = "{currency:4.2}"
        Me.mntPrelevements.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntPrelevements.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.mntPrelevements.Name = "mntPrelevements"
        Me.mntPrelevements.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntPrelevements.Size = New System.Drawing.Size(91, 22)
        Me.mntPrelevements.TabIndex = 19
        '
        'mntEncaissements
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntEncaissements.Appearance = Appearance12
        Me.mntEncaissements.AutoSize = False
        Me.mntEncaissements.Location = New System.Drawing.Point(24, 256)
        Me.mntEncaissements.MaskInput = "{currency:4.2}"
        Me.mntEncaissements.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntEncaissements.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.mntEncaissements.Name = "mntEncaissements"
        Me.mntEncaissements.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntEncaissements.Size = New System.Drawing.Size(91, 22)
        Me.mntEncaissements.TabIndex = 18
        '
        'mntRappels
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance13.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntRappels.Appearance = Appearance13
        Me.mntRappels.AutoSize = False
        Me.mntRappels.Location = New System.Drawing.Point(24, 235)
        Me.mntRappels.MaskInput = "{currency:4.2}"
        Me.mntRappels.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntRappels.MinValue = New Decimal(New Integer() {-751016961, 0, 0, -2147483648})
        Me.mntRappels.Name = "mntRappels"
        Me.mntRappels.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntRappels.Size = New System.Drawing.Size(91, 22)
        Me.mntRappels.TabIndex = 17
        '
        'mntAideD
        '
        Appearance14.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance14.BackColorDisabled = System.Drawing.Color.WhiteSmoke
        Appearance14.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance14.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntAideD.Appearance = Appearance14
        Me.mntAideD.AutoSize = False
        Me.mntAideD.Enabled = False
        Me.mntAideD.Location = New System.Drawing.Point(24, 214)
        Me.mntAideD.MaskInput = "{currency:4.2}"
        Me.mntAideD.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntAideD.MinValue = New Decimal(New Integer() {-751016961, 0, 0, -2147483648})
        Me.mntAideD.Name = "mntAideD"
        Me.mntAideD.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntAideD.Size = New System.Drawing.Size(91, 22)
        Me.mntAideD.TabIndex = 15
        '
        'mntAidesApresRP
        '
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance15.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance15.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntAidesApresRP.Appearance = Appearance15
        Me.mntAidesApresRP.AutoSize = False
        Me.mntAidesApresRP.Location = New System.Drawing.Point(24, 193)
        Me.mntAidesApresRP.MaskInput = "{currency:4.2}"
        Me.mntAidesApresRP.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntAidesApresRP.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.mntAidesApresRP.Name = "mntAidesApresRP"
        Me.mntAidesApresRP.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntAidesApresRP.Size = New System.Drawing.Size(91, 22)
        Me.mntAidesApresRP.TabIndex = 14
        '
        'mntAideC
        '
        Appearance16.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance16.BackColorDisabled = System.Drawing.Color.WhiteSmoke
        Appearance16.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance16.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntAideC.Appearance = Appearance16
        Me.mntAideC.AutoSize = False
        Me.mntAideC.Enabled = False
        Me.mntAideC.Location = New System.Drawing.Point(24, 172)
        Me.mntAideC.MaskInput = "{currency:4.2}"
        Me.mntAideC.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntAideC.MinValue = New Decimal(New Integer() {-751016961, 0, 0, -2147483648})
        Me.mntAideC.Name = "mntAideC"
        Me.mntAideC.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntAideC.Size = New System.Drawing.Size(91, 22)
        Me.mntAideC.TabIndex = 12
        '
        'mntRP
        '
        Appearance17.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance17.BackColorDisabled = System.Drawing.Color.WhiteSmoke
        Appearance17.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance17.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntRP.Appearance = Appearance17
        Me.mntRP.AutoSize = False
        Me.mntRP.Enabled = False
        Me.mntRP.Location = New System.Drawing.Point(24, 151)
        Me.mntRP.MaskInput = "{currency:4.2}"
        Me.mntRP.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntRP.MinValue = New Decimal(New Integer() {-751016961, 0, 0, -2147483648})
        Me.mntRP.Name = "mntRP"
        Me.mntRP.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntRP.Size = New System.Drawing.Size(91, 22)
        Me.mntRP.TabIndex = 10
        '
        'mntAideB
        '
        Appearance18.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance18.BackColorDisabled = System.Drawing.Color.WhiteSmoke
        Appearance18.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance18.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntAideB.Appearance = Appearance18
        Me.mntAideB.AutoSize = False
        Me.mntAideB.Enabled = False
        Me.mntAideB.Location = New System.Drawing.Point(24, 130)
        Me.mntAideB.MaskInput = "{currency:4.2}"
        Me.mntAideB.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntAideB.MinValue = New Decimal(New Integer() {-751016961, 0, 0, -2147483648})
        Me.mntAideB.Name = "mntAideB"
        Me.mntAideB.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntAideB.Size = New System.Drawing.Size(91, 22)
        Me.mntAideB.TabIndex = 8
        '
        'mntAidesAvantRP
        '
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance19.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntAidesAvantRP.Appearance = Appearance19
        Me.mntAidesAvantRP.AutoSize = False
        Me.mntAidesAvantRP.Location = New System.Drawing.Point(24, 109)
        Me.mntAidesAvantRP.MaskInput = "{currency:4.2}"
        Me.mntAidesAvantRP.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntAidesAvantRP.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.mntAidesAvantRP.Name = "mntAidesAvantRP"
        Me.mntAidesAvantRP.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntAidesAvantRP.Size = New System.Drawing.Size(91, 22)
        Me.mntAidesAvantRP.TabIndex = 7
        '
        'mntAideA
        '
        Appearance20.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance20.BackColorDisabled = System.Drawing.Color.WhiteSmoke
        Appearance20.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance20.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntAideA.Appearance = Appearance20
        Me.mntAideA.AutoSize = False
        Me.mntAideA.Enabled = False
        Me.mntAideA.Location = New System.Drawing.Point(24, 88)
        Me.mntAideA.MaskInput = "{currency:4.2}"
        Me.mntAideA.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntAideA.MinValue = New Decimal(New Integer() {-751016961, 0, 0, -2147483648})
        Me.mntAideA.Name = "mntAideA"
        Me.mntAideA.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntAideA.Size = New System.Drawing.Size(91, 22)
        Me.mntAideA.TabIndex = 5
        '
        'mntBourse
        '
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance21.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance21.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntBourse.Appearance = Appearance21
        Me.mntBourse.AutoSize = False
        Me.mntBourse.Location = New System.Drawing.Point(24, 67)
        Me.mntBourse.MaskInput = "{currency:4.2}"
        Me.mntBourse.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntBourse.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.mntBourse.Name = "mntBourse"
        Me.mntBourse.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntBourse.Size = New System.Drawing.Size(91, 22)
        Me.mntBourse.TabIndex = 4
        '
        'mntRO
        '
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Appearance22.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance22.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance22.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntRO.Appearance = Appearance22
        Me.mntRO.AutoSize = False
        Me.mntRO.Location = New System.Drawing.Point(24, 25)
        Me.mntRO.MaskInput = "{currency:4.2}"
        Me.mntRO.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntRO.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.mntRO.Name = "mntRO"
        Me.mntRO.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntRO.Size = New System.Drawing.Size(91, 22)
        Me.mntRO.TabIndex = 1
        '
        'mntForfait
        '
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance23.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance23.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntForfait.Appearance = Appearance23
        Me.mntForfait.AutoSize = False
        Me.mntForfait.Location = New System.Drawing.Point(24, 4)
        Me.mntForfait.MaskInput = "{currency:4.2}"
        Me.mntForfait.MaxValue = New Decimal(New Integer() {-751016961, 0, 0, 0})
        Me.mntForfait.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.mntForfait.Name = "mntForfait"
        Me.mntForfait.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntForfait.Size = New System.Drawing.Size(91, 22)
        Me.mntForfait.TabIndex = 0
        '
        'tauxAideD
        '
        Appearance25.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance25.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.tauxAideD.Appearance = Appearance25
        Me.tauxAideD.AutoSize = False
        Me.tauxAideD.Location = New System.Drawing.Point(138, 214)
        Me.tauxAideD.MaskInput = "nnn.nn%"
        Me.tauxAideD.MaxValue = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.tauxAideD.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.tauxAideD.Name = "tauxAideD"
        Me.tauxAideD.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.tauxAideD.Size = New System.Drawing.Size(66, 22)
        Me.tauxAideD.TabIndex = 16
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(17, 54)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(550, 55)
        Me.UltraGroupBox1.TabIndex = 1
        '
        'UltraPictureBox1
        '
        Appearance26.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance26
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(ComponentResourceManager1.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(29, 45)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 2
        '
        'frmFormuleCalcul
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(600, 570)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(600, 570)
        Me.MinimumSize = New System.Drawing.Size(600, 570)
        Me.Name = "frmFormuleCalcul"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Formule de calcul du reste dû"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlForm.PerformLayout()
        Me.pnlSimulation.ResumeLayout(False)
        Me.pnlSimulation.PerformLayout()
        CType(Me.tauxAideZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntAideZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tauxAideA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tauxAideB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tauxRP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tauxAideC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntResteDu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntRemboursements, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntTransferts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntReaffectations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntPrelevements, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntEncaissements, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntRappels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntAideD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntAidesApresRP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntAideC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntRP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntAideB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntAidesAvantRP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntAideA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntBourse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntRO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntForfait, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tauxAideD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitreFormuleCalcul As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel19 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel17 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel15 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents cmdSimulation As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pnlSimulation As System.Windows.Forms.Panel
    Friend WithEvents tauxAideD As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents UltraLabel24 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel25 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel22 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel23 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel21 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel20 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents mntResteDu As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntRemboursements As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntTransferts As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntReaffectations As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntPrelevements As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntEncaissements As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntRappels As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntAideD As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntAidesApresRP As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntAideC As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntRP As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntAideB As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntAidesAvantRP As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntAideA As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntBourse As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntRO As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntForfait As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents tauxAideA As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents tauxAideB As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents tauxRP As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents tauxAideC As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents UltraLabel37 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel36 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel35 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel34 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel32 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel33 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel30 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel31 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel28 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel29 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel26 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel27 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel41 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel40 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel39 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel38 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents tauxAideZ As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents UltraLabel42 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel43 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents mntAideZ As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents UltraLabel44 As Infragistics.Win.Misc.UltraLabel
End Class
