Imports VELRELIA.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJetVente
    Inherits PopupTS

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
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJetVente))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cmdVendreCarteActive = New Infragistics.Win.Misc.UltraButton
        Me.cmdVendreCarteEnCours = New Infragistics.Win.Misc.UltraButton
        Me.cmdActiverEtVendre = New Infragistics.Win.Misc.UltraButton
        Me.SuspendLayout()
        '
        'cmdVendreCarteActive
        '
        Me.cmdVendreCarteActive.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.cmdVendreCarteActive.Appearance = Appearance4
        Me.cmdVendreCarteActive.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdVendreCarteActive.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdVendreCarteActive.Location = New System.Drawing.Point(162, 87)
        Me.cmdVendreCarteActive.Name = "cmdVendreCarteActive"
        Me.cmdVendreCarteActive.Size = New System.Drawing.Size(207, 40)
        Me.cmdVendreCarteActive.TabIndex = 2
        Me.cmdVendreCarteActive.Text = "Vendre une série de cartes" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "déjà activées"
        '
        'cmdVendreCarteEnCours
        '
        Me.cmdVendreCarteEnCours.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Me.cmdVendreCarteEnCours.Appearance = Appearance5
        Me.cmdVendreCarteEnCours.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdVendreCarteEnCours.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdVendreCarteEnCours.Location = New System.Drawing.Point(162, 26)
        Me.cmdVendreCarteEnCours.Name = "cmdVendreCarteEnCours"
        Me.cmdVendreCarteEnCours.Size = New System.Drawing.Size(207, 40)
        Me.cmdVendreCarteEnCours.TabIndex = 1
        Me.cmdVendreCarteEnCours.Text = "Vendre la carte en cours"
        '
        'cmdActiverEtVendre
        '
        Me.cmdActiverEtVendre.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        Me.cmdActiverEtVendre.Appearance = Appearance6
        Me.cmdActiverEtVendre.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdActiverEtVendre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdActiverEtVendre.Location = New System.Drawing.Point(162, 148)
        Me.cmdActiverEtVendre.Name = "cmdActiverEtVendre"
        Me.cmdActiverEtVendre.Size = New System.Drawing.Size(207, 40)
        Me.cmdActiverEtVendre.TabIndex = 2
        Me.cmdActiverEtVendre.Text = "Vendre et activer une série de cartes"
        '
        'frmJetVente
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(391, 212)
        Me.Controls.Add(Me.cmdActiverEtVendre)
        Me.Controls.Add(Me.cmdVendreCarteActive)
        Me.Controls.Add(Me.cmdVendreCarteEnCours)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.KeyPreview = True
        Me.Name = "frmJetVente"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Type de vente des cartes jetables"
        Me.Titre = "Vente cartes jetables"
        Me.Controls.SetChildIndex(Me.cmdVendreCarteEnCours, 0)
        Me.Controls.SetChildIndex(Me.cmdVendreCarteActive, 0)
        Me.Controls.SetChildIndex(Me.cmdActiverEtVendre, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdVendreCarteActive As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdActiverEtVendre As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdVendreCarteEnCours As Infragistics.Win.Misc.UltraButton
End Class
