<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_HoteCarteOubliee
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteCarteOubliee))
        Appearance2 = New Infragistics.Win.Appearance
        Appearance3 = New Infragistics.Win.Appearance
        Appearance4 = New Infragistics.Win.Appearance
        Appearance5 = New Infragistics.Win.Appearance
        Me.UltraPictureBox17 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreIdentiteDocument = New Infragistics.Win.Misc.UltraLabel
        Me.cmdImprimeTicketRemplace = New VELRELIA.ControlsLook.TS_Bouton
        Me.lblTexteInfo1 = New System.Windows.Forms.Label
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdDeleteTicketRemplace = New VELRELIA.ControlsLook.TS_Bouton
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraPictureBox17
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox17.Appearance = Appearance1
        Me.UltraPictureBox17.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox17.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox17.Image = CType(resources.GetObject("UltraPictureBox17.Image"), Object)
        Me.UltraPictureBox17.Location = New System.Drawing.Point(10, 3)
        Me.UltraPictureBox17.Name = "UltraPictureBox17"
        Me.UltraPictureBox17.Size = New System.Drawing.Size(32, 32)
        Me.UltraPictureBox17.TabIndex = 5
        '
        'lblTitreIdentiteDocument
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Appearance2.ForeColor = System.Drawing.Color.Navy
        Appearance2.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreIdentiteDocument.Appearance = Appearance2
        Me.lblTitreIdentiteDocument.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreIdentiteDocument.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreIdentiteDocument.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreIdentiteDocument.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreIdentiteDocument.Name = "lblTitreIdentiteDocument"
        Me.lblTitreIdentiteDocument.Size = New System.Drawing.Size(167, 21)
        Me.lblTitreIdentiteDocument.TabIndex = 4
        Me.lblTitreIdentiteDocument.Text = "Carte oubliée"
        '
        'cmdImprimeTicketRemplace
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Appearance3.TextHAlignAsString = "Right"
        Me.cmdImprimeTicketRemplace.Appearance = Appearance3
        Me.cmdImprimeTicketRemplace.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimeTicketRemplace.ForeColor = System.Drawing.Color.Black
        Me.cmdImprimeTicketRemplace.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdImprimeTicketRemplace.Location = New System.Drawing.Point(10, 157)
        Me.cmdImprimeTicketRemplace.Name = "cmdImprimeTicketRemplace"
        Me.cmdImprimeTicketRemplace.Size = New System.Drawing.Size(220, 52)
        Me.cmdImprimeTicketRemplace.TabIndex = 6
        Me.cmdImprimeTicketRemplace.Text = "Im&primer un ticket de remplacement"
        Me.cmdImprimeTicketRemplace.UltraToolTipInfo = Nothing
        '
        'lblTexteInfo1
        '
        Me.lblTexteInfo1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexteInfo1.Location = New System.Drawing.Point(34, 15)
        Me.lblTexteInfo1.Name = "lblTexteInfo1"
        Me.lblTexteInfo1.Size = New System.Drawing.Size(427, 60)
        Me.lblTexteInfo1.TabIndex = 7
        Me.lblTexteInfo1.Text = resources.GetString("lblTexteInfo1.Text")
        '
        'UltraPictureBox1
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance4
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(10, 1)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 8
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblTexteInfo1)
        Me.GroupBox1.Controls.Add(Me.UltraPictureBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 45)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(525, 87)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "       "
        '
        'cmdDeleteTicketRemplace
        '
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Appearance5.TextHAlignAsString = "Right"
        Me.cmdDeleteTicketRemplace.Appearance = Appearance5
        Me.cmdDeleteTicketRemplace.BackColor = System.Drawing.Color.Transparent
        Me.cmdDeleteTicketRemplace.ForeColor = System.Drawing.Color.Black
        Me.cmdDeleteTicketRemplace.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdDeleteTicketRemplace.Location = New System.Drawing.Point(315, 157)
        Me.cmdDeleteTicketRemplace.Name = "cmdDeleteTicketRemplace"
        Me.cmdDeleteTicketRemplace.Size = New System.Drawing.Size(220, 52)
        Me.cmdDeleteTicketRemplace.TabIndex = 6
        Me.cmdDeleteTicketRemplace.Text = "&Supprimer le ticket de remplacement"
        Me.cmdDeleteTicketRemplace.UltraToolTipInfo = Nothing
        '
        'TS_HoteCarteOubliee
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdDeleteTicketRemplace)
        Me.Controls.Add(Me.cmdImprimeTicketRemplace)
        Me.Controls.Add(Me.UltraPictureBox17)
        Me.Controls.Add(Me.lblTitreIdentiteDocument)
        Me.Name = "TS_HoteCarteOubliee"
        Me.Size = New System.Drawing.Size(548, 486)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraPictureBox17 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreIdentiteDocument As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdImprimeTicketRemplace As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents lblTexteInfo1 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDeleteTicketRemplace As VELRELIA.ControlsLook.TS_Bouton

End Class
