' Decodes the terminal's consultation reply: the module state, a sub-function code, the terminal
' serial number and an application count. One fixed 19-byte record per application follows, and
' each is collected into ListAppli. After the base status decoding, one cursor walks the frame and
' each GetValue call advances it by the field width. The count read from the frame therefore
' decides how many records are parsed, and field values are kept untrimmed.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports VELRELIA.Conversion

Public Class EMVConsultation
    Inherits EMVBase

#Region "Enumérations"
    Public Enum CREtatFichier
        Vide
        NonVide
        Plein
    End Enum
#End Region

#Region "Structures"
    Public Structure AppliCB
        Public LibelleLogiciel As String
        Public VersionLogiciel As String
        Public Checksum As String
        Public LogicielInitialise As Boolean
        Public EtatFichier As CREtatFichier
        Public EtatFichierText As String
    End Structure
#End Region

#Region "Membres"
    Private _CodeSousFonction As String
    Private _NumSerie As String
    Private _NbApplication As Integer
    Private _ListAppli As List(Of AppliCB)
#End Region

#Region "Propriétés"
    Public ReadOnly Property CodeSousFonction() As String
        Get
            Return _CodeSousFonction
        End Get
    End Property

    Public ReadOnly Property NumSerie() As String
        Get
            Return _NumSerie
        End Get
    End Property

    Public ReadOnly Property NbApplication() As String
        Get
            Return _NbApplication
        End Get
    End Property

    Public ReadOnly Property ListAppli() As List(Of AppliCB)
        Get
            Return _ListAppli
        End Get
    End Property
#End Region

    Public Sub New(ByVal trame As Byte())
        MyBase.New(trame)
        DecodeTrame(trame)
    End Sub

    Protected Overrides Sub DecodeTrame(ByVal trame() As Byte)
        ' The cursor starts at 2 because index 1 is the module state. The sub-function code is at
        ' 2-3, the serial number at 4-15 and the count at 16-17, with records from 18; with two
        ' applications the second record spans 37-55.
        Dim Ptr As Integer = 2

        '-------------------- Partie ReponseConsultation -----------------------------------
        MyBase.DecodeTrame(trame)
        _CodeSousFonction = GetValue(2, Ptr)
        Message &= "-> Code sous fonction : " & _CodeSousFonction & " (Consultation)" & vbNewLine
        _NumSerie = GetValue(12, Ptr)
        Message &= "-> Numéro de série du terminal : " & _NumSerie & vbNewLine
        _NbApplication = Conversion.Convert.ToInt(GetValue(2, Ptr))
        Message &= "-> Nombre d'application : " & _NbApplication & vbNewLine & vbNewLine

        ' Liste des applications
        _ListAppli = New List(Of AppliCB)
        ' Each record is a 6-byte label, 7-byte version, 4-byte checksum, then one byte each for
        ' state and file state. The loop runs NbApplication times even if the frame is shorter,
        ' and a count of 0 leaves the list empty.
        For n As Integer = 1 To _NbApplication
            Dim appli As AppliCB = New AppliCB()
            appli.LibelleLogiciel = GetValue(6, Ptr)
            Message &= "-> Libellé : " & appli.LibelleLogiciel & vbNewLine
            appli.VersionLogiciel = GetValue(7, Ptr)
            Message &= "-> Version : " & appli.VersionLogiciel & vbNewLine
            appli.Checksum = GetValue(4, Ptr)
            Message &= "-> Checksum : " & appli.Checksum & vbNewLine
            Message &= "-> Etat : "
            Dim vREtatLogiciel As String
            vREtatLogiciel = GetValue(1, Ptr)
            If vREtatLogiciel = "0" Then
                ' A state of 0 from this exact label and version, compared after trimming, is
                ' still reported as not initialised.
                If appli.LibelleLogiciel.Trim.Equals("CB EMV") AndAlso appli.VersionLogiciel.Trim.Equals("0060103") Then
                    ' Logiciel CBEMV Bulletin N°13 non initialisé.
                    Message &= "Logiciel CB EMV BULLETIN 13 non initialisé"
                    appli.LogicielInitialise = False
                Else
                    Message &= "Logiciel initialisé"
                    appli.LogicielInitialise = True
                End If
            ElseIf vREtatLogiciel = "1" Then
                Message &= "Logiciel non initialisé"
                appli.LogicielInitialise = False
            End If
            Message &= vbNewLine
            Message &= "-> Etat fichier : "
            Dim vREtatFichier As String
            vREtatFichier = GetValue(1, Ptr)
            ' An unknown file state leaves EtatFichier at its default, Vide, and EtatFichierText
            ' at Nothing, so nothing follows the label in Message.
            If vREtatFichier = "0" Then
                appli.EtatFichierText = "Fichier vide"
                appli.EtatFichier = CREtatFichier.Vide
            ElseIf vREtatFichier = "1" Then
                appli.EtatFichierText = "Fichier non vide"
                appli.EtatFichier = CREtatFichier.NonVide
            ElseIf vREtatFichier = "2" Then
                appli.EtatFichierText = "Fichier plein"
                appli.EtatFichier = CREtatFichier.Plein
            End If
            Message &= appli.EtatFichierText
            Message &= vbNewLine & vbNewLine
            _ListAppli.Add(appli)
        Next
    End Sub

End Class
