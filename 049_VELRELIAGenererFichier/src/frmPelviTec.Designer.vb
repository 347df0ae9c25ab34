<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPelviTec
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPelviTec))
        Me.lblTitrePeriode = New System.Windows.Forms.Label
        Me.cmdGenererFichier = New System.Windows.Forms.Button
        Me.cmdFermer = New System.Windows.Forms.Button
        Me.tsPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlPatienter = New System.Windows.Forms.Panel
        Me.lblPatienter = New System.Windows.Forms.Label
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.lnkEdulog = New System.Windows.Forms.LinkLabel
        Me.pnlPatienter.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitrePeriode
        '
        Me.lblTitrePeriode.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblTitrePeriode.AutoSize = True
        Me.lblTitrePeriode.Location = New System.Drawing.Point(55, 9)
        Me.lblTitrePeriode.Name = "lblTitrePeriode"
        Me.lblTitrePeriode.Size = New System.Drawing.Size(371, 117)
        Me.lblTitrePeriode.TabIndex = 2
        Me.lblTitrePeriode.Text = resources.GetString("lblTitrePeriode.Text")
        '
        'cmdGenererFichier
        '
        Me.cmdGenererFichier.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdGenererFichier.Location = New System.Drawing.Point(73, 167)
        Me.cmdGenererFichier.Name = "cmdGenererFichier"
        Me.cmdGenererFichier.Size = New System.Drawing.Size(187, 23)
        Me.cmdGenererFichier.TabIndex = 22
        Me.cmdGenererFichier.Text = "Générer les 3 fichiers CSV "
        Me.cmdGenererFichier.UseVisualStyleBackColor = True
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Location = New System.Drawing.Point(327, 167)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(75, 23)
        Me.cmdFermer.TabIndex = 23
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'tsPeriode
        '
        Me.tsPeriode.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.tsPeriode.BackColor = System.Drawing.Color.Transparent
        Me.tsPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.tsPeriode.HeureVisible = False
        Me.tsPeriode.Location = New System.Drawing.Point(52, 130)
        Me.tsPeriode.MonthPeriode = False
        Me.tsPeriode.Name = "tsPeriode"
        Me.tsPeriode.Size = New System.Drawing.Size(371, 31)
        Me.tsPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
        Me.tsPeriode.TabIndex = 24
        '
        'pnlPatienter
        '
        Me.pnlPatienter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlPatienter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPatienter.Controls.Add(Me.lblPatienter)
        Me.pnlPatienter.Location = New System.Drawing.Point(114, 51)
        Me.pnlPatienter.Name = "pnlPatienter"
        Me.pnlPatienter.Size = New System.Drawing.Size(246, 108)
        Me.pnlPatienter.TabIndex = 25
        Me.pnlPatienter.Visible = False
        '
        'lblPatienter
        '
        Me.lblPatienter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblPatienter.Location = New System.Drawing.Point(0, 0)
        Me.lblPatienter.Name = "lblPatienter"
        Me.lblPatienter.Size = New System.Drawing.Size(244, 106)
        Me.lblPatienter.TabIndex = 0
        Me.lblPatienter.Text = "Génération des fichiers en cours." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Veuillez pa" & _
            "tienter ..."
        Me.lblPatienter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkEdulog
        '
        Me.lnkEdulog.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lnkEdulog.AutoSize = True
        Me.lnkEdulog.LinkArea = New System.Windows.Forms.LinkArea(0, 38)
        Me.lnkEdulog.Location = New System.Drawing.Point(65, 193)
        Me.lnkEdulog.Name = "lnkEdulog"
        Me.lnkEdulog.Size = New System.Drawing.Size(203, 13)
        Me.lnkEdulog.TabIndex = 26
        Me.lnkEdulog.TabStop = True
        Me.lnkEdulog.Text = "Accéder à la page d'import dans EDULOG"
        '
        'frmPelviTec
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdFermer
        Me.ClientSize = New System.Drawing.Size(474, 215)
        Me.Controls.Add(Me.pnlPatienter)
        Me.Controls.Add(Me.lnkEdulog)
        Me.Controls.Add(Me.tsPeriode)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.cmdGenererFichier)
        Me.Controls.Add(Me.lblTitrePeriode)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(490, 300)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(490, 240)
        Me.Name = "frmPelviTec"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Outil de création des fichiers de comptabilité à remonter dans EDULOG"
        Me.pnlPatienter.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitrePeriode As System.Windows.Forms.Label
    Friend WithEvents cmdGenererFichier As System.Windows.Forms.Button
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlPatienter As System.Windows.Forms.Panel
    Friend WithEvents lblPatienter As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lnkEdulog As System.Windows.Forms.LinkLabel
End Class
