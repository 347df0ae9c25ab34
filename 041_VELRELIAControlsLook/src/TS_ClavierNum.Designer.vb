<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_ClavierNum
    Inherits System.Windows.Forms.UserControl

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_ClavierNum))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button0 = New System.Windows.Forms.Button()
        Me.ButtonDecimal = New System.Windows.Forms.Button()
        Me.ButtonRAZ = New System.Windows.Forms.Button()
        Me.Button0Bis = New System.Windows.Forms.Button()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.tlpBoutons = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdMove = New System.Windows.Forms.Button()
        Me.tlpBoutons.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Font = New System.Drawing.Font("Verdana", 16.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(0, 0)
        Me.Button1.Margin = New System.Windows.Forms.Padding(0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 60)
        Me.Button1.TabIndex = 0
        Me.Button1.TabStop = False
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Font = New System.Drawing.Font("Verdana", 16.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(60, 0)
        Me.Button2.Margin = New System.Windows.Forms.Padding(0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(60, 60)
        Me.Button2.TabIndex = 0
        Me.Button2.TabStop = False
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.BackgroundImage = CType(resources.GetObject("Button3.BackgroundImage"), System.Drawing.Image)
        Me.Button3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Font = New System.Drawing.Font("Verdana", 16.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(120, 0)
        Me.Button3.Margin = New System.Windows.Forms.Padding(0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(60, 60)
        Me.Button3.TabIndex = 0
        Me.Button3.TabStop = False
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.BackgroundImage = CType(resources.GetObject("Button4.BackgroundImage"), System.Drawing.Image)
        Me.Button4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.Font = New System.Drawing.Font("Verdana", 16.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(0, 60)
        Me.Button4.Margin = New System.Windows.Forms.Padding(0)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(60, 60)
        Me.Button4.TabIndex = 0
        Me.Button4.TabStop = False
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.BackgroundImage = CType(resources.GetObject("Button5.BackgroundImage"), System.Drawing.Image)
        Me.Button5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button5.Font = New System.Drawing.Font("Verdana", 16.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(60, 60)
        Me.Button5.Margin = New System.Windows.Forms.Padding(0)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(60, 60)
        Me.Button5.TabIndex = 0
        Me.Button5.TabStop = False
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.BackgroundImage = CType(resources.GetObject("Button6.BackgroundImage"), System.Drawing.Image)
        Me.Button6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button6.Font = New System.Drawing.Font("Verdana", 16.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(120, 60)
        Me.Button6.Margin = New System.Windows.Forms.Padding(0)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(60, 60)
        Me.Button6.TabIndex = 0
        Me.Button6.TabStop = False
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.BackgroundImage = CType(resources.GetObject("Button7.BackgroundImage"), System.Drawing.Image)
        Me.Button7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button7.Font = New System.Drawing.Font("Verdana", 16.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(0, 120)
        Me.Button7.Margin = New System.Windows.Forms.Padding(0)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(60, 60)
        Me.Button7.TabIndex = 0
        Me.Button7.TabStop = False
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.BackgroundImage = CType(resources.GetObject("Button8.BackgroundImage"), System.Drawing.Image)
        Me.Button8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button8.Font = New System.Drawing.Font("Verdana", 16.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.Location = New System.Drawing.Point(60, 120)
        Me.Button8.Margin = New System.Windows.Forms.Padding(0)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(60, 60)
        Me.Button8.TabIndex = 0
        Me.Button8.TabStop = False
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.BackgroundImage = CType(resources.GetObject("Button9.BackgroundImage"), System.Drawing.Image)
        Me.Button9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button9.Font = New System.Drawing.Font("Verdana", 16.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.Location = New System.Drawing.Point(120, 120)
        Me.Button9.Margin = New System.Windows.Forms.Padding(0)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(60, 60)
        Me.Button9.TabIndex = 0
        Me.Button9.TabStop = False
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button0
        '
        Me.Button0.BackgroundImage = CType(resources.GetObject("Button0.BackgroundImage"), System.Drawing.Image)
        Me.Button0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button0.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button0.Font = New System.Drawing.Font("Verdana", 16.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button0.Location = New System.Drawing.Point(60, 180)
        Me.Button0.Margin = New System.Windows.Forms.Padding(0)
        Me.Button0.Name = "Button0"
        Me.Button0.Size = New System.Drawing.Size(60, 60)
        Me.Button0.TabIndex = 0
        Me.Button0.TabStop = False
        Me.Button0.UseVisualStyleBackColor = True
        '
        'ButtonDecimal
        '
        Me.ButtonDecimal.BackgroundImage = CType(resources.GetObject("ButtonDecimal.BackgroundImage"), System.Drawing.Image)
        Me.ButtonDecimal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButtonDecimal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonDecimal.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonDecimal.Font = New System.Drawing.Font("Verdana", 16.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonDecimal.Location = New System.Drawing.Point(0, 180)
        Me.ButtonDecimal.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonDecimal.Name = "ButtonDecimal"
        Me.ButtonDecimal.Size = New System.Drawing.Size(60, 60)
        Me.ButtonDecimal.TabIndex = 0
        Me.ButtonDecimal.TabStop = False
        Me.ButtonDecimal.UseVisualStyleBackColor = True
        '
        'ButtonRAZ
        '
        Me.ButtonRAZ.BackgroundImage = CType(resources.GetObject("ButtonRAZ.BackgroundImage"), System.Drawing.Image)
        Me.ButtonRAZ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButtonRAZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonRAZ.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonRAZ.Font = New System.Drawing.Font("Verdana", 16.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonRAZ.Location = New System.Drawing.Point(120, 180)
        Me.ButtonRAZ.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonRAZ.Name = "ButtonRAZ"
        Me.ButtonRAZ.Size = New System.Drawing.Size(60, 60)
        Me.ButtonRAZ.TabIndex = 0
        Me.ButtonRAZ.TabStop = False
        Me.ButtonRAZ.UseVisualStyleBackColor = True
        '
        'Button0Bis
        '
        Me.Button0Bis.BackgroundImage = CType(resources.GetObject("Button0Bis.BackgroundImage"), System.Drawing.Image)
        Me.Button0Bis.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button0Bis.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button0Bis.Font = New System.Drawing.Font("Verdana", 16.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button0Bis.Location = New System.Drawing.Point(0, 180)
        Me.Button0Bis.Name = "Button0Bis"
        Me.Button0Bis.Size = New System.Drawing.Size(120, 60)
        Me.Button0Bis.TabIndex = 1
        Me.Button0Bis.TabStop = False
        Me.Button0Bis.UseVisualStyleBackColor = True
        Me.Button0Bis.Visible = False
        '
        'Timer
        '
        '
        'tlpBoutons
        '
        Me.tlpBoutons.ColumnCount = 3
        Me.tlpBoutons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpBoutons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpBoutons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpBoutons.Controls.Add(Me.Button1, 0, 0)
        Me.tlpBoutons.Controls.Add(Me.ButtonRAZ, 2, 3)
        Me.tlpBoutons.Controls.Add(Me.Button0, 1, 3)
        Me.tlpBoutons.Controls.Add(Me.ButtonDecimal, 0, 3)
        Me.tlpBoutons.Controls.Add(Me.Button2, 1, 0)
        Me.tlpBoutons.Controls.Add(Me.Button3, 2, 0)
        Me.tlpBoutons.Controls.Add(Me.Button9, 2, 2)
        Me.tlpBoutons.Controls.Add(Me.Button4, 0, 1)
        Me.tlpBoutons.Controls.Add(Me.Button8, 1, 2)
        Me.tlpBoutons.Controls.Add(Me.Button5, 1, 1)
        Me.tlpBoutons.Controls.Add(Me.Button7, 0, 2)
        Me.tlpBoutons.Controls.Add(Me.Button6, 2, 1)
        Me.tlpBoutons.Location = New System.Drawing.Point(0, 0)
        Me.tlpBoutons.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpBoutons.Name = "tlpBoutons"
        Me.tlpBoutons.RowCount = 4
        Me.tlpBoutons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpBoutons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpBoutons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpBoutons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpBoutons.Size = New System.Drawing.Size(180, 240)
        Me.tlpBoutons.TabIndex = 2
        '
        'cmdMove
        '
        Me.cmdMove.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.cmdMove.Image = CType(resources.GetObject("cmdMove.Image"), System.Drawing.Image)
        Me.cmdMove.Location = New System.Drawing.Point(0, 299)
        Me.cmdMove.Name = "cmdMove"
        Me.cmdMove.Size = New System.Drawing.Size(238, 28)
        Me.cmdMove.TabIndex = 3
        Me.cmdMove.UseVisualStyleBackColor = True
        Me.cmdMove.Visible = False
        '
        'TS_ClavierNum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmdMove)
        Me.Controls.Add(Me.Button0Bis)
        Me.Controls.Add(Me.tlpBoutons)
        Me.Name = "TS_ClavierNum"
        Me.Size = New System.Drawing.Size(238, 327)
        Me.tlpBoutons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button0 As System.Windows.Forms.Button
    Friend WithEvents ButtonDecimal As System.Windows.Forms.Button
    Friend WithEvents ButtonRAZ As System.Windows.Forms.Button
    Friend WithEvents Button0Bis As System.Windows.Forms.Button
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents tlpBoutons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdMove As System.Windows.Forms.Button

End Class
