<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectCB
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectCB))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdCBVisa = New System.Windows.Forms.Button()
        Me.cmdCBFactice = New System.Windows.Forms.Button()
        Me.cmdAnnuler = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(129, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(229, 90)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Carte réelle : " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "la solvabilitée est testée mais la transaction est automatiquement annulée"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(341, 24)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Sélectionnez le type de carte utilisé"
        '
        'cmdCBVisa
        '
        Me.cmdCBVisa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCBVisa.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdCBVisa.Image = CType(resources.GetObject("cmdCBVisa.Image"), System.Drawing.Image)
        Me.cmdCBVisa.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCBVisa.Location = New System.Drawing.Point(12, 47)
        Me.cmdCBVisa.Name = "cmdCBVisa"
        Me.cmdCBVisa.Size = New System.Drawing.Size(111, 90)
        Me.cmdCBVisa.TabIndex = 2
        Me.cmdCBVisa.Text = "Carte réelle"
        Me.cmdCBVisa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCBVisa.UseVisualStyleBackColor = True
        '
        'cmdCBFactice
        '
        Me.cmdCBFactice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCBFactice.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdCBFactice.Image = CType(resources.GetObject("cmdCBFactice.Image"), System.Drawing.Image)
        Me.cmdCBFactice.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCBFactice.Location = New System.Drawing.Point(12, 149)
        Me.cmdCBFactice.Name = "cmdCBFactice"
        Me.cmdCBFactice.Size = New System.Drawing.Size(111, 90)
        Me.cmdCBFactice.TabIndex = 2
        Me.cmdCBFactice.Text = "Carte factice"
        Me.cmdCBFactice.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCBFactice.UseVisualStyleBackColor = True
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnuler.Image = CType(resources.GetObject("cmdAnnuler.Image"), System.Drawing.Image)
        Me.cmdAnnuler.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAnnuler.Location = New System.Drawing.Point(12, 266)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(111, 90)
        Me.cmdAnnuler.TabIndex = 2
        Me.cmdAnnuler.Text = "ANNULER"
        Me.cmdAnnuler.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAnnuler.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(129, 149)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(229, 90)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Carte factice : " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "la solvabilitée et l'enregistrement sont testés intégralement"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(129, 266)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(229, 90)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Annule la simulation"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmSelectCB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(370, 373)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdCBFactice)
        Me.Controls.Add(Me.cmdCBVisa)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectCB"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdCBVisa As System.Windows.Forms.Button
    Friend WithEvents cmdCBFactice As System.Windows.Forms.Button
    Friend WithEvents cmdAnnuler As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
