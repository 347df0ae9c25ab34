''' <summary>
''' Wraps a help button cmdAide: Text reads and writes its caption, and its clicks are re-raised as
''' this control's Click event.
''' </summary>
Public Class TS_BoutonAide

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.ComponentModel.Browsable(True)> _
    Overrides Property Text() As String
        Get
            Return Me.cmdAide.Text
        End Get
        Set(ByVal Valeur As String)
            Me.cmdAide.Text = Valeur
        End Set
    End Property

    Public Event Click(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' The sender passed on is cmdAide itself, not this wrapper.
    ''' </summary>
    Private Sub cmdAide_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles cmdAide.Click
        ' Call the handler for a click from another class 
        ' using RaiseEvent.
        RaiseEvent Click(sender, e)
    End Sub

End Class
