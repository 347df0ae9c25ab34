<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPropagerMontant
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPropagerMontant))
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.txtMontantAPrendre = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.optTypePropagation = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.txtPourcentageSolde = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.txtMontantALaisser = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.txtMontantAPrendre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optTypePropagation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPourcentageSolde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMontantALaisser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(284, 113)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 174
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(177, 108)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 173
        '
        'txtMontantAPrendre
        '
        Me.txtMontantAPrendre.FormatString = ""
        Me.txtMontantAPrendre.Location = New System.Drawing.Point(314, 13)
        Me.txtMontantAPrendre.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtMontantAPrendre.MaskInput = "nnnnn.nn €, $"
        Me.txtMontantAPrendre.MaxValue = 99999.99
        Me.txtMontantAPrendre.MinValue = 0
        Me.txtMontantAPrendre.Name = "txtMontantAPrendre"
        Me.txtMontantAPrendre.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtMontantAPrendre.Size = New System.Drawing.Size(91, 22)
        Me.txtMontantAPrendre.TabIndex = 180
        Me.txtMontantAPrendre.Value = 10000
        '
        'optTypePropagation
        '
        Me.optTypePropagation.BackColor = System.Drawing.Color.Transparent
        Me.optTypePropagation.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optTypePropagation.CheckedIndex = 0
        ValueListItem1.DataValue = "0"
        ValueListItem1.DisplayText = "Montant à rembourser"
        ValueListItem2.DataValue = "1"
        ValueListItem2.DisplayText = "Pourcentage du solde"
        ValueListItem3.DataValue = "2"
        ValueListItem3.DisplayText = "Montant à laisser"
        Me.optTypePropagation.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optTypePropagation.ItemSpacingVertical = 13
        Me.optTypePropagation.Location = New System.Drawing.Point(156, 12)
        Me.optTypePropagation.Margin = New System.Windows.Forms.Padding(15, 3, 3, 3)
        Me.optTypePropagation.Name = "optTypePropagation"
        Me.optTypePropagation.Size = New System.Drawing.Size(152, 82)
        Me.optTypePropagation.TabIndex = 179
        Me.optTypePropagation.Text = "Montant à rembourser"
        UltraToolTipInfo1.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        Me.ToolTip.SetUltraToolTip(Me.optTypePropagation, UltraToolTipInfo1)
        '
        'txtPourcentageSolde
        '
        Me.txtPourcentageSolde.Enabled = False
        Me.txtPourcentageSolde.FormatString = ""
        Me.txtPourcentageSolde.Location = New System.Drawing.Point(314, 41)
        Me.txtPourcentageSolde.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtPourcentageSolde.MaskInput = "nnnnn.nn %"
        Me.txtPourcentageSolde.MaxValue = 100
        Me.txtPourcentageSolde.MinValue = 0
        Me.txtPourcentageSolde.Name = "txtPourcentageSolde"
        Me.txtPourcentageSolde.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtPourcentageSolde.Size = New System.Drawing.Size(91, 22)
        Me.txtPourcentageSolde.TabIndex = 181
        Me.txtPourcentageSolde.Value = 100
        '
        'txtMontantALaisser
        '
        Me.txtMontantALaisser.Enabled = False
        Me.txtMontantALaisser.FormatString = ""
        Me.txtMontantALaisser.Location = New System.Drawing.Point(314, 69)
        Me.txtMontantALaisser.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtMontantALaisser.MaskInput = "nnnnn.nn €, $"
        Me.txtMontantALaisser.MaxValue = 99999.99
        Me.txtMontantALaisser.MinValue = 0
        Me.txtMontantALaisser.Name = "txtMontantALaisser"
        Me.txtMontantALaisser.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtMontantALaisser.Size = New System.Drawing.Size(91, 22)
        Me.txtMontantALaisser.TabIndex = 182
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 3000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 300
        '
        'frmPropagerMontant
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 152)
        Me.Controls.Add(Me.txtMontantALaisser)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.optTypePropagation)
        Me.Controls.Add(Me.txtPourcentageSolde)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.txtMontantAPrendre)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.Name = "frmPropagerMontant"
        Me.Text = "Choix d'un montant à propager"
        Me.Titre = "Montant à propager"
        Me.Controls.SetChildIndex(Me.txtMontantAPrendre, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.txtPourcentageSolde, 0)
        Me.Controls.SetChildIndex(Me.optTypePropagation, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.txtMontantALaisser, 0)
        CType(Me.txtMontantAPrendre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optTypePropagation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPourcentageSolde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMontantALaisser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents txtMontantAPrendre As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents optTypePropagation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents txtPourcentageSolde As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtMontantALaisser As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
End Class
