Imports Infragistics.Win.UltraWinTabControl

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlConfigParam
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.pnlComplement = New System.Windows.Forms.Panel
        Me.numLuminosite = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.chkBatterie = New System.Windows.Forms.CheckBox
        Me.chkLedEtat = New System.Windows.Forms.CheckBox
        Me.chkBuzzer = New System.Windows.Forms.CheckBox
        Me.pnlMateriel = New System.Windows.Forms.Panel
        Me.cboTypeMateriel = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cboMateriel = New System.Windows.Forms.ComboBox
        Me.cboAppli = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.lblInfoTQSansRetour = New System.Windows.Forms.Label
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label1 = New System.Windows.Forms.Label
        Me.numCom4TempoRelai = New System.Windows.Forms.NumericUpDown
        Me.numCom3TempoRelai = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboBp2Relai = New System.Windows.Forms.ComboBox
        Me.cboBp1Relai = New System.Windows.Forms.ComboBox
        Me.numCom1TempoRelai = New System.Windows.Forms.NumericUpDown
        Me.numBp2TempoRelai = New System.Windows.Forms.NumericUpDown
        Me.cboCom4Relai = New System.Windows.Forms.ComboBox
        Me.numCom2TempoRelai = New System.Windows.Forms.NumericUpDown
        Me.cboCom3Relai = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.numBp1TempoRelai = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.cboCom2Relai = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cboCom1Relai = New System.Windows.Forms.ComboBox
        Me.lblCom1 = New System.Windows.Forms.Label
        Me.lblCom2 = New System.Windows.Forms.Label
        Me.lblBp2 = New System.Windows.Forms.Label
        Me.lblCom4 = New System.Windows.Forms.Label
        Me.lblBp1 = New System.Windows.Forms.Label
        Me.lblCom3 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tabMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        Me.pnlComplement.SuspendLayout()
        CType(Me.numLuminosite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMateriel.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.numCom4TempoRelai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCom3TempoRelai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCom1TempoRelai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBp2TempoRelai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCom2TempoRelai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBp1TempoRelai, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.pnlComplement)
        Me.UltraTabPageControl1.Controls.Add(Me.pnlMateriel)
        Me.UltraTabPageControl1.Controls.Add(Me.lblInfoTQSansRetour)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(226, 249)
        '
        'pnlComplement
        '
        Me.pnlComplement.Controls.Add(Me.numLuminosite)
        Me.pnlComplement.Controls.Add(Me.Label11)
        Me.pnlComplement.Controls.Add(Me.chkBatterie)
        Me.pnlComplement.Controls.Add(Me.chkLedEtat)
        Me.pnlComplement.Controls.Add(Me.chkBuzzer)
        Me.pnlComplement.Location = New System.Drawing.Point(3, 89)
        Me.pnlComplement.Name = "pnlComplement"
        Me.pnlComplement.Size = New System.Drawing.Size(219, 111)
        Me.pnlComplement.TabIndex = 68
        '
        'numLuminosite
        '
        Me.numLuminosite.Location = New System.Drawing.Point(65, 11)
        Me.numLuminosite.Name = "numLuminosite"
        Me.numLuminosite.Size = New System.Drawing.Size(43, 20)
        Me.numLuminosite.TabIndex = 66
        Me.numLuminosite.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.numLuminosite, "Luminosité du bandeau de LED ou matrice DAP")
        Me.numLuminosite.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Window
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(8, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(130, 18)
        Me.Label11.TabIndex = 57
        Me.Label11.Text = "Luminosité                 %"
        '
        'chkBatterie
        '
        Me.chkBatterie.AutoSize = True
        Me.chkBatterie.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBatterie.Location = New System.Drawing.Point(11, 67)
        Me.chkBatterie.Name = "chkBatterie"
        Me.chkBatterie.Size = New System.Drawing.Size(106, 17)
        Me.chkBatterie.TabIndex = 65
        Me.chkBatterie.Text = "Batterie présente"
        Me.chkBatterie.UseVisualStyleBackColor = True
        '
        'chkLedEtat
        '
        Me.chkLedEtat.AutoSize = True
        Me.chkLedEtat.Checked = True
        Me.chkLedEtat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLedEtat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLedEtat.Location = New System.Drawing.Point(11, 90)
        Me.chkLedEtat.Name = "chkLedEtat"
        Me.chkLedEtat.Size = New System.Drawing.Size(128, 17)
        Me.chkLedEtat.TabIndex = 65
        Me.chkLedEtat.Text = "Gérer les 3 leds d'état"
        Me.chkLedEtat.UseVisualStyleBackColor = True
        '
        'chkBuzzer
        '
        Me.chkBuzzer.AutoSize = True
        Me.chkBuzzer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBuzzer.Location = New System.Drawing.Point(11, 44)
        Me.chkBuzzer.Name = "chkBuzzer"
        Me.chkBuzzer.Size = New System.Drawing.Size(90, 17)
        Me.chkBuzzer.TabIndex = 65
        Me.chkBuzzer.Text = "Buzzer mirozo"
        Me.chkBuzzer.UseVisualStyleBackColor = True
        '
        'pnlMateriel
        '
        Me.pnlMateriel.Controls.Add(Me.cboTypeMateriel)
        Me.pnlMateriel.Controls.Add(Me.Label12)
        Me.pnlMateriel.Controls.Add(Me.cboMateriel)
        Me.pnlMateriel.Controls.Add(Me.cboAppli)
        Me.pnlMateriel.Controls.Add(Me.Label13)
        Me.pnlMateriel.Controls.Add(Me.Label28)
        Me.pnlMateriel.Location = New System.Drawing.Point(0, 3)
        Me.pnlMateriel.Name = "pnlMateriel"
        Me.pnlMateriel.Size = New System.Drawing.Size(223, 80)
        Me.pnlMateriel.TabIndex = 67
        '
        'cboTypeMateriel
        '
        Me.cboTypeMateriel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTypeMateriel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboTypeMateriel.FormattingEnabled = True
        Me.cboTypeMateriel.Items.AddRange(New Object() {"AUCUN", "TQ VELRELIA", "TQ TR49x", "TQ sans retour"})
        Me.cboTypeMateriel.Location = New System.Drawing.Point(60, 53)
        Me.cboTypeMateriel.Name = "cboTypeMateriel"
        Me.cboTypeMateriel.Size = New System.Drawing.Size(147, 21)
        Me.cboTypeMateriel.TabIndex = 55
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Window
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(3, 56)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(31, 13)
        Me.Label12.TabIndex = 56
        Me.Label12.Text = "Type"
        '
        'cboMateriel
        '
        Me.cboMateriel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMateriel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboMateriel.FormattingEnabled = True
        Me.cboMateriel.Items.AddRange(New Object() {"AUCUN", "BORNE MURALE", "B1000X DROITE", "B1000X GAUCHE", "DAPX", "DAP IPG", "TOURNIQUET"})
        Me.cboMateriel.Location = New System.Drawing.Point(60, 29)
        Me.cboMateriel.Name = "cboMateriel"
        Me.cboMateriel.Size = New System.Drawing.Size(147, 21)
        Me.cboMateriel.TabIndex = 55
        '
        'cboAppli
        '
        Me.cboAppli.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAppli.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboAppli.FormattingEnabled = True
        Me.cboAppli.Items.AddRange(New Object() {"ACCÈS", "RÉSERVATION", "SELF"})
        Me.cboAppli.Location = New System.Drawing.Point(60, 5)
        Me.cboAppli.Name = "cboAppli"
        Me.cboAppli.Size = New System.Drawing.Size(147, 21)
        Me.cboAppli.TabIndex = 55
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Window
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(3, 32)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 13)
        Me.Label13.TabIndex = 56
        Me.Label13.Text = "Matériel"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.SystemColors.Window
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(3, 8)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(59, 13)
        Me.Label28.TabIndex = 56
        Me.Label28.Text = "Application"
        '
        'lblInfoTQSansRetour
        '
        Me.lblInfoTQSansRetour.BackColor = System.Drawing.SystemColors.Window
        Me.lblInfoTQSansRetour.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoTQSansRetour.ForeColor = System.Drawing.Color.Red
        Me.lblInfoTQSansRetour.Location = New System.Drawing.Point(4, 221)
        Me.lblInfoTQSansRetour.Name = "lblInfoTQSansRetour"
        Me.lblInfoTQSansRetour.Size = New System.Drawing.Size(203, 28)
        Me.lblInfoTQSansRetour.TabIndex = 57
        Me.lblInfoTQSansRetour.Text = "Veuillez vérifier les tempos dans l'onglet 'Relais'."
        Me.lblInfoTQSansRetour.Visible = False
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.Label1)
        Me.UltraTabPageControl2.Controls.Add(Me.numCom4TempoRelai)
        Me.UltraTabPageControl2.Controls.Add(Me.numCom3TempoRelai)
        Me.UltraTabPageControl2.Controls.Add(Me.Label5)
        Me.UltraTabPageControl2.Controls.Add(Me.cboBp2Relai)
        Me.UltraTabPageControl2.Controls.Add(Me.cboBp1Relai)
        Me.UltraTabPageControl2.Controls.Add(Me.numCom1TempoRelai)
        Me.UltraTabPageControl2.Controls.Add(Me.numBp2TempoRelai)
        Me.UltraTabPageControl2.Controls.Add(Me.cboCom4Relai)
        Me.UltraTabPageControl2.Controls.Add(Me.numCom2TempoRelai)
        Me.UltraTabPageControl2.Controls.Add(Me.cboCom3Relai)
        Me.UltraTabPageControl2.Controls.Add(Me.Label7)
        Me.UltraTabPageControl2.Controls.Add(Me.Label8)
        Me.UltraTabPageControl2.Controls.Add(Me.numBp1TempoRelai)
        Me.UltraTabPageControl2.Controls.Add(Me.Label9)
        Me.UltraTabPageControl2.Controls.Add(Me.cboCom2Relai)
        Me.UltraTabPageControl2.Controls.Add(Me.Label14)
        Me.UltraTabPageControl2.Controls.Add(Me.Label10)
        Me.UltraTabPageControl2.Controls.Add(Me.cboCom1Relai)
        Me.UltraTabPageControl2.Controls.Add(Me.lblCom1)
        Me.UltraTabPageControl2.Controls.Add(Me.lblCom2)
        Me.UltraTabPageControl2.Controls.Add(Me.lblBp2)
        Me.UltraTabPageControl2.Controls.Add(Me.lblCom4)
        Me.UltraTabPageControl2.Controls.Add(Me.lblBp1)
        Me.UltraTabPageControl2.Controls.Add(Me.lblCom3)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(226, 249)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Window
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(127, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "Temps en msec."
        '
        'numCom4TempoRelai
        '
        Me.numCom4TempoRelai.Location = New System.Drawing.Point(166, 147)
        Me.numCom4TempoRelai.Maximum = New Decimal(New Integer() {99000, 0, 0, 0})
        Me.numCom4TempoRelai.Name = "numCom4TempoRelai"
        Me.numCom4TempoRelai.Size = New System.Drawing.Size(56, 20)
        Me.numCom4TempoRelai.TabIndex = 60
        Me.numCom4TempoRelai.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numCom4TempoRelai.ThousandsSeparator = True
        Me.numCom4TempoRelai.Value = New Decimal(New Integer() {5000, 0, 0, 0})
        '
        'numCom3TempoRelai
        '
        Me.numCom3TempoRelai.Location = New System.Drawing.Point(166, 111)
        Me.numCom3TempoRelai.Maximum = New Decimal(New Integer() {99000, 0, 0, 0})
        Me.numCom3TempoRelai.Name = "numCom3TempoRelai"
        Me.numCom3TempoRelai.Size = New System.Drawing.Size(56, 20)
        Me.numCom3TempoRelai.TabIndex = 60
        Me.numCom3TempoRelai.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numCom3TempoRelai.ThousandsSeparator = True
        Me.numCom3TempoRelai.Value = New Decimal(New Integer() {5000, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(3, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 15)
        Me.Label5.TabIndex = 62
        Me.Label5.Text = "COM1"
        '
        'cboBp2Relai
        '
        Me.cboBp2Relai.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBp2Relai.FormattingEnabled = True
        Me.cboBp2Relai.Items.AddRange(New Object() {"A", "B"})
        Me.cboBp2Relai.Location = New System.Drawing.Point(83, 226)
        Me.cboBp2Relai.Name = "cboBp2Relai"
        Me.cboBp2Relai.Size = New System.Drawing.Size(38, 21)
        Me.cboBp2Relai.TabIndex = 62
        '
        'cboBp1Relai
        '
        Me.cboBp1Relai.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBp1Relai.FormattingEnabled = True
        Me.cboBp1Relai.Items.AddRange(New Object() {"A", "B"})
        Me.cboBp1Relai.Location = New System.Drawing.Point(83, 185)
        Me.cboBp1Relai.Name = "cboBp1Relai"
        Me.cboBp1Relai.Size = New System.Drawing.Size(38, 21)
        Me.cboBp1Relai.TabIndex = 62
        '
        'numCom1TempoRelai
        '
        Me.numCom1TempoRelai.Location = New System.Drawing.Point(166, 34)
        Me.numCom1TempoRelai.Maximum = New Decimal(New Integer() {99000, 0, 0, 0})
        Me.numCom1TempoRelai.Name = "numCom1TempoRelai"
        Me.numCom1TempoRelai.Size = New System.Drawing.Size(56, 20)
        Me.numCom1TempoRelai.TabIndex = 60
        Me.numCom1TempoRelai.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numCom1TempoRelai.ThousandsSeparator = True
        Me.numCom1TempoRelai.Value = New Decimal(New Integer() {5000, 0, 0, 0})
        '
        'numBp2TempoRelai
        '
        Me.numBp2TempoRelai.Location = New System.Drawing.Point(166, 227)
        Me.numBp2TempoRelai.Maximum = New Decimal(New Integer() {99000, 0, 0, 0})
        Me.numBp2TempoRelai.Name = "numBp2TempoRelai"
        Me.numBp2TempoRelai.Size = New System.Drawing.Size(56, 20)
        Me.numBp2TempoRelai.TabIndex = 60
        Me.numBp2TempoRelai.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBp2TempoRelai.ThousandsSeparator = True
        Me.numBp2TempoRelai.Value = New Decimal(New Integer() {5000, 0, 0, 0})
        '
        'cboCom4Relai
        '
        Me.cboCom4Relai.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCom4Relai.FormattingEnabled = True
        Me.cboCom4Relai.Items.AddRange(New Object() {"A", "B"})
        Me.cboCom4Relai.Location = New System.Drawing.Point(83, 146)
        Me.cboCom4Relai.Name = "cboCom4Relai"
        Me.cboCom4Relai.Size = New System.Drawing.Size(38, 21)
        Me.cboCom4Relai.TabIndex = 62
        '
        'numCom2TempoRelai
        '
        Me.numCom2TempoRelai.Location = New System.Drawing.Point(166, 72)
        Me.numCom2TempoRelai.Maximum = New Decimal(New Integer() {99000, 0, 0, 0})
        Me.numCom2TempoRelai.Name = "numCom2TempoRelai"
        Me.numCom2TempoRelai.Size = New System.Drawing.Size(56, 20)
        Me.numCom2TempoRelai.TabIndex = 60
        Me.numCom2TempoRelai.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numCom2TempoRelai.ThousandsSeparator = True
        Me.numCom2TempoRelai.Value = New Decimal(New Integer() {5000, 0, 0, 0})
        '
        'cboCom3Relai
        '
        Me.cboCom3Relai.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCom3Relai.FormattingEnabled = True
        Me.cboCom3Relai.Items.AddRange(New Object() {"A", "B"})
        Me.cboCom3Relai.Location = New System.Drawing.Point(83, 108)
        Me.cboCom3Relai.Name = "cboCom3Relai"
        Me.cboCom3Relai.Size = New System.Drawing.Size(38, 21)
        Me.cboCom3Relai.TabIndex = 62
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(3, 57)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 15)
        Me.Label7.TabIndex = 62
        Me.Label7.Text = "COM2"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(3, 96)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 15)
        Me.Label8.TabIndex = 62
        Me.Label8.Text = "COM3"
        '
        'numBp1TempoRelai
        '
        Me.numBp1TempoRelai.Location = New System.Drawing.Point(166, 187)
        Me.numBp1TempoRelai.Maximum = New Decimal(New Integer() {99000, 0, 0, 0})
        Me.numBp1TempoRelai.Name = "numBp1TempoRelai"
        Me.numBp1TempoRelai.Size = New System.Drawing.Size(56, 20)
        Me.numBp1TempoRelai.TabIndex = 60
        Me.numBp1TempoRelai.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBp1TempoRelai.ThousandsSeparator = True
        Me.numBp1TempoRelai.Value = New Decimal(New Integer() {5000, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DarkViolet
        Me.Label9.Location = New System.Drawing.Point(3, 172)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 15)
        Me.Label9.TabIndex = 62
        Me.Label9.Text = "BP1"
        '
        'cboCom2Relai
        '
        Me.cboCom2Relai.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCom2Relai.FormattingEnabled = True
        Me.cboCom2Relai.Items.AddRange(New Object() {"A", "B"})
        Me.cboCom2Relai.Location = New System.Drawing.Point(83, 71)
        Me.cboCom2Relai.Name = "cboCom2Relai"
        Me.cboCom2Relai.Size = New System.Drawing.Size(38, 21)
        Me.cboCom2Relai.TabIndex = 62
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(3, 134)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 15)
        Me.Label14.TabIndex = 62
        Me.Label14.Text = "COM4"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DarkViolet
        Me.Label10.Location = New System.Drawing.Point(3, 212)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 15)
        Me.Label10.TabIndex = 62
        Me.Label10.Text = "BP2"
        '
        'cboCom1Relai
        '
        Me.cboCom1Relai.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCom1Relai.FormattingEnabled = True
        Me.cboCom1Relai.Items.AddRange(New Object() {"A", "B"})
        Me.cboCom1Relai.Location = New System.Drawing.Point(83, 34)
        Me.cboCom1Relai.Name = "cboCom1Relai"
        Me.cboCom1Relai.Size = New System.Drawing.Size(38, 21)
        Me.cboCom1Relai.TabIndex = 62
        '
        'lblCom1
        '
        Me.lblCom1.AutoSize = True
        Me.lblCom1.BackColor = System.Drawing.SystemColors.Window
        Me.lblCom1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCom1.Location = New System.Drawing.Point(11, 36)
        Me.lblCom1.Name = "lblCom1"
        Me.lblCom1.Size = New System.Drawing.Size(157, 13)
        Me.lblCom1.TabIndex = 57
        Me.lblCom1.Text = "Activer le relai               pendant"
        '
        'lblCom2
        '
        Me.lblCom2.AutoSize = True
        Me.lblCom2.BackColor = System.Drawing.SystemColors.Window
        Me.lblCom2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCom2.Location = New System.Drawing.Point(11, 74)
        Me.lblCom2.Name = "lblCom2"
        Me.lblCom2.Size = New System.Drawing.Size(157, 13)
        Me.lblCom2.TabIndex = 57
        Me.lblCom2.Text = "Activer le relai               pendant"
        '
        'lblBp2
        '
        Me.lblBp2.AutoSize = True
        Me.lblBp2.BackColor = System.Drawing.SystemColors.Window
        Me.lblBp2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBp2.Location = New System.Drawing.Point(11, 229)
        Me.lblBp2.Name = "lblBp2"
        Me.lblBp2.Size = New System.Drawing.Size(157, 13)
        Me.lblBp2.TabIndex = 57
        Me.lblBp2.Text = "Activer le relai               pendant"
        '
        'lblCom4
        '
        Me.lblCom4.AutoSize = True
        Me.lblCom4.BackColor = System.Drawing.SystemColors.Window
        Me.lblCom4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCom4.Location = New System.Drawing.Point(11, 151)
        Me.lblCom4.Name = "lblCom4"
        Me.lblCom4.Size = New System.Drawing.Size(157, 13)
        Me.lblCom4.TabIndex = 57
        Me.lblCom4.Text = "Activer le relai               pendant"
        '
        'lblBp1
        '
        Me.lblBp1.AutoSize = True
        Me.lblBp1.BackColor = System.Drawing.SystemColors.Window
        Me.lblBp1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBp1.Location = New System.Drawing.Point(11, 189)
        Me.lblBp1.Name = "lblBp1"
        Me.lblBp1.Size = New System.Drawing.Size(157, 13)
        Me.lblBp1.TabIndex = 57
        Me.lblBp1.Text = "Activer le relai               pendant"
        '
        'lblCom3
        '
        Me.lblCom3.AutoSize = True
        Me.lblCom3.BackColor = System.Drawing.SystemColors.Window
        Me.lblCom3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCom3.Location = New System.Drawing.Point(11, 113)
        Me.lblCom3.Name = "lblCom3"
        Me.lblCom3.Size = New System.Drawing.Size(157, 13)
        Me.lblCom3.TabIndex = 57
        Me.lblCom3.Text = "Activer le relai               pendant"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox1.Controls.Add(Me.tabMain)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(251, 327)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "      Intégration"
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabMain.Controls.Add(Me.UltraTabPageControl1)
        Me.tabMain.Controls.Add(Me.UltraTabPageControl2)
        Me.tabMain.Location = New System.Drawing.Point(13, 25)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabMain.Size = New System.Drawing.Size(230, 275)
        Me.tabMain.TabIndex = 68
        UltraTab9.Key = "tabMateriel"
        UltraTab9.TabPage = Me.UltraTabPageControl1
        UltraTab9.Text = "Matériel"
        UltraTab10.Key = "tabRelais"
        UltraTab10.TabPage = Me.UltraTabPageControl2
        UltraTab10.Text = "Relais"
        Me.tabMain.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab9, UltraTab10})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(226, 249)
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.UserControlsMirozo.My.Resources.Resources.param1
        Me.PictureBox1.Location = New System.Drawing.Point(8, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(17, 18)
        Me.PictureBox1.TabIndex = 64
        Me.PictureBox1.TabStop = False
        '
        'ControlConfigParam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.GroupBox1)
        Me.MinimumSize = New System.Drawing.Size(230, 292)
        Me.Name = "ControlConfigParam"
        Me.Size = New System.Drawing.Size(251, 327)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.pnlComplement.ResumeLayout(False)
        Me.pnlComplement.PerformLayout()
        CType(Me.numLuminosite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMateriel.ResumeLayout(False)
        Me.pnlMateriel.PerformLayout()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.numCom4TempoRelai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numCom3TempoRelai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numCom1TempoRelai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBp2TempoRelai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numCom2TempoRelai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBp1TempoRelai, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents numCom1TempoRelai As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents cboAppli As System.Windows.Forms.ComboBox
    Friend WithEvents numCom3TempoRelai As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCom3 As System.Windows.Forms.Label
    Friend WithEvents numCom2TempoRelai As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCom2 As System.Windows.Forms.Label
    Friend WithEvents lblCom1 As System.Windows.Forms.Label
    Friend WithEvents numBp2TempoRelai As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBp2 As System.Windows.Forms.Label
    Friend WithEvents numBp1TempoRelai As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBp1 As System.Windows.Forms.Label
    Friend WithEvents cboCom1Relai As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboBp1Relai As System.Windows.Forms.ComboBox
    Friend WithEvents cboCom3Relai As System.Windows.Forms.ComboBox
    Friend WithEvents cboCom2Relai As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboBp2Relai As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkBuzzer As System.Windows.Forms.CheckBox
    Friend WithEvents numLuminosite As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkBatterie As System.Windows.Forms.CheckBox
    Friend WithEvents tabMain As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cboTypeMateriel As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboMateriel As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkLedEtat As System.Windows.Forms.CheckBox
    Friend WithEvents numCom4TempoRelai As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboCom4Relai As System.Windows.Forms.ComboBox
    Friend WithEvents lblCom4 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents pnlMateriel As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblInfoTQSansRetour As System.Windows.Forms.Label
    Friend WithEvents pnlComplement As System.Windows.Forms.Panel

End Class
