<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_ClavierAlpha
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_ClavierAlpha))
        Me.Button_A = New System.Windows.Forms.Button
        Me.Button_Z = New System.Windows.Forms.Button
        Me.Button_E = New System.Windows.Forms.Button
        Me.Button_R = New System.Windows.Forms.Button
        Me.Button_T = New System.Windows.Forms.Button
        Me.Button_Y = New System.Windows.Forms.Button
        Me.Button_U = New System.Windows.Forms.Button
        Me.Button_I = New System.Windows.Forms.Button
        Me.Button_O = New System.Windows.Forms.Button
        Me.Button_P = New System.Windows.Forms.Button
        Me.Button_Q = New System.Windows.Forms.Button
        Me.Button_S = New System.Windows.Forms.Button
        Me.Button_D = New System.Windows.Forms.Button
        Me.Button_F = New System.Windows.Forms.Button
        Me.Button_G = New System.Windows.Forms.Button
        Me.Button_H = New System.Windows.Forms.Button
        Me.Button_J = New System.Windows.Forms.Button
        Me.Button_K = New System.Windows.Forms.Button
        Me.Button_L = New System.Windows.Forms.Button
        Me.Button_M = New System.Windows.Forms.Button
        Me.Button_W = New System.Windows.Forms.Button
        Me.Button_X = New System.Windows.Forms.Button
        Me.Button_C = New System.Windows.Forms.Button
        Me.Button_V = New System.Windows.Forms.Button
        Me.Button_B = New System.Windows.Forms.Button
        Me.Button_N = New System.Windows.Forms.Button
        Me.Button_Space = New System.Windows.Forms.Button
        Me.Button_Virgule = New System.Windows.Forms.Button
        Me.Button_Accent = New System.Windows.Forms.Button
        Me.Button_BackSpace = New System.Windows.Forms.Button
        Me.Button_CapsLock = New System.Windows.Forms.Button
        Me.Button_Point = New System.Windows.Forms.Button
        Me.Button_Special = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.tlpGlobal = New System.Windows.Forms.TableLayoutPanel
        Me.tlpLigne1 = New System.Windows.Forms.TableLayoutPanel
        Me.tlpLigne2 = New System.Windows.Forms.TableLayoutPanel
        Me.tlpLigne3 = New System.Windows.Forms.TableLayoutPanel
        Me.cmdMove = New System.Windows.Forms.Button
        Me.tlpGlobal.SuspendLayout()
        Me.tlpLigne1.SuspendLayout()
        Me.tlpLigne2.SuspendLayout()
        Me.tlpLigne3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_A
        '
        Me.Button_A.BackgroundImage = CType(resources.GetObject("Button_A.BackgroundImage"), System.Drawing.Image)
        Me.Button_A.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_A.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_A.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_A.Location = New System.Drawing.Point(0, 0)
        Me.Button_A.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_A.Name = "Button_A"
        Me.Button_A.Size = New System.Drawing.Size(60, 60)
        Me.Button_A.TabIndex = 1
        Me.Button_A.TabStop = False
        Me.Button_A.Tag = "A"
        Me.Button_A.UseVisualStyleBackColor = True
        '
        'Button_Z
        '
        Me.Button_Z.BackgroundImage = CType(resources.GetObject("Button_Z.BackgroundImage"), System.Drawing.Image)
        Me.Button_Z.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Z.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Z.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_Z.Location = New System.Drawing.Point(60, 0)
        Me.Button_Z.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Z.Name = "Button_Z"
        Me.Button_Z.Size = New System.Drawing.Size(60, 60)
        Me.Button_Z.TabIndex = 1
        Me.Button_Z.TabStop = False
        Me.Button_Z.Tag = "Z"
        Me.Button_Z.UseVisualStyleBackColor = True
        '
        'Button_E
        '
        Me.Button_E.BackgroundImage = CType(resources.GetObject("Button_E.BackgroundImage"), System.Drawing.Image)
        Me.Button_E.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_E.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_E.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_E.Location = New System.Drawing.Point(120, 0)
        Me.Button_E.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_E.Name = "Button_E"
        Me.Button_E.Size = New System.Drawing.Size(60, 60)
        Me.Button_E.TabIndex = 1
        Me.Button_E.TabStop = False
        Me.Button_E.Tag = "E"
        Me.Button_E.UseVisualStyleBackColor = True
        '
        'Button_R
        '
        Me.Button_R.BackgroundImage = CType(resources.GetObject("Button_R.BackgroundImage"), System.Drawing.Image)
        Me.Button_R.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_R.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_R.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_R.Location = New System.Drawing.Point(180, 0)
        Me.Button_R.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_R.Name = "Button_R"
        Me.Button_R.Size = New System.Drawing.Size(60, 60)
        Me.Button_R.TabIndex = 1
        Me.Button_R.TabStop = False
        Me.Button_R.Tag = "R"
        Me.Button_R.UseVisualStyleBackColor = True
        '
        'Button_T
        '
        Me.Button_T.BackgroundImage = CType(resources.GetObject("Button_T.BackgroundImage"), System.Drawing.Image)
        Me.Button_T.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_T.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_T.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_T.Location = New System.Drawing.Point(240, 0)
        Me.Button_T.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_T.Name = "Button_T"
        Me.Button_T.Size = New System.Drawing.Size(60, 60)
        Me.Button_T.TabIndex = 1
        Me.Button_T.TabStop = False
        Me.Button_T.Tag = "T"
        Me.Button_T.UseVisualStyleBackColor = True
        '
        'Button_Y
        '
        Me.Button_Y.BackgroundImage = CType(resources.GetObject("Button_Y.BackgroundImage"), System.Drawing.Image)
        Me.Button_Y.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Y.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Y.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_Y.Location = New System.Drawing.Point(300, 0)
        Me.Button_Y.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Y.Name = "Button_Y"
        Me.Button_Y.Size = New System.Drawing.Size(60, 60)
        Me.Button_Y.TabIndex = 1
        Me.Button_Y.TabStop = False
        Me.Button_Y.Tag = "Y"
        Me.Button_Y.UseVisualStyleBackColor = True
        '
        'Button_U
        '
        Me.Button_U.BackgroundImage = CType(resources.GetObject("Button_U.BackgroundImage"), System.Drawing.Image)
        Me.Button_U.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_U.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_U.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_U.Location = New System.Drawing.Point(360, 0)
        Me.Button_U.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_U.Name = "Button_U"
        Me.Button_U.Size = New System.Drawing.Size(60, 60)
        Me.Button_U.TabIndex = 1
        Me.Button_U.TabStop = False
        Me.Button_U.Tag = "U"
        Me.Button_U.UseVisualStyleBackColor = True
        '
        'Button_I
        '
        Me.Button_I.BackgroundImage = CType(resources.GetObject("Button_I.BackgroundImage"), System.Drawing.Image)
        Me.Button_I.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_I.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_I.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_I.Location = New System.Drawing.Point(420, 0)
        Me.Button_I.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_I.Name = "Button_I"
        Me.Button_I.Size = New System.Drawing.Size(60, 60)
        Me.Button_I.TabIndex = 1
        Me.Button_I.TabStop = False
        Me.Button_I.Tag = "I"
        Me.Button_I.UseVisualStyleBackColor = True
        '
        'Button_O
        '
        Me.Button_O.BackgroundImage = CType(resources.GetObject("Button_O.BackgroundImage"), System.Drawing.Image)
        Me.Button_O.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_O.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_O.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_O.Location = New System.Drawing.Point(480, 0)
        Me.Button_O.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_O.Name = "Button_O"
        Me.Button_O.Size = New System.Drawing.Size(60, 60)
        Me.Button_O.TabIndex = 1
        Me.Button_O.TabStop = False
        Me.Button_O.Tag = "O"
        Me.Button_O.UseVisualStyleBackColor = True
        '
        'Button_P
        '
        Me.Button_P.BackgroundImage = CType(resources.GetObject("Button_P.BackgroundImage"), System.Drawing.Image)
        Me.Button_P.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_P.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_P.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_P.Location = New System.Drawing.Point(540, 0)
        Me.Button_P.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_P.Name = "Button_P"
        Me.Button_P.Size = New System.Drawing.Size(60, 60)
        Me.Button_P.TabIndex = 1
        Me.Button_P.TabStop = False
        Me.Button_P.Tag = "P"
        Me.Button_P.UseVisualStyleBackColor = True
        '
        'Button_Q
        '
        Me.Button_Q.BackgroundImage = CType(resources.GetObject("Button_Q.BackgroundImage"), System.Drawing.Image)
        Me.Button_Q.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Q.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Q.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_Q.Location = New System.Drawing.Point(32, 0)
        Me.Button_Q.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Q.Name = "Button_Q"
        Me.Button_Q.Size = New System.Drawing.Size(59, 60)
        Me.Button_Q.TabIndex = 1
        Me.Button_Q.TabStop = False
        Me.Button_Q.Tag = "Q"
        Me.Button_Q.UseVisualStyleBackColor = True
        '
        'Button_S
        '
        Me.Button_S.BackgroundImage = CType(resources.GetObject("Button_S.BackgroundImage"), System.Drawing.Image)
        Me.Button_S.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_S.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_S.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_S.Location = New System.Drawing.Point(91, 0)
        Me.Button_S.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_S.Name = "Button_S"
        Me.Button_S.Size = New System.Drawing.Size(59, 60)
        Me.Button_S.TabIndex = 1
        Me.Button_S.TabStop = False
        Me.Button_S.Tag = "S"
        Me.Button_S.UseVisualStyleBackColor = True
        '
        'Button_D
        '
        Me.Button_D.BackgroundImage = CType(resources.GetObject("Button_D.BackgroundImage"), System.Drawing.Image)
        Me.Button_D.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_D.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_D.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_D.Location = New System.Drawing.Point(150, 0)
        Me.Button_D.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_D.Name = "Button_D"
        Me.Button_D.Size = New System.Drawing.Size(59, 60)
        Me.Button_D.TabIndex = 1
        Me.Button_D.TabStop = False
        Me.Button_D.Tag = "D"
        Me.Button_D.UseVisualStyleBackColor = True
        '
        'Button_F
        '
        Me.Button_F.BackgroundImage = CType(resources.GetObject("Button_F.BackgroundImage"), System.Drawing.Image)
        Me.Button_F.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_F.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_F.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_F.Location = New System.Drawing.Point(209, 0)
        Me.Button_F.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_F.Name = "Button_F"
        Me.Button_F.Size = New System.Drawing.Size(59, 60)
        Me.Button_F.TabIndex = 1
        Me.Button_F.TabStop = False
        Me.Button_F.Tag = "F"
        Me.Button_F.UseVisualStyleBackColor = True
        '
        'Button_G
        '
        Me.Button_G.BackgroundImage = CType(resources.GetObject("Button_G.BackgroundImage"), System.Drawing.Image)
        Me.Button_G.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_G.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_G.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_G.Location = New System.Drawing.Point(268, 0)
        Me.Button_G.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_G.Name = "Button_G"
        Me.Button_G.Size = New System.Drawing.Size(59, 60)
        Me.Button_G.TabIndex = 1
        Me.Button_G.TabStop = False
        Me.Button_G.Tag = "G"
        Me.Button_G.UseVisualStyleBackColor = True
        '
        'Button_H
        '
        Me.Button_H.BackgroundImage = CType(resources.GetObject("Button_H.BackgroundImage"), System.Drawing.Image)
        Me.Button_H.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_H.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_H.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_H.Location = New System.Drawing.Point(327, 0)
        Me.Button_H.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_H.Name = "Button_H"
        Me.Button_H.Size = New System.Drawing.Size(59, 60)
        Me.Button_H.TabIndex = 1
        Me.Button_H.TabStop = False
        Me.Button_H.Tag = "H"
        Me.Button_H.UseVisualStyleBackColor = True
        '
        'Button_J
        '
        Me.Button_J.BackgroundImage = CType(resources.GetObject("Button_J.BackgroundImage"), System.Drawing.Image)
        Me.Button_J.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_J.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_J.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_J.Location = New System.Drawing.Point(386, 0)
        Me.Button_J.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_J.Name = "Button_J"
        Me.Button_J.Size = New System.Drawing.Size(59, 60)
        Me.Button_J.TabIndex = 1
        Me.Button_J.TabStop = False
        Me.Button_J.Tag = "J"
        Me.Button_J.UseVisualStyleBackColor = True
        '
        'Button_K
        '
        Me.Button_K.BackgroundImage = CType(resources.GetObject("Button_K.BackgroundImage"), System.Drawing.Image)
        Me.Button_K.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_K.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_K.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_K.Location = New System.Drawing.Point(445, 0)
        Me.Button_K.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_K.Name = "Button_K"
        Me.Button_K.Size = New System.Drawing.Size(59, 60)
        Me.Button_K.TabIndex = 1
        Me.Button_K.TabStop = False
        Me.Button_K.Tag = "K"
        Me.Button_K.UseVisualStyleBackColor = True
        '
        'Button_L
        '
        Me.Button_L.BackgroundImage = CType(resources.GetObject("Button_L.BackgroundImage"), System.Drawing.Image)
        Me.Button_L.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_L.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_L.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_L.Location = New System.Drawing.Point(504, 0)
        Me.Button_L.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_L.Name = "Button_L"
        Me.Button_L.Size = New System.Drawing.Size(59, 60)
        Me.Button_L.TabIndex = 1
        Me.Button_L.TabStop = False
        Me.Button_L.Tag = "L"
        Me.Button_L.UseVisualStyleBackColor = True
        '
        'Button_M
        '
        Me.Button_M.BackgroundImage = CType(resources.GetObject("Button_M.BackgroundImage"), System.Drawing.Image)
        Me.Button_M.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_M.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_M.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_M.Location = New System.Drawing.Point(563, 0)
        Me.Button_M.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_M.Name = "Button_M"
        Me.Button_M.Size = New System.Drawing.Size(59, 60)
        Me.Button_M.TabIndex = 1
        Me.Button_M.TabStop = False
        Me.Button_M.Tag = "M"
        Me.Button_M.UseVisualStyleBackColor = True
        '
        'Button_W
        '
        Me.Button_W.BackgroundImage = CType(resources.GetObject("Button_W.BackgroundImage"), System.Drawing.Image)
        Me.Button_W.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_W.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_W.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_W.Location = New System.Drawing.Point(59, 0)
        Me.Button_W.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_W.Name = "Button_W"
        Me.Button_W.Size = New System.Drawing.Size(59, 60)
        Me.Button_W.TabIndex = 1
        Me.Button_W.TabStop = False
        Me.Button_W.Tag = "W"
        Me.Button_W.UseVisualStyleBackColor = True
        '
        'Button_X
        '
        Me.Button_X.BackgroundImage = CType(resources.GetObject("Button_X.BackgroundImage"), System.Drawing.Image)
        Me.Button_X.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_X.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_X.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_X.Location = New System.Drawing.Point(118, 0)
        Me.Button_X.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_X.Name = "Button_X"
        Me.Button_X.Size = New System.Drawing.Size(59, 60)
        Me.Button_X.TabIndex = 1
        Me.Button_X.TabStop = False
        Me.Button_X.Tag = "X"
        Me.Button_X.UseVisualStyleBackColor = True
        '
        'Button_C
        '
        Me.Button_C.BackgroundImage = CType(resources.GetObject("Button_C.BackgroundImage"), System.Drawing.Image)
        Me.Button_C.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_C.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_C.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_C.Location = New System.Drawing.Point(177, 0)
        Me.Button_C.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_C.Name = "Button_C"
        Me.Button_C.Size = New System.Drawing.Size(59, 60)
        Me.Button_C.TabIndex = 1
        Me.Button_C.TabStop = False
        Me.Button_C.Tag = "C"
        Me.Button_C.UseVisualStyleBackColor = True
        '
        'Button_V
        '
        Me.Button_V.BackgroundImage = CType(resources.GetObject("Button_V.BackgroundImage"), System.Drawing.Image)
        Me.Button_V.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_V.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_V.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_V.Location = New System.Drawing.Point(236, 0)
        Me.Button_V.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_V.Name = "Button_V"
        Me.Button_V.Size = New System.Drawing.Size(59, 60)
        Me.Button_V.TabIndex = 1
        Me.Button_V.TabStop = False
        Me.Button_V.Tag = "V"
        Me.Button_V.UseVisualStyleBackColor = True
        '
        'Button_B
        '
        Me.Button_B.BackgroundImage = CType(resources.GetObject("Button_B.BackgroundImage"), System.Drawing.Image)
        Me.Button_B.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_B.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_B.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_B.Location = New System.Drawing.Point(295, 0)
        Me.Button_B.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_B.Name = "Button_B"
        Me.Button_B.Size = New System.Drawing.Size(59, 60)
        Me.Button_B.TabIndex = 1
        Me.Button_B.TabStop = False
        Me.Button_B.Tag = "B"
        Me.Button_B.UseVisualStyleBackColor = True
        '
        'Button_N
        '
        Me.Button_N.BackgroundImage = CType(resources.GetObject("Button_N.BackgroundImage"), System.Drawing.Image)
        Me.Button_N.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_N.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_N.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_N.Location = New System.Drawing.Point(354, 0)
        Me.Button_N.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_N.Name = "Button_N"
        Me.Button_N.Size = New System.Drawing.Size(59, 60)
        Me.Button_N.TabIndex = 1
        Me.Button_N.TabStop = False
        Me.Button_N.Tag = "N"
        Me.Button_N.UseVisualStyleBackColor = True
        '
        'Button_Space
        '
        Me.Button_Space.BackgroundImage = CType(resources.GetObject("Button_Space.BackgroundImage"), System.Drawing.Image)
        Me.Button_Space.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Space.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Space.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_Space.Location = New System.Drawing.Point(0, 180)
        Me.Button_Space.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Space.Name = "Button_Space"
        Me.Button_Space.Size = New System.Drawing.Size(660, 60)
        Me.Button_Space.TabIndex = 1
        Me.Button_Space.TabStop = False
        Me.Button_Space.Tag = " "
        Me.Button_Space.UseVisualStyleBackColor = True
        '
        'Button_Virgule
        '
        Me.Button_Virgule.BackgroundImage = CType(resources.GetObject("Button_Virgule.BackgroundImage"), System.Drawing.Image)
        Me.Button_Virgule.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Virgule.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Virgule.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_Virgule.Location = New System.Drawing.Point(472, 0)
        Me.Button_Virgule.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Virgule.Name = "Button_Virgule"
        Me.Button_Virgule.Size = New System.Drawing.Size(59, 60)
        Me.Button_Virgule.TabIndex = 1
        Me.Button_Virgule.TabStop = False
        Me.Button_Virgule.Tag = " ;"
        Me.Button_Virgule.UseVisualStyleBackColor = True
        '
        'Button_Accent
        '
        Me.Button_Accent.BackgroundImage = CType(resources.GetObject("Button_Accent.BackgroundImage"), System.Drawing.Image)
        Me.Button_Accent.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Accent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Accent.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_Accent.Location = New System.Drawing.Point(531, 0)
        Me.Button_Accent.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Accent.Name = "Button_Accent"
        Me.Button_Accent.Size = New System.Drawing.Size(59, 60)
        Me.Button_Accent.TabIndex = 1
        Me.Button_Accent.TabStop = False
        Me.Button_Accent.Tag = "@"
        Me.Button_Accent.UseVisualStyleBackColor = True
        '
        'Button_BackSpace
        '
        Me.Button_BackSpace.BackgroundImage = CType(resources.GetObject("Button_BackSpace.BackgroundImage"), System.Drawing.Image)
        Me.Button_BackSpace.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_BackSpace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_BackSpace.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_BackSpace.Location = New System.Drawing.Point(600, 0)
        Me.Button_BackSpace.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_BackSpace.Name = "Button_BackSpace"
        Me.Button_BackSpace.Size = New System.Drawing.Size(60, 60)
        Me.Button_BackSpace.TabIndex = 1
        Me.Button_BackSpace.TabStop = False
        Me.Button_BackSpace.Tag = "@"
        Me.Button_BackSpace.UseVisualStyleBackColor = True
        '
        'Button_CapsLock
        '
        Me.Button_CapsLock.BackgroundImage = CType(resources.GetObject("Button_CapsLock.BackgroundImage"), System.Drawing.Image)
        Me.Button_CapsLock.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_CapsLock.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_CapsLock.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_CapsLock.ImageKey = "CapsLock.png"
        Me.Button_CapsLock.Location = New System.Drawing.Point(0, 0)
        Me.Button_CapsLock.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_CapsLock.Name = "Button_CapsLock"
        Me.Button_CapsLock.Size = New System.Drawing.Size(59, 60)
        Me.Button_CapsLock.TabIndex = 2
        Me.Button_CapsLock.TabStop = False
        Me.Button_CapsLock.Tag = "W"
        Me.Button_CapsLock.UseVisualStyleBackColor = True
        '
        'Button_Point
        '
        Me.Button_Point.BackgroundImage = CType(resources.GetObject("Button_Point.BackgroundImage"), System.Drawing.Image)
        Me.Button_Point.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Point.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Point.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_Point.Location = New System.Drawing.Point(413, 0)
        Me.Button_Point.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Point.Name = "Button_Point"
        Me.Button_Point.Size = New System.Drawing.Size(59, 60)
        Me.Button_Point.TabIndex = 3
        Me.Button_Point.TabStop = False
        Me.Button_Point.Tag = " ;"
        Me.Button_Point.UseVisualStyleBackColor = True
        '
        'Button_Special
        '
        Me.Button_Special.BackgroundImage = CType(resources.GetObject("Button_Special.BackgroundImage"), System.Drawing.Image)
        Me.Button_Special.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Special.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Special.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_Special.Location = New System.Drawing.Point(590, 0)
        Me.Button_Special.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Special.Name = "Button_Special"
        Me.Button_Special.Size = New System.Drawing.Size(70, 60)
        Me.Button_Special.TabIndex = 4
        Me.Button_Special.TabStop = False
        Me.Button_Special.Tag = "@"
        Me.Button_Special.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button1.Enabled = False
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Location = New System.Drawing.Point(0, 0)
        Me.Button1.Margin = New System.Windows.Forms.Padding(0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(32, 60)
        Me.Button1.TabIndex = 6
        Me.Button1.TabStop = False
        Me.Button1.Tag = "Q"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button2.Enabled = False
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Location = New System.Drawing.Point(622, 0)
        Me.Button2.Margin = New System.Windows.Forms.Padding(0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(38, 60)
        Me.Button2.TabIndex = 7
        Me.Button2.TabStop = False
        Me.Button2.Tag = "Q"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Timer
        '
        Me.Timer.Interval = 1000
        '
        'tlpGlobal
        '
        Me.tlpGlobal.ColumnCount = 1
        Me.tlpGlobal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGlobal.Controls.Add(Me.tlpLigne1, 0, 0)
        Me.tlpGlobal.Controls.Add(Me.Button_Space, 0, 3)
        Me.tlpGlobal.Controls.Add(Me.tlpLigne2, 0, 1)
        Me.tlpGlobal.Controls.Add(Me.tlpLigne3, 0, 2)
        Me.tlpGlobal.Location = New System.Drawing.Point(0, 0)
        Me.tlpGlobal.Name = "tlpGlobal"
        Me.tlpGlobal.RowCount = 4
        Me.tlpGlobal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpGlobal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpGlobal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpGlobal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpGlobal.Size = New System.Drawing.Size(660, 240)
        Me.tlpGlobal.TabIndex = 8
        '
        'tlpLigne1
        '
        Me.tlpLigne1.ColumnCount = 11
        Me.tlpLigne1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091054!))
        Me.tlpLigne1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091056!))
        Me.tlpLigne1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091056!))
        Me.tlpLigne1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091056!))
        Me.tlpLigne1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091056!))
        Me.tlpLigne1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091056!))
        Me.tlpLigne1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091056!))
        Me.tlpLigne1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091056!))
        Me.tlpLigne1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091056!))
        Me.tlpLigne1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091056!))
        Me.tlpLigne1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.089436!))
        Me.tlpLigne1.Controls.Add(Me.Button_A, 0, 0)
        Me.tlpLigne1.Controls.Add(Me.Button_Z, 1, 0)
        Me.tlpLigne1.Controls.Add(Me.Button_E, 2, 0)
        Me.tlpLigne1.Controls.Add(Me.Button_R, 3, 0)
        Me.tlpLigne1.Controls.Add(Me.Button_T, 4, 0)
        Me.tlpLigne1.Controls.Add(Me.Button_Y, 5, 0)
        Me.tlpLigne1.Controls.Add(Me.Button_U, 6, 0)
        Me.tlpLigne1.Controls.Add(Me.Button_P, 9, 0)
        Me.tlpLigne1.Controls.Add(Me.Button_I, 7, 0)
        Me.tlpLigne1.Controls.Add(Me.Button_O, 8, 0)
        Me.tlpLigne1.Controls.Add(Me.Button_BackSpace, 10, 0)
        Me.tlpLigne1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpLigne1.Location = New System.Drawing.Point(0, 0)
        Me.tlpLigne1.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpLigne1.Name = "tlpLigne1"
        Me.tlpLigne1.RowCount = 1
        Me.tlpLigne1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLigne1.Size = New System.Drawing.Size(660, 60)
        Me.tlpLigne1.TabIndex = 0
        '
        'tlpLigne2
        '
        Me.tlpLigne2.ColumnCount = 12
        Me.tlpLigne2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.955402!))
        Me.tlpLigne2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.008921!))
        Me.tlpLigne2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.008921!))
        Me.tlpLigne2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.008921!))
        Me.tlpLigne2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.008921!))
        Me.tlpLigne2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.008921!))
        Me.tlpLigne2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.008921!))
        Me.tlpLigne2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.008921!))
        Me.tlpLigne2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.008921!))
        Me.tlpLigne2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.008921!))
        Me.tlpLigne2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.008921!))
        Me.tlpLigne2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.955402!))
        Me.tlpLigne2.Controls.Add(Me.Button1, 0, 0)
        Me.tlpLigne2.Controls.Add(Me.Button2, 11, 0)
        Me.tlpLigne2.Controls.Add(Me.Button_Q, 1, 0)
        Me.tlpLigne2.Controls.Add(Me.Button_S, 2, 0)
        Me.tlpLigne2.Controls.Add(Me.Button_D, 3, 0)
        Me.tlpLigne2.Controls.Add(Me.Button_F, 4, 0)
        Me.tlpLigne2.Controls.Add(Me.Button_M, 10, 0)
        Me.tlpLigne2.Controls.Add(Me.Button_G, 5, 0)
        Me.tlpLigne2.Controls.Add(Me.Button_L, 9, 0)
        Me.tlpLigne2.Controls.Add(Me.Button_H, 6, 0)
        Me.tlpLigne2.Controls.Add(Me.Button_K, 8, 0)
        Me.tlpLigne2.Controls.Add(Me.Button_J, 7, 0)
        Me.tlpLigne2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpLigne2.Location = New System.Drawing.Point(0, 60)
        Me.tlpLigne2.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpLigne2.Name = "tlpLigne2"
        Me.tlpLigne2.RowCount = 1
        Me.tlpLigne2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpLigne2.Size = New System.Drawing.Size(660, 60)
        Me.tlpLigne2.TabIndex = 1
        '
        'tlpLigne3
        '
        Me.tlpLigne3.ColumnCount = 11
        Me.tlpLigne3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.09091!))
        Me.tlpLigne3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.09091!))
        Me.tlpLigne3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.09091!))
        Me.tlpLigne3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.09091!))
        Me.tlpLigne3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.09091!))
        Me.tlpLigne3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.09091!))
        Me.tlpLigne3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.09091!))
        Me.tlpLigne3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.09091!))
        Me.tlpLigne3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.09091!))
        Me.tlpLigne3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.09091!))
        Me.tlpLigne3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.09091!))
        Me.tlpLigne3.Controls.Add(Me.Button_CapsLock, 0, 0)
        Me.tlpLigne3.Controls.Add(Me.Button_Special, 10, 0)
        Me.tlpLigne3.Controls.Add(Me.Button_W, 1, 0)
        Me.tlpLigne3.Controls.Add(Me.Button_Accent, 9, 0)
        Me.tlpLigne3.Controls.Add(Me.Button_Point, 7, 0)
        Me.tlpLigne3.Controls.Add(Me.Button_Virgule, 8, 0)
        Me.tlpLigne3.Controls.Add(Me.Button_X, 2, 0)
        Me.tlpLigne3.Controls.Add(Me.Button_C, 3, 0)
        Me.tlpLigne3.Controls.Add(Me.Button_V, 4, 0)
        Me.tlpLigne3.Controls.Add(Me.Button_B, 5, 0)
        Me.tlpLigne3.Controls.Add(Me.Button_N, 6, 0)
        Me.tlpLigne3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpLigne3.Location = New System.Drawing.Point(0, 120)
        Me.tlpLigne3.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpLigne3.Name = "tlpLigne3"
        Me.tlpLigne3.RowCount = 1
        Me.tlpLigne3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLigne3.Size = New System.Drawing.Size(660, 60)
        Me.tlpLigne3.TabIndex = 2
        '
        'cmdMove
        '
        Me.cmdMove.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.cmdMove.Image = CType(resources.GetObject("cmdMove.Image"), System.Drawing.Image)
        Me.cmdMove.Location = New System.Drawing.Point(0, 315)
        Me.cmdMove.Name = "cmdMove"
        Me.cmdMove.Size = New System.Drawing.Size(806, 28)
        Me.cmdMove.TabIndex = 9
        Me.cmdMove.UseVisualStyleBackColor = True
        Me.cmdMove.Visible = False
        '
        'TS_ClavierAlpha
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmdMove)
        Me.Controls.Add(Me.tlpGlobal)
        Me.Name = "TS_ClavierAlpha"
        Me.Size = New System.Drawing.Size(806, 343)
        Me.tlpGlobal.ResumeLayout(False)
        Me.tlpLigne1.ResumeLayout(False)
        Me.tlpLigne2.ResumeLayout(False)
        Me.tlpLigne3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button_A As System.Windows.Forms.Button
    Friend WithEvents Button_Z As System.Windows.Forms.Button
    Friend WithEvents Button_E As System.Windows.Forms.Button
    Friend WithEvents Button_R As System.Windows.Forms.Button
    Friend WithEvents Button_T As System.Windows.Forms.Button
    Friend WithEvents Button_Y As System.Windows.Forms.Button
    Friend WithEvents Button_U As System.Windows.Forms.Button
    Friend WithEvents Button_I As System.Windows.Forms.Button
    Friend WithEvents Button_O As System.Windows.Forms.Button
    Friend WithEvents Button_P As System.Windows.Forms.Button
    Friend WithEvents Button_Q As System.Windows.Forms.Button
    Friend WithEvents Button_S As System.Windows.Forms.Button
    Friend WithEvents Button_D As System.Windows.Forms.Button
    Friend WithEvents Button_F As System.Windows.Forms.Button
    Friend WithEvents Button_G As System.Windows.Forms.Button
    Friend WithEvents Button_H As System.Windows.Forms.Button
    Friend WithEvents Button_J As System.Windows.Forms.Button
    Friend WithEvents Button_K As System.Windows.Forms.Button
    Friend WithEvents Button_L As System.Windows.Forms.Button
    Friend WithEvents Button_M As System.Windows.Forms.Button
    Friend WithEvents Button_W As System.Windows.Forms.Button
    Friend WithEvents Button_X As System.Windows.Forms.Button
    Friend WithEvents Button_C As System.Windows.Forms.Button
    Friend WithEvents Button_V As System.Windows.Forms.Button
    Friend WithEvents Button_B As System.Windows.Forms.Button
    Friend WithEvents Button_N As System.Windows.Forms.Button
    Friend WithEvents Button_Space As System.Windows.Forms.Button
    Friend WithEvents Button_Virgule As System.Windows.Forms.Button
    Friend WithEvents Button_Accent As System.Windows.Forms.Button
    Friend WithEvents Button_BackSpace As System.Windows.Forms.Button
    Friend WithEvents Button_CapsLock As System.Windows.Forms.Button
    Friend WithEvents Button_Point As System.Windows.Forms.Button
    Friend WithEvents Button_Special As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents tlpGlobal As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpLigne1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpLigne2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpLigne3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdMove As System.Windows.Forms.Button

End Class
