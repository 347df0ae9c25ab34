<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits VELRELIA.Forms.PopupTS

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdTestConnexion = New Infragistics.Win.Misc.UltraButton
        Me.txtIpServerBDD = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.txtPortServerBDD = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblTitreIpServerBDD = New System.Windows.Forms.Label
        Me.lblTitrePortServerBDD = New System.Windows.Forms.Label
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.chkAfficheReserv = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAfficheRepas = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAffichePendule = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkAutoStart = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkEleves = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkCommensaux = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkStagiaires = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkCJ = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grpDetails = New System.Windows.Forms.GroupBox
        Me.chkReservDetailBorne = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkRepasDetailBorne = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtFinMaj = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.txtDebutMaj = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.cmdRestaureDefautColor = New System.Windows.Forms.Button
        Me.grpRepas = New System.Windows.Forms.GroupBox
        Me.lblColorRepas = New System.Windows.Forms.Label
        Me.cmdRepasFond = New System.Windows.Forms.Button
        Me.cmdRepasText = New System.Windows.Forms.Button
        Me.grpReserv = New System.Windows.Forms.GroupBox
        Me.lblColorReserv = New System.Windows.Forms.Label
        Me.cmdReservFond = New System.Windows.Forms.Button
        Me.cmdReservText = New System.Windows.Forms.Button
        Me.grpPendule = New System.Windows.Forms.GroupBox
        Me.lblColorPendule = New System.Windows.Forms.Label
        Me.cmdPenduleFond = New System.Windows.Forms.Button
        Me.cmdPenduleText = New System.Windows.Forms.Button
        Me.chkInhibeMaj = New System.Windows.Forms.CheckBox
        Me.chkInclureDispense = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        CType(Me.txtPortServerBDD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDetails.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpRepas.SuspendLayout()
        Me.grpReserv.SuspendLayout()
        Me.grpPendule.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(682, 16)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 33)
        Me.cmdOk.TabIndex = 3
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdAnnuler.Location = New System.Drawing.Point(682, 55)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 4
        '
        'cmdTestConnexion
        '
        Me.cmdTestConnexion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestConnexion.Location = New System.Drawing.Point(336, 26)
        Me.cmdTestConnexion.Name = "cmdTestConnexion"
        Me.cmdTestConnexion.Size = New System.Drawing.Size(121, 24)
        Me.cmdTestConnexion.TabIndex = 5
        Me.cmdTestConnexion.Text = "Tester la connexion"
        '
        'txtIpServerBDD
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.FontData.Name = "Verdana"
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtIpServerBDD.Appearance = Appearance1
        Me.txtIpServerBDD.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.IPAddress
        Me.txtIpServerBDD.InputMask = "#99.#99.#99.#99"
        Me.txtIpServerBDD.Location = New System.Drawing.Point(98, 27)
        Me.txtIpServerBDD.Name = "txtIpServerBDD"
        Me.txtIpServerBDD.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtIpServerBDD.Size = New System.Drawing.Size(111, 21)
        Me.txtIpServerBDD.TabIndex = 0
        Me.txtIpServerBDD.Text = "..."
        '
        'txtPortServerBDD
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.FontData.Name = "Verdana"
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtPortServerBDD.Appearance = Appearance2
        Me.txtPortServerBDD.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2003
        Me.txtPortServerBDD.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPortServerBDD.Location = New System.Drawing.Point(259, 27)
        Me.txtPortServerBDD.MaskInput = "nnnnn"
        Me.txtPortServerBDD.MaxValue = 65535
        Me.txtPortServerBDD.MinValue = 0
        Me.txtPortServerBDD.Name = "txtPortServerBDD"
        Me.txtPortServerBDD.NullText = "0"
        Me.txtPortServerBDD.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtPortServerBDD.Size = New System.Drawing.Size(51, 20)
        Me.txtPortServerBDD.TabIndex = 1
        Me.txtPortServerBDD.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.txtPortServerBDD.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'lblTitreIpServerBDD
        '
        Me.lblTitreIpServerBDD.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreIpServerBDD.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreIpServerBDD.Location = New System.Drawing.Point(22, 33)
        Me.lblTitreIpServerBDD.Name = "lblTitreIpServerBDD"
        Me.lblTitreIpServerBDD.Size = New System.Drawing.Size(70, 16)
        Me.lblTitreIpServerBDD.TabIndex = 0
        Me.lblTitreIpServerBDD.Text = "Adresse IP"
        '
        'lblTitrePortServerBDD
        '
        Me.lblTitrePortServerBDD.BackColor = System.Drawing.Color.Transparent
        Me.lblTitrePortServerBDD.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitrePortServerBDD.Location = New System.Drawing.Point(220, 31)
        Me.lblTitrePortServerBDD.Name = "lblTitrePortServerBDD"
        Me.lblTitrePortServerBDD.Size = New System.Drawing.Size(33, 16)
        Me.lblTitrePortServerBDD.TabIndex = 0
        Me.lblTitrePortServerBDD.Text = "Port"
        '
        'ErrorProvider
        '
        Me.ErrorProvider.BlinkRate = 150
        Me.ErrorProvider.ContainerControl = Me
        '
        'chkAfficheReserv
        '
        Me.chkAfficheReserv.Location = New System.Drawing.Point(8, -1)
        Me.chkAfficheReserv.Name = "chkAfficheReserv"
        Me.chkAfficheReserv.Size = New System.Drawing.Size(164, 19)
        Me.chkAfficheReserv.TabIndex = 1
        Me.chkAfficheReserv.Text = "Afficher les réservations"
        '
        'chkAfficheRepas
        '
        Me.chkAfficheRepas.Location = New System.Drawing.Point(8, -2)
        Me.chkAfficheRepas.Name = "chkAfficheRepas"
        Me.chkAfficheRepas.Size = New System.Drawing.Size(126, 21)
        Me.chkAfficheRepas.TabIndex = 1
        Me.chkAfficheRepas.Text = "Afficher les repas"
        '
        'chkAffichePendule
        '
        Me.chkAffichePendule.Location = New System.Drawing.Point(8, -2)
        Me.chkAffichePendule.Name = "chkAffichePendule"
        Me.chkAffichePendule.Size = New System.Drawing.Size(132, 20)
        Me.chkAffichePendule.TabIndex = 0
        Me.chkAffichePendule.Text = "Afficher la pendule"
        '
        'chkAutoStart
        '
        Me.chkAutoStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAutoStart.Location = New System.Drawing.Point(160, 518)
        Me.chkAutoStart.Name = "chkAutoStart"
        Me.chkAutoStart.Size = New System.Drawing.Size(300, 21)
        Me.chkAutoStart.TabIndex = 1
        Me.chkAutoStart.Text = "Lancer VISION au démarrage de Windows"
        '
        'chkEleves
        '
        Me.chkEleves.Location = New System.Drawing.Point(22, 30)
        Me.chkEleves.Name = "chkEleves"
        Me.chkEleves.Size = New System.Drawing.Size(169, 20)
        Me.chkEleves.TabIndex = 0
        Me.chkEleves.Text = "Afficher Elèves"
        '
        'chkCommensaux
        '
        Me.chkCommensaux.Location = New System.Drawing.Point(22, 56)
        Me.chkCommensaux.Name = "chkCommensaux"
        Me.chkCommensaux.Size = New System.Drawing.Size(169, 20)
        Me.chkCommensaux.TabIndex = 1
        Me.chkCommensaux.Text = "Afficher Commensaux"
        '
        'chkStagiaires
        '
        Me.chkStagiaires.Location = New System.Drawing.Point(22, 82)
        Me.chkStagiaires.Name = "chkStagiaires"
        Me.chkStagiaires.Size = New System.Drawing.Size(169, 20)
        Me.chkStagiaires.TabIndex = 2
        Me.chkStagiaires.Text = "Afficher Stagiaires"
        '
        'chkCJ
        '
        Me.chkCJ.Location = New System.Drawing.Point(22, 108)
        Me.chkCJ.Name = "chkCJ"
        Me.chkCJ.Size = New System.Drawing.Size(169, 20)
        Me.chkCJ.TabIndex = 3
        Me.chkCJ.Text = "Afficher Cartes Jetables"
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.chkEleves)
        Me.grpDetails.Controls.Add(Me.chkCommensaux)
        Me.grpDetails.Controls.Add(Me.chkStagiaires)
        Me.grpDetails.Controls.Add(Me.chkCJ)
        Me.grpDetails.Location = New System.Drawing.Point(568, 99)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(192, 148)
        Me.grpDetails.TabIndex = 2
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "Détails des compteurs"
        '
        'chkReservDetailBorne
        '
        Me.chkReservDetailBorne.Location = New System.Drawing.Point(37, 24)
        Me.chkReservDetailBorne.Name = "chkReservDetailBorne"
        Me.chkReservDetailBorne.Size = New System.Drawing.Size(129, 20)
        Me.chkReservDetailBorne.TabIndex = 2
        Me.chkReservDetailBorne.Text = "Détail par bornes"
        '
        'chkRepasDetailBorne
        '
        Me.chkRepasDetailBorne.Location = New System.Drawing.Point(37, 24)
        Me.chkRepasDetailBorne.Name = "chkRepasDetailBorne"
        Me.chkRepasDetailBorne.Size = New System.Drawing.Size(129, 20)
        Me.chkRepasDetailBorne.TabIndex = 1
        Me.chkRepasDetailBorne.Text = "Détail par bornes"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblTitrePortServerBDD)
        Me.GroupBox1.Controls.Add(Me.cmdTestConnexion)
        Me.GroupBox1.Controls.Add(Me.txtIpServerBDD)
        Me.GroupBox1.Controls.Add(Me.txtPortServerBDD)
        Me.GroupBox1.Controls.Add(Me.lblTitreIpServerBDD)
        Me.GroupBox1.Location = New System.Drawing.Point(160, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(498, 70)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Serveur Base de données"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtFinMaj)
        Me.GroupBox2.Controls.Add(Me.txtDebutMaj)
        Me.GroupBox2.Controls.Add(Me.cmdRestaureDefautColor)
        Me.GroupBox2.Controls.Add(Me.grpRepas)
        Me.GroupBox2.Controls.Add(Me.grpReserv)
        Me.GroupBox2.Controls.Add(Me.grpPendule)
        Me.GroupBox2.Controls.Add(Me.chkInhibeMaj)
        Me.GroupBox2.Location = New System.Drawing.Point(160, 99)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(391, 398)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Affichage"
        '
        'txtFinMaj
        '
        Appearance3.FontData.Name = "Verdana"
        Appearance3.TextHAlignAsString = "Center"
        Me.txtFinMaj.Appearance = Appearance3
        Me.txtFinMaj.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtFinMaj.Location = New System.Drawing.Point(277, 360)
        Me.txtFinMaj.Name = "txtFinMaj"
        Me.txtFinMaj.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtFinMaj.Size = New System.Drawing.Size(47, 21)
        Me.txtFinMaj.TabIndex = 6
        Me.txtFinMaj.Text = ":"
        '
        'txtDebutMaj
        '
        Appearance4.FontData.Name = "Verdana"
        Appearance4.TextHAlignAsString = "Center"
        Me.txtDebutMaj.Appearance = Appearance4
        Me.txtDebutMaj.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtDebutMaj.Location = New System.Drawing.Point(203, 360)
        Me.txtDebutMaj.Name = "txtDebutMaj"
        Me.txtDebutMaj.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDebutMaj.Size = New System.Drawing.Size(47, 21)
        Me.txtDebutMaj.TabIndex = 5
        Me.txtDebutMaj.Text = ":"
        '
        'cmdRestaureDefautColor
        '
        Me.cmdRestaureDefautColor.Location = New System.Drawing.Point(61, 305)
        Me.cmdRestaureDefautColor.Name = "cmdRestaureDefautColor"
        Me.cmdRestaureDefautColor.Size = New System.Drawing.Size(296, 26)
        Me.cmdRestaureDefautColor.TabIndex = 3
        Me.cmdRestaureDefautColor.Text = "Restaurer les couleurs par défaut"
        Me.cmdRestaureDefautColor.UseVisualStyleBackColor = True
        '
        'grpRepas
        '
        Me.grpRepas.Controls.Add(Me.lblColorRepas)
        Me.grpRepas.Controls.Add(Me.cmdRepasFond)
        Me.grpRepas.Controls.Add(Me.cmdRepasText)
        Me.grpRepas.Controls.Add(Me.chkAfficheRepas)
        Me.grpRepas.Controls.Add(Me.chkRepasDetailBorne)
        Me.grpRepas.Location = New System.Drawing.Point(24, 212)
        Me.grpRepas.Name = "grpRepas"
        Me.grpRepas.Size = New System.Drawing.Size(346, 82)
        Me.grpRepas.TabIndex = 2
        Me.grpRepas.TabStop = False
        Me.grpRepas.Text = "Couleur repas"
        '
        'lblColorRepas
        '
        Me.lblColorRepas.BackColor = System.Drawing.Color.AliceBlue
        Me.lblColorRepas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColorRepas.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorRepas.Location = New System.Drawing.Point(248, 17)
        Me.lblColorRepas.Name = "lblColorRepas"
        Me.lblColorRepas.Size = New System.Drawing.Size(85, 46)
        Me.lblColorRepas.TabIndex = 9
        Me.lblColorRepas.Text = "0000"
        Me.lblColorRepas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdRepasFond
        '
        Me.cmdRepasFond.Location = New System.Drawing.Point(191, 16)
        Me.cmdRepasFond.Name = "cmdRepasFond"
        Me.cmdRepasFond.Size = New System.Drawing.Size(48, 23)
        Me.cmdRepasFond.TabIndex = 2
        Me.cmdRepasFond.Text = "Fond"
        Me.cmdRepasFond.UseVisualStyleBackColor = True
        '
        'cmdRepasText
        '
        Me.cmdRepasText.Location = New System.Drawing.Point(191, 41)
        Me.cmdRepasText.Name = "cmdRepasText"
        Me.cmdRepasText.Size = New System.Drawing.Size(48, 23)
        Me.cmdRepasText.TabIndex = 3
        Me.cmdRepasText.Text = "Texte"
        Me.cmdRepasText.UseVisualStyleBackColor = True
        '
        'grpReserv
        '
        Me.grpReserv.Controls.Add(Me.lblColorReserv)
        Me.grpReserv.Controls.Add(Me.cmdReservFond)
        Me.grpReserv.Controls.Add(Me.cmdReservText)
        Me.grpReserv.Controls.Add(Me.chkAfficheReserv)
        Me.grpReserv.Controls.Add(Me.chkInclureDispense)
        Me.grpReserv.Controls.Add(Me.chkReservDetailBorne)
        Me.grpReserv.Location = New System.Drawing.Point(24, 121)
        Me.grpReserv.Name = "grpReserv"
        Me.grpReserv.Size = New System.Drawing.Size(346, 82)
        Me.grpReserv.TabIndex = 1
        Me.grpReserv.TabStop = False
        Me.grpReserv.Text = "Couleur réservation"
        '
        'lblColorReserv
        '
        Me.lblColorReserv.BackColor = System.Drawing.Color.LightYellow
        Me.lblColorReserv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColorReserv.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorReserv.Location = New System.Drawing.Point(248, 18)
        Me.lblColorReserv.Name = "lblColorReserv"
        Me.lblColorReserv.Size = New System.Drawing.Size(85, 46)
        Me.lblColorReserv.TabIndex = 9
        Me.lblColorReserv.Text = "0000"
        Me.lblColorReserv.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdReservFond
        '
        Me.cmdReservFond.Location = New System.Drawing.Point(191, 17)
        Me.cmdReservFond.Name = "cmdReservFond"
        Me.cmdReservFond.Size = New System.Drawing.Size(48, 23)
        Me.cmdReservFond.TabIndex = 4
        Me.cmdReservFond.Text = "Fond"
        Me.cmdReservFond.UseVisualStyleBackColor = True
        '
        'cmdReservText
        '
        Me.cmdReservText.Location = New System.Drawing.Point(191, 42)
        Me.cmdReservText.Name = "cmdReservText"
        Me.cmdReservText.Size = New System.Drawing.Size(48, 23)
        Me.cmdReservText.TabIndex = 5
        Me.cmdReservText.Text = "Texte"
        Me.cmdReservText.UseVisualStyleBackColor = True
        '
        'grpPendule
        '
        Me.grpPendule.Controls.Add(Me.lblColorPendule)
        Me.grpPendule.Controls.Add(Me.cmdPenduleFond)
        Me.grpPendule.Controls.Add(Me.cmdPenduleText)
        Me.grpPendule.Controls.Add(Me.chkAffichePendule)
        Me.grpPendule.Location = New System.Drawing.Point(24, 30)
        Me.grpPendule.Name = "grpPendule"
        Me.grpPendule.Size = New System.Drawing.Size(346, 82)
        Me.grpPendule.TabIndex = 0
        Me.grpPendule.TabStop = False
        Me.grpPendule.Text = "Couleur pendule"
        '
        'lblColorPendule
        '
        Me.lblColorPendule.BackColor = System.Drawing.Color.Lavender
        Me.lblColorPendule.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColorPendule.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorPendule.Location = New System.Drawing.Point(248, 21)
        Me.lblColorPendule.Name = "lblColorPendule"
        Me.lblColorPendule.Size = New System.Drawing.Size(85, 46)
        Me.lblColorPendule.TabIndex = 9
        Me.lblColorPendule.Text = "12:00"
        Me.lblColorPendule.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdPenduleFond
        '
        Me.cmdPenduleFond.Location = New System.Drawing.Point(191, 20)
        Me.cmdPenduleFond.Name = "cmdPenduleFond"
        Me.cmdPenduleFond.Size = New System.Drawing.Size(48, 23)
        Me.cmdPenduleFond.TabIndex = 1
        Me.cmdPenduleFond.Text = "Fond"
        Me.cmdPenduleFond.UseVisualStyleBackColor = True
        '
        'cmdPenduleText
        '
        Me.cmdPenduleText.Location = New System.Drawing.Point(191, 45)
        Me.cmdPenduleText.Name = "cmdPenduleText"
        Me.cmdPenduleText.Size = New System.Drawing.Size(48, 23)
        Me.cmdPenduleText.TabIndex = 2
        Me.cmdPenduleText.Text = "Texte"
        Me.cmdPenduleText.UseVisualStyleBackColor = True
        '
        'chkInhibeMaj
        '
        Me.chkInhibeMaj.AutoSize = True
        Me.chkInhibeMaj.Location = New System.Drawing.Point(22, 363)
        Me.chkInhibeMaj.Name = "chkInhibeMaj"
        Me.chkInhibeMaj.Size = New System.Drawing.Size(251, 17)
        Me.chkInhibeMaj.TabIndex = 4
        Me.chkInhibeMaj.Text = "Inhiber les mises à jour de                à"
        Me.chkInhibeMaj.UseVisualStyleBackColor = True
        '
        'chkInclureDispense
        '
        Me.chkInclureDispense.Location = New System.Drawing.Point(37, 44)
        Me.chkInclureDispense.Name = "chkInclureDispense"
        Me.chkInclureDispense.Size = New System.Drawing.Size(148, 20)
        Me.chkInclureDispense.TabIndex = 3
        Me.chkInclureDispense.Text = "Inclure les dispensés"
        '
        'frmOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(792, 551)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpDetails)
        Me.Controls.Add(Me.chkAutoStart)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Name = "frmOptions"
        Me.Text = " Options"
        Me.Titre = "Configuration des options"
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.chkAutoStart, 0)
        Me.Controls.SetChildIndex(Me.grpDetails, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        CType(Me.txtPortServerBDD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDetails.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpRepas.ResumeLayout(False)
        Me.grpReserv.ResumeLayout(False)
        Me.grpPendule.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdTestConnexion As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtIpServerBDD As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtPortServerBDD As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTitreIpServerBDD As System.Windows.Forms.Label
    Friend WithEvents lblTitrePortServerBDD As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents chkAfficheRepas As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAffichePendule As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAfficheReserv As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutoStart As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkCJ As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkStagiaires As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkCommensaux As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkEleves As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grpDetails As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblColorPendule As System.Windows.Forms.Label
    Friend WithEvents cmdPenduleText As System.Windows.Forms.Button
    Friend WithEvents cmdPenduleFond As System.Windows.Forms.Button
    Friend WithEvents grpPendule As System.Windows.Forms.GroupBox
    Friend WithEvents grpRepas As System.Windows.Forms.GroupBox
    Friend WithEvents lblColorRepas As System.Windows.Forms.Label
    Friend WithEvents cmdRepasFond As System.Windows.Forms.Button
    Friend WithEvents cmdRepasText As System.Windows.Forms.Button
    Friend WithEvents grpReserv As System.Windows.Forms.GroupBox
    Friend WithEvents lblColorReserv As System.Windows.Forms.Label
    Friend WithEvents cmdReservFond As System.Windows.Forms.Button
    Friend WithEvents cmdReservText As System.Windows.Forms.Button
    Friend WithEvents chkReservDetailBorne As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkRepasDetailBorne As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtDebutMaj As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtFinMaj As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents chkInhibeMaj As System.Windows.Forms.CheckBox
    Friend WithEvents cmdRestaureDefautColor As System.Windows.Forms.Button
    Friend WithEvents chkInclureDispense As Infragistics.Win.UltraWinEditors.UltraCheckEditor

End Class
