' Defines a Hashtable-derived class with an enumeration of three kinds, Lettre, Accent and
' Special, and two constructors.
Option Explicit On
Imports System.Windows.Forms
Imports VELRELIA.Conversion
Imports VELRELIA.Ressources
Imports VELRELIA.DataClass

#Region "Class de gestion des touches"

''' <summary>
''' Inheriting Hashtable gives each Key instance untyped key/value storage and lookup.
''' </summary>
Public Class Key : Inherits Hashtable

#Region "Enumeration"

    Enum Type As Integer
        Lettre
        Accent
        Special
    End Enum

#End Region

#Region "Accesseurs"

#End Region

#Region "Constructeurs"
    Public Sub New(ByVal Value As Type, ByVal Caractere As Char)

    End Sub

    Public Sub New()

    End Sub

#End Region

End Class
#End Region
