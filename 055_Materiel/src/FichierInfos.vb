' Holds one listing entry: its path, whether it is a file, a directory or something else, a
' modification date and a size. Only the path and kind come from the constructor. DateModif and
' Size have no setter, so they keep the default date and 0.
Imports System.IO
Public Class FichierInfos
    Public Enum Attrib
        [File]
        Directory
        [Other]
    End Enum
    Private _attribut As Attrib = Attrib.Other
    Private _dateModif As DateTime = New DateTime
    Private _fullPath As String = ""
    Private _name As String = ""
    Private _size As Long = 0
    Sub New(fullPath As String, attribut As Attrib)
        _fullPath = fullPath
        _attribut = attribut
        ' The name starts equal to the full path until a caller assigns a different one through
        ' the Name setter.
        _name = fullPath
    End Sub
    Public ReadOnly Property Attribut As Attrib
        Get
            Return _attribut
        End Get
    End Property
    Public ReadOnly Property DateModif As DateTime
        Get
            Return _dateModif
        End Get
    End Property
    Public Property FullPath As String
        Get
            Return _fullPath
        End Get
        Set(value As String)
            _fullPath = value
        End Set
    End Property
    Public Property Name As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property
    Public ReadOnly Property Size As Long
        Get
            Return _size
        End Get
    End Property
End Class
