<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReservation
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
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgForm As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdFermer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblActive As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDesactive As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkConserveParametre As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Switch As Iocomp.Instrumentation.Professional.SwitchRocker

    'REQUISE PAR LE CONCEPTEUR DE WINDOWS FORMS
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim cmdFermerAppearance As Infragistics.Win.Appearance
        Dim lblActiveAppearance As Infragistics.Win.Appearance
        Dim UltraLabel1Appearance As Infragistics.Win.Appearance
        Dim lblDesactiveAppearance As Infragistics.Win.Appearance
        Dim chkConserveParametreAppearance As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReservation))
        cmdFermerAppearance = New Infragistics.Win.Appearance
        lblActiveAppearance = New Infragistics.Win.Appearance
        UltraLabel1Appearance = New Infragistics.Win.Appearance
        lblDesactiveAppearance = New Infragistics.Win.Appearance
        chkConserveParametreAppearance = New Infragistics.Win.Appearance
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
        Me.imgForm = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdFermer = New Infragistics.Win.Misc.UltraButton
        Me.lblActive = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblDesactive = New Infragistics.Win.Misc.UltraLabel
        Me.Switch = New Iocomp.Instrumentation.Professional.SwitchRocker
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.chkConserveParametre = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.SuspendLayout()
        '
        'lblTitre
        '
        Appearance1.ForeColor = System.Drawing.Color.White
        Appearance1.TextHAlign = Infragistics.Win.HAlign.Center
        Me.lblTitre.Appearance = Appearance1
        Me.lblTitre.BackColor = System.Drawing.Color.LightSlateGray
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(0, 3)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(144, 24)
        Me.lblTitre.TabIndex = 100
        Me.lblTitre.Text = "Réservation"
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
        cmdFermerAppearance.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdFermer.Appearance = cmdFermerAppearance
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.ImageSize = New System.Drawing.Size(23, 23)
        Me.cmdFermer.Location = New System.Drawing.Point(555, 3)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(110, 40)
        Me.cmdFermer.TabIndex = 2
        Me.cmdFermer.Text = "&Fermer"
        '
        'lblActive
        '
        lblActiveAppearance.ForeColor = System.Drawing.Color.LimeGreen
        lblActiveAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        lblActiveAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        Me.lblActive.Appearance = lblActiveAppearance
        Me.lblActive.Font = New System.Drawing.Font("Verdana", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActive.Location = New System.Drawing.Point(267, 63)
        Me.lblActive.Name = "lblActive"
        Me.lblActive.Size = New System.Drawing.Size(210, 40)
        Me.lblActive.TabIndex = 105
        Me.lblActive.Text = "ACTIVÉ"
        '
        'UltraLabel1
        '
        UltraLabel1Appearance.TextHAlign = Infragistics.Win.HAlign.Left
        Me.UltraLabel1.Appearance = UltraLabel1Appearance
        Me.UltraLabel1.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(156, 6)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(390, 42)
        Me.UltraLabel1.TabIndex = 105
        Me.UltraLabel1.Text = "Contrôle des réservations"
        '
        'lblDesactive
        '
        lblDesactiveAppearance.ForeColor = System.Drawing.Color.OrangeRed
        lblDesactiveAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        lblDesactiveAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        Me.lblDesactive.Appearance = lblDesactiveAppearance
        Me.lblDesactive.Font = New System.Drawing.Font("Verdana", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesactive.Location = New System.Drawing.Point(216, 63)
        Me.lblDesactive.Name = "lblDesactive"
        Me.lblDesactive.Size = New System.Drawing.Size(324, 40)
        Me.lblDesactive.TabIndex = 105
        Me.lblDesactive.Text = "DÉSACTIVÉ"
        '
        'Switch
        '
        Me.Switch.LoadingBegin()
        Me.Switch.Border.Style = Iocomp.Types.BorderStyleControl.Etched
        Me.Switch.Border.ThicknessDesired = 3
        Me.Switch.Indicator.ColorInactive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Switch.Indicator.ColorInactiveAuto = False
        Me.Switch.Indicator.Height = 24
        Me.Switch.Location = New System.Drawing.Point(249, 117)
        Me.Switch.Name = "Switch"
        Me.Switch.Rotation = Iocomp.Types.RotationQuad.Rotate270
        Me.Switch.Size = New System.Drawing.Size(252, 93)
        Me.Switch.Switch.Bevel.MarginEdge = 6
        Me.Switch.Switch.Bevel.Thickness = Iocomp.Types.BevelThickness.Normal
        Me.Switch.TabIndex = 0
        Me.Switch.UIControl.MouseControlStyle = Iocomp.Types.MouseControlStyleSwitchRocker.ClickHalf
        Me.Switch.Value.AsBoolean = True
        Me.Switch.LoadingEnd()
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.Location = New System.Drawing.Point(524, 138)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(72, 36)
        Me.UltraLabel3.TabIndex = 105
        Me.UltraLabel3.Text = "OFF"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(174, 141)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(63, 36)
        Me.UltraLabel4.TabIndex = 105
        Me.UltraLabel4.Text = "ON"
        '
        'chkConserveParametre
        '
        chkConserveParametreAppearance.FontData.SizeInPoints = 10.0!
        Me.chkConserveParametre.Appearance = chkConserveParametreAppearance
        Me.chkConserveParametre.Location = New System.Drawing.Point(255, 225)
        Me.chkConserveParametre.Name = "chkConserveParametre"
        Me.chkConserveParametre.Size = New System.Drawing.Size(366, 18)
        Me.chkConserveParametre.TabIndex = 1
        Me.chkConserveParametre.Text = "Conserver ce paramètre pour les prochains repas"
        '
        'frmReservation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.cmdFermer
        Me.ClientSize = New System.Drawing.Size(667, 254)
        Me.Controls.Add(Me.chkConserveParametre)
        Me.Controls.Add(Me.Switch)
        Me.Controls.Add(Me.lblActive)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.imgForm)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.lblDesactive)
        Me.Controls.Add(Me.UltraLabel3)
        Me.Controls.Add(Me.UltraLabel4)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReservation"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Réservation"
        Me.ResumeLayout(False)

    End Sub
End Class
