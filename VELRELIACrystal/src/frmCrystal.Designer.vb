<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCrystal
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If picPage.Image IsNot Nothing Then picPage.Image.Dispose()
                If components IsNot Nothing Then components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tsBarre = New System.Windows.Forms.ToolStrip
        Me.btnImprimer = New System.Windows.Forms.ToolStripButton
        Me.tssSeparateur = New System.Windows.Forms.ToolStripSeparator
        Me.btnPrecedente = New System.Windows.Forms.ToolStripButton
        Me.lblPage = New System.Windows.Forms.ToolStripLabel
        Me.btnSuivante = New System.Windows.Forms.ToolStripButton
        Me.pnlApercu = New System.Windows.Forms.Panel
        Me.picPage = New System.Windows.Forms.PictureBox
        Me.tsBarre.SuspendLayout()
        Me.pnlApercu.SuspendLayout()
        CType(Me.picPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsBarre
        '
        Me.tsBarre.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsBarre.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnImprimer, Me.tssSeparateur, Me.btnPrecedente, Me.lblPage, Me.btnSuivante})
        Me.tsBarre.Location = New System.Drawing.Point(0, 0)
        Me.tsBarre.Name = "tsBarre"
        Me.tsBarre.TabIndex = 0
        '
        'btnImprimer
        '
        Me.btnImprimer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnImprimer.Name = "btnImprimer"
        Me.btnImprimer.Text = "Imprimer"
        '
        'tssSeparateur
        '
        Me.tssSeparateur.Name = "tssSeparateur"
        '
        'btnPrecedente
        '
        Me.btnPrecedente.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnPrecedente.Name = "btnPrecedente"
        Me.btnPrecedente.Text = "<"
        Me.btnPrecedente.ToolTipText = "Page précédente"
        '
        'lblPage
        '
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Text = "Page"
        '
        'btnSuivante
        '
        Me.btnSuivante.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnSuivante.Name = "btnSuivante"
        Me.btnSuivante.Text = ">"
        Me.btnSuivante.ToolTipText = "Page suivante"
        '
        'pnlApercu
        '
        Me.pnlApercu.AutoScroll = True
        Me.pnlApercu.BackColor = System.Drawing.Color.DimGray
        Me.pnlApercu.Controls.Add(Me.picPage)
        Me.pnlApercu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlApercu.Name = "pnlApercu"
        Me.pnlApercu.TabIndex = 1
        '
        'picPage
        '
        Me.picPage.Location = New System.Drawing.Point(10, 10)
        Me.picPage.Name = "picPage"
        Me.picPage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPage.TabStop = False
        '
        'frmCrystal
        '
        Me.ClientSize = New System.Drawing.Size(880, 760)
        Me.Controls.Add(Me.pnlApercu)
        Me.Controls.Add(Me.tsBarre)
        Me.Name = "frmCrystal"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Aperçu avant impression"
        Me.tsBarre.ResumeLayout(False)
        Me.tsBarre.PerformLayout()
        Me.pnlApercu.ResumeLayout(False)
        Me.pnlApercu.PerformLayout()
        CType(Me.picPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents tsBarre As System.Windows.Forms.ToolStrip
    Friend WithEvents btnImprimer As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssSeparateur As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnPrecedente As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblPage As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btnSuivante As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlApercu As System.Windows.Forms.Panel
    Friend WithEvents picPage As System.Windows.Forms.PictureBox
End Class
