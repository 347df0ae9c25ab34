<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSupprConstatation
    Inherits VELRELIA.Forms.FormTS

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
        Me.components = New System.ComponentModel.Container()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSupprConstatation))
        Me.lblTitreSupprConstatation = New Infragistics.Win.Misc.UltraLabel()
        Me.grpChoixConstat = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblTitreDateDerniereConstat = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreDerniereConstat = New Infragistics.Win.Misc.UltraLabel()
        Me.cboPeriode = New VELRELIA.ControlsLook.TS_ComboPeriode()
        Me.lblTitrePeriode = New Infragistics.Win.Misc.UltraLabel()
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.lblTitreEtab = New Infragistics.Win.Misc.UltraLabel()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.cmdOk = New Infragistics.Win.Misc.UltraButton()
        Me.pnlForm.SuspendLayout()
        CType(Me.grpChoixConstat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpChoixConstat.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.cmdOk)
        Me.pnlForm.Controls.Add(Me.grpChoixConstat)
        Me.pnlForm.Controls.Add(Me.lblTitreSupprConstatation)
        Me.pnlForm.Size = New System.Drawing.Size(402, 189)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitreSupprConstatation, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.grpChoixConstat, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmdOk, 0)
        '
        'lblTitreSupprConstatation
        '
        Me.lblTitreSupprConstatation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreSupprConstatation.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreSupprConstatation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreSupprConstatation.Location = New System.Drawing.Point(12, 12)
        Me.lblTitreSupprConstatation.Name = "lblTitreSupprConstatation"
        Me.lblTitreSupprConstatation.Size = New System.Drawing.Size(378, 24)
        Me.lblTitreSupprConstatation.TabIndex = 3
        Me.lblTitreSupprConstatation.Text = "Suppression d'une constatation"
        '
        'grpChoixConstat
        '
        Me.grpChoixConstat.Controls.Add(Me.lblTitreDateDerniereConstat)
        Me.grpChoixConstat.Controls.Add(Me.lblTitreDerniereConstat)
        Me.grpChoixConstat.Controls.Add(Me.cboPeriode)
        Me.grpChoixConstat.Controls.Add(Me.lblTitrePeriode)
        Me.grpChoixConstat.Controls.Add(Me.cboEtab)
        Me.grpChoixConstat.Controls.Add(Me.lblTitreEtab)
        Me.grpChoixConstat.Location = New System.Drawing.Point(12, 42)
        Me.grpChoixConstat.Name = "grpChoixConstat"
        Me.grpChoixConstat.Size = New System.Drawing.Size(378, 103)
        Me.grpChoixConstat.TabIndex = 18
        Me.grpChoixConstat.Text = "Calcul de début de période"
        '
        'lblTitreDateDerniereConstat
        '
        Appearance25.ForeColor = System.Drawing.Color.Black
        Appearance25.ForeColorDisabled = System.Drawing.Color.Black
        Appearance25.TextHAlignAsString = "Left"
        Appearance25.TextVAlignAsString = "Middle"
        Me.lblTitreDateDerniereConstat.Appearance = Appearance25
        Me.lblTitreDateDerniereConstat.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDateDerniereConstat.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDateDerniereConstat.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateDerniereConstat.Location = New System.Drawing.Point(211, 78)
        Me.lblTitreDateDerniereConstat.Name = "lblTitreDateDerniereConstat"
        Me.lblTitreDateDerniereConstat.Size = New System.Drawing.Size(158, 16)
        Me.lblTitreDateDerniereConstat.TabIndex = 33
        Me.lblTitreDateDerniereConstat.Text = "Aucune"
        '
        'lblTitreDerniereConstat
        '
        Appearance19.ForeColor = System.Drawing.Color.Black
        Appearance19.ForeColorDisabled = System.Drawing.Color.Black
        Appearance19.TextHAlignAsString = "Left"
        Appearance19.TextVAlignAsString = "Middle"
        Me.lblTitreDerniereConstat.Appearance = Appearance19
        Me.lblTitreDerniereConstat.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDerniereConstat.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreDerniereConstat.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDerniereConstat.Location = New System.Drawing.Point(7, 78)
        Me.lblTitreDerniereConstat.Name = "lblTitreDerniereConstat"
        Me.lblTitreDerniereConstat.Size = New System.Drawing.Size(198, 16)
        Me.lblTitreDerniereConstat.TabIndex = 32
        Me.lblTitreDerniereConstat.Text = "Date de la dernière constatation :"
        '
        'cboPeriode
        '
        Me.cboPeriode.ActiveRow = Nothing
        Me.cboPeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboPeriode.Location = New System.Drawing.Point(111, 20)
        Me.cboPeriode.Name = "cboPeriode"
        Me.cboPeriode.SelectedRow = Nothing
        Me.cboPeriode.Size = New System.Drawing.Size(258, 23)
        Me.cboPeriode.TabIndex = 31
        Me.cboPeriode.Value = Nothing
        '
        'lblTitrePeriode
        '
        Appearance20.ForeColor = System.Drawing.Color.Black
        Appearance20.ForeColorDisabled = System.Drawing.Color.Black
        Appearance20.TextHAlignAsString = "Left"
        Appearance20.TextVAlignAsString = "Middle"
        Me.lblTitrePeriode.Appearance = Appearance20
        Me.lblTitrePeriode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitrePeriode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePeriode.Location = New System.Drawing.Point(7, 24)
        Me.lblTitrePeriode.Name = "lblTitrePeriode"
        Me.lblTitrePeriode.Size = New System.Drawing.Size(98, 16)
        Me.lblTitrePeriode.TabIndex = 30
        Me.lblTitrePeriode.Text = "Période scolaire"
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(111, 49)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(258, 23)
        Me.cboEtab.TabIndex = 29
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'lblTitreEtab
        '
        Appearance18.ForeColor = System.Drawing.Color.Black
        Appearance18.ForeColorDisabled = System.Drawing.Color.Black
        Appearance18.TextHAlignAsString = "Left"
        Appearance18.TextVAlignAsString = "Middle"
        Me.lblTitreEtab.Appearance = Appearance18
        Me.lblTitreEtab.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEtab.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreEtab.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEtab.Location = New System.Drawing.Point(7, 53)
        Me.lblTitreEtab.Name = "lblTitreEtab"
        Me.lblTitreEtab.Size = New System.Drawing.Size(98, 16)
        Me.lblTitreEtab.TabIndex = 28
        Me.lblTitreEtab.Text = "Etablissement"
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'cmdOk
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.cmdOk.Appearance = Appearance1
        Me.cmdOk.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.cmdOk.Font = New System.Drawing.Font("Verdana", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.Location = New System.Drawing.Point(76, 154)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(250, 29)
        Me.cmdOk.TabIndex = 20
        Me.cmdOk.Text = "Supprimer la dernière constatation"
        '
        'frmSupprConstatation
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(410, 218)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(410, 218)
        Me.Name = "frmSupprConstatation"
        Me.Text = "Suppression de constatation"
        Me.pnlForm.ResumeLayout(False)
        CType(Me.grpChoixConstat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpChoixConstat.ResumeLayout(False)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitreSupprConstatation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpChoixConstat As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboPeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents lblTitrePeriode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreEtab As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmdOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitreDateDerniereConstat As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreDerniereConstat As Infragistics.Win.Misc.UltraLabel
End Class
