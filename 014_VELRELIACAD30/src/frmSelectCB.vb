''' <summary>
''' Lets the user pick one of two card types or cancel: each button stores its choice and closes the
''' form, and the caller reads CBSelect once the form has closed.
''' </summary>
Public Class frmSelectCB

    Enum TypeCB
        CBVisa
        CBFactice
        Annuler
    End Enum

#Region " --- Données --- "

    ''' <summary>
    ''' Starts as Annuler, so closing the window without any button still reports a cancel.
    ''' </summary>
    Private _CBSelect As TypeCB = TypeCB.Annuler

#End Region

#Region " --- Accés au données --- "

    Public ReadOnly Property CBSelect() As TypeCB
        Get
            Return Me._CBSelect
        End Get
    End Property

#End Region

#Region " --- Evènements --- "

    Private Sub cmdCBVisa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCBVisa.Click
        ' The choice is stored before Close so it is already set when the caller reads CBSelect.
        Me._CBSelect = TypeCB.CBVisa
        Me.Close()
    End Sub

    Private Sub cmdCBFactice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCBFactice.Click
        Me._CBSelect = TypeCB.CBFactice
        Me.Close()
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me._CBSelect = TypeCB.Annuler
        Me.Close()
    End Sub

#End Region

End Class
