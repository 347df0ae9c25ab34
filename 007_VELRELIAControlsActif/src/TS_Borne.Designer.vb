Partial Class TS_Borne
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblOn As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblOff As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Switch As Iocomp.Instrumentation.Professional.SwitchRocker
    Friend WithEvents imgFeuVert As System.Windows.Forms.PictureBox
    Friend WithEvents imgFeuRouge As System.Windows.Forms.PictureBox
    Friend WithEvents pnlBorne As System.Windows.Forms.Panel
    Friend WithEvents cmdDetail As Infragistics.Win.Misc.UltraButton
    Friend WithEvents AdrL1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents AdrL2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents AdrA1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents AdrA2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents AdrL3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents AdrA3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpSeparateur As System.Windows.Forms.GroupBox
    Friend WithEvents lblAppli As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents AdrP1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreImprime As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreTotal As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents AdrT1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents AdrP2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents AdrP3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAffiche As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblBorne As Infragistics.Win.Misc.UltraLabel

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_Borne))
        Dim Appearance7 As Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance
        Appearance7 = New Infragistics.Win.Appearance
        Appearance15 = New Infragistics.Win.Appearance
        Appearance16 = New Infragistics.Win.Appearance
        Appearance2 = New Infragistics.Win.Appearance
        Appearance3 = New Infragistics.Win.Appearance
        Appearance4 = New Infragistics.Win.Appearance
        Appearance5 = New Infragistics.Win.Appearance
        Appearance6 = New Infragistics.Win.Appearance
        Appearance14 = New Infragistics.Win.Appearance
        Me.Switch = New Iocomp.Instrumentation.Professional.SwitchRocker
        Me.lblBorne = New Infragistics.Win.Misc.UltraLabel
        Me.lblOn = New Infragistics.Win.Misc.UltraLabel
        Me.lblOff = New Infragistics.Win.Misc.UltraLabel
        Me.AdrL2 = New Infragistics.Win.Misc.UltraLabel
        Me.AdrA1 = New Infragistics.Win.Misc.UltraLabel
        Me.AdrA2 = New Infragistics.Win.Misc.UltraLabel
        Me.AdrL3 = New Infragistics.Win.Misc.UltraLabel
        Me.AdrA3 = New Infragistics.Win.Misc.UltraLabel
        Me.imgFeuVert = New System.Windows.Forms.PictureBox
        Me.imgFeuRouge = New System.Windows.Forms.PictureBox
        Me.pnlBorne = New System.Windows.Forms.Panel
        Me.lblAppli = New Infragistics.Win.Misc.UltraLabel
        Me.grpSeparateur = New System.Windows.Forms.GroupBox
        Me.cmdDetail = New Infragistics.Win.Misc.UltraButton
        Me.AdrL1 = New Infragistics.Win.Misc.UltraLabel
        Me.AdrP1 = New Infragistics.Win.Misc.UltraLabel
        Me.AdrT1 = New Infragistics.Win.Misc.UltraLabel
        Me.AdrP2 = New Infragistics.Win.Misc.UltraLabel
        Me.AdrP3 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreImprime = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreTotal = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreAffiche = New Infragistics.Win.Misc.UltraLabel
        CType(Me.imgFeuVert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgFeuRouge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBorne.SuspendLayout()
        Me.SuspendLayout()
        '
        'Switch
        '
        Me.Switch.LoadingBegin()
        Me.Switch.Border.Margin = 1
        Me.Switch.Border.Style = Iocomp.Types.BorderStyleControl.Raised
        Me.Switch.Indicator.MarginOffset = 3
        Me.Switch.Indicator.MarginSides = 3
        Me.Switch.Location = New System.Drawing.Point(38, 32)
        Me.Switch.Name = "Switch"
        Me.Switch.Outline.Color = System.Drawing.Color.DimGray
        Me.Switch.Rotation = Iocomp.Types.RotationQuad.R270
        Me.Switch.Size = New System.Drawing.Size(66, 33)
        Me.Switch.Switch.Bevel.MarginEdge = 4
        Me.Switch.TabIndex = 1
        Me.Switch.Value.AsBoolean = True
        Me.Switch.LoadingEnd()
        '
        'lblBorne
        '
        Appearance1.TextHAlignAsString = "Center"
        Me.lblBorne.Appearance = Appearance1
        Me.lblBorne.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBorne.Location = New System.Drawing.Point(24, 2)
        Me.lblBorne.Name = "lblBorne"
        Me.lblBorne.Size = New System.Drawing.Size(99, 27)
        Me.lblBorne.TabIndex = 0
        Me.lblBorne.Text = "Borne X"
        '
        'lblOn
        '
        Me.lblOn.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOn.Location = New System.Drawing.Point(11, 41)
        Me.lblOn.Name = "lblOn"
        Me.lblOn.Size = New System.Drawing.Size(24, 15)
        Me.lblOn.TabIndex = 0
        Me.lblOn.Text = "ON"
        '
        'lblOff
        '
        Me.lblOff.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOff.Location = New System.Drawing.Point(105, 41)
        Me.lblOff.Name = "lblOff"
        Me.lblOff.Size = New System.Drawing.Size(30, 15)
        Me.lblOff.TabIndex = 0
        Me.lblOff.Text = "OFF"
        '
        'AdrL2
        '
        Appearance8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AdrL2.Appearance = Appearance8
        Me.AdrL2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdrL2.Location = New System.Drawing.Point(12, 115)
        Me.AdrL2.Name = "AdrL2"
        Me.AdrL2.Size = New System.Drawing.Size(18, 15)
        Me.AdrL2.TabIndex = 0
        Me.AdrL2.Text = "-"
        '
        'AdrA1
        '
        Appearance9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AdrA1.Appearance = Appearance9
        Me.AdrA1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdrA1.Location = New System.Drawing.Point(91, 100)
        Me.AdrA1.Name = "AdrA1"
        Me.AdrA1.Size = New System.Drawing.Size(18, 15)
        Me.AdrA1.TabIndex = 0
        Me.AdrA1.Text = "-"
        '
        'AdrA2
        '
        Appearance10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AdrA2.Appearance = Appearance10
        Me.AdrA2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdrA2.Location = New System.Drawing.Point(91, 115)
        Me.AdrA2.Name = "AdrA2"
        Me.AdrA2.Size = New System.Drawing.Size(18, 15)
        Me.AdrA2.TabIndex = 0
        Me.AdrA2.Text = "-"
        '
        'AdrL3
        '
        Appearance12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AdrL3.Appearance = Appearance12
        Me.AdrL3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdrL3.Location = New System.Drawing.Point(12, 130)
        Me.AdrL3.Name = "AdrL3"
        Me.AdrL3.Size = New System.Drawing.Size(18, 15)
        Me.AdrL3.TabIndex = 0
        Me.AdrL3.Text = "-"
        '
        'AdrA3
        '
        Appearance13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AdrA3.Appearance = Appearance13
        Me.AdrA3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdrA3.Location = New System.Drawing.Point(91, 130)
        Me.AdrA3.Name = "AdrA3"
        Me.AdrA3.Size = New System.Drawing.Size(18, 15)
        Me.AdrA3.TabIndex = 0
        Me.AdrA3.Text = "-"
        '
        'imgFeuVert
        '
        Me.imgFeuVert.Image = CType(resources.GetObject("imgFeuVert.Image"), System.Drawing.Image)
        Me.imgFeuVert.Location = New System.Drawing.Point(136, 3)
        Me.imgFeuVert.Name = "imgFeuVert"
        Me.imgFeuVert.Size = New System.Drawing.Size(27, 36)
        Me.imgFeuVert.TabIndex = 4
        Me.imgFeuVert.TabStop = False
        '
        'imgFeuRouge
        '
        Me.imgFeuRouge.Image = CType(resources.GetObject("imgFeuRouge.Image"), System.Drawing.Image)
        Me.imgFeuRouge.Location = New System.Drawing.Point(136, 3)
        Me.imgFeuRouge.Name = "imgFeuRouge"
        Me.imgFeuRouge.Size = New System.Drawing.Size(27, 36)
        Me.imgFeuRouge.TabIndex = 4
        Me.imgFeuRouge.TabStop = False
        Me.imgFeuRouge.Visible = False
        '
        'pnlBorne
        '
        Me.pnlBorne.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlBorne.Controls.Add(Me.lblAppli)
        Me.pnlBorne.Controls.Add(Me.grpSeparateur)
        Me.pnlBorne.Controls.Add(Me.imgFeuVert)
        Me.pnlBorne.Controls.Add(Me.imgFeuRouge)
        Me.pnlBorne.Controls.Add(Me.cmdDetail)
        Me.pnlBorne.Controls.Add(Me.lblOff)
        Me.pnlBorne.Controls.Add(Me.Switch)
        Me.pnlBorne.Controls.Add(Me.lblBorne)
        Me.pnlBorne.Controls.Add(Me.lblOn)
        Me.pnlBorne.Controls.Add(Me.AdrA1)
        Me.pnlBorne.Controls.Add(Me.AdrL2)
        Me.pnlBorne.Controls.Add(Me.AdrL1)
        Me.pnlBorne.Controls.Add(Me.AdrA2)
        Me.pnlBorne.Controls.Add(Me.AdrL3)
        Me.pnlBorne.Controls.Add(Me.AdrA3)
        Me.pnlBorne.Controls.Add(Me.AdrP1)
        Me.pnlBorne.Controls.Add(Me.AdrT1)
        Me.pnlBorne.Controls.Add(Me.AdrP2)
        Me.pnlBorne.Controls.Add(Me.AdrP3)
        Me.pnlBorne.Controls.Add(Me.lblTitreImprime)
        Me.pnlBorne.Controls.Add(Me.lblTitreTotal)
        Me.pnlBorne.Controls.Add(Me.lblTitreAffiche)
        Me.pnlBorne.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBorne.Location = New System.Drawing.Point(0, 0)
        Me.pnlBorne.Name = "pnlBorne"
        Me.pnlBorne.Size = New System.Drawing.Size(285, 165)
        Me.pnlBorne.TabIndex = 1
        '
        'lblAppli
        '
        Me.lblAppli.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppli.Location = New System.Drawing.Point(4, 79)
        Me.lblAppli.Name = "lblAppli"
        Me.lblAppli.Size = New System.Drawing.Size(23, 15)
        Me.lblAppli.TabIndex = 0
        Me.lblAppli.Text = "Self"
        '
        'grpSeparateur
        '
        Me.grpSeparateur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpSeparateur.Location = New System.Drawing.Point(20, 86)
        Me.grpSeparateur.Name = "grpSeparateur"
        Me.grpSeparateur.Size = New System.Drawing.Size(259, 3)
        Me.grpSeparateur.TabIndex = 0
        Me.grpSeparateur.TabStop = False
        '
        'cmdDetail
        '
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.cmdDetail.Appearance = Appearance7
        Me.cmdDetail.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borland
        Me.cmdDetail.Location = New System.Drawing.Point(142, 60)
        Me.cmdDetail.Name = "cmdDetail"
        Me.cmdDetail.Size = New System.Drawing.Size(19, 16)
        Me.cmdDetail.TabIndex = 2
        Me.cmdDetail.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        '
        'AdrL1
        '
        Appearance15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AdrL1.Appearance = Appearance15
        Me.AdrL1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdrL1.Location = New System.Drawing.Point(12, 100)
        Me.AdrL1.Name = "AdrL1"
        Me.AdrL1.Size = New System.Drawing.Size(18, 15)
        Me.AdrL1.TabIndex = 0
        Me.AdrL1.Text = "-"
        '
        'AdrP1
        '
        Appearance16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AdrP1.Appearance = Appearance16
        Me.AdrP1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdrP1.Location = New System.Drawing.Point(179, 100)
        Me.AdrP1.Name = "AdrP1"
        Me.AdrP1.Size = New System.Drawing.Size(18, 15)
        Me.AdrP1.TabIndex = 0
        Me.AdrP1.Text = "-"
        '
        'AdrT1
        '
        Appearance2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AdrT1.Appearance = Appearance2
        Me.AdrT1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdrT1.Location = New System.Drawing.Point(259, 100)
        Me.AdrT1.Name = "AdrT1"
        Me.AdrT1.Size = New System.Drawing.Size(18, 15)
        Me.AdrT1.TabIndex = 0
        Me.AdrT1.Text = "-"
        '
        'AdrP2
        '
        Appearance3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AdrP2.Appearance = Appearance3
        Me.AdrP2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdrP2.Location = New System.Drawing.Point(179, 115)
        Me.AdrP2.Name = "AdrP2"
        Me.AdrP2.Size = New System.Drawing.Size(18, 15)
        Me.AdrP2.TabIndex = 0
        Me.AdrP2.Text = "-"
        '
        'AdrP3
        '
        Appearance4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AdrP3.Appearance = Appearance4
        Me.AdrP3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdrP3.Location = New System.Drawing.Point(179, 130)
        Me.AdrP3.Name = "AdrP3"
        Me.AdrP3.Size = New System.Drawing.Size(18, 15)
        Me.AdrP3.TabIndex = 0
        Me.AdrP3.Text = "-"
        '
        'lblTitreImprime
        '
        Appearance5.TextHAlignAsString = "Center"
        Me.lblTitreImprime.Appearance = Appearance5
        Me.lblTitreImprime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreImprime.Location = New System.Drawing.Point(110, 100)
        Me.lblTitreImprime.Name = "lblTitreImprime"
        Me.lblTitreImprime.Size = New System.Drawing.Size(67, 15)
        Me.lblTitreImprime.TabIndex = 0
        Me.lblTitreImprime.Text = "Imprime sur"
        '
        'lblTitreTotal
        '
        Appearance6.TextHAlignAsString = "Center"
        Me.lblTitreTotal.Appearance = Appearance6
        Me.lblTitreTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreTotal.Location = New System.Drawing.Point(194, 100)
        Me.lblTitreTotal.Name = "lblTitreTotal"
        Me.lblTitreTotal.Size = New System.Drawing.Size(62, 15)
        Me.lblTitreTotal.TabIndex = 0
        Me.lblTitreTotal.Text = "Totalise sur"
        '
        'lblTitreAffiche
        '
        Appearance14.TextHAlignAsString = "Center"
        Me.lblTitreAffiche.Appearance = Appearance14
        Me.lblTitreAffiche.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAffiche.Location = New System.Drawing.Point(27, 100)
        Me.lblTitreAffiche.Name = "lblTitreAffiche"
        Me.lblTitreAffiche.Size = New System.Drawing.Size(67, 15)
        Me.lblTitreAffiche.TabIndex = 0
        Me.lblTitreAffiche.Text = "Affiche sur"
        '
        'TS_Borne
        '
        Me.Controls.Add(Me.pnlBorne)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "TS_Borne"
        Me.Size = New System.Drawing.Size(285, 165)
        CType(Me.imgFeuVert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgFeuRouge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBorne.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
