<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeleteData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeleteData))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.lblTexte1 = New System.Windows.Forms.Label
        Me.lblTexte4 = New System.Windows.Forms.Label
        Me.grpArchivage = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkDeleteHistoReserv = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkDeleteHistoRetard = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkDeleteTentativePassageSelf = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkDeleteEventSoft = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkDeleteEventFiche = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkDeleteHistoAcces = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkDeleteOpposition = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkDeleteQuota = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkDeleteMajoration = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkDeletePlanning = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkDeleteMessage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        CType(Me.grpArchivage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpArchivage.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(315, 492)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 3
        '
        'lblTexte1
        '
        Me.lblTexte1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte1.Location = New System.Drawing.Point(18, 22)
        Me.lblTexte1.Name = "lblTexte1"
        Me.lblTexte1.Size = New System.Drawing.Size(470, 46)
        Me.lblTexte1.TabIndex = 0
        Me.lblTexte1.Text = resources.GetString("lblTexte1.Text")
        '
        'lblTexte4
        '
        Me.lblTexte4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte4.Location = New System.Drawing.Point(18, 74)
        Me.lblTexte4.Name = "lblTexte4"
        Me.lblTexte4.Size = New System.Drawing.Size(483, 20)
        Me.lblTexte4.TabIndex = 1
        Me.lblTexte4.Text = "Il est vivement conseillé de faire une sauvegarde avant d'éxectuer ces opération" & _
            "s."
        '
        'grpArchivage
        '
        Me.grpArchivage.Controls.Add(Me.chkDeleteHistoReserv)
        Me.grpArchivage.Controls.Add(Me.chkDeleteHistoRetard)
        Me.grpArchivage.Controls.Add(Me.chkDeleteTentativePassageSelf)
        Me.grpArchivage.Controls.Add(Me.chkDeleteEventSoft)
        Me.grpArchivage.Controls.Add(Me.chkDeleteEventFiche)
        Me.grpArchivage.Controls.Add(Me.chkDeleteHistoAcces)
        Me.grpArchivage.Controls.Add(Me.chkDeleteOpposition)
        Me.grpArchivage.Controls.Add(Me.chkDeleteQuota)
        Me.grpArchivage.Controls.Add(Me.chkDeleteMajoration)
        Me.grpArchivage.Controls.Add(Me.chkDeletePlanning)
        Me.grpArchivage.Controls.Add(Me.chkDeleteMessage)
        Me.grpArchivage.Location = New System.Drawing.Point(152, 136)
        Me.grpArchivage.Name = "grpArchivage"
        Me.grpArchivage.Size = New System.Drawing.Size(518, 339)
        Me.grpArchivage.TabIndex = 2
        Me.grpArchivage.Text = "Données à supprimer"
        '
        'chkDeleteHistoReserv
        '
        Me.chkDeleteHistoReserv.Location = New System.Drawing.Point(36, 303)
        Me.chkDeleteHistoReserv.Name = "chkDeleteHistoReserv"
        Me.chkDeleteHistoReserv.Size = New System.Drawing.Size(444, 20)
        Me.chkDeleteHistoReserv.TabIndex = 10
        Me.chkDeleteHistoReserv.Text = "Supprimer les Historiques des Réservations"
        '
        'chkDeleteHistoRetard
        '
        Me.chkDeleteHistoRetard.Location = New System.Drawing.Point(36, 277)
        Me.chkDeleteHistoRetard.Name = "chkDeleteHistoRetard"
        Me.chkDeleteHistoRetard.Size = New System.Drawing.Size(444, 20)
        Me.chkDeleteHistoRetard.TabIndex = 9
        Me.chkDeleteHistoRetard.Text = "Supprimer les Historiques des Retards"
        '
        'chkDeleteTentativePassageSelf
        '
        Me.chkDeleteTentativePassageSelf.Location = New System.Drawing.Point(36, 251)
        Me.chkDeleteTentativePassageSelf.Name = "chkDeleteTentativePassageSelf"
        Me.chkDeleteTentativePassageSelf.Size = New System.Drawing.Size(444, 20)
        Me.chkDeleteTentativePassageSelf.TabIndex = 8
        Me.chkDeleteTentativePassageSelf.Text = "Supprimer toutes les tentatives de passages au Self"
        '
        'chkDeleteEventSoft
        '
        Me.chkDeleteEventSoft.Location = New System.Drawing.Point(36, 225)
        Me.chkDeleteEventSoft.Name = "chkDeleteEventSoft"
        Me.chkDeleteEventSoft.Size = New System.Drawing.Size(444, 20)
        Me.chkDeleteEventSoft.TabIndex = 7
        Me.chkDeleteEventSoft.Text = "Supprimer tous les Evénements globaux sur le Logiciel"
        '
        'chkDeleteEventFiche
        '
        Me.chkDeleteEventFiche.Location = New System.Drawing.Point(36, 199)
        Me.chkDeleteEventFiche.Name = "chkDeleteEventFiche"
        Me.chkDeleteEventFiche.Size = New System.Drawing.Size(444, 20)
        Me.chkDeleteEventFiche.TabIndex = 6
        Me.chkDeleteEventFiche.Text = "Supprimer tous les Evénements sur les Fiches"
        '
        'chkDeleteHistoAcces
        '
        Me.chkDeleteHistoAcces.Location = New System.Drawing.Point(36, 173)
        Me.chkDeleteHistoAcces.Name = "chkDeleteHistoAcces"
        Me.chkDeleteHistoAcces.Size = New System.Drawing.Size(444, 20)
        Me.chkDeleteHistoAcces.TabIndex = 5
        Me.chkDeleteHistoAcces.Text = "Supprimer les Historiques des Accès"
        '
        'chkDeleteOpposition
        '
        Me.chkDeleteOpposition.Location = New System.Drawing.Point(36, 43)
        Me.chkDeleteOpposition.Name = "chkDeleteOpposition"
        Me.chkDeleteOpposition.Size = New System.Drawing.Size(444, 20)
        Me.chkDeleteOpposition.TabIndex = 0
        Me.chkDeleteOpposition.Text = "Supprimer toutes les Oppositions"
        '
        'chkDeleteQuota
        '
        Me.chkDeleteQuota.Location = New System.Drawing.Point(36, 69)
        Me.chkDeleteQuota.Name = "chkDeleteQuota"
        Me.chkDeleteQuota.Size = New System.Drawing.Size(444, 20)
        Me.chkDeleteQuota.TabIndex = 1
        Me.chkDeleteQuota.Text = "Supprimer tous les Quotas"
        '
        'chkDeleteMajoration
        '
        Me.chkDeleteMajoration.Location = New System.Drawing.Point(36, 95)
        Me.chkDeleteMajoration.Name = "chkDeleteMajoration"
        Me.chkDeleteMajoration.Size = New System.Drawing.Size(444, 20)
        Me.chkDeleteMajoration.TabIndex = 2
        Me.chkDeleteMajoration.Text = "Supprimer toutes les Majorations"
        '
        'chkDeletePlanning
        '
        Me.chkDeletePlanning.Location = New System.Drawing.Point(36, 121)
        Me.chkDeletePlanning.Name = "chkDeletePlanning"
        Me.chkDeletePlanning.Size = New System.Drawing.Size(444, 20)
        Me.chkDeletePlanning.TabIndex = 3
        Me.chkDeletePlanning.Text = "Supprimer tous les Planning de présence"
        '
        'chkDeleteMessage
        '
        Me.chkDeleteMessage.Location = New System.Drawing.Point(36, 147)
        Me.chkDeleteMessage.Name = "chkDeleteMessage"
        Me.chkDeleteMessage.Size = New System.Drawing.Size(444, 20)
        Me.chkDeleteMessage.TabIndex = 4
        Me.chkDeleteMessage.Text = "Supprimer tous les Messages individuels"
        '
        'UltraPictureBox1
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance1
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(165, 9)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(25, 26)
        Me.UltraPictureBox1.TabIndex = 13
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Controls.Add(Me.lblTexte1)
        Me.UltraGroupBox1.Controls.Add(Me.lblTexte4)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(151, 20)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(519, 102)
        Me.UltraGroupBox1.TabIndex = 12
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(411, 496)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 14
        '
        'cboEtab
        '
        Me.cboEtab.ActiveRow = Nothing
        Me.cboEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboEtab.ConfigCommune = False
        Me.cboEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboEtab.Location = New System.Drawing.Point(311, 134)
        Me.cboEtab.Name = "cboEtab"
        Me.cboEtab.SelectedRow = Nothing
        Me.cboEtab.Size = New System.Drawing.Size(293, 23)
        Me.cboEtab.TabIndex = 11
        Me.cboEtab.ToujoursVisible = False
        Me.cboEtab.Value = Nothing
        '
        'frmDeleteData
        '
        Me.ClientSize = New System.Drawing.Size(681, 548)
        Me.Controls.Add(Me.cboEtab)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.UltraPictureBox1)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.grpArchivage)
        Me.Controls.Add(Me.cmdOk)
        Me.KeyPreview = True
        Me.Name = "frmDeleteData"
        Me.Text = "Suppression de données"
        Me.Titre = "Suppression de données"
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.grpArchivage, 0)
        Me.Controls.SetChildIndex(Me.UltraGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.UltraPictureBox1, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.cboEtab, 0)
        CType(Me.grpArchivage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpArchivage.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOk As ControlsLook.TS_BoutonOk
    Friend WithEvents lblTexte1 As System.Windows.Forms.Label
    Friend WithEvents lblTexte4 As System.Windows.Forms.Label
    Friend WithEvents grpArchivage As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkDeleteOpposition As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDeletePlanning As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDeleteMessage As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDeleteQuota As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDeleteMajoration As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDeleteHistoRetard As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDeleteTentativePassageSelf As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDeleteEventSoft As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDeleteEventFiche As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDeleteHistoAcces As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDeleteHistoReserv As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdAnnuler As ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cboEtab As ControlsLook.TS_ComboEtab
End Class
