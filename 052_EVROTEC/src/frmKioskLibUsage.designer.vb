<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKioskLibUsage
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraLabel30_Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKioskLibUsage))
        Me.txtPdj = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtColl = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDej = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtGout = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDin = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UltraLabel30 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtPdj
        '
        Me.txtPdj.Location = New System.Drawing.Point(92, 75)
        Me.txtPdj.Name = "txtPdj"
        Me.txtPdj.Size = New System.Drawing.Size(178, 20)
        Me.txtPdj.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Petit déjeuner"
        '
        'txtColl
        '
        Me.txtColl.Location = New System.Drawing.Point(92, 97)
        Me.txtColl.Name = "txtColl"
        Me.txtColl.Size = New System.Drawing.Size(178, 20)
        Me.txtColl.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Collation"
        '
        'txtDej
        '
        Me.txtDej.Location = New System.Drawing.Point(92, 119)
        Me.txtDej.Name = "txtDej"
        Me.txtDej.Size = New System.Drawing.Size(178, 20)
        Me.txtDej.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 122)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Déjeuner"
        '
        'txtGout
        '
        Me.txtGout.Location = New System.Drawing.Point(92, 141)
        Me.txtGout.Name = "txtGout"
        Me.txtGout.Size = New System.Drawing.Size(178, 20)
        Me.txtGout.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 144)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Goûter"
        '
        'txtDin
        '
        Me.txtDin.Location = New System.Drawing.Point(92, 163)
        Me.txtDin.Name = "txtDin"
        Me.txtDin.Size = New System.Drawing.Size(178, 20)
        Me.txtDin.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 166)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Dîner"
        '
        'UltraLabel30
        '
        UltraLabel30_Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.UltraLabel30.Appearance = UltraLabel30_Appearance1
        Me.UltraLabel30.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel30.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.UltraLabel30.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel30.Location = New System.Drawing.Point(12, 12)
        Me.UltraLabel30.Name = "UltraLabel30"
        Me.UltraLabel30.Size = New System.Drawing.Size(420, 26)
        Me.UltraLabel30.TabIndex = 98
        Me.UltraLabel30.Text = "Libellé des usages pour les réservations"
        '
        'cmdFermer
        '
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmdFermer.Image = CType(resources.GetObject("cmdFermer.Image"), System.Drawing.Image)
        Me.cmdFermer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFermer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdFermer.Location = New System.Drawing.Point(306, 75)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.cmdFermer.Size = New System.Drawing.Size(92, 36)
        Me.cmdFermer.TabIndex = 5
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdSave.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdSave.Location = New System.Drawing.Point(306, 117)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmdSave.Size = New System.Drawing.Size(92, 36)
        Me.cmdSave.TabIndex = 6
        Me.cmdSave.Text = "Enregistrer"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(13, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(366, 18)
        Me.Label6.TabIndex = 101
        Me.Label6.Text = "N'a aucun       effet dans LORBEVO."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(33, 41)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 13)
        Me.Label7.TabIndex = 101
        Me.Label7.Text = "AUCUN"
        '
        'frmKioskLibUsage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(419, 208)
        Me.Controls.Add(Me.txtDin)
        Me.Controls.Add(Me.txtGout)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDej)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtColl)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPdj)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.UltraLabel30)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKioskLibUsage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configuration des libellés"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtPdj As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtColl As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDej As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtGout As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDin As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents UltraLabel30 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label

End Class
