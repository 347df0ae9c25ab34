''' <summary>
''' Command buttons of the screens (Imprimer, Sélection, Ok, Fermer, Editer, Exécuter, Propager,
''' Importer): a button with its text, a padlock shown when the user's right refuses it
''' (AccesBoutons), and a Click raised for the control. It can be a form's AcceptButton or
''' CancelButton.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class TS_BoutonAction
    Inherits System.Windows.Forms.UserControl
    Implements System.Windows.Forms.IButtonControl

    Friend WithEvents bouton As System.Windows.Forms.Button
    Private lblLock As System.Windows.Forms.Label
    Private ToolTip As System.Windows.Forms.ToolTip

    ''' <summary>The sender passed on is the inner button, as for TS_BoutonAppliquer.</summary>
    Public Shadows Event Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Public Sub New(ByVal Texte As String)
        Me.bouton = New System.Windows.Forms.Button
        Me.lblLock = New System.Windows.Forms.Label
        Me.ToolTip = New System.Windows.Forms.ToolTip
        Me.SuspendLayout()
        Me.bouton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bouton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bouton.Text = Texte
        Me.bouton.UseVisualStyleBackColor = True
        Me.lblLock.AutoSize = False
        Me.lblLock.Size = New System.Drawing.Size(11, 12)
        Me.lblLock.Text = "  "
        Me.lblLock.Visible = False
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblLock)
        Me.Controls.Add(Me.bouton)
        Me.Size = New System.Drawing.Size(78, 32)
        Me.ResumeLayout(False)
    End Sub

    Private Sub bouton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bouton.Click
        RaiseEvent Click(sender, e)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        Me.lblLock.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.lock_ctrl.png")
        Me.lblLock.Location = New System.Drawing.Point(Me.Width - Me.lblLock.Width - 1, 1)
        Me.lblLock.BringToFront()
    End Sub

#Region "Property"

    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            Return Me.bouton.Text
        End Get
        Set(ByVal Value As String)
            Me.bouton.Text = Value
        End Set
    End Property

    Public Property SetText() As String
        Get
            Return Me.bouton.Text
        End Get
        Set(ByVal Value As String)
            Me.bouton.Text = Value
        End Set
    End Property

    ''' <summary>The inner button, so that AccesBoutons and the screens set the same state.</summary>
    Public Shadows Property Enabled() As Boolean
        Get
            Return Me.bouton.Enabled
        End Get
        Set(ByVal Value As Boolean)
            Me.bouton.Enabled = Value
        End Set
    End Property

    Public Overrides Property Font() As System.Drawing.Font
        Get
            Return Me.bouton.Font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            Me.bouton.Font = Value
        End Set
    End Property

    Public Property Image() As System.Drawing.Image
        Get
            Return Me.bouton.Image
        End Get
        Set(ByVal Value As System.Drawing.Image)
            Me.bouton.Image = Value
        End Set
    End Property

    Public Property ImageAlign() As System.Drawing.ContentAlignment
        Get
            Return Me.bouton.ImageAlign
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            Me.bouton.ImageAlign = Value
        End Set
    End Property

    Public Property TextAlign() As System.Drawing.ContentAlignment
        Get
            Return Me.bouton.TextAlign
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            Me.bouton.TextAlign = Value
        End Set
    End Property

    Public Property UseVisualStyleBackColor() As Boolean
        Get
            Return Me.bouton.UseVisualStyleBackColor
        End Get
        Set(ByVal Value As Boolean)
            Me.bouton.UseVisualStyleBackColor = Value
        End Set
    End Property

    Public Property ToolTipText() As String
        Get
            Return Me.ToolTip.GetToolTip(Me.bouton)
        End Get
        Set(ByVal Value As String)
            Me.ToolTip.SetToolTip(Me.bouton, Value)
        End Set
    End Property

    ' Styling settings of the designer, kept as they are set.
    Public Property ImageSize As System.Drawing.Size
    Public Property Appearance As Infragistics.Win.Appearance
    Public Property ButtonStyle As Infragistics.Win.UIElementButtonStyle
    Public Property UseAnchor As Boolean

    Public Property DialogResult() As System.Windows.Forms.DialogResult Implements System.Windows.Forms.IButtonControl.DialogResult
        Get
            Return Me.bouton.DialogResult
        End Get
        Set(ByVal Value As System.Windows.Forms.DialogResult)
            Me.bouton.DialogResult = Value
        End Set
    End Property

#End Region

#Region "Fonction"

    ''' <summary>The padlock shows exactly when AccesControl returns False.</summary>
    Public Sub AccesBoutons(ByVal Droit As VELRELIA.[Global].Droit)
        Me.lblLock.Visible = Not VELRELIA.[Global].Autorisation.AccesControl(Droit, Me.bouton)
    End Sub

    Public Sub NotifyDefault(ByVal value As Boolean) Implements System.Windows.Forms.IButtonControl.NotifyDefault
        Me.bouton.NotifyDefault(value)
    End Sub

    Public Sub PerformClick() Implements System.Windows.Forms.IButtonControl.PerformClick
        Me.bouton.PerformClick()
    End Sub

#End Region

End Class

Public Class TS_BoutonPrint
    Inherits TS_BoutonAction
    Public Sub New()
        MyBase.New("Imprimer")
    End Sub
End Class

Public Class TS_BoutonSelection
    Inherits TS_BoutonAction
    Public Sub New()
        MyBase.New("Sélection")
    End Sub
End Class

Public Class TS_BoutonOk
    Inherits TS_BoutonAction
    Public Sub New()
        MyBase.New("Ok")
    End Sub
End Class

Public Class TS_BoutonFermer
    Inherits TS_BoutonAction
    Public Sub New()
        MyBase.New("Fermer")
    End Sub
End Class

Public Class TS_BoutonEditer
    Inherits TS_BoutonAction
    Public Sub New()
        MyBase.New("Editer")
    End Sub
End Class

Public Class TS_BoutonExecuter
    Inherits TS_BoutonAction
    Public Sub New()
        MyBase.New("Exécuter")
    End Sub
End Class

Public Class TS_BoutonPropager
    Inherits TS_BoutonAction
    Public Sub New()
        MyBase.New("Propager")
    End Sub
End Class

Public Class TS_BoutonImporter
    Inherits TS_BoutonAction
    Public Sub New()
        MyBase.New("Importer")
    End Sub
End Class
