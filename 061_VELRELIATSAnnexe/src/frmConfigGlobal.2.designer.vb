Partial Class frmConfigGlobal
    Inherits VELRELIA.Forms.PopupTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigGlobal))
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance126 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance127 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim _UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ce code vous permet de vous créer un compte sur l'espace" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "client tout en le rattachant à votre établissement.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance128 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim _UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ce code vous permet de vous créer un compte sur l'espace" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "client tout en le rattachant à votre établissement.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim _UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Les transactions bancaires respectent la norme SEPA. Autrement dit, elles utilisent les codes IBAN et BI" & _
                "C en remplacement des anciens codes RIB.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance134 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance136 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance137 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        lblTitreELRETRA.Location = New System.Drawing.Point(14, 289)
        lblTitreELRETRA.Name = "lblTitreELRETRA"
        lblTitreELRETRA.Size = New System.Drawing.Size(157, 13)
        lblTitreELRETRA.TabIndex = 15
        lblTitreELRETRA.Text = "Droits constatés"
        Appearance109.BackColor = System.Drawing.SystemColors.Window
        Appearance109.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance109.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceKiosk.Appearance = Appearance109
        Me.txtLicenceKiosk.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceKiosk.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceKiosk.Location = New System.Drawing.Point(175, 243)
        Me.txtLicenceKiosk.Name = "txtLicenceKiosk"
        Me.txtLicenceKiosk.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceKiosk.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceKiosk.TabIndex = 14
        '
        'lblTitreModule
        '
        Me.lblTitreModule.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreModule.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreModule.Location = New System.Drawing.Point(46, 27)
        Me.lblTitreModule.Name = "lblTitreModule"
        Me.lblTitreModule.Size = New System.Drawing.Size(57, 16)
        Me.lblTitreModule.TabIndex = 0
        Me.lblTitreModule.Text = "Modules"
        '
        'txtLicenceCB
        '
        Appearance110.BackColor = System.Drawing.SystemColors.Window
        Appearance110.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance110.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceCB.Appearance = Appearance110
        Me.txtLicenceCB.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceCB.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceCB.Location = New System.Drawing.Point(175, 264)
        Me.txtLicenceCB.Name = "txtLicenceCB"
        Me.txtLicenceCB.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceCB.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceCB.TabIndex = 14
        '
        'lblTitreGestClef
        '
        Me.lblTitreGestClef.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreGestClef.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGestClef.Location = New System.Drawing.Point(14, 205)
        Me.lblTitreGestClef.Name = "lblTitreGestClef"
        Me.lblTitreGestClef.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreGestClef.TabIndex = 0
        Me.lblTitreGestClef.Text = "GestClef"
        '
        'txtLicenceBail
        '
        Appearance111.BackColor = System.Drawing.SystemColors.Window
        Appearance111.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance111.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceBail.Appearance = Appearance111
        Me.txtLicenceBail.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceBail.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceBail.Location = New System.Drawing.Point(175, 222)
        Me.txtLicenceBail.Name = "txtLicenceBail"
        Me.txtLicenceBail.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceBail.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceBail.TabIndex = 14
        '
        'lblTitreCB
        '
        Me.lblTitreCB.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCB.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreCB.Location = New System.Drawing.Point(14, 268)
        Me.lblTitreCB.Name = "lblTitreCB"
        Me.lblTitreCB.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreCB.TabIndex = 0
        Me.lblTitreCB.Text = "Listing Code-barres"
        '
        'txtLicenceSelf
        '
        Appearance112.BackColor = System.Drawing.SystemColors.Window
        Appearance112.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance112.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceSelf.Appearance = Appearance112
        Me.txtLicenceSelf.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceSelf.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceSelf.Location = New System.Drawing.Point(175, 54)
        Me.txtLicenceSelf.Name = "txtLicenceSelf"
        Me.txtLicenceSelf.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceSelf.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceSelf.TabIndex = 1
        Me.txtLicenceSelf.Text = "VHHVA"
        '
        'txtLicenceReserv
        '
        Appearance113.BackColor = System.Drawing.SystemColors.Window
        Appearance113.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance113.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceReserv.Appearance = Appearance113
        Me.txtLicenceReserv.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceReserv.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceReserv.Location = New System.Drawing.Point(175, 75)
        Me.txtLicenceReserv.Name = "txtLicenceReserv"
        Me.txtLicenceReserv.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceReserv.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceReserv.TabIndex = 3
        '
        'lblTitreAcces
        '
        Me.lblTitreAcces.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreAcces.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAcces.Location = New System.Drawing.Point(14, 184)
        Me.lblTitreAcces.Name = "lblTitreAcces"
        Me.lblTitreAcces.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreAcces.TabIndex = 0
        Me.lblTitreAcces.Text = "Accès"
        '
        'updBornePhotocop
        '
        Appearance114.BackColor = System.Drawing.SystemColors.Window
        Appearance114.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance114.FontData.Name = "Verdana"
        Appearance114.ForeColor = System.Drawing.SystemColors.WindowText
        Me.updBornePhotocop.Appearance = Appearance114
        Me.updBornePhotocop.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.updBornePhotocop.Location = New System.Drawing.Point(264, 138)
        Me.updBornePhotocop.MaskInput = "nn"
        Me.updBornePhotocop.MaxValue = 15
        Me.updBornePhotocop.MinValue = 0
        Me.updBornePhotocop.Name = "updBornePhotocop"
        Me.updBornePhotocop.NullText = "1"
        Me.updBornePhotocop.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.updBornePhotocop.Size = New System.Drawing.Size(59, 22)
        Me.updBornePhotocop.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.updBornePhotocop.TabIndex = 10
        '
        'lblTitreKiosk
        '
        Me.lblTitreKiosk.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreKiosk.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreKiosk.Location = New System.Drawing.Point(14, 247)
        Me.lblTitreKiosk.Name = "lblTitreKiosk"
        Me.lblTitreKiosk.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreKiosk.TabIndex = 0
        Me.lblTitreKiosk.Text = "Kiosk"
        '
        'txtLicenceCafet
        '
        Appearance115.BackColor = System.Drawing.SystemColors.Window
        Appearance115.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance115.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceCafet.Appearance = Appearance115
        Me.txtLicenceCafet.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceCafet.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceCafet.Location = New System.Drawing.Point(175, 96)
        Me.txtLicenceCafet.Name = "txtLicenceCafet"
        Me.txtLicenceCafet.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceCafet.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceCafet.TabIndex = 5
        '
        'lblTitrePhotocop
        '
        Me.lblTitrePhotocop.BackColor = System.Drawing.Color.Transparent
        Me.lblTitrePhotocop.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitrePhotocop.Location = New System.Drawing.Point(14, 142)
        Me.lblTitrePhotocop.Name = "lblTitrePhotocop"
        Me.lblTitrePhotocop.Size = New System.Drawing.Size(157, 13)
        Me.lblTitrePhotocop.TabIndex = 0
        Me.lblTitrePhotocop.Text = "Photocopie"
        '
        'updBorneRetard
        '
        Appearance116.BackColor = System.Drawing.SystemColors.Window
        Appearance116.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance116.FontData.Name = "Verdana"
        Appearance116.ForeColor = System.Drawing.SystemColors.WindowText
        Me.updBorneRetard.Appearance = Appearance116
        Me.updBorneRetard.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.updBorneRetard.Location = New System.Drawing.Point(264, 117)
        Me.updBorneRetard.MaskInput = "nn"
        Me.updBorneRetard.MaxValue = 15
        Me.updBorneRetard.MinValue = 0
        Me.updBorneRetard.Name = "updBorneRetard"
        Me.updBorneRetard.NullText = "1"
        Me.updBorneRetard.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.updBorneRetard.Size = New System.Drawing.Size(59, 22)
        Me.updBorneRetard.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.updBorneRetard.TabIndex = 8
        '
        'lblTitreBail
        '
        Me.lblTitreBail.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreBail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreBail.Location = New System.Drawing.Point(14, 226)
        Me.lblTitreBail.Name = "lblTitreBail"
        Me.lblTitreBail.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreBail.TabIndex = 0
        Me.lblTitreBail.Text = "Bail"
        '
        'txtLicenceAide
        '
        Appearance117.BackColor = System.Drawing.SystemColors.Window
        Appearance117.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance117.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceAide.Appearance = Appearance117
        Me.txtLicenceAide.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceAide.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceAide.Location = New System.Drawing.Point(175, 159)
        Me.txtLicenceAide.Name = "txtLicenceAide"
        Me.txtLicenceAide.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceAide.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceAide.TabIndex = 11
        '
        'lblTitreRetard
        '
        Me.lblTitreRetard.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRetard.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRetard.Location = New System.Drawing.Point(14, 121)
        Me.lblTitreRetard.Name = "lblTitreRetard"
        Me.lblTitreRetard.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreRetard.TabIndex = 0
        Me.lblTitreRetard.Text = "Retard"
        '
        'updBorneCafet
        '
        Appearance118.BackColor = System.Drawing.SystemColors.Window
        Appearance118.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance118.FontData.Name = "Verdana"
        Appearance118.ForeColor = System.Drawing.SystemColors.WindowText
        Me.updBorneCafet.Appearance = Appearance118
        Me.updBorneCafet.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.updBorneCafet.Location = New System.Drawing.Point(264, 96)
        Me.updBorneCafet.MaskInput = "nn"
        Me.updBorneCafet.MaxValue = 15
        Me.updBorneCafet.MinValue = 0
        Me.updBorneCafet.Name = "updBorneCafet"
        Me.updBorneCafet.NullText = "1"
        Me.updBorneCafet.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.updBorneCafet.Size = New System.Drawing.Size(59, 22)
        Me.updBorneCafet.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.updBorneCafet.TabIndex = 6
        '
        'lblTitreAide
        '
        Me.lblTitreAide.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreAide.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAide.Location = New System.Drawing.Point(14, 163)
        Me.lblTitreAide.Name = "lblTitreAide"
        Me.lblTitreAide.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreAide.TabIndex = 0
        Me.lblTitreAide.Text = "Aide"
        '
        'updBorneReserv
        '
        Appearance119.BackColor = System.Drawing.SystemColors.Window
        Appearance119.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance119.FontData.Name = "Verdana"
        Appearance119.ForeColor = System.Drawing.SystemColors.WindowText
        Me.updBorneReserv.Appearance = Appearance119
        Me.updBorneReserv.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.updBorneReserv.Location = New System.Drawing.Point(264, 75)
        Me.updBorneReserv.MaskInput = "nn"
        Me.updBorneReserv.MaxValue = 15
        Me.updBorneReserv.MinValue = 0
        Me.updBorneReserv.Name = "updBorneReserv"
        Me.updBorneReserv.NullText = "1"
        Me.updBorneReserv.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.updBorneReserv.Size = New System.Drawing.Size(59, 22)
        Me.updBorneReserv.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.updBorneReserv.TabIndex = 4
        '
        'lblTitreCafet
        '
        Me.lblTitreCafet.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCafet.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCafet.Location = New System.Drawing.Point(14, 100)
        Me.lblTitreCafet.Name = "lblTitreCafet"
        Me.lblTitreCafet.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreCafet.TabIndex = 0
        Me.lblTitreCafet.Text = "Cafétéria"
        '
        'txtLicenceRetard
        '
        Appearance120.BackColor = System.Drawing.SystemColors.Window
        Appearance120.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance120.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceRetard.Appearance = Appearance120
        Me.txtLicenceRetard.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceRetard.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceRetard.Location = New System.Drawing.Point(175, 117)
        Me.txtLicenceRetard.Name = "txtLicenceRetard"
        Me.txtLicenceRetard.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceRetard.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceRetard.TabIndex = 7
        Me.txtLicenceRetard.Text = "XBTVD"
        '
        'grpSeparateur
        '
        Appearance121.BackColor = System.Drawing.Color.LightCyan
        Appearance121.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Appearance121.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.grpSeparateur.Appearance = Appearance121
        Me.grpSeparateur.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rounded
        Me.grpSeparateur.Location = New System.Drawing.Point(8, 44)
        Me.grpSeparateur.Name = "grpSeparateur"
        Me.grpSeparateur.Size = New System.Drawing.Size(344, 2)
        Me.grpSeparateur.TabIndex = 0
        '
        'updBorneSelf
        '
        Appearance122.BackColor = System.Drawing.SystemColors.Window
        Appearance122.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance122.FontData.Name = "Verdana"
        Appearance122.ForeColor = System.Drawing.SystemColors.WindowText
        Me.updBorneSelf.Appearance = Appearance122
        Me.updBorneSelf.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.updBorneSelf.Location = New System.Drawing.Point(264, 54)
        Me.updBorneSelf.MaskInput = "nn"
        Me.updBorneSelf.MaxValue = 15
        Me.updBorneSelf.MinValue = 0
        Me.updBorneSelf.Name = "updBorneSelf"
        Me.updBorneSelf.NullText = "1"
        Me.updBorneSelf.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.updBorneSelf.Size = New System.Drawing.Size(59, 22)
        Me.updBorneSelf.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.updBorneSelf.TabIndex = 2
        Me.updBorneSelf.Value = 1
        '
        'lblTitreReserv
        '
        Me.lblTitreReserv.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreReserv.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreReserv.Location = New System.Drawing.Point(14, 79)
        Me.lblTitreReserv.Name = "lblTitreReserv"
        Me.lblTitreReserv.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreReserv.TabIndex = 0
        Me.lblTitreReserv.Text = "Réservation"
        '
        'txtLicencePhotocop
        '
        Appearance123.BackColor = System.Drawing.SystemColors.Window
        Appearance123.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance123.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicencePhotocop.Appearance = Appearance123
        Me.txtLicencePhotocop.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicencePhotocop.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicencePhotocop.Location = New System.Drawing.Point(175, 138)
        Me.txtLicencePhotocop.Name = "txtLicencePhotocop"
        Me.txtLicencePhotocop.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicencePhotocop.Size = New System.Drawing.Size(67, 22)
        Me.txtLicencePhotocop.TabIndex = 9
        '
        'lblTitreNbBorne
        '
        Me.lblTitreNbBorne.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreNbBorne.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreNbBorne.Location = New System.Drawing.Point(253, 27)
        Me.lblTitreNbBorne.Name = "lblTitreNbBorne"
        Me.lblTitreNbBorne.Size = New System.Drawing.Size(83, 16)
        Me.lblTitreNbBorne.TabIndex = 0
        Me.lblTitreNbBorne.Text = "Nb de bornes"
        '
        'txtLicenceAcces
        '
        Appearance124.BackColor = System.Drawing.SystemColors.Window
        Appearance124.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance124.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceAcces.Appearance = Appearance124
        Me.txtLicenceAcces.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceAcces.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceAcces.Location = New System.Drawing.Point(175, 180)
        Me.txtLicenceAcces.Name = "txtLicenceAcces"
        Me.txtLicenceAcces.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceAcces.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceAcces.TabIndex = 12
        '
        'lblTitreLicence
        '
        Me.lblTitreLicence.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreLicence.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreLicence.Location = New System.Drawing.Point(175, 27)
        Me.lblTitreLicence.Name = "lblTitreLicence"
        Me.lblTitreLicence.Size = New System.Drawing.Size(67, 16)
        Me.lblTitreLicence.TabIndex = 0
        Me.lblTitreLicence.Text = "N° Licence"
        '
        'txtLicenceGestClef
        '
        Appearance125.BackColor = System.Drawing.SystemColors.Window
        Appearance125.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance125.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLicenceGestClef.Appearance = Appearance125
        Me.txtLicenceGestClef.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenceGestClef.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLicenceGestClef.Location = New System.Drawing.Point(175, 201)
        Me.txtLicenceGestClef.Name = "txtLicenceGestClef"
        Me.txtLicenceGestClef.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLicenceGestClef.Size = New System.Drawing.Size(67, 22)
        Me.txtLicenceGestClef.TabIndex = 13
        Me.txtLicenceGestClef.Text = "WNJUK"
        '
        'lblTitreSelf
        '
        Me.lblTitreSelf.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreSelf.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreSelf.Location = New System.Drawing.Point(14, 58)
        Me.lblTitreSelf.Name = "lblTitreSelf"
        Me.lblTitreSelf.Size = New System.Drawing.Size(157, 13)
        Me.lblTitreSelf.TabIndex = 0
        Me.lblTitreSelf.Text = "Self"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(391, 101)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(246, 180)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Le nombre de borne a été limité à " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "15 max. sinon, " & _
            "on dépasse la " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "capacité des champs dans la base" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " (TSC_Prix.Prix_Bo" & _
            "rne , Quota_Borne ...)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "= smallint =  (2^15)-1 = " & _
            "+ 32767" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label1.Visible = False
        '
        'lblTexte
        '
        Me.lblTexte.BackColor = System.Drawing.Color.Transparent
        Me.lblTexte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte.Location = New System.Drawing.Point(8, 18)
        Me.lblTexte.Name = "lblTexte"
        Me.lblTexte.Size = New System.Drawing.Size(521, 19)
        Me.lblTexte.TabIndex = 0
        Me.lblTexte.Text = "Pour activer un module, entrez le numéro de licence et le nombre de bornes utilisé" & _
            "es."
        '
        'tabPageConfig
        '
        Me.tabPageConfig.Controls.Add(Me.grpEspaceClient)
        Me.tabPageConfig.Controls.Add(Me.grpConfigGeneral)
        Me.tabPageConfig.Controls.Add(Me.grpConfigCommun)
        Me.tabPageConfig.Controls.Add(Me.grpFonctionnalite)
        Me.tabPageConfig.Controls.Add(Me.grpMode)
        Me.tabPageConfig.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfig.Name = "tabPageConfig"
        Me.tabPageConfig.Size = New System.Drawing.Size(656, 578)
        '
        'grpEspaceClient
        '
        Appearance126.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpEspaceClient.Appearance = Appearance126
        Me.grpEspaceClient.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpEspaceClient.Controls.Add(Me.UltraLabel1)
        Me.grpEspaceClient.Controls.Add(Me.txtCREC)
        Me.grpEspaceClient.Enabled = False
        Me.grpEspaceClient.Location = New System.Drawing.Point(339, 503)
        Me.grpEspaceClient.Name = "grpEspaceClient"
        Me.grpEspaceClient.Size = New System.Drawing.Size(292, 69)
        Me.grpEspaceClient.TabIndex = 14
        Me.grpEspaceClient.Text = "Espace Client"
        '
        'UltraLabel1
        '
        Appearance127.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel1.Appearance = Appearance127
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(10, 18)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(240, 15)
        Me.UltraLabel1.TabIndex = 8
        Me.UltraLabel1.Text = "Code de Rattachement à l'Espace Client :"
        _UltraToolTipInfo26.ToolTipText = "Ce code vous permet de vous créer un compte sur l'espace" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "client tout en le rattachant à" & _
            " votre établissement."
        Me.ToolTip.SetUltraToolTip(Me.UltraLabel1, _UltraToolTipInfo26)
        '
        'txtCREC
        '
        Appearance128.BackColor = System.Drawing.SystemColors.Window
        Appearance128.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance128.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance128.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtCREC.Appearance = Appearance128
        Me.txtCREC.BackColor = System.Drawing.SystemColors.Window
        Me.txtCREC.Location = New System.Drawing.Point(10, 36)
        Me.txtCREC.Name = "txtCREC"
        Me.txtCREC.ReadOnly = True
        Me.txtCREC.Size = New System.Drawing.Size(146, 22)
        Me.txtCREC.TabIndex = 5
        _UltraToolTipInfo27.ToolTipText = "Ce code vous permet de vous créer un compte sur l'espace" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "client tout en le rattachant à" & _
            " votre établissement."
        Me.ToolTip.SetUltraToolTip(Me.txtCREC, _UltraToolTipInfo27)
        '
        'grpConfigGeneral
        '
        Appearance129.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpConfigGeneral.Appearance = Appearance129
        Me.grpConfigGeneral.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpConfigGeneral.Controls.Add(Me.chkCollectiviteAlsaceAlias)
        Me.grpConfigGeneral.Controls.Add(Me.pnlPcServeur)
        Me.grpConfigGeneral.Controls.Add(Me.cboMoisDebutAnneeSco)
        Me.grpConfigGeneral.Controls.Add(Me.UltraLabel20)
        Me.grpConfigGeneral.Controls.Add(Me.lblConfigSemaine)
        Me.grpConfigGeneral.Controls.Add(Me.chkConfig_NormeSepa_IBANBIC)
        Me.grpConfigGeneral.Controls.Add(Me.chkConfig_Prioritaire_Use)
        Me.grpConfigGeneral.Controls.Add(Me.grpRepas)
        Me.grpConfigGeneral.Controls.Add(Me.lblTitreConfig_PCRef_Time)
        Me.grpConfigGeneral.Controls.Add(Me.lblTitreConfig_Monnaie)
        Me.grpConfigGeneral.Controls.Add(Me.chkConfig_Caution_Use)
        Me.grpConfigGeneral.Controls.Add(Me.txtConfig_PCRef_Time)
        Me.grpConfigGeneral.Controls.Add(Me.cboConfig_Monnaie)
        Me.grpConfigGeneral.Enabled = False
        Me.grpConfigGeneral.Location = New System.Drawing.Point(9, 9)
        Me.grpConfigGeneral.Name = "grpConfigGeneral"
        Me.grpConfigGeneral.Size = New System.Drawing.Size(312, 535)
        Me.grpConfigGeneral.TabIndex = 1
        Me.grpConfigGeneral.Text = "Configuration générale"
        '
        'chkCollectiviteAlsaceAlias
        '
        Me.chkCollectiviteAlsaceAlias.Location = New System.Drawing.Point(16, 493)
        Me.chkCollectiviteAlsaceAlias.Name = "chkCollectiviteAlsaceAlias"
        Me.chkCollectiviteAlsaceAlias.Size = New System.Drawing.Size(201, 17)
        Me.chkCollectiviteAlsaceAlias.TabIndex = 21
        Me.chkCollectiviteAlsaceAlias.Text = "Activer le module Alsace"
        Me.chkCollectiviteAlsaceAlias.UseVisualStyleBackColor = True
        '
        'pnlPcServeur
        '
        Me.pnlPcServeur.BackColor = System.Drawing.Color.Transparent
        Me.pnlPcServeur.Controls.Add(Me.cmdPcServeur)
        Me.pnlPcServeur.Controls.Add(Me.lblTitrePcServeur)
        Me.pnlPcServeur.Controls.Add(Me.cboPcServeur)
        Me.pnlPcServeur.Location = New System.Drawing.Point(6, 159)
        Me.pnlPcServeur.Name = "pnlPcServeur"
        Me.pnlPcServeur.Size = New System.Drawing.Size(304, 100)
        Me.pnlPcServeur.TabIndex = 13
        '
        'cmdPcServeur
        '
        Appearance130.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        Me.cmdPcServeur.Appearance = Appearance130
        Me.cmdPcServeur.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPcServeur.Location = New System.Drawing.Point(12, 70)
        Me.cmdPcServeur.Name = "cmdPcServeur"
        Me.cmdPcServeur.Size = New System.Drawing.Size(261, 27)
        Me.cmdPcServeur.TabIndex = 11
        Me.cmdPcServeur.Text = "Définir ce poste en tant que PC de Synchro"
        '
        'lblTitrePcServeur
        '
        Me.lblTitrePcServeur.BackColor = System.Drawing.Color.Transparent
        Me.lblTitrePcServeur.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitrePcServeur.Location = New System.Drawing.Point(7, 5)
        Me.lblTitrePcServeur.Name = "lblTitrePcServeur"
        Me.lblTitrePcServeur.Size = New System.Drawing.Size(296, 31)
        Me.lblTitrePcServeur.TabIndex = 9
        Me.lblTitrePcServeur.Text = "Nom du PC de Synchro (poste désigné pour" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "synchroniser les données d" & _
            "e l'espace numérique)."
        '
        'cboPcServeur
        '
        Appearance131.BackColor = System.Drawing.SystemColors.Window
        Appearance131.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance131.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance131.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboPcServeur.Appearance = Appearance131
        Me.cboPcServeur.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboPcServeur.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPcServeur.Location = New System.Drawing.Point(12, 42)
        Me.cboPcServeur.MRUList = New Object() {"ValueListItem0"}
        Me.cboPcServeur.Name = "cboPcServeur"
        Me.cboPcServeur.Size = New System.Drawing.Size(261, 22)
        Me.cboPcServeur.TabIndex = 10
        '
        'cboMoisDebutAnneeSco
        '
        Me.cboMoisDebutAnneeSco.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMoisDebutAnneeSco.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboMoisDebutAnneeSco.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboMoisDebutAnneeSco.Location = New System.Drawing.Point(209, 270)
        Me.cboMoisDebutAnneeSco.Name = "cboMoisDebutAnneeSco"
        Me.cboMoisDebutAnneeSco.Size = New System.Drawing.Size(92, 23)
        Me.cboMoisDebutAnneeSco.TabIndex = 20
        '
        'UltraLabel20
        '
        Me.UltraLabel20.AutoSize = True
        Me.UltraLabel20.Location = New System.Drawing.Point(16, 275)
        Me.UltraLabel20.Name = "UltraLabel20"
        Me.UltraLabel20.Size = New System.Drawing.Size(184, 15)
        Me.UltraLabel20.TabIndex = 19
        Me.UltraLabel20.Text = "Bascule d'année scolaire au 1er"
        '
        'lblConfigSemaine
        '
        Appearance132.ForeColor = System.Drawing.Color.Blue
        Appearance132.ForeColorDisabled = System.Drawing.Color.Blue
        Me.lblConfigSemaine.Appearance = Appearance132
        Me.lblConfigSemaine.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblConfigSemaine.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblConfigSemaine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblConfigSemaine.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblConfigSemaine.Location = New System.Drawing.Point(16, 320)
        Me.lblConfigSemaine.Name = "lblConfigSemaine"
        Me.lblConfigSemaine.Size = New System.Drawing.Size(263, 28)
        Me.lblConfigSemaine.TabIndex = 0
        Me.lblConfigSemaine.Text = "Gestion des semaines, voir le menu Configuration / Grilles d'accès Self."
        '
        'chkConfig_NormeSepa_IBANBIC
        '
        Appearance133.FontData.Name = "Verdana"
        Appearance133.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfig_NormeSepa_IBANBIC.Appearance = Appearance133
        Me.chkConfig_NormeSepa_IBANBIC.BackColor = System.Drawing.Color.Transparent
        Me.chkConfig_NormeSepa_IBANBIC.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfig_NormeSepa_IBANBIC.Checked = True
        Me.chkConfig_NormeSepa_IBANBIC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkConfig_NormeSepa_IBANBIC.Location = New System.Drawing.Point(16, 296)
        Me.chkConfig_NormeSepa_IBANBIC.Name = "chkConfig_NormeSepa_IBANBIC"
        Me.chkConfig_NormeSepa_IBANBIC.Size = New System.Drawing.Size(272, 18)
        Me.chkConfig_NormeSepa_IBANBIC.TabIndex = 8
        Me.chkConfig_NormeSepa_IBANBIC.Text = "Transactions bancaires à la norme SEPA"
        _UltraToolTipInfo28.ToolTipText = "Les transactions bancaires respectent la norme SEPA. Autrement dit, elles utilisen" & _
            "t les codes IBAN et BIC en remplacement des anciens codes RIB."
        Me.ToolTip.SetUltraToolTip(Me.chkConfig_NormeSepa_IBANBIC, _UltraToolTipInfo28)
        '
        'chkConfig_Prioritaire_Use
        '
        Appearance134.FontData.Name = "Verdana"
        Appearance134.ForeColor = System.Drawing.Color.Red
        Appearance134.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfig_Prioritaire_Use.Appearance = Appearance134
        Me.chkConfig_Prioritaire_Use.BackColor = System.Drawing.Color.Transparent
        Me.chkConfig_Prioritaire_Use.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfig_Prioritaire_Use.Location = New System.Drawing.Point(16, 464)
        Me.chkConfig_Prioritaire_Use.Name = "chkConfig_Prioritaire_Use"
        Me.chkConfig_Prioritaire_Use.Size = New System.Drawing.Size(272, 18)
        Me.chkConfig_Prioritaire_Use.TabIndex = 7
        Me.chkConfig_Prioritaire_Use.Text = "Gérer les Convives prioritaires"
        Me.chkConfig_Prioritaire_Use.Visible = False
        '
        'grpRepas
        '
        Appearance135.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpRepas.Appearance = Appearance135
        Me.grpRepas.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpRepas.Controls.Add(Me.txtConfig_Pdj_Debut)
        Me.grpRepas.Controls.Add(Me.lblAColl)
        Me.grpRepas.Controls.Add(Me.lblAPdj)
        Me.grpRepas.Controls.Add(Me.lblADej)
        Me.grpRepas.Controls.Add(Me.lblAGout)
        Me.grpRepas.Controls.Add(Me.lblADin)
        Me.grpRepas.Controls.Add(Me.txtConfig_Coll_Debut)
        Me.grpRepas.Controls.Add(Me.txtConfig_Dej_Debut)
        Me.grpRepas.Controls.Add(Me.txtConfig_Gout_Debut)
        Me.grpRepas.Controls.Add(Me.txtConfig_Din_Debut)
        Me.grpRepas.Controls.Add(Me.txtConfig_Pdj_Fin)
        Me.grpRepas.Controls.Add(Me.txtConfig_Coll_Fin)
        Me.grpRepas.Controls.Add(Me.txtConfig_Dej_Fin)
        Me.grpRepas.Controls.Add(Me.txtConfig_Gout_Fin)
        Me.grpRepas.Controls.Add(Me.txtConfig_Din_Fin)
        Me.grpRepas.Controls.Add(Me.chkConfig_Pdj_Use)
        Me.grpRepas.Controls.Add(Me.chkConfig_Coll_Use)
        Me.grpRepas.Controls.Add(Me.chkConfig_Dej_Use)
        Me.grpRepas.Controls.Add(Me.chkConfig_Gout_Use)
        Me.grpRepas.Controls.Add(Me.chkConfig_Extra_Use)
        Me.grpRepas.Controls.Add(Me.chkConfig_Din_Use)
        Me.grpRepas.Location = New System.Drawing.Point(16, 19)
        Me.grpRepas.Name = "grpRepas"
        Me.grpRepas.Size = New System.Drawing.Size(263, 138)
        Me.grpRepas.TabIndex = 1
        Me.grpRepas.Text = "Repas"
        '
        'txtConfig_Pdj_Debut
        '
        Appearance136.BackColor = System.Drawing.SystemColors.Window
        Appearance136.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance136.FontData.BoldAsString = "False"
        Appearance136.FontData.Name = "Verdana"
        Appearance136.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance136.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtConfig_Pdj_Debut.Appearance = Appearance136
        Me.txtConfig_Pdj_Debut.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtConfig_Pdj_Debut.Location = New System.Drawing.Point(130, 18)
        Me.txtConfig_Pdj_Debut.Name = "txtConfig_Pdj_Debut"
        Me.txtConfig_Pdj_Debut.Size = New System.Drawing.Size(42, 21)
        Me.txtConfig_Pdj_Debut.TabIndex = 2
        Me.txtConfig_Pdj_Debut.Text = ":"
        '
        'lblAColl
        '
        Me.lblAColl.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblAColl.ForeColor = System.Drawing.Color.Black
        Me.lblAColl.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAColl.Location = New System.Drawing.Point(180, 41)
        Me.lblAColl.Name = "lblAColl"
        Me.lblAColl.Size = New System.Drawing.Size(18, 14)
        Me.lblAColl.TabIndex = 0
        Me.lblAColl.Text = "à"
        '
        'lblAPdj
        '
        Me.lblAPdj.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblAPdj.ForeColor = System.Drawing.Color.Black
        Me.lblAPdj.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAPdj.Location = New System.Drawing.Point(180, 22)
        Me.lblAPdj.Name = "lblAPdj"
        Me.lblAPdj.Size = New System.Drawing.Size(18, 14)
        Me.lblAPdj.TabIndex = 0
        Me.lblAPdj.Text = "à"
        '
        'lblADej
        '
        Me.lblADej.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblADej.ForeColor = System.Drawing.Color.Black
        Me.lblADej.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblADej.Location = New System.Drawing.Point(180, 60)
        Me.lblADej.Name = "lblADej"
        Me.lblADej.Size = New System.Drawing.Size(18, 14)
        Me.lblADej.TabIndex = 0
        Me.lblADej.Text = "à"
        '
        'lblAGout
        '
        Me.lblAGout.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblAGout.ForeColor = System.Drawing.Color.Black
        Me.lblAGout.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAGout.Location = New System.Drawing.Point(180, 79)
        Me.lblAGout.Name = "lblAGout"
        Me.lblAGout.Size = New System.Drawing.Size(18, 14)
        Me.lblAGout.TabIndex = 0
        Me.lblAGout.Text = "à"
        '
        'lblADin
        '
        Me.lblADin.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblADin.ForeColor = System.Drawing.Color.Black
        Me.lblADin.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblADin.Location = New System.Drawing.Point(180, 98)
        Me.lblADin.Name = "lblADin"
        Me.lblADin.Size = New System.Drawing.Size(18, 14)
        Me.lblADin.TabIndex = 0
        Me.lblADin.Text = "à"
        '
        'txtConfig_Coll_Debut
        '
        Appearance137.BackColor = System.Drawing.SystemColors.Window
        Appearance137.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance137.FontData.BoldAsString = "False"
        Appearance137.FontData.Name = "Verdana"
        Appearance137.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance137.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtConfig_Coll_Debut.Appearance = Appearance137
        Me.txtConfig_Coll_Debut.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtConfig_Coll_Debut.Location = New System.Drawing.Point(130, 37)
        Me.txtConfig_Coll_Debut.Name = "txtConfig_Coll_Debut"
    End Sub

End Class
