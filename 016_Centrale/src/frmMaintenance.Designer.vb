<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintenance
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requis par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents imgForm As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCarteTest As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cmdConfigEVROTEC As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdRechargerConfig As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdEditMemoire As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdVisuTrans As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdFermer As Infragistics.Win.Misc.UltraButton

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaintenance))
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.imgForm = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtCarteTest = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdConfigEVROTEC = New Infragistics.Win.Misc.UltraButton
        Me.cmdRechargerConfig = New Infragistics.Win.Misc.UltraButton
        Me.cmdEditMemoire = New Infragistics.Win.Misc.UltraButton
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.cmdOk = New Infragistics.Win.Misc.UltraButton
        Me.cmdFermer = New Infragistics.Win.Misc.UltraButton
        Me.cmdVisuTrans = New Infragistics.Win.Misc.UltraButton
        CType(Me.txtCarteTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgForm
        '
        Me.imgForm.BackColor = System.Drawing.Color.LightSlateGray
        Me.imgForm.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgForm.Location = New System.Drawing.Point(0, -2)
        Me.imgForm.Name = "imgForm"
        Me.imgForm.Size = New System.Drawing.Size(151, 315)
        Me.imgForm.TabIndex = 99
        '
        'lblTitre
        '
        Appearance1.ForeColor = System.Drawing.Color.White
        Appearance1.TextHAlignAsString = "Center"
        Me.lblTitre.Appearance = Appearance1
        Me.lblTitre.BackColorInternal = System.Drawing.Color.LightSlateGray
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(0, 6)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(144, 72)
        Me.lblTitre.TabIndex = 100
        Me.lblTitre.Text = "Fonctions de maintenance"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 14)
        Me.Label1.TabIndex = 106
        Me.Label1.Text = "Carte N°"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(328, 53)
        Me.Label2.TabIndex = 106
        Me.Label2.Text = "Cette carte permet la commande de tous les relais d'un lecteur. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Aucun pas" & _
            "sage n'est enregistré dans les historiques." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Elle es" & _
            "t active pour toute la durée de la session de ce programme."
        '
        'txtCarteTest
        '
        Appearance6.FontData.Name = "Verdana"
        Me.txtCarteTest.Appearance = Appearance6
        Me.txtCarteTest.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2003
        Me.txtCarteTest.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarteTest.FormatString = ""
        Me.txtCarteTest.Location = New System.Drawing.Point(73, 86)
        Me.txtCarteTest.MaskInput = "nnnnn"
        Me.txtCarteTest.MaxValue = 99999
        Me.txtCarteTest.MinValue = 0
        Me.txtCarteTest.Name = "txtCarteTest"
        Me.txtCarteTest.Nullable = True
        Me.txtCarteTest.NullText = "0"
        Me.txtCarteTest.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtCarteTest.Size = New System.Drawing.Size(99, 22)
        Me.txtCarteTest.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(162, 19)
        Me.Label4.TabIndex = 106
        Me.Label4.Text = "(sans le code établisssement)"
        '
        'cmdConfigEVROTEC
        '
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance2.BackColor2 = System.Drawing.Color.MintCream
        Appearance2.ForeColor = System.Drawing.Color.Green
        Appearance2.TextHAlignAsString = "Left"
        Me.cmdConfigEVROTEC.Appearance = Appearance2
        Me.cmdConfigEVROTEC.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VistaButton
        Me.cmdConfigEVROTEC.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdConfigEVROTEC.HotTrackAppearance = Appearance3
        Me.cmdConfigEVROTEC.Location = New System.Drawing.Point(157, 21)
        Me.cmdConfigEVROTEC.Name = "cmdConfigEVROTEC"
        Me.cmdConfigEVROTEC.Size = New System.Drawing.Size(229, 28)
        Me.cmdConfigEVROTEC.TabIndex = 3
        Me.cmdConfigEVROTEC.Tag = "1"
        Me.cmdConfigEVROTEC.Text = "&Configuration EVROTEC"
        Me.cmdConfigEVROTEC.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdConfigEVROTEC.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdRechargerConfig
        '
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.MintCream
        Appearance4.ForeColor = System.Drawing.Color.Green
        Appearance4.TextHAlignAsString = "Left"
        Me.cmdRechargerConfig.Appearance = Appearance4
        Me.cmdRechargerConfig.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VistaButton
        Me.cmdRechargerConfig.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdRechargerConfig.HotTrackAppearance = Appearance5
        Me.cmdRechargerConfig.Location = New System.Drawing.Point(392, 89)
        Me.cmdRechargerConfig.Name = "cmdRechargerConfig"
        Me.cmdRechargerConfig.Size = New System.Drawing.Size(229, 28)
        Me.cmdRechargerConfig.TabIndex = 2
        Me.cmdRechargerConfig.Tag = "1"
        Me.cmdRechargerConfig.Text = "Recharger la configuration &EVROTEC"
        Me.cmdRechargerConfig.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdRechargerConfig.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmdRechargerConfig.Visible = False
        '
        'cmdEditMemoire
        '
        Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance7.BackColor2 = System.Drawing.Color.MintCream
        Appearance7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance7.TextHAlignAsString = "Left"
        Me.cmdEditMemoire.Appearance = Appearance7
        Me.cmdEditMemoire.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VistaButton
        Me.cmdEditMemoire.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdEditMemoire.HotTrackAppearance = Appearance8
        Me.cmdEditMemoire.Location = New System.Drawing.Point(157, 55)
        Me.cmdEditMemoire.Name = "cmdEditMemoire"
        Me.cmdEditMemoire.Size = New System.Drawing.Size(229, 28)
        Me.cmdEditMemoire.TabIndex = 4
        Me.cmdEditMemoire.Tag = "1"
        Me.cmdEditMemoire.Text = "Editer MEMOIRE.TXT"
        Me.cmdEditMemoire.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdEditMemoire.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraGroupBox1
        '
        Appearance9.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.UltraGroupBox1.Appearance = Appearance9
        Me.UltraGroupBox1.Controls.Add(Me.cmdOk)
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Me.UltraGroupBox1.Controls.Add(Me.Label4)
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Controls.Add(Me.txtCarteTest)
        Me.UltraGroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox1.ForeColor = System.Drawing.SystemColors.ControlDark
        Appearance10.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.UltraGroupBox1.HeaderAppearance = Appearance10
        Me.UltraGroupBox1.Location = New System.Drawing.Point(157, 161)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(345, 141)
        Me.UltraGroupBox1.TabIndex = 115
        Me.UltraGroupBox1.Text = "Carte de Test -- Désactivé le 20/06/2016"
        Me.UltraGroupBox1.Visible = False
        '
        'cmdOk
        '
        Me.cmdOk.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.Location = New System.Drawing.Point(178, 85)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(53, 25)
        Me.cmdOk.TabIndex = 7
        Me.cmdOk.Text = "&Ok"
        '
        'cmdFermer
        '
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        Me.cmdFermer.Appearance = Appearance11
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.Location = New System.Drawing.Point(424, 21)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 26)
        Me.cmdFermer.TabIndex = 1
        Me.cmdFermer.Text = "&Fermer"
        '
        'cmdVisuTrans
        '
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance12.BackColor2 = System.Drawing.Color.MintCream
        Appearance12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance12.TextHAlignAsString = "Left"
        Me.cmdVisuTrans.Appearance = Appearance12
        Me.cmdVisuTrans.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VistaButton
        Me.cmdVisuTrans.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdVisuTrans.HotTrackAppearance = Appearance13
        Me.cmdVisuTrans.Location = New System.Drawing.Point(157, 89)
        Me.cmdVisuTrans.Name = "cmdVisuTrans"
        Me.cmdVisuTrans.Size = New System.Drawing.Size(229, 28)
        Me.cmdVisuTrans.TabIndex = 4
        Me.cmdVisuTrans.Tag = "1"
        Me.cmdVisuTrans.Text = "Visualiser les transmissions"
        Me.cmdVisuTrans.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdVisuTrans.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'frmMaintenance
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdFermer
        Me.ClientSize = New System.Drawing.Size(513, 310)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.cmdVisuTrans)
        Me.Controls.Add(Me.cmdEditMemoire)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.imgForm)
        Me.Controls.Add(Me.cmdConfigEVROTEC)
        Me.Controls.Add(Me.cmdRechargerConfig)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmMaintenance"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Maintenance"
        CType(Me.txtCarteTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
