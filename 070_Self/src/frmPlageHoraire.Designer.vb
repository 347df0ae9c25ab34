<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlageHoraire
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents cmdOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents Switch As Iocomp.Instrumentation.Professional.SwitchRocker

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPlageHoraire))
        Appearance2 = New Infragistics.Win.Appearance
        Appearance3 = New Infragistics.Win.Appearance
        Appearance5 = New Infragistics.Win.Appearance
        Appearance6 = New Infragistics.Win.Appearance
        Appearance7 = New Infragistics.Win.Appearance
        Appearance8 = New Infragistics.Win.Appearance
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
        Me.cmdOk = New Infragistics.Win.Misc.UltraButton
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.GroupBox15.SuspendLayout()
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
        Me.lblTitre.Size = New System.Drawing.Size(144, 51)
        Me.lblTitre.TabIndex = 100
        Me.lblTitre.Text = "Plages Horaires"
        '
        'imgForm
        '
        Appearance4.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.imgForm.Appearance = Appearance4
        Me.imgForm.BackColor = System.Drawing.Color.LightSlateGray
        Me.imgForm.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgForm.Location = New System.Drawing.Point(0, 0)
        Me.imgForm.Name = "imgForm"
        Me.imgForm.Size = New System.Drawing.Size(149, 398)
        Me.imgForm.TabIndex = 99
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdFermer.Appearance = Appearance2
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.ImageSize = New System.Drawing.Size(23, 23)
        Me.cmdFermer.Location = New System.Drawing.Point(615, 3)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(110, 40)
        Me.cmdFermer.TabIndex = 2
        Me.cmdFermer.Text = "&Fermer"
        '
        'lblActive
        '
        Appearance3.ForeColor = System.Drawing.Color.LimeGreen
        Appearance3.TextHAlignAsString = "Center"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblActive.Appearance = Appearance3
        Me.lblActive.Font = New System.Drawing.Font("Verdana", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActive.Location = New System.Drawing.Point(309, 63)
        Me.lblActive.Name = "lblActive"
        Me.lblActive.Size = New System.Drawing.Size(210, 40)
        Me.lblActive.TabIndex = 105
        Me.lblActive.Text = "ACTIVÉ"
        '
        'UltraLabel1
        '
        Appearance5.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance5
        Me.UltraLabel1.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(156, 6)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(441, 42)
        Me.UltraLabel1.TabIndex = 105
        Me.UltraLabel1.Text = "Contrôle des plages horaires"
        '
        'lblDesactive
        '
        Appearance6.ForeColor = System.Drawing.Color.OrangeRed
        Appearance6.TextHAlignAsString = "Center"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblDesactive.Appearance = Appearance6
        Me.lblDesactive.Font = New System.Drawing.Font("Verdana", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesactive.Location = New System.Drawing.Point(258, 63)
        Me.lblDesactive.Name = "lblDesactive"
        Me.lblDesactive.Size = New System.Drawing.Size(324, 40)
        Me.lblDesactive.TabIndex = 105
        Me.lblDesactive.Text = "DÉSACTIVÉ"
        '
        'Switch
        '
        Me.Switch.LoadingBegin()
        Me.Switch.Border.Style = Iocomp.Types.BorderStyleControl.None
        Me.Switch.Border.ThicknessDesired = 3
        Me.Switch.Indicator.ColorInactive = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Switch.Indicator.ColorInactiveAuto = False
        Me.Switch.Indicator.Height = 24
        Me.Switch.Location = New System.Drawing.Point(291, 117)
        Me.Switch.Name = "Switch"
        Me.Switch.Rotation = Iocomp.Types.RotationQuad.deg270
        Me.Switch.Size = New System.Drawing.Size(252, 93)
        Me.Switch.Switch.Bevel.MarginEdge = 6
        Me.Switch.Switch.Bevel.Thickness = Iocomp.Types.BevelThickness.thk48
        Me.Switch.TabIndex = 0
        Me.Switch.UIControl.MouseControlStyle = Iocomp.Types.MouseControlStyleSwitchRocker.SwapSides
        Me.Switch.Value.AsBoolean = True
        Me.Switch.LoadingEnd()
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.Location = New System.Drawing.Point(564, 138)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(72, 36)
        Me.UltraLabel3.TabIndex = 105
        Me.UltraLabel3.Text = "OFF"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(216, 141)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(63, 36)
        Me.UltraLabel4.TabIndex = 105
        Me.UltraLabel4.Text = "ON"
        '
        'chkConserveParametre
        '
        Appearance7.FontData.SizeInPoints = 10.0!
        Me.chkConserveParametre.Appearance = Appearance7
        Me.chkConserveParametre.Location = New System.Drawing.Point(297, 225)
        Me.chkConserveParametre.Name = "chkConserveParametre"
        Me.chkConserveParametre.Size = New System.Drawing.Size(378, 18)
        Me.chkConserveParametre.TabIndex = 1
        Me.chkConserveParametre.Text = "Conserver ce paramètre pour les prochains repas"
        '
        'cmdOk
        '
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Me.cmdOk.Appearance = Appearance8
        Me.cmdOk.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdOk.Location = New System.Drawing.Point(225, 333)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(411, 51)
        Me.cmdOk.TabIndex = 108
        Me.cmdOk.Text = "Avancer à la plage horaire suivante"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.GroupBox16)
        Me.GroupBox15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox15.Location = New System.Drawing.Point(153, 306)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(564, 3)
        Me.GroupBox15.TabIndex = 109
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "GroupBox15"
        '
        'GroupBox16
        '
        Me.GroupBox16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox16.Location = New System.Drawing.Point(30, 3)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(405, 3)
        Me.GroupBox16.TabIndex = 23
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "GroupBox12"
        '
        'frmPlageHoraire
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.cmdFermer
        Me.ClientSize = New System.Drawing.Size(727, 398)
        Me.Controls.Add(Me.GroupBox15)
        Me.Controls.Add(Me.cmdOk)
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
        Me.Name = "frmPlageHoraire"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Plages horaires"
        Me.GroupBox15.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
