<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVacances
    Inherits VELRELIA.Forms.FormTS

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents BoutonsVacances As VELRELIA.ControlsLook.TS_BoutonsEditDetail

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.BoutonsVacances = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblTitre = New System.Windows.Forms.Label
        Me.lblTitreAnneeSco = New System.Windows.Forms.Label
        Me.cboAnneeSco = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.calVacances = New Infragistics.Win.UltraWinSchedule.UltraMonthViewMulti
        Me.calLookVacances = New Infragistics.Win.UltraWinSchedule.UltraCalendarLook(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlForm.SuspendLayout()
        CType(Me.cboAnneeSco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.calVacances, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.Label6)
        Me.pnlForm.Controls.Add(Me.Label2)
        Me.pnlForm.Controls.Add(Me.lblTitreAnneeSco)
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.cboAnneeSco)
        Me.pnlForm.Controls.Add(Me.calVacances)
        Me.pnlForm.Controls.Add(Me.BoutonsVacances)
        Me.pnlForm.Size = New System.Drawing.Size(852, 491)
        Me.pnlForm.Controls.SetChildIndex(Me.BoutonsVacances, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.calVacances, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cboAnneeSco, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitreAnneeSco, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.Label2, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.Label6, 0)
        '
        'BoutonsVacances
        '
        Me.BoutonsVacances.Ajout = False
        Me.BoutonsVacances.AjoutEnabled = True
        Me.BoutonsVacances.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsVacances.Cancel = False
        Me.BoutonsVacances.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsVacances.Location = New System.Drawing.Point(755, 45)
        Me.BoutonsVacances.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Ajout
        Me.BoutonsVacances.Modification = True
        Me.BoutonsVacances.ModificationEnabled = True
        Me.BoutonsVacances.Name = "BoutonsVacances"
        Me.BoutonsVacances.Size = New System.Drawing.Size(77, 112)
        Me.BoutonsVacances.Suppression = False
        Me.BoutonsVacances.SuppressionEnabled = True
        Me.BoutonsVacances.TabIndex = 3
        Me.BoutonsVacances.TextAjouter = "Ajouter"
        Me.BoutonsVacances.TextAnnuler = "Annuler"
        Me.BoutonsVacances.TextModifier = "Modifier"
        Me.BoutonsVacances.TextSupprimer = "Supprimer"
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(392, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Définition des vacances Scolaires"
        '
        'lblTitreAnneeSco
        '
        Me.lblTitreAnneeSco.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAnneeSco.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAnneeSco.Location = New System.Drawing.Point(392, 18)
        Me.lblTitreAnneeSco.Name = "lblTitreAnneeSco"
        Me.lblTitreAnneeSco.Size = New System.Drawing.Size(95, 16)
        Me.lblTitreAnneeSco.TabIndex = 0
        Me.lblTitreAnneeSco.Text = "Année Scolaire"
        '
        'cboAnneeSco
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAnneeSco.Appearance = Appearance1
        Me.cboAnneeSco.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAnneeSco.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAnneeSco.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboAnneeSco.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAnneeSco.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAnneeSco.Location = New System.Drawing.Point(493, 12)
        Me.cboAnneeSco.Name = "cboAnneeSco"
        Me.cboAnneeSco.Size = New System.Drawing.Size(120, 23)
        Me.cboAnneeSco.TabIndex = 1
        '
        'calVacances
        '
        Me.calVacances.AllowMonthPopup = False
        Appearance37.FontData.Name = "Verdana"
        Me.calVacances.Appearance = Appearance37
        Me.calVacances.BorderStyle = Infragistics.Win.UIElementBorderStyle.Raised
        Me.calVacances.BorderStyleDay = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.calVacances.BorderStyleMonthHeader = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.calVacances.CalendarLook = Me.calLookVacances
        Me.calVacances.Location = New System.Drawing.Point(14, 50)
        Me.calVacances.MonthDimensions = New System.Drawing.Size(4, 3)
        Me.calVacances.Name = "calVacances"
        Me.calVacances.ScrollChange = 0
        Me.calVacances.Size = New System.Drawing.Size(720, 433)
        Me.calVacances.TabIndex = 2
        Me.calVacances.TrailingDaysVisible = False
        '
        'calLookVacances
        '
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Me.calLookVacances.DayAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.Color.LemonChiffon
        Me.calLookVacances.DayHeaderAppearance = Appearance7
        Appearance41.BackColor = System.Drawing.Color.MediumAquamarine
        Appearance41.BackColor2 = System.Drawing.Color.Honeydew
        Appearance41.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance41.ForeColorDisabled = System.Drawing.Color.Black
        Me.calLookVacances.DayOfWeekHeaderAppearance = Appearance41
        Appearance11.BackColor = System.Drawing.Color.DeepSkyBlue
        Appearance11.FontData.BoldAsString = "True"
        Appearance11.ForeColor = System.Drawing.Color.White
        Appearance11.ForeColorDisabled = System.Drawing.Color.White
        Me.calLookVacances.DayWithActivityAppearance = Appearance11
        Appearance5.BackColor = System.Drawing.Color.Ivory
        Me.calLookVacances.MonthAppearance = Appearance5
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Me.calLookVacances.MonthHeaderAppearance = Appearance9
        Appearance10.BackColor = System.Drawing.Color.Lime
        Me.calLookVacances.SelectedAppointmentAppearance = Appearance10
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.calLookVacances.SelectedDayAppearance = Appearance4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(766, 198)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "= en vacances"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(749, 196)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(14, 18)
        Me.Label2.TabIndex = 14
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmVacances
        '
        Me.ClientSize = New System.Drawing.Size(860, 520)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(860, 520)
        Me.Name = "frmVacances"
        Me.Text = "Gestions des vacances"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlForm.PerformLayout()
        CType(Me.cboAnneeSco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.calVacances, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitreAnneeSco As System.Windows.Forms.Label
    Friend WithEvents cboAnneeSco As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents calVacances As Infragistics.Win.UltraWinSchedule.UltraMonthViewMulti
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents calLookVacances As Infragistics.Win.UltraWinSchedule.UltraCalendarLook
End Class
