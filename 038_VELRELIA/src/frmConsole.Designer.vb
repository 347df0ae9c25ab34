<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsole
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsole))
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.txtConsole = New System.Windows.Forms.TextBox()
        Me.cmdConnexion = New System.Windows.Forms.Button()
        Me.cmdParam = New System.Windows.Forms.Button()
        Me.cmdDateHeure = New System.Windows.Forms.Button()
        Me.cmdVersion = New System.Windows.Forms.Button()
        Me.cmdAlim = New System.Windows.Forms.Button()
        Me.lblTitreTab = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpButtons = New System.Windows.Forms.GroupBox()
        Me.pnlCommande = New System.Windows.Forms.Panel()
        Me.cmdMacAddressBluetooth = New System.Windows.Forms.Button()
        Me.cmdRelaiB = New System.Windows.Forms.Button()
        Me.cmdRelaiA = New System.Windows.Forms.Button()
        Me.cmdReboot = New System.Windows.Forms.Button()
        Me.cmdEtatBadge = New System.Windows.Forms.Button()
        Me.cmdEtatDap = New System.Windows.Forms.Button()
        Me.lblIp = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpButtons.SuspendLayout()
        Me.pnlCommande.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Location = New System.Drawing.Point(487, 76)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(93, 24)
        Me.cmdFermer.TabIndex = 0
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'txtConsole
        '
        Me.txtConsole.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConsole.BackColor = System.Drawing.Color.Black
        Me.txtConsole.ForeColor = System.Drawing.Color.White
        Me.txtConsole.Location = New System.Drawing.Point(5, 76)
        Me.txtConsole.Multiline = True
        Me.txtConsole.Name = "txtConsole"
        Me.txtConsole.ReadOnly = True
        Me.txtConsole.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtConsole.Size = New System.Drawing.Size(462, 456)
        Me.txtConsole.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtConsole, "Double click pour effacer")
        '
        'cmdConnexion
        '
        Me.cmdConnexion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConnexion.Location = New System.Drawing.Point(487, 114)
        Me.cmdConnexion.Name = "cmdConnexion"
        Me.cmdConnexion.Size = New System.Drawing.Size(93, 24)
        Me.cmdConnexion.TabIndex = 0
        Me.cmdConnexion.Text = "Connexion"
        Me.cmdConnexion.UseVisualStyleBackColor = True
        '
        'cmdParam
        '
        Me.cmdParam.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdParam.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdParam.Location = New System.Drawing.Point(14, 29)
        Me.cmdParam.Name = "cmdParam"
        Me.cmdParam.Size = New System.Drawing.Size(93, 24)
        Me.cmdParam.TabIndex = 0
        Me.cmdParam.Text = "Paramètres"
        Me.cmdParam.UseVisualStyleBackColor = True
        '
        'cmdDateHeure
        '
        Me.cmdDateHeure.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDateHeure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDateHeure.Location = New System.Drawing.Point(14, 55)
        Me.cmdDateHeure.Name = "cmdDateHeure"
        Me.cmdDateHeure.Size = New System.Drawing.Size(93, 24)
        Me.cmdDateHeure.TabIndex = 0
        Me.cmdDateHeure.Text = "Date / Heure"
        Me.cmdDateHeure.UseVisualStyleBackColor = True
        '
        'cmdVersion
        '
        Me.cmdVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVersion.Location = New System.Drawing.Point(14, 3)
        Me.cmdVersion.Name = "cmdVersion"
        Me.cmdVersion.Size = New System.Drawing.Size(93, 24)
        Me.cmdVersion.TabIndex = 0
        Me.cmdVersion.Text = "Versions"
        Me.cmdVersion.UseVisualStyleBackColor = True
        '
        'cmdAlim
        '
        Me.cmdAlim.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAlim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAlim.Location = New System.Drawing.Point(14, 81)
        Me.cmdAlim.Name = "cmdAlim"
        Me.cmdAlim.Size = New System.Drawing.Size(93, 24)
        Me.cmdAlim.TabIndex = 0
        Me.cmdAlim.Text = "Alimentation"
        Me.cmdAlim.UseVisualStyleBackColor = True
        '
        'lblTitreTab
        '
        Me.lblTitreTab.AutoSize = True
        Me.lblTitreTab.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitreTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreTab.Location = New System.Drawing.Point(5, 10)
        Me.lblTitreTab.Name = "lblTitreTab"
        Me.lblTitreTab.Size = New System.Drawing.Size(163, 25)
        Me.lblTitreTab.TabIndex = 40
        Me.lblTitreTab.Text = "Mode Console"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(443, 37)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Le mode Console se connecte directement à la carte IP sur le port 503." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Il permet de s'affranchir du dialogue entre PC et" & _
    " matériel et de tester certaines commandes." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'grpButtons
        '
        Me.grpButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpButtons.Controls.Add(Me.pnlCommande)
        Me.grpButtons.Controls.Add(Me.cmdEtatBadge)
        Me.grpButtons.Controls.Add(Me.cmdEtatDap)
        Me.grpButtons.Enabled = False
        Me.grpButtons.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpButtons.Location = New System.Drawing.Point(473, 184)
        Me.grpButtons.Name = "grpButtons"
        Me.grpButtons.Size = New System.Drawing.Size(122, 348)
        Me.grpButtons.TabIndex = 41
        Me.grpButtons.TabStop = False
        Me.grpButtons.Text = "Commandes"
        '
        'pnlCommande
        '
        Me.pnlCommande.Controls.Add(Me.cmdMacAddressBluetooth)
        Me.pnlCommande.Controls.Add(Me.cmdVersion)
        Me.pnlCommande.Controls.Add(Me.cmdRelaiB)
        Me.pnlCommande.Controls.Add(Me.cmdRelaiA)
        Me.pnlCommande.Controls.Add(Me.cmdReboot)
        Me.pnlCommande.Controls.Add(Me.cmdAlim)
        Me.pnlCommande.Controls.Add(Me.cmdDateHeure)
        Me.pnlCommande.Controls.Add(Me.cmdParam)
        Me.pnlCommande.Location = New System.Drawing.Point(0, 16)
        Me.pnlCommande.Name = "pnlCommande"
        Me.pnlCommande.Size = New System.Drawing.Size(117, 258)
        Me.pnlCommande.TabIndex = 1
        '
        'cmdMacAddressBluetooth
        '
        Me.cmdMacAddressBluetooth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMacAddressBluetooth.Location = New System.Drawing.Point(14, 147)
        Me.cmdMacAddressBluetooth.Name = "cmdMacAddressBluetooth"
        Me.cmdMacAddressBluetooth.Size = New System.Drawing.Size(93, 37)
        Me.cmdMacAddressBluetooth.TabIndex = 42
        Me.cmdMacAddressBluetooth.Text = "Adresse MAC Bluetooth"
        Me.cmdMacAddressBluetooth.UseVisualStyleBackColor = True
        '
        'cmdRelaiB
        '
        Me.cmdRelaiB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRelaiB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRelaiB.Location = New System.Drawing.Point(14, 226)
        Me.cmdRelaiB.Name = "cmdRelaiB"
        Me.cmdRelaiB.Size = New System.Drawing.Size(93, 24)
        Me.cmdRelaiB.TabIndex = 0
        Me.cmdRelaiB.Text = "Relai B"
        Me.cmdRelaiB.UseVisualStyleBackColor = True
        '
        'cmdRelaiA
        '
        Me.cmdRelaiA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRelaiA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRelaiA.Location = New System.Drawing.Point(14, 200)
        Me.cmdRelaiA.Name = "cmdRelaiA"
        Me.cmdRelaiA.Size = New System.Drawing.Size(93, 24)
        Me.cmdRelaiA.TabIndex = 0
        Me.cmdRelaiA.Text = "Relai A"
        Me.cmdRelaiA.UseVisualStyleBackColor = True
        '
        'cmdReboot
        '
        Me.cmdReboot.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReboot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReboot.Location = New System.Drawing.Point(14, 109)
        Me.cmdReboot.Name = "cmdReboot"
        Me.cmdReboot.Size = New System.Drawing.Size(93, 24)
        Me.cmdReboot.TabIndex = 0
        Me.cmdReboot.Text = "Reboot"
        Me.cmdReboot.UseVisualStyleBackColor = True
        '
        'cmdEtatBadge
        '
        Me.cmdEtatBadge.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEtatBadge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEtatBadge.Location = New System.Drawing.Point(14, 314)
        Me.cmdEtatBadge.Name = "cmdEtatBadge"
        Me.cmdEtatBadge.Size = New System.Drawing.Size(93, 24)
        Me.cmdEtatBadge.TabIndex = 0
        Me.cmdEtatBadge.Text = "Lecture badge"
        Me.cmdEtatBadge.UseVisualStyleBackColor = True
        '
        'cmdEtatDap
        '
        Me.cmdEtatDap.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEtatDap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEtatDap.Location = New System.Drawing.Point(14, 289)
        Me.cmdEtatDap.Name = "cmdEtatDap"
        Me.cmdEtatDap.Size = New System.Drawing.Size(93, 24)
        Me.cmdEtatDap.TabIndex = 0
        Me.cmdEtatDap.Text = "Etat DAP"
        Me.cmdEtatDap.UseVisualStyleBackColor = True
        '
        'lblIp
        '
        Me.lblIp.AutoSize = True
        Me.lblIp.BackColor = System.Drawing.SystemColors.Control
        Me.lblIp.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIp.Location = New System.Drawing.Point(172, 9)
        Me.lblIp.Name = "lblIp"
        Me.lblIp.Size = New System.Drawing.Size(179, 25)
        Me.lblIp.TabIndex = 40
        Me.lblIp.Text = "(192.168.70.14)"
        '
        'frmConsole
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdFermer
        Me.ClientSize = New System.Drawing.Size(599, 544)
        Me.Controls.Add(Me.grpButtons)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblIp)
        Me.Controls.Add(Me.lblTitreTab)
        Me.Controls.Add(Me.txtConsole)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.cmdConnexion)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConsole"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Console"
        Me.grpButtons.ResumeLayout(False)
        Me.pnlCommande.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents txtConsole As System.Windows.Forms.TextBox
    Friend WithEvents cmdConnexion As System.Windows.Forms.Button
    Friend WithEvents cmdParam As System.Windows.Forms.Button
    Friend WithEvents cmdDateHeure As System.Windows.Forms.Button
    Friend WithEvents cmdVersion As System.Windows.Forms.Button
    Friend WithEvents cmdAlim As System.Windows.Forms.Button
    Friend WithEvents lblTitreTab As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents grpButtons As GroupBox
    Friend WithEvents cmdEtatDap As Button
    Friend WithEvents pnlCommande As Panel
    Friend WithEvents cmdEtatBadge As Button
    Friend WithEvents cmdRelaiB As Button
    Friend WithEvents cmdRelaiA As Button
    Friend WithEvents lblIp As Label
    Friend WithEvents cmdReboot As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cmdMacAddressBluetooth As Button
End Class
