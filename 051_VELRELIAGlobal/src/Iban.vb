Imports System.Text
Imports System.Xml
Imports System.Net

Imports VELRELIA.Conversion

Public Class Iban

    ''' <summary>
    ''' Table contenant la correspondande entre Code IBAN et Code Banque Guichet et Pays et BIC
    ''' </summary>
    Dim Shared dsCodesBIC As DataSet = Nothing

    ''' <summary>
    ''' Vérifie la validité d'un code IBAN : le modulo 97 doit valoir 1
    ''' </summary>
    ''' <param name="codeIBAN">Code à vérifier, formatté pour les documents imprimés</param>
    ''' <remarks>Seuls les chiffres et les lettres sont conservés pour la vérification</remarks>
    Public Shared Function VerifierIBAN(ByVal codeIBAN As String) As Boolean

        Try

            'Enlève tous les caractères de formatage : espace, tiret, pointe, etc.
            Dim codeNettoye As Object = NettoyerCode(codeIBAN)
            Dim reference As Object = codeNettoye.Substring(4) & codeNettoye.Substring(0, 4)
            'Met les lettres en chiffres pour avoir une chaine purement numérique
            Dim ibanNumerique As Object = RemplacerLettres(reference)
            'Calcule le modulo de cette chaine
            Dim modulo As Object = Modulo97(ibanNumerique)

            Return (modulo = 1)

        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Retourne la correspondance IBAN du code RIB donné
    ''' </summary>
    Public Shared Function GetIBANDepuisRIB(ByVal codeRIB As String, ByVal codePays As String) As String

        Dim codeNettoye As Object = NettoyerCode(codeRIB)
        Dim IBANNumerique As Object = RemplacerLettres(codeNettoye & codePays & "00")
        Dim modulo As Object = Modulo97(IBANNumerique)

        Return String.Format("{0}{1:00}{2}", codePays, 98 - modulo, codeNettoye)

    End Function


    ''' <summary>
    ''' Retourne la correspondance RIB de l'IBAN donnée
    ''' </summary>
    Public Shared Function GetRIBDepuisIBAN(ByVal codeIBAN As String) As String
        Return codeIBAN.Substring(4)
    End Function

    ''' <summary>
    ''' Télécharge la table de correspondance entre Code Banque
    ''' </summary>
    ''' <remarks>
    ''' La table se trouve sur le webservice avec le chemin relatif "FTP/Ressources/Compta/CodesBIC.xml"
    ''' </remarks>
    Public Shared Function InitialiserCodesBIC(Optional ByVal bForcerTelechargement As Boolean = False) As Boolean

        Try
            Dim ressourcesDir As String = String.Concat(Variables.AppDir, "\Ressources\Compta\")
            Dim codesBICFile As String = String.Concat(ressourcesDir, "CodesBIC.xml")

            If Not IO.File.Exists(codesBICFile) OrElse bForcerTelechargement Then

                Try
                    If Not System.IO.Directory.Exists(ressourcesDir) Then System.IO.Directory.CreateDirectory(ressourcesDir)

                    If IO.File.Exists(codesBICFile) Then
                        IO.File.Move(codesBICFile, ressourcesDir & "CodesBIC_avant_DL.xml")
                    End If

                    'Télécharge la table
                    Dim webClient As New Net.WebClient
                    If Variables.Proxy IsNot Nothing Then webClient.Proxy = Variables.Proxy

                    webClient.DownloadFile("http://files.example/webservice2/FTP/Ressources/Compta/CodesBIC.xml", _
                                           codesBICFile)

                    webClient.Dispose()

                    If IO.File.Exists(ressourcesDir & "CodesBIC_avant_DL.xml") Then IO.File.Delete(ressourcesDir & "CodesBIC_avant_DL.xml")
                Catch ex As Exception

                    If Not IO.File.Exists(codesBICFile) AndAlso IO.File.Exists(ressourcesDir & "CodesBIC_avant_DL.xml") Then
                        IO.File.Move(ressourcesDir & "CodesBIC_avant_DL.xml", codesBICFile)
                    End If

                End Try

            End If

            dsCodesBIC = New DataSet()
            dsCodesBIC.ReadXml(codesBICFile)

        Catch ex As Exception
        End Try

        Return (dsCodesBIC IsNot Nothing AndAlso dsCodesBIC.Tables.Count > 0 AndAlso dsCodesBIC.Tables(0).Rows.Count > 0)
    End Function

    Public Shared Function GetBICPaysDepuisBanqueGuichet(ByVal CodeBanqueGuichet As String, ByRef codePays As String, ByRef codeBIC As String) As Boolean

        If dsCodesBIC Is Nothing Then InitialiserCodesBIC()

        codePays = ""
        codeBIC = ""

        Dim rows() As DataRow = dsCodesBIC.Tables(0).Select("CodeBanqueGuichet = " & ToTxtBDD(CodeBanqueGuichet))
        If rows IsNot Nothing AndAlso rows.Length = 1 Then

            Try
                codePays = rows(0)("CodePays")
                codeBIC = rows(0)("CodeBIC")
                If rows(0)("CodeBICOptionnel") <> "XXX" Then
                    codeBIC = codeBIC & rows(0)("CodeBICOptionnel")
                End If
            Catch ex As Exception
            End Try

        End If


        Return (codePays.Trim.Length > 0 AndAlso codeBIC.Trim.Length > 0)

    End Function


    ''' <summary>
    ''' Convertit les lettres en chiffres suivant le code IBAN (A = 10, B = 11, ...)
    ''' </summary>
    ''' <param name="chaine">Chaine comportant des lettres majuscules et non accentuées</param>
    Private Shared Function RemplacerLettres(ByVal chaine As String) As String

        Dim chaineIBAN As New StringBuilder()

        For Each lettre As Object In chaine
            If Char.IsDigit(CChar(lettre)) Then
                chaineIBAN.Append(lettre)
            Else
                Dim valLettre As Integer = Asc(lettre) - Asc("A"c) + 10
                chaineIBAN.Append(valLettre)
            End If
        Next

        Return chaineIBAN.ToString()
    End Function


    ''' <summary>
    ''' Enlève les caractères inutiles (séparateurs natifs du format)
    ''' </summary>
    ''' <param name="chaine">Chaine à nettoyer</param>
    Private Shared Function NettoyerCode(ByVal chaine As String) As String

        Dim nettoye As New StringBuilder()

        For Each caractere As Object In chaine
            If Char.IsDigit(CChar(caractere)) OrElse ( _
                caractere >= "a" AndAlso caractere <= "z" OrElse _
                caractere >= "A" AndAlso caractere <= "Z") Then

                nettoye.Append(Char.ToUpper(CChar(caractere)))
            End If
        Next

        Return nettoye.ToString()
    End Function

    ''' <summary>
    ''' Calcule le modulo 97 d'un nombre non signé
    ''' </summary>
    ''' <param name="uniquementChiffres">Entier non signé</param>
    ''' <remarks>
    ''' Le nombre est tronçonné par tranche de 9 chiffres pour éviter de dépasser la capacité maximale 
    ''' d'un "unsigned"
    ''' </remarks>
    Private Shared Function Modulo97(ByVal uniquementChiffres As String) As UInt64

        Dim resultat As UInt64

        While uniquementChiffres.Length > 9

            Dim [rem] As String = uniquementChiffres.Substring(0, 9)
            resultat = CType(CULng([rem]) Mod 97, UInt64)
            If resultat > 0 Then
                uniquementChiffres = (resultat & uniquementChiffres.Substring(9))
            Else
                uniquementChiffres = uniquementChiffres.Substring(9)
            End If

        End While

        resultat = CType(CULng(uniquementChiffres) Mod 97, UInt64)
        Return resultat

    End Function


End Class
