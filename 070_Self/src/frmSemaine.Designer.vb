<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSemaine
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSemaine))
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
        Me.imgForm = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdFermer = New Infragistics.Win.Misc.UltraButton
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.chkConserveParametre = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.updConfig_Semaine_Actuel = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        CType(Me.updConfig_Semaine_Actuel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitre
        '
        Appearance7.ForeColor = System.Drawing.Color.White
        Appearance7.TextHAlignAsString = "Center"
        Me.lblTitre.Appearance = Appearance7
        Me.lblTitre.BackColorInternal = System.Drawing.Color.LightSlateGray
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(0, 3)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(144, 24)
        Me.lblTitre.TabIndex = 100
        Me.lblTitre.Text = "Semaine"
        '
        'imgForm
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.imgForm.Appearance = Appearance2
        Me.imgForm.BackColor = System.Drawing.Color.LightSlateGray
        Me.imgForm.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgForm.Location = New System.Drawing.Point(0, 0)
        Me.imgForm.Name = "imgForm"
        Me.imgForm.Size = New System.Drawing.Size(149, 254)
        Me.imgForm.TabIndex = 99
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdFermer.Appearance = Appearance3
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.ImageSize = New System.Drawing.Size(23, 23)
        Me.cmdFermer.Location = New System.Drawing.Point(555, 3)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(110, 40)
        Me.cmdFermer.TabIndex = 2
        Me.cmdFermer.Text = "&Fermer"
        '
        'UltraLabel1
        '
        Appearance23.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance23
        Me.UltraLabel1.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(156, 6)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(390, 42)
        Me.UltraLabel1.TabIndex = 105
        Me.UltraLabel1.Text = "Contrôle de la semaine"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.AutoSize = True
        Me.UltraLabel4.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(198, 114)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(257, 43)
        Me.UltraLabel4.TabIndex = 105
        Me.UltraLabel4.Text = "Semaine actuelle"
        '
        'chkConserveParametre
        '
        Appearance6.FontData.SizeInPoints = 10.0!
        Me.chkConserveParametre.Appearance = Appearance6
        Me.chkConserveParametre.Location = New System.Drawing.Point(255, 225)
        Me.chkConserveParametre.Name = "chkConserveParametre"
        Me.chkConserveParametre.Size = New System.Drawing.Size(366, 18)
        Me.chkConserveParametre.TabIndex = 1
        Me.chkConserveParametre.Text = "Conserver ce paramètre pour les prochains repas"
        '
        'updConfig_Semaine_Actuel
        '
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance10.FontData.BoldAsString = "False"
        Appearance10.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance10.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.updConfig_Semaine_Actuel.Appearance = Appearance10
        Me.updConfig_Semaine_Actuel.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.updConfig_Semaine_Actuel.Location = New System.Drawing.Point(461, 106)
        Me.updConfig_Semaine_Actuel.MaskInput = "nnn"
        Me.updConfig_Semaine_Actuel.MaxValue = 52
        Me.updConfig_Semaine_Actuel.MinValue = 1
        Me.updConfig_Semaine_Actuel.Name = "updConfig_Semaine_Actuel"
        Me.updConfig_Semaine_Actuel.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.updConfig_Semaine_Actuel.Size = New System.Drawing.Size(101, 50)
        Me.updConfig_Semaine_Actuel.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.updConfig_Semaine_Actuel.TabIndex = 106
        '
        'frmSemaine
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.cmdFermer
        Me.ClientSize = New System.Drawing.Size(667, 254)
        Me.Controls.Add(Me.updConfig_Semaine_Actuel)
        Me.Controls.Add(Me.chkConserveParametre)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.imgForm)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.UltraLabel4)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSemaine"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Semaine actuelle"
        CType(Me.updConfig_Semaine_Actuel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgForm As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdFermer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents updConfig_Semaine_Actuel As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents chkConserveParametre As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
