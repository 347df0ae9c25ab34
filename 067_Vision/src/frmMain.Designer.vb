<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
    Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainMenu")
    Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuFichier")
    Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuFichier")
    Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuOptions")
    Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuQuitter")
    Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuOptions")
    Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuQuitter")
    Me.Clock = New VELRELIA.ControlsLook.TS_Clock
    Me.ClockAnalog = New Iocomp.Instrumentation.Professional.ClockAnalog
    Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
    Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
    Me.CompteurRepas = New Vision.Compteur
    Me.CompteurReservation = New Vision.Compteur
    Me._frmMain_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Me.MenuVision = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
    Me._frmMain_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Me._frmMain_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Me._frmMain_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Me.FlowLayoutPanel1.SuspendLayout()
    CType(Me.MenuVision, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Clock
    '
    Me.Clock.BackColor = System.Drawing.Color.Lavender
    Me.Clock.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Clock.Location = New System.Drawing.Point(0, 0)
    Me.Clock.Margin = New System.Windows.Forms.Padding(0)
    Me.Clock.Name = "Clock"
    Me.Clock.Size = New System.Drawing.Size(1016, 90)
    Me.Clock.TabIndex = 0
    '
    'ClockAnalog
    '
    Me.ClockAnalog.LoadingBegin()
    Me.ClockAnalog.BackColor = System.Drawing.Color.Transparent
    Me.ClockAnalog.BezelColor = System.Drawing.Color.Gold
    Me.ClockAnalog.BezelInnerThickness = 8
    Me.ClockAnalog.BezelOuterThickness = 15
    Me.ClockAnalog.Border.Color = System.Drawing.Color.Transparent
    Me.ClockAnalog.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.ClockAnalog.FaceColor = System.Drawing.Color.Cyan
    Me.ClockAnalog.Font = New System.Drawing.Font("Verdana", 42.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ClockAnalog.HourHandColor = System.Drawing.Color.SaddleBrown
    Me.ClockAnalog.HourHandSize = 12
    Me.ClockAnalog.Location = New System.Drawing.Point(150, 150)
    Me.ClockAnalog.MinuteHandColor = System.Drawing.Color.Sienna
    Me.ClockAnalog.MinuteHandSize = 10
    Me.ClockAnalog.Name = "ClockAnalog"
    Me.ClockAnalog.SecondHandColor = System.Drawing.Color.White
    Me.ClockAnalog.Size = New System.Drawing.Size(650, 650)
    Me.ClockAnalog.Value.AsDateTime = New Date(2009, 9, 8, 12, 1, 54, 416)
    Me.ClockAnalog.Value.EventsEnabled = False
    Me.ClockAnalog.Visible = False
    Me.ClockAnalog.LoadingEnd()
    '
    'ImageList
    '
    Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
    Me.ImageList.Images.SetKeyName(0, "Rayures.gif")
    '
    'FlowLayoutPanel1
    '
    Me.FlowLayoutPanel1.Controls.Add(Me.Clock)
    Me.FlowLayoutPanel1.Controls.Add(Me.CompteurRepas)
    Me.FlowLayoutPanel1.Controls.Add(Me.CompteurReservation)
    Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 22)
    Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
    Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
    Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1016, 712)
    Me.FlowLayoutPanel1.TabIndex = 30
    '
    'CompteurRepas
    '
    Me.CompteurRepas.AfficheCj = True
    Me.CompteurRepas.AfficheCommensaux = True
    Me.CompteurRepas.AfficheEleves = True
    Me.CompteurRepas.AfficheStagiaires = True
    Me.CompteurRepas.BackColor = System.Drawing.Color.LightYellow
    Me.CompteurRepas.CompteurType = Vision.Compteur.TypeCompteur.Repas
    Me.CompteurRepas.Location = New System.Drawing.Point(0, 90)
    Me.CompteurRepas.Margin = New System.Windows.Forms.Padding(0)
    Me.CompteurRepas.Name = "CompteurRepas"
    Me.CompteurRepas.Size = New System.Drawing.Size(1016, 310)
    Me.CompteurRepas.TabIndex = 24
    '
    'CompteurReservation
    '
    Me.CompteurReservation.AfficheCj = True
    Me.CompteurReservation.AfficheCommensaux = True
    Me.CompteurReservation.AfficheEleves = True
    Me.CompteurReservation.AfficheStagiaires = True
    Me.CompteurReservation.BackColor = System.Drawing.Color.AliceBlue
    Me.CompteurReservation.CompteurType = Vision.Compteur.TypeCompteur.Reservation
    Me.CompteurReservation.Location = New System.Drawing.Point(0, 400)
    Me.CompteurReservation.Margin = New System.Windows.Forms.Padding(0)
    Me.CompteurReservation.Name = "CompteurReservation"
    Me.CompteurReservation.Size = New System.Drawing.Size(1016, 310)
    Me.CompteurReservation.TabIndex = 25
    '
    '_frmMain_Toolbars_Dock_Area_Left
    '
    Me._frmMain_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._frmMain_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(215, Byte), Integer))
    Me._frmMain_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
    Me._frmMain_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
    Me._frmMain_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 22)
    Me._frmMain_Toolbars_Dock_Area_Left.Name = "_frmMain_Toolbars_Dock_Area_Left"
    Me._frmMain_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 712)
    Me._frmMain_Toolbars_Dock_Area_Left.ToolbarsManager = Me.MenuVision
    '
    'MenuVision
    '
    Appearance1.BackColor = System.Drawing.Color.Lavender
    Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Appearance1.BorderColor = System.Drawing.Color.Lavender
    Appearance1.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Centered
    Me.MenuVision.Appearance = Appearance1
    Me.MenuVision.DesignerFlags = 1
    Me.MenuVision.DockWithinContainer = Me
    Me.MenuVision.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
    Me.MenuVision.LockToolbars = True
    Me.MenuVision.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
    Me.MenuVision.ShowFullMenusDelay = 500
    Me.MenuVision.ShowShortcutsInToolTips = True
    Me.MenuVision.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
    UltraToolbar1.DockedColumn = 0
    UltraToolbar1.DockedRow = 0
    UltraToolbar1.FloatingLocation = New System.Drawing.Point(1157, 866)
    UltraToolbar1.FloatingSize = New System.Drawing.Size(152, 141)
    UltraToolbar1.IsMainMenuBar = True
    PopupMenuTool1.InstanceProps.IsFirstInGroup = True
    UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1})
    UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar1.Settings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar1.Settings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
    UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
    Appearance2.BackColor2 = System.Drawing.Color.MidnightBlue
    Appearance2.FontData.Name = "Verdana"
    UltraToolbar1.Settings.Appearance = Appearance2
    UltraToolbar1.Text = "MainMenu"
    Me.MenuVision.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
    Me.MenuVision.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
    Me.MenuVision.ToolbarSettings.ToolSpacing = 4
    PopupMenuTool2.SharedProps.Caption = "Fichier"
    ButtonTool2.InstanceProps.IsFirstInGroup = True
    PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
    ButtonTool3.SharedProps.Caption = "Options"
    ButtonTool3.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F12
    ButtonTool4.SharedProps.Caption = "Quitter"
    Me.MenuVision.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool2, ButtonTool3, ButtonTool4})
    Me.MenuVision.UseLargeImagesOnToolbar = True
    '
    '_frmMain_Toolbars_Dock_Area_Right
    '
    Me._frmMain_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._frmMain_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(215, Byte), Integer))
    Me._frmMain_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
    Me._frmMain_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
    Me._frmMain_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1016, 22)
    Me._frmMain_Toolbars_Dock_Area_Right.Name = "_frmMain_Toolbars_Dock_Area_Right"
    Me._frmMain_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 712)
    Me._frmMain_Toolbars_Dock_Area_Right.ToolbarsManager = Me.MenuVision
    '
    '_frmMain_Toolbars_Dock_Area_Top
    '
    Me._frmMain_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._frmMain_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(215, Byte), Integer))
    Me._frmMain_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
    Me._frmMain_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
    Me._frmMain_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
    Me._frmMain_Toolbars_Dock_Area_Top.Name = "_frmMain_Toolbars_Dock_Area_Top"
    Me._frmMain_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1016, 22)
    Me._frmMain_Toolbars_Dock_Area_Top.ToolbarsManager = Me.MenuVision
    '
    '_frmMain_Toolbars_Dock_Area_Bottom
    '
    Me._frmMain_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._frmMain_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(215, Byte), Integer))
    Me._frmMain_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
    Me._frmMain_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
    Me._frmMain_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 734)
    Me._frmMain_Toolbars_Dock_Area_Bottom.Name = "_frmMain_Toolbars_Dock_Area_Bottom"
    Me._frmMain_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1016, 0)
    Me._frmMain_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.MenuVision
    '
    'frmMain
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
    Me.ClientSize = New System.Drawing.Size(1016, 734)
    Me.Controls.Add(Me.ClockAnalog)
    Me.Controls.Add(Me.FlowLayoutPanel1)
    Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Left)
    Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Right)
    Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Top)
    Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Bottom)
    Me.Font = New System.Drawing.Font("Verdana", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.MaximumSize = New System.Drawing.Size(1024, 768)
    Me.MinimumSize = New System.Drawing.Size(1000, 700)
    Me.Name = "frmMain"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Vision"
    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    Me.FlowLayoutPanel1.ResumeLayout(False)
    CType(Me.MenuVision, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Private WithEvents MenuVision As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
  Friend WithEvents _frmMain_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
  Friend WithEvents _frmMain_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
  Friend WithEvents _frmMain_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
  Friend WithEvents _frmMain_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
  Friend WithEvents Clock As VELRELIA.ControlsLook.TS_Clock
  Friend WithEvents ClockAnalog As Iocomp.Instrumentation.Professional.ClockAnalog
  Friend WithEvents ImageList As System.Windows.Forms.ImageList
  Friend WithEvents CompteurRepas As Compteur
  Friend WithEvents CompteurReservation As Compteur
  Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel

End Class
