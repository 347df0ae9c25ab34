<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_HotePhotocop
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.grpProfil = New System.Windows.Forms.GroupBox
        Me.chkPhotocop = New System.Windows.Forms.CheckBox
        Me.chkVacances = New System.Windows.Forms.CheckBox
        Me.lblMntNegatif = New System.Windows.Forms.Label
        Me.numMntNegatif = New System.Windows.Forms.NumericUpDown
        Me.dtDebut = New System.Windows.Forms.DateTimePicker
        Me.dtFin = New System.Windows.Forms.DateTimePicker
        Me.grpTarif = New System.Windows.Forms.GroupBox
        Me.cboPhotocopTarif = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.grdPhotocopTarif = New VELRELIA.ControlsLook.TS_Grid
        Me.BoutonsPhotocop = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblHisto = New System.Windows.Forms.Label
        Me.grdHisto = New VELRELIA.ControlsLook.TS_Grid
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.grpProfil.SuspendLayout()
        Me.grpTarif.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpProfil
        '
        Me.grpProfil.Controls.Add(Me.chkPhotocop)
        Me.grpProfil.Controls.Add(Me.chkVacances)
        Me.grpProfil.Controls.Add(Me.lblMntNegatif)
        Me.grpProfil.Controls.Add(Me.numMntNegatif)
        Me.grpProfil.Controls.Add(Me.dtDebut)
        Me.grpProfil.Controls.Add(Me.dtFin)
        Me.grpProfil.Enabled = False
        Me.grpProfil.Location = New System.Drawing.Point(6, 4)
        Me.grpProfil.Name = "grpProfil"
        Me.grpProfil.Size = New System.Drawing.Size(566, 100)
        Me.grpProfil.Text = "Profil"
        '
        'chkPhotocop
        '
        Me.chkPhotocop.Location = New System.Drawing.Point(10, 18)
        Me.chkPhotocop.Name = "chkPhotocop"
        Me.chkPhotocop.Size = New System.Drawing.Size(260, 20)
        Me.chkPhotocop.Text = "Est admis aux photocopieurs"
        '
        'chkVacances
        '
        Me.chkVacances.Location = New System.Drawing.Point(280, 18)
        Me.chkVacances.Name = "chkVacances"
        Me.chkVacances.Size = New System.Drawing.Size(280, 20)
        Me.chkVacances.Text = "Aussi pendant les vacances et jours non ouvrés"
        '
        'lblMntNegatif
        '
        Me.lblMntNegatif.Location = New System.Drawing.Point(10, 44)
        Me.lblMntNegatif.Name = "lblMntNegatif"
        Me.lblMntNegatif.Size = New System.Drawing.Size(200, 20)
        Me.lblMntNegatif.Text = "Découvert autorisé (€)"
        '
        'numMntNegatif
        '
        Me.numMntNegatif.DecimalPlaces = 2
        Me.numMntNegatif.Location = New System.Drawing.Point(210, 42)
        Me.numMntNegatif.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numMntNegatif.Name = "numMntNegatif"
        Me.numMntNegatif.Size = New System.Drawing.Size(80, 20)
        '
        'dtDebut
        '
        Me.dtDebut.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtDebut.Location = New System.Drawing.Point(10, 70)
        Me.dtDebut.Name = "dtDebut"
        Me.dtDebut.ShowCheckBox = True
        Me.dtDebut.Size = New System.Drawing.Size(130, 20)
        '
        'dtFin
        '
        Me.dtFin.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtFin.Location = New System.Drawing.Point(160, 70)
        Me.dtFin.Name = "dtFin"
        Me.dtFin.ShowCheckBox = True
        Me.dtFin.Size = New System.Drawing.Size(130, 20)
        '
        'grpTarif
        '
        Me.grpTarif.Controls.Add(Me.cboPhotocopTarif)
        Me.grpTarif.Controls.Add(Me.grdPhotocopTarif)
        Me.grpTarif.Enabled = False
        Me.grpTarif.Location = New System.Drawing.Point(6, 108)
        Me.grpTarif.Name = "grpTarif"
        Me.grpTarif.Size = New System.Drawing.Size(566, 150)
        Me.grpTarif.Text = "Tarif"
        '
        'cboPhotocopTarif
        '
        Me.cboPhotocopTarif.DisplayMember = "Tarif_Lib"
        Me.cboPhotocopTarif.ValueMember = "Tarif_Id"
        Me.cboPhotocopTarif.Location = New System.Drawing.Point(10, 18)
        Me.cboPhotocopTarif.Name = "cboPhotocopTarif"
        Me.cboPhotocopTarif.Size = New System.Drawing.Size(280, 21)
        '
        'grdPhotocopTarif
        '
        Me.grdPhotocopTarif.Location = New System.Drawing.Point(10, 44)
        Me.grdPhotocopTarif.Name = "grdPhotocopTarif"
        Me.grdPhotocopTarif.Size = New System.Drawing.Size(546, 100)
        '
        'BoutonsPhotocop
        '
        Me.BoutonsPhotocop.Ajout = False
        Me.BoutonsPhotocop.Suppression = False
        Me.BoutonsPhotocop.Location = New System.Drawing.Point(6, 262)
        Me.BoutonsPhotocop.Name = "BoutonsPhotocop"
        Me.BoutonsPhotocop.Size = New System.Drawing.Size(566, 30)
        '
        'lblHisto
        '
        Me.lblHisto.Location = New System.Drawing.Point(6, 298)
        Me.lblHisto.Name = "lblHisto"
        Me.lblHisto.Size = New System.Drawing.Size(566, 18)
        Me.lblHisto.Text = "Photocopies de l'année"
        '
        'grdHisto
        '
        Me.grdHisto.Location = New System.Drawing.Point(6, 318)
        Me.grdHisto.Name = "grdHisto"
        Me.grdHisto.Size = New System.Drawing.Size(566, 226)
        '
        'TS_HotePhotocop
        '
        Me.Controls.Add(Me.grpProfil)
        Me.Controls.Add(Me.grpTarif)
        Me.Controls.Add(Me.BoutonsPhotocop)
        Me.Controls.Add(Me.lblHisto)
        Me.Controls.Add(Me.grdHisto)
        Me.Name = "TS_HotePhotocop"
        Me.Size = New System.Drawing.Size(578, 548)
        Me.grpProfil.ResumeLayout(False)
        Me.grpTarif.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents grpProfil As System.Windows.Forms.GroupBox
    Friend WithEvents chkPhotocop As System.Windows.Forms.CheckBox
    Friend WithEvents chkVacances As System.Windows.Forms.CheckBox
    Friend WithEvents lblMntNegatif As System.Windows.Forms.Label
    Friend WithEvents numMntNegatif As System.Windows.Forms.NumericUpDown
    Friend WithEvents dtDebut As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents grpTarif As System.Windows.Forms.GroupBox
    Friend WithEvents cboPhotocopTarif As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grdPhotocopTarif As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsPhotocop As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblHisto As System.Windows.Forms.Label
    Friend WithEvents grdHisto As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider

End Class
