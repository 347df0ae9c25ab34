<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPronote
    Inherits VELRELIA.Forms.FormTS

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPronote))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.tabPageSynchro = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cboUsage = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreUsage = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDateRemonteePresence = New System.Windows.Forms.Label()
        Me.lblDatePrevisionnel = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdRemonteePresence = New System.Windows.Forms.Button()
        Me.cmdPrevisionnel = New System.Windows.Forms.Button()
        Me.cmdActualiser = New Infragistics.Win.Misc.UltraButton()
        Me.lblDateAffectationJours = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.cmdAffectationJours = New System.Windows.Forms.Button()
        Me.cmdRapprochement = New System.Windows.Forms.Button()
        Me.lblTitreGroupe = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageConfig = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.BoutonsConfig = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.grdConfig = New VELRELIA.ControlsLook.TS_Grid()
        Me.lblTitreMembre = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPronote = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.pnlForm.SuspendLayout()
        Me.tabPageSynchro.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageConfig.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabPronote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPronote.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabPronote)
        Me.pnlForm.Size = New System.Drawing.Size(804, 591)
        Me.pnlForm.Controls.SetChildIndex(Me.tabPronote, 0)
        '
        'tabPageSynchro
        '
        Me.tabPageSynchro.Controls.Add(Me.PictureBox5)
        Me.tabPageSynchro.Controls.Add(Me.GroupBox4)
        Me.tabPageSynchro.Controls.Add(Me.cmdActualiser)
        Me.tabPageSynchro.Controls.Add(Me.lblDateAffectationJours)
        Me.tabPageSynchro.Controls.Add(Me.GroupBox3)
        Me.tabPageSynchro.Controls.Add(Me.Label1)
        Me.tabPageSynchro.Controls.Add(Me.GroupBox9)
        Me.tabPageSynchro.Controls.Add(Me.cboEtab)
        Me.tabPageSynchro.Controls.Add(Me.cmdAffectationJours)
        Me.tabPageSynchro.Controls.Add(Me.cmdRapprochement)
        Me.tabPageSynchro.Controls.Add(Me.lblTitreGroupe)
        Me.tabPageSynchro.Location = New System.Drawing.Point(2, 34)
        Me.tabPageSynchro.Name = "tabPageSynchro"
        Me.tabPageSynchro.Size = New System.Drawing.Size(800, 555)
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(16, 6)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 154
        Me.PictureBox5.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cboUsage)
        Me.GroupBox4.Controls.Add(Me.lblTitreUsage)
        Me.GroupBox4.Controls.Add(Me.lblDateRemonteePresence)
        Me.GroupBox4.Controls.Add(Me.lblDatePrevisionnel)
        Me.GroupBox4.Controls.Add(Me.GroupBox2)
        Me.GroupBox4.Controls.Add(Me.GroupBox1)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.cmdRemonteePresence)
        Me.GroupBox4.Controls.Add(Me.cmdPrevisionnel)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 247)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(779, 220)
        Me.GroupBox4.TabIndex = 153
        Me.GroupBox4.TabStop = False
        '
        'cboUsage
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboUsage.Appearance = Appearance1
        Me.cboUsage.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUsage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUsage.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboUsage.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboUsage.Location = New System.Drawing.Point(114, 14)
        Me.cboUsage.Name = "cboUsage"
        Me.cboUsage.Size = New System.Drawing.Size(139, 23)
        Me.cboUsage.TabIndex = 153
        '
        'lblTitreUsage
        '
        Me.lblTitreUsage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreUsage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreUsage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreUsage.Location = New System.Drawing.Point(6, 17)
        Me.lblTitreUsage.Name = "lblTitreUsage"
        Me.lblTitreUsage.Size = New System.Drawing.Size(110, 16)
        Me.lblTitreUsage.TabIndex = 152
        Me.lblTitreUsage.Text = "Repas concerné :"
        '
        'lblDateRemonteePresence
        '
        Me.lblDateRemonteePresence.AutoSize = True
        Me.lblDateRemonteePresence.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateRemonteePresence.Location = New System.Drawing.Point(145, 189)
        Me.lblDateRemonteePresence.Name = "lblDateRemonteePresence"
        Me.lblDateRemonteePresence.Size = New System.Drawing.Size(48, 13)
        Me.lblDateRemonteePresence.TabIndex = 151
        Me.lblDateRemonteePresence.Text = "aucune"
        '
        'lblDatePrevisionnel
        '
        Me.lblDatePrevisionnel.AutoSize = True
        Me.lblDatePrevisionnel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatePrevisionnel.Location = New System.Drawing.Point(145, 90)
        Me.lblDatePrevisionnel.Name = "lblDatePrevisionnel"
        Me.lblDatePrevisionnel.Size = New System.Drawing.Size(48, 13)
        Me.lblDatePrevisionnel.TabIndex = 150
        Me.lblDatePrevisionnel.Text = "aucune"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PictureBox3)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Location = New System.Drawing.Point(285, 140)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(482, 69)
        Me.GroupBox2.TabIndex = 148
        Me.GroupBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.info
        Me.PictureBox3.Location = New System.Drawing.Point(9, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(21, 21)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 147
        Me.PictureBox3.TabStop = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Navy
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(20, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(438, 44)
        Me.Label6.TabIndex = 118
        Me.Label6.Text = "Cette opération est réalisée automatiquement APRES chaque repas." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Elle peut être forcée manuel" & _
            "lement, pour remonter les absences / présences dans PRONOTE."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBox2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(285, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(482, 74)
        Me.GroupBox1.TabIndex = 144
        Me.GroupBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.info
        Me.PictureBox2.Location = New System.Drawing.Point(9, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(21, 21)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 147
        Me.PictureBox2.TabStop = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(20, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(462, 47)
        Me.Label4.TabIndex = 118
        Me.Label4.Text = "Cette opération est réalisée automatiquement AVANT chaque début de repas." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Elle peut être forcée m" & _
            "anuellement lorsque des absences ont été modifiés dans PRONOTE." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 189)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 13)
        Me.Label3.TabIndex = 143
        Me.Label3.Text = "Date dernier transfert :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 13)
        Me.Label2.TabIndex = 143
        Me.Label2.Text = "Date dernier transfert :"
        '
        'cmdRemonteePresence
        '
        Me.cmdRemonteePresence.Image = My.Resources.Resources.connexion
        Me.cmdRemonteePresence.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRemonteePresence.Location = New System.Drawing.Point(3, 145)
        Me.cmdRemonteePresence.Name = "cmdRemonteePresence"
        Me.cmdRemonteePresence.Size = New System.Drawing.Size(250, 41)
        Me.cmdRemonteePresence.TabIndex = 1
        Me.cmdRemonteePresence.Text = "Transfert des absences" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "LORBEVO --> PRONOTE"
        Me.cmdRemonteePresence.UseVisualStyleBackColor = True
        '
        'cmdPrevisionnel
        '
        Me.cmdPrevisionnel.Image = My.Resources.Resources.connexion
        Me.cmdPrevisionnel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPrevisionnel.Location = New System.Drawing.Point(3, 46)
        Me.cmdPrevisionnel.Name = "cmdPrevisionnel"
        Me.cmdPrevisionnel.Size = New System.Drawing.Size(250, 41)
        Me.cmdPrevisionnel.TabIndex = 1
        Me.cmdPrevisionnel.Text = "Prévisionnel des présences" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "LORBEVO <-- PRONOTE"
        Me.cmdPrevisionnel.UseVisualStyleBackColor = True
        '
        'cmdActualiser
        '
        Appearance2.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.cmdActualiser.Appearance = Appearance2
        Me.cmdActualiser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActualiser.Location = New System.Drawing.Point(13, 473)
        Me.cmdActualiser.Name = "cmdActualiser"
        Me.cmdActualiser.Size = New System.Drawing.Size(132, 35)
        Me.cmdActualiser.TabIndex = 152
        Me.cmdActualiser.Text = "Actualiser les dates de transfert"
        '
        'lblDateAffectationJours
        '
        Me.lblDateAffectationJours.AutoSize = True
        Me.lblDateAffectationJours.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateAffectationJours.Location = New System.Drawing.Point(155, 207)
        Me.lblDateAffectationJours.Name = "lblDateAffectationJours"
        Me.lblDateAffectationJours.Size = New System.Drawing.Size(48, 13)
        Me.lblDateAffectationJours.TabIndex = 149
        Me.lblDateAffectationJours.Text = "aucune"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.PictureBox4)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(295, 60)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(482, 62)
        Me.GroupBox3.TabIndex = 148
        Me.GroupBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.Resources.info
        Me.PictureBox4.Location = New System.Drawing.Point(9, 0)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(21, 21)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 147
        Me.PictureBox4.TabStop = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.Navy
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(20, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(438, 34)
        Me.Label7.TabIndex = 118
        Me.Label7.Text = "Le rapprochement d'identité consiste à générer un identifiant unique de LORBEVO " & _
            "vers PRONOTE par l'outil d'export."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 207)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 13)
        Me.Label1.TabIndex = 143
        Me.Label1.Text = "Date dernier transfert :"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.PictureBox1)
        Me.GroupBox9.Controls.Add(Me.Label5)
        Me.GroupBox9.Location = New System.Drawing.Point(295, 157)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(482, 75)
        Me.GroupBox9.TabIndex = 142
        Me.GroupBox9.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.info
        Me.PictureBox1.Location = New System.Drawing.Point(9, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(21, 21)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 147
        Me.PictureBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(20, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(438, 44)
        Me.Label5.TabIndex = 118
        Me.Label5.Text = "Cette opération est réalisée automatiquement toutes les nuits. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Elle peut être forcée manuellement l" & _
            "orsque les droits de passage au Self ont été modifiés. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(347, 14)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(279, 23)
        Me.cboEtab.TabIndex = 12
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'cmdAffectationJours
        '
        Me.cmdAffectationJours.Image = My.Resources.Resources.connexion
        Me.cmdAffectationJours.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAffectationJours.Location = New System.Drawing.Point(13, 163)
        Me.cmdAffectationJours.Name = "cmdAffectationJours"
        Me.cmdAffectationJours.Size = New System.Drawing.Size(250, 41)
        Me.cmdAffectationJours.TabIndex = 1
        Me.cmdAffectationJours.Text = "Transfert des jours de restauration" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "LORBEVO --> PRONOTE"
        Me.cmdAffectationJours.UseVisualStyleBackColor = True
        '
        'cmdRapprochement
        '
        Me.cmdRapprochement.Location = New System.Drawing.Point(13, 64)
        Me.cmdRapprochement.Name = "cmdRapprochement"
        Me.cmdRapprochement.Size = New System.Drawing.Size(250, 41)
        Me.cmdRapprochement.TabIndex = 1
        Me.cmdRapprochement.Text = "Rapprochement d'identité" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "LORBEVO <--> PRONOTE"
        Me.cmdRapprochement.UseVisualStyleBackColor = True
        '
        'lblTitreGroupe
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Appearance3.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Me.lblTitreGroupe.Appearance = Appearance3
        Me.lblTitreGroupe.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGroupe.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGroupe.Location = New System.Drawing.Point(62, 13)
        Me.lblTitreGroupe.Name = "lblTitreGroupe"
        Me.lblTitreGroupe.Size = New System.Drawing.Size(477, 24)
        Me.lblTitreGroupe.TabIndex = 0
        Me.lblTitreGroupe.Text = "Synchronisations PRONOTE"
        '
        'tabPageConfig
        '
        Me.tabPageConfig.Controls.Add(Me.BoutonsConfig)
        Me.tabPageConfig.Controls.Add(Me.GroupBox5)
        Me.tabPageConfig.Controls.Add(Me.grdConfig)
        Me.tabPageConfig.Controls.Add(Me.lblTitreMembre)
        Me.tabPageConfig.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfig.Name = "tabPageConfig"
        Me.tabPageConfig.Size = New System.Drawing.Size(800, 555)
        '
        'BoutonsConfig
        '
        Me.BoutonsConfig.Ajout = False
        Me.BoutonsConfig.AjoutEnabled = True
        Me.BoutonsConfig.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsConfig.Cancel = False
        Me.BoutonsConfig.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsConfig.Location = New System.Drawing.Point(708, 47)
        Me.BoutonsConfig.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.BoutonsConfig.Modification = True
        Me.BoutonsConfig.ModificationEnabled = True
        Me.BoutonsConfig.Name = "BoutonsConfig"
        Me.BoutonsConfig.Size = New System.Drawing.Size(83, 87)
        Me.BoutonsConfig.Suppression = False
        Me.BoutonsConfig.SuppressionEnabled = True
        Me.BoutonsConfig.TabIndex = 2
        Me.BoutonsConfig.TextAjouter = "Ajouter"
        Me.BoutonsConfig.TextAnnuler = "Annuler"
        Me.BoutonsConfig.TextModifier = "Modifier"
        Me.BoutonsConfig.TextSupprimer = "Supprimer"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.PictureBox6)
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Location = New System.Drawing.Point(10, 266)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(574, 133)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = My.Resources.Resources.info
        Me.PictureBox6.Location = New System.Drawing.Point(9, 0)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(21, 21)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 147
        Me.PictureBox6.TabStop = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(20, 29)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(548, 101)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = resources.GetString("Label8.Text")
        '
        'grdConfig
        '
        Me.grdConfig.ActiveCell = Nothing
        Me.grdConfig.ActiveRow = Nothing
        Me.grdConfig.AfficheAjoutPanier = False
        Me.grdConfig.AfficheAucuneDonnee = False
        Me.grdConfig.AfficheExpand = False
        Me.grdConfig.AfficheExportExcel = False
        Me.grdConfig.AfficheExportMail = False
        Me.grdConfig.AfficheImprimer = False
        Me.grdConfig.AfficheLigneActive = False
        Me.grdConfig.AfficheNbLigne = True
        Me.grdConfig.AfficheNbSelect = False
        Me.grdConfig.AfficheRecherche = False
        Me.grdConfig.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdConfig.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdConfig.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdConfig.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdConfig.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdConfig.ColonneSelect = Nothing
        Me.grdConfig.ColToSearch = Nothing
        Me.grdConfig.ColumnsSortedByValue = CType(resources.GetObject("grdConfig.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdConfig.CreationFilter = Nothing
        Me.grdConfig.DataErrorCellAppearance = Appearance4
        Me.grdConfig.DataSource = Nothing
        Me.grdConfig.DefaultRowHeight = -1
        Me.grdConfig.ExpandDetail = True
        Me.grdConfig.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdConfig.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdConfig.LigneActive = 0
        Me.grdConfig.Location = New System.Drawing.Point(10, 54)
        Me.grdConfig.MarqueeText = ""
        Me.grdConfig.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        Me.grdConfig.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
        Me.grdConfig.Name = "grdConfig"
        Me.grdConfig.NbSelect = 0
        Me.grdConfig.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdConfig.RowSelectorWidth = 0
        Me.grdConfig.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdConfig.RowSpacingBefore = -1
        Me.grdConfig.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdConfig.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdConfig.Size = New System.Drawing.Size(685, 172)
        Me.grdConfig.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdConfig.TabIndex = 1
        Me.grdConfig.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdConfig.ToolTipText = ""
        Me.grdConfig.UnSelectRow = True
        Me.grdConfig.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreMembre
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Me.lblTitreMembre.Appearance = Appearance5
        Me.lblTitreMembre.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMembre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreMembre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreMembre.Name = "lblTitreMembre"
        Me.lblTitreMembre.Size = New System.Drawing.Size(209, 24)
        Me.lblTitreMembre.TabIndex = 0
        Me.lblTitreMembre.Text = "Configuration"
        '
        'tabPronote
        '
        Appearance6.FontData.BoldAsString = "True"
        Me.tabPronote.ActiveTabAppearance = Appearance6
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabPronote.Appearance = Appearance7
        Me.tabPronote.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabPronote.ClientAreaAppearance = Appearance10
        Me.tabPronote.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabPronote.Controls.Add(Me.tabPageConfig)
        Me.tabPronote.Controls.Add(Me.tabPageSynchro)
        Me.tabPronote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPronote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabPronote.Location = New System.Drawing.Point(0, 0)
        Me.tabPronote.MinTabWidth = 120
        Me.tabPronote.Name = "tabPronote"
        Appearance8.BackColor = System.Drawing.Color.White
        Appearance8.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance8.FontData.BoldAsString = "True"
        Appearance8.FontData.Name = "Trebuchet MS"
        Appearance8.FontData.SizeInPoints = 10.0!
        Me.tabPronote.SelectedTabAppearance = Appearance8
        Me.tabPronote.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabPronote.Size = New System.Drawing.Size(804, 591)
        Me.tabPronote.TabIndex = 0
        UltraTab1.Key = "Synchro"
        UltraTab1.TabPage = Me.tabPageSynchro
        UltraTab1.Text = "Synchronisations"
        UltraTab2.Key = "Configuration"
        UltraTab2.TabPage = Me.tabPageConfig
        UltraTab2.Text = "Configuration"
        Me.tabPronote.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabPronote.TabSize = New System.Drawing.Size(0, 30)
        Me.tabPronote.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(800, 555)
        '
        'frmPronote
        '
        Me.ClientSize = New System.Drawing.Size(812, 620)
        Me.MaximumSize = New System.Drawing.Size(812, 620)
        Me.Name = "frmPronote"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PRONOTE"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageSynchro.ResumeLayout(False)
        Me.tabPageSynchro.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageConfig.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabPronote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPronote.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabPronote As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageConfig As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreMembre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageSynchro As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreGroupe As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdRapprochement As System.Windows.Forms.Button
    Friend WithEvents cmdRemonteePresence As System.Windows.Forms.Button
    Friend WithEvents cmdPrevisionnel As System.Windows.Forms.Button
    Friend WithEvents cmdAffectationJours As System.Windows.Forms.Button
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblDateRemonteePresence As System.Windows.Forms.Label
    Friend WithEvents lblDatePrevisionnel As System.Windows.Forms.Label
    Friend WithEvents lblDateAffectationJours As System.Windows.Forms.Label
    Friend WithEvents cmdActualiser As Infragistics.Win.Misc.UltraButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cboUsage As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreUsage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents grdConfig As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents BoutonsConfig As VELRELIA.ControlsLook.TS_BoutonsEditDetail
End Class
