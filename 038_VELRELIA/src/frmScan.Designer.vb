<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScan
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
        Me.lsvCartesIp = New System.Windows.Forms.ListView()
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colIPAddressV4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMACAddress = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colIPAddressV6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdScan = New System.Windows.Forms.Button()
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdAjouter = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lsvCartesIp
        '
        Me.lsvCartesIp.AllowColumnReorder = True
        Me.lsvCartesIp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvCartesIp.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colIPAddressV4, Me.colMACAddress, Me.colIPAddressV6})
        Me.lsvCartesIp.FullRowSelect = True
        Me.lsvCartesIp.Location = New System.Drawing.Point(22, 72)
        Me.lsvCartesIp.Name = "lsvCartesIp"
        Me.lsvCartesIp.Size = New System.Drawing.Size(524, 283)
        Me.lsvCartesIp.TabIndex = 5
        Me.lsvCartesIp.UseCompatibleStateImageBehavior = False
        Me.lsvCartesIp.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Nom"
        Me.colName.Width = 87
        '
        'colIPAddressV4
        '
        Me.colIPAddressV4.Text = "IP V4"
        Me.colIPAddressV4.Width = 103
        '
        'colMACAddress
        '
        Me.colMACAddress.Text = "Adresse MAC"
        Me.colMACAddress.Width = 147
        '
        'colIPAddressV6
        '
        Me.colIPAddressV6.Text = "IP V6"
        Me.colIPAddressV6.Width = 182
        '
        'cmdScan
        '
        Me.cmdScan.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdScan.Image = My.Resources.Resources.scan
        Me.cmdScan.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdScan.Location = New System.Drawing.Point(557, 123)
        Me.cmdScan.Name = "cmdScan"
        Me.cmdScan.Size = New System.Drawing.Size(81, 30)
        Me.cmdScan.TabIndex = 6
        Me.cmdScan.Text = "  Scan"
        Me.cmdScan.UseVisualStyleBackColor = True
        '
        'cmdFermer
        '
        Me.cmdFermer.Location = New System.Drawing.Point(557, 73)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(81, 30)
        Me.cmdFermer.TabIndex = 7
        Me.cmdFermer.Text = "Fermer"
        Me.cmdFermer.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(17, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(355, 25)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Scan des cartes IP sur le réseau"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(317, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Le port UDP 30303 doit être ouvert sur ce poste pour fonctionner."
        '
        'cmdAjouter
        '
        Me.cmdAjouter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAjouter.Image = My.Resources.Resources.plusPlus
        Me.cmdAjouter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAjouter.Location = New System.Drawing.Point(557, 167)
        Me.cmdAjouter.Name = "cmdAjouter"
        Me.cmdAjouter.Size = New System.Drawing.Size(81, 30)
        Me.cmdAjouter.TabIndex = 6
        Me.cmdAjouter.Text = "   Ajouter"
        Me.cmdAjouter.UseVisualStyleBackColor = True
        '
        'frmScan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(646, 373)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.cmdAjouter)
        Me.Controls.Add(Me.cmdScan)
        Me.Controls.Add(Me.lsvCartesIp)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScan"
        Me.ShowIcon = False
        Me.Text = "Scan des cartes IP"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lsvCartesIp As System.Windows.Forms.ListView
    Friend WithEvents colIPAddressV6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMACAddress As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdScan As System.Windows.Forms.Button
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colIPAddressV4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdFermer As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdAjouter As System.Windows.Forms.Button
End Class
