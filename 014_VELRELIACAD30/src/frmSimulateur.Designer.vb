<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSimulateur
    Inherits System.Windows.Forms.Form 'Form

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
        Me.cmdSolvabilite = New System.Windows.Forms.Button()
        Me.cmdEtatTelecollecte = New System.Windows.Forms.Button()
        Me.cmdSetDateTime = New System.Windows.Forms.Button()
        Me.cmdConsulter = New System.Windows.Forms.Button()
        Me.cmdReboot = New System.Windows.Forms.Button()
        Me.pnlBoutons = New System.Windows.Forms.Panel()
        Me.cmdIncident = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkCycle = New System.Windows.Forms.CheckBox()
        Me.txtMontant = New System.Windows.Forms.NumericUpDown()
        Me.cmdEtat = New System.Windows.Forms.Button()
        Me.cmdSimuleTransaction = New System.Windows.Forms.Button()
        Me.cmdAnnulerTransaction = New System.Windows.Forms.Button()
        Me.cmdAbandon = New System.Windows.Forms.Button()
        Me.cmdEtatTeleparametrage = New System.Windows.Forms.Button()
        Me.cmdTelecollecte = New System.Windows.Forms.Button()
        Me.cmdEnregistrement = New System.Windows.Forms.Button()
        Me.lblTitre = New System.Windows.Forms.Label()
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.splitContainerGauche = New System.Windows.Forms.SplitContainer()
        Me.pnlEtat = New System.Windows.Forms.TableLayoutPanel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtEtatCAD30 = New System.Windows.Forms.RichTextBox()
        Me.pnlTicket = New System.Windows.Forms.TableLayoutPanel()
        Me.txtAfficheur = New System.Windows.Forms.RichTextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtTicket = New System.Windows.Forms.RichTextBox()
        Me.cmdImprimer = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtDebug = New System.Windows.Forms.RichTextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkClear = New System.Windows.Forms.CheckBox()
        Me.chkCacherTicket = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblCOMimprimante = New System.Windows.Forms.Label()
        Me.lblCOMCB = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtInfos = New System.Windows.Forms.RichTextBox()
        Me.pnlBoutons.SuspendLayout()
        CType(Me.txtMontant, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.splitContainerGauche.Panel1.SuspendLayout()
        Me.splitContainerGauche.Panel2.SuspendLayout()
        Me.splitContainerGauche.SuspendLayout()
        Me.pnlEtat.SuspendLayout()
        Me.pnlTicket.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSolvabilite
        '
        Me.cmdSolvabilite.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSolvabilite.Location = New System.Drawing.Point(1, 197)
        Me.cmdSolvabilite.Name = "cmdSolvabilite"
        Me.cmdSolvabilite.Size = New System.Drawing.Size(90, 26)
        Me.cmdSolvabilite.TabIndex = 2
        Me.cmdSolvabilite.Text = "Solvabilité"
        Me.cmdSolvabilite.UseVisualStyleBackColor = True
        '
        'cmdEtatTelecollecte
        '
        Me.cmdEtatTelecollecte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEtatTelecollecte.Location = New System.Drawing.Point(101, 62)
        Me.cmdEtatTelecollecte.Name = "cmdEtatTelecollecte"
        Me.cmdEtatTelecollecte.Size = New System.Drawing.Size(90, 46)
        Me.cmdEtatTelecollecte.TabIndex = 3
        Me.cmdEtatTelecollecte.Text = "Etat dernière télécollecte"
        Me.ToolTip.SetToolTip(Me.cmdEtatTelecollecte, "Etat de la dernière télécollecte." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.cmdEtatTelecollecte.UseVisualStyleBackColor = True
        '
        'cmdSetDateTime
        '
        Me.cmdSetDateTime.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetDateTime.Location = New System.Drawing.Point(1, 144)
        Me.cmdSetDateTime.Name = "cmdSetDateTime"
        Me.cmdSetDateTime.Size = New System.Drawing.Size(190, 26)
        Me.cmdSetDateTime.TabIndex = 4
        Me.cmdSetDateTime.Text = "Mise à jour  Date / Heure"
        Me.ToolTip.SetToolTip(Me.cmdSetDateTime, "Pour une mise à jour de la date / heure," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "il faut obligatoirement qu'il n'y ait aucune t" & _
                "ransaction d'enregistrée. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "=> Effectuer une télécollecte avant cette opération." & _
                Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.cmdSetDateTime.UseVisualStyleBackColor = True
        '
        'cmdConsulter
        '
        Me.cmdConsulter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConsulter.Location = New System.Drawing.Point(1, 31)
        Me.cmdConsulter.Name = "cmdConsulter"
        Me.cmdConsulter.Size = New System.Drawing.Size(190, 26)
        Me.cmdConsulter.TabIndex = 5
        Me.cmdConsulter.Text = "Consulter les paramètres"
        Me.ToolTip.SetToolTip(Me.cmdConsulter, "Affiche les paramètres du CAD30.")
        Me.cmdConsulter.UseVisualStyleBackColor = True
        '
        'cmdReboot
        '
        Me.cmdReboot.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReboot.Location = New System.Drawing.Point(1, 336)
        Me.cmdReboot.Name = "cmdReboot"
        Me.cmdReboot.Size = New System.Drawing.Size(190, 26)
        Me.cmdReboot.TabIndex = 6
        Me.cmdReboot.Text = "Rebooter "
        Me.cmdReboot.UseVisualStyleBackColor = True
        '
        'pnlBoutons
        '
        Me.pnlBoutons.Controls.Add(Me.cmdIncident)
        Me.pnlBoutons.Controls.Add(Me.Label12)
        Me.pnlBoutons.Controls.Add(Me.chkCycle)
        Me.pnlBoutons.Controls.Add(Me.txtMontant)
        Me.pnlBoutons.Controls.Add(Me.cmdEtat)
        Me.pnlBoutons.Controls.Add(Me.cmdSimuleTransaction)
        Me.pnlBoutons.Controls.Add(Me.cmdConsulter)
        Me.pnlBoutons.Controls.Add(Me.cmdReboot)
        Me.pnlBoutons.Controls.Add(Me.cmdSolvabilite)
        Me.pnlBoutons.Controls.Add(Me.cmdAnnulerTransaction)
        Me.pnlBoutons.Controls.Add(Me.cmdSetDateTime)
        Me.pnlBoutons.Controls.Add(Me.cmdAbandon)
        Me.pnlBoutons.Controls.Add(Me.cmdEtatTeleparametrage)
        Me.pnlBoutons.Controls.Add(Me.cmdTelecollecte)
        Me.pnlBoutons.Controls.Add(Me.cmdEtatTelecollecte)
        Me.pnlBoutons.Location = New System.Drawing.Point(30, 185)
        Me.pnlBoutons.Name = "pnlBoutons"
        Me.pnlBoutons.Size = New System.Drawing.Size(205, 402)
        Me.pnlBoutons.TabIndex = 9
        '
        'cmdIncident
        '
        Me.cmdIncident.Location = New System.Drawing.Point(1, 254)
        Me.cmdIncident.Name = "cmdIncident"
        Me.cmdIncident.Size = New System.Drawing.Size(190, 26)
        Me.cmdIncident.TabIndex = 20
        Me.cmdIncident.Text = "Afficher les incidents"
        Me.cmdIncident.UseVisualStyleBackColor = True
        Me.cmdIncident.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(178, 204)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(25, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "€, $"
        '
        'chkCycle
        '
        Me.chkCycle.AutoSize = True
        Me.chkCycle.Location = New System.Drawing.Point(107, 6)
        Me.chkCycle.Name = "chkCycle"
        Me.chkCycle.Size = New System.Drawing.Size(66, 17)
        Me.chkCycle.TabIndex = 11
        Me.chkCycle.Text = "Cyclique"
        Me.chkCycle.UseVisualStyleBackColor = True
        '
        'txtMontant
        '
        Me.txtMontant.Location = New System.Drawing.Point(104, 199)
        Me.txtMontant.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtMontant.Name = "txtMontant"
        Me.txtMontant.Size = New System.Drawing.Size(69, 20)
        Me.txtMontant.TabIndex = 9
        Me.txtMontant.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMontant.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmdEtat
        '
        Me.cmdEtat.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEtat.Location = New System.Drawing.Point(1, 0)
        Me.cmdEtat.Name = "cmdEtat"
        Me.cmdEtat.Size = New System.Drawing.Size(98, 26)
        Me.cmdEtat.TabIndex = 1
        Me.cmdEtat.Text = "Etat CAD30"
        Me.ToolTip.SetToolTip(Me.cmdEtat, "Renvoi l'état du CAD30, si la carte est insérée, état des périphériques ...")
        Me.cmdEtat.UseVisualStyleBackColor = True
        '
        'cmdSimuleTransaction
        '
        Me.cmdSimuleTransaction.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSimuleTransaction.Location = New System.Drawing.Point(1, 367)
        Me.cmdSimuleTransaction.Name = "cmdSimuleTransaction"
        Me.cmdSimuleTransaction.Size = New System.Drawing.Size(190, 26)
        Me.cmdSimuleTransaction.TabIndex = 1
        Me.cmdSimuleTransaction.Text = "Simuler transaction"
        Me.cmdSimuleTransaction.UseVisualStyleBackColor = True
        '
        'cmdAnnulerTransaction
        '
        Me.cmdAnnulerTransaction.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnulerTransaction.Location = New System.Drawing.Point(1, 297)
        Me.cmdAnnulerTransaction.Name = "cmdAnnulerTransaction"
        Me.cmdAnnulerTransaction.Size = New System.Drawing.Size(190, 26)
        Me.cmdAnnulerTransaction.TabIndex = 2
        Me.cmdAnnulerTransaction.Text = "Annuler enregistrement"
        Me.ToolTip.SetToolTip(Me.cmdAnnulerTransaction, "Annule la transaction en cours.")
        Me.cmdAnnulerTransaction.UseVisualStyleBackColor = True
        '
        'cmdAbandon
        '
        Me.cmdAbandon.Enabled = False
        Me.cmdAbandon.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAbandon.Location = New System.Drawing.Point(1, 225)
        Me.cmdAbandon.Name = "cmdAbandon"
        Me.cmdAbandon.Size = New System.Drawing.Size(190, 26)
        Me.cmdAbandon.TabIndex = 2
        Me.cmdAbandon.Text = "Abandon solvabilité"
        Me.ToolTip.SetToolTip(Me.cmdAbandon, "Abandon de la demande de solvabilité en cours." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Simule un appui sur " & _
                "la touche Abandon du clavier.")
        Me.cmdAbandon.UseVisualStyleBackColor = True
        '
        'cmdEtatTeleparametrage
        '
        Me.cmdEtatTeleparametrage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEtatTeleparametrage.Location = New System.Drawing.Point(1, 113)
        Me.cmdEtatTeleparametrage.Name = "cmdEtatTeleparametrage"
        Me.cmdEtatTeleparametrage.Size = New System.Drawing.Size(190, 26)
        Me.cmdEtatTeleparametrage.TabIndex = 3
        Me.cmdEtatTeleparametrage.Text = "Etat dernier téléparamétrage"
        Me.cmdEtatTeleparametrage.UseVisualStyleBackColor = True
        '
        'cmdTelecollecte
        '
        Me.cmdTelecollecte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTelecollecte.Location = New System.Drawing.Point(1, 62)
        Me.cmdTelecollecte.Name = "cmdTelecollecte"
        Me.cmdTelecollecte.Size = New System.Drawing.Size(90, 46)
        Me.cmdTelecollecte.TabIndex = 3
        Me.cmdTelecollecte.Text = "Télécollecte"
        Me.ToolTip.SetToolTip(Me.cmdTelecollecte, "Effectue une télécollecte. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "L'appareil doit être conn" & _
                "ecté à une ligne téléphonique." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.cmdTelecollecte.UseVisualStyleBackColor = True
        '
        'cmdEnregistrement
        '
        Me.cmdEnregistrement.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEnregistrement.Location = New System.Drawing.Point(318, 556)
        Me.cmdEnregistrement.Name = "cmdEnregistrement"
        Me.cmdEnregistrement.Size = New System.Drawing.Size(90, 26)
        Me.cmdEnregistrement.TabIndex = 2
        Me.cmdEnregistrement.Text = "Enregistrer"
        Me.ToolTip.SetToolTip(Me.cmdEnregistrement, "Enregistre la transaction en cours.")
        Me.cmdEnregistrement.UseVisualStyleBackColor = True
        Me.cmdEnregistrement.Visible = False
        '
        'lblTitre
        '
        Me.lblTitre.AutoSize = True
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.Location = New System.Drawing.Point(15, 12)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(414, 23)
        Me.lblTitre.TabIndex = 10
        Me.lblTitre.Text = "Module Cartes Bancaires CBEMV CBCLESS"
        '
        'cmdFermer
        '
        Me.cmdFermer.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFermer.Location = New System.Drawing.Point(31, 596)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(190, 28)
        Me.cmdFermer.TabIndex = 0
        Me.cmdFermer.Text = "&Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(51, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(99, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Données reçues"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(51, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(115, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Données envoyées"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(6, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "____"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(6, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "____"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label10.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(293, 23)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Debug"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(241, 160)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.splitContainerGauche)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(600, 384)
        Me.SplitContainer1.SplitterDistance = 297
        Me.SplitContainer1.TabIndex = 14
        '
        'splitContainerGauche
        '
        Me.splitContainerGauche.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainerGauche.Location = New System.Drawing.Point(0, 0)
        Me.splitContainerGauche.Name = "splitContainerGauche"
        '
        'splitContainerGauche.Panel1
        '
        Me.splitContainerGauche.Panel1.Controls.Add(Me.pnlEtat)
        '
        'splitContainerGauche.Panel2
        '
        Me.splitContainerGauche.Panel2.Controls.Add(Me.pnlTicket)
        Me.splitContainerGauche.Size = New System.Drawing.Size(297, 384)
        Me.splitContainerGauche.SplitterDistance = 206
        Me.splitContainerGauche.TabIndex = 17
        '
        'pnlEtat
        '
        Me.pnlEtat.ColumnCount = 1
        Me.pnlEtat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlEtat.Controls.Add(Me.Label11, 0, 0)
        Me.pnlEtat.Controls.Add(Me.txtEtatCAD30, 0, 1)
        Me.pnlEtat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEtat.Location = New System.Drawing.Point(0, 0)
        Me.pnlEtat.Name = "pnlEtat"
        Me.pnlEtat.RowCount = 2
        Me.pnlEtat.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.pnlEtat.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlEtat.Size = New System.Drawing.Size(206, 384)
        Me.pnlEtat.TabIndex = 16
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label11.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(200, 23)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Etat"
        '
        'txtEtatCAD30
        '
        Me.txtEtatCAD30.BackColor = System.Drawing.SystemColors.Window
        Me.txtEtatCAD30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEtatCAD30.Location = New System.Drawing.Point(3, 28)
        Me.txtEtatCAD30.Name = "txtEtatCAD30"
        Me.txtEtatCAD30.ReadOnly = True
        Me.txtEtatCAD30.Size = New System.Drawing.Size(200, 353)
        Me.txtEtatCAD30.TabIndex = 11
        Me.txtEtatCAD30.Text = ""
        '
        'pnlTicket
        '
        Me.pnlTicket.ColumnCount = 1
        Me.pnlTicket.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlTicket.Controls.Add(Me.txtAfficheur, 0, 3)
        Me.pnlTicket.Controls.Add(Me.Label13, 0, 0)
        Me.pnlTicket.Controls.Add(Me.txtTicket, 0, 1)
        Me.pnlTicket.Controls.Add(Me.cmdImprimer, 0, 2)
        Me.pnlTicket.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTicket.Location = New System.Drawing.Point(0, 0)
        Me.pnlTicket.Name = "pnlTicket"
        Me.pnlTicket.RowCount = 4
        Me.pnlTicket.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.pnlTicket.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 80.12048!))
        Me.pnlTicket.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.pnlTicket.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 19.87952!))
        Me.pnlTicket.Size = New System.Drawing.Size(87, 384)
        Me.pnlTicket.TabIndex = 18
        '
        'txtAfficheur
        '
        Me.txtAfficheur.BackColor = System.Drawing.SystemColors.Window
        Me.txtAfficheur.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAfficheur.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAfficheur.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAfficheur.ForeColor = System.Drawing.Color.Gray
        Me.txtAfficheur.Location = New System.Drawing.Point(3, 321)
        Me.txtAfficheur.Name = "txtAfficheur"
        Me.txtAfficheur.ReadOnly = True
        Me.txtAfficheur.Size = New System.Drawing.Size(81, 60)
        Me.txtAfficheur.TabIndex = 17
        Me.txtAfficheur.Text = ""
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label13.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(81, 23)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Ticket"
        '
        'txtTicket
        '
        Me.txtTicket.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTicket.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTicket.Location = New System.Drawing.Point(3, 28)
        Me.txtTicket.Name = "txtTicket"
        Me.txtTicket.Size = New System.Drawing.Size(81, 256)
        Me.txtTicket.TabIndex = 16
        Me.txtTicket.Text = ""
        '
        'cmdImprimer
        '
        Me.cmdImprimer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.cmdImprimer.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimer.Location = New System.Drawing.Point(3, 290)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(81, 25)
        Me.cmdImprimer.TabIndex = 8
        Me.cmdImprimer.Text = "Imprimer"
        Me.cmdImprimer.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.txtDebug, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(299, 384)
        Me.TableLayoutPanel1.TabIndex = 15
        '
        'txtDebug
        '
        Me.txtDebug.BackColor = System.Drawing.SystemColors.Window
        Me.txtDebug.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDebug.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDebug.Location = New System.Drawing.Point(3, 28)
        Me.txtDebug.Name = "txtDebug"
        Me.txtDebug.ReadOnly = True
        Me.txtDebug.Size = New System.Drawing.Size(293, 353)
        Me.txtDebug.TabIndex = 15
        Me.txtDebug.Text = ""
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Location = New System.Drawing.Point(639, 560)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(202, 92)
        Me.Panel1.TabIndex = 15
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(2, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(198, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Touche ESC pour annuler une demande"
        '
        'chkClear
        '
        Me.chkClear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkClear.AutoSize = True
        Me.chkClear.Location = New System.Drawing.Point(244, 550)
        Me.chkClear.Name = "chkClear"
        Me.chkClear.Size = New System.Drawing.Size(155, 17)
        Me.chkClear.TabIndex = 11
        Me.chkClear.Text = "Effacer à chaque réception"
        Me.chkClear.UseVisualStyleBackColor = True
        '
        'chkCacherTicket
        '
        Me.chkCacherTicket.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkCacherTicket.AutoSize = True
        Me.chkCacherTicket.Location = New System.Drawing.Point(244, 571)
        Me.chkCacherTicket.Name = "chkCacherTicket"
        Me.chkCacherTicket.Size = New System.Drawing.Size(100, 17)
        Me.chkCacherTicket.TabIndex = 11
        Me.chkCacherTicket.Text = "Cacher le ticket"
        Me.chkCacherTicket.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(11, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(161, 14)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Rappel configuration EVROTEC"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(27, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Port imprimante :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(27, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Port CB :"
        '
        'lblCOMimprimante
        '
        Me.lblCOMimprimante.AutoSize = True
        Me.lblCOMimprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCOMimprimante.Location = New System.Drawing.Point(132, 20)
        Me.lblCOMimprimante.Name = "lblCOMimprimante"
        Me.lblCOMimprimante.Size = New System.Drawing.Size(41, 13)
        Me.lblCOMimprimante.TabIndex = 18
        Me.lblCOMimprimante.Text = "COM1"
        '
        'lblCOMCB
        '
        Me.lblCOMCB.AutoSize = True
        Me.lblCOMCB.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCOMCB.Location = New System.Drawing.Point(85, 37)
        Me.lblCOMCB.Name = "lblCOMCB"
        Me.lblCOMCB.Size = New System.Drawing.Size(41, 13)
        Me.lblCOMCB.TabIndex = 18
        Me.lblCOMCB.Text = "COM1"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblCOMCB)
        Me.Panel2.Controls.Add(Me.lblCOMimprimante)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(262, 39)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(289, 76)
        Me.Panel2.TabIndex = 19
        '
        'txtInfos
        '
        Me.txtInfos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtInfos.Location = New System.Drawing.Point(19, 40)
        Me.txtInfos.Name = "txtInfos"
        Me.txtInfos.ReadOnly = True
        Me.txtInfos.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.txtInfos.Size = New System.Drawing.Size(237, 118)
        Me.txtInfos.TabIndex = 22
        Me.txtInfos.Text = ""
        '
        'frmSimulateur
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(871, 667)
        Me.Controls.Add(Me.txtInfos)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkCacherTicket)
        Me.Controls.Add(Me.chkClear)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.pnlBoutons)
        Me.Controls.Add(Me.cmdEnregistrement)
        Me.KeyPreview = True
        Me.Name = "frmSimulateur"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Simulateur Sagem Monetel"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlBoutons.ResumeLayout(False)
        Me.pnlBoutons.PerformLayout()
        CType(Me.txtMontant, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.splitContainerGauche.Panel1.ResumeLayout(False)
        Me.splitContainerGauche.Panel2.ResumeLayout(False)
        Me.splitContainerGauche.ResumeLayout(False)
        Me.pnlEtat.ResumeLayout(False)
        Me.pnlEtat.PerformLayout()
        Me.pnlTicket.ResumeLayout(False)
        Me.pnlTicket.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdSolvabilite As System.Windows.Forms.Button
    Friend WithEvents cmdEtatTelecollecte As System.Windows.Forms.Button
    Friend WithEvents cmdSetDateTime As System.Windows.Forms.Button
    Friend WithEvents cmdConsulter As System.Windows.Forms.Button
    Friend WithEvents cmdReboot As System.Windows.Forms.Button
    Friend WithEvents pnlBoutons As System.Windows.Forms.Panel
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents cmdEtat As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtDebug As System.Windows.Forms.RichTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtMontant As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdAnnulerTransaction As System.Windows.Forms.Button
    Friend WithEvents cmdSimuleTransaction As System.Windows.Forms.Button
    Friend WithEvents cmdEnregistrement As System.Windows.Forms.Button
    Friend WithEvents cmdTelecollecte As System.Windows.Forms.Button
    Friend WithEvents splitContainerGauche As System.Windows.Forms.SplitContainer
    Friend WithEvents pnlEtat As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtEtatCAD30 As System.Windows.Forms.RichTextBox
    Friend WithEvents pnlTicket As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTicket As System.Windows.Forms.RichTextBox
    Friend WithEvents cmdImprimer As System.Windows.Forms.Button
    Friend WithEvents cmdAbandon As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents txtAfficheur As System.Windows.Forms.RichTextBox
    Friend WithEvents chkCycle As System.Windows.Forms.CheckBox
    Friend WithEvents chkClear As System.Windows.Forms.CheckBox
    Friend WithEvents chkCacherTicket As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblCOMimprimante As System.Windows.Forms.Label
    Friend WithEvents lblCOMCB As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdEtatTeleparametrage As System.Windows.Forms.Button
    Friend WithEvents cmdIncident As System.Windows.Forms.Button
    Friend WithEvents txtInfos As System.Windows.Forms.RichTextBox

End Class
