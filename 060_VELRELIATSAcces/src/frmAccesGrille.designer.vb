Partial Class frmAccesGrille
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccesGrille))
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.pnlGrille = New System.Windows.Forms.Panel
        Me.Grille = New VELRELIA.ControlsLook.TS_Grille
        Me.lblTitreGrilleDim = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleSam = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleVen = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleJeu = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleMer = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleMar = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrilleLun = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille0 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille10 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille12 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille14 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille16 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille18 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille20 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille22 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreGrille24 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitre = New System.Windows.Forms.Label
        Me.cmdReprise = New Infragistics.Win.Misc.UltraButton
        Me.cmdAucun = New Infragistics.Win.Misc.UltraButton
        Me.cmdTout = New Infragistics.Win.Misc.UltraButton
        Me.lblTitreLecteur = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.BoutonsGrille = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.pnlGrille.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlGrille
        '
        Me.pnlGrille.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlGrille.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGrille.Controls.Add(Me.Grille)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleDim)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleSam)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleVen)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleJeu)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleMer)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleMar)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrilleLun)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille0)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille2)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille4)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille6)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille8)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille10)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille12)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille14)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille16)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille18)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille20)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille22)
        Me.pnlGrille.Controls.Add(Me.lblTitreGrille24)
        Me.pnlGrille.Location = New System.Drawing.Point(5, 70)
        Me.pnlGrille.Name = "pnlGrille"
        Me.pnlGrille.Size = New System.Drawing.Size(792, 288)
        Me.pnlGrille.TabIndex = 6
        '
        'Grille
        '
        Me.Grille.AllowDrop = True
        Me.Grille.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.Grille.BackColor = System.Drawing.Color.Transparent
        Me.Grille.BeginTime = "00:00"
        Me.Grille.BoutonVisible = True
        Me.Grille.Location = New System.Drawing.Point(62, 24)
        Me.Grille.Name = "Grille"
        Me.Grille.NbJours = 7
        Me.Grille.NbMinuteSection = 15
        Me.Grille.NbSections = 96
        Me.Grille.Regroupements = 4
        Me.Grille.Size = New System.Drawing.Size(718, 248)
        Me.Grille.SpaceGroup = 2
        Me.Grille.SpaceJour = 9
        Me.Grille.TabIndex = 1
        Me.Grille.Valeur = New String() {"", "", "", "", "", "", ""}
        Me.Grille.ZoneValide = New String() {"", "", "", "", "", "", ""}
        '
        'lblTitreGrilleDim
        '
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleDim.Appearance = Appearance1
        Me.lblTitreGrilleDim.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleDim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleDim.Location = New System.Drawing.Point(8, 246)
        Me.lblTitreGrilleDim.Name = "lblTitreGrilleDim"
        Me.lblTitreGrilleDim.Size = New System.Drawing.Size(56, 18)
        Me.lblTitreGrilleDim.TabIndex = 0
        Me.lblTitreGrilleDim.Text = "Dimanche"
        '
        'lblTitreGrilleSam
        '
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleSam.Appearance = Appearance2
        Me.lblTitreGrilleSam.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleSam.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleSam.Location = New System.Drawing.Point(8, 210)
        Me.lblTitreGrilleSam.Name = "lblTitreGrilleSam"
        Me.lblTitreGrilleSam.Size = New System.Drawing.Size(44, 18)
        Me.lblTitreGrilleSam.TabIndex = 0
        Me.lblTitreGrilleSam.Text = "Samedi"
        '
        'lblTitreGrilleVen
        '
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleVen.Appearance = Appearance3
        Me.lblTitreGrilleVen.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleVen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleVen.Location = New System.Drawing.Point(8, 174)
        Me.lblTitreGrilleVen.Name = "lblTitreGrilleVen"
        Me.lblTitreGrilleVen.Size = New System.Drawing.Size(52, 18)
        Me.lblTitreGrilleVen.TabIndex = 0
        Me.lblTitreGrilleVen.Text = "Vendredi"
        '
        'lblTitreGrilleJeu
        '
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleJeu.Appearance = Appearance4
        Me.lblTitreGrilleJeu.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleJeu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleJeu.Location = New System.Drawing.Point(8, 138)
        Me.lblTitreGrilleJeu.Name = "lblTitreGrilleJeu"
        Me.lblTitreGrilleJeu.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleJeu.TabIndex = 0
        Me.lblTitreGrilleJeu.Text = "Jeudi"
        '
        'lblTitreGrilleMer
        '
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleMer.Appearance = Appearance5
        Me.lblTitreGrilleMer.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleMer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleMer.Location = New System.Drawing.Point(8, 102)
        Me.lblTitreGrilleMer.Name = "lblTitreGrilleMer"
        Me.lblTitreGrilleMer.Size = New System.Drawing.Size(49, 18)
        Me.lblTitreGrilleMer.TabIndex = 0
        Me.lblTitreGrilleMer.Text = "Mercredi"
        '
        'lblTitreGrilleMar
        '
        Appearance6.ForeColor = System.Drawing.Color.Black
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleMar.Appearance = Appearance6
        Me.lblTitreGrilleMar.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleMar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleMar.Location = New System.Drawing.Point(8, 66)
        Me.lblTitreGrilleMar.Name = "lblTitreGrilleMar"
        Me.lblTitreGrilleMar.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleMar.TabIndex = 0
        Me.lblTitreGrilleMar.Text = "Mardi"
        '
        'lblTitreGrilleLun
        '
        Appearance7.ForeColor = System.Drawing.Color.Black
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblTitreGrilleLun.Appearance = Appearance7
        Me.lblTitreGrilleLun.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGrilleLun.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrilleLun.Location = New System.Drawing.Point(8, 30)
        Me.lblTitreGrilleLun.Name = "lblTitreGrilleLun"
        Me.lblTitreGrilleLun.Size = New System.Drawing.Size(36, 18)
        Me.lblTitreGrilleLun.TabIndex = 0
        Me.lblTitreGrilleLun.Text = "Lundi"
        '
        'lblTitreGrille0
        '
        Appearance8.ForeColor = System.Drawing.Color.Blue
        Appearance8.TextHAlignAsString = "Center"
        Me.lblTitreGrille0.Appearance = Appearance8
        Me.lblTitreGrille0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille0.Location = New System.Drawing.Point(50, 1)
        Me.lblTitreGrille0.Name = "lblTitreGrille0"
        Me.lblTitreGrille0.Size = New System.Drawing.Size(27, 24)
        Me.lblTitreGrille0.TabIndex = 0
        Me.lblTitreGrille0.Text = "0h |"
        '
        'lblTitreGrille2
        '
        Appearance9.TextHAlignAsString = "Center"
        Me.lblTitreGrille2.Appearance = Appearance9
        Me.lblTitreGrille2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille2.Location = New System.Drawing.Point(111, 1)
        Me.lblTitreGrille2.Name = "lblTitreGrille2"
        Me.lblTitreGrille2.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille2.TabIndex = 0
        Me.lblTitreGrille2.Text = "2h |"
        '
        'lblTitreGrille4
        '
        Appearance10.TextHAlignAsString = "Center"
        Me.lblTitreGrille4.Appearance = Appearance10
        Me.lblTitreGrille4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille4.Location = New System.Drawing.Point(168, 1)
        Me.lblTitreGrille4.Name = "lblTitreGrille4"
        Me.lblTitreGrille4.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille4.TabIndex = 0
        Me.lblTitreGrille4.Text = "4h |"
        '
        'lblTitreGrille6
        '
        Appearance20.TextHAlignAsString = "Center"
        Me.lblTitreGrille6.Appearance = Appearance20
        Me.lblTitreGrille6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille6.Location = New System.Drawing.Point(226, 1)
        Me.lblTitreGrille6.Name = "lblTitreGrille6"
        Me.lblTitreGrille6.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille6.TabIndex = 0
        Me.lblTitreGrille6.Text = "6h |"
        '
        'lblTitreGrille8
        '
        Appearance11.TextHAlignAsString = "Center"
        Me.lblTitreGrille8.Appearance = Appearance11
        Me.lblTitreGrille8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille8.Location = New System.Drawing.Point(284, 1)
        Me.lblTitreGrille8.Name = "lblTitreGrille8"
        Me.lblTitreGrille8.Size = New System.Drawing.Size(18, 24)
        Me.lblTitreGrille8.TabIndex = 0
        Me.lblTitreGrille8.Text = "8h |"
        '
        'lblTitreGrille10
        '
        Appearance12.TextHAlignAsString = "Center"
        Me.lblTitreGrille10.Appearance = Appearance12
        Me.lblTitreGrille10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille10.Location = New System.Drawing.Point(337, 1)
        Me.lblTitreGrille10.Name = "lblTitreGrille10"
        Me.lblTitreGrille10.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille10.TabIndex = 0
        Me.lblTitreGrille10.Text = "10h |"
        '
        'lblTitreGrille12
        '
        Appearance13.ForeColor = System.Drawing.Color.Blue
        Appearance13.TextHAlignAsString = "Center"
        Me.lblTitreGrille12.Appearance = Appearance13
        Me.lblTitreGrille12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille12.Location = New System.Drawing.Point(395, 1)
        Me.lblTitreGrille12.Name = "lblTitreGrille12"
        Me.lblTitreGrille12.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille12.TabIndex = 0
        Me.lblTitreGrille12.Text = "12h |"
        '
        'lblTitreGrille14
        '
        Appearance14.TextHAlignAsString = "Center"
        Me.lblTitreGrille14.Appearance = Appearance14
        Me.lblTitreGrille14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille14.Location = New System.Drawing.Point(453, 1)
        Me.lblTitreGrille14.Name = "lblTitreGrille14"
        Me.lblTitreGrille14.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille14.TabIndex = 0
        Me.lblTitreGrille14.Text = "14h |"
        '
        'lblTitreGrille16
        '
        Appearance19.TextHAlignAsString = "Center"
        Me.lblTitreGrille16.Appearance = Appearance19
        Me.lblTitreGrille16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille16.Location = New System.Drawing.Point(510, 1)
        Me.lblTitreGrille16.Name = "lblTitreGrille16"
        Me.lblTitreGrille16.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille16.TabIndex = 0
        Me.lblTitreGrille16.Text = "16h |"
        '
        'lblTitreGrille18
        '
        Appearance15.TextHAlignAsString = "Center"
        Me.lblTitreGrille18.Appearance = Appearance15
        Me.lblTitreGrille18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille18.Location = New System.Drawing.Point(568, 1)
        Me.lblTitreGrille18.Name = "lblTitreGrille18"
        Me.lblTitreGrille18.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille18.TabIndex = 0
        Me.lblTitreGrille18.Text = "18h |"
        '
        'lblTitreGrille20
        '
        Appearance16.TextHAlignAsString = "Center"
        Me.lblTitreGrille20.Appearance = Appearance16
        Me.lblTitreGrille20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille20.Location = New System.Drawing.Point(626, 1)
        Me.lblTitreGrille20.Name = "lblTitreGrille20"
        Me.lblTitreGrille20.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille20.TabIndex = 0
        Me.lblTitreGrille20.Text = "20h |"
        '
        'lblTitreGrille22
        '
        Appearance17.TextHAlignAsString = "Center"
        Me.lblTitreGrille22.Appearance = Appearance17
        Me.lblTitreGrille22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille22.Location = New System.Drawing.Point(683, 1)
        Me.lblTitreGrille22.Name = "lblTitreGrille22"
        Me.lblTitreGrille22.Size = New System.Drawing.Size(26, 24)
        Me.lblTitreGrille22.TabIndex = 0
        Me.lblTitreGrille22.Text = "22h |"
        '
        'lblTitreGrille24
        '
        Appearance18.ForeColor = System.Drawing.Color.Blue
        Appearance18.TextHAlignAsString = "Center"
        Me.lblTitreGrille24.Appearance = Appearance18
        Me.lblTitreGrille24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGrille24.Location = New System.Drawing.Point(739, 0)
        Me.lblTitreGrille24.Name = "lblTitreGrille24"
        Me.lblTitreGrille24.Size = New System.Drawing.Size(27, 24)
        Me.lblTitreGrille24.TabIndex = 0
        Me.lblTitreGrille24.Text = "24h |"
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(7, 6)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(148, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Grille d'accès"
        '
        'cmdReprise
        '
        Appearance21.Image = CType(resources.GetObject("Appearance21.Image"), Object)
        Me.cmdReprise.Appearance = Appearance21
        Me.cmdReprise.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReprise.Location = New System.Drawing.Point(4, 38)
        Me.cmdReprise.Name = "cmdReprise"
        Me.cmdReprise.Size = New System.Drawing.Size(180, 28)
        Me.cmdReprise.TabIndex = 2
        Me.cmdReprise.Text = "Reprendre une grille existante"
        '
        'cmdAucun
        '
        Appearance22.Image = CType(resources.GetObject("Appearance22.Image"), Object)
        Me.cmdAucun.Appearance = Appearance22
        Me.cmdAucun.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAucun.Location = New System.Drawing.Point(191, 38)
        Me.cmdAucun.Name = "cmdAucun"
        Me.cmdAucun.Size = New System.Drawing.Size(65, 28)
        Me.cmdAucun.TabIndex = 3
        Me.cmdAucun.Text = "Aucun"
        '
        'cmdTout
        '
        Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        Me.cmdTout.Appearance = Appearance23
        Me.cmdTout.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTout.Location = New System.Drawing.Point(263, 38)
        Me.cmdTout.Name = "cmdTout"
        Me.cmdTout.Size = New System.Drawing.Size(65, 28)
        Me.cmdTout.TabIndex = 4
        Me.cmdTout.Text = "Tout"
        '
        'lblTitreLecteur
        '
        Me.lblTitreLecteur.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreLecteur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreLecteur.Location = New System.Drawing.Point(161, 6)
        Me.lblTitreLecteur.Name = "lblTitreLecteur"
        Me.lblTitreLecteur.Size = New System.Drawing.Size(556, 24)
        Me.lblTitreLecteur.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.IndianRed
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(803, 237)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(14, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.GreenYellow
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(803, 216)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(14, 18)
        Me.Label2.TabIndex = 8
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(803, 260)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(14, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(820, 239)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Non autorisé"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(821, 257)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 27)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Non autorisé et Non modifiable"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(820, 218)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Autorisé"
        '
        'BoutonsGrille
        '
        Me.BoutonsGrille.Ajout = False
        Me.BoutonsGrille.AjoutEnabled = True
        Me.BoutonsGrille.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BoutonsGrille.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsGrille.Cancel = False
        Me.BoutonsGrille.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsGrille.Location = New System.Drawing.Point(803, 62)
        Me.BoutonsGrille.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Correction
        Me.BoutonsGrille.Modification = True
        Me.BoutonsGrille.ModificationEnabled = True
        Me.BoutonsGrille.Name = "BoutonsGrille"
        Me.BoutonsGrille.Size = New System.Drawing.Size(78, 106)
        Me.BoutonsGrille.Suppression = False
        Me.BoutonsGrille.SuppressionEnabled = True
        Me.BoutonsGrille.TabIndex = 5
        Me.BoutonsGrille.TextAjouter = "Ajouter"
        Me.BoutonsGrille.TextAnnuler = "Annuler"
        Me.BoutonsGrille.TextModifier = "Modifier"
        Me.BoutonsGrille.TextSupprimer = "Supprimer"
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFermer.Location = New System.Drawing.Point(803, 6)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 1
        '
        'frmAccesGrille
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(890, 365)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.BoutonsGrille)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdReprise)
        Me.Controls.Add(Me.cmdAucun)
        Me.Controls.Add(Me.cmdTout)
        Me.Controls.Add(Me.lblTitreLecteur)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.pnlGrille)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAccesGrille"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Grille d'accès"
        Me.pnlGrille.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BoutonsGrille As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents lblTitreLecteur As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlGrille As System.Windows.Forms.Panel
    Friend WithEvents Grille As VELRELIA.ControlsLook.TS_Grille
    Friend WithEvents lblTitreGrilleDim As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleSam As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleVen As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleJeu As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleMer As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleMar As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleLun As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille0 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille20 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille22 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille24 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents cmdReprise As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdAucun As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdTout As Infragistics.Win.Misc.UltraButton
#End Region

End Class
