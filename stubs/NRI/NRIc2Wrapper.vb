' Stand-in for the NRI C2 payment manager wrapper (the vendor's USB driver for the currenza C2
' changer), which no registry serves. No NRI changer is on this machine: open fails with
' PaymentManagerException as the driver does when no device answers on USB, and every other call
' on a manager that is not open fails the same way.

Public Class PaymentManagerException
    Inherits Exception
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

Public Class NRIc2Wrapper

    Private Sub Absent()
        Throw New PaymentManagerException("Aucun monnayeur NRI sur les ports USB")
    End Sub

    Public Sub open(Optional ByVal Options As Integer = 0)
        Absent()
    End Sub

    Public Sub close()
    End Sub

    Public Sub start(ByVal hWnd As IntPtr, ByVal Message As Integer, ByVal Devices As Integer, ByVal Protocole As Integer, ByVal Reserve As Integer)
        Absent()
    End Sub

    Public Sub stopPayment()
        Absent()
    End Sub

    Public Function enableCoins(ByVal enable As Boolean) As Boolean
        Absent()
        Return False
    End Function

    Public Function enableBills(ByVal enable As Boolean) As Boolean
        Absent()
        Return False
    End Function

    Public Sub enableEscrow(ByVal enable As Boolean)
        Absent()
    End Sub

    Public Sub billAccept(ByVal accept As Boolean)
        Absent()
    End Sub

    Public Function getMntMax() As Integer
        Absent()
        Return 0
    End Function

    Public Function getTubeLevel(ByVal tube As Integer) As Integer
        Absent()
        Return 0
    End Function

    Public Function payout(ByVal montant As Integer) As Integer
        Absent()
        Return 0
    End Function

    Public Sub ejectCoin(ByVal type As Short, ByVal nombre As Integer)
        Absent()
    End Sub

    Public Function setCoin(ByVal command As Integer, ByVal selection As Integer, ByVal info1 As Integer, ByVal info2 As Integer) As Boolean
        Absent()
        Return False
    End Function

    Public Sub optionSet(ByVal opt As Char, ByVal valeur As Integer, ByVal info1 As Integer, ByVal info2 As Integer)
        Absent()
    End Sub

End Class
