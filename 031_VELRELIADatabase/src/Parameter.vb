' Holds a name, a text value, an OleDbType and a ParameterDirection that together describe one
' command parameter. The fields are set through properties or all at once through the
' four-argument constructor.
Option Explicit On
Option Strict On

Imports System.Data.OleDb

Public Class Parameter

    Private _Name As String
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    ''' <summary>
    ''' The value is kept as a string whatever Type says, so numbers and dates must be converted to
    ''' text before assignment.
    ''' </summary>
    Private _Value As String
    Public Property Value() As String
        Get
            Return _Value
        End Get
        Set(ByVal Value As String)
            _Value = Value
        End Set
    End Property

    Private _Type As OleDbType
    Public Property Type() As OleDbType
        Get
            Return _Type
        End Get
        Set(ByVal Value As OleDbType)
            _Type = Value
        End Set
    End Property

    Private _Direction As ParameterDirection
    Public Property Direction() As ParameterDirection
        Get
            Return _Direction
        End Get
        Set(ByVal Value As ParameterDirection)
            _Direction = Value
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The arguments map in order onto Name, Value, Type and Direction. The parameterless
    ''' constructor leaves the strings as Nothing and the enums at their default values.
    ''' </summary>
    Public Sub New(ByVal Nom As String, ByVal Valeur As String, ByVal Type As OleDbType, ByVal Direction As ParameterDirection)
        _Name = Nom
        _Value = Valeur
        _Type = Type
        _Direction = Direction
    End Sub

End Class
