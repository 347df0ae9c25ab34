Imports System.IO
Imports System.Xml
Imports System.Xml.Schema

''' <summary>
''' Contrôles de saisie : chaque fonction dit si la valeur saisie est valide.
''' </summary>
''' <remarks>Les fonctions sont partagées ; les écrans en gardent aussi une instance (ValideSaisie).</remarks>
Public Class Validate

    ''' <summary>
    ''' Type de saisie accepté par IsValidKey : 1 = chiffres, 2 = signe moins, 4 = séparateur décimal
    ''' </summary>
    <Flags()> _
    Public Enum TypeSaise
        Numerique = 1
        Entier = 1
        Nombre = 1
        Numerique_Entier = 1
        [Decimal] = 5
        Decimale = 5
        DecimalPositifTS = 5
        NB1 = 5
        MontantNegatif = 7
        TousNumerique = 7
    End Enum

    ''' <summary>
    ''' Vérifie qu'une touche frappée est permise pour le type de saisie
    ''' </summary>
    ''' <param name="KeyAscii">Code de la touche (Asc(e.KeyChar))</param>
    ''' <param name="Type">Type de saisie</param>
    ''' <returns>True si la touche est permise</returns>
    Public Shared Function IsValidKey(ByVal KeyAscii As Integer, ByVal Type As TypeSaise) As Boolean
        Select Case KeyAscii
            Case 8
                'Retour arrière toujours permis
                Return True
            Case AscW("0"c) To AscW("9"c)
                Return (Type And 1) <> 0
            Case AscW("-"c)
                Return (Type And 2) <> 0
            Case AscW("."c), AscW(","c)
                Return (Type And 4) <> 0
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Vérifie une adresse IP (v4) sous la forme 999.999.999.999
    ''' </summary>
    Public Shared Function IsValidIP(ByVal IP As String) As Boolean
        If IP Is Nothing Then Return False
        Dim Parties As String() = IP.Trim.Split("."c)
        If Parties.Length <> 4 Then Return False
        For Each Partie As String In Parties
            If Partie.Length = 0 OrElse Partie.Length > 3 Then Return False
            For Each c As Char In Partie
                If Not Char.IsDigit(c) Then Return False
            Next
            If CInt(Partie) > 255 Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Vérifie un port IP (1 à 65535)
    ''' </summary>
    Public Shared Function IsValidPortIP(ByVal Port As String) As Boolean
        If Port Is Nothing Then Return False
        Dim iPort As Integer
        If Not Integer.TryParse(Port.Trim, iPort) Then Return False
        Return iPort >= 1 AndAlso iPort <= 65535
    End Function

    ''' <summary>
    ''' Calcule la clé d'un RIB (banque 5, guichet 5, compte 11 caractères)
    ''' </summary>
    ''' <param name="RIB">RIB, avec ou sans sa clé, espaces permis</param>
    ''' <returns>La clé attendue sur 2 chiffres, ou une chaîne vide si le RIB ne peut être analysé</returns>
    Public Shared Function GetCleRIB(ByVal RIB As String) As String
        If RIB Is Nothing Then Return String.Empty
        Dim sRib As String = RIB.Replace(" ", "").ToUpper
        If sRib.Length < 21 Then Return String.Empty

        'Les lettres du compte valent : A,J = 1 ; B,K,S = 2 ; ... ; I,R,Z = 9
        Dim sChiffres As String = ""
        For Each c As Char In sRib.Substring(0, 21)
            If Char.IsDigit(c) Then
                sChiffres &= c
            ElseIf c >= "A"c AndAlso c <= "I"c Then
                sChiffres &= CStr(AscW(c) - AscW("A"c) + 1)
            ElseIf c >= "J"c AndAlso c <= "R"c Then
                sChiffres &= CStr(AscW(c) - AscW("J"c) + 1)
            ElseIf c >= "S"c AndAlso c <= "Z"c Then
                sChiffres &= CStr(AscW(c) - AscW("S"c) + 2)
            Else
                Return String.Empty
            End If
        Next

        Dim Banque As Long = CLng(sChiffres.Substring(0, 5))
        Dim Guichet As Long = CLng(sChiffres.Substring(5, 5))
        Dim Compte As Long = CLng(sChiffres.Substring(10, 11))
        Dim Cle As Long = 97 - ((89 * Banque + 15 * Guichet + 3 * Compte) Mod 97)
        Return Cle.ToString("00")
    End Function

    ''' <summary>
    ''' Vérifie un RIB de 23 caractères (espaces permis) par sa clé
    ''' </summary>
    Public Shared Function IsValidRIB(ByVal RIB As String) As Boolean
        If RIB Is Nothing Then Return False
        Dim sRib As String = RIB.Replace(" ", "")
        If sRib.Length <> 23 Then Return False
        Dim sCle As String = GetCleRIB(sRib)
        Return sCle <> String.Empty AndAlso sCle = sRib.Substring(21, 2)
    End Function

    ''' <summary>
    ''' Vérifie un numéro d'établissement UAI (ex RNE) : 7 chiffres et une lettre de contrôle
    ''' </summary>
    Public Shared Function IsValidUAI_exRNE(ByVal UAI As String) As Boolean
        Const LETTRES As String = "ABCDEFGHJKLMNPRSTUVWXYZ"
        If UAI Is Nothing Then Return False
        Dim sUai As String = UAI.Trim.ToUpper
        If sUai.Length <> 8 Then Return False
        For Each c As Char In sUai.Substring(0, 7)
            If Not Char.IsDigit(c) Then Return False
        Next
        Return sUai(7) = LETTRES(CInt(CLng(sUai.Substring(0, 7)) Mod 23))
    End Function

    ''' <summary>
    ''' Vérifie un document XML selon un schéma XSD incorporé à cette bibliothèque
    ''' </summary>
    ''' <param name="Xml">Texte XML ou chemin du fichier XML</param>
    ''' <param name="Message">Retourne les anomalies trouvées</param>
    ''' <param name="NomSchema">Nom du schéma (ressource NomSchema.xsd) ; vide : le dernier élément de l'espace de noms du document (ex : pain.008.001.02)</param>
    ''' <returns>True si le document est conforme au schéma</returns>
    Public Shared Function IsValidXmlSelonSchemaIncorpore(ByVal Xml As String, ByRef Message As String, Optional ByVal NomSchema As String = "") As Boolean
        Message = ""
        Try
            Dim Doc As New XmlDocument
            Doc.XmlResolver = Nothing
            If Xml.TrimStart.StartsWith("<") Then
                Doc.LoadXml(Xml)
            Else
                Doc.Load(Xml)
            End If

            If NomSchema = "" Then
                Dim sEspace As String = Doc.DocumentElement.NamespaceURI
                NomSchema = sEspace.Substring(sEspace.LastIndexOfAny(New Char() {":"c, "/"c}) + 1)
            End If

            'Recherche du schéma parmi les ressources incorporées
            Dim Asm As Reflection.Assembly = GetType(Validate).Assembly
            Dim sRessource As String = Nothing
            For Each sNom As String In Asm.GetManifestResourceNames
                If sNom.EndsWith("." & NomSchema & ".xsd", StringComparison.OrdinalIgnoreCase) OrElse sNom.Equals(NomSchema & ".xsd", StringComparison.OrdinalIgnoreCase) Then
                    sRessource = sNom
                    Exit For
                End If
            Next
            If sRessource Is Nothing Then
                Message = "Le schéma XSD '" & NomSchema & "' n'est pas incorporé : le document ne peut être contrôlé."
                Return False
            End If

            Dim Anomalies As New System.Text.StringBuilder
            Using Flux As Stream = Asm.GetManifestResourceStream(sRessource)
                Doc.Schemas.Add(Nothing, XmlReader.Create(Flux))
            End Using
            Doc.Validate(Sub(sender As Object, e As ValidationEventArgs) Anomalies.AppendLine(e.Message))
            Message = Anomalies.ToString
            Return Message = ""
        Catch ex As Exception
            Message = ex.Message
            Return False
        End Try
    End Function

End Class
