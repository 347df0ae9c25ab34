<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExploreSDCard
    Inherits System.Windows.Forms.UserControl

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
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

    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents cmdHome As ExplorerControls.FlatButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdRefresh As ExplorerControls.FlatButton
    Friend WithEvents cmdNewFolder As ExplorerControls.FlatButton
    Friend WithEvents cmdUpOne As ExplorerControls.FlatButton
    Friend WithEvents lsvSDCard As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents imgListSDCard As System.Windows.Forms.ImageList
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents imgSD As System.Windows.Forms.PictureBox
    Friend WithEvents tmrReboot As System.Windows.Forms.Timer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblNbElements As System.Windows.Forms.Label
    Friend WithEvents tmrResetRecherche As System.Windows.Forms.Timer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExploreSDCard))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdRefresh = New ExplorerControls.FlatButton()
        Me.cmdNewFolder = New ExplorerControls.FlatButton()
        Me.cmdUpOne = New ExplorerControls.FlatButton()
        Me.cmdHome = New ExplorerControls.FlatButton()
        Me.lsvSDCard = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.imgListSDCard = New System.Windows.Forms.ImageList(Me.components)
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.imgSD = New System.Windows.Forms.PictureBox()
        Me.tmrReboot = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblNbElements = New System.Windows.Forms.Label()
        Me.tmrResetRecherche = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.imgSD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cmdRefresh)
        Me.Panel1.Controls.Add(Me.cmdNewFolder)
        Me.Panel1.Controls.Add(Me.cmdUpOne)
        Me.Panel1.Controls.Add(Me.cmdHome)
        Me.Panel1.Location = New System.Drawing.Point(265, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(142, 24)
        Me.Panel1.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(81, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(2, 19)
        Me.Label1.TabIndex = 4
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRefresh.Location = New System.Drawing.Point(112, 0)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(20, 20)
        Me.cmdRefresh.TabIndex = 1
        Me.cmdRefresh.UseVisualStyleBackColor = True
        '
        'cmdNewFolder
        '
        Me.cmdNewFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNewFolder.BackColor = System.Drawing.SystemColors.Window
        Me.cmdNewFolder.Enabled = False
        Me.cmdNewFolder.Location = New System.Drawing.Point(85, 0)
        Me.cmdNewFolder.Name = "cmdNewFolder"
        Me.cmdNewFolder.Size = New System.Drawing.Size(20, 20)
        Me.cmdNewFolder.TabIndex = 1
        Me.cmdNewFolder.UseVisualStyleBackColor = False
        '
        'cmdUpOne
        '
        Me.cmdUpOne.BackColor = System.Drawing.SystemColors.Window
        Me.cmdUpOne.Location = New System.Drawing.Point(29, 0)
        Me.cmdUpOne.Name = "cmdUpOne"
        Me.cmdUpOne.Size = New System.Drawing.Size(20, 20)
        Me.cmdUpOne.TabIndex = 1
        Me.cmdUpOne.UseVisualStyleBackColor = False
        '
        'cmdHome
        '
        Me.cmdHome.BackColor = System.Drawing.SystemColors.Window
        Me.cmdHome.Location = New System.Drawing.Point(6, 0)
        Me.cmdHome.Name = "cmdHome"
        Me.cmdHome.Size = New System.Drawing.Size(20, 20)
        Me.cmdHome.TabIndex = 1
        Me.cmdHome.UseVisualStyleBackColor = False
        '
        'lsvSDCard
        '
        Me.lsvSDCard.AllowColumnReorder = True
        Me.lsvSDCard.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvSDCard.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lsvSDCard.LabelEdit = True
        Me.lsvSDCard.Location = New System.Drawing.Point(0, 28)
        Me.lsvSDCard.Name = "lsvSDCard"
        Me.lsvSDCard.Size = New System.Drawing.Size(401, 285)
        Me.lsvSDCard.SmallImageList = Me.imgListSDCard
        Me.lsvSDCard.TabIndex = 4
        Me.lsvSDCard.UseCompatibleStateImageBehavior = False
        Me.lsvSDCard.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Nom"
        Me.ColumnHeader1.Width = 155
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Taille"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Type"
        Me.ColumnHeader3.Width = 178
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Modifié"
        Me.ColumnHeader4.Width = 204
        '
        'imgListSDCard
        '
        Me.imgListSDCard.ImageStream = CType(resources.GetObject("imgListSDCard.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListSDCard.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListSDCard.Images.SetKeyName(0, "SDCard")
        Me.imgListSDCard.Images.SetKeyName(1, "folder")
        Me.imgListSDCard.Images.SetKeyName(2, "file")
        '
        'txtPath
        '
        Me.txtPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPath.BackColor = System.Drawing.Color.White
        Me.txtPath.Location = New System.Drawing.Point(1, 2)
        Me.txtPath.Multiline = True
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(266, 22)
        Me.txtPath.TabIndex = 5
        '
        'imgSD
        '
        Me.imgSD.Image = CType(resources.GetObject("imgSD.Image"), System.Drawing.Image)
        Me.imgSD.Location = New System.Drawing.Point(3, 5)
        Me.imgSD.Name = "imgSD"
        Me.imgSD.Size = New System.Drawing.Size(16, 16)
        Me.imgSD.TabIndex = 6
        Me.imgSD.TabStop = False
        Me.imgSD.Visible = False
        '
        'tmrReboot
        '
        Me.tmrReboot.Interval = 2000
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Panel2.Controls.Add(Me.imgSD)
        Me.Panel2.Controls.Add(Me.txtPath)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(401, 28)
        Me.Panel2.TabIndex = 7
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Window
        Me.Panel3.Controls.Add(Me.lblNbElements)
        Me.Panel3.Controls.Add(Me.lsvSDCard)
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(401, 332)
        Me.Panel3.TabIndex = 8
        '
        'lblNbElements
        '
        Me.lblNbElements.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNbElements.AutoSize = True
        Me.lblNbElements.Location = New System.Drawing.Point(3, 316)
        Me.lblNbElements.Name = "lblNbElements"
        Me.lblNbElements.Size = New System.Drawing.Size(64, 13)
        Me.lblNbElements.TabIndex = 8
        Me.lblNbElements.Text = "0 élément(s)"
        '
        'tmrResetRecherche
        '
        Me.tmrResetRecherche.Interval = 2000
        '
        'ExploreSDCard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.Panel3)
        Me.Name = "ExploreSDCard"
        Me.Size = New System.Drawing.Size(401, 332)
        Me.Panel1.ResumeLayout(False)
        CType(Me.imgSD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
