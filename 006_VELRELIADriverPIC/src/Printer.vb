''' <summary>
''' Declares the option enumerations and the overridable methods through which each printer class
''' turns receipt actions into command strings. The base Init, PreparerLigne and PreparerCoupure
''' return empty strings. SetAlignement, CodeBarre and OuvrirTiroirCaisse return escape sequences
''' that subclasses may reuse or replace.
''' </summary>
Public MustInherit Class Printer

#Region "Enumèrations"

    ''' <summary>
    ''' The numbers matter: the column form of justified lines passes alignment as text, so "1"
    ''' means Droite and "2" Centrer.
    ''' </summary>
    Public Enum Alignement
        Gauche = 0
        Droite = 1
        Centrer = 2
        Justifier = 3
    End Enum

    Public Enum FontStyle
        Normal = 0
        Gras = 1
    End Enum

    Public Enum FontTaille
        Normal = 0
        Espace = 1
        [Double] = 2
    End Enum

    Public Enum FontCouleur
        Noir = 0
        Rouge = 1
    End Enum

    Public Enum CoupurePapier
        Sans = 0
        Partiel = 1
        Total = 2
    End Enum

#End Region

#Region "Méthodes"

    Public Overridable Function Init() As String
        Return ""
    End Function

    ''' <summary>
    ''' Sends ESC a with the digit character '0', '1' or '2'. Gauche, Justifier and any other value
    ''' give '0'.
    ''' </summary>
    Public Overridable Function SetAlignement(ByVal Align As Alignement) As String
        Select Case Align
            Case Alignement.Centrer
                Return ChrW(27) & "a1"
            Case Alignement.Droite
                Return ChrW(27) & "a2"
            Case Else
                Return ChrW(27) & "a0"
        End Select
    End Function

    Public Overridable Function CodeBarre(ByVal NumCarte As String) As String
        Dim resultat As String

        ' Module width 2; the rest matches the subclass versions, with the data ended by NUL.
        resultat = ChrW(29) & "w" & "" & ChrW(2)
        resultat = resultat & ChrW(29) & "h" & "x"
        resultat = resultat & ChrW(29) & "H" & ChrW(0)
        resultat = resultat & ChrW(29) & "k" & ChrW(5)
        resultat = resultat & NumCarte
        resultat = resultat & ChrW(0) & vbLf

        Return resultat
    End Function

    Public Overridable Function PreparerLigne(ByVal Ligne As String, Optional ByVal Style As FontStyle = FontStyle.Normal, Optional ByVal Taille As FontTaille = FontTaille.Normal, Optional ByVal Couleur As FontCouleur = FontCouleur.Noir, Optional ByVal AlignementLigne As Alignement = Alignement.Gauche) As String
        Return ""
    End Function

    Public Overridable Function PreparerCoupure(ByVal Coupure As CoupurePapier) As String
        Return ""
    End Function

    Public Overridable Function OuvrirTiroirCaisse() As String
        ' ESC p followed by the characters '0', '1' and '1' as its parameter bytes.
        Return ChrW(27) & "p01" & "1"
    End Function


#End Region

End Class
