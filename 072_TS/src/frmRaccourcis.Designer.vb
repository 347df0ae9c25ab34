<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRaccourcis
    Inherits VELRELIA.Forms.PopupTS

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
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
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
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRaccourcis))
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblTitreF1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreF2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreMajF2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreF3 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreF4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreF5 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreF6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreF7 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreF8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreF9 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreF10 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreF11 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreF12 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreR = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreCtrlR = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreCtrlT = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreCtrlA = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreCtrlK = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreCtrlP = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreCtrlL = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreUpDown = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitrePlusMoins = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreCtrlS = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreF = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreM = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreCtrlPlusMoins = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreA = New Infragistics.Win.Misc.UltraLabel
        Me.lblF7 = New Infragistics.Win.Misc.UltraLabel
        Me.lblF2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblF8 = New Infragistics.Win.Misc.UltraLabel
        Me.lblMajF2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblF9 = New Infragistics.Win.Misc.UltraLabel
        Me.lblF3 = New Infragistics.Win.Misc.UltraLabel
        Me.lblF10 = New Infragistics.Win.Misc.UltraLabel
        Me.lblF4 = New Infragistics.Win.Misc.UltraLabel
        Me.lblF11 = New Infragistics.Win.Misc.UltraLabel
        Me.lblF5 = New Infragistics.Win.Misc.UltraLabel
        Me.lblF12 = New Infragistics.Win.Misc.UltraLabel
        Me.lblR = New Infragistics.Win.Misc.UltraLabel
        Me.lblF = New Infragistics.Win.Misc.UltraLabel
        Me.lblA = New Infragistics.Win.Misc.UltraLabel
        Me.lblCtrlR = New Infragistics.Win.Misc.UltraLabel
        Me.lblCtrlT = New Infragistics.Win.Misc.UltraLabel
        Me.lblM = New Infragistics.Win.Misc.UltraLabel
        Me.lblCtrlP = New Infragistics.Win.Misc.UltraLabel
        Me.lblCtrlL = New Infragistics.Win.Misc.UltraLabel
        Me.lblCtrlS = New Infragistics.Win.Misc.UltraLabel
        Me.lblCtrlA = New Infragistics.Win.Misc.UltraLabel
        Me.lblUpDown = New Infragistics.Win.Misc.UltraLabel
        Me.lblPlusMoins = New Infragistics.Win.Misc.UltraLabel
        Me.lblCtrlK = New Infragistics.Win.Misc.UltraLabel
        Me.lblCtrlPlusMoins = New Infragistics.Win.Misc.UltraLabel
        Me.lblF6 = New Infragistics.Win.Misc.UltraLabel
        Me.lblF1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTexte1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreRaccourcis = New Infragistics.Win.Misc.UltraLabel
        Me.rtfRaccourcis = New System.Windows.Forms.RichTextBox
        Me.cmdFermer = New VELRELIA.ControlsLook.TS_BoutonFermer
        Me.lblTexte4 = New Infragistics.Win.Misc.UltraLabel
        Me.SuspendLayout()
        '
        'lblTitreF1
        '
        Appearance11.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreF1.Appearance = Appearance11
        Me.lblTitreF1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreF1.Location = New System.Drawing.Point(156, 12)
        Me.lblTitreF1.Name = "lblTitreF1"
        Me.lblTitreF1.Size = New System.Drawing.Size(44, 15)
        Me.lblTitreF1.TabIndex = 0
        Me.lblTitreF1.Text = "F1"
        '
        'lblTitreF2
        '
        Appearance40.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreF2.Appearance = Appearance40
        Me.lblTitreF2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreF2.Location = New System.Drawing.Point(156, 27)
        Me.lblTitreF2.Name = "lblTitreF2"
        Me.lblTitreF2.Size = New System.Drawing.Size(44, 15)
        Me.lblTitreF2.TabIndex = 0
        Me.lblTitreF2.Text = "F2"
        '
        'lblTitreMajF2
        '
        Appearance13.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreMajF2.Appearance = Appearance13
        Me.lblTitreMajF2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreMajF2.Location = New System.Drawing.Point(156, 42)
        Me.lblTitreMajF2.Name = "lblTitreMajF2"
        Me.lblTitreMajF2.Size = New System.Drawing.Size(53, 15)
        Me.lblTitreMajF2.TabIndex = 0
        Me.lblTitreMajF2.Text = "MAJ F2"
        '
        'lblTitreF3
        '
        Appearance41.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreF3.Appearance = Appearance41
        Me.lblTitreF3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreF3.Location = New System.Drawing.Point(156, 57)
        Me.lblTitreF3.Name = "lblTitreF3"
        Me.lblTitreF3.Size = New System.Drawing.Size(44, 15)
        Me.lblTitreF3.TabIndex = 0
        Me.lblTitreF3.Text = "F3"
        '
        'lblTitreF4
        '
        Appearance14.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreF4.Appearance = Appearance14
        Me.lblTitreF4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreF4.Location = New System.Drawing.Point(156, 72)
        Me.lblTitreF4.Name = "lblTitreF4"
        Me.lblTitreF4.Size = New System.Drawing.Size(44, 15)
        Me.lblTitreF4.TabIndex = 0
        Me.lblTitreF4.Text = "F4"
        '
        'lblTitreF5
        '
        Appearance42.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreF5.Appearance = Appearance42
        Me.lblTitreF5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreF5.Location = New System.Drawing.Point(156, 87)
        Me.lblTitreF5.Name = "lblTitreF5"
        Me.lblTitreF5.Size = New System.Drawing.Size(44, 15)
        Me.lblTitreF5.TabIndex = 0
        Me.lblTitreF5.Text = "F5"
        '
        'lblTitreF6
        '
        Appearance1.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreF6.Appearance = Appearance1
        Me.lblTitreF6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreF6.Location = New System.Drawing.Point(156, 102)
        Me.lblTitreF6.Name = "lblTitreF6"
        Me.lblTitreF6.Size = New System.Drawing.Size(44, 15)
        Me.lblTitreF6.TabIndex = 0
        Me.lblTitreF6.Text = "F6"
        '
        'lblTitreF7
        '
        Appearance2.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreF7.Appearance = Appearance2
        Me.lblTitreF7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreF7.Location = New System.Drawing.Point(156, 117)
        Me.lblTitreF7.Name = "lblTitreF7"
        Me.lblTitreF7.Size = New System.Drawing.Size(44, 15)
        Me.lblTitreF7.TabIndex = 0
        Me.lblTitreF7.Text = "F7"
        '
        'lblTitreF8
        '
        Appearance3.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreF8.Appearance = Appearance3
        Me.lblTitreF8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreF8.Location = New System.Drawing.Point(156, 132)
        Me.lblTitreF8.Name = "lblTitreF8"
        Me.lblTitreF8.Size = New System.Drawing.Size(44, 15)
        Me.lblTitreF8.TabIndex = 0
        Me.lblTitreF8.Text = "F8"
        '
        'lblTitreF9
        '
        Appearance4.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreF9.Appearance = Appearance4
        Me.lblTitreF9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreF9.Location = New System.Drawing.Point(156, 147)
        Me.lblTitreF9.Name = "lblTitreF9"
        Me.lblTitreF9.Size = New System.Drawing.Size(44, 15)
        Me.lblTitreF9.TabIndex = 0
        Me.lblTitreF9.Text = "F9"
        '
        'lblTitreF10
        '
        Appearance5.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreF10.Appearance = Appearance5
        Me.lblTitreF10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreF10.Location = New System.Drawing.Point(156, 162)
        Me.lblTitreF10.Name = "lblTitreF10"
        Me.lblTitreF10.Size = New System.Drawing.Size(44, 15)
        Me.lblTitreF10.TabIndex = 0
        Me.lblTitreF10.Text = "F10"
        '
        'lblTitreF11
        '
        Appearance6.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreF11.Appearance = Appearance6
        Me.lblTitreF11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreF11.Location = New System.Drawing.Point(156, 177)
        Me.lblTitreF11.Name = "lblTitreF11"
        Me.lblTitreF11.Size = New System.Drawing.Size(44, 15)
        Me.lblTitreF11.TabIndex = 0
        Me.lblTitreF11.Text = "F11"
        '
        'lblTitreF12
        '
        Appearance7.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreF12.Appearance = Appearance7
        Me.lblTitreF12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreF12.Location = New System.Drawing.Point(156, 192)
        Me.lblTitreF12.Name = "lblTitreF12"
        Me.lblTitreF12.Size = New System.Drawing.Size(44, 15)
        Me.lblTitreF12.TabIndex = 0
        Me.lblTitreF12.Text = "F12"
        '
        'lblTitreR
        '
        Appearance8.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreR.Appearance = Appearance8
        Me.lblTitreR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreR.Location = New System.Drawing.Point(438, 12)
        Me.lblTitreR.Name = "lblTitreR"
        Me.lblTitreR.Size = New System.Drawing.Size(81, 15)
        Me.lblTitreR.TabIndex = 0
        Me.lblTitreR.Text = "R ou ALT R"
        '
        'lblTitreCtrlR
        '
        Appearance10.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreCtrlR.Appearance = Appearance10
        Me.lblTitreCtrlR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCtrlR.Location = New System.Drawing.Point(438, 117)
        Me.lblTitreCtrlR.Name = "lblTitreCtrlR"
        Me.lblTitreCtrlR.Size = New System.Drawing.Size(59, 15)
        Me.lblTitreCtrlR.TabIndex = 0
        Me.lblTitreCtrlR.Text = "CTRL R"
        '
        'lblTitreCtrlT
        '
        Appearance9.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreCtrlT.Appearance = Appearance9
        Me.lblTitreCtrlT.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCtrlT.Location = New System.Drawing.Point(438, 147)
        Me.lblTitreCtrlT.Name = "lblTitreCtrlT"
        Me.lblTitreCtrlT.Size = New System.Drawing.Size(59, 15)
        Me.lblTitreCtrlT.TabIndex = 0
        Me.lblTitreCtrlT.Text = "CTRL T"
        '
        'lblTitreCtrlA
        '
        Appearance12.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreCtrlA.Appearance = Appearance12
        Me.lblTitreCtrlA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCtrlA.Location = New System.Drawing.Point(438, 72)
        Me.lblTitreCtrlA.Name = "lblTitreCtrlA"
        Me.lblTitreCtrlA.Size = New System.Drawing.Size(59, 15)
        Me.lblTitreCtrlA.TabIndex = 0
        Me.lblTitreCtrlA.Text = "CTRL A"
        '
        'lblTitreCtrlK
        '
        Appearance32.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreCtrlK.Appearance = Appearance32
        Me.lblTitreCtrlK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCtrlK.Location = New System.Drawing.Point(438, 162)
        Me.lblTitreCtrlK.Name = "lblTitreCtrlK"
        Me.lblTitreCtrlK.Size = New System.Drawing.Size(59, 15)
        Me.lblTitreCtrlK.TabIndex = 0
        Me.lblTitreCtrlK.Text = "CTRL K"
        '
        'lblTitreCtrlP
        '
        Appearance33.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreCtrlP.Appearance = Appearance33
        Me.lblTitreCtrlP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCtrlP.Location = New System.Drawing.Point(438, 102)
        Me.lblTitreCtrlP.Name = "lblTitreCtrlP"
        Me.lblTitreCtrlP.Size = New System.Drawing.Size(59, 15)
        Me.lblTitreCtrlP.TabIndex = 0
        Me.lblTitreCtrlP.Text = "CTRL P"
        '
        'lblTitreCtrlL
        '
        Appearance34.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreCtrlL.Appearance = Appearance34
        Me.lblTitreCtrlL.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCtrlL.Location = New System.Drawing.Point(438, 87)
        Me.lblTitreCtrlL.Name = "lblTitreCtrlL"
        Me.lblTitreCtrlL.Size = New System.Drawing.Size(59, 15)
        Me.lblTitreCtrlL.TabIndex = 0
        Me.lblTitreCtrlL.Text = "CTRL L"
        '
        'lblTitreUpDown
        '
        Appearance35.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreUpDown.Appearance = Appearance35
        Me.lblTitreUpDown.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreUpDown.Location = New System.Drawing.Point(438, 177)
        Me.lblTitreUpDown.Name = "lblTitreUpDown"
        Me.lblTitreUpDown.Size = New System.Drawing.Size(78, 15)
        Me.lblTitreUpDown.TabIndex = 0
        Me.lblTitreUpDown.Text = "UP/DOWN"
        '
        'lblTitrePlusMoins
        '
        Appearance36.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitrePlusMoins.Appearance = Appearance36
        Me.lblTitrePlusMoins.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitrePlusMoins.Location = New System.Drawing.Point(438, 192)
        Me.lblTitrePlusMoins.Name = "lblTitrePlusMoins"
        Me.lblTitrePlusMoins.Size = New System.Drawing.Size(59, 15)
        Me.lblTitrePlusMoins.TabIndex = 0
        Me.lblTitrePlusMoins.Text = "+ / -"
        '
        'lblTitreCtrlS
        '
        Appearance37.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreCtrlS.Appearance = Appearance37
        Me.lblTitreCtrlS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCtrlS.Location = New System.Drawing.Point(438, 132)
        Me.lblTitreCtrlS.Name = "lblTitreCtrlS"
        Me.lblTitreCtrlS.Size = New System.Drawing.Size(59, 15)
        Me.lblTitreCtrlS.TabIndex = 0
        Me.lblTitreCtrlS.Text = "CTRL S"
        '
        'lblTitreF
        '
        Appearance38.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreF.Appearance = Appearance38
        Me.lblTitreF.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreF.Location = New System.Drawing.Point(438, 27)
        Me.lblTitreF.Name = "lblTitreF"
        Me.lblTitreF.Size = New System.Drawing.Size(59, 15)
        Me.lblTitreF.TabIndex = 0
        Me.lblTitreF.Text = "F"
        '
        'lblTitreM
        '
        Appearance39.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreM.Appearance = Appearance39
        Me.lblTitreM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreM.Location = New System.Drawing.Point(438, 42)
        Me.lblTitreM.Name = "lblTitreM"
        Me.lblTitreM.Size = New System.Drawing.Size(59, 15)
        Me.lblTitreM.TabIndex = 0
        Me.lblTitreM.Text = "M"
        '
        'lblTitreCtrlPlusMoins
        '
        Appearance15.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreCtrlPlusMoins.Appearance = Appearance15
        Me.lblTitreCtrlPlusMoins.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCtrlPlusMoins.Location = New System.Drawing.Point(438, 207)
        Me.lblTitreCtrlPlusMoins.Name = "lblTitreCtrlPlusMoins"
        Me.lblTitreCtrlPlusMoins.Size = New System.Drawing.Size(78, 20)
        Me.lblTitreCtrlPlusMoins.TabIndex = 0
        Me.lblTitreCtrlPlusMoins.Text = "CTRL +/-"
        '
        'lblTitreA
        '
        Appearance16.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitreA.Appearance = Appearance16
        Me.lblTitreA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreA.Location = New System.Drawing.Point(438, 57)
        Me.lblTitreA.Name = "lblTitreA"
        Me.lblTitreA.Size = New System.Drawing.Size(59, 15)
        Me.lblTitreA.TabIndex = 0
        Me.lblTitreA.Text = "ESC "
        '
        'lblF7
        '
        Me.lblF7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF7.Location = New System.Drawing.Point(215, 117)
        Me.lblF7.Name = "lblF7"
        Me.lblF7.Size = New System.Drawing.Size(201, 14)
        Me.lblF7.TabIndex = 0
        Me.lblF7.Text = "Cartes jetables"
        '
        'lblF2
        '
        Me.lblF2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF2.Location = New System.Drawing.Point(215, 27)
        Me.lblF2.Name = "lblF2"
        Me.lblF2.Size = New System.Drawing.Size(201, 14)
        Me.lblF2.TabIndex = 0
        Me.lblF2.Text = "Élèves"
        '
        'lblF8
        '
        Me.lblF8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF8.Location = New System.Drawing.Point(215, 132)
        Me.lblF8.Name = "lblF8"
        Me.lblF8.Size = New System.Drawing.Size(201, 14)
        Me.lblF8.TabIndex = 0
        Me.lblF8.Text = "Encaissements"
        '
        'lblMajF2
        '
        Me.lblMajF2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMajF2.Location = New System.Drawing.Point(215, 42)
        Me.lblMajF2.Name = "lblMajF2"
        Me.lblMajF2.Size = New System.Drawing.Size(201, 14)
        Me.lblMajF2.TabIndex = 0
        Me.lblMajF2.Text = "Stagiaires"
        '
        'lblF9
        '
        Me.lblF9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF9.Location = New System.Drawing.Point(215, 147)
        Me.lblF9.Name = "lblF9"
        Me.lblF9.Size = New System.Drawing.Size(201, 14)
        Me.lblF9.TabIndex = 0
        Me.lblF9.Text = "Bordereau d'encaissements (BE)"
        '
        'lblF3
        '
        Me.lblF3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF3.Location = New System.Drawing.Point(215, 57)
        Me.lblF3.Name = "lblF3"
        Me.lblF3.Size = New System.Drawing.Size(201, 14)
        Me.lblF3.TabIndex = 0
        Me.lblF3.Text = "Commensaux"
        '
        'lblF10
        '
        Me.lblF10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF10.Location = New System.Drawing.Point(215, 162)
        Me.lblF10.Name = "lblF10"
        Me.lblF10.Size = New System.Drawing.Size(201, 14)
        Me.lblF10.TabIndex = 0
        Me.lblF10.Text = "Fixche quotidienne (FQE)"
        '
        'lblF4
        '
        Me.lblF4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF4.Location = New System.Drawing.Point(215, 72)
        Me.lblF4.Name = "lblF4"
        Me.lblF4.Size = New System.Drawing.Size(201, 14)
        Me.lblF4.TabIndex = 0
        Me.lblF4.Text = "Divisions"
        '
        'lblF11
        '
        Me.lblF11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF11.Location = New System.Drawing.Point(215, 177)
        Me.lblF11.Name = "lblF11"
        Me.lblF11.Size = New System.Drawing.Size(201, 14)
        Me.lblF11.TabIndex = 0
        Me.lblF11.Text = "Lire un chèque"
        '
        'lblF5
        '
        Me.lblF5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF5.Location = New System.Drawing.Point(215, 87)
        Me.lblF5.Name = "lblF5"
        Me.lblF5.Size = New System.Drawing.Size(201, 14)
        Me.lblF5.TabIndex = 0
        Me.lblF5.Text = "Actualiser les données à l'écran"
        '
        'lblF12
        '
        Me.lblF12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF12.Location = New System.Drawing.Point(215, 192)
        Me.lblF12.Name = "lblF12"
        Me.lblF12.Size = New System.Drawing.Size(201, 17)
        Me.lblF12.TabIndex = 0
        Me.lblF12.Text = "Options du logiciel"
        '
        'lblR
        '
        Me.lblR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblR.Location = New System.Drawing.Point(512, 12)
        Me.lblR.Name = "lblR"
        Me.lblR.Size = New System.Drawing.Size(247, 17)
        Me.lblR.TabIndex = 0
        Me.lblR.Text = "Rechercher une fiche"
        '
        'lblF
        '
        Me.lblF.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF.Location = New System.Drawing.Point(512, 27)
        Me.lblF.Name = "lblF"
        Me.lblF.Size = New System.Drawing.Size(247, 17)
        Me.lblF.TabIndex = 0
        Me.lblF.Text = "Fermer la feuille active"
        '
        'lblA
        '
        Me.lblA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblA.Location = New System.Drawing.Point(512, 57)
        Me.lblA.Name = "lblA"
        Me.lblA.Size = New System.Drawing.Size(247, 17)
        Me.lblA.TabIndex = 0
        Me.lblA.Text = "Annuler / Sortir"
        '
        'lblCtrlR
        '
        Me.lblCtrlR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCtrlR.Location = New System.Drawing.Point(512, 117)
        Me.lblCtrlR.Name = "lblCtrlR"
        Me.lblCtrlR.Size = New System.Drawing.Size(247, 17)
        Me.lblCtrlR.TabIndex = 0
        Me.lblCtrlR.Text = "Module Réservation"
        '
        'lblCtrlT
        '
        Me.lblCtrlT.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCtrlT.Location = New System.Drawing.Point(512, 147)
        Me.lblCtrlT.Name = "lblCtrlT"
        Me.lblCtrlT.Size = New System.Drawing.Size(247, 17)
        Me.lblCtrlT.TabIndex = 0
        Me.lblCtrlT.Text = "Module Retard"
        '
        'lblM
        '
        Me.lblM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblM.Location = New System.Drawing.Point(512, 42)
        Me.lblM.Name = "lblM"
        Me.lblM.Size = New System.Drawing.Size(247, 17)
        Me.lblM.TabIndex = 0
        Me.lblM.Text = "Modifier"
        '
        'lblCtrlP
        '
        Me.lblCtrlP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCtrlP.Location = New System.Drawing.Point(512, 102)
        Me.lblCtrlP.Name = "lblCtrlP"
        Me.lblCtrlP.Size = New System.Drawing.Size(247, 17)
        Me.lblCtrlP.TabIndex = 0
        Me.lblCtrlP.Text = "Module Photocopie"
        '
        'lblCtrlL
        '
        Me.lblCtrlL.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCtrlL.Location = New System.Drawing.Point(512, 87)
        Me.lblCtrlL.Name = "lblCtrlL"
        Me.lblCtrlL.Size = New System.Drawing.Size(247, 17)
        Me.lblCtrlL.TabIndex = 0
        Me.lblCtrlL.Text = "Module Clés"
        '
        'lblCtrlS
        '
        Me.lblCtrlS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCtrlS.Location = New System.Drawing.Point(512, 132)
        Me.lblCtrlS.Name = "lblCtrlS"
        Me.lblCtrlS.Size = New System.Drawing.Size(247, 17)
        Me.lblCtrlS.TabIndex = 0
        Me.lblCtrlS.Text = "Module Self"
        '
        'lblCtrlA
        '
        Me.lblCtrlA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCtrlA.Location = New System.Drawing.Point(512, 72)
        Me.lblCtrlA.Name = "lblCtrlA"
        Me.lblCtrlA.Size = New System.Drawing.Size(247, 17)
        Me.lblCtrlA.TabIndex = 0
        Me.lblCtrlA.Text = "Module Accès"
        '
        'lblUpDown
        '
        Me.lblUpDown.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpDown.Location = New System.Drawing.Point(512, 177)
        Me.lblUpDown.Name = "lblUpDown"
        Me.lblUpDown.Size = New System.Drawing.Size(256, 17)
        Me.lblUpDown.TabIndex = 0
        Me.lblUpDown.Text = "Fiche suivante / Fiche précédente"
        '
        'lblPlusMoins
        '
        Me.lblPlusMoins.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlusMoins.Location = New System.Drawing.Point(512, 192)
        Me.lblPlusMoins.Name = "lblPlusMoins"
        Me.lblPlusMoins.Size = New System.Drawing.Size(247, 17)
        Me.lblPlusMoins.TabIndex = 0
        Me.lblPlusMoins.Text = "Carte suivante / Carte précédente"
        '
        'lblCtrlK
        '
        Me.lblCtrlK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCtrlK.Location = New System.Drawing.Point(512, 162)
        Me.lblCtrlK.Name = "lblCtrlK"
        Me.lblCtrlK.Size = New System.Drawing.Size(247, 17)
        Me.lblCtrlK.TabIndex = 0
        Me.lblCtrlK.Text = "Quitter"
        '
        'lblCtrlPlusMoins
        '
        Me.lblCtrlPlusMoins.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCtrlPlusMoins.Location = New System.Drawing.Point(512, 207)
        Me.lblCtrlPlusMoins.Name = "lblCtrlPlusMoins"
        Me.lblCtrlPlusMoins.Size = New System.Drawing.Size(276, 22)
        Me.lblCtrlPlusMoins.TabIndex = 0
        Me.lblCtrlPlusMoins.Text = "Division suivante / Division précédente"
        '
        'lblF6
        '
        Me.lblF6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF6.Location = New System.Drawing.Point(215, 102)
        Me.lblF6.Name = "lblF6"
        Me.lblF6.Size = New System.Drawing.Size(201, 14)
        Me.lblF6.TabIndex = 0
        Me.lblF6.Text = "Editions liées au repas"
        '
        'lblF1
        '
        Me.lblF1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF1.Location = New System.Drawing.Point(215, 12)
        Me.lblF1.Name = "lblF1"
        Me.lblF1.Size = New System.Drawing.Size(176, 14)
        Me.lblF1.TabIndex = 0
        Me.lblF1.Text = "Aide LorbeVo"
        '
        'lblTexte1
        '
        Me.lblTexte1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte1.Location = New System.Drawing.Point(156, 242)
        Me.lblTexte1.Name = "lblTexte1"
        Me.lblTexte1.Size = New System.Drawing.Size(757, 42)
        Me.lblTexte1.TabIndex = 0
        Me.lblTexte1.Text = resources.GetString("lblTexte1.Text")
        '
        'lblTitreRaccourcis
        '
        Appearance43.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitreRaccourcis.Appearance = Appearance43
        Me.lblTitreRaccourcis.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRaccourcis.Location = New System.Drawing.Point(156, 290)
        Me.lblTitreRaccourcis.Name = "lblTitreRaccourcis"
        Me.lblTitreRaccourcis.Size = New System.Drawing.Size(428, 17)
        Me.lblTitreRaccourcis.TabIndex = 0
        Me.lblTitreRaccourcis.Text = "Liste des raccourcis utilisables sous Windows :"
        '
        'rtfRaccourcis
        '
        Me.rtfRaccourcis.BackColor = System.Drawing.Color.WhiteSmoke
        Me.rtfRaccourcis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtfRaccourcis.Location = New System.Drawing.Point(156, 306)
        Me.rtfRaccourcis.Name = "rtfRaccourcis"
        Me.rtfRaccourcis.ReadOnly = True
        Me.rtfRaccourcis.Size = New System.Drawing.Size(754, 343)
        Me.rtfRaccourcis.TabIndex = 2
        Me.rtfRaccourcis.Text = resources.GetString("rtfRaccourcis.Text")
        '
        'cmdFermer
        '
        Me.cmdFermer.Location = New System.Drawing.Point(835, 11)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(78, 28)
        Me.cmdFermer.TabIndex = 1
        '
        'lblTexte4
        '
        Me.lblTexte4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte4.Location = New System.Drawing.Point(321, 270)
        Me.lblTexte4.Name = "lblTexte4"
        Me.lblTexte4.Size = New System.Drawing.Size(18, 14)
        Me.lblTexte4.TabIndex = 0
        Me.lblTexte4.Text = "_"
        '
        'frmRaccourcis
        '
        Me.ClientSize = New System.Drawing.Size(922, 655)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.rtfRaccourcis)
        Me.Controls.Add(Me.lblF6)
        Me.Controls.Add(Me.lblF1)
        Me.Controls.Add(Me.lblTitreF1)
        Me.Controls.Add(Me.lblTitreF6)
        Me.Controls.Add(Me.lblTitreRaccourcis)
        Me.Controls.Add(Me.lblCtrlK)
        Me.Controls.Add(Me.lblCtrlPlusMoins)
        Me.Controls.Add(Me.lblTitreCtrlPlusMoins)
        Me.Controls.Add(Me.lblPlusMoins)
        Me.Controls.Add(Me.lblTitreCtrlK)
        Me.Controls.Add(Me.lblUpDown)
        Me.Controls.Add(Me.lblTitrePlusMoins)
        Me.Controls.Add(Me.lblCtrlA)
        Me.Controls.Add(Me.lblTitreUpDown)
        Me.Controls.Add(Me.lblCtrlS)
        Me.Controls.Add(Me.lblTitreCtrlA)
        Me.Controls.Add(Me.lblCtrlL)
        Me.Controls.Add(Me.lblTitreCtrlS)
        Me.Controls.Add(Me.lblCtrlP)
        Me.Controls.Add(Me.lblTitreCtrlL)
        Me.Controls.Add(Me.lblM)
        Me.Controls.Add(Me.lblTitreCtrlP)
        Me.Controls.Add(Me.lblCtrlT)
        Me.Controls.Add(Me.lblTitreM)
        Me.Controls.Add(Me.lblCtrlR)
        Me.Controls.Add(Me.lblTitreCtrlT)
        Me.Controls.Add(Me.lblA)
        Me.Controls.Add(Me.lblTitreCtrlR)
        Me.Controls.Add(Me.lblF)
        Me.Controls.Add(Me.lblTitreA)
        Me.Controls.Add(Me.lblTexte1)
        Me.Controls.Add(Me.lblF12)
        Me.Controls.Add(Me.lblTitreF)
        Me.Controls.Add(Me.lblR)
        Me.Controls.Add(Me.lblF5)
        Me.Controls.Add(Me.lblTitreR)
        Me.Controls.Add(Me.lblTitreF12)
        Me.Controls.Add(Me.lblF11)
        Me.Controls.Add(Me.lblTitreF5)
        Me.Controls.Add(Me.lblF4)
        Me.Controls.Add(Me.lblTitreF11)
        Me.Controls.Add(Me.lblF10)
        Me.Controls.Add(Me.lblTitreF4)
        Me.Controls.Add(Me.lblF3)
        Me.Controls.Add(Me.lblTitreF10)
        Me.Controls.Add(Me.lblF9)
        Me.Controls.Add(Me.lblTitreF3)
        Me.Controls.Add(Me.lblMajF2)
        Me.Controls.Add(Me.lblTitreF9)
        Me.Controls.Add(Me.lblF8)
        Me.Controls.Add(Me.lblTitreMajF2)
        Me.Controls.Add(Me.lblF2)
        Me.Controls.Add(Me.lblTitreF8)
        Me.Controls.Add(Me.lblF7)
        Me.Controls.Add(Me.lblTitreF2)
        Me.Controls.Add(Me.lblTitreF7)
        Me.Controls.Add(Me.lblTexte4)
        Me.KeyPreview = True
        Me.Name = "frmRaccourcis"
        Me.Text = "Raccourcis clavier"
        Me.Titre = "Raccourcis clavier"
        Me.Controls.SetChildIndex(Me.lblTexte4, 0)
        Me.Controls.SetChildIndex(Me.lblTitreF7, 0)
        Me.Controls.SetChildIndex(Me.lblTitreF2, 0)
        Me.Controls.SetChildIndex(Me.lblF7, 0)
        Me.Controls.SetChildIndex(Me.lblTitreF8, 0)
        Me.Controls.SetChildIndex(Me.lblF2, 0)
        Me.Controls.SetChildIndex(Me.lblTitreMajF2, 0)
        Me.Controls.SetChildIndex(Me.lblF8, 0)
        Me.Controls.SetChildIndex(Me.lblTitreF9, 0)
        Me.Controls.SetChildIndex(Me.lblMajF2, 0)
        Me.Controls.SetChildIndex(Me.lblTitreF3, 0)
        Me.Controls.SetChildIndex(Me.lblF9, 0)
        Me.Controls.SetChildIndex(Me.lblTitreF10, 0)
        Me.Controls.SetChildIndex(Me.lblF3, 0)
        Me.Controls.SetChildIndex(Me.lblTitreF4, 0)
        Me.Controls.SetChildIndex(Me.lblF10, 0)
        Me.Controls.SetChildIndex(Me.lblTitreF11, 0)
        Me.Controls.SetChildIndex(Me.lblF4, 0)
        Me.Controls.SetChildIndex(Me.lblTitreF5, 0)
        Me.Controls.SetChildIndex(Me.lblF11, 0)
        Me.Controls.SetChildIndex(Me.lblTitreF12, 0)
        Me.Controls.SetChildIndex(Me.lblTitreR, 0)
        Me.Controls.SetChildIndex(Me.lblF5, 0)
        Me.Controls.SetChildIndex(Me.lblR, 0)
        Me.Controls.SetChildIndex(Me.lblTitreF, 0)
        Me.Controls.SetChildIndex(Me.lblF12, 0)
        Me.Controls.SetChildIndex(Me.lblTexte1, 0)
        Me.Controls.SetChildIndex(Me.lblTitreA, 0)
        Me.Controls.SetChildIndex(Me.lblF, 0)
        Me.Controls.SetChildIndex(Me.lblTitreCtrlR, 0)
        Me.Controls.SetChildIndex(Me.lblA, 0)
        Me.Controls.SetChildIndex(Me.lblTitreCtrlT, 0)
        Me.Controls.SetChildIndex(Me.lblCtrlR, 0)
        Me.Controls.SetChildIndex(Me.lblTitreM, 0)
        Me.Controls.SetChildIndex(Me.lblCtrlT, 0)
        Me.Controls.SetChildIndex(Me.lblTitreCtrlP, 0)
        Me.Controls.SetChildIndex(Me.lblM, 0)
        Me.Controls.SetChildIndex(Me.lblTitreCtrlL, 0)
        Me.Controls.SetChildIndex(Me.lblCtrlP, 0)
        Me.Controls.SetChildIndex(Me.lblTitreCtrlS, 0)
        Me.Controls.SetChildIndex(Me.lblCtrlL, 0)
        Me.Controls.SetChildIndex(Me.lblTitreCtrlA, 0)
        Me.Controls.SetChildIndex(Me.lblCtrlS, 0)
        Me.Controls.SetChildIndex(Me.lblTitreUpDown, 0)
        Me.Controls.SetChildIndex(Me.lblCtrlA, 0)
        Me.Controls.SetChildIndex(Me.lblTitrePlusMoins, 0)
        Me.Controls.SetChildIndex(Me.lblUpDown, 0)
        Me.Controls.SetChildIndex(Me.lblTitreCtrlK, 0)
        Me.Controls.SetChildIndex(Me.lblPlusMoins, 0)
        Me.Controls.SetChildIndex(Me.lblTitreCtrlPlusMoins, 0)
        Me.Controls.SetChildIndex(Me.lblCtrlPlusMoins, 0)
        Me.Controls.SetChildIndex(Me.lblCtrlK, 0)
        Me.Controls.SetChildIndex(Me.lblTitreRaccourcis, 0)
        Me.Controls.SetChildIndex(Me.lblTitreF6, 0)
        Me.Controls.SetChildIndex(Me.lblTitreF1, 0)
        Me.Controls.SetChildIndex(Me.lblF1, 0)
        Me.Controls.SetChildIndex(Me.lblF6, 0)
        Me.Controls.SetChildIndex(Me.rtfRaccourcis, 0)
        Me.Controls.SetChildIndex(Me.cmdFermer, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitreF1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreF2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreMajF2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreF3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreF4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreF5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreF6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreF7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreF8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreF9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreF10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreF11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreF12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreR As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCtrlR As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCtrlT As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCtrlA As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCtrlK As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCtrlP As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCtrlL As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreUpDown As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitrePlusMoins As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCtrlS As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreF As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreM As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCtrlPlusMoins As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreA As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblF7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblF2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblF8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMajF2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblF9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblF3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblF10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblF4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblF11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblF5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblF12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblR As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblF As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblA As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCtrlR As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCtrlT As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblM As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCtrlP As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCtrlL As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCtrlS As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCtrlA As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblUpDown As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPlusMoins As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCtrlK As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCtrlPlusMoins As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblF6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblF1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTexte1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreRaccourcis As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rtfRaccourcis As System.Windows.Forms.RichTextBox
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents lblTexte4 As Infragistics.Win.Misc.UltraLabel

End Class
