' Event data that turns one decoded terminal frame (a Traitement) into the matching typed EMV
' reply object. The constructor dispatches on the function code, and for "j" on the sub-function
' code. It builds exactly one decoder, records which request it answers in Demande, and copies
' that decoder's Etat and Message. The typed properties for the other replies stay Nothing, so
' consumers should check Demande before reading one of them.
Imports Microsoft.VisualBasic
Imports System

Imports VELRELIA.Conversion


Public Class EtatCAD30EventArgs
    Inherits EventArgs
    ''' <summary>
    ''' -1 lies outside NumDemande and marks a frame whose function or sub-function code is not
    ''' recognised.
    ''' </summary>
    Private _DemandeCAD30 As DemandeCAD30.NumDemande = CType(-1, DemandeCAD30.NumDemande)
    ''' <summary>
    ''' -1 lies outside CREtat and remains whenever no decoder is built.
    ''' </summary>
    Private _Etat As EMVBase.CREtat = CType(-1, EMVBase.CREtat)
    Private _EtatCAD30 As EMVEtatCAD30
    Private _EtatChangementDateHeure As EMVChangementDateHeure
    Private _EtatConsultation As EMVConsultation
    Private _EtatEnregistrement As EMVEnregistrement
    Private _EtatTelecollecte As EMVEtatTelecollecte
    Private _EtatTeleparametrage As EMVEtatTeleparametrage
    Private _EtatSolvabilite As EMVSolvabilite
    Private _EtatExploitationMode As EMVExploitationMode
    Private _Message As String
    Private _Telecollecte As EMVTelecollecte

    ''' <summary>
    ''' Data.ToArray() still carries the zero byte that Traitement puts at index 0, unless Data was
    ''' replaced through its setter. The decoders' cursors start past that byte.
    ''' </summary>
    Public Sub New(ByVal DataATraiter As Traitement)

        Dim EtatEMV As EMVBase = Nothing

        Select Case DataATraiter.CodeFonction
            Case "a"c
                Me._EtatCAD30 = New EMVEtatCAD30(DataATraiter.Data.ToArray())
                Me._DemandeCAD30 = DemandeCAD30.NumDemande.EtatCAD30

                EtatEMV = Me._EtatCAD30

            Case "j"c
                ' The sub-function text comes from ListData.ToString, which keeps only printable
                ' bytes. For example, "02" or "2" both convert to case 2.
                Select Case VELRELIA.Conversion.Convert.ToInt(DataATraiter.CodeSousFonction.ToString)
                    Case 2
                        Me._EtatConsultation = New EMVConsultation(DataATraiter.Data.ToArray())
                        Me._DemandeCAD30 = DemandeCAD30.NumDemande.Consultation
                        EtatEMV = Me._EtatConsultation
                    Case 3
                        Me._EtatTelecollecte = New EMVEtatTelecollecte(DataATraiter.Data.ToArray())
                        Me._DemandeCAD30 = DemandeCAD30.NumDemande.EtatTelecollecte
                        EtatEMV = Me._EtatTelecollecte
                    Case 4
                        Me._Telecollecte = New EMVTelecollecte(DataATraiter.Data.ToArray())
                        Me._DemandeCAD30 = DemandeCAD30.NumDemande.Telecollecte
                        EtatEMV = Me._Telecollecte
                    Case 5
                        Me._EtatTeleparametrage = New EMVEtatTeleparametrage(DataATraiter.Data.ToArray())
                        Me._DemandeCAD30 = DemandeCAD30.NumDemande.EtatTeleparametrage
                        EtatEMV = Me._EtatTeleparametrage
                    Case 10
                        Me._EtatExploitationMode = New EMVExploitationMode(DataATraiter.Data.ToArray())
                        Me._DemandeCAD30 = DemandeCAD30.NumDemande.ExploitationMode
                        EtatEMV = Me._EtatExploitationMode
                End Select
            Case "l"c
                Me._EtatEnregistrement = New EMVEnregistrement(DataATraiter.Data.ToArray())
                Me._DemandeCAD30 = DemandeCAD30.NumDemande.Enregistrement
                EtatEMV = Me._EtatEnregistrement
            Case "k"c
                Me._EtatSolvabilite = New EMVSolvabilite(DataATraiter.Data.ToArray())
                Me._DemandeCAD30 = DemandeCAD30.NumDemande.Solvabilite

                EtatEMV = Me._EtatSolvabilite
            Case "n"c
                ' An abandon reply is not kept in a typed field; only its Etat and Message reach
                ' the event.
                EtatEMV = New EMVAbandon(DataATraiter.Data.ToArray())
                Me._DemandeCAD30 = DemandeCAD30.NumDemande.Abandon

            Case "s"c
                Me._EtatChangementDateHeure = New EMVChangementDateHeure(DataATraiter.Data.ToArray())
                EtatEMV = Me._EtatChangementDateHeure
                Me._DemandeCAD30 = DemandeCAD30.NumDemande.ChangementDateHeure

            ' A zero function code means no reply. Etat stays -1 and Message becomes empty; any
            ' other unknown code leaves Message Nothing.
            Case Chr(0)
                Me._Etat = CType(-1, EMVBase.CREtat)
                Me._Message = ""
        End Select

        ' Shared results are copied only when a decoder was built, for example not for "j" with an
        ' unlisted sub-function.
        If EtatEMV IsNot Nothing Then
            Me._Etat = EtatEMV.Etat
            Me._Message = EtatEMV.Message
        End If
    End Sub

    ''' <summary>
    ''' Demande is the only settable property, so a handler can relabel the event after
    ''' construction.
    ''' </summary>
    Public Property Demande() As DemandeCAD30.NumDemande
        Get
            Return _DemandeCAD30
        End Get
        Set(ByVal value As DemandeCAD30.NumDemande)
            _DemandeCAD30 = value
        End Set
    End Property

    Public ReadOnly Property Etat() As EMVBase.CREtat
        Get
            Return _Etat
        End Get
    End Property

    Public ReadOnly Property CAD30() As EMVEtatCAD30
        Get
            Return Me._EtatCAD30
        End Get
    End Property

    Public ReadOnly Property ChangementDateHeure() As EMVChangementDateHeure
        Get
            Return _EtatChangementDateHeure
        End Get
    End Property

    Public ReadOnly Property Consultation() As EMVConsultation
        Get
            Return _EtatConsultation
        End Get
    End Property

    Public ReadOnly Property Enregistrement() As EMVEnregistrement
        Get
            Return _EtatEnregistrement
        End Get

    End Property

    Public ReadOnly Property EtatTelecollecte() As EMVEtatTelecollecte
        Get
            Return _EtatTelecollecte
        End Get
    End Property

    Public ReadOnly Property EtatTeleparametrage() As EMVEtatTeleparametrage
        Get
            Return _EtatTeleparametrage
        End Get
    End Property

    Public ReadOnly Property Solvabilite() As EMVSolvabilite
        Get
            Return Me._EtatSolvabilite
        End Get
    End Property

    Public ReadOnly Property EtatExploitationMode() As EMVExploitationMode
        Get
            Return _EtatExploitationMode
        End Get
    End Property

    Public ReadOnly Property Message() As String
        Get
            Return _Message
        End Get
    End Property

    Public ReadOnly Property Telecollecte() As EMVTelecollecte
        Get
            Return _Telecollecte
        End Get
    End Property
End Class
