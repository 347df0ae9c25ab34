<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgForm As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreHeure As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents txtHeure As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents cmdOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdAnnuler As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ClockAnalog As Iocomp.Instrumentation.Professional.ClockAnalog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDate))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblTitre = New Infragistics.Win.Misc.UltraLabel()
        Me.imgForm = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.cmdOK = New Infragistics.Win.Misc.UltraButton()
        Me.cmdAnnuler = New Infragistics.Win.Misc.UltraButton()
        Me.dtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.txtHeure = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.lblTitreDate = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreHeure = New Infragistics.Win.Misc.UltraLabel()
        Me.ClockAnalog = New Iocomp.Instrumentation.Professional.ClockAnalog()
        CType(Me.dtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitre
        '
        Appearance.ForeColor = System.Drawing.Color.White
        Appearance.TextHAlign = Infragistics.Win.HAlign.Center
        Me.lblTitre.Appearance = Appearance
        Me.lblTitre.BackColor = System.Drawing.Color.LightSlateGray
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(0, 3)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(144, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Date / Heure"
        '
        'imgForm
        '
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.imgForm.Appearance = Appearance2
        Me.imgForm.BackColor = System.Drawing.Color.LightSlateGray
        Me.imgForm.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgForm.Location = New System.Drawing.Point(0, 0)
        Me.imgForm.Name = "imgForm"
        Me.imgForm.Size = New System.Drawing.Size(149, 178)
        Me.imgForm.TabIndex = 0
        '
        'cmdOK
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdOK.Appearance = Appearance3
        Me.cmdOK.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ImageSize = New System.Drawing.Size(22, 22)
        Me.cmdOK.Location = New System.Drawing.Point(474, 45)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(110, 40)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "&Ok"
        '
        'cmdAnnuler
        '
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.cmdAnnuler.Appearance = Appearance4
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnuler.ImageSize = New System.Drawing.Size(22, 22)
        Me.cmdAnnuler.Location = New System.Drawing.Point(474, 99)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(110, 40)
        Me.cmdAnnuler.TabIndex = 4
        Me.cmdAnnuler.Text = "&Annuler"
        '
        'dtDate
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance5.TextHAlign = Infragistics.Win.HAlign.Center
        Me.dtDate.Appearance = Appearance5
        Me.dtDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDate.Location = New System.Drawing.Point(276, 45)
        Me.dtDate.Name = "dtDate"
        Me.dtDate.Size = New System.Drawing.Size(162, 38)
        Me.dtDate.TabIndex = 1
        '
        'txtHeure
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.FontData.BoldAsString = "False"
        Appearance6.FontData.Name = "Verdana"
        Appearance6.FontData.SizeInPoints = 18.0!
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance6.TextHAlign = Infragistics.Win.HAlign.Center
        Me.txtHeure.Appearance = Appearance6
        Me.txtHeure.DataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeBoth
        Me.txtHeure.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtHeure.InputMask = "hh:mm"
        Me.txtHeure.Location = New System.Drawing.Point(276, 99)
        Me.txtHeure.Name = "txtHeure"
        Me.txtHeure.Size = New System.Drawing.Size(162, 37)
        Me.txtHeure.TabIndex = 2
        Me.txtHeure.Text = ":"
        '
        'lblTitreDate
        '
        Me.lblTitreDate.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreDate.Location = New System.Drawing.Point(168, 45)
        Me.lblTitreDate.Name = "lblTitreDate"
        Me.lblTitreDate.Size = New System.Drawing.Size(102, 30)
        Me.lblTitreDate.TabIndex = 0
        Me.lblTitreDate.Text = "Date"
        '
        'lblTitreHeure
        '
        Me.lblTitreHeure.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreHeure.Location = New System.Drawing.Point(168, 102)
        Me.lblTitreHeure.Name = "lblTitreHeure"
        Me.lblTitreHeure.Size = New System.Drawing.Size(102, 30)
        Me.lblTitreHeure.TabIndex = 0
        Me.lblTitreHeure.Text = "Heure"
        '
        'ClockAnalog
        '
        Me.ClockAnalog.LoadingBegin()
        Me.ClockAnalog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ClockAnalog.BackColor = System.Drawing.Color.LightSlateGray
        Me.ClockAnalog.BezelColor = System.Drawing.Color.OrangeRed
        Me.ClockAnalog.BezelInnerThickness = 3
        Me.ClockAnalog.BezelOuterThickness = 3
        Me.ClockAnalog.Color = System.Drawing.Color.SeaShell
        Me.ClockAnalog.FaceColor = System.Drawing.Color.SteelBlue
        Me.ClockAnalog.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClockAnalog.HourHandColor = System.Drawing.Color.Moccasin
        Me.ClockAnalog.Location = New System.Drawing.Point(12, 42)
        Me.ClockAnalog.MinuteHandColor = System.Drawing.Color.AntiqueWhite
        Me.ClockAnalog.Name = "ClockAnalog"
        Me.ClockAnalog.SecondHandColor = System.Drawing.Color.White
        Me.ClockAnalog.Size = New System.Drawing.Size(120, 120)
        Me.ClockAnalog.Value.AsDateTime = New Date(2006, 9, 20, 17, 48, 50, 260)
        Me.ClockAnalog.Value.EventsEnabled = False
        Me.ClockAnalog.LoadingEnd()
        '
        'frmDate
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdAnnuler
        Me.ClientSize = New System.Drawing.Size(603, 177)
        Me.Controls.Add(Me.ClockAnalog)
        Me.Controls.Add(Me.lblTitreDate)
        Me.Controls.Add(Me.txtHeure)
        Me.Controls.Add(Me.dtDate)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.imgForm)
        Me.Controls.Add(Me.lblTitreHeure)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Date / Heure"
        CType(Me.dtDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
