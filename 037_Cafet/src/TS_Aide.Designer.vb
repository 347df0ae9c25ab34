<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_Aide
  Inherits System.Windows.Forms.UserControl

  'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
    Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_Aide))
    Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Me.lblTitreF1 = New Infragistics.Win.Misc.UltraLabel()
    Me.lblTitreF2 = New Infragistics.Win.Misc.UltraLabel()
    Me.lblTitreF3 = New Infragistics.Win.Misc.UltraLabel()
    Me.lblTitreF5 = New Infragistics.Win.Misc.UltraLabel()
    Me.lblTitreF8 = New Infragistics.Win.Misc.UltraLabel()
    Me.lblTitreCTRL_K = New Infragistics.Win.Misc.UltraLabel()
    Me.lblTitreCTRL_M = New Infragistics.Win.Misc.UltraLabel()
    Me.lblTitreCTRL_B = New Infragistics.Win.Misc.UltraLabel()
    Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
    Me.cmdFermer = New Infragistics.Win.Misc.UltraButton()
    Me.lblTitreCTRL_I = New Infragistics.Win.Misc.UltraLabel()
    Me.lblF8 = New Infragistics.Win.Misc.UltraLabel()
    Me.lblF1 = New Infragistics.Win.Misc.UltraLabel()
    Me.lblF2 = New Infragistics.Win.Misc.UltraLabel()
    Me.lblF3 = New Infragistics.Win.Misc.UltraLabel()
    Me.lblF5 = New Infragistics.Win.Misc.UltraLabel()
    Me.lblCTRL_B = New Infragistics.Win.Misc.UltraLabel()
    Me.lblCTRL_I = New Infragistics.Win.Misc.UltraLabel()
    Me.lblCTRL_K = New Infragistics.Win.Misc.UltraLabel()
    Me.lblCTRL_M = New Infragistics.Win.Misc.UltraLabel()
    Me.lblTitreCTRL_F8 = New Infragistics.Win.Misc.UltraLabel()
    Me.lblCTRL_F8 = New Infragistics.Win.Misc.UltraLabel()
    Me.SuspendLayout()
    '
    'lblTitreF1
    '
    Appearance14.TextVAlignAsString = "Middle"
    Me.lblTitreF1.Appearance = Appearance14
    Me.lblTitreF1.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitreF1.Location = New System.Drawing.Point(190, 93)
    Me.lblTitreF1.Name = "lblTitreF1"
    Me.lblTitreF1.Size = New System.Drawing.Size(376, 22)
    Me.lblTitreF1.TabIndex = 1
    Me.lblTitreF1.Text = "Affiche cette feuille"
    '
    'lblTitreF2
    '
    Appearance39.TextVAlignAsString = "Middle"
    Me.lblTitreF2.Appearance = Appearance39
    Me.lblTitreF2.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitreF2.Location = New System.Drawing.Point(190, 137)
    Me.lblTitreF2.Name = "lblTitreF2"
    Me.lblTitreF2.Size = New System.Drawing.Size(376, 22)
    Me.lblTitreF2.TabIndex = 1
    Me.lblTitreF2.Text = "Liste des passages"
    '
    'lblTitreF3
    '
    Appearance50.TextVAlignAsString = "Middle"
    Me.lblTitreF3.Appearance = Appearance50
    Me.lblTitreF3.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitreF3.Location = New System.Drawing.Point(190, 181)
    Me.lblTitreF3.Name = "lblTitreF3"
    Me.lblTitreF3.Size = New System.Drawing.Size(376, 22)
    Me.lblTitreF3.TabIndex = 1
    Me.lblTitreF3.Text = "Carte oubliée"
    '
    'lblTitreF5
    '
    Appearance20.TextVAlignAsString = "Middle"
    Me.lblTitreF5.Appearance = Appearance20
    Me.lblTitreF5.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitreF5.Location = New System.Drawing.Point(190, 225)
    Me.lblTitreF5.Name = "lblTitreF5"
    Me.lblTitreF5.Size = New System.Drawing.Size(376, 22)
    Me.lblTitreF5.TabIndex = 1
    Me.lblTitreF5.Text = "Actualiser l'affichage"
    '
    'lblTitreF8
    '
    Appearance57.TextVAlignAsString = "Middle"
    Me.lblTitreF8.Appearance = Appearance57
    Me.lblTitreF8.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitreF8.Location = New System.Drawing.Point(190, 269)
    Me.lblTitreF8.Name = "lblTitreF8"
    Me.lblTitreF8.Size = New System.Drawing.Size(376, 22)
    Me.lblTitreF8.TabIndex = 1
    Me.lblTitreF8.Text = "Forçage"
    '
    'lblTitreCTRL_K
    '
    Appearance4.TextVAlignAsString = "Middle"
    Me.lblTitreCTRL_K.Appearance = Appearance4
    Me.lblTitreCTRL_K.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitreCTRL_K.Location = New System.Drawing.Point(190, 445)
    Me.lblTitreCTRL_K.Name = "lblTitreCTRL_K"
    Me.lblTitreCTRL_K.Size = New System.Drawing.Size(376, 22)
    Me.lblTitreCTRL_K.TabIndex = 1
    Me.lblTitreCTRL_K.Text = "Quitter le programme"
    '
    'lblTitreCTRL_M
    '
    Appearance7.TextVAlignAsString = "Middle"
    Me.lblTitreCTRL_M.Appearance = Appearance7
    Me.lblTitreCTRL_M.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitreCTRL_M.Location = New System.Drawing.Point(190, 489)
    Me.lblTitreCTRL_M.Name = "lblTitreCTRL_M"
    Me.lblTitreCTRL_M.Size = New System.Drawing.Size(376, 22)
    Me.lblTitreCTRL_M.TabIndex = 1
    Me.lblTitreCTRL_M.Text = "Fonctions de maintenance"
    '
    'lblTitreCTRL_B
    '
    Appearance8.TextVAlignAsString = "Middle"
    Me.lblTitreCTRL_B.Appearance = Appearance8
    Me.lblTitreCTRL_B.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitreCTRL_B.Location = New System.Drawing.Point(190, 357)
    Me.lblTitreCTRL_B.Name = "lblTitreCTRL_B"
    Me.lblTitreCTRL_B.Size = New System.Drawing.Size(376, 22)
    Me.lblTitreCTRL_B.TabIndex = 1
    Me.lblTitreCTRL_B.Text = "Bloquer le clavier"
    '
    'UltraLabel12
    '
    Appearance9.TextVAlignAsString = "Middle"
    Me.UltraLabel12.Appearance = Appearance9
    Me.UltraLabel12.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.UltraLabel12.Location = New System.Drawing.Point(25, 10)
    Me.UltraLabel12.Name = "UltraLabel12"
    Me.UltraLabel12.Size = New System.Drawing.Size(348, 35)
    Me.UltraLabel12.TabIndex = 1
    Me.UltraLabel12.Text = "Touches  de  fonctions"
    '
    'cmdFermer
    '
    Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
    Me.cmdFermer.Appearance = Appearance10
    Me.cmdFermer.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdFermer.ImageSize = New System.Drawing.Size(23, 23)
    Me.cmdFermer.Location = New System.Drawing.Point(539, 13)
    Me.cmdFermer.Name = "cmdFermer"
    Me.cmdFermer.Size = New System.Drawing.Size(110, 40)
    Me.cmdFermer.TabIndex = 5
    Me.cmdFermer.Text = "&Fermer"
    '
    'lblTitreCTRL_I
    '
    Appearance12.TextVAlignAsString = "Middle"
    Me.lblTitreCTRL_I.Appearance = Appearance12
    Me.lblTitreCTRL_I.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitreCTRL_I.Location = New System.Drawing.Point(190, 401)
    Me.lblTitreCTRL_I.Name = "lblTitreCTRL_I"
    Me.lblTitreCTRL_I.Size = New System.Drawing.Size(376, 22)
    Me.lblTitreCTRL_I.TabIndex = 1
    Me.lblTitreCTRL_I.Text = "Recharger la configuration EVROTEC"
    '
    'lblF8
    '
    Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Appearance13.ForeColor = System.Drawing.Color.MediumBlue
    Appearance13.TextHAlignAsString = "Left"
    Appearance13.TextVAlignAsString = "Middle"
    Me.lblF8.Appearance = Appearance13
    Me.lblF8.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
    Me.lblF8.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
    Me.lblF8.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblF8.Location = New System.Drawing.Point(62, 267)
    Me.lblF8.Name = "lblF8"
    Me.lblF8.Size = New System.Drawing.Size(128, 22)
    Me.lblF8.TabIndex = 1
    Me.lblF8.Text = "F 8 ........."
    Me.lblF8.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
    '
    'lblF1
    '
    Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Appearance15.ForeColor = System.Drawing.Color.MediumBlue
    Appearance15.TextHAlignAsString = "Left"
    Appearance15.TextVAlignAsString = "Middle"
    Me.lblF1.Appearance = Appearance15
    Me.lblF1.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
    Me.lblF1.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
    Me.lblF1.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblF1.Location = New System.Drawing.Point(62, 91)
    Me.lblF1.Name = "lblF1"
    Me.lblF1.Size = New System.Drawing.Size(128, 22)
    Me.lblF1.TabIndex = 1
    Me.lblF1.Text = "F 1 ........."
    '
    'lblF2
    '
    Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Appearance1.ForeColor = System.Drawing.Color.MediumBlue
    Appearance1.TextHAlignAsString = "Left"
    Appearance1.TextVAlignAsString = "Middle"
    Me.lblF2.Appearance = Appearance1
    Me.lblF2.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
    Me.lblF2.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
    Me.lblF2.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblF2.Location = New System.Drawing.Point(62, 135)
    Me.lblF2.Name = "lblF2"
    Me.lblF2.Size = New System.Drawing.Size(128, 22)
    Me.lblF2.TabIndex = 1
    Me.lblF2.Text = "F 2 ........."
    Me.lblF2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
    '
    'lblF3
    '
    Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Appearance2.ForeColor = System.Drawing.Color.MediumBlue
    Appearance2.TextHAlignAsString = "Left"
    Appearance2.TextVAlignAsString = "Middle"
    Me.lblF3.Appearance = Appearance2
    Me.lblF3.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
    Me.lblF3.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
    Me.lblF3.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblF3.Location = New System.Drawing.Point(62, 179)
    Me.lblF3.Name = "lblF3"
    Me.lblF3.Size = New System.Drawing.Size(128, 22)
    Me.lblF3.TabIndex = 1
    Me.lblF3.Text = "F 3 ........."
    Me.lblF3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
    '
    'lblF5
    '
    Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Appearance3.ForeColor = System.Drawing.Color.MediumBlue
    Appearance3.TextHAlignAsString = "Left"
    Appearance3.TextVAlignAsString = "Middle"
    Me.lblF5.Appearance = Appearance3
    Me.lblF5.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
    Me.lblF5.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
    Me.lblF5.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblF5.Location = New System.Drawing.Point(62, 223)
    Me.lblF5.Name = "lblF5"
    Me.lblF5.Size = New System.Drawing.Size(128, 22)
    Me.lblF5.TabIndex = 1
    Me.lblF5.Text = "F 5 ........."
    Me.lblF5.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
    '
    'lblCTRL_B
    '
    Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Appearance5.ForeColor = System.Drawing.Color.MediumBlue
    Appearance5.TextHAlignAsString = "Left"
    Appearance5.TextVAlignAsString = "Middle"
    Me.lblCTRL_B.Appearance = Appearance5
    Me.lblCTRL_B.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
    Me.lblCTRL_B.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
    Me.lblCTRL_B.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCTRL_B.Location = New System.Drawing.Point(62, 355)
    Me.lblCTRL_B.Name = "lblCTRL_B"
    Me.lblCTRL_B.Size = New System.Drawing.Size(128, 22)
    Me.lblCTRL_B.TabIndex = 1
    Me.lblCTRL_B.Text = "Ctrl B ........"
    Me.lblCTRL_B.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
    '
    'lblCTRL_I
    '
    Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Appearance11.ForeColor = System.Drawing.Color.MediumBlue
    Appearance11.TextHAlignAsString = "Left"
    Appearance11.TextVAlignAsString = "Middle"
    Me.lblCTRL_I.Appearance = Appearance11
    Me.lblCTRL_I.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
    Me.lblCTRL_I.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
    Me.lblCTRL_I.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCTRL_I.Location = New System.Drawing.Point(62, 399)
    Me.lblCTRL_I.Name = "lblCTRL_I"
    Me.lblCTRL_I.Size = New System.Drawing.Size(128, 22)
    Me.lblCTRL_I.TabIndex = 1
    Me.lblCTRL_I.Text = "Ctrl I ........"
    Me.lblCTRL_I.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
    '
    'lblCTRL_K
    '
    Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Appearance6.ForeColor = System.Drawing.Color.MediumBlue
    Appearance6.TextHAlignAsString = "Left"
    Appearance6.TextVAlignAsString = "Middle"
    Me.lblCTRL_K.Appearance = Appearance6
    Me.lblCTRL_K.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
    Me.lblCTRL_K.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
    Me.lblCTRL_K.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCTRL_K.Location = New System.Drawing.Point(62, 443)
    Me.lblCTRL_K.Name = "lblCTRL_K"
    Me.lblCTRL_K.Size = New System.Drawing.Size(128, 22)
    Me.lblCTRL_K.TabIndex = 1
    Me.lblCTRL_K.Text = "Ctrl K ........"
    Me.lblCTRL_K.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
    '
    'lblCTRL_M
    '
    Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Appearance16.ForeColor = System.Drawing.Color.MediumBlue
    Appearance16.TextHAlignAsString = "Left"
    Appearance16.TextVAlignAsString = "Middle"
    Me.lblCTRL_M.Appearance = Appearance16
    Me.lblCTRL_M.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
    Me.lblCTRL_M.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
    Me.lblCTRL_M.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCTRL_M.Location = New System.Drawing.Point(62, 487)
    Me.lblCTRL_M.Name = "lblCTRL_M"
    Me.lblCTRL_M.Size = New System.Drawing.Size(128, 22)
    Me.lblCTRL_M.TabIndex = 1
    Me.lblCTRL_M.Text = "Ctrl M ........"
    Me.lblCTRL_M.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
    '
    'lblTitreCTRL_F8
    '
    Appearance17.TextVAlignAsString = "Middle"
    Me.lblTitreCTRL_F8.Appearance = Appearance17
    Me.lblTitreCTRL_F8.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitreCTRL_F8.Location = New System.Drawing.Point(190, 313)
    Me.lblTitreCTRL_F8.Name = "lblTitreCTRL_F8"
    Me.lblTitreCTRL_F8.Size = New System.Drawing.Size(376, 22)
    Me.lblTitreCTRL_F8.TabIndex = 1
    Me.lblTitreCTRL_F8.Text = "Forçage + ignorer les anomalies"
    '
    'lblCTRL_F8
    '
    Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Appearance18.ForeColor = System.Drawing.Color.MediumBlue
    Appearance18.TextHAlignAsString = "Left"
    Appearance18.TextVAlignAsString = "Middle"
    Me.lblCTRL_F8.Appearance = Appearance18
    Me.lblCTRL_F8.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
    Me.lblCTRL_F8.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
    Me.lblCTRL_F8.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCTRL_F8.Location = New System.Drawing.Point(62, 311)
    Me.lblCTRL_F8.Name = "lblCTRL_F8"
    Me.lblCTRL_F8.Size = New System.Drawing.Size(128, 22)
    Me.lblCTRL_F8.TabIndex = 1
    Me.lblCTRL_F8.Text = "CTRL F8 ..."
    Me.lblCTRL_F8.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
    '
    'TS_Aide
    '
    Me.BackColor = System.Drawing.Color.SeaShell
    Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Controls.Add(Me.lblCTRL_F8)
    Me.Controls.Add(Me.lblTitreCTRL_F8)
    Me.Controls.Add(Me.cmdFermer)
    Me.Controls.Add(Me.lblTitreF1)
    Me.Controls.Add(Me.lblTitreF2)
    Me.Controls.Add(Me.lblTitreF3)
    Me.Controls.Add(Me.lblTitreF5)
    Me.Controls.Add(Me.lblTitreF8)
    Me.Controls.Add(Me.lblTitreCTRL_K)
    Me.Controls.Add(Me.lblTitreCTRL_M)
    Me.Controls.Add(Me.lblTitreCTRL_B)
    Me.Controls.Add(Me.UltraLabel12)
    Me.Controls.Add(Me.lblTitreCTRL_I)
    Me.Controls.Add(Me.lblF8)
    Me.Controls.Add(Me.lblF1)
    Me.Controls.Add(Me.lblF2)
    Me.Controls.Add(Me.lblF3)
    Me.Controls.Add(Me.lblF5)
    Me.Controls.Add(Me.lblCTRL_B)
    Me.Controls.Add(Me.lblCTRL_I)
    Me.Controls.Add(Me.lblCTRL_K)
    Me.Controls.Add(Me.lblCTRL_M)
    Me.Name = "TS_Aide"
    Me.Size = New System.Drawing.Size(684, 556)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents lblTitreF1 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblTitreF2 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblTitreF3 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblTitreF5 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblTitreF8 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblTitreCTRL_K As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblTitreCTRL_M As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblTitreCTRL_B As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents cmdFermer As Infragistics.Win.Misc.UltraButton
  Friend WithEvents lblTitreCTRL_I As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblF8 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblF1 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblF2 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblF3 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblF5 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblCTRL_B As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblCTRL_I As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblCTRL_K As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblCTRL_M As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblCTRL_F8 As Infragistics.Win.Misc.UltraLabel
  Friend WithEvents lblTitreCTRL_F8 As Infragistics.Win.Misc.UltraLabel

End Class
