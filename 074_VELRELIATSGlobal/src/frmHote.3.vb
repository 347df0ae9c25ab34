#Region " Imports "

Imports System.Data.SqlClient
Imports VELRELIA.Data

Imports VELRELIA.Global

Imports VELRELIA.DataClass.clsPersonne

Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook

Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Environnement.Environnement

Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinSchedule

Imports Iocomp.Instrumentation.Professional
Imports Iocomp.Instrumentation.Professional.ClockAnalog
Imports VELRELIA.Forms

#End Region

Partial Public Class frmHote
    Inherits FormTS


#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1003 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Permet de modifier les informations du foyer fiscal", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Solde reporté en nombre de repas pour information.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1004 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1001 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1002 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Solde reporté en nombre de repas pour information.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Double-click pour afficher les détails du compte", Infragistics.Win.ToolTipImage.[Default], "Solde du compte Self", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Double-click pour afficher les détails de l'opposition", Infragistics.Win.ToolTipImage.Info, "Cette personne possède une opposition", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("La carte est périmée", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Vous ne pouvez faire aucune modification." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Double-click pour la débloquer.", Infragistics.Win.ToolTipImage.[Default], "Cette fiche est bloquée", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHote))
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Filtre permettant d'afficher qu'une partie des Personnes.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Permet d'ajouter cette Personne dans le panier de sélection." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pour gérer cette liste : Menu Fichier / Panie" & _
        "r.", Infragistics.Win.ToolTipImage.[Default], "Panier de sélection", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        '
        'xgrpControlBarre
        '
        Appearance50.BorderColor = System.Drawing.Color.Silver
        Appearance50.ForeColor = System.Drawing.Color.DimGray
        Appearance50.ForeColorDisabled = System.Drawing.Color.DimGray
        Me.xgrpControlBarre.Appearance = Appearance50
        Appearance60.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance60.ForeColor = System.Drawing.Color.DimGray
        Appearance60.ForeColorDisabled = System.Drawing.Color.DimGray
        Appearance60.TextHAlignAsString = "Right"
        Appearance60.TextVAlignAsString = "Middle"
        Me.xgrpControlBarre.ContentAreaAppearance = Appearance60
        Me.xgrpControlBarre.Controls.Add(Me.UltraExpandableGroupBoxPanel2)
        Me.xgrpControlBarre.ExpandedSize = New System.Drawing.Size(134, 489)
        Appearance1003.BackColor = System.Drawing.Color.BlanchedAlmond
        Appearance1003.BackColor2 = System.Drawing.Color.LightSalmon
        Me.xgrpControlBarre.HeaderAppearance = Appearance1003
        Me.xgrpControlBarre.HeaderPosition = CType(1, Infragistics.Win.Misc.GroupBoxHeaderPosition)
        Me.xgrpControlBarre.Location = New System.Drawing.Point(575, 65)
        Me.xgrpControlBarre.Name = "xgrpControlBarre"
        Me.xgrpControlBarre.Size = New System.Drawing.Size(134, 489)
        Me.xgrpControlBarre.TabIndex = 2
        Me.xgrpControlBarre.Text = "infos"
        Me.xgrpControlBarre.ViewStyle = CType(4, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'UltraExpandableGroupBoxPanel2
        '
        Me.UltraExpandableGroupBoxPanel2.Controls.Add(Me.ClockAnalog)
        Me.UltraExpandableGroupBoxPanel2.Controls.Add(Me.xgrpSoldeRepas)
        Me.UltraExpandableGroupBoxPanel2.Controls.Add(Me.pnlPhoto)
        Me.UltraExpandableGroupBoxPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel2.Location = New System.Drawing.Point(2, 20)
        Me.UltraExpandableGroupBoxPanel2.Name = "UltraExpandableGroupBoxPanel2"
        Me.UltraExpandableGroupBoxPanel2.Size = New System.Drawing.Size(130, 467)
        Me.UltraExpandableGroupBoxPanel2.TabIndex = 0
        '
        'ClockAnalog
        '
        Me.ClockAnalog.LoadingBegin()
        Me.ClockAnalog.BackColor = System.Drawing.Color.Transparent
        Me.ClockAnalog.BezelColor = System.Drawing.Color.Wheat
        Me.ClockAnalog.BezelInnerThickness = 3
        Me.ClockAnalog.BezelOuterThickness = 4
        Me.ClockAnalog.Color = System.Drawing.Color.Transparent
        Me.ClockAnalog.ContextMenuStrip = Me.ContextMenuPendule
        Me.ClockAnalog.FaceColor = System.Drawing.Color.LightCyan
        Me.ClockAnalog.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClockAnalog.HourHandColor = System.Drawing.Color.Yellow
        Me.ClockAnalog.HourHandSize = 5
        Me.ClockAnalog.Location = New System.Drawing.Point(12, 350)
        Me.ClockAnalog.MinuteHandColor = System.Drawing.Color.Yellow
        Me.ClockAnalog.MinuteHandSize = 5
        Me.ClockAnalog.Name = "ClockAnalog"
        Me.ClockAnalog.SecondHandColor = System.Drawing.Color.White
        Me.ClockAnalog.Size = New System.Drawing.Size(107, 107)
        Me.ClockAnalog.Value.AsDateTime = New Date(2016, 11, 10, 14, 7, 38, 365)
        Me.ClockAnalog.Value.EventsEnabled = False
        Me.ClockAnalog.Visible = False
        Me.ClockAnalog.LoadingEnd()
        '
        'ContextMenuPendule
        '
        Me.ContextMenuPendule.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPenduleSynchroniser, Me.mnuPenduleCacher})
        Me.ContextMenuPendule.Name = "ContextMenuPendule"
        Me.ContextMenuPendule.ShowImageMargin = False
        Me.ContextMenuPendule.Size = New System.Drawing.Size(189, 48)
        '
        'mnuPenduleSynchroniser
        '
        Me.mnuPenduleSynchroniser.Name = "mnuPenduleSynchroniser"
        Me.mnuPenduleSynchroniser.Size = New System.Drawing.Size(188, 22)
        Me.mnuPenduleSynchroniser.Text = "Synchroniser avec Internet"
        '
        'mnuPenduleCacher
        '
        Me.mnuPenduleCacher.Name = "mnuPenduleCacher"
        Me.mnuPenduleCacher.Size = New System.Drawing.Size(188, 22)
        Me.mnuPenduleCacher.Text = "Ne plus afficher"
        '
        'xgrpSoldeRepas
        '
        Me.xgrpSoldeRepas.BackColorInternal = System.Drawing.Color.Transparent
        Me.xgrpSoldeRepas.BorderStyle = CType(13, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Appearance70.BackColor = System.Drawing.SystemColors.Window
        Appearance70.ForeColor = System.Drawing.Color.DimGray
        Appearance70.ForeColorDisabled = System.Drawing.Color.DimGray
        Appearance70.TextHAlignAsString = "Left"
        Appearance70.TextVAlignAsString = "Middle"
        Me.xgrpSoldeRepas.ContentAreaAppearance = Appearance70
        Me.xgrpSoldeRepas.Controls.Add(Me.UltraExpandableGroupBoxPanel3)
        Me.xgrpSoldeRepas.ExpandedSize = New System.Drawing.Size(119, 192)
        Appearance71.ForeColor = System.Drawing.Color.MediumBlue
        Me.xgrpSoldeRepas.HeaderAppearance = Appearance71
        Me.xgrpSoldeRepas.Location = New System.Drawing.Point(6, 156)
        Me.xgrpSoldeRepas.Name = "xgrpSoldeRepas"
        Me.xgrpSoldeRepas.Size = New System.Drawing.Size(119, 192)
        Me.xgrpSoldeRepas.TabIndex = 0
        Me.xgrpSoldeRepas.Text = "Solde repas"
        Me.xgrpSoldeRepas.ViewStyle = CType(1, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'UltraExpandableGroupBoxPanel3
        '
        Me.UltraExpandableGroupBoxPanel3.Controls.Add(Me.lnkTranche)
        Me.UltraExpandableGroupBoxPanel3.Controls.Add(Me.lblTranche)
        Me.UltraExpandableGroupBoxPanel3.Controls.Add(Me.pnlTarifSelf)
        Me.UltraExpandableGroupBoxPanel3.Controls.Add(Me.pnlSoldeRepas)
        Me.UltraExpandableGroupBoxPanel3.Controls.Add(Me.lblSoldeSelf)
        Me.UltraExpandableGroupBoxPanel3.Controls.Add(Me.lblSoldeMode)
        Me.UltraExpandableGroupBoxPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel3.Location = New System.Drawing.Point(3, 19)
        Me.UltraExpandableGroupBoxPanel3.Name = "UltraExpandableGroupBoxPanel3"
        Me.UltraExpandableGroupBoxPanel3.Size = New System.Drawing.Size(113, 170)
        Me.UltraExpandableGroupBoxPanel3.TabIndex = 0
        '
        'lnkTranche
        '
        Me.lnkTranche.AutoSize = True
        Me.lnkTranche.BackColor = System.Drawing.Color.Transparent
        Me.lnkTranche.DisabledLinkColor = System.Drawing.Color.Transparent
        Me.lnkTranche.Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.lnkTranche.Location = New System.Drawing.Point(10, 156)
        Me.lnkTranche.Margin = New System.Windows.Forms.Padding(3)
        Me.lnkTranche.Name = "lnkTranche"
        Me.lnkTranche.Size = New System.Drawing.Size(44, 11)
        Me.lnkTranche.TabIndex = 13
        Me.lnkTranche.TabStop = True
        Me.lnkTranche.Text = "Tranche :"
        UltraToolTipInfo10.ToolTipText = "Permet de modifier les informations du foyer fiscal"
        Me.ToolTip.SetUltraToolTip(Me.lnkTranche, UltraToolTipInfo10)
        '
        'lblTranche
        '
        Me.lblTranche.Appearance = Appearance50
        Me.lblTranche.AutoSize = True
        Me.lblTranche.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTranche.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTranche.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTranche.Location = New System.Drawing.Point(53, 156)
        Me.lblTranche.Name = "lblTranche"
        Me.lblTranche.Size = New System.Drawing.Size(0, 0)
        Me.lblTranche.TabIndex = 4
        '
        'pnlTarifSelf
        '
        Me.pnlTarifSelf.Controls.Add(Me.lblTotalAide)
        Me.pnlTarifSelf.Controls.Add(Me.lblTitreTotalAides)
        Me.pnlTarifSelf.Controls.Add(Me.UltraLabel2)
        Me.pnlTarifSelf.Controls.Add(Me.lblTarifSelf)
        Me.pnlTarifSelf.Controls.Add(Me.UltraLabel6)
        Me.pnlTarifSelf.Controls.Add(Me.lblPrixRepas)
        Me.pnlTarifSelf.Controls.Add(Me.UltraLabel10)
        Me.pnlTarifSelf.Location = New System.Drawing.Point(3, 70)
        Me.pnlTarifSelf.Name = "pnlTarifSelf"
        Me.pnlTarifSelf.Size = New System.Drawing.Size(106, 81)
        Me.pnlTarifSelf.TabIndex = 0
        '
        'lblTotalAide
        '
        Appearance73.ForeColor = System.Drawing.Color.DimGray
        Appearance73.ForeColorDisabled = System.Drawing.Color.DimGray
        Appearance73.TextHAlignAsString = "Left"
        Appearance73.TextVAlignAsString = "Middle"
        Me.lblTotalAide.Appearance = Appearance73
        Me.lblTotalAide.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTotalAide.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalAide.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTotalAide.Location = New System.Drawing.Point(51, 64)
        Me.lblTotalAide.Name = "lblTotalAide"
        Me.lblTotalAide.Size = New System.Drawing.Size(42, 15)
        Me.lblTotalAide.TabIndex = 3
        Me.lblTotalAide.Text = "XX,XX"
        '
        'lblTitreTotalAides
        '
        Me.lblTitreTotalAides.Appearance = Appearance70
        Me.lblTitreTotalAides.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreTotalAides.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreTotalAides.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTotalAides.Location = New System.Drawing.Point(8, 64)
        Me.lblTitreTotalAides.Name = "lblTitreTotalAides"
        Me.lblTitreTotalAides.Size = New System.Drawing.Size(44, 15)
        Me.lblTitreTotalAides.TabIndex = 2
        Me.lblTitreTotalAides.Text = "Aides :"
        '
        'UltraLabel2
        '
        Appearance66.ForeColor = System.Drawing.Color.DimGray
        Appearance66.ForeColorDisabled = System.Drawing.Color.DimGray
        Appearance66.TextHAlignAsString = "Left"
        Appearance66.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance66
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(2, -8)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(105, 10)
        Me.UltraLabel2.TabIndex = 1
        Me.UltraLabel2.Text = "____________________"
        '
        'lblTarifSelf
        '
        Appearance68.ForeColor = System.Drawing.Color.DimGray
        Appearance68.ForeColorDisabled = System.Drawing.Color.DimGray
        Appearance68.TextHAlignAsString = "Right"
        Appearance68.TextVAlignAsString = "Middle"
        Me.lblTarifSelf.Appearance = Appearance68
        Me.lblTarifSelf.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTarifSelf.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarifSelf.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTarifSelf.Location = New System.Drawing.Point(6, 21)
        Me.lblTarifSelf.Name = "lblTarifSelf"
        Me.lblTarifSelf.Size = New System.Drawing.Size(96, 21)
        Me.lblTarifSelf.TabIndex = 0
        Me.lblTarifSelf.Text = "XXXX"
        UltraToolTipInfo21.ToolTipText = "Solde reporté en nombre de repas pour information."
        Me.ToolTip.SetUltraToolTip(Me.lblTarifSelf, UltraToolTipInfo21)
        '
        'UltraLabel6
        '
        Appearance1004.ForeColor = System.Drawing.Color.DimGray
        Appearance1004.ForeColorDisabled = System.Drawing.Color.DimGray
        Appearance1004.TextHAlignAsString = "Left"
        Appearance1004.TextVAlignAsString = "Middle"
        Me.UltraLabel6.Appearance = Appearance1004
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel6.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel6.Location = New System.Drawing.Point(4, 5)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(90, 15)
        Me.UltraLabel6.TabIndex = 0
        Me.UltraLabel6.Text = "Tarif Self appliqué :"
        '
        'lblPrixRepas
        '
        Appearance69.ForeColor = System.Drawing.Color.Black
        Appearance69.ForeColorDisabled = System.Drawing.Color.Black
        Appearance69.TextHAlignAsString = "Left"
        Appearance69.TextVAlignAsString = "Middle"
        Me.lblPrixRepas.Appearance = Appearance69
        Me.lblPrixRepas.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPrixRepas.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrixRepas.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPrixRepas.Location = New System.Drawing.Point(51, 45)
        Me.lblPrixRepas.Name = "lblPrixRepas"
        Me.lblPrixRepas.Size = New System.Drawing.Size(42, 15)
        Me.lblPrixRepas.TabIndex = 0
        Me.lblPrixRepas.Text = "XX,XX"
        '
        'UltraLabel10
        '
        Appearance72.ForeColor = System.Drawing.Color.Black
        Appearance72.ForeColorDisabled = System.Drawing.Color.Black
        Appearance72.TextHAlignAsString = "Left"
        Appearance72.TextVAlignAsString = "Middle"
        Me.UltraLabel10.Appearance = Appearance72
        Me.UltraLabel10.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel10.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel10.Location = New System.Drawing.Point(8, 45)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(44, 15)
        Me.UltraLabel10.TabIndex = 0
        Me.UltraLabel10.Text = "Prix Déj. :"
        '
        'pnlSoldeRepas
        '
        Me.pnlSoldeRepas.Controls.Add(Me.UltraLabel3)
        Me.pnlSoldeRepas.Controls.Add(Me.UltraLabel7)
        Me.pnlSoldeRepas.Controls.Add(Me.lblSoldeReste)
        Me.pnlSoldeRepas.Controls.Add(Me.UltraLabel5)
        Me.pnlSoldeRepas.Controls.Add(Me.lblSoldeNbRepas)
        Me.pnlSoldeRepas.Location = New System.Drawing.Point(3, 29)
        Me.pnlSoldeRepas.Name = "pnlSoldeRepas"
        Me.pnlSoldeRepas.Size = New System.Drawing.Size(106, 40)
        Me.pnlSoldeRepas.TabIndex = 0
        '
        'UltraLabel3
        '
        Appearance63.ForeColor = System.Drawing.Color.Black
        Appearance63.ForeColorDisabled = System.Drawing.Color.Black
        Appearance63.TextHAlignAsString = "Right"
        Appearance63.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance63
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel3.Location = New System.Drawing.Point(7, 18)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(33, 18)
        Me.UltraLabel3.TabIndex = 0
        Me.UltraLabel3.Text = "Reste :"
        '
        'UltraLabel7
        '
        Appearance67.ForeColor = System.Drawing.Color.Black
        Appearance67.ForeColorDisabled = System.Drawing.Color.Black
        Appearance67.TextHAlignAsString = "Left"
        Appearance67.TextVAlignAsString = "Middle"
        Me.UltraLabel7.Appearance = Appearance67
        Me.UltraLabel7.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel7.Location = New System.Drawing.Point(4, 2)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(32, 18)
        Me.UltraLabel7.TabIndex = 0
        Me.UltraLabel7.Text = "Soit :"
        '
        'lblSoldeReste
        '
        Appearance20.ForeColor = System.Drawing.Color.Black
        Appearance20.ForeColorDisabled = System.Drawing.Color.Black
        Appearance20.TextHAlignAsString = "Right"
        Appearance20.TextVAlignAsString = "Middle"
        Me.lblSoldeReste.Appearance = Appearance20
        Me.lblSoldeReste.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSoldeReste.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSoldeReste.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSoldeReste.Location = New System.Drawing.Point(51, 18)
        Me.lblSoldeReste.Name = "lblSoldeReste"
        Me.lblSoldeReste.Size = New System.Drawing.Size(45, 18)
        Me.lblSoldeReste.TabIndex = 0
        Me.lblSoldeReste.Text = "XX,XX"
        '
        'UltraLabel5
        '
        Appearance1001.ForeColor = System.Drawing.Color.Black
        Appearance1001.ForeColorDisabled = System.Drawing.Color.Black
        Appearance1001.TextHAlignAsString = "Left"
        Appearance1001.TextVAlignAsString = "Middle"
        Me.UltraLabel5.Appearance = Appearance1001
        Me.UltraLabel5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel5.Location = New System.Drawing.Point(72, 2)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(29, 18)
        Me.UltraLabel5.TabIndex = 0
        Me.UltraLabel5.Text = "Déj."
        '
        'lblSoldeNbRepas
        '
        Appearance1002.ForeColor = System.Drawing.Color.Black
        Appearance1002.ForeColorDisabled = System.Drawing.Color.Black
        Appearance1002.TextHAlignAsString = "Right"
        Appearance1002.TextVAlignAsString = "Middle"
        Me.lblSoldeNbRepas.Appearance = Appearance1002
        Me.lblSoldeNbRepas.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSoldeNbRepas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSoldeNbRepas.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSoldeNbRepas.Location = New System.Drawing.Point(32, 2)
        Me.lblSoldeNbRepas.Name = "lblSoldeNbRepas"
        Me.lblSoldeNbRepas.Size = New System.Drawing.Size(40, 18)
        Me.lblSoldeNbRepas.TabIndex = 0
        Me.lblSoldeNbRepas.Text = "XXXX"
        UltraToolTipInfo34.ToolTipText = "Solde reporté en nombre de repas pour information."
        Me.ToolTip.SetUltraToolTip(Me.lblSoldeNbRepas, UltraToolTipInfo34)
        '
        'lblSoldeSelf
        '
        Appearance2.BackColor = System.Drawing.Color.Snow
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblSoldeSelf.Appearance = Appearance2
        Me.lblSoldeSelf.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSoldeSelf.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.Etched
        Me.lblSoldeSelf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSoldeSelf.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSoldeSelf.Location = New System.Drawing.Point(18, 3)
        Me.lblSoldeSelf.Name = "lblSoldeSelf"
        Me.lblSoldeSelf.Size = New System.Drawing.Size(74, 24)
        Me.lblSoldeSelf.TabIndex = 0
        Me.lblSoldeSelf.Text = "0,00"
        UltraToolTipInfo35.ToolTipText = "Double-click pour afficher les détails du compte"
        UltraToolTipInfo35.ToolTipTitle = "Solde du compte Self"
        Me.ToolTip.SetUltraToolTip(Me.lblSoldeSelf, UltraToolTipInfo35)
        '
        'lblSoldeMode
        '
        Appearance33.ForeColor = System.Drawing.Color.Black
        Appearance33.ForeColorDisabled = System.Drawing.Color.Black
        Appearance33.TextHAlignAsString = "Center"
        Appearance33.TextVAlignAsString = "Middle"
        Me.lblSoldeMode.Appearance = Appearance33
        Me.lblSoldeMode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSoldeMode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSoldeMode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSoldeMode.Location = New System.Drawing.Point(1, 31)
        Me.lblSoldeMode.Name = "lblSoldeMode"
        Me.lblSoldeMode.Size = New System.Drawing.Size(98, 32)
        Me.lblSoldeMode.TabIndex = 0
        '
        'pnlPhoto
        '
        Me.pnlPhoto.BackColor = System.Drawing.Color.White
        Me.pnlPhoto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPhoto.Controls.Add(Me.imgPhoto)
        Me.pnlPhoto.Location = New System.Drawing.Point(10, 6)
        Me.pnlPhoto.Name = "pnlPhoto"
        Me.pnlPhoto.Size = New System.Drawing.Size(111, 128)
        Me.pnlPhoto.TabIndex = 0
        Me.pnlPhoto.Visible = False
        '
        'imgPhoto
        '
        Me.imgPhoto.BackColor = System.Drawing.Color.Transparent
        Me.imgPhoto.Location = New System.Drawing.Point(4, 4)
        Me.imgPhoto.Name = "imgPhoto"
        Me.imgPhoto.Size = New System.Drawing.Size(101, 118)
        Me.imgPhoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgPhoto.TabIndex = 0
        Me.imgPhoto.TabStop = False
        '
        'lblDerniereFiche
        '
        Appearance18.ForeColor = System.Drawing.Color.Black
        Appearance18.ForeColorDisabled = System.Drawing.Color.Black
        Appearance18.TextHAlignAsString = "Left"
        Me.lblDerniereFiche.Appearance = Appearance18
        Me.lblDerniereFiche.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDerniereFiche.Font = New System.Drawing.Font("Verdana", 6.75!)
        Me.lblDerniereFiche.Location = New System.Drawing.Point(9, 375)
        Me.lblDerniereFiche.Name = "lblDerniereFiche"
        Me.lblDerniereFiche.Size = New System.Drawing.Size(276, 70)
        Me.lblDerniereFiche.TabIndex = 0
        Me.lblDerniereFiche.Text = "....."
        Me.lblDerniereFiche.Visible = False
        '
        'imgAlertOpposition
        '
        Me.imgAlertOpposition.BackColor = System.Drawing.Color.Transparent
        Me.imgAlertOpposition.Image = CType(resources.GetObject("imgAlertOpposition.Image"), System.Drawing.Image)
        Me.imgAlertOpposition.Location = New System.Drawing.Point(79, 259)
        Me.imgAlertOpposition.Name = "imgAlertOpposition"
        Me.imgAlertOpposition.Size = New System.Drawing.Size(32, 32)
        Me.imgAlertOpposition.TabIndex = 0
        Me.imgAlertOpposition.TabStop = False
        UltraToolTipInfo39.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo39.ToolTipText = "Double-click pour afficher les détails de l'opposition"
        UltraToolTipInfo39.ToolTipTitle = "Cette personne possède une opposition"
        Me.ToolTip.SetUltraToolTip(Me.imgAlertOpposition, UltraToolTipInfo39)
        Me.imgAlertOpposition.Visible = False
        '
        'lblAlertBloque
        '
        Me.lblAlertBloque.AutoSize = True
        Me.lblAlertBloque.BackColor = System.Drawing.Color.Transparent
        Me.lblAlertBloque.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlertBloque.Location = New System.Drawing.Point(248, 302)
        Me.lblAlertBloque.Name = "lblAlertBloque"
        Me.lblAlertBloque.Size = New System.Drawing.Size(37, 22)
        Me.lblAlertBloque.TabIndex = 0
        Me.lblAlertBloque.Text = "Fiche" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bloquée"
        '
        'imgAlertPerime
        '
        Me.imgAlertPerime.BackColor = System.Drawing.Color.Transparent
        Me.imgAlertPerime.Image = CType(resources.GetObject("imgAlertPerime.Image"), System.Drawing.Image)
        Me.imgAlertPerime.Location = New System.Drawing.Point(151, 296)
        Me.imgAlertPerime.Name = "imgAlertPerime"
        Me.imgAlertPerime.Size = New System.Drawing.Size(32, 32)
        Me.imgAlertPerime.TabIndex = 0
        Me.imgAlertPerime.TabStop = False
        UltraToolTipInfo41.ToolTipText = "La carte est périmée"
        Me.ToolTip.SetUltraToolTip(Me.imgAlertPerime, UltraToolTipInfo41)
        Me.imgAlertPerime.Visible = False
        '
        'lblAlertPerime
        '
        Me.lblAlertPerime.AutoSize = True
        Me.lblAlertPerime.BackColor = System.Drawing.Color.Transparent
        Me.lblAlertPerime.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlertPerime.Location = New System.Drawing.Point(181, 302)
        Me.lblAlertPerime.Name = "lblAlertPerime"
        Me.lblAlertPerime.Size = New System.Drawing.Size(38, 22)
        Me.lblAlertPerime.TabIndex = 0
        Me.lblAlertPerime.Text = "Carte" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "périmée"
        '
        'imgAlertBloque
        '
        Me.imgAlertBloque.BackColor = System.Drawing.Color.Transparent
        Me.imgAlertBloque.Image = CType(resources.GetObject("imgAlertBloque.Image"), System.Drawing.Image)
        Me.imgAlertBloque.Location = New System.Drawing.Point(218, 296)
        Me.imgAlertBloque.Name = "imgAlertBloque"
        Me.imgAlertBloque.Size = New System.Drawing.Size(32, 32)
        Me.imgAlertBloque.TabIndex = 0
        Me.imgAlertBloque.TabStop = False
        UltraToolTipInfo42.ToolTipText = "Vous ne pouvez faire aucune modification." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Double-click pour la débloquer."
        UltraToolTipInfo42.ToolTipTitle = "Cette fiche est bloquée"
        Me.ToolTip.SetUltraToolTip(Me.imgAlertBloque, UltraToolTipInfo42)
        Me.imgAlertBloque.Visible = False
        '
        'pnlBoutons
        '
        Me.pnlBoutons.Controls.Add(Me.cmdOpposition)
        Me.pnlBoutons.Controls.Add(Me.cmdCarteOubliee)
        Me.pnlBoutons.Controls.Add(Me.filterHote)
        Me.pnlBoutons.Controls.Add(Me.cmdModifierHote)
        Me.pnlBoutons.Controls.Add(Me.lnkAjouterPanier)
        Me.pnlBoutons.Controls.Add(Me.cmdImprimerHote)
        Me.pnlBoutons.Controls.Add(Me.NavBarHote)
        Me.pnlBoutons.Controls.Add(Me.cmdRechercher)
        Me.pnlBoutons.Controls.Add(Me.cmdEvenement)
        Me.pnlBoutons.Controls.Add(Me.cmdSupprimerHote)
        Me.pnlBoutons.Controls.Add(Me.cmdHistoSelf)
        Me.pnlBoutons.Controls.Add(Me.cmdEncaisser)
        Me.pnlBoutons.Controls.Add(Me.cmdAjouterHote)
        Me.pnlBoutons.Location = New System.Drawing.Point(5, 371)
        Me.pnlBoutons.Name = "pnlBoutons"
        Me.pnlBoutons.Size = New System.Drawing.Size(286, 188)
        Me.pnlBoutons.TabIndex = 2
        '
        'cmdOpposition
        '
        Appearance1.BackColor = System.Drawing.Color.White
        Appearance1.BackColor2 = System.Drawing.Color.LightGray
        Appearance1.BorderColor = System.Drawing.Color.Gainsboro
        Appearance1.FontData.Name = "Tahoma"
        Appearance1.FontData.SizeInPoints = 7.0!
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Appearance1.TextTrimming = CType(3, Infragistics.Win.TextTrimming)
        Me.cmdOpposition.Appearance = Appearance1
        Me.cmdOpposition.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
        Appearance35.BackColor = System.Drawing.Color.SeaShell
        Me.cmdOpposition.HotTrackAppearance = Appearance35
        Me.cmdOpposition.Location = New System.Drawing.Point(194, 159)
        Me.cmdOpposition.Name = "cmdOpposition"
        Appearance39.BackColor = System.Drawing.Color.Silver
        Me.cmdOpposition.PressedAppearance = Appearance39
        Me.cmdOpposition.ShowFocusRect = False
        Me.cmdOpposition.Size = New System.Drawing.Size(90, 28)
        Me.cmdOpposition.TabIndex = 13
        Me.cmdOpposition.Text = "&Opposition"
        Me.cmdOpposition.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdCarteOubliee
        '
        Appearance4.BackColor = System.Drawing.Color.White
        Appearance4.BackColor2 = System.Drawing.Color.LightGray
        Appearance4.BorderColor = System.Drawing.Color.Gainsboro
        Appearance4.FontData.Name = "Tahoma"
        Appearance4.FontData.SizeInPoints = 7.0!
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Appearance4.TextTrimming = CType(3, Infragistics.Win.TextTrimming)
        Me.cmdCarteOubliee.Appearance = Appearance4
        Me.cmdCarteOubliee.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
        Appearance44.BackColor = System.Drawing.Color.SeaShell
        Me.cmdCarteOubliee.HotTrackAppearance = Appearance44
        Me.cmdCarteOubliee.Location = New System.Drawing.Point(194, 160)
        Me.cmdCarteOubliee.Name = "cmdCarteOubliee"
        Appearance46.BackColor = System.Drawing.Color.Silver
        Me.cmdCarteOubliee.PressedAppearance = Appearance46
        Me.cmdCarteOubliee.ShowFocusRect = False
        Me.cmdCarteOubliee.Size = New System.Drawing.Size(90, 28)
        Me.cmdCarteOubliee.TabIndex = 13
        Me.cmdCarteOubliee.Text = "&Carte oubliée"
        Me.cmdCarteOubliee.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'filterHote
        '
        Me.filterHote.Appli = VELRELIA.Global.Appli.TOUTES
        Me.filterHote.BackColor = System.Drawing.Color.Transparent
        Me.filterHote.Checked = False
        Me.filterHote.DateDebut = New Date(CType(0, Long))
        Me.filterHote.DateFin = New Date(CType(0, Long))
        Me.filterHote.Detail = True
        Me.filterHote.Etab_Id = 0
        Me.filterHote.FicheBloque = False
        Me.filterHote.FicheCache = False
        Me.filterHote.FicheSupprime = False
        Me.filterHote.Fichier = Nothing
        Me.filterHote.FiltreBorne = False
        Me.filterHote.FiltreFicheBloque = True
        Me.filterHote.FiltreFicheCache = False
        Me.filterHote.FiltreFicheSupprime = False
        Me.filterHote.FiltreHistorique = False
        Me.filterHote.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterHote.Location = New System.Drawing.Point(125, 43)
        Me.filterHote.Name = "filterHote"
        Me.filterHote.Size = New System.Drawing.Size(140, 25)
        Me.filterHote.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Normal
        Me.filterHote.TabIndex = 2
        UltraToolTipInfo6.ToolTipText = "Filtre permettant d'afficher qu'une partie des Personnes."
        Me.ToolTip.SetUltraToolTip(Me.filterHote, UltraToolTipInfo6)
        Me.filterHote.WhereValue = ""
        '
        'cmdModifierHote
        '
        Appearance7.BackColor = System.Drawing.Color.White
        Appearance7.BackColor2 = System.Drawing.Color.LightGray
        Appearance7.BorderColor = System.Drawing.Color.Gainsboro
        Appearance7.FontData.Name = "Tahoma"
        Appearance7.FontData.SizeInPoints = 7.0!
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Appearance7.TextTrimming = CType(3, Infragistics.Win.TextTrimming)
        Me.cmdModifierHote.Appearance = Appearance7
        Me.cmdModifierHote.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
        Appearance8.BackColor = System.Drawing.Color.SeaShell
        Me.cmdModifierHote.HotTrackAppearance = Appearance8
        Me.cmdModifierHote.Location = New System.Drawing.Point(194, 111)
        Me.cmdModifierHote.Name = "cmdModifierHote"
        Appearance9.BackColor = System.Drawing.Color.Silver
        Me.cmdModifierHote.PressedAppearance = Appearance9
        Me.cmdModifierHote.ShowFocusRect = False
        Me.cmdModifierHote.Size = New System.Drawing.Size(90, 28)
        Me.cmdModifierHote.TabIndex = 10
        Me.cmdModifierHote.Text = "&Modifier"
        Me.cmdModifierHote.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'lnkAjouterPanier
        '
        Me.lnkAjouterPanier.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkAjouterPanier.Image = CType(resources.GetObject("lnkAjouterPanier.Image"), System.Drawing.Image)
        Me.lnkAjouterPanier.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lnkAjouterPanier.Location = New System.Drawing.Point(6, 43)
        Me.lnkAjouterPanier.Margin = New System.Windows.Forms.Padding(0)
        Me.lnkAjouterPanier.Name = "lnkAjouterPanier"
        Me.lnkAjouterPanier.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.lnkAjouterPanier.Size = New System.Drawing.Size(130, 18)
        Me.lnkAjouterPanier.TabIndex = 1
        Me.lnkAjouterPanier.TabStop = True
        Me.lnkAjouterPanier.Text = "Ajouter au panier"
        Me.lnkAjouterPanier.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo17.ToolTipText = "Permet d'ajouter cette Personne dans le panier de sélection." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pour gérer cette liste : Menu Fichier /" & _
        " Panier."
        UltraToolTipInfo17.ToolTipTitle = "Panier de sélection"
        Me.ToolTip.SetUltraToolTip(Me.lnkAjouterPanier, UltraToolTipInfo17)
        '
        'cmdImprimerHote
        '
        Appearance3.BackColor = System.Drawing.Color.White
        Appearance3.BackColor2 = System.Drawing.Color.LightGray
        Appearance3.BorderColor = System.Drawing.Color.Gainsboro
        Appearance3.FontData.Name = "Tahoma"
        Appearance3.FontData.SizeInPoints = 7.0!
        Appearance3.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        Appearance3.TextTrimming = CType(3, Infragistics.Win.TextTrimming)
        Me.cmdImprimerHote.Appearance = Appearance3
        Me.cmdImprimerHote.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
        Appearance11.BackColor = System.Drawing.Color.SeaShell
        Me.cmdImprimerHote.HotTrackAppearance = Appearance11
        Me.cmdImprimerHote.Location = New System.Drawing.Point(99, 159)
        Me.cmdImprimerHote.Name = "cmdImprimerHote"
        Appearance14.BackColor = System.Drawing.Color.Silver
        Me.cmdImprimerHote.PressedAppearance = Appearance14
        Me.cmdImprimerHote.ShowFocusRect = False
        Me.cmdImprimerHote.Size = New System.Drawing.Size(90, 28)
        Me.cmdImprimerHote.TabIndex = 12
        Me.cmdImprimerHote.Text = "Modif. &Tarif"
        Me.cmdImprimerHote.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'NavBarHote
        '
        Me.NavBarHote.BackColor = System.Drawing.Color.Transparent
        Me.NavBarHote.ClefPrimaire = Nothing
        Me.NavBarHote.Connexion = Nothing
        Me.NavBarHote.Location = New System.Drawing.Point(-1, 2)
        Me.NavBarHote.Message = ""
        Me.NavBarHote.Name = "NavBarHote"
        Me.NavBarHote.PositionVisible = True
        Me.NavBarHote.Size = New System.Drawing.Size(287, 28)
        Me.NavBarHote.TabIndex = 0
        '
        'cmdRechercher
        '
        Appearance17.BackColor = System.Drawing.Color.White
        Appearance17.BackColor2 = System.Drawing.Color.LightGray
        Appearance17.BorderColor = System.Drawing.Color.Gainsboro
        Appearance17.FontData.Name = "Tahoma"
        Appearance17.FontData.SizeInPoints = 7.0!
        Appearance17.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        Appearance17.TextTrimming = CType(3, Infragistics.Win.TextTrimming)
        Me.cmdRechercher.Appearance = Appearance17
        Me.cmdRechercher.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
        Appearance5.BackColor = System.Drawing.Color.SeaShell
        Me.cmdRechercher.HotTrackAppearance = Appearance5
        Me.cmdRechercher.Location = New System.Drawing.Point(194, 77)
        Me.cmdRechercher.Name = "cmdRechercher"
        Appearance22.BackColor = System.Drawing.Color.Silver
        Me.cmdRechercher.PressedAppearance = Appearance22
        Me.cmdRechercher.ShowFocusRect = False
        Me.cmdRechercher.Size = New System.Drawing.Size(90, 28)
        Me.cmdRechercher.TabIndex = 7
        Me.cmdRechercher.Text = "&Recherche"
        Me.cmdRechercher.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdEvenement
        '
        Appearance23.BackColor = System.Drawing.Color.White
        Appearance23.BackColor2 = System.Drawing.Color.LightGray
        Appearance23.BorderColor = System.Drawing.Color.Gainsboro
        Appearance23.FontData.Name = "Tahoma"
        Appearance23.FontData.SizeInPoints = 7.0!
        Appearance23.ForeColor = System.Drawing.Color.Black
        Appearance23.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        Appearance23.TextTrimming = CType(3, Infragistics.Win.TextTrimming)
        Me.cmdEvenement.Appearance = Appearance23
        Me.cmdEvenement.ButtonStyle = CType(15, Infragistics.Win.UIElementButtonStyle)
        Appearance24.BackColor = System.Drawing.Color.SeaShell
        Me.cmdEvenement.HotTrackAppearance = Appearance24
        Me.cmdEvenement.Location = New System.Drawing.Point(2, 77)
        Me.cmdEvenement.Name = "cmdEvenement"
        Appearance25.BackColor = System.Drawing.Color.Silver
        Me.cmdEvenement.PressedAppearance = Appearance25
    End Sub

#End Region

End Class
