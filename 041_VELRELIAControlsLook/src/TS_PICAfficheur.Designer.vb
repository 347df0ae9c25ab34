<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_PICAfficheur
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim ScaleDiscreetItem1 As Iocomp.Classes.ScaleDiscreetItem = New Iocomp.Classes.ScaleDiscreetItem
        Dim ScaleDiscreetItem2 As Iocomp.Classes.ScaleDiscreetItem = New Iocomp.Classes.ScaleDiscreetItem
        Dim ScaleDiscreetItem3 As Iocomp.Classes.ScaleDiscreetItem = New Iocomp.Classes.ScaleDiscreetItem
        Dim ScaleDiscreetItem4 As Iocomp.Classes.ScaleDiscreetItem = New Iocomp.Classes.ScaleDiscreetItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_PICAfficheur))
        Me.Panel = New Iocomp.Instrumentation.Professional.Panel
        Me.cboAfficheur = New System.Windows.Forms.ComboBox
        Me.SwitchRocker = New Iocomp.Instrumentation.Professional.SwitchRocker
        Me.SwitchBrillance = New Iocomp.Instrumentation.Standard.SwitchSlider
        Me.imgBrillance = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.Panel3 = New Iocomp.Instrumentation.Professional.Panel
        Me.LcdMatrix = New Iocomp.Instrumentation.Professional.LcdMatrix
        Me.lblDuree = New Infragistics.Win.Misc.UltraLabel
        Me.txtDuree = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.txtVeille = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblVeille = New Infragistics.Win.Misc.UltraLabel
        Me.lblOn = New Infragistics.Win.Misc.UltraLabel
        Me.lblOff = New Infragistics.Win.Misc.UltraLabel
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.txtDuree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVeille, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel
        '
        Me.Panel.LoadingBegin()
        CType(Me.Panel.Bevel, Iocomp.Classes.Bevel).Visible = False
        Me.Panel.Controls.Add(Me.cboAfficheur)
        Me.Panel.Controls.Add(Me.SwitchRocker)
        Me.Panel.Controls.Add(Me.SwitchBrillance)
        Me.Panel.Controls.Add(Me.imgBrillance)
        Me.Panel.Controls.Add(Me.Panel3)
        Me.Panel.Controls.Add(Me.lblDuree)
        Me.Panel.Controls.Add(Me.txtDuree)
        Me.Panel.Controls.Add(Me.UltraPictureBox1)
        Me.Panel.Controls.Add(Me.UltraPictureBox2)
        Me.Panel.Controls.Add(Me.txtVeille)
        Me.Panel.Controls.Add(Me.lblVeille)
        Me.Panel.Controls.Add(Me.lblOn)
        Me.Panel.Controls.Add(Me.lblOff)
        Me.Panel.Location = New System.Drawing.Point(0, 0)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(384, 118)
        Me.Panel.Title.Visible = False
        Me.Panel.LoadingEnd()
        '
        'cboAfficheur
        '
        Me.cboAfficheur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAfficheur.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAfficheur.FormattingEnabled = True
        Me.cboAfficheur.Items.AddRange(New Object() {"Electro-luminescent", "LCD"})
        Me.cboAfficheur.Location = New System.Drawing.Point(298, 88)
        Me.cboAfficheur.Name = "cboAfficheur"
        Me.cboAfficheur.Size = New System.Drawing.Size(79, 22)
        Me.cboAfficheur.TabIndex = 6
        Me.cboAfficheur.Visible = False
        '
        'SwitchRocker
        '
        Me.SwitchRocker.LoadingBegin()
        Me.SwitchRocker.Border.Margin = 1
        Me.SwitchRocker.Location = New System.Drawing.Point(231, 90)
        Me.SwitchRocker.Name = "SwitchRocker"
        Me.SwitchRocker.Outline.Thickness = 1
        Me.SwitchRocker.Rotation = Iocomp.Types.RotationQuad.X270
        Me.SwitchRocker.Size = New System.Drawing.Size(40, 20)
        Me.SwitchRocker.Switch.Bevel.Thickness = CType(0, Iocomp.Types.BevelThickness)
        Me.SwitchRocker.TabIndex = 4
        Me.ToolTip.SetToolTip(Me.SwitchRocker, "Marche / Arrêt de l'afficheur")
        CType(Me.SwitchRocker.UIControl, Iocomp.Classes.UIControl).MouseWheelEnabled = False
        Me.SwitchRocker.Value.AsBoolean = True
        Me.SwitchRocker.LoadingEnd()
        '
        'SwitchBrillance
        '
        Me.SwitchBrillance.LoadingBegin()
        Me.SwitchBrillance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ScaleDiscreetItem1.Text = "25"
        ScaleDiscreetItem2.Text = "50"
        ScaleDiscreetItem3.Text = "75"
        ScaleDiscreetItem4.Text = "100"
        Me.SwitchBrillance.Items.Add(ScaleDiscreetItem1)
        Me.SwitchBrillance.Items.Add(ScaleDiscreetItem2)
        Me.SwitchBrillance.Items.Add(ScaleDiscreetItem3)
        Me.SwitchBrillance.Items.Add(ScaleDiscreetItem4)
        Me.SwitchBrillance.Location = New System.Drawing.Point(331, 23)
        Me.SwitchBrillance.Name = "SwitchBrillance"
        Me.SwitchBrillance.Pointer.Height = 7
        Me.SwitchBrillance.Pointer.Indicator.ColorInactiveAuto = True
        Me.SwitchBrillance.Pointer.Width = 14
        CType(Me.SwitchBrillance.ScaleDisplay, Iocomp.Classes.ScaleDisplayDiscreet).Margin = 1
        CType(Me.SwitchBrillance.ScaleDisplay, Iocomp.Classes.ScaleDisplayDiscreet).Markers.BevelStyle = CType(1, Iocomp.Types.BevelStyle)
        CType(Me.SwitchBrillance.ScaleDisplay, Iocomp.Classes.ScaleDisplayDiscreet).Markers.Color = System.Drawing.Color.DodgerBlue
        CType(Me.SwitchBrillance.ScaleDisplay, Iocomp.Classes.ScaleDisplayDiscreet).TextMargin = 0
        Me.SwitchBrillance.Size = New System.Drawing.Size(49, 63)
        Me.SwitchBrillance.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.SwitchBrillance, "Brillance de l'afficheur." & vbCrLf & "En veille, la brillance sera toujours de 25 %")
        CType(Me.SwitchBrillance.UIControl, Iocomp.Classes.UIControl).MouseWheelEnabled = False
        Me.SwitchBrillance.Value.AsInteger = 2
        Me.SwitchBrillance.Value.Max = 3
        Me.SwitchBrillance.LoadingEnd()
        '
        'imgBrillance
        '
        Me.imgBrillance.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgBrillance.Image = CType(resources.GetObject("imgBrillance.Image"), Object)
        Me.imgBrillance.Location = New System.Drawing.Point(326, 2)
        Me.imgBrillance.Name = "imgBrillance"
        Me.imgBrillance.Size = New System.Drawing.Size(26, 26)
        Me.imgBrillance.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.LoadingBegin()
        Me.Panel3.BackColor = System.Drawing.SystemColors.ControlDark
        CType(Me.Panel3.Bevel, Iocomp.Classes.Bevel).Visible = False
        Me.Panel3.Border.Color = System.Drawing.SystemColors.ControlText
        Me.Panel3.Border.Margin = 2
        Me.Panel3.Border.Style = CType(7, Iocomp.Types.BorderStyleControl)
        Me.Panel3.Border.ThicknessDesired = 11
        Me.Panel3.Controls.Add(Me.LcdMatrix)
        Me.Panel3.Location = New System.Drawing.Point(7, 7)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(316, 76)
        Me.Panel3.Title.Text = "Afficheur"
        Me.Panel3.Title.Visible = False
        Me.Panel3.LoadingEnd()
        '
        'LcdMatrix
        '
        Me.LcdMatrix.LoadingBegin()
        Me.LcdMatrix.Border.Color = System.Drawing.SystemColors.ControlLight
        Me.LcdMatrix.Border.Margin = 3
        Me.LcdMatrix.Border.Style = CType(1, Iocomp.Types.BorderStyleControl)
        Me.LcdMatrix.CellSettings.ColorOn = System.Drawing.Color.GreenYellow
        Me.LcdMatrix.Location = New System.Drawing.Point(11, 11)
        Me.LcdMatrix.MatrixSettings.ColCellSpacingShow = False
        Me.LcdMatrix.MatrixSettings.ColCount = 16
        Me.LcdMatrix.MatrixSettings.RowCellSpacingShow = False
        Me.LcdMatrix.MatrixSettings.RowCount = 2
        Me.LcdMatrix.Name = "LcdMatrix"
        Me.LcdMatrix.Size = New System.Drawing.Size(294, 54)
        Me.LcdMatrix.Text = "  Afficheur" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip.SetToolTip(Me.LcdMatrix, "Afficheur")
        Me.LcdMatrix.LoadingEnd()
        '
        'lblDuree
        '
        Me.lblDuree.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDuree.Location = New System.Drawing.Point(82, 93)
        Me.lblDuree.Name = "lblDuree"
        Me.lblDuree.Size = New System.Drawing.Size(28, 16)
        Me.lblDuree.TabIndex = 0
        Me.lblDuree.Text = "sec."
        '
        'txtDuree
        '
        Me.txtDuree.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDuree.Location = New System.Drawing.Point(27, 88)
        Me.txtDuree.MaskInput = "nnn"
        Me.txtDuree.MaxValue = 999
        Me.txtDuree.MinValue = 3
        Me.txtDuree.Name = "txtDuree"
        Me.txtDuree.NullText = "10"
        Me.txtDuree.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDuree.Size = New System.Drawing.Size(54, 22)
        Me.txtDuree.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtDuree.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.txtDuree, "Durée d'affichage des informations d'un passage")
        Me.txtDuree.Value = 10
        '
        'UltraPictureBox1
        '
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(3, 87)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(26, 26)
        Me.UltraPictureBox1.TabIndex = 0
        '
        'UltraPictureBox2
        '
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(110, 86)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(22, 26)
        Me.UltraPictureBox2.TabIndex = 0
        '
        'txtVeille
        '
        Me.txtVeille.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVeille.Location = New System.Drawing.Point(132, 88)
        Me.txtVeille.MaskInput = "nnn"
        Me.txtVeille.MaxValue = 999
        Me.txtVeille.MinValue = 5
        Me.txtVeille.Name = "txtVeille"
        Me.txtVeille.NullText = "15"
        Me.txtVeille.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtVeille.Size = New System.Drawing.Size(54, 22)
        Me.txtVeille.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtVeille.TabIndex = 3
        Me.ToolTip.SetToolTip(Me.txtVeille, "Délai avant la mise en veille de l'afficheur")
        Me.txtVeille.Value = 15
        '
        'lblVeille
        '
        Me.lblVeille.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVeille.Location = New System.Drawing.Point(189, 93)
        Me.lblVeille.Name = "lblVeille"
        Me.lblVeille.Size = New System.Drawing.Size(28, 14)
        Me.lblVeille.TabIndex = 0
        Me.lblVeille.Text = "sec."
        '
        'lblOn
        '
        Me.lblOn.Font = New System.Drawing.Font("Arial", 5.75!)
        Me.lblOn.Location = New System.Drawing.Point(216, 94)
        Me.lblOn.Name = "lblOn"
        Me.lblOn.Size = New System.Drawing.Size(22, 12)
        Me.lblOn.TabIndex = 0
        Me.lblOn.Text = "ON"
        '
        'lblOff
        '
        Me.lblOff.Font = New System.Drawing.Font("Arial", 5.75!)
        Me.lblOff.Location = New System.Drawing.Point(271, 94)
        Me.lblOff.Name = "lblOff"
        Me.lblOff.Size = New System.Drawing.Size(22, 12)
        Me.lblOff.TabIndex = 0
        Me.lblOff.Text = "OFF"
        '
        'TS_PICAfficheur
        '
        Me.Controls.Add(Me.Panel)
        Me.Name = "TS_PICAfficheur"
        Me.Size = New System.Drawing.Size(384, 118)
        Me.Panel.ResumeLayout(False)
        Me.Panel.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.txtDuree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVeille, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UpDownVeille As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel As Iocomp.Instrumentation.Professional.Panel
    Friend WithEvents SwitchBrillance As Iocomp.Instrumentation.Standard.SwitchSlider
    Friend WithEvents Panel3 As Iocomp.Instrumentation.Professional.Panel
    Friend WithEvents LcdMatrix As Iocomp.Instrumentation.Professional.LcdMatrix
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents txtVeille As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblVeille As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDuree As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDuree As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgBrillance As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents SwitchRocker As Iocomp.Instrumentation.Professional.SwitchRocker
    Friend WithEvents lblOn As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents cboAfficheur As System.Windows.Forms.ComboBox
    Friend WithEvents lblOff As Infragistics.Win.Misc.UltraLabel
End Class
