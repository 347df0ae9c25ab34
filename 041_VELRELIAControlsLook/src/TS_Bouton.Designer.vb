<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_Bouton
    Inherits System.Windows.Forms.UserControl

    'UserControl1 remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Me.components = New System.ComponentModel.Container()
        Dim Aparence1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_Bouton))
        Me.bouton = New Infragistics.Win.Misc.UltraButton()
        Me.imgLock = New System.Windows.Forms.PictureBox()
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.imgLock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bouton
        '
        Me.bouton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Aparence1.TextHAlignAsString = "Right"
        Me.bouton.Appearance = Aparence1
        Me.bouton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bouton.Location = New System.Drawing.Point(0, 6)
        Me.bouton.Name = "bouton"
        Me.bouton.Size = New System.Drawing.Size(90, 40)
        Me.bouton.TabIndex = 16
        '
        'imgLock
        '
        Me.imgLock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgLock.Image = CType(resources.GetObject("imgLock.Image"), System.Drawing.Image)
        Me.imgLock.Location = New System.Drawing.Point(77, 0)
        Me.imgLock.Name = "imgLock"
        Me.imgLock.Size = New System.Drawing.Size(12, 12)
        Me.imgLock.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgLock.TabIndex = 17
        Me.imgLock.TabStop = False
        Me.imgLock.Visible = False
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 20000
        Me.ToolTip.ContainingControl = Me
        '
        'TS_Bouton
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.imgLock)
        Me.Controls.Add(Me.bouton)
        Me.Name = "TS_Bouton"
        Me.Size = New System.Drawing.Size(89, 47)
        CType(Me.imgLock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bouton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents imgLock As PictureBox
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
End Class
