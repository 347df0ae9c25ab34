Imports VELRELIA.ControlsLook
Imports VELRELIA.DataClass
Imports VELRELIA.Ressources
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.Misc
Imports VELRELIA.Edition
Imports Infragistics.Win.UltraWinTabControl
Imports System.Windows.Forms
Imports System.Drawing
Partial Public Class frmAcces
	Inherits Forms.FormTS
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponentPart2()
		Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Permet le fonctionnement du contrôle annexe " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "même pendant les vancances.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		'
		'lblTitrePoussVen
		'
		Me.lblTitrePoussVen.Location = New System.Drawing.Point(8, 124)
		Me.lblTitrePoussVen.Name = "lblTitrePoussVen"
		Me.lblTitrePoussVen.Size = New System.Drawing.Size(52, 18)
		Me.lblTitrePoussVen.TabIndex = 0
		Me.lblTitrePoussVen.Text = "Vendredi"
		Appearance26.ForeColor = System.Drawing.Color.Black
		Appearance26.TextHAlignAsString = "Left"
		Appearance26.TextVAlignAsString = "Middle"
		Me.lblTitrePoussJeu.Appearance = Appearance26
		Me.lblTitrePoussJeu.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTitrePoussJeu.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitrePoussJeu.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePoussJeu.Location = New System.Drawing.Point(8, 99)
		Me.lblTitrePoussJeu.Name = "lblTitrePoussJeu"
		Me.lblTitrePoussJeu.Size = New System.Drawing.Size(36, 18)
		Me.lblTitrePoussJeu.TabIndex = 0
		Me.lblTitrePoussJeu.Text = "Jeudi"
		Appearance27.ForeColor = System.Drawing.Color.Black
		Appearance27.TextHAlignAsString = "Left"
		Appearance27.TextVAlignAsString = "Middle"
		Me.lblTitrePoussMer.Appearance = Appearance27
		Me.lblTitrePoussMer.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTitrePoussMer.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitrePoussMer.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePoussMer.Location = New System.Drawing.Point(8, 74)
		Me.lblTitrePoussMer.Name = "lblTitrePoussMer"
		Me.lblTitrePoussMer.Size = New System.Drawing.Size(49, 18)
		Me.lblTitrePoussMer.TabIndex = 0
		Me.lblTitrePoussMer.Text = "Mercredi"
		Appearance28.ForeColor = System.Drawing.Color.Black
		Appearance28.TextHAlignAsString = "Left"
		Appearance28.TextVAlignAsString = "Middle"
		Me.lblTitrePoussMar.Appearance = Appearance28
		Me.lblTitrePoussMar.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTitrePoussMar.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitrePoussMar.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePoussMar.Location = New System.Drawing.Point(8, 49)
		Me.lblTitrePoussMar.Name = "lblTitrePoussMar"
		Me.lblTitrePoussMar.Size = New System.Drawing.Size(36, 18)
		Me.lblTitrePoussMar.TabIndex = 0
		Me.lblTitrePoussMar.Text = "Mardi"
		Appearance29.ForeColor = System.Drawing.Color.Black
		Appearance29.TextHAlignAsString = "Left"
		Appearance29.TextVAlignAsString = "Middle"
		Me.lblTitrePoussLun.Appearance = Appearance29
		Me.lblTitrePoussLun.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTitrePoussLun.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitrePoussLun.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePoussLun.Location = New System.Drawing.Point(8, 24)
		Me.lblTitrePoussLun.Name = "lblTitrePoussLun"
		Me.lblTitrePoussLun.Size = New System.Drawing.Size(36, 18)
		Me.lblTitrePoussLun.TabIndex = 0
		Me.lblTitrePoussLun.Text = "Lundi"
		Appearance30.ForeColor = System.Drawing.Color.Blue
		Appearance30.TextHAlignAsString = "Center"
		Me.lblTitrePouss0.Appearance = Appearance30
		Me.lblTitrePouss0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblTitrePouss0.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePouss0.Location = New System.Drawing.Point(50, 1)
		Me.lblTitrePouss0.Name = "lblTitrePouss0"
		Me.lblTitrePouss0.Size = New System.Drawing.Size(27, 24)
		Me.lblTitrePouss0.TabIndex = 0
		Me.lblTitrePouss0.Text = "0h |"
		Appearance31.TextHAlignAsString = "Center"
		Me.lblTitrePouss2.Appearance = Appearance31
		Me.lblTitrePouss2.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitrePouss2.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePouss2.Location = New System.Drawing.Point(98, 1)
		Me.lblTitrePouss2.Name = "lblTitrePouss2"
		Me.lblTitrePouss2.Size = New System.Drawing.Size(18, 24)
		Me.lblTitrePouss2.TabIndex = 0
		Me.lblTitrePouss2.Text = "2h |"
		Appearance32.TextHAlignAsString = "Center"
		Me.lblTitrePouss4.Appearance = Appearance32
		Me.lblTitrePouss4.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitrePouss4.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePouss4.Location = New System.Drawing.Point(142, 1)
		Me.lblTitrePouss4.Name = "lblTitrePouss4"
		Me.lblTitrePouss4.Size = New System.Drawing.Size(18, 24)
		Me.lblTitrePouss4.TabIndex = 0
		Me.lblTitrePouss4.Text = "4h |"
		Appearance33.TextHAlignAsString = "Center"
		Me.lblTitrePouss6.Appearance = Appearance33
		Me.lblTitrePouss6.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitrePouss6.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePouss6.Location = New System.Drawing.Point(186, 1)
		Me.lblTitrePouss6.Name = "lblTitrePouss6"
		Me.lblTitrePouss6.Size = New System.Drawing.Size(18, 24)
		Me.lblTitrePouss6.TabIndex = 0
		Me.lblTitrePouss6.Text = "6h |"
		Appearance34.TextHAlignAsString = "Center"
		Me.lblTitrePouss8.Appearance = Appearance34
		Me.lblTitrePouss8.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitrePouss8.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePouss8.Location = New System.Drawing.Point(231, 1)
		Me.lblTitrePouss8.Name = "lblTitrePouss8"
		Me.lblTitrePouss8.Size = New System.Drawing.Size(18, 24)
		Me.lblTitrePouss8.TabIndex = 0
		Me.lblTitrePouss8.Text = "8h |"
		Appearance35.TextHAlignAsString = "Center"
		Me.lblTitrePouss10.Appearance = Appearance35
		Me.lblTitrePouss10.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitrePouss10.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePouss10.Location = New System.Drawing.Point(271, 1)
		Me.lblTitrePouss10.Name = "lblTitrePouss10"
		Me.lblTitrePouss10.Size = New System.Drawing.Size(26, 24)
		Me.lblTitrePouss10.TabIndex = 0
		Me.lblTitrePouss10.Text = "10h |"
		Appearance36.ForeColor = System.Drawing.Color.Blue
		Appearance36.TextHAlignAsString = "Center"
		Me.lblTitrePouss12.Appearance = Appearance36
		Me.lblTitrePouss12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblTitrePouss12.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePouss12.Location = New System.Drawing.Point(316, 1)
		Me.lblTitrePouss12.Name = "lblTitrePouss12"
		Me.lblTitrePouss12.Size = New System.Drawing.Size(26, 24)
		Me.lblTitrePouss12.TabIndex = 0
		Me.lblTitrePouss12.Text = "12h |"
		Appearance37.TextHAlignAsString = "Center"
		Me.lblTitrePouss14.Appearance = Appearance37
		Me.lblTitrePouss14.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitrePouss14.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePouss14.Location = New System.Drawing.Point(359, 1)
		Me.lblTitrePouss14.Name = "lblTitrePouss14"
		Me.lblTitrePouss14.Size = New System.Drawing.Size(26, 24)
		Me.lblTitrePouss14.TabIndex = 0
		Me.lblTitrePouss14.Text = "14h |"
		Appearance38.TextHAlignAsString = "Center"
		Me.lblTitrePouss16.Appearance = Appearance38
		Me.lblTitrePouss16.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitrePouss16.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePouss16.Location = New System.Drawing.Point(403, 1)
		Me.lblTitrePouss16.Name = "lblTitrePouss16"
		Me.lblTitrePouss16.Size = New System.Drawing.Size(26, 24)
		Me.lblTitrePouss16.TabIndex = 0
		Me.lblTitrePouss16.Text = "16h |"
		Appearance39.TextHAlignAsString = "Center"
		Me.lblTitrePouss18.Appearance = Appearance39
		Me.lblTitrePouss18.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitrePouss18.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePouss18.Location = New System.Drawing.Point(447, 1)
		Me.lblTitrePouss18.Name = "lblTitrePouss18"
		Me.lblTitrePouss18.Size = New System.Drawing.Size(26, 24)
		Me.lblTitrePouss18.TabIndex = 0
		Me.lblTitrePouss18.Text = "18h |"
		Appearance40.TextHAlignAsString = "Center"
		Me.lblTitrePouss20.Appearance = Appearance40
		Me.lblTitrePouss20.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitrePouss20.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePouss20.Location = New System.Drawing.Point(492, 1)
		Me.lblTitrePouss20.Name = "lblTitrePouss20"
		Me.lblTitrePouss20.Size = New System.Drawing.Size(26, 24)
		Me.lblTitrePouss20.TabIndex = 0
		Me.lblTitrePouss20.Text = "20h |"
		Appearance41.TextHAlignAsString = "Center"
		Me.lblTitrePouss22.Appearance = Appearance41
		Me.lblTitrePouss22.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitrePouss22.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePouss22.Location = New System.Drawing.Point(536, 1)
		Me.lblTitrePouss22.Name = "lblTitrePouss22"
		Me.lblTitrePouss22.Size = New System.Drawing.Size(26, 24)
		Me.lblTitrePouss22.TabIndex = 0
		Me.lblTitrePouss22.Text = "22h |"
		Appearance42.ForeColor = System.Drawing.Color.Blue
		Appearance42.TextHAlignAsString = "Center"
		Me.lblTitrePouss24.Appearance = Appearance42
		Me.lblTitrePouss24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblTitrePouss24.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitrePouss24.Location = New System.Drawing.Point(577, 1)
		Me.lblTitrePouss24.Name = "lblTitrePouss24"
		Me.lblTitrePouss24.Size = New System.Drawing.Size(27, 24)
		Me.lblTitrePouss24.TabIndex = 0
		Me.lblTitrePouss24.Text = "24h |"
		Appearance49.ForeColor = System.Drawing.Color.Black
		Appearance49.ForeColorDisabled = System.Drawing.Color.Black
		Appearance49.TextHAlignAsString = "Left"
		Appearance49.TextVAlignAsString = "Middle"
		Me.lblPouss1.Appearance = Appearance49
		Me.lblPouss1.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblPouss1.Font = New System.Drawing.Font("Verdana", 8.25!)
		Me.lblPouss1.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblPouss1.Location = New System.Drawing.Point(9, 6)
		Me.lblPouss1.Name = "lblPouss1"
		Me.lblPouss1.Size = New System.Drawing.Size(396, 32)
		Me.lblPouss1.TabIndex = 0
		Me.lblPouss1.Text = "Grille de fonctionnement du bouton poussoir associé au lecteur." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "En période inac" & _
			"tive, le bouton poussoir est ignoré."
		'
		'tabPageTimer
		'
		Me.tabPageTimer.Controls.Add(Me.chkLecteur_Timer_Vacances)
		Me.tabPageTimer.Controls.Add(Me.pnlTimer)
		Me.tabPageTimer.Controls.Add(Me.lblTimer)
		Me.tabPageTimer.Location = New System.Drawing.Point(-10000, -10000)
		Me.tabPageTimer.Name = "tabPageTimer"
		Me.tabPageTimer.Size = New System.Drawing.Size(636, 296)
		'
		'chkLecteur_Timer_Vacances
		'
		Appearance52.FontData.BoldAsString = "True"
		Appearance52.FontData.Name = "Tahoma"
		Appearance52.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Appearance52.ForeColorDisabled = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.chkLecteur_Timer_Vacances.Appearance = Appearance52
		Me.chkLecteur_Timer_Vacances.Location = New System.Drawing.Point(427, 6)
		Me.chkLecteur_Timer_Vacances.Name = "chkLecteur_Timer_Vacances"
		Me.chkLecteur_Timer_Vacances.Size = New System.Drawing.Size(206, 21)
		Me.chkLecteur_Timer_Vacances.TabIndex = 132
		Me.chkLecteur_Timer_Vacances.Text = "Ignorer les vacances scolaires"
		UltraToolTipInfo1.ToolTipText = "Permet le fonctionnement du contrôle annexe " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "même pendant les vancances." _
			& ""
		Me.ToolTip.SetUltraToolTip(Me.chkLecteur_Timer_Vacances, UltraToolTipInfo1)
		'
		'pnlTimer
		'
		Me.pnlTimer.BackColor = System.Drawing.Color.Transparent
		Me.pnlTimer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pnlTimer.Controls.Add(Me.Timer)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimerDim)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimerSam)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimerVen)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimerJeu)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimerMer)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimerMar)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimerLun)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimer0)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimer2)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimer4)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimer6)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimer8)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimer10)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimer12)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimer14)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimer16)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimer18)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimer20)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimer22)
		Me.pnlTimer.Controls.Add(Me.lblTitreTimer24)
		Me.pnlTimer.Location = New System.Drawing.Point(5, 82)
		Me.pnlTimer.Name = "pnlTimer"
		Me.pnlTimer.Size = New System.Drawing.Size(628, 210)
		Me.pnlTimer.TabIndex = 5
		'
		'Timer
		'
		Me.Timer.AllowDrop = True
		Me.Timer.AutoValidate = System.Windows.Forms.AutoValidate.Disable
		Me.Timer.BackColor = System.Drawing.Color.Transparent
		Me.Timer.BeginTime = "00:00"
		Me.Timer.BoutonVisible = True
		Me.Timer.Location = New System.Drawing.Point(62, 24)
		Me.Timer.Name = "Timer"
		Me.Timer.NbJours = 7
		Me.Timer.NbMinuteSection = 15
		Me.Timer.NbSections = 96
		Me.Timer.Regroupements = 4
		Me.Timer.Size = New System.Drawing.Size(557, 174)
		Me.Timer.SpaceGroup = 2
		Me.Timer.SpaceJour = 2
		Me.Timer.TabIndex = 1
		Me.Timer.Valeur = New String(6) {"", "", "", "", "", "", ""}
		Me.Timer.ZoneValide = New String(6) {"", "", "", "", "", "", ""}
		'
		'lblTitreTimerDim
		'
		Appearance43.ForeColor = System.Drawing.Color.Black
		Appearance43.TextHAlignAsString = "Left"
		Appearance43.TextVAlignAsString = "Middle"
		Me.lblTitreTimerDim.Appearance = Appearance43
		Me.lblTitreTimerDim.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTitreTimerDim.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimerDim.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimerDim.Location = New System.Drawing.Point(8, 174)
		Me.lblTitreTimerDim.Name = "lblTitreTimerDim"
		Me.lblTitreTimerDim.Size = New System.Drawing.Size(56, 18)
		Me.lblTitreTimerDim.TabIndex = 0
		Me.lblTitreTimerDim.Text = "Dimanche"
		Appearance44.ForeColor = System.Drawing.Color.Black
		Appearance44.TextHAlignAsString = "Left"
		Appearance44.TextVAlignAsString = "Middle"
		Me.lblTitreTimerSam.Appearance = Appearance44
		Me.lblTitreTimerSam.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTitreTimerSam.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimerSam.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimerSam.Location = New System.Drawing.Point(8, 149)
		Me.lblTitreTimerSam.Name = "lblTitreTimerSam"
		Me.lblTitreTimerSam.Size = New System.Drawing.Size(44, 18)
		Me.lblTitreTimerSam.TabIndex = 0
		Me.lblTitreTimerSam.Text = "Samedi"
		Appearance45.ForeColor = System.Drawing.Color.Black
		Appearance45.TextHAlignAsString = "Left"
		Appearance45.TextVAlignAsString = "Middle"
		Me.lblTitreTimerVen.Appearance = Appearance45
		Me.lblTitreTimerVen.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTitreTimerVen.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimerVen.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimerVen.Location = New System.Drawing.Point(8, 124)
		Me.lblTitreTimerVen.Name = "lblTitreTimerVen"
		Me.lblTitreTimerVen.Size = New System.Drawing.Size(52, 18)
		Me.lblTitreTimerVen.TabIndex = 0
		Me.lblTitreTimerVen.Text = "Vendredi"
		Appearance46.ForeColor = System.Drawing.Color.Black
		Appearance46.TextHAlignAsString = "Left"
		Appearance46.TextVAlignAsString = "Middle"
		Me.lblTitreTimerJeu.Appearance = Appearance46
		Me.lblTitreTimerJeu.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTitreTimerJeu.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimerJeu.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimerJeu.Location = New System.Drawing.Point(8, 99)
		Me.lblTitreTimerJeu.Name = "lblTitreTimerJeu"
		Me.lblTitreTimerJeu.Size = New System.Drawing.Size(36, 18)
		Me.lblTitreTimerJeu.TabIndex = 0
		Me.lblTitreTimerJeu.Text = "Jeudi"
		Appearance47.ForeColor = System.Drawing.Color.Black
		Appearance47.TextHAlignAsString = "Left"
		Appearance47.TextVAlignAsString = "Middle"
		Me.lblTitreTimerMer.Appearance = Appearance47
		Me.lblTitreTimerMer.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTitreTimerMer.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimerMer.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimerMer.Location = New System.Drawing.Point(8, 74)
		Me.lblTitreTimerMer.Name = "lblTitreTimerMer"
		Me.lblTitreTimerMer.Size = New System.Drawing.Size(49, 18)
		Me.lblTitreTimerMer.TabIndex = 0
		Me.lblTitreTimerMer.Text = "Mercredi"
		Appearance48.ForeColor = System.Drawing.Color.Black
		Appearance48.TextHAlignAsString = "Left"
		Appearance48.TextVAlignAsString = "Middle"
		Me.lblTitreTimerMar.Appearance = Appearance48
		Me.lblTitreTimerMar.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTitreTimerMar.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimerMar.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimerMar.Location = New System.Drawing.Point(8, 49)
		Me.lblTitreTimerMar.Name = "lblTitreTimerMar"
		Me.lblTitreTimerMar.Size = New System.Drawing.Size(36, 18)
		Me.lblTitreTimerMar.TabIndex = 0
		Me.lblTitreTimerMar.Text = "Mardi"
		Appearance50.ForeColor = System.Drawing.Color.Black
		Appearance50.TextHAlignAsString = "Left"
		Appearance50.TextVAlignAsString = "Middle"
		Me.lblTitreTimerLun.Appearance = Appearance50
		Me.lblTitreTimerLun.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTitreTimerLun.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimerLun.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimerLun.Location = New System.Drawing.Point(8, 24)
		Me.lblTitreTimerLun.Name = "lblTitreTimerLun"
		Me.lblTitreTimerLun.Size = New System.Drawing.Size(36, 18)
		Me.lblTitreTimerLun.TabIndex = 0
		Me.lblTitreTimerLun.Text = "Lundi"
		Appearance1.ForeColor = System.Drawing.Color.Blue
		Appearance1.TextHAlignAsString = "Center"
		Me.lblTitreTimer0.Appearance = Appearance1
		Me.lblTitreTimer0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblTitreTimer0.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimer0.Location = New System.Drawing.Point(50, 1)
		Me.lblTitreTimer0.Name = "lblTitreTimer0"
		Me.lblTitreTimer0.Size = New System.Drawing.Size(27, 24)
		Me.lblTitreTimer0.TabIndex = 0
		Me.lblTitreTimer0.Text = "0h |"
		Appearance2.TextHAlignAsString = "Center"
		Me.lblTitreTimer2.Appearance = Appearance2
		Me.lblTitreTimer2.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimer2.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimer2.Location = New System.Drawing.Point(98, 1)
		Me.lblTitreTimer2.Name = "lblTitreTimer2"
		Me.lblTitreTimer2.Size = New System.Drawing.Size(18, 24)
		Me.lblTitreTimer2.TabIndex = 0
		Me.lblTitreTimer2.Text = "2h |"
		Appearance3.TextHAlignAsString = "Center"
		Me.lblTitreTimer4.Appearance = Appearance3
		Me.lblTitreTimer4.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimer4.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimer4.Location = New System.Drawing.Point(142, 1)
		Me.lblTitreTimer4.Name = "lblTitreTimer4"
		Me.lblTitreTimer4.Size = New System.Drawing.Size(18, 24)
		Me.lblTitreTimer4.TabIndex = 0
		Me.lblTitreTimer4.Text = "4h |"
		Appearance4.TextHAlignAsString = "Center"
		Me.lblTitreTimer6.Appearance = Appearance4
		Me.lblTitreTimer6.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimer6.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimer6.Location = New System.Drawing.Point(186, 1)
		Me.lblTitreTimer6.Name = "lblTitreTimer6"
		Me.lblTitreTimer6.Size = New System.Drawing.Size(18, 24)
		Me.lblTitreTimer6.TabIndex = 0
		Me.lblTitreTimer6.Text = "6h |"
		Appearance5.TextHAlignAsString = "Center"
		Me.lblTitreTimer8.Appearance = Appearance5
		Me.lblTitreTimer8.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimer8.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimer8.Location = New System.Drawing.Point(231, 1)
		Me.lblTitreTimer8.Name = "lblTitreTimer8"
		Me.lblTitreTimer8.Size = New System.Drawing.Size(18, 24)
		Me.lblTitreTimer8.TabIndex = 0
		Me.lblTitreTimer8.Text = "8h |"
		Appearance6.TextHAlignAsString = "Center"
		Me.lblTitreTimer10.Appearance = Appearance6
		Me.lblTitreTimer10.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimer10.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimer10.Location = New System.Drawing.Point(271, 1)
		Me.lblTitreTimer10.Name = "lblTitreTimer10"
		Me.lblTitreTimer10.Size = New System.Drawing.Size(26, 24)
		Me.lblTitreTimer10.TabIndex = 0
		Me.lblTitreTimer10.Text = "10h |"
		Appearance7.ForeColor = System.Drawing.Color.Blue
		Appearance7.TextHAlignAsString = "Center"
		Me.lblTitreTimer12.Appearance = Appearance7
		Me.lblTitreTimer12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblTitreTimer12.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimer12.Location = New System.Drawing.Point(316, 1)
		Me.lblTitreTimer12.Name = "lblTitreTimer12"
		Me.lblTitreTimer12.Size = New System.Drawing.Size(26, 24)
		Me.lblTitreTimer12.TabIndex = 0
		Me.lblTitreTimer12.Text = "12h |"
		Appearance8.TextHAlignAsString = "Center"
		Me.lblTitreTimer14.Appearance = Appearance8
		Me.lblTitreTimer14.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimer14.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimer14.Location = New System.Drawing.Point(359, 1)
		Me.lblTitreTimer14.Name = "lblTitreTimer14"
		Me.lblTitreTimer14.Size = New System.Drawing.Size(26, 24)
		Me.lblTitreTimer14.TabIndex = 0
		Me.lblTitreTimer14.Text = "14h |"
		Appearance9.TextHAlignAsString = "Center"
		Me.lblTitreTimer16.Appearance = Appearance9
		Me.lblTitreTimer16.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimer16.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimer16.Location = New System.Drawing.Point(403, 1)
		Me.lblTitreTimer16.Name = "lblTitreTimer16"
		Me.lblTitreTimer16.Size = New System.Drawing.Size(26, 24)
		Me.lblTitreTimer16.TabIndex = 0
		Me.lblTitreTimer16.Text = "16h |"
		Appearance10.TextHAlignAsString = "Center"
		Me.lblTitreTimer18.Appearance = Appearance10
		Me.lblTitreTimer18.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimer18.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimer18.Location = New System.Drawing.Point(447, 1)
		Me.lblTitreTimer18.Name = "lblTitreTimer18"
		Me.lblTitreTimer18.Size = New System.Drawing.Size(26, 24)
		Me.lblTitreTimer18.TabIndex = 0
		Me.lblTitreTimer18.Text = "18h |"
		Appearance11.TextHAlignAsString = "Center"
		Me.lblTitreTimer20.Appearance = Appearance11
		Me.lblTitreTimer20.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimer20.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimer20.Location = New System.Drawing.Point(492, 1)
		Me.lblTitreTimer20.Name = "lblTitreTimer20"
		Me.lblTitreTimer20.Size = New System.Drawing.Size(26, 24)
		Me.lblTitreTimer20.TabIndex = 0
		Me.lblTitreTimer20.Text = "20h |"
		Appearance12.TextHAlignAsString = "Center"
		Me.lblTitreTimer22.Appearance = Appearance12
		Me.lblTitreTimer22.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.lblTitreTimer22.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimer22.Location = New System.Drawing.Point(536, 1)
		Me.lblTitreTimer22.Name = "lblTitreTimer22"
		Me.lblTitreTimer22.Size = New System.Drawing.Size(26, 24)
		Me.lblTitreTimer22.TabIndex = 0
		Me.lblTitreTimer22.Text = "22h |"
		Appearance13.ForeColor = System.Drawing.Color.Blue
		Appearance13.TextHAlignAsString = "Center"
		Me.lblTitreTimer24.Appearance = Appearance13
		Me.lblTitreTimer24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblTitreTimer24.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTitreTimer24.Location = New System.Drawing.Point(577, 1)
		Me.lblTitreTimer24.Name = "lblTitreTimer24"
		Me.lblTitreTimer24.Size = New System.Drawing.Size(27, 24)
		Me.lblTitreTimer24.TabIndex = 0
		Me.lblTitreTimer24.Text = "24h |"
		Appearance51.ForeColor = System.Drawing.Color.Black
		Appearance51.ForeColorDisabled = System.Drawing.Color.Black
		Appearance51.TextHAlignAsString = "Left"
		Appearance51.TextVAlignAsString = "Middle"
		Me.lblTimer.Appearance = Appearance51
		Me.lblTimer.BackColorInternal = System.Drawing.Color.Transparent
		Me.lblTimer.Font = New System.Drawing.Font("Verdana", 8.25!)
		Me.lblTimer.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.lblTimer.Location = New System.Drawing.Point(9, -1)
		Me.lblTimer.Name = "lblTimer"
		Me.lblTimer.Size = New System.Drawing.Size(412, 45)
		Me.lblTimer.TabIndex = 0
		Me.lblTimer.Text = "Grille de fonctionnement de la commande annexe associée au lecteur." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "En période i" & _
			"nactive, la commande est ignorée."
		'
		'tabPageHistorique
		'
		Me.tabPageHistorique.Controls.Add(Me.cmdAccesMultiple)
		Me.tabPageHistorique.Controls.Add(Me.BoutonsHistoSupprimer)
		Me.tabPageHistorique.Controls.Add(Me.cboHistoEtab)
		Me.tabPageHistorique.Controls.Add(Me.cmdHistoAppliquer)
		Me.tabPageHistorique.Controls.Add(Me.grpPeriode)
		Me.tabPageHistorique.Controls.Add(Me.grdHistoAcces)
		Me.tabPageHistorique.Controls.Add(Me.UltraLabel13)
		Me.tabPageHistorique.Font = New System.Drawing.Font("Verdana", 8.25!)
		Me.tabPageHistorique.Location = New System.Drawing.Point(-10000, -10000)
		Me.tabPageHistorique.Name = "tabPageHistorique"
		Me.tabPageHistorique.Size = New System.Drawing.Size(988, 543)
		'
		'cmdAccesMultiple
		'
		Me.cmdAccesMultiple.BackColor = System.Drawing.Color.Transparent
		Me.cmdAccesMultiple.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAccesMultiple.Location = New System.Drawing.Point(625, 95)
		Me.cmdAccesMultiple.Name = "cmdAccesMultiple"
		Me.cmdAccesMultiple.SetText = "Ajouter Passages collectifs"
		Me.cmdAccesMultiple.Size = New System.Drawing.Size(187, 37)
		Me.cmdAccesMultiple.TabIndex = 5
		'
		'BoutonsHistoSupprimer
		'
		Me.BoutonsHistoSupprimer.Ajout = False
		Me.BoutonsHistoSupprimer.AjoutEnabled = True
		Me.BoutonsHistoSupprimer.BackColor = System.Drawing.Color.Transparent
		Me.BoutonsHistoSupprimer.Cancel = False
		Me.BoutonsHistoSupprimer.Font = New System.Drawing.Font("Verdana", 8.25!)
		Me.BoutonsHistoSupprimer.Location = New System.Drawing.Point(823, 128)
		Me.BoutonsHistoSupprimer.ModeEdit = VELRELIA.ControlsLook.ModeEdit.ReadOnly
		Me.BoutonsHistoSupprimer.Modification = False
		Me.BoutonsHistoSupprimer.ModificationEnabled = True
		Me.BoutonsHistoSupprimer.Name = "BoutonsHistoSupprimer"
		Me.BoutonsHistoSupprimer.Size = New System.Drawing.Size(81, 44)
		Me.BoutonsHistoSupprimer.Suppression = True
		Me.BoutonsHistoSupprimer.SuppressionEnabled = True
		Me.BoutonsHistoSupprimer.TabIndex = 6
		Me.BoutonsHistoSupprimer.TextAjouter = "Ajouter"
		Me.BoutonsHistoSupprimer.TextAnnuler = "Annuler"
		Me.BoutonsHistoSupprimer.TextModifier = "Modifier"
		Me.BoutonsHistoSupprimer.TextSupprimer = "Supprimer"
		'
		'cboHistoEtab
		'
		Me.cboHistoEtab.ActiveRow = Nothing
		Me.cboHistoEtab.BackColor = System.Drawing.Color.Transparent
		Me.cboHistoEtab.ConfigCommune = False
		Me.cboHistoEtab.ForeColor = System.Drawing.Color.Navy
		Me.cboHistoEtab.Location = New System.Drawing.Point(229, 10)
		Me.cboHistoEtab.Name = "cboHistoEtab"
		Me.cboHistoEtab.SelectedRow = Nothing
		Me.cboHistoEtab.Size = New System.Drawing.Size(291, 23)
		Me.cboHistoEtab.TabIndex = 1
		Me.cboHistoEtab.ToujoursVisible = False
		Me.cboHistoEtab.Value = Nothing
		'
		'cmdHistoAppliquer
		'
		Me.cmdHistoAppliquer.BackColor = System.Drawing.Color.Transparent
		Me.cmdHistoAppliquer.Location = New System.Drawing.Point(11, 128)
		Me.cmdHistoAppliquer.Name = "cmdHistoAppliquer"
		Me.cmdHistoAppliquer.SetText = "Visualiser"
		Me.cmdHistoAppliquer.Size = New System.Drawing.Size(78, 33)
		Me.cmdHistoAppliquer.TabIndex = 4
		'
		'grpPeriode
		'
		Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
		Me.grpPeriode.Controls.Add(Me.dtHisto)
		Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
		Me.grpPeriode.Location = New System.Drawing.Point(12, 51)
		Me.grpPeriode.Name = "grpPeriode"
		Me.grpPeriode.Size = New System.Drawing.Size(442, 71)
		Me.grpPeriode.TabIndex = 1
		Me.grpPeriode.TabStop = False
		Me.grpPeriode.Text = "Période"
		'
		'dtHisto
		'
		Me.dtHisto.BackColor = System.Drawing.Color.Transparent
		Me.dtHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
		Me.dtHisto.HeureVisible = False
		Me.dtHisto.Location = New System.Drawing.Point(23, 27)
		Me.dtHisto.MonthPeriode = False
		Me.dtHisto.Name = "dtHisto"
		Me.dtHisto.Size = New System.Drawing.Size(399, 37)
		Me.dtHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizontal
		Me.dtHisto.TabIndex = 1
	End Sub
End Class
