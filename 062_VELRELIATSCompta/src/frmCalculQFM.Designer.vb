<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalculQFM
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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalculQFM))
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.spnNbParts = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.spnNbMois = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel44 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreFormuleCalcul = New Infragistics.Win.Misc.UltraLabel
        Me.mntRevenuFiscal = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.mntQFM = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        CType(Me.mntRevenuFiscal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mntQFM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(338, 195)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 14
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(243, 190)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 13
        '
        'spnNbParts
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.FontData.Name = "Verdana"
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance2.TextHAlignAsString = "Right"
        Me.spnNbParts.Appearance = Appearance2
        Me.spnNbParts.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Single
        Me.spnNbParts.InputMask = "nn.n"
        Me.spnNbParts.Location = New System.Drawing.Point(386, 82)
        Me.spnNbParts.MaxValue = 99.9
        Me.spnNbParts.MinValue = CType(0, Short)
        Me.spnNbParts.Name = "spnNbParts"
        Me.spnNbParts.Nullable = False
        Me.spnNbParts.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.spnNbParts.Size = New System.Drawing.Size(60, 21)
        Me.spnNbParts.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.spnNbParts.TabIndex = 6
        Me.spnNbParts.Text = "3,0"
        '
        'spnNbMois
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.FontData.Name = "Verdana"
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance4.TextHAlignAsString = "Right"
        Me.spnNbMois.Appearance = Appearance4
        Me.spnNbMois.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Int16
        Me.spnNbMois.InputMask = "nnn"
        Me.spnNbMois.Location = New System.Drawing.Point(386, 102)
        Me.spnNbMois.MaxValue = CType(365, Short)
        Me.spnNbMois.MinValue = CType(1, Short)
        Me.spnNbMois.Name = "spnNbMois"
        Me.spnNbMois.Nullable = False
        Me.spnNbMois.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.spnNbMois.Size = New System.Drawing.Size(60, 21)
        Me.spnNbMois.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.spnNbMois.TabIndex = 9
        Me.spnNbMois.Text = "12"
        '
        'UltraLabel5
        '
        Me.UltraLabel5.AutoSize = True
        Me.UltraLabel5.Location = New System.Drawing.Point(153, 106)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(59, 15)
        Me.UltraLabel5.TabIndex = 7
        Me.UltraLabel5.Text = "divisé par"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.Location = New System.Drawing.Point(153, 86)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(59, 15)
        Me.UltraLabel1.TabIndex = 4
        Me.UltraLabel1.Text = "divisé par"
        '
        'UltraLabel44
        '
        Me.UltraLabel44.AutoSize = True
        Me.UltraLabel44.Location = New System.Drawing.Point(218, 106)
        Me.UltraLabel44.Name = "UltraLabel44"
        Me.UltraLabel44.Size = New System.Drawing.Size(98, 15)
        Me.UltraLabel44.TabIndex = 8
        Me.UltraLabel44.Text = "Nombre de mois"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.Location = New System.Drawing.Point(218, 126)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(159, 15)
        Me.UltraLabel2.TabIndex = 10
        Me.UltraLabel2.Text = "------------------------------"
        '
        'UltraLabel19
        '
        Me.UltraLabel19.AutoSize = True
        Me.UltraLabel19.Location = New System.Drawing.Point(216, 146)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(164, 15)
        Me.UltraLabel19.TabIndex = 11
        Me.UltraLabel19.Text = "= Quotient Familial Mensuel"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.AutoSize = True
        Me.UltraLabel4.Location = New System.Drawing.Point(218, 86)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(100, 15)
        Me.UltraLabel4.TabIndex = 5
        Me.UltraLabel4.Text = "Nombre de parts"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.Location = New System.Drawing.Point(218, 65)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(155, 15)
        Me.UltraLabel3.TabIndex = 2
        Me.UltraLabel3.Text = "Revenu fiscal de référence"
        '
        'lblTitreFormuleCalcul
        '
        Me.lblTitreFormuleCalcul.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreFormuleCalcul.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreFormuleCalcul.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreFormuleCalcul.Location = New System.Drawing.Point(157, 12)
        Me.lblTitreFormuleCalcul.Name = "lblTitreFormuleCalcul"
        Me.lblTitreFormuleCalcul.Size = New System.Drawing.Size(349, 24)
        Me.lblTitreFormuleCalcul.TabIndex = 1
        Me.lblTitreFormuleCalcul.Text = "Aide au calcul du Quotient Familial"
        '
        'mntRevenuFiscal
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntRevenuFiscal.Appearance = Appearance3
        Me.mntRevenuFiscal.AutoSize = False
        Me.mntRevenuFiscal.Location = New System.Drawing.Point(386, 61)
        Me.mntRevenuFiscal.MaskInput = "{currency:7.2}"
        Me.mntRevenuFiscal.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 131072})
        Me.mntRevenuFiscal.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.mntRevenuFiscal.Name = "mntRevenuFiscal"
        Me.mntRevenuFiscal.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntRevenuFiscal.Size = New System.Drawing.Size(111, 22)
        Me.mntRevenuFiscal.TabIndex = 3
        '
        'mntQFM
        '
        Appearance5.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance5.BackColorDisabled = System.Drawing.Color.WhiteSmoke
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.mntQFM.Appearance = Appearance5
        Me.mntQFM.AutoSize = False
        Me.mntQFM.Enabled = False
        Me.mntQFM.Location = New System.Drawing.Point(386, 142)
        Me.mntQFM.MaskInput = "{currency:7.2}"
        Me.mntQFM.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 131072})
        Me.mntQFM.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.mntQFM.Name = "mntQFM"
        Me.mntQFM.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.mntQFM.Size = New System.Drawing.Size(111, 22)
        Me.mntQFM.TabIndex = 12
        '
        'frmCalculQFM
        '
        Me.ClientSize = New System.Drawing.Size(511, 234)
        Me.Controls.Add(Me.spnNbParts)
        Me.Controls.Add(Me.spnNbMois)
        Me.Controls.Add(Me.UltraLabel5)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.UltraLabel44)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.UltraLabel19)
        Me.Controls.Add(Me.UltraLabel4)
        Me.Controls.Add(Me.UltraLabel3)
        Me.Controls.Add(Me.lblTitreFormuleCalcul)
        Me.Controls.Add(Me.mntRevenuFiscal)
        Me.Controls.Add(Me.mntQFM)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.KeyPreview = True
        Me.Name = "frmCalculQFM"
        Me.Text = "Aide au calcul du Quotient Familial"
        Me.Titre = "Calcul QFM"
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.mntQFM, 0)
        Me.Controls.SetChildIndex(Me.mntRevenuFiscal, 0)
        Me.Controls.SetChildIndex(Me.lblTitreFormuleCalcul, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel3, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel4, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel19, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel2, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel44, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel1, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel5, 0)
        Me.Controls.SetChildIndex(Me.spnNbMois, 0)
        Me.Controls.SetChildIndex(Me.spnNbParts, 0)
        CType(Me.mntRevenuFiscal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mntQFM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Private WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents spnNbParts As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents spnNbMois As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel44 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel19 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreFormuleCalcul As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents mntRevenuFiscal As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents mntQFM As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor

End Class
