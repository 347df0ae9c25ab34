Partial Class TS_NavBar
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents lblMessage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdSuivant As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdDernier As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdPremier As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblPosition As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdPrecedent As Infragistics.Win.Misc.UltraButton


    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_NavBar))
        Dim Appearance6 As Infragistics.Win.Appearance
        Appearance2 = New Infragistics.Win.Appearance
        Appearance3 = New Infragistics.Win.Appearance
        Appearance4 = New Infragistics.Win.Appearance
        Appearance5 = New Infragistics.Win.Appearance
        Appearance6 = New Infragistics.Win.Appearance
        Me.cmdSuivant = New Infragistics.Win.Misc.UltraButton
        Me.cmdDernier = New Infragistics.Win.Misc.UltraButton
        Me.cmdPremier = New Infragistics.Win.Misc.UltraButton
        Me.lblPosition = New Infragistics.Win.Misc.UltraLabel
        Me.cmdPrecedent = New Infragistics.Win.Misc.UltraButton
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblMessage = New Infragistics.Win.Misc.UltraLabel
        Me.SuspendLayout()
        '
        'cmdSuivant
        '
        Me.cmdSuivant.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdSuivant.Appearance = Appearance1
        Me.cmdSuivant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSuivant.Location = New System.Drawing.Point(190, 0)
        Me.cmdSuivant.Name = "cmdSuivant"
        Me.cmdSuivant.Size = New System.Drawing.Size(40, 27)
        Me.cmdSuivant.TabIndex = 3
        Me.ToolTip.SetToolTip(Me.cmdSuivant, "Fiche suivante")
        Me.cmdSuivant.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmdDernier
        '
        Me.cmdDernier.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Right
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdDernier.Appearance = Appearance2
        Me.cmdDernier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDernier.Location = New System.Drawing.Point(236, 0)
        Me.cmdDernier.Name = "cmdDernier"
        Me.cmdDernier.Size = New System.Drawing.Size(22, 27)
        Me.cmdDernier.TabIndex = 4
        Me.ToolTip.SetToolTip(Me.cmdDernier, "Dernière fiche du tri.")
        Me.cmdDernier.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmdPremier
        '
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdPremier.Appearance = Appearance3
        Me.cmdPremier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPremier.Location = New System.Drawing.Point(2, 0)
        Me.cmdPremier.Name = "cmdPremier"
        Me.cmdPremier.Size = New System.Drawing.Size(22, 27)
        Me.cmdPremier.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.cmdPremier, "Première fiche du tri.")
        Me.cmdPremier.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblPosition
        '
        Me.lblPosition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.FontData.BoldAsString = "True"
        Appearance4.FontData.Name = "Verdana"
        Appearance4.TextHAlignAsString = "Center"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblPosition.Appearance = Appearance4
        Me.lblPosition.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPosition.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.lblPosition.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Etched
        Me.lblPosition.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPosition.Location = New System.Drawing.Point(76, 0)
        Me.lblPosition.Name = "lblPosition"
        Me.lblPosition.Size = New System.Drawing.Size(109, 27)
        Me.lblPosition.TabIndex = 0
        Me.lblPosition.Text = "0000/0000"
        Me.ToolTip.SetToolTip(Me.lblPosition, "Position de la fiche par rapport au tri en cours.")
        '
        'cmdPrecedent
        '
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Appearance5.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance5.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdPrecedent.Appearance = Appearance5
        Me.cmdPrecedent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrecedent.Location = New System.Drawing.Point(29, 0)
        Me.cmdPrecedent.Name = "cmdPrecedent"
        Me.cmdPrecedent.Size = New System.Drawing.Size(40, 27)
        Me.cmdPrecedent.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.cmdPrecedent, "Fiche précédente")
        Me.cmdPrecedent.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance6.FontData.BoldAsString = "True"
        Appearance6.FontData.Name = "Verdana"
        Appearance6.TextHAlignAsString = "Center"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblMessage.Appearance = Appearance6
        Me.lblMessage.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblMessage.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.lblMessage.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Etched
        Me.lblMessage.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(76, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(109, 27)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Visible = False
        '
        'TS_NavBar
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblPosition)
        Me.Controls.Add(Me.cmdSuivant)
        Me.Controls.Add(Me.cmdDernier)
        Me.Controls.Add(Me.cmdPremier)
        Me.Controls.Add(Me.cmdPrecedent)
        Me.Name = "TS_NavBar"
        Me.Size = New System.Drawing.Size(259, 27)
        Me.ResumeLayout(False)

    End Sub

End Class
