<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBasculeAnneeCivile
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBasculeAnneeCivile))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblTitreSupprConstatation = New Infragistics.Win.Misc.UltraLabel
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.cmdBasculer = New Infragistics.Win.Misc.UltraButton
        Me.lblBascule = New System.Windows.Forms.Label
        Me.grpBascule = New System.Windows.Forms.GroupBox
        Me.imgBascule = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdReporter = New Infragistics.Win.Misc.UltraButton
        Me.pnlForm.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBascule.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.cmdReporter)
        Me.pnlForm.Controls.Add(Me.grpBascule)
        Me.pnlForm.Controls.Add(Me.cmdBasculer)
        Me.pnlForm.Controls.Add(Me.lblTitreSupprConstatation)
        Me.pnlForm.Size = New System.Drawing.Size(407, 285)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitreSupprConstatation, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdBasculer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpBascule, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdReporter, 0)
        '
        'lblTitreSupprConstatation
        '
        Me.lblTitreSupprConstatation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreSupprConstatation.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreSupprConstatation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreSupprConstatation.Location = New System.Drawing.Point(12, 12)
        Me.lblTitreSupprConstatation.Name = "lblTitreSupprConstatation"
        Me.lblTitreSupprConstatation.Size = New System.Drawing.Size(378, 24)
        Me.lblTitreSupprConstatation.TabIndex = 3
        Me.lblTitreSupprConstatation.Text = "Changement d'année civile"
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'cmdBasculer
        '
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.cmdBasculer.Appearance = Appearance4
        Me.cmdBasculer.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
        Me.cmdBasculer.Font = New System.Drawing.Font("Verdana", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBasculer.Location = New System.Drawing.Point(18, 243)
        Me.cmdBasculer.Name = "cmdBasculer"
        Me.cmdBasculer.Size = New System.Drawing.Size(170, 29)
        Me.cmdBasculer.TabIndex = 20
        Me.cmdBasculer.Text = "Basculer d'année civile"
        '
        'lblBascule
        '
        Me.lblBascule.BackColor = System.Drawing.Color.Transparent
        Me.lblBascule.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBascule.ForeColor = System.Drawing.Color.Black
        Me.lblBascule.Location = New System.Drawing.Point(43, 22)
        Me.lblBascule.Name = "lblBascule"
        Me.lblBascule.Size = New System.Drawing.Size(297, 157)
        Me.lblBascule.TabIndex = 52
        Me.lblBascule.Text = resources.GetString("lblBascule.Text")
        '
        'grpBascule
        '
        Me.grpBascule.BackColor = System.Drawing.Color.Transparent
        Me.grpBascule.Controls.Add(Me.imgBascule)
        Me.grpBascule.Controls.Add(Me.lblBascule)
        Me.grpBascule.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpBascule.Location = New System.Drawing.Point(8, 42)
        Me.grpBascule.Name = "grpBascule"
        Me.grpBascule.Size = New System.Drawing.Size(391, 183)
        Me.grpBascule.TabIndex = 61
        Me.grpBascule.TabStop = False
        '
        'imgBascule
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Me.imgBascule.Appearance = Appearance5
        Me.imgBascule.BackColor = System.Drawing.Color.WhiteSmoke
        Me.imgBascule.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgBascule.Image = CType(resources.GetObject("imgBascule.Image"), Object)
        Me.imgBascule.Location = New System.Drawing.Point(13, 0)
        Me.imgBascule.Name = "imgBascule"
        Me.imgBascule.Size = New System.Drawing.Size(24, 24)
        Me.imgBascule.TabIndex = 54
        '
        'cmdReporter
        '
        Appearance1.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Me.cmdReporter.Appearance = Appearance1
        Me.cmdReporter.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
        Me.cmdReporter.Font = New System.Drawing.Font("Verdana", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReporter.Location = New System.Drawing.Point(219, 243)
        Me.cmdReporter.Name = "cmdReporter"
        Me.cmdReporter.Size = New System.Drawing.Size(170, 29)
        Me.cmdReporter.TabIndex = 62
        Me.cmdReporter.Text = "Reporter à plus tard"
        '
        'frmBasculeAnneeCivile
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(415, 314)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(415, 314)
        Me.MinimumSize = New System.Drawing.Size(415, 314)
        Me.Name = "frmBasculeAnneeCivile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bascule d'année civile"
        Me.pnlForm.ResumeLayout(False)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBascule.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitreSupprConstatation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmdBasculer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpBascule As System.Windows.Forms.GroupBox
    Friend WithEvents imgBascule As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblBascule As System.Windows.Forms.Label
    Friend WithEvents cmdReporter As Infragistics.Win.Misc.UltraButton

End Class
