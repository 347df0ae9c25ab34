Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Net
Imports System.Net.Sockets
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Infragistics.Win
Imports VELRELIA.Validation

''' <summary>
''' Class de conversion
''' </summary>
''' <remarks></remarks>
Public Class Convert
    ''' <summary>
    ''' Base de codage
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum Base
        Base2 = 2
        Base8 = 8
        Base10 = 10
        Base16 = 16
    End Enum

    ''' <summary>
    ''' Unité de taille de fichier
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum Unite
        Octet = 0
        KiloOctet = 1
        MegaOctet = 2
        GigaOctet = 3
        TeraOctet = 4
        PetaOctet = 5
    End Enum

    ''' <summary>
    ''' Retour en cas d'erreur
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum RetourDbNull
        [Null]
        [Empty]
        Zero
        [Nothing]
        [False]
        VieilleDate
        DateMin
        DateFuture
        DateHeureNow
        AucuneModif
        Deux
        RetourneMoinsUn
        _4000000000_
        'Les autres noms qu'emploient les appelants
        _null_ = [Null]
        ChaineVide = [Empty]
        ChaîneVide = [Empty]
        Chaine_Vide = [Empty]
        RetChaineVide = [Empty]
        retourVide = [Empty]
        RetourneVide = [Empty]
        RetourneValeurDefaut = [Empty]
        Vide = [Empty]
        EmptyString = [Empty]
        DBNullToStringEmpty = [Empty]
        ZeroLength = [Empty]
        ZeroLengthString = [Empty]
        Chaine = [Empty]
        ChainePourLeBas = Zero
        [String] = [Empty]
        RetourString = [Empty]
        Retour_String = [Empty]
        RetourneString = [Empty]
        Texte = [Empty]
        Blank = [Empty]
        Blanc = [Empty]
        _0_ = Zero
        Chaine0 = Zero
        Valeur0 = Zero
        AvecZero = Zero
        eZero = Zero
        RetourZero = Zero
        retour_zero = Zero
        RetourneZero = Zero
        ZeroBigInt = Zero
        ZeroLong = Zero
        ZeroNombre = Zero
        ZeroNumerique = Zero
        ZeroOuBlanc = Zero
        ZeroParDefaut = Zero
        ZeroPourStringNumeric = Zero
        ZeroText = Zero
        ZéroEntier = Zero
        DoubleZero = Zero
        DBNullToZero = Zero
        DBNullToIntegerZero = Zero
        DBNullToDecimalZero = Zero
        Entier = Zero
        Int = Zero
        [Integer] = Zero
        IntegerDefaut0 = Zero
        Numerique = Zero
        ValeurNumParDefaut = Zero
        RetourneValeurMini = Zero
        NewDefault = Zero
        Témoin = Zero
        _nothing_ = [Nothing]
        IsNothing = [Nothing]
        RetourNothing = [Nothing]
        Rien = [Nothing]
        ValeurNulle = [Nothing]
        Defaut = [Empty]
        ValeurParDefaut = [Empty]
        Indefini = [Nothing]
        [Date] = [Nothing]
        DateHeure = [Nothing]
        DateTime = [Nothing]
        DateVide = [Nothing]
        DBNullToDateEmptyValue = [Nothing]
        Faux = [False]
        FalseBoolean = [False]
        FalseBooleen = [False]
        FalsePourNull = [False]
        FaussePourDbNull = [False]
        RetourneFalse = [False]
        RetourneFaux = [False]
        DBNullToBoolFalse = [False]
        [Boolean] = [False]
        Booleen = [False]
        Aucun = [False]
        ConvertDefaut = [False]
        RienFaire = AucuneModif
        RetourneNegatif = RetourneMoinsUn
    End Enum

    ''' <summary>
    ''' Conserve que les caractères alpha-numériques
    ''' </summary>
    ''' <param name="Chaine">Chaîne à analyser</param>
    ''' <param name="Exceptions">Caractère(s) à ne pas supprimer</param>
    ''' <returns>Chaîne après traitement</returns>
    ''' <remarks></remarks>
    Public Shared Function AlphaNumericOnly(ByVal Chaine As String, ByVal Exceptions As String) As String
        Dim A As String = "&~#()_à=[]!:;.,?$%/\+-<>* " & ChrW(2) & ChrW(3) & ChrW(4) & ChrW(5) & ChrW(6) & ChrW(7) & vbBack & vbTab & vbLf & vbVerticalTab & vbFormFeed & vbCr & ChrW(14) & ChrW(15)
        Dim B As Integer
        AlphaNumericOnly = ""
        If Not Exceptions Is Nothing Then
            For B = 0 To Exceptions.Length - 1
                If A.IndexOf(Exceptions(B)) <> -1 Then A = A.Replace(Exceptions(B), "")
            Next
        End If
        For B = 0 To Chaine.Length - 1
            If A.IndexOf(Chaine(B)) = -1 Then
                AlphaNumericOnly = AlphaNumericOnly & Chaine(B)
            End If
        Next
    End Function

    ''' <summary>
    ''' Conserve que les caractères alpha-numériques
    ''' </summary>
    ''' <param name="Chaine">Chaîne à analyser</param>
    ''' <returns>Chaîne après traitement</returns>
    ''' <remarks></remarks>
    Public Shared Function AlphaNumericOnly(ByVal Chaine As String) As String
        Return AlphaNumericOnly(Chaine, Nothing)
    End Function

    ''' <summary>
    ''' Convertit un montant en décimal
    ''' </summary>
    ''' <param name="Montant">Valeur exprimée en centimes d'Euro</param>
    ''' <returns>Valeur exprimée en Euro</returns>
    ''' <remarks>123 en centimes devient 1,23 en euros</remarks>
    Public Shared Function AmountToDecimal(ByVal Montant As String) As String
        Return Format(CDbl(Montant) / 100, "0.00")
    End Function

    ''' <summary>
    ''' Convertit un montant en décimal
    ''' </summary>
    ''' <param name="Montant">Valeur exprimée en centimes d'Euro</param>
    ''' <returns>Valeur exprimée en Euro</returns>
    ''' <remarks>123 en centimes devient 1,23 en euros</remarks>
    Public Shared Function AmountToDecimal(ByVal Montant As Double) As String
        Return Format(Montant / 100, "0.00")
    End Function

    ''' <summary>
    ''' Convertit un montant en décimal
    ''' </summary>
    ''' <param name="Montant">Valeur exprimée en centimes d'Euro</param>
    ''' <returns>Valeur exprimée en Euro</returns>
    ''' <remarks>123 en centimes devient 1,23 en euros</remarks>
    Public Shared Function AmountToDecimal(ByVal Montant As Decimal) As String
        Return Format(Montant / 100, "0.00")
    End Function

    ''' <summary>
    ''' Convertit un montant en décimal
    ''' </summary>
    ''' <param name="Montant">Valeur exprimée en centimes d'Euro</param>
    ''' <returns>Valeur exprimée en Euro</returns>
    ''' <remarks>123 en centimes devient 1,23 en euros</remarks>
    Public Shared Function AmountToDecimal(ByVal Montant As Integer) As String
        Return Format(Montant / 100, "0.00")
    End Function

    ''' <summary>
    ''' Convertit un montant en décimal
    ''' </summary>
    ''' <param name="Montant">Valeur exprimée en centimes d'Euro</param>
    ''' <returns>Valeur exprimée en Euro</returns>
    ''' <remarks>123 en centimes devient 1,23 en euros</remarks>
    Public Shared Function AmountToDecimal(ByVal Montant As DBNull) As String
        Return String.Format("{0:0.00}", 0)
    End Function

    ''' <summary>
    ''' Convertit un montant en entier
    ''' </summary>
    ''' <param name="Montant">Valeur exprimée en Euro</param>
    ''' <returns>Valeur exprimée en centimes d'Euro</returns>
    ''' <remarks>123 en centimes devient 1,23 en euros</remarks>
    Public Shared Function AmountToInteger(ByVal Montant As Object) As Integer

        Return AmountToInteger(Montant, Nothing)

    End Function

    ''' <summary>
    ''' Convertit un montant en entier
    ''' </summary>
    ''' <param name="Montant">Valeur exprimée en Euro</param>
    ''' <returns>Valeur exprimée en centimes d'Euro</returns>
    ''' <remarks>123 en centimes devient 1,23 en euros</remarks>
    Public Shared Function AmountToInteger(ByVal Montant As Object, ByVal ReturnValue As Integer) As Object

        'Gestion de la valeur de retour en cas d'erreur de convertion
        If IsNothing(ReturnValue) Then
            If Montant Is Nothing Then
                Return "Null"
            ElseIf IsDBNull(Montant) Then
                Return "Null"
            ElseIf Not IsNumeric(Montant) Then
                Return "Null"
            Else
                If Montant.GetType() Is GetType(String) Then
                    If Montant = "" Then
                        Return "Null"
                    End If
                End If
                If Montant = "" Then
                    Return "Null"
                End If
            End If
        Else
            If Montant Is Nothing Then
                Return ReturnValue
            ElseIf IsDBNull(Montant) Then
                Return ReturnValue
            ElseIf Not IsNumeric(Montant) Then
                Return ReturnValue
            Else
                If Montant.GetType() Is GetType(String) Then
                    If Montant = "" Then
                        Return ReturnValue
                    End If
                End If
            End If
        End If

        'Convertion du montant
        If Not Montant.GetType() Is GetType(Double) Then
            Dim XmoMontant As Decimal = CDec(Montant * 100)
            If XmoMontant - Math.Floor(XmoMontant) < 0.5 Then
                Return Math.Floor(XmoMontant)
            Else
                Return Math.Ceiling(XmoMontant)
            End If
        Else
            If Montant * 100 - Math.Floor(Montant * 100) < 0.5 Then
                Return Math.Floor(Montant * 100)
            Else
                Return Math.Ceiling(Montant * 100)
            End If
        End If

    End Function

    ''' <summary>
    ''' Arrondi une valeur
    ''' </summary>
    ''' <param name="Valeur">Valeur à arrondir</param>
    ''' <param name="Precision">Nombre de décimale</param>
    ''' <returns>Valeur arrondie</returns>
    ''' <remarks></remarks>
    Public Shared Function Arrondi(ByVal Valeur As Decimal, ByVal Precision As Integer) As Decimal

        If (Precision < 0) Then Return Valeur
        '
        Valeur = CDec(CDbl(Valeur) * Math.Pow(10, Precision))
        If CDbl(Valeur - Math.Floor(Valeur)) < 0.5 Then
            Valeur = Math.Floor(Valeur)
        Else
            Valeur = Math.Ceiling(Valeur)
        End If
        '
        Return CDec(CDbl(Valeur) / Math.Pow(10, Precision))

    End Function

    ''' <summary>
    ''' Convertion d'une base vers une autre
    ''' </summary>
    ''' <param name="Valeur">Valeur à convertir</param>
    ''' <param name="FromBase">Base initiale</param>
    ''' <param name="ToBase">Base visée</param>
    ''' <returns>Valeur convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function BaseXToY(ByVal Valeur As String, ByVal FromBase As Base, ByVal ToBase As Base) As String
        Try
            Return System.Convert.ToString(System.Convert.ToInt64(Valeur, FromBase), ToBase)
        Catch ex As Exception
            Throw New System.Exception(ex.Message)
        End Try
    End Function

    Public Shared Function ToHex(ByVal Valeur As String) As String
        Try
            ToHex = BaseXToY(Valeur, Base.Base10, Base.Base16).ToUpper
            If ToHex.Length < 2 Then ToHex = "0" & ToHex
        Catch ex As Exception
            Throw New System.Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Convertion Décimal vers Hexadécimal
    ''' </summary>
    ''' <param name="Valeur">Valeur à convertir</param>
    ''' <returns>Valeur convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function Base10To16(ByVal Valeur As String) As String
        Try
            Return BaseXToY(Valeur, Base.Base10, Base.Base16).ToUpper
        Catch ex As Exception
            Throw New System.Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Convertion Hexadécimal vers Décimal
    ''' </summary>
    ''' <param name="Valeur">Valeur à convertir</param>
    ''' <returns>Valeur convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function Base16To10(ByVal Valeur As String) As String
        Try
            Return BaseXToY(Valeur, Base.Base16, Base.Base10)
        Catch ex As Exception
            Throw New System.Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Convertion Décimal vers Binaire
    ''' </summary>
    ''' <param name="Valeur">Valeur à convertir</param>
    ''' <returns>Valeur convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function Base10To2(ByVal Valeur As String) As String
        Try
            Return BaseXToY(Valeur, Base.Base10, Base.Base2)
        Catch ex As Exception
            Throw New System.Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Convertion Binaire vers Décimal
    ''' </summary>
    ''' <param name="Valeur">Valeur à convertir</param>
    ''' <returns>Valeur convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function Base2To10(ByVal Valeur As String) As String
        Try
            Return BaseXToY(Valeur, Base.Base2, Base.Base10)
        Catch ex As Exception
            Throw New System.Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Réalise un hash sur une chaine
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Hash
        Public Enum HashTypeConstants
            MD5 = 0
            HMAC = 1
            SHA1 = 2
            SHA256 = 3
            SHA384 = 4
            SHA512 = 5
        End Enum

        Public Shared Function Create(ByVal SourceText As String, Optional ByVal HashType As HashTypeConstants = HashTypeConstants.MD5) As String
            Select Case HashType
                Case HashTypeConstants.MD5
                    Return Convert.Hash.ToMD5(SourceText)
                Case HashTypeConstants.HMAC
                    Return Convert.Hash.ToHMAC(SourceText)
                Case HashTypeConstants.SHA1
                    Return Convert.Hash.ToSHA1(SourceText)
                Case HashTypeConstants.SHA256
                    Return Convert.Hash.ToSHA256(SourceText)
                Case HashTypeConstants.SHA384
                    Return Convert.Hash.ToSHA384(SourceText)
                Case HashTypeConstants.SHA512
                    Return Convert.Hash.ToSHA512(SourceText)
            End Select

            Return ""
        End Function

        Public Shared Function ToMD5(ByVal SourceText As String) As String
            Dim ByteSourceText() As Byte = Encoding.Unicode.GetBytes(SourceText)
            Dim Md5 As MD5CryptoServiceProvider = New MD5CryptoServiceProvider()
            Dim ByteHash() As Byte = Md5.ComputeHash(ByteSourceText)
            Return System.Convert.ToBase64String(ByteHash)
        End Function

        Public Shared Function ToHMAC(ByVal SourceText As String) As String
            Dim ByteSourceText() As Byte = Encoding.Unicode.GetBytes(SourceText)
            Dim Hmac As HMACSHA1 = New HMACSHA1
            Dim ByteHash() As Byte = Hmac.ComputeHash(ByteSourceText)
            Return System.Convert.ToBase64String(ByteHash)
        End Function

        Public Shared Function ToSHA1(ByVal SourceText As String) As String
            Dim ByteSourceText() As Byte = Encoding.Unicode.GetBytes(SourceText)
            Dim Sha1 As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider
            Dim ByteHash() As Byte = Sha1.ComputeHash(ByteSourceText)
            Return System.Convert.ToBase64String(ByteHash)
        End Function

        Public Shared Function GetSHA1(ByVal SourceText As String) As Byte()
            Dim sha1 As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider()
            Dim arrayData() As Byte
            arrayData = sha1.ComputeHash(Encoding.ASCII.GetBytes(SourceText))

            Return arrayData

        End Function


        Public Shared Function ToSHA256(ByVal SourceText As String) As String
            Dim ByteSourceText() As Byte = Encoding.Unicode.GetBytes(SourceText)
            Dim Sha256 As SHA256Managed = New SHA256Managed()
            Dim ByteHash() As Byte = Sha256.ComputeHash(ByteSourceText)
            Return System.Convert.ToBase64String(ByteHash)
        End Function

        ''' <summary>
        ''' Empreinte SHA256 d'un tableau d'octets
        ''' </summary>
        Public Shared Function ToSHA256(ByVal Data() As Byte) As Byte()
            Using Sha256 As New SHA256Managed()
                Return Sha256.ComputeHash(Data)
            End Using
        End Function

        ''' <summary>
        ''' Empreinte MD5 des premiers octets d'un tableau
        ''' </summary>
        ''' <param name="Data">Octets</param>
        ''' <param name="Longueur">Nombre d'octets pris depuis le début</param>
        Public Shared Function ToMD5(ByVal Data() As Byte, ByVal Longueur As Integer) As Byte()
            Using Md5 As New MD5CryptoServiceProvider()
                Return Md5.ComputeHash(Data, 0, Longueur)
            End Using
        End Function

        Public Shared Function ToSHA384(ByVal SourceText As String) As String
            Dim ByteSourceText() As Byte = Encoding.Unicode.GetBytes(SourceText)
            Dim Sha384 As SHA384Managed = New SHA384Managed()
            Dim ByteHash() As Byte = Sha384.ComputeHash(ByteSourceText)
            Return System.Convert.ToBase64String(ByteHash)
        End Function

        Public Shared Function ToSHA512(ByVal SourceText As String) As String
            Dim ByteSourceText() As Byte = Encoding.Unicode.GetBytes(SourceText)
            Dim Sha512 As SHA512Managed = New SHA512Managed()
            Dim ByteHash() As Byte = Sha512.ComputeHash(ByteSourceText)
            Return System.Convert.ToBase64String(ByteHash)
        End Function
    End Class

    ''' <summary>
    ''' Cryptage et décryptage de données
    ''' </summary>
    ''' <remarks></remarks>
    Public Class CrypteDecrypte

        ''' <summary>
        ''' Types de chiffrement disponibles
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum EncryptionType
            DES
            RC2
            Rijndael
            TripleDES
        End Enum

        Private _InitialIV As String = "Velrelia45" ' Ceci peut-être n'importe quoi, en fait
        Private symAlgorithm As SymmetricAlgorithm = New DESCryptoServiceProvider

        'Declare un tableau avec l'alphabet clair (caractère + autorisés dans la saisie)
        Private Shared tbl_clair As String = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_-@. "
        'Declare un tableau avec l'alphabet crypté (totalement aléatoire,sans répétition du même caractère)
        Private Shared tbl_crypt As String = "nGrgqWoXu2s1Vp0Zf8Se63v75Bcx-@Q49t_YbaA.mkidhOy wKzCDHjlFLRIETJMPNU"

        Public Shared Function EncryptedData(ByVal SourceText As String) As String
            Try
                Dim SHA1 As SHA1 = New SHA1Managed()
                Dim HashArray() As Byte = SHA1.ComputeHash(System.Text.Encoding.ASCII.GetBytes(SourceText))
                Dim HashString As String = System.Convert.ToBase64String(HashArray)

                Dim Barray() As Byte = System.Text.Encoding.ASCII.GetBytes(SourceText)
                Dim Str As String = System.Convert.ToBase64String(Barray)

                'Retour de l'encryptage
                Return Str
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Shared Function DecryptedData(ByVal SourceText As String) As String

            Try
                Dim Barray() As Byte = System.Convert.FromBase64String(SourceText)
                Dim Str As String = System.Text.Encoding.ASCII.GetString(Barray)

                'Retour du décryptage
                Return Str
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Crypte des données pour le module de stockage de mot de passe pour paiement internet
        ''' </summary>
        ''' <param name="chaine">Données à traiter</param>
        ''' <returns>Données après traitement</returns>
        ''' <remarks></remarks>
        Public Shared Function crypterPwdPaiementInternet(ByVal chaine As String) As String
            Dim i, pos As Integer
            'Stocke la chaine dans un tableau de caractères
            Dim tableauCaractere As Char() = chaine.ToCharArray()
            'Parcours chaque caractère du tableau
            For i = 0 To tableauCaractere.Length - 1
                'Recherche à quelle position (dans le tableau de caractères clair) se trouve ce caractère
                pos = tbl_clair.IndexOf(tableauCaractere(i))
                If (pos >= 0) Then
                    'Si le caractère est trouvé, on remplace le caractère actuel par le caractère correspondant dans l'alphabet crypté
                    tableauCaractere(i) = tbl_crypt.ToCharArray()(pos)
                End If
            Next
            Return New String(tableauCaractere)
        End Function

        Public Shared Function decrypterPwdPaiementInternet(ByVal chaine As String) As String
            Dim i, pos As Integer
            'Stocke la chaine dans un tableau de caractères
            Dim tableauCaractere As Char() = chaine.ToCharArray()
            'Parcours chaque caractère du tableau
            For i = 0 To tableauCaractere.Length - 1
                'Recherche à quelle position (dans le tableau de caractères crypté) se trouve ce caractère
                pos = tbl_crypt.IndexOf(tableauCaractere(i))
                If (pos >= 0) Then
                    'Si le caractère est trouvé, on remplace le caractère actuel par le caractère correspondant dans l'alphabet clair
                    tableauCaractere(i) = tbl_clair.ToCharArray()(pos)
                End If
            Next
            Return New String(tableauCaractere)
        End Function

        Public Property SecondKey() As String
            Get
                Return _InitialIV
            End Get
            Set(ByVal value As String)
                _InitialIV = value
            End Set
        End Property

        Public Sub SymmetricEncryption(ByVal Type As EncryptionType)
            Select Case Type
                Case EncryptionType.DES
                    symAlgorithm = New DESCryptoServiceProvider
                Case EncryptionType.RC2
                    symAlgorithm = New RC2CryptoServiceProvider
                Case EncryptionType.Rijndael
                    symAlgorithm = New RijndaelManaged
                Case EncryptionType.TripleDES
                    symAlgorithm = New TripleDESCryptoServiceProvider
            End Select
        End Sub

        Public Sub SymmetricEncryption(ByVal ServiceProvider As SymmetricAlgorithm)
            symAlgorithm = ServiceProvider
        End Sub

        Function Encrypt(ByVal Contents As String, ByVal Key As String) As String
            Try
                Dim rawContent As Byte() = System.Text.Encoding.UTF8.GetBytes(Contents)
                Dim content As MemoryStream = New MemoryStream
                Dim cs As CryptoStream
                Dim myEncryptor As ICryptoTransform

                symAlgorithm.Key = GetLegalKey(Key)
                symAlgorithm.IV = GetLegalIV()

                myEncryptor = symAlgorithm.CreateEncryptor
                cs = New CryptoStream(content, myEncryptor, CryptoStreamMode.Write)
                cs.Write(rawContent, 0, rawContent.Length)
                cs.FlushFinalBlock()
                content.Close()

                ' Retourne un string base64
                Dim barray As Byte() = content.ToArray
                Return System.Convert.ToBase64String(barray)
            Catch ex As Exception
                ' Retourne null en cas d'erreur
                Return Nothing
            End Try
        End Function

        Function Decrypt(ByVal Contents As String, ByVal Key As String) As String
            Try
                Dim rawContent As Byte() = System.Convert.FromBase64String(Contents)
                Dim content As MemoryStream = New MemoryStream(rawContent, 0, rawContent.Length)
                Dim cs As CryptoStream
                Dim myDecryptor As ICryptoTransform

                symAlgorithm.Key = GetLegalKey(Key)
                symAlgorithm.IV = GetLegalIV()

                myDecryptor = symAlgorithm.CreateDecryptor
                cs = New CryptoStream(content, myDecryptor, CryptoStreamMode.Read)
                Dim sr As StreamReader = New StreamReader(cs)

                Return sr.ReadToEnd
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Permet de générer le Token
        ''' </summary>
        ''' <param name="Contents"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function EncodeToken(ByVal Contents As Object) As String
            'Encode to json
            Dim MyJson As String = LitJson.JsonMapper.ToJson(Contents)

            'Generate token
            Return EncryptedData(MyJson)
        End Function

        ''' <summary>
        ''' Permet de décoder le token
        ''' </summary>
        ''' <typeparam name="T"></typeparam>
        ''' <param name="Token"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function DecodeToken(Of T)(ByVal Token As String) As Object
            'Transform in json code
            Dim myJson As String = DecryptedData(Token)

            'Generate Mapping
            Return LitJson.JsonMapper.ToObject(Of T)(myJson)
        End Function

        ''' <summary>
        ''' Chiffre des octets avec une clé publique RSA (clé au format XML RSAKeyValue)
        ''' </summary>
        ''' <param name="Data">Octets à chiffrer</param>
        ''' <param name="ClePublique">Clé publique</param>
        ''' <param name="TailleCle">Taille de la clé en bits</param>
        Public Shared Function EncryptAsymRSA(ByVal Data() As Byte, ByVal ClePublique As String, ByVal TailleCle As Integer) As Byte()
            Using Rsa As New RSACryptoServiceProvider(TailleCle)
                Rsa.PersistKeyInCsp = False
                Rsa.FromXmlString(ClePublique)
                Return Rsa.Encrypt(Data, False)
            End Using
        End Function

        ''' <summary>
        ''' Déchiffre des octets avec une clé privée RSA (clé au format XML RSAKeyValue)
        ''' </summary>
        ''' <param name="Data">Octets chiffrés</param>
        ''' <param name="ClePrivee">Clé privée</param>
        Public Shared Function DecryptAsymRSA(ByVal Data() As Byte, ByVal ClePrivee As String) As Byte()
            Using Rsa As New RSACryptoServiceProvider()
                Rsa.PersistKeyInCsp = False
                Rsa.FromXmlString(ClePrivee)
                Return Rsa.Decrypt(Data, False)
            End Using
        End Function

        Private Function GetLegalKey(ByVal Key As String) As Byte()
            Dim sTemp As String
            Dim kLength() As Byte
            Dim st As Integer
            sTemp = Key
            symAlgorithm.GenerateKey()
            kLength = symAlgorithm.Key
            st = kLength.Length
            If sTemp.Length > st Then
                sTemp = sTemp.Substring(0, st)
            ElseIf sTemp.Length < st Then
                sTemp = sTemp.PadRight(st, CChar(" "))
            End If
            Return System.Text.Encoding.ASCII.GetBytes(sTemp)
        End Function

        Private Function GetLegalIV() As Byte()
            Dim sTemp As String
            Dim ivl() As Byte
            Dim st As Integer
            sTemp = _InitialIV
            symAlgorithm.GenerateIV()
            ivl = symAlgorithm.IV
            st = ivl.Length
            If sTemp.Length > st Then
                sTemp = sTemp.Substring(0, st)
            ElseIf sTemp.Length < st Then
                sTemp = sTemp.PadRight(st, CChar(" "))
            End If
            Return System.Text.Encoding.ASCII.GetBytes(sTemp)
        End Function
    End Class

    ''' <summary>
    ''' Conversion d'un fichier CSV en DataTable
    ''' </summary>
    ''' <param name="sFichierCsv">Nom du fichier</param>
    ''' <param name="sError">Paramètre de retour contenant l'erreur</param>
    ''' <param name="sTableName">Nom de la Table</param>
    ''' <param name="sSepColonne">Séparateur des champs</param>
    ''' <param name="bEntete">La première ligne donne le nom des colonnes (sinon : Column1, Column2, ...)</param>
    ''' <returns>DataTable ou Nothing en cas d'erreur</returns>
    ''' <remarks></remarks>
    Public Shared Function FromCsvToDataTable(ByVal sFichierCsv As String, ByRef sError As String, Optional ByVal sTableName As String = "", Optional ByVal sSepColonne As String = ";", Optional ByVal sDelimiteurChamp As String = "", Optional ByVal encoding As Encoding = Nothing, Optional ByVal bEntete As Boolean = True) As DataTable
        Dim dtTable As New DataTable
        Try
            Dim lesLignes As String() = Nothing


            'Chargement du fichier CSV
            If encoding Is Nothing Then
                lesLignes = File.ReadAllLines(sFichierCsv)
            Else
                lesLignes = File.ReadAllLines(sFichierCsv, encoding)
            End If
            If lesLignes Is Nothing OrElse lesLignes.Length = 0 Then Return Nothing

            'Génération des colonnes
            Dim sChamps As String() = GetListeChamps(lesLignes(0), sSepColonne, sDelimiteurChamp)
            For Each sNomColonne As String In sChamps
                If bEntete Then dtTable.Columns.Add(sNomColonne) Else dtTable.Columns.Add()
            Next

            'Chargement des valeurs des champs
            For lg = If(bEntete, 1, 0) To lesLignes.Length - 1
                sChamps = GetListeChamps(lesLignes(lg), sSepColonne, sDelimiteurChamp)
                Dim nDataRow As DataRow = dtTable.NewRow
                For c = 0 To sChamps.Length - 1
                    nDataRow(c) = sChamps(c)
                Next
                dtTable.Rows.Add(nDataRow)
            Next

            'Nom de la dataTable
            If sTableName.Length > 0 Then
                dtTable.TableName = sTableName
            Else
                Try
                    dtTable.TableName = Path.GetFileNameWithoutExtension(sFichierCsv)
                Catch : End Try
            End If

        Catch ex As Exception
            sError = ex.Message
            dtTable = Nothing
        End Try

        Return dtTable
    End Function

    Private Shared Function GetListeChamps(ByVal sLigne As String, ByVal sSepColonne As String, ByVal sDelimiteurChamp As String) As String()
        Dim lstChamps As String() = sLigne.Split(CChar(sSepColonne))
        Dim sChamp As String

        If sDelimiteurChamp = "" Then Return lstChamps

        Dim lstChampsRetraite As New ArrayList
        For c = 0 To lstChamps.Length - 1
            sChamp = lstChamps(c)
            If sChamp.StartsWith(sDelimiteurChamp) AndAlso Not lstChamps(c).EndsWith(sDelimiteurChamp) Then
                Do
                    c += 1
                    sChamp &= sSepColonne & lstChamps(c)
                Loop While Not lstChamps(c).ToString.EndsWith(sDelimiteurChamp)
            End If
            lstChampsRetraite.Add(sChamp.Trim(CChar(sDelimiteurChamp)))
        Next
        lstChamps = DirectCast(lstChampsRetraite.ToArray(GetType(String)), String())

        Return lstChamps
    End Function

    ''' <summary>
    ''' Exportation d'une DataTable au format CSV
    ''' </summary>
    ''' <param name="dtTable">DataTable à exporter</param>
    ''' <param name="sFichierCsv">Fichier de destination</param>
    ''' <param name="sError">Erreur</param>
    ''' <param name="bInclureEnete"></param>
    ''' <param name="sSepColonne">Séparateur des champs</param>
    ''' <param name="sDelimiteurChamp">Délimiteur de champs</param>
    ''' <returns>Vrai en cas de succès</returns>
    ''' <remarks></remarks>
    Public Shared Function FromDataTableToCsv(ByVal dtTable As DataTable, ByVal sFichierCsv As String, ByRef sError As String, Optional ByVal bInclureEnete As Boolean = True, Optional ByVal sSepColonne As String = ";", Optional ByVal sDelimiteurChamp As String = "", Optional ByVal encoding As Encoding = Nothing) As Boolean
        Dim bRet As Boolean = False
        Dim swCsv As StreamWriter = Nothing

        Try
            ' Création du répertoire si besoin
            If Not Directory.Exists(Path.GetDirectoryName(sFichierCsv)) Then
                Directory.CreateDirectory(Path.GetDirectoryName(sFichierCsv))
            End If
            ' Effacement du fichier existant
            If File.Exists(sFichierCsv) Then
                File.Delete(sFichierCsv)
            End If

            ' Création du fichier cible
            If encoding Is Nothing Then
                swCsv = New StreamWriter(sFichierCsv, False)
            Else
                swCsv = New StreamWriter(sFichierCsv, False, encoding)
            End If

            Dim sRowDonnees As String = ""
            'Include data headers
            If bInclureEnete Then
                For c = 0 To dtTable.Columns.Count - 1
                    If sRowDonnees.Length > 0 Then sRowDonnees &= sSepColonne
                    sRowDonnees &= sDelimiteurChamp & dtTable.Columns(c).ColumnName & sDelimiteurChamp
                Next
                swCsv.WriteLine(sRowDonnees)
            End If

            'Ecriture des données
            For Each ligne As DataRow In dtTable.Rows
                sRowDonnees = ""
                For c = 0 To dtTable.Columns.Count - 1
                    If sRowDonnees.Length > 0 Then sRowDonnees &= sSepColonne
                    sRowDonnees &= sDelimiteurChamp & SiDbNull(ligne(c), RetourDbNull.Empty) & sDelimiteurChamp
                Next
                swCsv.WriteLine(sRowDonnees)
            Next

            'Flush le fichier de sortie
            swCsv.Flush()
            swCsv.Close()
            bRet = True

        Catch ex As Exception
            If swCsv IsNot Nothing Then
                swCsv.Flush()
                swCsv.Close()
            End If
            sError = ex.Message
        End Try

        Return bRet
    End Function

    ''' <summary>
    ''' Chargement d'un fichier DBF vers une DataTable
    ''' </summary>
    ''' <param name="sFichierDBF">Nom du fichier</param>
    ''' <returns>DataTable</returns>
    ''' <remarks></remarks>
    Public Shared Function FromDbfToDataTable(ByVal sFichierDBF As String) As DataTable
        Dim dt As New DataTable

        Dim ConnectionDBF As String
        ConnectionDBF = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Path.GetDirectoryName(sFichierDBF) & ";" & "Extended Properties=dBASE IV;" & "User ID=Admin;" & "Password="
        ' Ouvre la connexion au fichier DBF
        Dim connexion As New OleDb.OleDbConnection(ConnectionDBF)
        connexion.Open()

        If connexion.State = ConnectionState.Open Then
            Dim Requete As String
            ' pensez-bien à entourer votre nom de fichier qui peut (par mon exemple) contenir un point entre [ ]
            Requete = " SELECT * FROM [" & Path.GetFileName(sFichierDBF) & "]"
            ' préparation de la commande selon la requete passée en 1ère argument et la connexion effective 
            Dim sqlcommande As New System.Data.OleDb.OleDbCommand(Requete, connexion)
            ' Préparation d'un adaptateur 
            Dim adaptateur As New System.Data.OleDb.OleDbDataAdapter(sqlcommande)
            ' Remplissage du dataset avec les données de la démande effectuée via la requete
            adaptateur.Fill(dt)
            connexion.Close()
        End If

        Return dt
    End Function

    ''' <summary>
    ''' Conversion de Caractère accentués de DBF en caractères UTF8
    ''' </summary>
    ''' <param name="Chaine">Chaîne de caractères à traiter</param>
    ''' <returns>Chaîne Compatible UTF8</returns>
    ''' <remarks></remarks>
    Public Shared Function FromDBFtoText(ByVal Chaine As String) As String
        Dim tbl_byte As New List(Of Byte)
        Dim tbl_data As Byte() = Encoding.Default.GetBytes(Chaine)
        Dim byData As Integer
        For Each item As Byte In tbl_data
            byData = CInt(item)
            If byData > 127 Then
                Select Case byData
                    Case Is = 219 : byData = 234 ' ê
                    Case Is = 218 : byData = 233 ' é
                    Case Is = 222 : byData = 232 ' è
                    Case Is = 211 : byData = 224 ' à
                    Case Is = 254 : byData = 231 ' ç
                    Case Is = 179 : byData = 252 ' ü
                    Case Is = 245 : byData = 228 ' ä
                    Case Is = 180 : byData = 239 ' ï
                    Case Is = 212 : byData = 226 ' â
                    Case Is = 182 : byData = 244 ' ô
                    Case Is = 247 : byData = 246 ' ö
                    Case Is = 217 : byData = 235 ' ë
                    Case Is = 185 : byData = 251 ' û
                    Case Is = 175 : byData = 238 ' î
                End Select
            End If

            tbl_byte.Add(CByte(byData))
        Next

        Return Encoding.Default.GetString(tbl_byte.ToArray)
    End Function

    ''' <summary>
    ''' Lecture d'un fichier XLS
    ''' </summary>
    ''' <param name="sFichierXLS">Fichier XLS</param>
    ''' <returns>DataSet</returns>
    ''' <remarks></remarks>
    Public Shared Function FromXlsToDataset(ByVal sFichierXLS As String) As DataSet
        Dim dtsSource As New DataSet
        Dim sqlcmd As System.Data.OleDb.OleDbCommand
        Dim SqlCnt As System.Data.OleDb.OleDbConnection
        Dim SqlAdp As System.Data.OleDb.OleDbDataAdapter

        Dim sSql As String = "SELECT * FROM [{0}]"
        Dim sheet As String

        Try
            ' Mono n'a pas OleDb : une connexion à demi construite arrêterait le programme en étant finalisée.
            If Type.GetType("Mono.Runtime") IsNot Nothing Then Throw New PlatformNotSupportedException("OleDb")
            ' Récupération du nom de la première feuille
            SqlAdp = New System.Data.OleDb.OleDbDataAdapter()
            SqlCnt = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFichierXLS & ";Extended Properties=Excel 8.0;")
            SqlCnt.Open()
            Dim sheetTable As DataTable = SqlCnt.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
            Dim drCurrent As DataRow = sheetTable.Rows(0)
            sheet = CType(drCurrent("TABLE_NAME"), String)

            ' chargement du classeur Excel
            sqlcmd = New System.Data.OleDb.OleDbCommand(String.Format(sSql, sheet))
            sqlcmd.Connection = SqlCnt
            SqlAdp.SelectCommand = sqlcmd
            SqlAdp.Fill(dtsSource)
            SqlCnt.Close()
            SqlCnt.Dispose()

        Catch ex As Exception
            If MessageBox.Show("Le pilote Excel disponible sur votre ordinateur ne permet pas le chargement rapide des fichiers Excel par LorbeVo." & vbCrLf & "Le chargement va continuer mais peut nécessiter plusieurs minutes." & vbCrLf & "Veuillez ne pas fermer la fenêtre tant qu'il n'est pas terminé.", _
                            My.Application.Info.ProductName, _
                            MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) _
                        <> DialogResult.OK Then Return Nothing
            Cursor.Current = Cursors.WaitCursor

            ' Chargement avec la méthode Excel
            Dim stream = File.Open(sFichierXLS, FileMode.Open, FileAccess.Read)
            Dim excelReader As ExcelDataReader.IExcelDataReader
            If sFichierXLS.ToLower().EndsWith(".xlsx") Then
                excelReader = ExcelDataReader.ExcelReaderFactory.CreateOpenXmlReader(stream)
            Else
                excelReader = ExcelDataReader.ExcelReaderFactory.CreateBinaryReader(stream)
            End If

            dtsSource = excelReader.AsDataSet(New ExcelDataReader.ExcelDataSetConfiguration() With {
                                                    .ConfigureDataTable = Function(reader) New ExcelDataReader.ExcelDataTableConfiguration() With {
                                                                        .UseHeaderRow = True
                                                                        }
                                                            })

            excelReader.Close()
            Cursor.Current = Cursors.Default

            ' Affichage d'un message disant que c'est bon ?
            If Not dtsSource Is Nothing AndAlso dtsSource.Tables.Count > 0 Then
                MessageBox.Show("Le fichier Excel a finalement bien été chargé." & vbCrLf & "Nombre de lignes chargées :" & dtsSource.Tables(0).Rows.Count, _
                                My.Application.Info.ProductName, _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Try

        '
        ' Gestion des caractères '#' renvoyés à la place du séparateur
        If dtsSource IsNot Nothing Then
            For Each dt As DataTable In dtsSource.Tables
                For Each col As DataColumn In dt.Columns
                    col.ColumnName = col.ColumnName.Replace("#", ".")
                Next
            Next
        End If

        Return dtsSource
    End Function

    ''' <summary>
    ''' Retourne le nom d'un ordinateur avec IP ou Nom fourni
    ''' </summary>
    ''' <param name="sMachineOuIP">Nom ou IP de l'ordinateur</param>
    ''' <returns>Nom de l'ordinateur</returns>
    ''' <remarks></remarks>
    Public Shared Function GetComputerName(Optional ByVal sMachineOuIP As String = "") As String

        Try
            'Vérification si une adresse de l'ordinateur a été fournie
            If sMachineOuIP = "" OrElse sMachineOuIP = "127.0.0.1" Then
                Return Dns.GetHostName()
            Else
                Dim hostinfo = Dns.GetHostEntry(sMachineOuIP)
                Return hostinfo.HostName
            End If

        Catch ex As Exception
        End Try

        'En cas d'erreur, retourner l'IP initiale
        Return sMachineOuIP

    End Function

    ''' <summary>
    ''' Retourne l'adresse IP d'une machine avec IP ou Nom fourni
    ''' </summary>
    ''' <param name="sMachineOuIP">Nom ou IP de l'ordinateur. Si chaine vide ou non renseigné, retourne l'IP locale</param>
    ''' <returns>IP de la machine fournie ou Nothing si une erreur s'est produite</returns>
    ''' <remarks></remarks>
    Public Shared Function GetIPAddress(Optional ByVal sMachineOuIP As String = "") As IPAddress
        Try
            'Vérification si une adresse de l'ordinateur a été fournie
            If Validate.IsValidIP(sMachineOuIP) Then
                Return IPAddress.Parse(sMachineOuIP)
            Else
                'Retourne l'IP de cette machine
                If sMachineOuIP = "" Then
                    Dim hostinfo As IPHostEntry
                    Try
                        'Récupère l'IP locale
                        hostinfo = Dns.GetHostEntry(Dns.GetHostName())
                    Catch ex As Exception
                        Return IPAddress.Parse("127.0.0.1")
                    End Try
                    Dim IPAddr As IPAddress
                    For Each IPAddr In hostinfo.AddressList
                        If IPAddr.AddressFamily = AddressFamily.InterNetwork Then
                            Return IPAddr
                        End If
                    Next
                    Return CType(hostinfo.AddressList.GetValue(0), IPAddress)
                Else
                    Dim hostinfo As IPHostEntry
                    Try
                        hostinfo = Dns.GetHostEntry(sMachineOuIP)
                    Catch ex As Exception
                        Return Nothing
                    End Try

                    Dim IPAddr As IPAddress
                    For Each IPAddr In hostinfo.AddressList
                        If IPAddr.AddressFamily = AddressFamily.InterNetwork Then
                            Return IPAddr
                        End If
                    Next
                    Return CType(hostinfo.AddressList.GetValue(0), IPAddress)
                End If

            End If

        Catch ex As Exception
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Retourne le libelle de la monnaie
    ''' </summary>
    ''' <param name="Symbole">Symbole monétaire (ex : €,F,...)</param>
    ''' <returns>Libellé de la monnaie</returns>
    ''' <remarks></remarks>
    Public Shared Function GetLibMonnaie(ByVal Symbole As String) As String
        Select Case Symbole
            Case "F"
                Return "Franc"
            Case "€"
                Return "Euro"
            Case "£"
                Return "Livre"
            Case "$"
                Return "Dollar"
            Case "CFP"
                Return "Franc Pacifique"
            Case Else
                Return "Monnaie inconnue"
        End Select
    End Function

    ''' <summary>
    ''' Génère un mot de passe
    ''' </summary>
    ''' <returns>Mot de passe</returns>
    ''' <remarks></remarks>
    Public Shared Function GetRndPassword() As String
        Return GetRndPassword(5)
    End Function

    ''' <summary>
    ''' Génère un mot de passe
    ''' </summary>
    ''' <param name="NbChar">Nombre de caractères souhaité</param>
    ''' <returns>Mot de passe</returns>
    ''' <remarks></remarks>
    Public Shared Function GetRndPassword(ByVal NbChar As Integer) As String
        Dim R As New RNGCryptoServiceProvider()
        Dim Tirage(0) As Byte
        Dim RndCar As Char
        Dim Bouclecnt As Integer
        Dim mppd As String = ""

        For Bouclecnt = 1 To NbChar
            ' Tirage uniforme d'une lettre entre "a" et "y"
            Do
                R.GetBytes(Tirage)
            Loop While Tirage(0) >= 250
            RndCar = System.Convert.ToChar(97 + (Tirage(0) Mod 25))
            mppd += RndCar.ToString
        Next

        Return mppd
    End Function

    ''' <summary>
    ''' Convertit une heure sous forme de chaine HH:MM en TimeSpan
    ''' </summary>
    ''' <param name="Heure">Heure à convertir</param>
    ''' <returns>Heure convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function HeureToTimeSpan(ByVal Heure As String) As TimeSpan
        Try
            If Heure.Length = 5 Then
                Dim NewHeure = New TimeSpan(CInt(Heure.Substring(0, 2)), CInt(Heure.Substring(3, 2)), 0)
                Return NewHeure
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Convertir une taille d'octets dans une autre unité
    ''' </summary>
    ''' <param name="Valeur">Taille à convertir</param>
    ''' <param name="FromUnite">Unité source</param>
    ''' <param name="ToUnite">Unité cible</param>
    ''' <returns>Taille convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function Octets(ByVal Valeur As Long, ByVal FromUnite As Unite, ByVal ToUnite As Unite) As String
        Try
            ' Conversion de la source en octets
            Dim Val As Long
            Select Case FromUnite
                Case Unite.Octet : Val = Valeur
                Case Unite.KiloOctet : Val = Valeur * 1024
                Case Unite.MegaOctet : Val = Valeur * 1024 * 1024
                Case Unite.GigaOctet : Val = Valeur * 1024 * 1024 * 1024
                Case Unite.TeraOctet : Val = Valeur * 1024 * 1024 * 1024 * 1024
                Case Unite.PetaOctet : Val = Valeur * 1024 * 1024 * 1024 * 1024 * 1024
            End Select
            '
            ' Convertion de l'octet dans l'unité cible
            Select Case ToUnite
                Case Unite.Octet : Return Val.ToString()
                Case Unite.KiloOctet : Return Math.Round(Val / 1024).ToString()
                Case Unite.MegaOctet : Return Math.Round(Val / 1024 / 1024).ToString()
                Case Unite.GigaOctet : Return Math.Round(Val / 1024 / 1024 / 1024).ToString()
                Case Unite.TeraOctet : Return Math.Round(Val / 1024 / 1024 / 1024 / 1024).ToString()
                Case Unite.PetaOctet : Return Math.Round(Val / 1024 / 1024 / 1024 / 1024 / 1024).ToString()
            End Select
        Catch ex As Exception
            Throw New System.Exception(ex.Message)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Génère un nombre aléatoire
    ''' </summary>
    ''' <param name="Borne">Borne supérieure</param>
    ''' <returns>Valeur</returns>
    ''' <remarks></remarks>
    Public Shared Function Random(ByVal Borne As Integer) As Integer
        Dim r As New System.Random
        Try
            Return r.Next(Borne)
        Catch ex As Exception
            Throw New System.Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Génère un nombre aléatoire
    ''' </summary>
    ''' <param name="BorneMin">Borne inférieure</param>
    ''' <param name="BorneMax">Borne supérieure</param>
    ''' <returns>Valeur</returns>
    ''' <remarks></remarks>
    Public Shared Function Random(ByVal BorneMin As Integer, ByVal BorneMax As Integer) As Integer
        Dim r As New System.Random
        Try
            Return r.Next(BorneMin, BorneMax)
        Catch ex As Exception
            Throw New System.Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Supprime les accents d'une chaîne de caractères
    ''' </summary>
    ''' <param name="Chaine">Chaîne à traiter</param>
    ''' <returns>Chaîne traitée</returns>
    ''' <remarks></remarks>
    Public Shared Function SansAccent(ByVal Chaine As String) As String
        Dim tableaudeBase As String = "ÀÁÂÃÄÅàáâãäåÒÓÔÕÖØòóôõöøÈÉÊËèéêëÇçÌÍÎÏìíîïÙÚÛÜùúûüÿÑñ"
        Dim tableaudeRemplacement As String = "AAAAAAaaaaaaOOOOOOooooooEEEEeeeeCcIIIIiiiiUUUUuuuuyNn"
        For i As Integer = 0 To tableaudeBase.Length - 1
            Chaine = Chaine.Replace(tableaudeBase(i), tableaudeRemplacement(i))
        Next
        Return Chaine
    End Function

    ''' <summary>
    ''' Convertit une chaine de valeur en liste de valeurs
    ''' </summary>
    ''' <param name="lst">Liste de valeur séparées par des virgules</param>
    ''' <returns>Liste de valeur triées</returns>
    ''' <remarks></remarks>
    Public Shared Function ListNumToText(ByVal lst As String) As String
        Dim lstTry As String() = Nothing
        Dim ValueTxt As String = ""
        Dim i As Integer
        Try
            lstTry = lst.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)

            For i = 0 To lstTry.Length - 1
                If ValueTxt <> "" Then ValueTxt &= ","
                ValueTxt &= "'" & lstTry(i).Trim & "'"
            Next

        Catch ex As Exception
            ValueTxt = lst
        End Try

        Return ValueTxt
    End Function

    ''' <summary>
    ''' Convertit un nombre en chaine de caractères
    ''' </summary>
    ''' <param name="Nombre">Nombre à convertir</param>
    ''' <param name="Unite">Unité (facultatif)</param>
    ''' <param name="NbDecimales">Nombre de décimale</param>
    ''' <param name="UniteDecimale">Unité de décimale (ex: centimes)</param>
    ''' <returns>Valeur converti</returns>
    ''' <remarks></remarks>
    Public Shared Function NumToText(ByVal Nombre As Decimal, ByVal Unite As String, ByVal NbDecimales As Integer, ByVal UniteDecimale As String) As String
        Dim Signe As Integer
        Dim Decimales As Integer
        Dim Entier As Long
        Dim TextExpression As String
        Dim TextUnitDecimale As String
        TextUnitDecimale = ""

        Signe = Math.Sign(Nombre)
        Nombre = Math.Abs(Math.Round(Nombre, NbDecimales))

        Entier = CLng(Int(Nombre))
        TextExpression = IntegerToText(Entier)

        If NbDecimales > 0 Then
            Decimales = Math.Round((Nombre - Entier) * 10 ^ NbDecimales)
            If Decimales > 0 Then
                TextUnitDecimale = IntegerToText(Decimales)
            Else
                TextUnitDecimale = ""
            End If
        End If

        If Signe = -1 Then
            TextExpression = "moins " & TextExpression
        End If

        Return TextExpression & Unite & IIf(TextUnitDecimale <> "", " et " & TextUnitDecimale & UniteDecimale, "")

    End Function

    ''' <summary>
    ''' Converti une valeur en Base 1024 en une chaine
    ''' </summary>
    ''' <param name="Num1024">Valeur à convertir</param>
    ''' <returns>Valeur convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function Num1024ToText(ByVal Num1024 As Double, Optional ByVal sUnite As String = "o") As String
        Try
            Dim sUnit As String = ""
            If (Num1024 / 1024) > 1 Then
                Num1024 /= 1024
                sUnit = "K"
                If (Num1024 / 1024) > 1 Then
                    Num1024 /= 1024
                    sUnit = "M"
                    If (Num1024 / 1024) > 1 Then
                        Num1024 /= 1024
                        sUnit = "G"
                        If (Num1024 / 1024) > 1 Then
                            Num1024 /= 1024
                            sUnit = "T"
                            If (Num1024 / 1024) > 1 Then
                                Num1024 /= 1024
                                sUnit = "P"
                            End If
                        End If
                    End If
                End If
            End If

            '
            Return Format(Num1024, "# ##0.0") & " " & sUnit & sUnite
        Catch ex As Exception
            Return "---"
        End Try
    End Function

    ''' <summary>
    ''' Convertit un TimeSpan en chaine HH:MM
    ''' </summary>
    ''' <param name="Heure">Heureç convertir</param>
    ''' <returns>Valeur convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function TimeSpanToHeure(ByVal Heure As TimeSpan) As String
        Try
            Return String.Format("{0:00}:{1:00}", Heure.Hours, Heure.Minutes)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Met la premier lettre de la chaine en Majuscule
    ''' </summary>
    ''' <param name="Chaine">Chaine à traiter</param>
    ''' <returns>Chaine traitée</returns>
    ''' <remarks></remarks>
    Public Shared Function ToProper(ByVal Chaine As String) As String
        Return (Chaine.Substring(0, 1).ToUpper & Chaine.Substring(1))
    End Function

    ''' <summary>
    ''' Converti une chaine de caractère de manière compatible avec une BDD
    ''' </summary>
    ''' <param name="Chaine">Chaîne à traiter</param>
    ''' <returns>Chaine traitée</returns>
    ''' <remarks></remarks>
    Public Shared Function ToTxtBDD(ByVal Chaine As String) As String
        If (Chaine IsNot Nothing) Then
            If Chaine.Contains("\") Then
                Return "E'" & Chaine.Replace("'", "''").Replace("\", "\\") & "'"
            ElseIf (Chaine.Contains("'")) Then
                Return ("'" & Chaine.Replace("'", "''") & "'")
            End If
            Return ("'" & Chaine & "'")
        Else
            Return ("''")
        End If
    End Function

    ''' <summary>
    ''' Converti une chaine de caractère de manière compatible avec une BDD
    ''' </summary>
    ''' <param name="Chaine">Chaîne à traiter</param>
    ''' <returns>Chaine traitée</returns>
    ''' <remarks></remarks>
    Public Shared Function ToTxtBDD(ByVal Chaine As DBNull) As String
        Return ("''")
    End Function

    ''' <summary>
    ''' Converti une date pour une base de donnée
    ''' </summary>
    ''' <param name="DateTime">Date à traiter</param>
    ''' <returns>Date traitée</returns>
    ''' <remarks></remarks>
    Public Shared Function ToDateBDD(ByVal DateTime As String) As String
        Dim Sdate As Date = New Date()
        '
        If Not DateTime Is Nothing Then

            Sdate = CDate(DateTime)
            Return "'" & Format(Sdate, "yyyy-MM-dd HH:mm:ss") & "'"

        End If
        Return "Null"
    End Function

    ''' <summary>
    ''' Converti une date (sans l'heure) en chaine pour la base
    ''' </summary>
    ''' <param name="DateJour">Date à convertir</param>
    ''' <returns>Valeur convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function ToSimpleDateBDD(ByVal DateJour As Date) As String
        Return "'" & Format(DateJour, "yyyy-MM-dd") & "'"
    End Function

    ''' <summary>
    ''' Converti une heure en chaine
    ''' </summary>
    ''' <param name="Heure">Heure à convertir</param>
    ''' <returns>Valeur convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function ToTimeBDD(ByVal Heure As String) As String
        If Heure Is Nothing OrElse Heure.Trim = "" Then
            Return "Null"
        End If
        '
        Try
            Return String.Format("'{0:HH:mm}'", CDate(Heure))
        Catch ex As Exception
            Return "Null"
        End Try
    End Function

    ''' <summary>
    ''' Converti une valeur en Integer de manière compatible avec une BDD
    ''' </summary>
    ''' <param name="Value">Valeur à convertir</param>
    ''' <param name="ReturnValue">Valeur de retour en cas d'erreur</param>
    ''' <returns>Valeur convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function ToNumberBDD(ByVal Value As Object, ByVal ReturnValue As Integer) As Object
        'Gestion de la valeur de retour en cas d'erreur de convertion
        If IsNothing(ReturnValue) Then
            If Value Is Nothing Then
                Return "Null"
            ElseIf IsDBNull(Value) Then
                Return "Null"
            ElseIf Not IsNumeric(Value) Then
                Return "Null"
            Else
                If Value.GetType() Is GetType(String) Then
                    If Value = "" Then
                        Return "Null"
                    End If
                End If
            End If
        Else
            If Value Is Nothing Then
                Return ReturnValue
            ElseIf IsDBNull(Value) Then
                Return ReturnValue
            ElseIf Not IsNumeric(Value) Then
                Return ReturnValue
            Else
                If Value.GetType() Is GetType(String) Then
                    If Value = "" Then
                        Return ReturnValue
                    End If
                End If
            End If
        End If

        'RETURN DE LA VALEUR
        Return Value

    End Function

    ''' <summary>
    ''' Converti une valeur en Integer de manière compatible avec une BDD
    ''' </summary>
    ''' <param name="Value">Valeur à convertir</param>
    ''' <returns>Valeur convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function ToNumberBDD(ByVal Value As Object) As Object
        Return ToNumberBDD(Value, 0)
    End Function

    ''' <summary>
    ''' Converti une valeur en Decimal vers une valeur compatible avec une BDD
    ''' </summary>
    ''' <param name="Value">Valeur à convertir</param>
    ''' <param name="ReturnValue">Valeur de retour en cas d'erreur</param>
    ''' <returns>Valeur convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function ToRealBDD(ByVal Value As Object, ByVal ReturnValue As Double) As Object
        'Gestion de la valeur de retour en cas d'erreur de convertion
        If IsNothing(ReturnValue) Then
            If Value Is Nothing Then
                Return "Null"
            ElseIf IsDBNull(Value) Then
                Return "Null"
            ElseIf Not IsNumeric(Value) Then
                Return "Null"
            Else
                If Value.GetType() Is GetType(String) Then
                    If Value = "" Then
                        Return "Null"
                    End If
                End If
            End If
        Else
            Dim sRetour As String = ReturnValue
            sRetour = sRetour.Replace(",", ".").Replace(" ", "").Replace(".", "")
            If Value Is Nothing Then
                Return sRetour
            ElseIf IsDBNull(Value) Then
                Return sRetour
            ElseIf Not IsNumeric(Value) Then
                Return sRetour
            Else
                If Value.GetType() Is GetType(String) Then
                    If Value = "" Then
                        Return sRetour
                    End If
                End If
            End If
        End If

        'RETURN DE LA VALEUR
        Dim sValue As String = Value
        sValue = sValue.Replace(".", "").Replace(" ", "")
        sValue = sValue.Replace(",", ".")
        Return sValue

    End Function

    ''' <summary>
    ''' Converti une valeur en Decimal vers une valeur compatible avec une BDD
    ''' </summary>
    ''' <param name="Value">Valeur à convertir</param>
    ''' <returns>Valeur convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function ToRealBDD(ByVal Value As Object) As Object
        Return ToRealBDD(Value, 0.0)
    End Function

    ''' <summary>
    ''' Converti le contenu d'une propriété en un integer
    ''' </summary>
    ''' <param name="Value">Valeur à évaluer</param>
    ''' <returns>Valeur convertie ou 0 en cas d'erreur</returns>
    ''' <remarks></remarks>
    Public Shared Function ToInt(ByVal Value As Object) As Integer
        '
        If Value Is Nothing Then
            Return 0
        ElseIf IsDBNull(Value) Then
            Return 0
        ElseIf Not IsNumeric(Value) Then
            Return 0
        Else
            Return CInt(Value)
        End If
    End Function

    ''' <summary>
    ''' Converti le contenu d'une propriété en Double
    ''' </summary>
    ''' <param name="Value">Valeur à évaluer</param>
    ''' <returns>Valeur convertie ou Null en cas d'erreur</returns>
    ''' <remarks></remarks>
    Public Shared Function ToNumber(ByVal Value As Object) As Object
        '
        If Value Is Nothing Then
            Return VariantType.Null
        Else
            If Value = "" Then
                Return VariantType.Null
            Else
                Return Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Convertir une chaine en montant
    ''' </summary>
    ''' <param name="chaine">chaine à convertir</param>
    ''' <param name="WithSymbolMonnaie">Avec le symbole monétaire</param>
    ''' <returns>chaine convertie</returns>
    ''' <remarks></remarks>
    Public Shared Function FormatToCurrency(ByVal chaine As String, ByVal WithSymbolMonnaie As Boolean) As String
        If WithSymbolMonnaie = True Then
            Return String.Format("{0:C}", CDbl(chaine.Trim))
        Else
            Return String.Format("{0:###.00}", CDbl(chaine.Trim))
        End If
    End Function

    ''' <summary>
    ''' Vérifie si un Bit est vrai sur un Entier
    ''' </summary>
    ''' <param name="Champs">Données à traiter</param>
    ''' <param name="Pos">Position à vérifier</param>
    ''' <returns>Bit activé ou non</returns>
    ''' <remarks></remarks>
    Public Shared Function IsBitTrue(ByVal Champs As Integer, ByVal Pos As Integer) As Boolean
        If IsDBNull(Champs) Then Return False
        Return ((Champs And CLng(2 ^ (Pos - 1))) = 2 ^ (Pos - 1))
    End Function

    ''' <summary>
    ''' Vérifie si un Bit est vrai sur un Long
    ''' </summary>
    ''' <param name="Champs">Données à traiter</param>
    ''' <param name="Pos">Position à vérifier</param>
    ''' <returns>Bit activé ou non</returns>
    ''' <remarks></remarks>
    Public Shared Function IsBitTrue(ByVal Champs As Long, ByVal Pos As Integer) As Boolean
        If IsDBNull(Champs) Then Return False
        Return ((Champs And CLng(2 ^ (Pos - 1))) = 2 ^ (Pos - 1))
    End Function

    ''' <summary>
    ''' Vérifie si un Bit est vrai sur une chaine
    ''' </summary>
    ''' <param name="Champs">Données à traiter</param>
    ''' <param name="Pos">Position à vérifier</param>
    ''' <returns>Bit activé ou non</returns>
    ''' <remarks></remarks>
    Public Shared Function IsBitTrue(ByVal Champs As String, ByVal Pos As Integer) As Boolean
        If Champs Is Nothing Or Champs = "" Then Return False
        '
        If Pos < 1 OrElse Pos > Champs.Trim().Length Then Return False
        '
        Return (CStr(Champs(Pos - 1)) = "1")
    End Function

    ''' <summary>
    ''' Vérifie si la première version est plus récente que la seconde
    ''' </summary>
    ''' <param name="sVersion1">Version de référence</param>
    ''' <param name="sVersion2">Version à comparer</param>
    ''' <returns>Vrai si la version 1 est plus récente que la version 2, Faux sinon</returns>
    ''' <remarks></remarks>
    Public Shared Function IsVersion1PlusRecente(ByVal sVersion1 As String, ByVal sVersion2 As String) As Object
        Dim sCur1 As String
        Dim sCur2 As String
        Dim sVers1 As String()
        Dim sVers2 As String()
        Dim mncntOrigine As Integer
        Dim bouclecnt As Integer

        If sVersion1 = sVersion2 Then Return False
        If sVersion1 = Nothing OrElse sVersion1.Trim.Length = 0 Then Return False
        If sVersion2 = Nothing OrElse sVersion2.Trim.Length = 0 Then Return True

        ' Remplacement de la virgule par un point
        sVersion1 = sVersion1.Replace(",", ".")
        sVersion2 = sVersion2.Replace(",", ".")

        ' Récupération des numéro de version contenus dans la chaine passée en paramétre
        sVers1 = sVersion1.Split(CChar("."))
        sVers2 = sVersion2.Split(CChar("."))

        ' Détermination du maximum des deux bornes
        mncntOrigine = Math.Max(sVers1.Length, sVers2.Length)
        sCur1 = ""
        sCur2 = ""

        ' Boucle de traitement de l'ensemble des numéros
        For bouclecnt = 0 To mncntOrigine - 1
            If bouclecnt >= sVers1.Length Then
                sCur1 = ""
            Else
                sCur1 = sVers1(bouclecnt).Trim
            End If
            If bouclecnt >= sVers2.Length Then
                sCur2 = ""
            Else
                sCur2 = sVers2(bouclecnt).Trim
            End If

            If sCur1 = "0" Then sCur1 = ""
            If sCur2 = "0" Then sCur2 = ""

            If sCur1 > sCur2 Then Return True
            If sCur1 < sCur2 Then Return False
        Next

        ' Ici, les deux versions sont équivalentes
        Return False
    End Function

#Region "Gestion des Flags"

    ''' <summary>
    ''' Encode des positions de bit en bit
    ''' </summary>
    ''' <param name="PosBit">Position du bit à encoder</param>
    ''' <returns>Valeur Long</returns>
    ''' <remarks></remarks>
    Public Shared Function EncodeToBit(ByVal PosBit As Integer) As Long
        Return CLng(2 ^ (PosBit - 1))
    End Function

    ''' <summary>
    ''' Encode des positions de bit en bit
    ''' </summary>
    ''' <param name="lstPosBit">Liste des positions de bit à activer</param>
    ''' <returns>Valeur Long</returns>
    ''' <remarks></remarks>
    Public Shared Function EncodeToBit(ByVal lstPosBit As ArrayList) As Long
        Dim v As Long

        For i = 0 To lstPosBit.Count - 1
            v += 2 ^ (lstPosBit(i) - 1)
        Next

        Return v
    End Function

    ''' <summary>
    ''' Cette fonction modifie un bit d'une variable de type entière d'après la valeur souhaitée.
    ''' </summary>
    ''' <param name="Champs">Valeur originale au format numérique</param>
    ''' <param name="Pos">Position du bit à modifier dans la chîne fournie</param>
    ''' <param name="Valeur">Valeur du bit à afficher (Vrai pour Allumé, Faux pour Eteint)</param>
    ''' <returns>Nouvelle valeur au format Integer</returns>
    ''' <remarks></remarks>
    Public Shared Function SetBit(ByVal Champs As Integer, ByVal Pos As Integer, ByVal Valeur As Boolean) As Integer
        If IsDBNull(Champs) Then Return CInt(IIf(Valeur = True, 2 ^ (Pos - 1), 0))
        If (Valeur = True And Not ((Champs And CLng(2 ^ (Pos - 1))) = 2 ^ (Pos - 1))) OrElse (Valeur = False And ((Champs And CLng(2 ^ (Pos - 1))) = 2 ^ (Pos - 1))) Then
            Return CInt(Champs Xor CLng(2 ^ (Pos - 1)))
        Else
            Return Champs
        End If
    End Function

    ''' <summary>
    ''' Cette fonction modifie un bit d'une variable de type entière longue d'après la valeur souhaitée.
    ''' </summary>
    ''' <param name="Champs">Valeur originale au format numérique</param>
    ''' <param name="Pos">Position du bit à modifier dans la chîne fournie</param>
    ''' <param name="Valeur">Valeur du bit à afficher (Vrai pour Allumé, Faux pour Eteint)</param>
    ''' <returns>Nouvelle valeur au format Long</returns>
    ''' <remarks></remarks>
    Public Shared Function SetBit(ByVal Champs As Long, ByVal Pos As Integer, ByVal Valeur As Boolean) As Long
        If IsDBNull(Champs) Then Return CLng(IIf(Valeur = True, 2 ^ (Pos - 1), 0))
        If (Valeur = True And Not ((Champs And CLng(2 ^ (Pos - 1))) = 2 ^ (Pos - 1))) OrElse (Valeur = False And ((Champs And CLng(2 ^ (Pos - 1))) = 2 ^ (Pos - 1))) Then
            Return CLng(Champs Xor CLng(2 ^ (Pos - 1)))
        Else
            Return Champs
        End If
    End Function

#End Region

    Public Shared Function SiDbNull(ByVal Valeur As Object, ByVal Retour As RetourDbNull) As Object
        If IsDBNull(Valeur) Then
            Select Case Retour

                Case RetourDbNull.Null
                    Return "Null"

                Case RetourDbNull.Empty
                    Return String.Empty

                Case RetourDbNull.Zero
                    Return 0

                Case RetourDbNull.Nothing
                    Return Nothing

                Case RetourDbNull.False
                    Return False

                Case RetourDbNull.VieilleDate
                    Return New Date(1900, 1, 1)

                Case RetourDbNull.DateMin
                    Return Date.MinValue

                Case RetourDbNull.DateFuture
                    Return Date.MaxValue

                Case RetourDbNull.DateHeureNow
                    Return Now

                Case RetourDbNull.AucuneModif
                    Return Valeur

                Case RetourDbNull.Deux
                    Return 2

                Case RetourDbNull.RetourneMoinsUn
                    Return -1

                Case RetourDbNull._4000000000_
                    Return 4000000000L

            End Select
            Return Nothing
        Else
            Return Valeur
        End If
    End Function

    Public Shared Function SiDbNull(ByVal Valeur As Object) As Long
        If IsDBNull(Valeur) Then
            Return (0)
        Else
            Return CLng(Valeur)
        End If
    End Function

    ''' <summary>
    ''' Réecriture d'une chaîne en majuscule sans aucun caractères spéciaux ( adresse e-mail, badge, code produit,... )
    ''' </summary>
    ''' <param name="Chaine">Chaîne à réecrire</param>
    ''' <returns>Chaîne formatée</returns>
    ''' <remarks></remarks>
    Public Shared Function NoSpecialChar(ByVal Chaine As String, Optional ByVal AccepterChiffre As Boolean = False) As String
        Dim bouclecnt As Integer = 0
        Dim Caractere As String = String.Empty
        Dim exp As String = String.Empty
        Dim CodeAscii As Integer
        For bouclecnt = 0 To Len(Chaine) - 1
            Caractere = Chaine.Substring(bouclecnt, 1)
            'Remplacement des caratctere accentué avec leur équivalent sans accent
            CodeAscii = Asc(Caractere)
            'Gestion des caractères spéciaux avant conversion
            If CodeAscii > 127 Then
                Caractere = SansAccent(Caractere)
                'Gestion des autres caractères spéciaux

            ElseIf (AccepterChiffre = False OrElse (AccepterChiffre = True AndAlso (CodeAscii < 48 OrElse CodeAscii > 57))) AndAlso (CodeAscii < 65 Or (CodeAscii > 90 And CodeAscii < 97)) Then
                Caractere = ""
            End If
            'Ajoute le caractère à l'export
            exp &= Caractere
        Next
        'Retour de la chaîne mise en majuscule et traitée
        Return exp.ToUpper
    End Function


    ''' <summary>
    ''' Clone une valuelist
    ''' </summary>
    ''' <param name="List">List à cloner</param>
    ''' <returns>Clone de la liste</returns>
    ''' <remarks></remarks>
    Public Shared Function Clone(ByVal List As Infragistics.Win.ValueList) As Infragistics.Win.ValueList
        Dim vli As ValueListItem
        Dim vl As New Infragistics.Win.ValueList
        For Each vli In List.ValueListItems
            Dim vlClone As New ValueListItem
            vlClone.DataValue = vli.DataValue
            vlClone.DisplayText = vli.DisplayText

            vl.ValueListItems.Add(vlClone)
        Next

        Return vl
    End Function

    ''' <summary>
    ''' Formate (compabilité SEPA) une chaine à la norme FBF 88-327
    ''' </summary>
    ''' <param name="Chaine">chaine à formater</param>
    ''' <returns>Chaine convertie selon la norme</returns>
    ''' <remarks></remarks>
    Public Shared Function Format_FBF_88_327(ByVal Chaine As String) As String
        Dim tblCaraValid = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ*-./)( "
        Dim bouclecnt As Integer = 0
        Dim Caractere As String = String.Empty
        Dim exp As String = String.Empty

        Chaine = Chaine.ToUpper

        For bouclecnt = 0 To Len(Chaine) - 1
            Caractere = Chaine.Substring(bouclecnt, 1)
            'Remplacement des caratctere accentué avec leur équivalent sans accent
            If Asc(Caractere) > 127 Then
                Caractere = SansAccent(Caractere)
            End If
            If Not tblCaraValid.Contains(Caractere) Then
                Caractere = " "
            End If
            exp &= Caractere
        Next
        'Retour de la chaîne mise en majuscule et traitée
        Return exp

    End Function

    ''' <summary>
    ''' Formate (compabilité SEPA) une chaine à la norme ROLMRE
    ''' </summary>
    ''' <param name="Chaine">chaine à formater</param>
    ''' <returns>Chaine convertie selon la norme</returns>
    ''' <remarks></remarks>
    Public Shared Function Format_ROLMRE(ByVal Chaine As String) As String
        Dim tblCaraValid = "0123456789abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ()'-,/. &"
        Dim bouclecnt As Integer = 0
        Dim Caractere As String = String.Empty
        Dim exp As String = String.Empty

        For bouclecnt = 0 To Len(Chaine) - 1
            Caractere = Chaine.Substring(bouclecnt, 1)
            'Remplacement des caratctere accentué avec leur équivalent sans accent
            If Asc(Caractere) > 127 Then
                Caractere = SansAccent(Caractere)
            End If
            If Not tblCaraValid.Contains(Caractere) Then
                Caractere = " "
            End If
            exp &= Caractere
        Next
        'Retour de la chaîne traitée
        Return exp

    End Function

    ''' <summary>
    ''' Conserve que les caractères alphanumériques + « /-?:().,'+ »
    ''' </summary>
    ''' <param name="Chaine">Chaîne à analyser</param>
    ''' <returns>Chaîne après traitement</returns>
    ''' <remarks></remarks>
    Public Shared Function Format_SEPA(ByVal Chaine As String) As String
        Dim tblCaraValid = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz/-?:().,'+ "
        Dim bouclecnt As Integer = 0
        Dim Caractere As String = String.Empty
        Dim exp As String = String.Empty

        For bouclecnt = 0 To Len(Chaine) - 1
            Caractere = Chaine.Substring(bouclecnt, 1)
            'Remplacement des caratctere accentué avec leur équivalent sans accent
            If Asc(Caractere) > 127 Then
                Caractere = SansAccent(Caractere)
            End If

            If tblCaraValid.Contains(Caractere) Then
                'Ajoute le caractère à l'export
                exp &= Caractere
            End If
        Next
        'Retour de la chaîne traitée
        Return exp
    End Function

    Private Shared Function IntegerToText(ByVal Entier As Long) As String

        Dim ValeurClasse As Integer
        Dim IndiceClasse As Integer
        Dim Expression As String

        Expression = ""

        If Entier = 0 Then
            Expression = "zéro "
            Return Expression
        End If

        Do While Entier > 0
            ValeurClasse = Entier - Int(Entier / 1000) * 1000
            Expression = ToText(ValeurClasse, IndiceClasse) & Expression
            IndiceClasse = IndiceClasse + 1
            Entier = Int(Entier / 1000)
        Loop

        IntegerToText = Expression
    End Function

    Private Shared Function ToText(ByVal ValeurClasse As Integer, ByVal IndiceClasse As Integer) As String

        Dim LibelleClasse As String
        Dim ValeurCent As Integer
        Dim DizaineCent As Integer
        Dim ValeurDizaine As Integer
        Dim ValeurUnite As Integer
        Dim ReliquatDizaine As Integer
        Dim TextUnite As String
        Dim TextDizaine As String
        Dim TextCent As String = ""
        Dim TabUnite() As String = {"", "mille", "million", "milliard", "billion"}
        Dim TabDizaine() As String = {"", "", "vingt", "trente", "quarante", "cinquante", "soixante", "soixante", "quatre-vingt", "quatre-vingt"}
        Dim TabCent() As String = {"", "un", "deux", "trois", "quatre", "cinq", "six", "sept", "huit", "neuf", "dix", "onze", "douze", "treize", "quatorze", "quinze", "seize", "dix-sept", "dix-huit", "dix-neuf"}

        LibelleClasse = ""

        If ValeurClasse = 0 Then Return LibelleClasse

        If ValeurClasse = 1 And IndiceClasse = 1 Then
            LibelleClasse = TabUnite(1) & " "
            Return LibelleClasse
        End If

        ' Calculate values to text
        ValeurCent = ValeurClasse \ 100
        ReliquatDizaine = ValeurClasse Mod 100
        DizaineCent = ReliquatDizaine \ 10
        ValeurUnite = ReliquatDizaine Mod 10

        ' the two leading
        If ValeurCent = 1 Then
            TextCent = "cent"

        ElseIf ValeurCent > 0 Then
            TextCent = TabCent(ValeurCent) & " cent"

            If ReliquatDizaine = 0 Then TextCent = TextCent & "s"

        End If

        If TextCent <> "" Then TextCent = TextCent & " "

        ' the two central 
        TextDizaine = TabDizaine(DizaineCent)

        If ValeurUnite = 1 And DizaineCent > 1 And DizaineCent < 8 Then TextDizaine = TextDizaine & " et"

        If DizaineCent = 1 Or DizaineCent = 7 Or DizaineCent = 9 Then
            ValeurUnite = ValeurUnite + 10
            DizaineCent = 0
        End If

        TextDizaine = TextDizaine

        If ReliquatDizaine = 80 Then TextDizaine = TextDizaine & "s"

        If ReliquatDizaine > 19 And ValeurUnite > 0 Then
            If (ValeurUnite > 1 Or DizaineCent = 8) And ReliquatDizaine <> 71 Then
                TextDizaine = TextDizaine & "-"
            Else
                TextDizaine = TextDizaine & " "
            End If

        ElseIf DizaineCent > 0 Then
            TextDizaine = TextDizaine & " "

        End If

        ' the two trailing
        TextUnite = TabCent(ValeurUnite)

        If TextUnite <> "" Then TextUnite = TextUnite & " "

        '
        LibelleClasse = TabUnite(IndiceClasse)

        If IndiceClasse > 1 And ValeurClasse > 1 Then LibelleClasse = LibelleClasse & "s"

        If LibelleClasse <> "" Then LibelleClasse = LibelleClasse & " "

        ' concatenate
        LibelleClasse = TextCent & TextDizaine & TextUnite & LibelleClasse

        Return LibelleClasse
    End Function

End Class
