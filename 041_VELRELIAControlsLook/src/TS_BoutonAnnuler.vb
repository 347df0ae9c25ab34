''' <summary>
''' Wraps a cancel button cmdAnnuler, forwarding its caption and DialogResult and re-raising its
''' clicks as this control's Click event; PerformClick lets code trigger the same path.
''' </summary>
Public Class TS_BoutonAnnuler


    <System.ComponentModel.Browsable(True)> _
    Public Overrides Property Text() As String
        Get
            Return cmdAnnuler.Text
        End Get
        Set(ByVal Value As String)
            Me.cmdAnnuler.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting a result other than None makes a click on cmdAnnuler close a modal parent form with
    ''' that result, as with any WinForms button.
    ''' </summary>
    Public Overloads Property DialogResult() As System.Windows.Forms.DialogResult
        Get
            Return cmdAnnuler.DialogResult
        End Get
        Set(ByVal Value As System.Windows.Forms.DialogResult)
            Me.cmdAnnuler.DialogResult = Value
        End Set
    End Property

    Public Event Click(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        ' Call the handler for a click from another class 
        ' using RaiseEvent.
        RaiseEvent Click(sender, e)
    End Sub
    Public Sub PerformClick()
        ' Runs cmdAnnuler's click, so Click is raised and any DialogResult is applied.
        Me.cmdAnnuler.PerformClick()
    End Sub
End Class
