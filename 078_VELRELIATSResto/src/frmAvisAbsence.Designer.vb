<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvisAbsence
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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.cboUsage = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.dtRepas = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.lblTitreEtape3 = New System.Windows.Forms.Label
        Me.lblTitreEtape2 = New System.Windows.Forms.Label
        Me.optSelectHote = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.cmdEditerRTF = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.lblQuantiteHote = New System.Windows.Forms.Label
        Me.lblTitreQuantiteHote = New System.Windows.Forms.Label
        Me.lblTexte = New System.Windows.Forms.Label
        Me.grpConvive = New System.Windows.Forms.GroupBox
        Me.cmdSelectHote = New VELRELIA.ControlsLook.TS_BoutonSelection
        Me.grpImprimante = New System.Windows.Forms.GroupBox
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtRepas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSelectHote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpConvive.SuspendLayout()
        Me.grpImprimante.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboUsage
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboUsage.Appearance = Appearance1
        Me.cboUsage.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUsage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUsage.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboUsage.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboUsage.Location = New System.Drawing.Point(155, 76)
        Me.cboUsage.Name = "cboUsage"
        Me.cboUsage.Size = New System.Drawing.Size(159, 23)
        Me.cboUsage.TabIndex = 2
        '
        'dtRepas
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance2.TextHAlignAsString = "Center"
        Me.dtRepas.Appearance = Appearance2
        Me.dtRepas.Location = New System.Drawing.Point(155, 28)
        Me.dtRepas.Name = "dtRepas"
        Me.dtRepas.Size = New System.Drawing.Size(91, 22)
        Me.dtRepas.TabIndex = 1
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(317, 232)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 6
        '
        'lblTitreEtape3
        '
        Me.lblTitreEtape3.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtape3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtape3.Location = New System.Drawing.Point(155, 60)
        Me.lblTitreEtape3.Name = "lblTitreEtape3"
        Me.lblTitreEtape3.Size = New System.Drawing.Size(141, 18)
        Me.lblTitreEtape3.TabIndex = 10
        Me.lblTitreEtape3.Text = "Sélectionner le repas"
        '
        'lblTitreEtape2
        '
        Me.lblTitreEtape2.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtape2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEtape2.Location = New System.Drawing.Point(155, 9)
        Me.lblTitreEtape2.Name = "lblTitreEtape2"
        Me.lblTitreEtape2.Size = New System.Drawing.Size(128, 18)
        Me.lblTitreEtape2.TabIndex = 0
        Me.lblTitreEtape2.Text = "Date d'absence"
        '
        'optSelectHote
        '
        Me.optSelectHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSelectHote.CheckedIndex = 0
        ValueListItem1.DataValue = "NomPrenom"
        ValueListItem1.DisplayText = "Convive non trouvé"
        ValueListItem2.DataValue = "Selection"
        Me.optSelectHote.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optSelectHote.ItemSpacingVertical = 15
        Me.optSelectHote.Location = New System.Drawing.Point(8, 14)
        Me.optSelectHote.Name = "optSelectHote"
        Me.optSelectHote.Size = New System.Drawing.Size(194, 61)
        Me.optSelectHote.TabIndex = 1
        Me.optSelectHote.Text = "Convive non trouvé"
        '
        'cmdEditerRTF
        '
        Me.cmdEditerRTF.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTF.Location = New System.Drawing.Point(225, 11)
        Me.cmdEditerRTF.Name = "cmdEditerRTF"
        Me.cmdEditerRTF.SetText = "Editer"
        Me.cmdEditerRTF.Size = New System.Drawing.Size(62, 32)
        Me.cmdEditerRTF.TabIndex = 2
        '
        'cboImprimante
        '
        Me.cboImprimante.BackColor = System.Drawing.SystemColors.Control
        Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimante.Location = New System.Drawing.Point(8, 19)
        Me.cboImprimante.Name = "cboImprimante"
        Me.cboImprimante.PrinterName = ""
        Me.cboImprimante.PrinterSelectedIsDefault = False
        Me.cboImprimante.Size = New System.Drawing.Size(202, 25)
        Me.cboImprimante.TabIndex = 1
        '
        'cmdImprimer
        '
        Me.cmdImprimer.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(218, 227)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 32)
        Me.cmdImprimer.TabIndex = 5
        '
        'lblQuantiteHote
        '
        Me.lblQuantiteHote.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblQuantiteHote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblQuantiteHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantiteHote.Location = New System.Drawing.Point(196, 73)
        Me.lblQuantiteHote.Name = "lblQuantiteHote"
        Me.lblQuantiteHote.Size = New System.Drawing.Size(46, 18)
        Me.lblQuantiteHote.TabIndex = 0
        Me.lblQuantiteHote.Text = "1"
        Me.lblQuantiteHote.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTitreQuantiteHote
        '
        Me.lblTitreQuantiteHote.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreQuantiteHote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreQuantiteHote.Location = New System.Drawing.Point(80, 74)
        Me.lblTitreQuantiteHote.Name = "lblTitreQuantiteHote"
        Me.lblTitreQuantiteHote.Size = New System.Drawing.Size(117, 18)
        Me.lblTitreQuantiteHote.TabIndex = 0
        Me.lblTitreQuantiteHote.Text = "Convives sélectionnés"
        '
        'lblTexte
        '
        Me.lblTexte.BackColor = System.Drawing.Color.Transparent
        Me.lblTexte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte.Location = New System.Drawing.Point(8, 96)
        Me.lblTexte.Name = "lblTexte"
        Me.lblTexte.Size = New System.Drawing.Size(281, 21)
        Me.lblTexte.TabIndex = 0
        Me.lblTexte.Text = "Les Convives sans carte, ne sont pas pris en compte."
        '
        'grpConvive
        '
        Me.grpConvive.Controls.Add(Me.cmdSelectHote)
        Me.grpConvive.Controls.Add(Me.lblQuantiteHote)
        Me.grpConvive.Controls.Add(Me.lblTexte)
        Me.grpConvive.Controls.Add(Me.optSelectHote)
        Me.grpConvive.Controls.Add(Me.lblTitreQuantiteHote)
        Me.grpConvive.Location = New System.Drawing.Point(424, 111)
        Me.grpConvive.Name = "grpConvive"
        Me.grpConvive.Size = New System.Drawing.Size(301, 120)
        Me.grpConvive.TabIndex = 3
        Me.grpConvive.TabStop = False
        Me.grpConvive.Text = "Convives"
        Me.grpConvive.Visible = False
        '
        'cmdSelectHote
        '
        Me.cmdSelectHote.BackColor = System.Drawing.Color.Transparent
        Me.cmdSelectHote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectHote.Location = New System.Drawing.Point(83, 33)
        Me.cmdSelectHote.Name = "cmdSelectHote"
        Me.cmdSelectHote.SetText = "Sélectionner les Hôtes"
        Me.cmdSelectHote.Size = New System.Drawing.Size(161, 39)
        Me.cmdSelectHote.TabIndex = 2
        '
        'grpImprimante
        '
        Me.grpImprimante.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimante.Controls.Add(Me.cboImprimante)
        Me.grpImprimante.Controls.Add(Me.cmdEditerRTF)
        Me.grpImprimante.Location = New System.Drawing.Point(155, 131)
        Me.grpImprimante.Name = "grpImprimante"
        Me.grpImprimante.Size = New System.Drawing.Size(301, 55)
        Me.grpImprimante.TabIndex = 4
        Me.grpImprimante.TabStop = False
        Me.grpImprimante.Text = "Edition"
        '
        'frmAvisAbsence
        '
        Me.ClientSize = New System.Drawing.Size(468, 271)
        Me.Controls.Add(Me.grpImprimante)
        Me.Controls.Add(Me.grpConvive)
        Me.Controls.Add(Me.cmdImprimer)
        Me.Controls.Add(Me.cboUsage)
        Me.Controls.Add(Me.dtRepas)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.lblTitreEtape3)
        Me.Controls.Add(Me.lblTitreEtape2)
        Me.KeyPreview = True
        Me.Name = "frmAvisAbsence"
        Me.Text = "Avis d'absence au repas"
        Me.Titre = "Avis d'absence"
        Me.Controls.SetChildIndex(Me.lblTitreEtape2, 0)
        Me.Controls.SetChildIndex(Me.lblTitreEtape3, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.dtRepas, 0)
        Me.Controls.SetChildIndex(Me.cboUsage, 0)
        Me.Controls.SetChildIndex(Me.cmdImprimer, 0)
        Me.Controls.SetChildIndex(Me.grpConvive, 0)
        Me.Controls.SetChildIndex(Me.grpImprimante, 0)
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtRepas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSelectHote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpConvive.ResumeLayout(False)
        Me.grpImprimante.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboUsage As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dtRepas As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents lblTitreEtape3 As System.Windows.Forms.Label
    Friend WithEvents lblTitreEtape2 As System.Windows.Forms.Label
    Friend WithEvents optSelectHote As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents cmdEditerRTF As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents lblQuantiteHote As System.Windows.Forms.Label
    Friend WithEvents lblTitreQuantiteHote As System.Windows.Forms.Label
    Friend WithEvents lblTexte As System.Windows.Forms.Label
    Friend WithEvents grpConvive As System.Windows.Forms.GroupBox
    Friend WithEvents grpImprimante As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSelectHote As VELRELIA.ControlsLook.TS_BoutonSelection


End Class
