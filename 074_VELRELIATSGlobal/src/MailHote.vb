''' <summary>
''' Courriel envoyé à un hôte, tel que TSF_HoteMail le garde (historique des e-mails de la fiche).
''' </summary>
Public Class MailHote

    Private _De As String
    Private _A As String
    Private _Sujet As String
    Private _Corps As String
    Private _Etat As String
    Private _DateEnvoi As Date

    ''' <summary>Le courriel HoteMail_Id, lu dans TSF_HoteMail (table "HoteMail").</summary>
    Public Shared Function GetMailDataSet(ByVal HoteMail_Id As Integer) As DataSet
        Dim ds As New DataSet
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelectParam("SELECT * FROM TSF_HoteMail WHERE HoteMail_Id = @p0", "HoteMail", ds, HoteMail_Id) Then Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
        Return ds
    End Function

    Public Sub New(ByVal data As DataSet)
        Dim row As DataRow = data.Tables("HoteMail").Rows(0)
        _De = row("HoteMail_From").ToString
        _A = row("HoteMail_To").ToString
        _Sujet = row("HoteMail_Subject").ToString
        _Corps = row("HoteMail_Body").ToString
        _DateEnvoi = CDate(row("HoteMail_Date"))
        If Not IsDBNull(row("HoteMail_Info")) Then
            _Etat = row("HoteMail_Info").ToString
        ElseIf CBool(row("HoteMail_Success")) Then
            _Etat = "Envoyé"
        Else
            _Etat = "Non envoyé"
        End If
    End Sub

    Public ReadOnly Property De() As String
        Get
            Return _De
        End Get
    End Property

    Public ReadOnly Property A() As String
        Get
            Return _A
        End Get
    End Property

    Public ReadOnly Property Sujet() As String
        Get
            Return _Sujet
        End Get
    End Property

    Public ReadOnly Property Corps() As String
        Get
            Return _Corps
        End Get
    End Property

    Public ReadOnly Property Etat() As String
        Get
            Return _Etat
        End Get
    End Property

    Public ReadOnly Property DateEnvoi() As Date
        Get
            Return _DateEnvoi
        End Get
    End Property

End Class
