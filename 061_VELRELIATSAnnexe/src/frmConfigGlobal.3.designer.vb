Partial Class frmConfigGlobal
    Inherits VELRELIA.Forms.PopupTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de codes.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigGlobal))
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Les numéros de BE se suivent d'un établissement à l'autre :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Collège : BE 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lycée : BE 2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lycée" & _
                " : BE 3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Collège : BE 4" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "De même pour les FQE.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Pas de distinction d' Établissement pour les diverses configurations.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("En cochant cette case, le calcul des droits aux aides variables" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "utilisera non pas le quotient familial des parents mais leur" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "revenu fiscal e" & _
                "t le nombre d'enfants à charge.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("En activant cette fonctionnalité, vous pourrez définir" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "des fonctionnements propres aux cantines gérées par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "des sociétés extérieures telles que ELIOR.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("En activant cette fonctionnalité, vous pourrez définir" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "des messages à afficher lorsque l'utilisateur concerné" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "se connectera à LorbeVo.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("En activant cette fonctionnalité, vous pourrez consulter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "directement dans LorbeVo la liste des personnes à" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "qui la main n'a pas encore été utilisée sur un lecteur.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gestion de majorations (pénalités).", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Utilisations avancée des plages horaires.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type de personnes en plus des Élèves et des Commensaux.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Planning de présence d'une personnes dans l'Établissements", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gestion des quotas de passage ou de consommations.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Débit d'une somme au passage d'une carte sur un lecteur d'accès.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gestion des correspondants pour les élèves.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.txtConfig_Coll_Debut.Size = New System.Drawing.Size(42, 21)
        Me.txtConfig_Coll_Debut.TabIndex = 5
        Me.txtConfig_Coll_Debut.Text = ":"
        '
        'txtConfig_Dej_Debut
        '
        Appearance99.BackColor = System.Drawing.SystemColors.Window
        Appearance99.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance99.FontData.BoldAsString = "False"
        Appearance99.FontData.Name = "Verdana"
        Appearance99.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance99.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtConfig_Dej_Debut.Appearance = Appearance99
        Me.txtConfig_Dej_Debut.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtConfig_Dej_Debut.Location = New System.Drawing.Point(130, 56)
        Me.txtConfig_Dej_Debut.Name = "txtConfig_Dej_Debut"
        Me.txtConfig_Dej_Debut.Size = New System.Drawing.Size(42, 21)
        Me.txtConfig_Dej_Debut.TabIndex = 8
        Me.txtConfig_Dej_Debut.Text = ":"
        '
        'txtConfig_Gout_Debut
        '
        Appearance100.BackColor = System.Drawing.SystemColors.Window
        Appearance100.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance100.FontData.BoldAsString = "False"
        Appearance100.FontData.Name = "Verdana"
        Appearance100.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance100.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtConfig_Gout_Debut.Appearance = Appearance100
        Me.txtConfig_Gout_Debut.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtConfig_Gout_Debut.Location = New System.Drawing.Point(130, 75)
        Me.txtConfig_Gout_Debut.Name = "txtConfig_Gout_Debut"
        Me.txtConfig_Gout_Debut.Size = New System.Drawing.Size(42, 21)
        Me.txtConfig_Gout_Debut.TabIndex = 11
        Me.txtConfig_Gout_Debut.Text = ":"
        '
        'txtConfig_Din_Debut
        '
        Appearance57.BackColor = System.Drawing.SystemColors.Window
        Appearance57.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance57.FontData.BoldAsString = "False"
        Appearance57.FontData.Name = "Verdana"
        Appearance57.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance57.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtConfig_Din_Debut.Appearance = Appearance57
        Me.txtConfig_Din_Debut.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtConfig_Din_Debut.Location = New System.Drawing.Point(130, 94)
        Me.txtConfig_Din_Debut.Name = "txtConfig_Din_Debut"
        Me.txtConfig_Din_Debut.Size = New System.Drawing.Size(42, 21)
        Me.txtConfig_Din_Debut.TabIndex = 14
        Me.txtConfig_Din_Debut.Text = ":"
        '
        'txtConfig_Pdj_Fin
        '
        Appearance101.BackColor = System.Drawing.SystemColors.Window
        Appearance101.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance101.FontData.BoldAsString = "False"
        Appearance101.FontData.Name = "Verdana"
        Appearance101.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance101.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtConfig_Pdj_Fin.Appearance = Appearance101
        Me.txtConfig_Pdj_Fin.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtConfig_Pdj_Fin.Location = New System.Drawing.Point(202, 18)
        Me.txtConfig_Pdj_Fin.Name = "txtConfig_Pdj_Fin"
        Me.txtConfig_Pdj_Fin.Size = New System.Drawing.Size(42, 21)
        Me.txtConfig_Pdj_Fin.TabIndex = 3
        Me.txtConfig_Pdj_Fin.Text = ":"
        '
        'txtConfig_Coll_Fin
        '
        Appearance102.BackColor = System.Drawing.SystemColors.Window
        Appearance102.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance102.FontData.BoldAsString = "False"
        Appearance102.FontData.Name = "Verdana"
        Appearance102.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance102.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtConfig_Coll_Fin.Appearance = Appearance102
        Me.txtConfig_Coll_Fin.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtConfig_Coll_Fin.Location = New System.Drawing.Point(202, 37)
        Me.txtConfig_Coll_Fin.Name = "txtConfig_Coll_Fin"
        Me.txtConfig_Coll_Fin.Size = New System.Drawing.Size(42, 21)
        Me.txtConfig_Coll_Fin.TabIndex = 6
        Me.txtConfig_Coll_Fin.Text = ":"
        '
        'txtConfig_Dej_Fin
        '
        Appearance103.BackColor = System.Drawing.SystemColors.Window
        Appearance103.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance103.FontData.BoldAsString = "False"
        Appearance103.FontData.Name = "Verdana"
        Appearance103.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance103.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtConfig_Dej_Fin.Appearance = Appearance103
        Me.txtConfig_Dej_Fin.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtConfig_Dej_Fin.Location = New System.Drawing.Point(202, 56)
        Me.txtConfig_Dej_Fin.Name = "txtConfig_Dej_Fin"
        Me.txtConfig_Dej_Fin.Size = New System.Drawing.Size(42, 21)
        Me.txtConfig_Dej_Fin.TabIndex = 9
        Me.txtConfig_Dej_Fin.Text = ":"
        '
        'txtConfig_Gout_Fin
        '
        Appearance104.BackColor = System.Drawing.SystemColors.Window
        Appearance104.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance104.FontData.BoldAsString = "False"
        Appearance104.FontData.Name = "Verdana"
        Appearance104.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance104.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtConfig_Gout_Fin.Appearance = Appearance104
        Me.txtConfig_Gout_Fin.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtConfig_Gout_Fin.Location = New System.Drawing.Point(202, 75)
        Me.txtConfig_Gout_Fin.Name = "txtConfig_Gout_Fin"
        Me.txtConfig_Gout_Fin.Size = New System.Drawing.Size(42, 21)
        Me.txtConfig_Gout_Fin.TabIndex = 12
        Me.txtConfig_Gout_Fin.Text = ":"
        '
        'txtConfig_Din_Fin
        '
        Appearance105.BackColor = System.Drawing.SystemColors.Window
        Appearance105.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance105.FontData.BoldAsString = "False"
        Appearance105.FontData.Name = "Verdana"
        Appearance105.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance105.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtConfig_Din_Fin.Appearance = Appearance105
        Me.txtConfig_Din_Fin.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtConfig_Din_Fin.Location = New System.Drawing.Point(202, 94)
        Me.txtConfig_Din_Fin.Name = "txtConfig_Din_Fin"
        Me.txtConfig_Din_Fin.Size = New System.Drawing.Size(42, 21)
        Me.txtConfig_Din_Fin.TabIndex = 15
        Me.txtConfig_Din_Fin.Text = ":"
        '
        'chkConfig_Pdj_Use
        '
        Appearance106.FontData.BoldAsString = "False"
        Appearance106.FontData.Name = "Verdana"
        Appearance106.ForeColor = System.Drawing.Color.Black
        Appearance106.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfig_Pdj_Use.Appearance = Appearance106
        Me.chkConfig_Pdj_Use.BackColor = System.Drawing.Color.Transparent
        Me.chkConfig_Pdj_Use.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfig_Pdj_Use.Location = New System.Drawing.Point(20, 22)
        Me.chkConfig_Pdj_Use.Name = "chkConfig_Pdj_Use"
        Me.chkConfig_Pdj_Use.Size = New System.Drawing.Size(123, 16)
        Me.chkConfig_Pdj_Use.TabIndex = 1
        Me.chkConfig_Pdj_Use.Tag = "1"
        Me.chkConfig_Pdj_Use.Text = "Petit déjeuner"
        '
        'chkConfig_Coll_Use
        '
        Appearance107.FontData.BoldAsString = "False"
        Appearance107.FontData.Name = "Verdana"
        Appearance107.ForeColor = System.Drawing.Color.Black
        Appearance107.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfig_Coll_Use.Appearance = Appearance107
        Me.chkConfig_Coll_Use.BackColor = System.Drawing.Color.Transparent
        Me.chkConfig_Coll_Use.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfig_Coll_Use.Location = New System.Drawing.Point(20, 40)
        Me.chkConfig_Coll_Use.Name = "chkConfig_Coll_Use"
        Me.chkConfig_Coll_Use.Size = New System.Drawing.Size(123, 16)
        Me.chkConfig_Coll_Use.TabIndex = 4
        Me.chkConfig_Coll_Use.Tag = "2"
        Me.chkConfig_Coll_Use.Text = "Collation"
        '
        'chkConfig_Dej_Use
        '
        Appearance108.FontData.BoldAsString = "False"
        Appearance108.FontData.Name = "Verdana"
        Appearance108.ForeColor = System.Drawing.Color.Black
        Appearance108.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfig_Dej_Use.Appearance = Appearance108
        Me.chkConfig_Dej_Use.BackColor = System.Drawing.Color.Transparent
        Me.chkConfig_Dej_Use.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfig_Dej_Use.Location = New System.Drawing.Point(20, 58)
        Me.chkConfig_Dej_Use.Name = "chkConfig_Dej_Use"
        Me.chkConfig_Dej_Use.Size = New System.Drawing.Size(123, 16)
        Me.chkConfig_Dej_Use.TabIndex = 7
        Me.chkConfig_Dej_Use.Tag = "3"
        Me.chkConfig_Dej_Use.Text = "Déjeuner"
        '
        'chkConfig_Gout_Use
        '
        Appearance109.FontData.BoldAsString = "False"
        Appearance109.FontData.Name = "Verdana"
        Appearance109.ForeColor = System.Drawing.Color.Black
        Appearance109.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfig_Gout_Use.Appearance = Appearance109
        Me.chkConfig_Gout_Use.BackColor = System.Drawing.Color.Transparent
        Me.chkConfig_Gout_Use.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfig_Gout_Use.Location = New System.Drawing.Point(20, 76)
        Me.chkConfig_Gout_Use.Name = "chkConfig_Gout_Use"
        Me.chkConfig_Gout_Use.Size = New System.Drawing.Size(123, 16)
        Me.chkConfig_Gout_Use.TabIndex = 10
        Me.chkConfig_Gout_Use.Tag = "4"
        Me.chkConfig_Gout_Use.Text = "Goûter"
        '
        'chkConfig_Extra_Use
        '
        Appearance111.FontData.BoldAsString = "False"
        Appearance111.FontData.Name = "Verdana"
        Appearance111.ForeColor = System.Drawing.Color.Black
        Appearance111.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfig_Extra_Use.Appearance = Appearance111
        Me.chkConfig_Extra_Use.BackColor = System.Drawing.Color.Transparent
        Me.chkConfig_Extra_Use.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfig_Extra_Use.Location = New System.Drawing.Point(20, 116)
        Me.chkConfig_Extra_Use.Name = "chkConfig_Extra_Use"
        Me.chkConfig_Extra_Use.Size = New System.Drawing.Size(123, 16)
        Me.chkConfig_Extra_Use.TabIndex = 16
        Me.chkConfig_Extra_Use.Tag = "18"
        Me.chkConfig_Extra_Use.Text = "Extra"
        '
        'chkConfig_Din_Use
        '
        Appearance112.FontData.BoldAsString = "False"
        Appearance112.FontData.Name = "Verdana"
        Appearance112.ForeColor = System.Drawing.Color.Black
        Appearance112.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfig_Din_Use.Appearance = Appearance112
        Me.chkConfig_Din_Use.BackColor = System.Drawing.Color.Transparent
        Me.chkConfig_Din_Use.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfig_Din_Use.Location = New System.Drawing.Point(20, 94)
        Me.chkConfig_Din_Use.Name = "chkConfig_Din_Use"
        Me.chkConfig_Din_Use.Size = New System.Drawing.Size(123, 16)
        Me.chkConfig_Din_Use.TabIndex = 13
        Me.chkConfig_Din_Use.Tag = "5"
        Me.chkConfig_Din_Use.Text = "Dîner"
        '
        'lblTitreConfig_PCRef_Time
        '
        Appearance113.ForeColor = System.Drawing.Color.Red
        Appearance113.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreConfig_PCRef_Time.Appearance = Appearance113
        Me.lblTitreConfig_PCRef_Time.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfig_PCRef_Time.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreConfig_PCRef_Time.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreConfig_PCRef_Time.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfig_PCRef_Time.Location = New System.Drawing.Point(16, 366)
        Me.lblTitreConfig_PCRef_Time.Name = "lblTitreConfig_PCRef_Time"
        Me.lblTitreConfig_PCRef_Time.Size = New System.Drawing.Size(268, 18)
        Me.lblTitreConfig_PCRef_Time.TabIndex = 0
        Me.lblTitreConfig_PCRef_Time.Text = "PC de référence pour ajustement date/Heure"
        Me.lblTitreConfig_PCRef_Time.Visible = False
        '
        'lblTitreConfig_Monnaie
        '
        Appearance114.ForeColor = System.Drawing.Color.Red
        Appearance114.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreConfig_Monnaie.Appearance = Appearance114
        Me.lblTitreConfig_Monnaie.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreConfig_Monnaie.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreConfig_Monnaie.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitreConfig_Monnaie.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfig_Monnaie.Location = New System.Drawing.Point(16, 416)
        Me.lblTitreConfig_Monnaie.Name = "lblTitreConfig_Monnaie"
        Me.lblTitreConfig_Monnaie.Size = New System.Drawing.Size(107, 18)
        Me.lblTitreConfig_Monnaie.TabIndex = 0
        Me.lblTitreConfig_Monnaie.Text = "Monnaie utilisée"
        Me.lblTitreConfig_Monnaie.Visible = False
        '
        'chkConfig_Caution_Use
        '
        Appearance115.FontData.Name = "Verdana"
        Appearance115.ForeColor = System.Drawing.Color.Red
        Appearance115.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkConfig_Caution_Use.Appearance = Appearance115
        Me.chkConfig_Caution_Use.BackColor = System.Drawing.Color.Transparent
        Me.chkConfig_Caution_Use.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkConfig_Caution_Use.Location = New System.Drawing.Point(16, 440)
        Me.chkConfig_Caution_Use.Name = "chkConfig_Caution_Use"
        Me.chkConfig_Caution_Use.Size = New System.Drawing.Size(272, 18)
        Me.chkConfig_Caution_Use.TabIndex = 6
        Me.chkConfig_Caution_Use.Text = "Utiliser les cautions pour le module clefs"
        Me.chkConfig_Caution_Use.Visible = False
        '
        'txtConfig_PCRef_Time
        '
        appearance116.BackColor = System.Drawing.SystemColors.Window
        appearance116.BackColorDisabled = System.Drawing.SystemColors.Window
        appearance116.ForeColor = System.Drawing.Color.Red
        appearance116.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtConfig_PCRef_Time.Appearance = appearance116
        Me.txtConfig_PCRef_Time.BackColor = System.Drawing.SystemColors.Window
        EditorButton3.Text = "..."
        Me.txtConfig_PCRef_Time.ButtonsRight.Add(EditorButton3)
        Me.txtConfig_PCRef_Time.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtConfig_PCRef_Time.Location = New System.Drawing.Point(16, 384)
        Me.txtConfig_PCRef_Time.MaxLength = 50
        Me.txtConfig_PCRef_Time.Name = "txtConfig_PCRef_Time"
        Me.txtConfig_PCRef_Time.ReadOnly = True
        Me.txtConfig_PCRef_Time.Size = New System.Drawing.Size(263, 22)
        Me.txtConfig_PCRef_Time.TabIndex = 3
        Me.txtConfig_PCRef_Time.Visible = False
        '
        'cboConfig_Monnaie
        '
        appearance117.BackColor = System.Drawing.SystemColors.Window
        appearance117.BackColorDisabled = System.Drawing.SystemColors.Window
        appearance117.ForeColor = System.Drawing.Color.Red
        appearance117.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboConfig_Monnaie.Appearance = appearance117
        ValueListItem9.DataValue = "ValueListItem0"
        ValueListItem9.DisplayText = "$"
        ValueListItem10.DataValue = "ValueListItem1"
        ValueListItem10.DisplayText = "€"
        ValueListItem11.DataValue = "ValueListItem2"
        ValueListItem11.DisplayText = "£"
        ValueListItem12.DataValue = "ValueListItem3"
        ValueListItem12.DisplayText = "F"
        Me.cboConfig_Monnaie.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem9, ValueListItem10, ValueListItem11, ValueListItem12})
        Me.cboConfig_Monnaie.Location = New System.Drawing.Point(129, 412)
        Me.cboConfig_Monnaie.MaxLength = 1
        Me.cboConfig_Monnaie.Name = "cboConfig_Monnaie"
        Me.cboConfig_Monnaie.Size = New System.Drawing.Size(45, 22)
        Me.cboConfig_Monnaie.TabIndex = 5
        Me.cboConfig_Monnaie.Visible = False
        '
        'grpConfigCommun
        '
        Appearance3.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpConfigCommun.Appearance = Appearance3
        Me.grpConfigCommun.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpConfigCommun.Controls.Add(Me.chkConfigNumBeFqeCommun)
        Me.grpConfigCommun.Controls.Add(Me.lblConfigCommune)
        Me.grpConfigCommun.Controls.Add(Me.chkConfigSelfCommun)
        Me.grpConfigCommun.Controls.Add(Me.chkConfigAccesCommun)
        Me.grpConfigCommun.Controls.Add(Me.chkConfigCJCommun)
        Me.grpConfigCommun.Controls.Add(Me.chkConfigReservCommun)
        Me.grpConfigCommun.Controls.Add(Me.chkConfigEtabCommun)
        Me.grpConfigCommun.Controls.Add(Me.chkConfigCafetCommun)
        Me.grpConfigCommun.Enabled = False
        Me.grpConfigCommun.Location = New System.Drawing.Point(339, 348)
        Me.grpConfigCommun.Name = "grpConfigCommun"
        Me.grpConfigCommun.Size = New System.Drawing.Size(292, 149)
        Me.grpConfigCommun.TabIndex = 4
        Me.grpConfigCommun.Text = "Configurations Communes"
        '
        'chkConfigNumBeFqeCommun
        '
        Me.chkConfigNumBeFqeCommun.BackColor = System.Drawing.Color.Transparent
        Me.chkConfigNumBeFqeCommun.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConfigNumBeFqeCommun.Location = New System.Drawing.Point(21, 119)
        Me.chkConfigNumBeFqeCommun.Name = "chkConfigNumBeFqeCommun"
        Me.chkConfigNumBeFqeCommun.Size = New System.Drawing.Size(246, 18)
        Me.chkConfigNumBeFqeCommun.TabIndex = 7
        Me.chkConfigNumBeFqeCommun.Text = "Numérotations comptables (BE, FQE)"
        UltraToolTipInfo25.ToolTipText = "Les numéros de BE se suivent d'un établissement à l'autre :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Collège : BE 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lycée : BE 2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lycée" & _
        " : BE 3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Collège : BE 4" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "De même pour les FQE."
        Me.ToolTip.SetUltraToolTip(Me.chkConfigNumBeFqeCommun, UltraToolTipInfo25)
        Me.chkConfigNumBeFqeCommun.UseVisualStyleBackColor = False
        '
        'lblConfigCommune
        '
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblConfigCommune.Appearance = Appearance6
        Me.lblConfigCommune.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfigCommune.Location = New System.Drawing.Point(10, 23)
        Me.lblConfigCommune.Name = "lblConfigCommune"
        Me.lblConfigCommune.Size = New System.Drawing.Size(253, 27)
        Me.lblConfigCommune.TabIndex = 0
        Me.lblConfigCommune.Text = "Utiliser des paramètres communs à tous les Etablissements pour les configurations" & _
            " :"
        UltraToolTipInfo26.ToolTipText = "Pas de distinction d' Établissement pour les diverses configurations."
        Me.ToolTip.SetUltraToolTip(Me.lblConfigCommune, UltraToolTipInfo26)
        '
        'chkConfigSelfCommun
        '
        Me.chkConfigSelfCommun.BackColor = System.Drawing.Color.Transparent
        Me.chkConfigSelfCommun.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConfigSelfCommun.Location = New System.Drawing.Point(21, 83)
        Me.chkConfigSelfCommun.Name = "chkConfigSelfCommun"
        Me.chkConfigSelfCommun.Size = New System.Drawing.Size(106, 18)
        Me.chkConfigSelfCommun.TabIndex = 3
        Me.chkConfigSelfCommun.Text = "Self"
        Me.chkConfigSelfCommun.UseVisualStyleBackColor = False
        '
        'chkConfigAccesCommun
        '
        Me.chkConfigAccesCommun.BackColor = System.Drawing.Color.Transparent
        Me.chkConfigAccesCommun.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConfigAccesCommun.Location = New System.Drawing.Point(157, 83)
        Me.chkConfigAccesCommun.Name = "chkConfigAccesCommun"
        Me.chkConfigAccesCommun.Size = New System.Drawing.Size(106, 18)
        Me.chkConfigAccesCommun.TabIndex = 4
        Me.chkConfigAccesCommun.Text = "Accès"
        Me.chkConfigAccesCommun.UseVisualStyleBackColor = False
        '
        'chkConfigCJCommun
        '
        Me.chkConfigCJCommun.BackColor = System.Drawing.Color.Transparent
        Me.chkConfigCJCommun.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConfigCJCommun.Location = New System.Drawing.Point(157, 101)
        Me.chkConfigCJCommun.Name = "chkConfigCJCommun"
        Me.chkConfigCJCommun.Size = New System.Drawing.Size(118, 18)
        Me.chkConfigCJCommun.TabIndex = 6
        Me.chkConfigCJCommun.Text = "Cartes jetables"
        Me.chkConfigCJCommun.UseVisualStyleBackColor = False
        '
        'chkConfigReservCommun
        '
        Me.chkConfigReservCommun.BackColor = System.Drawing.Color.Transparent
        Me.chkConfigReservCommun.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConfigReservCommun.Location = New System.Drawing.Point(157, 65)
        Me.chkConfigReservCommun.Name = "chkConfigReservCommun"
        Me.chkConfigReservCommun.Size = New System.Drawing.Size(106, 18)
        Me.chkConfigReservCommun.TabIndex = 2
        Me.chkConfigReservCommun.Text = "Réservations"
        Me.chkConfigReservCommun.UseVisualStyleBackColor = False
        '
        'chkConfigEtabCommun
        '
        Me.chkConfigEtabCommun.BackColor = System.Drawing.Color.Transparent
        Me.chkConfigEtabCommun.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConfigEtabCommun.Location = New System.Drawing.Point(21, 65)
        Me.chkConfigEtabCommun.Name = "chkConfigEtabCommun"
        Me.chkConfigEtabCommun.Size = New System.Drawing.Size(119, 18)
        Me.chkConfigEtabCommun.TabIndex = 1
        Me.chkConfigEtabCommun.Text = "Etablissements"
        Me.chkConfigEtabCommun.UseVisualStyleBackColor = False
        '
        'chkConfigCafetCommun
        '
        Me.chkConfigCafetCommun.BackColor = System.Drawing.Color.Transparent
        Me.chkConfigCafetCommun.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConfigCafetCommun.Location = New System.Drawing.Point(21, 101)
        Me.chkConfigCafetCommun.Name = "chkConfigCafetCommun"
        Me.chkConfigCafetCommun.Size = New System.Drawing.Size(106, 18)
        Me.chkConfigCafetCommun.TabIndex = 5
        Me.chkConfigCafetCommun.Text = "Cafétéria"
        Me.chkConfigCafetCommun.UseVisualStyleBackColor = False
        '
        'grpFonctionnalite
        '
        Appearance14.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpFonctionnalite.Appearance = Appearance14
        Me.grpFonctionnalite.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpFonctionnalite.Controls.Add(Me.chkUseRevenuFiscalAuLieuDeQF)
        Me.grpFonctionnalite.Controls.Add(Me.chkUseCantineGeree)
        Me.grpFonctionnalite.Controls.Add(Me.chkUseMessagerieInterne)
        Me.grpFonctionnalite.Controls.Add(Me.chkUseBiometrie)
        Me.grpFonctionnalite.Controls.Add(Me.chkUseMajoration)
        Me.grpFonctionnalite.Controls.Add(Me.chkUsePlageHoraire)
        Me.grpFonctionnalite.Controls.Add(Me.chkUseStagiaire)
        Me.grpFonctionnalite.Controls.Add(Me.chkUsePlanning)
        Me.grpFonctionnalite.Controls.Add(Me.chkUseCarteJetable)
        Me.grpFonctionnalite.Controls.Add(Me.chkUseQuota)
        Me.grpFonctionnalite.Controls.Add(Me.chkUseAccesPeage)
        Me.grpFonctionnalite.Controls.Add(Me.chkUseCorrespondant)
        Me.grpFonctionnalite.Enabled = False
        Me.grpFonctionnalite.Location = New System.Drawing.Point(339, 93)
        Me.grpFonctionnalite.Name = "grpFonctionnalite"
        Me.grpFonctionnalite.Size = New System.Drawing.Size(292, 249)
        Me.grpFonctionnalite.TabIndex = 3
        Me.grpFonctionnalite.Text = "Fonctionnalités utilisées"
        '
        'chkUseRevenuFiscalAuLieuDeQF
        '
        Appearance10.FontData.Name = "Verdana"
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Me.chkUseRevenuFiscalAuLieuDeQF.Appearance = Appearance10
        Me.chkUseRevenuFiscalAuLieuDeQF.Location = New System.Drawing.Point(21, 202)
        Me.chkUseRevenuFiscalAuLieuDeQF.Name = "chkUseRevenuFiscalAuLieuDeQF"
        Me.chkUseRevenuFiscalAuLieuDeQF.Size = New System.Drawing.Size(260, 18)
        Me.chkUseRevenuFiscalAuLieuDeQF.TabIndex = 20
        Me.chkUseRevenuFiscalAuLieuDeQF.Text = "Aides basées sur revenu (et non pas QF)"
        UltraToolTipInfo31.ToolTipText = "En cochant cette case, le calcul des droits aux aides variables" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "utilisera non pas le quotient familial des parents mais leur" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "revenu fiscal e" & _
        "t le nombre d'enfants à charge."
        Me.ToolTip.SetUltraToolTip(Me.chkUseRevenuFiscalAuLieuDeQF, UltraToolTipInfo31)
        '
        'chkUseCantineGeree
        '
        Me.chkUseCantineGeree.BackColor = System.Drawing.Color.Transparent
        Me.chkUseCantineGeree.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseCantineGeree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseCantineGeree.Location = New System.Drawing.Point(21, 112)
        Me.chkUseCantineGeree.Name = "chkUseCantineGeree"
        Me.chkUseCantineGeree.Size = New System.Drawing.Size(260, 18)
        Me.chkUseCantineGeree.TabIndex = 11
        Me.chkUseCantineGeree.Text = "Cantine gérée"
        UltraToolTipInfo32.ToolTipText = "En activant cette fonctionnalité, vous pourrez définir" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "des fonctionnements propres aux cantines gérées par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "des sociétés extérieures telles que ELIOR."
        Me.ToolTip.SetUltraToolTip(Me.chkUseCantineGeree, UltraToolTipInfo32)
        Me.chkUseCantineGeree.UseVisualStyleBackColor = False
        '
        'chkUseMessagerieInterne
        '
        Me.chkUseMessagerieInterne.BackColor = System.Drawing.Color.Transparent
        Me.chkUseMessagerieInterne.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseMessagerieInterne.Location = New System.Drawing.Point(21, 148)
        Me.chkUseMessagerieInterne.Name = "chkUseMessagerieInterne"
        Me.chkUseMessagerieInterne.Size = New System.Drawing.Size(260, 18)
        Me.chkUseMessagerieInterne.TabIndex = 10
        Me.chkUseMessagerieInterne.Text = "Messagerie interne"
        UltraToolTipInfo24.ToolTipText = "En activant cette fonctionnalité, vous pourrez définir" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "des messages à afficher lorsque l'utilisateur concerné" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "se connectera à LorbeVo."
        Me.ToolTip.SetUltraToolTip(Me.chkUseMessagerieInterne, UltraToolTipInfo24)
        Me.chkUseMessagerieInterne.UseVisualStyleBackColor = False
        '
        'chkUseBiometrie
        '
        Me.chkUseBiometrie.BackColor = System.Drawing.Color.Transparent
        Me.chkUseBiometrie.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseBiometrie.Location = New System.Drawing.Point(21, 130)
        Me.chkUseBiometrie.Name = "chkUseBiometrie"
        Me.chkUseBiometrie.Size = New System.Drawing.Size(260, 18)
        Me.chkUseBiometrie.TabIndex = 9
        Me.chkUseBiometrie.Text = "Biométrie"
        UltraToolTipInfo27.ToolTipText = "En activant cette fonctionnalité, vous pourrez consulter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "directement dans LorbeVo la liste des personnes à" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "qui la main n'a pas encore été utilisée sur un lecteur."
        Me.ToolTip.SetUltraToolTip(Me.chkUseBiometrie, UltraToolTipInfo27)
        Me.chkUseBiometrie.UseVisualStyleBackColor = False
        '
        'chkUseMajoration
        '
        Me.chkUseMajoration.BackColor = System.Drawing.Color.Transparent
        Me.chkUseMajoration.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseMajoration.Location = New System.Drawing.Point(21, 94)
        Me.chkUseMajoration.Name = "chkUseMajoration"
        Me.chkUseMajoration.Size = New System.Drawing.Size(260, 18)
        Me.chkUseMajoration.TabIndex = 8
        Me.chkUseMajoration.Text = "Majorations"
        UltraToolTipInfo14.ToolTipText = "Gestion de majorations (pénalités)."
        Me.ToolTip.SetUltraToolTip(Me.chkUseMajoration, UltraToolTipInfo14)
        Me.chkUseMajoration.UseVisualStyleBackColor = False
        '
        'chkUsePlageHoraire
        '
        Me.chkUsePlageHoraire.BackColor = System.Drawing.Color.Transparent
        Me.chkUsePlageHoraire.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUsePlageHoraire.Location = New System.Drawing.Point(21, 225)
        Me.chkUsePlageHoraire.Name = "chkUsePlageHoraire"
        Me.chkUsePlageHoraire.Size = New System.Drawing.Size(260, 18)
        Me.chkUsePlageHoraire.TabIndex = 5
        Me.chkUsePlageHoraire.Text = "Plages horaires"
        UltraToolTipInfo15.ToolTipText = "Utilisations avancée des plages horaires."
        Me.ToolTip.SetUltraToolTip(Me.chkUsePlageHoraire, UltraToolTipInfo15)
        Me.chkUsePlageHoraire.UseVisualStyleBackColor = False
        Me.chkUsePlageHoraire.Visible = False
        '
        'chkUseStagiaire
        '
        Me.chkUseStagiaire.BackColor = System.Drawing.Color.Transparent
        Me.chkUseStagiaire.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseStagiaire.Location = New System.Drawing.Point(21, 22)
        Me.chkUseStagiaire.Name = "chkUseStagiaire"
        Me.chkUseStagiaire.Size = New System.Drawing.Size(260, 18)
        Me.chkUseStagiaire.TabIndex = 1
        Me.chkUseStagiaire.Text = "Stagiaires"
        UltraToolTipInfo10.ToolTipText = "Type de personnes en plus des Élèves et des Commensaux."
        Me.ToolTip.SetUltraToolTip(Me.chkUseStagiaire, UltraToolTipInfo10)
        Me.chkUseStagiaire.UseVisualStyleBackColor = False
        '
        'chkUsePlanning
        '
        Me.chkUsePlanning.BackColor = System.Drawing.Color.Transparent
        Me.chkUsePlanning.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUsePlanning.Location = New System.Drawing.Point(21, 58)
        Me.chkUsePlanning.Name = "chkUsePlanning"
        Me.chkUsePlanning.Size = New System.Drawing.Size(260, 18)
        Me.chkUsePlanning.TabIndex = 3
        Me.chkUsePlanning.Text = "Planning de présence"
        UltraToolTipInfo11.ToolTipText = "Planning de présence d'une personnes dans l'Établissements"
        Me.ToolTip.SetUltraToolTip(Me.chkUsePlanning, UltraToolTipInfo11)
        Me.chkUsePlanning.UseVisualStyleBackColor = False
        '
        'chkUseCarteJetable
        '
        Me.chkUseCarteJetable.BackColor = System.Drawing.Color.Transparent
        Me.chkUseCarteJetable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseCarteJetable.Location = New System.Drawing.Point(21, 76)
        Me.chkUseCarteJetable.Name = "chkUseCarteJetable"
        Me.chkUseCarteJetable.Size = New System.Drawing.Size(260, 18)
        Me.chkUseCarteJetable.TabIndex = 4
        Me.chkUseCarteJetable.Text = "Cartes jetables"
        Me.chkUseCarteJetable.UseVisualStyleBackColor = False
        '
        'chkUseQuota
        '
        Me.chkUseQuota.BackColor = System.Drawing.Color.Transparent
        Me.chkUseQuota.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseQuota.Location = New System.Drawing.Point(21, 40)
        Me.chkUseQuota.Name = "chkUseQuota"
        Me.chkUseQuota.Size = New System.Drawing.Size(260, 18)
        Me.chkUseQuota.TabIndex = 2
        Me.chkUseQuota.Text = "Quotas"
        UltraToolTipInfo8.ToolTipText = "Gestion des quotas de passage ou de consommations."
        Me.ToolTip.SetUltraToolTip(Me.chkUseQuota, UltraToolTipInfo8)
        Me.chkUseQuota.UseVisualStyleBackColor = False
        '
        'chkUseAccesPeage
        '
        Me.chkUseAccesPeage.BackColor = System.Drawing.Color.Transparent
        Me.chkUseAccesPeage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseAccesPeage.Location = New System.Drawing.Point(21, 184)
        Me.chkUseAccesPeage.Name = "chkUseAccesPeage"
        Me.chkUseAccesPeage.Size = New System.Drawing.Size(260, 18)
        Me.chkUseAccesPeage.TabIndex = 7
        Me.chkUseAccesPeage.Text = "Accès à péage ou Distributeur"
        UltraToolTipInfo33.ToolTipText = "Débit d'une somme au passage d'une carte sur un lecteur d'accès."
        Me.ToolTip.SetUltraToolTip(Me.chkUseAccesPeage, UltraToolTipInfo33)
        Me.chkUseAccesPeage.UseVisualStyleBackColor = False
        '
        'chkUseCorrespondant
        '
        Me.chkUseCorrespondant.BackColor = System.Drawing.Color.Transparent
        Me.chkUseCorrespondant.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseCorrespondant.Location = New System.Drawing.Point(21, 166)
        Me.chkUseCorrespondant.Name = "chkUseCorrespondant"
        Me.chkUseCorrespondant.Size = New System.Drawing.Size(260, 18)
        Me.chkUseCorrespondant.TabIndex = 6
        Me.chkUseCorrespondant.Text = "Correspondant"
        UltraToolTipInfo18.ToolTipText = "Gestion des correspondants pour les élèves."
        Me.ToolTip.SetUltraToolTip(Me.chkUseCorrespondant, UltraToolTipInfo18)
        Me.chkUseCorrespondant.UseVisualStyleBackColor = False
        Me.chkUseCorrespondant.Visible = False
        '
        'grpMode
        '
        Appearance30.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpMode.Appearance = Appearance30
        Me.grpMode.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpMode.Controls.Add(Me.chkUseForfait)
        Me.grpMode.Controls.Add(Me.chkUseForfaitModule)
        Me.grpMode.Controls.Add(Me.chkUseArgent)
        Me.grpMode.Enabled = False
        Me.grpMode.Location = New System.Drawing.Point(339, 9)
        Me.grpMode.Name = "grpMode"
        Me.grpMode.Size = New System.Drawing.Size(292, 78)
        Me.grpMode.TabIndex = 2
        Me.grpMode.Text = "Modes utilisés"
        '
        'chkUseForfait
        '
        Me.chkUseForfait.AutoSize = True
        Me.chkUseForfait.BackColor = System.Drawing.Color.Transparent
        Me.chkUseForfait.Location = New System.Drawing.Point(21, 38)
        Me.chkUseForfait.Name = "chkUseForfait"
        Me.chkUseForfait.Size = New System.Drawing.Size(62, 17)
        Me.chkUseForfait.TabIndex = 1
        Me.chkUseForfait.Tag = "1"
        Me.chkUseForfait.Text = "Forfait"
        Me.chkUseForfait.UseVisualStyleBackColor = False
        '
        'chkUseForfaitModule
        '
        Me.chkUseForfaitModule.AutoSize = True
        Me.chkUseForfaitModule.BackColor = System.Drawing.Color.Transparent
        Me.chkUseForfaitModule.Location = New System.Drawing.Point(21, 55)
        Me.chkUseForfaitModule.Name = "chkUseForfaitModule"
        Me.chkUseForfaitModule.Size = New System.Drawing.Size(204, 17)
        Me.chkUseForfaitModule.TabIndex = 3
        Me.chkUseForfaitModule.Tag = "2"
        Me.chkUseForfaitModule.Text = "Forfait modulé (forfait + ticket)"
        Me.chkUseForfaitModule.UseVisualStyleBackColor = False
        '
        'chkUseArgent
        '
        Me.chkUseArgent.AutoSize = True
        Me.chkUseArgent.BackColor = System.Drawing.Color.Transparent
        Me.chkUseArgent.Location = New System.Drawing.Point(21, 21)
        Me.chkUseArgent.Name = "chkUseArgent"
        Me.chkUseArgent.Size = New System.Drawing.Size(109, 17)
        Me.chkUseArgent.TabIndex = 2
        Me.chkUseArgent.Tag = "0"
        Me.chkUseArgent.Text = "Argent (ticket)"
        Me.chkUseArgent.UseVisualStyleBackColor = False
        '
        'tabPageMessagerie
        '
        Me.tabPageMessagerie.Controls.Add(Me.UltraPictureBox3)
        Me.tabPageMessagerie.Controls.Add(Me.cmdTestMail)
        Me.tabPageMessagerie.Controls.Add(Me.pnlMessagerie)
        Me.tabPageMessagerie.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageMessagerie.Name = "tabPageMessagerie"
        Me.tabPageMessagerie.Size = New System.Drawing.Size(656, 578)
        '
        'UltraPictureBox3
        '
        Appearance31.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox3.Appearance = Appearance31
        Me.UltraPictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox3.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox3.Image = CType(resources.GetObject("UltraPictureBox3.Image"), Object)
        Me.UltraPictureBox3.Location = New System.Drawing.Point(59, 56)
        Me.UltraPictureBox3.Name = "UltraPictureBox3"
        Me.UltraPictureBox3.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox3.TabIndex = 63
        '
        'cmdTestMail
        '
        Appearance60.Image = CType(resources.GetObject("Appearance48.Image"), Object)
        Me.cmdTestMail.Appearance = Appearance60
        Me.cmdTestMail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestMail.Location = New System.Drawing.Point(355, 106)
        Me.cmdTestMail.Name = "cmdTestMail"
        Me.cmdTestMail.Size = New System.Drawing.Size(137, 29)
        Me.cmdTestMail.TabIndex = 62
        Me.cmdTestMail.Text = "Tester la messagerie"
        '
        'pnlMessagerie
        '
        Me.pnlMessagerie.BackColor = System.Drawing.Color.Transparent
        Me.pnlMessagerie.Controls.Add(Me.UltraGroupBox1)
        Me.pnlMessagerie.Controls.Add(Me.UltraGroupBox2)
        Me.pnlMessagerie.Controls.Add(Me.UltraGroupBox3)
        Me.pnlMessagerie.Enabled = False
        Me.pnlMessagerie.Location = New System.Drawing.Point(25, 24)
        Me.pnlMessagerie.Name = "pnlMessagerie"
        Me.pnlMessagerie.Size = New System.Drawing.Size(562, 520)
        Me.pnlMessagerie.TabIndex = 3
        '
        'UltraGroupBox1
        '
        Appearance62.ForeColorDisabled = System.Drawing.Color.Blue
        Me.UltraGroupBox1.Appearance = Appearance62
        Me.UltraGroupBox1.Controls.Add(Me.txtAttachmentDirectory)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(14, 456)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(497, 52)
    End Sub

End Class
