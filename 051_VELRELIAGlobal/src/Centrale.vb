' Sends numbered orders as text messages to a remote PC through an AsynchronousClient on port
' 12001. Each public order method starts the message with the numeric value of an Ordre member,
' appends its arguments separated by Separateur(0), and passes the string to SendOrder. SendOrder
' tags it with Action.OrdrePourLeCentrale and, on failure, stores the client's error detail in
' ErrorMessage.
Imports VELRELIA.ClientWinSock
Imports VELRELIA.Retard
Imports VELRELIA.Protocole
Imports System.Net.Dns

Public Class Centrale
#Region "Declarations"
    ''' <summary>
    ''' Only element 0 is used, placed between the order code and each field.
    ''' </summary>
    Public Shared Separateur() As String = {Chr(204) & Chr(204) & Chr(206) & Chr(185) & Chr(185)}

    Public Enum Ordre
        RetardImprimerTicket = 1
        Afficher = 2
        AccesOuverture = 3
        AccesOuverturePermanente = 4
        RefreshData = 5
        AccesInhiberOuverturePermanente = 6
    End Enum

    Private Client As AsynchronousClient
    ''' <summary>
    ''' Set only when a send fails; a later success does not clear it, so the text may come from an
    ''' earlier call.
    ''' </summary>
    Private _ErrorMessage As String = ""
#End Region
#Region "Proprietes"
    Public ReadOnly Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
    End Property
#End Region
#Region "New"
    Public Sub New(ByVal _NomPcDistant As String)
        Client = New AsynchronousClient(_NomPcDistant, 12001)
    End Sub

#End Region
#Region "Methodes"

    Public Function AccesOuverture(ByVal _AdressLecteur As Integer) As Boolean
        ' For reader address 5 the message is "3", the delimiter, then "5".
        Dim _msg As String = CStr(Ordre.AccesOuverture) & Separateur(0)
        _msg = _msg & _AdressLecteur
        Return SendOrder(_msg)
    End Function

    Public Function AccesOuverturePermanente(ByVal _AdressLecteur As Integer) As Boolean
        Dim _msg As String = CStr(Ordre.AccesOuverturePermanente) & Separateur(0)
        _msg = _msg & _AdressLecteur
        Return SendOrder(_msg)
    End Function


    Public Function AccesInhiberOuverturePermanente(ByVal _AdressLecteur As Integer) As Boolean
        Dim _msg As String = CStr(Ordre.AccesInhiberOuverturePermanente) & Separateur(0)
        _msg = _msg & _AdressLecteur
        Return SendOrder(_msg)
    End Function


    Public Function Afficher() As Boolean
        _ErrorMessage = "En cours de dev"
        Return False
    End Function


    Public Function RetardImprimerTicket(ByVal _Retard_Id As Integer, ByVal _Imprimante As Integer) As Boolean
        Dim _msg As String = CStr(Ordre.RetardImprimerTicket) & Separateur(0)
        ' For delay 12 on printer 2 the message is "1", delimiter, "12", delimiter, "2".
        _msg = _msg & _Retard_Id & Separateur(0)
        _msg = _msg & _Imprimante
        Return SendOrder(_msg)
    End Function

    ''' <summary>
    ''' Uses the same code 1 as the overload above, but puts the printer first and sends the delay
    ''' details as text instead of an id.
    ''' </summary>
    Public Function RetardImprimerTicket(ByVal _Imprimante As Integer, ByVal infosRetard As Retard.InfosRetard) As Boolean
        Dim _msg As String = CStr(Ordre.RetardImprimerTicket)
        _msg = _msg & Separateur(0) & _Imprimante
        _msg = _msg & Separateur(0) & infosRetard.Hote_EleNom
        _msg = _msg & Separateur(0) & infosRetard.Hote_ElePre
        _msg = _msg & Separateur(0) & infosRetard.Division_Divcod
        _msg = _msg & Separateur(0) & infosRetard.Regime_Lib
        _msg = _msg & Separateur(0) & infosRetard.Hote_Carte
        _msg = _msg & Separateur(0) & infosRetard.Hote_Carte2
        _msg = _msg & Separateur(0) & infosRetard.Etab_Nom
        _msg = _msg & Separateur(0) & infosRetard.Message_Prof
        _msg = _msg & Separateur(0) & infosRetard.Message_Eleve
        ' The send time is formatted with the current culture settings.
        _msg = _msg & Separateur(0) & Date.Now.ToString()

        Return SendOrder(_msg)

    End Function

    Public Function RefreshData() As Boolean
        ' The message is the code alone, with no delimiter or fields.
        Dim _msg As String = CStr(Ordre.RefreshData)
        Return SendOrder(_msg)
    End Function

    Private Function SendOrder(ByVal _Message As String) As Boolean
        Dim ErrorDetail As String = ""

        ' Send signals failure through its return value and fills ErrorDetail by reference.
        If Client.Send(Action.OrdrePourLeCentrale, _Message, ErrorDetail) = False Then
            _ErrorMessage = ErrorDetail
            Return False
        End If
        Return True
    End Function

#End Region
End Class
