' Sorts a line of terminal display text into one of the Afficher message kinds by searching it for
' fixed keywords. The constructor keeps the raw text and decodes it once, so OriginalText and
' AfficheMessage never change after construction.
Imports Microsoft.VisualBasic
Imports System


Public Class AfficheurEventArgs

    Public Enum Afficher
        SaisirCode
        DernierEssai
        CodeBon
        CodeFaux
        Refuse
        RetirerCarte
        InsererCarte
        Patientez
        Validez
        Code
        Accepte
        Abandon
    End Enum

    Private _AfficheMessage As Afficher
    Private _OriginalText As String

    Public Sub New(ByVal trame As String)
        _OriginalText = trame
        Me.DecodeTrame(trame)
    End Sub

    Public ReadOnly Property AfficheMessage() As Afficher
        Get
            Return _AfficheMessage
        End Get
    End Property

    Public ReadOnly Property OriginalText() As String
        Get
            Return _OriginalText
        End Get
    End Property

    ''' <summary>
    ''' The first match wins, so the order of tests matters. "****" is tested before "*", so four
    ''' asterisks give Validez and fewer give Code. Any text with an asterisk is classed as Code
    ''' even if it also contains RETIREZ or PATIENTEZ. The search is case-sensitive, and a Nothing
    ''' trame throws.
    ''' </summary>
    Private Sub DecodeTrame(ByVal trame As String)
        If trame.IndexOf("INSEREZ") <> -1 Then
            _AfficheMessage = Afficher.InsererCarte
        ElseIf trame.IndexOf("SAISIR CODE") <> -1 Then
            _AfficheMessage = Afficher.SaisirCode
        ElseIf trame.IndexOf("DERNIER ESSAI") <> -1 Then
            _AfficheMessage = Afficher.DernierEssai
        ElseIf trame.IndexOf("CODE FAUX") <> -1 Then
            _AfficheMessage = Afficher.CodeFaux
        ElseIf trame.IndexOf("CODE BON") <> -1 Then
            _AfficheMessage = Afficher.CodeBon
        ElseIf trame.IndexOf("REFUSE") <> -1 Then
            _AfficheMessage = Afficher.Refuse
        ElseIf trame.IndexOf("****") <> -1 Then
            _AfficheMessage = Afficher.Validez
        ElseIf trame.IndexOf("*") <> -1 Then
            _AfficheMessage = Afficher.Code
        ElseIf trame.IndexOf("RETIREZ") <> -1 Then
            _AfficheMessage = Afficher.RetirerCarte
        ElseIf trame.IndexOf("PATIENTEZ") <> -1 Then
            _AfficheMessage = Afficher.Patientez
        ElseIf trame.IndexOf("ACCEPTE") <> -1 OrElse _
        trame.IndexOf("REVOIR") <> -1 Then
            _AfficheMessage = Afficher.Accepte
        ElseIf trame.IndexOf("ABANDON") <> -1 Then
            _AfficheMessage = Afficher.Abandon
        Else
            ' -1 is not a member of Afficher, so callers must expect a value outside the enum when
            ' no keyword matches.
            _AfficheMessage = CType(-1, AfficheurEventArgs.Afficher)
        End If
    End Sub

End Class
