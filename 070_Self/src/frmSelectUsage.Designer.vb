<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectUsage
    Inherits System.Windows.Forms.Form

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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectUsage))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblPasse = New Infragistics.Win.Misc.UltraLabel
        Me.imgForm = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
        Me.cmdOpenCombo = New System.Windows.Forms.Button
        Me.cboUsage = New System.Windows.Forms.ComboBox
        Me.cmdQuitterModeTest = New Infragistics.Win.Misc.UltraButton
        Me.cmdOK = New Infragistics.Win.Misc.UltraButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblPasse
        '
        Me.lblPasse.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPasse.Location = New System.Drawing.Point(156, 6)
        Me.lblPasse.Name = "lblPasse"
        Me.lblPasse.Size = New System.Drawing.Size(282, 42)
        Me.lblPasse.TabIndex = 109
        Me.lblPasse.Text = "Sélectionnez l'usage"
        '
        'imgForm
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.imgForm.Appearance = Appearance1
        Me.imgForm.BackColor = System.Drawing.Color.LightSlateGray
        Me.imgForm.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgForm.Location = New System.Drawing.Point(-2, 0)
        Me.imgForm.Name = "imgForm"
        Me.imgForm.Size = New System.Drawing.Size(149, 254)
        Me.imgForm.TabIndex = 110
        '
        'lblTitre
        '
        Appearance2.ForeColor = System.Drawing.Color.White
        Appearance2.TextHAlignAsString = "Center"
        Me.lblTitre.Appearance = Appearance2
        Me.lblTitre.BackColorInternal = System.Drawing.Color.LightSlateGray
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(0, 3)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(146, 52)
        Me.lblTitre.TabIndex = 111
        Me.lblTitre.Text = "Usage du mode TEST"
        '
        'cmdOpenCombo
        '
        Me.cmdOpenCombo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdOpenCombo.Font = New System.Drawing.Font("Verdana", 16.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenCombo.Image = CType(resources.GetObject("cmdOpenCombo.Image"), System.Drawing.Image)
        Me.cmdOpenCombo.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOpenCombo.Location = New System.Drawing.Point(427, 106)
        Me.cmdOpenCombo.Name = "cmdOpenCombo"
        Me.cmdOpenCombo.Size = New System.Drawing.Size(56, 41)
        Me.cmdOpenCombo.TabIndex = 120
        Me.cmdOpenCombo.UseVisualStyleBackColor = True
        '
        'cboUsage
        '
        Me.cboUsage.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboUsage.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboUsage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUsage.Font = New System.Drawing.Font("Trebuchet MS", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUsage.FormattingEnabled = True
        Me.cboUsage.Location = New System.Drawing.Point(209, 105)
        Me.cboUsage.Name = "cboUsage"
        Me.cboUsage.Size = New System.Drawing.Size(275, 43)
        Me.cboUsage.TabIndex = 2
        '
        'cmdQuitterModeTest
        '
        Me.cmdQuitterModeTest.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdQuitterModeTest.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuitterModeTest.ImageSize = New System.Drawing.Size(23, 23)
        Me.cmdQuitterModeTest.Location = New System.Drawing.Point(532, 80)
        Me.cmdQuitterModeTest.Name = "cmdQuitterModeTest"
        Me.cmdQuitterModeTest.Size = New System.Drawing.Size(130, 68)
        Me.cmdQuitterModeTest.TabIndex = 1
        Me.cmdQuitterModeTest.Text = "&Quitter le mode TEST"
        '
        'cmdOK
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdOK.Appearance = Appearance3
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ImageSize = New System.Drawing.Size(22, 22)
        Me.cmdOK.Location = New System.Drawing.Point(532, 15)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(130, 40)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&Ok"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(156, 180)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(284, 13)
        Me.Label1.TabIndex = 121
        Me.Label1.Text = "L'activation du mode TEST est fonctionnel pendant 15min."
        '
        'frmSelectUsage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 202)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdOpenCombo)
        Me.Controls.Add(Me.cboUsage)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.imgForm)
        Me.Controls.Add(Me.lblPasse)
        Me.Controls.Add(Me.cmdQuitterModeTest)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectUsage"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sélection de l'usage du mode TEST"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPasse As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgForm As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdOpenCombo As System.Windows.Forms.Button
    Friend WithEvents cboUsage As System.Windows.Forms.ComboBox
    Friend WithEvents cmdQuitterModeTest As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
