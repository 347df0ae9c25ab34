Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModifTarif
    Inherits VELRELIA.Forms.PopupTS


    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblTitreAppli As Infragistics.Win.Misc.UltraLabel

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
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmModifTarif))
        Appearance5 = New Infragistics.Win.Appearance
        Me.lblTitreAppli = New Infragistics.Win.Misc.UltraLabel
        Me.cboAppli = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblTitreUsage = New Infragistics.Win.Misc.UltraLabel
        Me.cboUsage = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.dtDateFin = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblTitreDateFin = New Infragistics.Win.Misc.UltraLabel
        Me.dtDateDebut = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblTitreDateDebut = New Infragistics.Win.Misc.UltraLabel
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.lblTitreEtab = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDateFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDateDebut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitreAppli
        '
        Me.lblTitreAppli.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreAppli.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAppli.Location = New System.Drawing.Point(159, 163)
        Me.lblTitreAppli.Name = "lblTitreAppli"
        Me.lblTitreAppli.Size = New System.Drawing.Size(72, 18)
        Me.lblTitreAppli.TabIndex = 0
        Me.lblTitreAppli.Text = "Application"
        '
        'cboAppli
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAppli.Appearance = Appearance1
        Me.cboAppli.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAppli.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAppli.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboAppli.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAppli.Location = New System.Drawing.Point(247, 156)
        Me.cboAppli.Name = "cboAppli"
        Me.cboAppli.Size = New System.Drawing.Size(163, 23)
        Me.cboAppli.TabIndex = 2
        '
        'lblTitreUsage
        '
        Me.lblTitreUsage.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreUsage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreUsage.Location = New System.Drawing.Point(159, 190)
        Me.lblTitreUsage.Name = "lblTitreUsage"
        Me.lblTitreUsage.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreUsage.TabIndex = 0
        Me.lblTitreUsage.Text = "Usage"
        '
        'cboUsage
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboUsage.Appearance = Appearance2
        Me.cboUsage.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUsage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUsage.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboUsage.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboUsage.Location = New System.Drawing.Point(247, 183)
        Me.cboUsage.Name = "cboUsage"
        Me.cboUsage.Size = New System.Drawing.Size(163, 23)
        Me.cboUsage.TabIndex = 3
        '
        'dtDateFin
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateFin.Appearance = Appearance3
        Me.dtDateFin.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.dtDateFin.Location = New System.Drawing.Point(247, 237)
        Me.dtDateFin.Name = "dtDateFin"
        Me.dtDateFin.Size = New System.Drawing.Size(163, 22)
        Me.dtDateFin.TabIndex = 5
        '
        'lblTitreDateFin
        '
        Me.lblTitreDateFin.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDateFin.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateFin.Location = New System.Drawing.Point(159, 241)
        Me.lblTitreDateFin.Name = "lblTitreDateFin"
        Me.lblTitreDateFin.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreDateFin.TabIndex = 0
        Me.lblTitreDateFin.Text = "Date fin"
        '
        'dtDateDebut
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateDebut.Appearance = Appearance4
        Me.dtDateDebut.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.dtDateDebut.Location = New System.Drawing.Point(247, 210)
        Me.dtDateDebut.Name = "dtDateDebut"
        Me.dtDateDebut.Size = New System.Drawing.Size(163, 22)
        Me.dtDateDebut.TabIndex = 4
        '
        'lblTitreDateDebut
        '
        Me.lblTitreDateDebut.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDateDebut.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateDebut.Location = New System.Drawing.Point(159, 214)
        Me.lblTitreDateDebut.Name = "lblTitreDateDebut"
        Me.lblTitreDateDebut.Size = New System.Drawing.Size(72, 18)
        Me.lblTitreDateDebut.TabIndex = 0
        Me.lblTitreDateDebut.Text = "Date début"
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(332, 283)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 7
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(234, 278)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 6
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(247, 127)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(234, 23)
        Me.cboEtab.TabIndex = 1
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'lblTitreEtab
        '
        Me.lblTitreEtab.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtab.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEtab.Location = New System.Drawing.Point(156, 134)
        Me.lblTitreEtab.Name = "lblTitreEtab"
        Me.lblTitreEtab.Size = New System.Drawing.Size(87, 18)
        Me.lblTitreEtab.TabIndex = 0
        Me.lblTitreEtab.Text = "Etablissement"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(415, 69)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'UltraPictureBox1
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance5
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(152, 5)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(25, 26)
        Me.UltraPictureBox1.TabIndex = 9
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(143, 16)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(429, 96)
        Me.UltraGroupBox1.TabIndex = 8
        '
        'frmModifTarif
        '
        Me.ClientSize = New System.Drawing.Size(579, 333)
        Me.Controls.Add(Me.UltraPictureBox1)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.cboEtab)
        Me.Controls.Add(Me.lblTitreEtab)
        Me.Controls.Add(Me.lblTitreAppli)
        Me.Controls.Add(Me.cboAppli)
        Me.Controls.Add(Me.lblTitreUsage)
        Me.Controls.Add(Me.cboUsage)
        Me.Controls.Add(Me.dtDateFin)
        Me.Controls.Add(Me.lblTitreDateFin)
        Me.Controls.Add(Me.dtDateDebut)
        Me.Controls.Add(Me.lblTitreDateDebut)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Name = "frmModifTarif"
        Me.Text = "Application des modifications de tarifs"
        Me.Titre = "Modification Tarif"
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.lblTitreDateDebut, 0)
        Me.Controls.SetChildIndex(Me.dtDateDebut, 0)
        Me.Controls.SetChildIndex(Me.lblTitreDateFin, 0)
        Me.Controls.SetChildIndex(Me.dtDateFin, 0)
        Me.Controls.SetChildIndex(Me.cboUsage, 0)
        Me.Controls.SetChildIndex(Me.lblTitreUsage, 0)
        Me.Controls.SetChildIndex(Me.cboAppli, 0)
        Me.Controls.SetChildIndex(Me.lblTitreAppli, 0)
        Me.Controls.SetChildIndex(Me.lblTitreEtab, 0)
        Me.Controls.SetChildIndex(Me.cboEtab, 0)
        Me.Controls.SetChildIndex(Me.UltraGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.UltraPictureBox1, 0)
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDateFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDateDebut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboAppli As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreUsage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboUsage As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dtDateFin As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTitreDateFin As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtDateDebut As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTitreDateDebut As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreEtab As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
End Class
