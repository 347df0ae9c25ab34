<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBorne
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgForm As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdFermer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblPasse As Infragistics.Win.Misc.UltraLabel

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBorne))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
        Me.imgForm = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdFermer = New Infragistics.Win.Misc.UltraButton
        Me.lblPasse = New Infragistics.Win.Misc.UltraLabel
        Me.SuspendLayout()
        '
        'lblTitre
        '
        Appearance1.ForeColor = System.Drawing.Color.White
        Appearance1.TextHAlignAsString = "Center"
        Me.lblTitre.Appearance = Appearance1
        Me.lblTitre.BackColorInternal = System.Drawing.Color.LightSlateGray
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(0, 3)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(149, 27)
        Me.lblTitre.TabIndex = 102
        Me.lblTitre.Text = "Blocage"
        '
        'imgForm
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.imgForm.Appearance = Appearance2
        Me.imgForm.BackColor = System.Drawing.Color.LightSlateGray
        Me.imgForm.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgForm.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgForm.Location = New System.Drawing.Point(0, 0)
        Me.imgForm.Name = "imgForm"
        Me.imgForm.Size = New System.Drawing.Size(149, 268)
        Me.imgForm.TabIndex = 101
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdFermer.Appearance = Appearance3
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.ImageSize = New System.Drawing.Size(23, 23)
        Me.cmdFermer.Location = New System.Drawing.Point(479, 6)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(110, 40)
        Me.cmdFermer.TabIndex = 106
        Me.cmdFermer.Text = "&Fermer"
        '
        'lblPasse
        '
        Me.lblPasse.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPasse.Location = New System.Drawing.Point(160, 5)
        Me.lblPasse.Name = "lblPasse"
        Me.lblPasse.Size = New System.Drawing.Size(282, 42)
        Me.lblPasse.TabIndex = 107
        Me.lblPasse.Text = "Bloquer / Débloquer"
        '
        'frmBorne
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdFermer
        Me.ClientSize = New System.Drawing.Size(594, 268)
        Me.Controls.Add(Me.lblPasse)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.imgForm)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBorne"
        Me.ShowInTaskbar = False
        Me.Text = "Bornes"
        Me.ResumeLayout(False)

    End Sub
End Class
