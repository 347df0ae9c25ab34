<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReservRepeter
    Inherits VELRELIA.Forms.PopupTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdValider = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.dtDateFin = New System.Windows.Forms.DateTimePicker
        Me.grpJusquAu = New System.Windows.Forms.GroupBox
        Me.chkDim = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkSam = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkVen = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkJeu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkMer = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkMar = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkLun = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.updNbReservation = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreNbReservations = New Infragistics.Win.Misc.UltraLabel
        Me.chkRepeterJusquAu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grpJusquAu.SuspendLayout()
        CType(Me.updNbReservation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(274, 199)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 3
        '
        'cmdValider
        '
        Me.cmdValider.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdValider.BackColor = System.Drawing.Color.Transparent
        Me.cmdValider.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdValider.Location = New System.Drawing.Point(175, 194)
        Me.cmdValider.Name = "cmdValider"
        Me.cmdValider.Size = New System.Drawing.Size(78, 33)
        Me.cmdValider.TabIndex = 2
        '
        'dtDateFin
        '
        Me.dtDateFin.Enabled = False
        Me.dtDateFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDateFin.Location = New System.Drawing.Point(232, 50)
        Me.dtDateFin.Name = "dtDateFin"
        Me.dtDateFin.Size = New System.Drawing.Size(96, 21)
        Me.dtDateFin.TabIndex = 0
        '
        'grpJusquAu
        '
        Me.grpJusquAu.Controls.Add(Me.chkDim)
        Me.grpJusquAu.Controls.Add(Me.chkSam)
        Me.grpJusquAu.Controls.Add(Me.chkVen)
        Me.grpJusquAu.Controls.Add(Me.chkJeu)
        Me.grpJusquAu.Controls.Add(Me.chkMer)
        Me.grpJusquAu.Controls.Add(Me.chkMar)
        Me.grpJusquAu.Controls.Add(Me.chkLun)
        Me.grpJusquAu.Enabled = False
        Me.grpJusquAu.Location = New System.Drawing.Point(154, 54)
        Me.grpJusquAu.Name = "grpJusquAu"
        Me.grpJusquAu.Size = New System.Drawing.Size(216, 130)
        Me.grpJusquAu.TabIndex = 2
        Me.grpJusquAu.TabStop = False
        Me.grpJusquAu.Text = "  Jusqu'au"
        '
        'chkDim
        '
        Me.chkDim.BackColor = System.Drawing.Color.Transparent
        Me.chkDim.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkDim.Location = New System.Drawing.Point(110, 78)
        Me.chkDim.Name = "chkDim"
        Me.chkDim.Size = New System.Drawing.Size(81, 18)
        Me.chkDim.TabIndex = 7
        Me.chkDim.Tag = "0"
        Me.chkDim.Text = "Dimanche"
        '
        'chkSam
        '
        Me.chkSam.BackColor = System.Drawing.Color.Transparent
        Me.chkSam.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSam.Location = New System.Drawing.Point(110, 54)
        Me.chkSam.Name = "chkSam"
        Me.chkSam.Size = New System.Drawing.Size(72, 18)
        Me.chkSam.TabIndex = 6
        Me.chkSam.Tag = "6"
        Me.chkSam.Text = "Samedi"
        '
        'chkVen
        '
        Me.chkVen.BackColor = System.Drawing.Color.Transparent
        Me.chkVen.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkVen.Location = New System.Drawing.Point(110, 30)
        Me.chkVen.Name = "chkVen"
        Me.chkVen.Size = New System.Drawing.Size(72, 18)
        Me.chkVen.TabIndex = 5
        Me.chkVen.Tag = "5"
        Me.chkVen.Text = "Vendredi"
        '
        'chkJeu
        '
        Me.chkJeu.BackColor = System.Drawing.Color.Transparent
        Me.chkJeu.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkJeu.Location = New System.Drawing.Point(17, 102)
        Me.chkJeu.Name = "chkJeu"
        Me.chkJeu.Size = New System.Drawing.Size(72, 18)
        Me.chkJeu.TabIndex = 4
        Me.chkJeu.Tag = "4"
        Me.chkJeu.Text = "Jeudi"
        '
        'chkMer
        '
        Me.chkMer.BackColor = System.Drawing.Color.Transparent
        Me.chkMer.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkMer.Location = New System.Drawing.Point(17, 78)
        Me.chkMer.Name = "chkMer"
        Me.chkMer.Size = New System.Drawing.Size(72, 18)
        Me.chkMer.TabIndex = 3
        Me.chkMer.Tag = "3"
        Me.chkMer.Text = "Mercredi"
        '
        'chkMar
        '
        Me.chkMar.BackColor = System.Drawing.Color.Transparent
        Me.chkMar.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkMar.Location = New System.Drawing.Point(17, 54)
        Me.chkMar.Name = "chkMar"
        Me.chkMar.Size = New System.Drawing.Size(72, 18)
        Me.chkMar.TabIndex = 2
        Me.chkMar.Tag = "2"
        Me.chkMar.Text = "Mardi"
        '
        'chkLun
        '
        Me.chkLun.BackColor = System.Drawing.Color.Transparent
        Me.chkLun.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkLun.Location = New System.Drawing.Point(17, 30)
        Me.chkLun.Name = "chkLun"
        Me.chkLun.Size = New System.Drawing.Size(72, 18)
        Me.chkLun.TabIndex = 1
        Me.chkLun.Tag = "1"
        Me.chkLun.Text = "Lundi"
        '
        'updNbReservation
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.updNbReservation.Appearance = Appearance1
        Me.updNbReservation.Location = New System.Drawing.Point(203, 12)
        Me.updNbReservation.MaskInput = "nnn"
        Me.updNbReservation.MaxValue = 999
        Me.updNbReservation.MinValue = 1
        Me.updNbReservation.Name = "updNbReservation"
        Me.updNbReservation.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.updNbReservation.Size = New System.Drawing.Size(53, 22)
        Me.updNbReservation.SpinButtonDisplayStyle = CType(1, Infragistics.Win.ButtonDisplayStyle)
        Me.updNbReservation.TabIndex = 0
        Me.updNbReservation.Value = 1
        '
        'lblTitreNbReservations
        '
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreNbReservations.Appearance = Appearance2
        Me.lblTitreNbReservations.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreNbReservations.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreNbReservations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreNbReservations.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreNbReservations.Location = New System.Drawing.Point(154, 12)
        Me.lblTitreNbReservations.Name = "lblTitreNbReservations"
        Me.lblTitreNbReservations.Size = New System.Drawing.Size(196, 22)
        Me.lblTitreNbReservations.TabIndex = 1
        Me.lblTitreNbReservations.Text = "Ajouter                réservation(s)"
        '
        'chkRepeterJusquAu
        '
        Appearance3.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkRepeterJusquAu.Appearance = Appearance3
        Me.chkRepeterJusquAu.BackColor = System.Drawing.Color.Transparent
        Me.chkRepeterJusquAu.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRepeterJusquAu.Location = New System.Drawing.Point(149, 53)
        Me.chkRepeterJusquAu.Name = "chkRepeterJusquAu"
        Me.chkRepeterJusquAu.Size = New System.Drawing.Size(14, 18)
        Me.chkRepeterJusquAu.TabIndex = 11
        Me.chkRepeterJusquAu.Tag = "1"
        '
        'frmReservRepeter
        '
        Me.ClientSize = New System.Drawing.Size(385, 239)
        Me.Controls.Add(Me.updNbReservation)
        Me.Controls.Add(Me.dtDateFin)
        Me.Controls.Add(Me.lblTitreNbReservations)
        Me.Controls.Add(Me.chkRepeterJusquAu)
        Me.Controls.Add(Me.grpJusquAu)
        Me.Controls.Add(Me.cmdValider)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Name = "frmReservRepeter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Réservations"
        Me.Titre = "Répéter réservation"
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.cmdValider, 0)
        Me.Controls.SetChildIndex(Me.grpJusquAu, 0)
        Me.Controls.SetChildIndex(Me.chkRepeterJusquAu, 0)
        Me.Controls.SetChildIndex(Me.lblTitreNbReservations, 0)
        Me.Controls.SetChildIndex(Me.dtDateFin, 0)
        Me.Controls.SetChildIndex(Me.updNbReservation, 0)
        Me.grpJusquAu.ResumeLayout(False)
        CType(Me.updNbReservation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdValider As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents dtDateFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents grpJusquAu As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitreNbReservations As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents updNbReservation As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents chkDim As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSam As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkVen As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkJeu As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkMer As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkMar As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkLun As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkRepeterJusquAu As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
