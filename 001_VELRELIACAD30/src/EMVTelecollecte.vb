' Decodes the terminal's reply to a data-collection (télécollecte) request into a sub-function
' code, a count of applications and a per-application result, while building a readable Message.
' The constructor passes the frame to EMVBase and then calls DecodeTrame. DecodeTrame reads
' fixed-width fields in order through GetValue, moving along the shared cursor iIndex.
Imports VELRELIA.Conversion

Public Class EMVTelecollecte
    Inherits EMVBase

    Private _CodeSousFonction As String
    Private _EtatTelecollecte As EMVEtatTelecollecte.CREtatTelecollecte
    Private _Libelle As String
    Private _NbAppliLanceTelecollecte As Integer

    Public Sub New(ByVal trame() As Byte)
        MyBase.New(trame)
        DecodeTrame(trame)
    End Sub

    Public ReadOnly Property CodeSousFonction() As String
        Get
            Return _CodeSousFonction
        End Get
    End Property

    Public ReadOnly Property EtatTelecollecte() As EMVEtatTelecollecte.CREtatTelecollecte
        Get
            Return _EtatTelecollecte
        End Get
    End Property

    Public ReadOnly Property Libelle() As String
        Get
            Return _Libelle
        End Get
    End Property

    Public ReadOnly Property NbAppliLanceTelecollecte() As Integer
        Get
            Return _NbAppliLanceTelecollecte
        End Get
    End Property

    Protected Overrides Sub DecodeTrame(ByVal trame() As Byte)
        ' The cursor starts at 2, skipping the first two bytes.
        Dim iIndex As Integer = 2

        MyBase.DecodeTrame(trame)

        _CodeSousFonction = GetValue(2, iIndex)
        Message &= "-> Code sous fonction : " & _CodeSousFonction & " (Télécollecte)" & vbCrLf

        _NbAppliLanceTelecollecte = Convert.ToInt(GetValue(2, iIndex))
        Message &= "-> Nombre d'application ayant lancé une télécollecte : " & _NbAppliLanceTelecollecte & vbCrLf & vbCrLf

        ' Each entry begins with a six-character label. A result character is read only for CB EMV
        ' or CB CL labels, so other entries are assumed to hold the label alone. With a count of 0
        ' the loop does not run and both _Libelle and _EtatTelecollecte keep their defaults.
        For i As Integer = 1 To Me._NbAppliLanceTelecollecte
            ' Overwritten on every pass, so after the loop it holds the last entry's label,
            ' whatever its type.
            _Libelle = GetValue(6, iIndex)

            Message &= "-> Libellé : " & _Libelle & vbCrLf
            If _Libelle.Trim.ToUpper <> "CBEMV" AndAlso _
            _Libelle.Trim.ToUpper <> "CB EMV" AndAlso _
            _Libelle.ToUpper.Trim <> "CBCL" AndAlso _
            _Libelle.ToUpper.Trim <> "CB CL" Then
                Continue For
            End If

            Message &= "--> Compte rendu : "
            ' An unknown result character leaves _EtatTelecollecte as it was. The property
            ' therefore reports the last recognised result among the CB entries.
            Select Case GetValue(1, iIndex)
                Case "0"
                    Message &= "Dernière télécollecte OK" & vbCrLf
                    _EtatTelecollecte = EMVEtatTelecollecte.CREtatTelecollecte.TelecollecteOk
                Case "1"
                    Message &= "Télécollecte incomplète" & vbCrLf
                    _EtatTelecollecte = EMVEtatTelecollecte.CREtatTelecollecte.Incomplete
                Case "2"
                    Message &= "Appel erroné ou aucune transaction à envoyer" & vbCrLf
                    _EtatTelecollecte = EMVEtatTelecollecte.CREtatTelecollecte.AppelErrone
                Case "3"
                    Message &= "Pas d'appel" & vbCrLf
                    _EtatTelecollecte = EMVEtatTelecollecte.CREtatTelecollecte.PasAppel
            End Select
        Next

        Message &= vbCrLf
    End Sub
End Class
