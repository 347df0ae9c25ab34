' Common base of the terminal reply decoders. It keeps the raw frame, a status value and a
' readable report in Message. Subclasses call DecodeTrame from their own constructor, after
' MyBase.New has stored the frame, and read fields in sequence with GetValue.
Imports Microsoft.VisualBasic
Imports System

Public MustInherit Class EMVBase

#Region "Enumérations"
    Public Enum CREtat
        Disponible
        NonDisponible
        ModeMaintenance
        EnAttente
        ' Nom employé par Verif2 (081, autre version)
        OK = Disponible
    End Enum
#End Region

#Region "Membres"
    Private _trame As Byte()
    Private _Message As String
    ''' <summary>
    ''' -1 lies outside the enumeration, so it marks a status that has not been decoded yet.
    ''' </summary>
    Private _Etat As CREtat = CType(-1, CREtat)
#End Region

#Region "Propriétés"
    Public Property Message() As String
        Get
            Return _Message
        End Get
        Set(ByVal value As String)
            _Message = value
        End Set
    End Property

    Public Property Etat() As CREtat
        Get
            Return _Etat
        End Get
        Set(ByVal value As CREtat)
            _Etat = value
        End Set
    End Property
#End Region

#Region "Fonctions"
    Public Sub New(ByVal trame As Byte())
        _trame = trame
    End Sub

    Protected Overridable Sub DecodeTrame(ByVal trame As Byte())
        _Message = "-> Etat du module : "
        ' Index 1 holds the module state: 0 means available, 2 means maintenance, and anything
        ' else, including a missing byte, means not available. Message is reset here, so
        ' subclasses append only after calling this.
        Select Case GetValue(1, 1)
            Case "0"
                ' Etat disponible
                _Message &= "Disponible" & vbNewLine
                _Etat = CREtat.Disponible
            Case "2"
                ' Mode maintenance
                _Message &= "Mode maintenance" & vbNewLine
                _Etat = CREtat.ModeMaintenance
            Case Else
                ' Etat non disponible
                _Message &= "Non disponible" & vbNewLine
                _Etat = CREtat.NonDisponible
        End Select
    End Sub

    ''' <summary>
    ''' Skips bytes under 0x20 and indices past the end, then leaves StartIndex at StartIndex + Lng.
    ''' For example, Lng 2 from 5 reads indices 5 and 6 and leaves 7. Any error is swallowed and the
    ''' text read so far is returned.
    ''' </summary>
    Protected Function GetValue(ByVal Lng As Integer, ByRef StartIndex As Integer) As String
        Dim n As Integer
        Dim retour As String = ""
        Try
            For n = StartIndex To StartIndex + Lng - 1
                If _trame.Length > n Then
                    If _trame(n) >= &H20 Then
                        retour &= Chr(_trame(n))
                    End If
                End If
            Next
        Catch

        End Try

        StartIndex = n
        Return retour
    End Function
#End Region

End Class
