''' <summary>
''' Wraps an inner button, cmdClavier, as a reusable control. Font and Text set on this control are
''' copied to the inner button whenever they change, and a click on the inner button is re-raised as
''' this control's own Click event.
''' </summary>
Public Class TS_BoutonClavier
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    '---Voir l'importateur bmt pour dev automatisé
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
                   <System.ComponentModel.Description("Le texte associé au control")> _
                   <System.ComponentModel.Browsable(True)> _
                   Overrides Property Text() As String
        Get
            ' The value stays stored on the base control, and the attributes make it show in the
            ' property grid and get written out by the designer.
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property


    '=====================
    '== Evènement Click ==
    '=====================
    Public Event Click(ByVal sender As Object, ByVal e As System.EventArgs)

#Region "Overrides"
    '=======================
    '== Propriété de font ==
    '=======================
    Protected Overrides Sub OnFontChanged(ByVal e As System.EventArgs)
        MyBase.OnFontChanged(e)
        ' The base handler runs first so the control's own font is updated before it is copied to
        ' the inner button.
        Me.cmdClavier.Font = MyBase.Font
    End Sub

    '======================
    '== Propriété de text ==
    '======================
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
        ' Setting Text on the base raises this override, which keeps the inner button's caption in
        ' step with the control.
        Me.cmdClavier.Text = MyBase.Text
    End Sub

#End Region

    Private Sub cmdClavier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClavier.Click
        ' The sender passed on is cmdClavier, not this control.
        RaiseEvent Click(sender, e)
    End Sub

End Class
