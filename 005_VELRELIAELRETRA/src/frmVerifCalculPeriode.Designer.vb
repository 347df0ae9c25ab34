<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVerifCalculPeriode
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVerifCalculPeriode))
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New Infragistics.Win.Misc.UltraButton
        Me.grpChoixPeriode = New Infragistics.Win.Misc.UltraGroupBox
        Me.cboPeriode = New VELRELIA.ControlsLook.TS_ComboPeriode
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpChoixPeriode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpChoixPeriode.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(354, 144)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 4
        '
        'cmdOk
        '
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.cmdOk.Appearance = Appearance1
        Me.cmdOk.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Font = New System.Drawing.Font("Verdana", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.Location = New System.Drawing.Point(155, 144)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(193, 28)
        Me.cmdOk.TabIndex = 18
        Me.cmdOk.Text = "Vérifier tous les calculs"
        '
        'grpChoixPeriode
        '
        Me.grpChoixPeriode.Controls.Add(Me.cboPeriode)
        Me.grpChoixPeriode.Location = New System.Drawing.Point(144, 24)
        Me.grpChoixPeriode.Name = "grpChoixPeriode"
        Me.grpChoixPeriode.Size = New System.Drawing.Size(300, 83)
        Me.grpChoixPeriode.TabIndex = 19
        Me.grpChoixPeriode.Text = "Choix de la période à vérifier"
        '
        'cboPeriode
        '
        Me.cboPeriode.ActiveRow = Nothing
        Me.cboPeriode.BackColor = System.Drawing.Color.Transparent
        Me.cboPeriode.ForeColor = System.Drawing.Color.Navy
        Me.cboPeriode.Location = New System.Drawing.Point(11, 34)
        Me.cboPeriode.Name = "cboPeriode"
        Me.cboPeriode.SelectedRow = Nothing
        Me.cboPeriode.Size = New System.Drawing.Size(277, 23)
        Me.cboPeriode.TabIndex = 31
        Me.cboPeriode.Value = Nothing
        '
        'frmVerifCalculPeriode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(450, 220)
        Me.Controls.Add(Me.grpChoixPeriode)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.Name = "frmVerifCalculPeriode"
        Me.Text = "Vérifier tous les calculs"
        Me.Titre = "Vérifier tous les calculs"
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.grpChoixPeriode, 0)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpChoixPeriode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpChoixPeriode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmdAnnuler As ControlsLook.TS_BoutonAnnuler
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmdOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpChoixPeriode As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboPeriode As ControlsLook.TS_ComboPeriode
End Class
