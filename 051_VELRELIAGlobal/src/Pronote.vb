' Imports and exports encrypted XML containers exchanged with a partner system, and keeps the
' matching configuration rows in PRO_Config. On import, DecrypteAccessToken validates the received
' container and RSA-unwraps a 48-byte buffer holding an AES key, IV and MD5 check. It then
' AES-decrypts the content, checks its SHA-256 and inflates it if flagged; ImportAccessToken
' re-encrypts the result and stores it with the container's date. On export, MakeFileXmlCrypted
' asks GetXmlChiffree to build identity-matching XML from the DataTable given to the constructor,
' and GetDataChiffree compresses, hashes and encrypts it before it is wrapped and saved.
' DecrypteAccessToken must run before DateAccessToken or ImportAccessToken reads the date it sets.
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Xml
Imports System.Security.Cryptography
Imports VELRELIA.IO
Imports VELRELIA.Validation
Imports conn = VELRELIA.Conversion.Convert

Public Class Pronote

#Region "Constantes"
    Private ReadOnly BASE_PATH As String = "C:\VELRELIA\Ressources\key\"
    ''' <summary>
    ''' Selects which wrapped key to read from a received container (GetWrappedData) and is written
    ''' as the Partenaire value in both documents built for export.
    ''' </summary>
    Private ReadOnly PARTNER_NAME As String = "LORBEVO"
    'possible de chercher la clé publique directement depuis le lien suivant 
    ' https://conteneurpourimportchiffre.beta.gouv.fr/downloads/ClePubIndexEducation.pub
    Private ReadOnly INDEX_PUBLIC_KEY_FILE_NAME As String = "ClePubIndexEducation.pub"
    'à obtenir auprès du support Index si besoin
    Private ReadOnly INDEX_PRIVATE_KEY_FILE_NAME As String = "ClePriveeLORBEVO.ppk"
    'nom du fichier XML reçu de Pronote 
    Private ReadOnly INDEX_ACCESS_TOKEN As String = "AccessToken_LORBEVO.xml"
    'fichier XML d'export d'identifiants à réceptionner sur Incorpore 
    Private ReadOnly CONTAINER_FULL_PATH_FILE_NAME As String = BASE_PATH + "RapprochementIdentites_" + PARTNER_NAME + ".xml"
    ''' <summary>
    ''' Like CONTAINER_FULL_PATH_FILE_NAME, this is built from BASE_PATH. The key files themselves
    ''' are read from embedded resources by GetRessourceFile, not from this folder.
    ''' </summary>
    Private ReadOnly CONTAINER_XSD_FULL_PATH_FILE_NAME As String = BASE_PATH + "ConteneurImportChiffre.xsd"

    ''' <summary>
    ''' Written as the default xmlns attribute on the outgoing ImportChiffre root.
    ''' </summary>
    Private ReadOnly CONTAINER_XML_IMPORT_NAMESPACE As String = "http://www.index-education.com/containeurimportchiffreV1"
    ''' <summary>
    ''' Bound to the prefix cic when reading a received container. XPath 1.0 cannot match elements
    ''' in a default namespace without a prefix, so every query below uses cic:.
    ''' </summary>
    Private ReadOnly CONTAINER_XML_EXPORT_NAMESPACE As String = "http://www.index-education.com/conteneurexportchiffre"
    Private ReadOnly CONTAINER_XML_DESCRIPTION_ELEMENT_CONTENT As String = "Export des identifiants"
    ''' <summary>
    ''' Goes into the Version attribute of the ImportChiffre root.
    ''' </summary>
    Private ReadOnly CONTAINER_XML_VERSION_ELEMENT_CONTENT As String = "1.1"
    ''' <summary>
    ''' One size serves for the AES-128 key, the IV and an MD5 digest. The RSA-wrapped buffer is 3 ×
    ''' 16 = 48 bytes: key at 0–15, IV at 16–31 and MD5 of the first 32 bytes at 32–47.
    ''' </summary>
    Private ReadOnly BYTE_SIZE As Integer = 16
    ''' <summary>
    ''' Key size in bits passed to EncryptAsymRSA when wrapping the AES parameters for export.
    ''' </summary>
    Private ReadOnly RSA_KEY_SIZE As Integer = 2048
#End Region
#Region "Variables"
    ''' <summary>
    ''' Source rows for export, filtered in GetXmlChiffree by Etab_Id, Hote_Elecom and
    ''' Division_Divcod. It is only set by the constructor that takes a table.
    ''' </summary>
    Dim dt As DataTable
    ''' <summary>
    ''' Filled from the container's DATEHEURE by DecrypteAccessToken, then written to
    ''' Config_DateAccessToken by ImportAccessToken.
    ''' </summary>
    Private _dateAccessToken As Date
#End Region
#Region "Proprietés"
    Property DateAccessToken As Date
        Get
            Return _dateAccessToken
        End Get
        Set(value As Date)
            _dateAccessToken = value
        End Set
    End Property
#End Region
#Region "Constructeur"
    ''' <summary>
    ''' Used for export: GetXmlChiffree reads the rows of this table.
    ''' </summary>
    Sub New(dTable As DataTable)
        dt = dTable
        ' With case-insensitive comparison, the Like 'perso%' filters in GetXmlChiffree also match
        ' values such as 'PERSO1'.
        dt.CaseSensitive = False
    End Sub

    ''' <summary>
    ''' Leaves dt as Nothing, so an instance built this way only suits the import methods;
    ''' MakeFileXmlCrypted needs the other constructor.
    ''' </summary>
    Sub New()

    End Sub
#End Region
#Region "Methodes"

    Public Enum TypeTransfert
        Tous
        AffectationJours
        Previsionnel
        RemonteePresence
    End Enum

    ''' <summary>
    ''' Clears the stored token and its date and turns synchronisation off for one configuration
    ''' row. It returns whatever ExecuteUpdate reports.
    ''' </summary>
    Public Shared Function DeleteAccessToken(ConfigId As Integer) As Boolean
        Dim sql As String = "UPDATE PRO_Config SET Config_AccessToken = '', Config_DateAccessToken = null, Config_ActiveSynchro = false" &
                            " WHERE Config_Id = " & ConfigId
        Return BDD.ExecuteUpdate(sql)
    End Function

    ''' <summary>
    ''' Returns the last synchronisation date stored for the given sub-act of an establishment. A
    ''' failed query, no row, a DBNull column or any sActe outside the three handled cases all end
    ''' with Nothing, which for a Date is Date.MinValue. Callers must test for that rather than for
    ''' null.
    ''' </summary>
    Public Shared Function GetDateSynchroOk(etabId As Integer, sActe as SousActe) As Date
        Dim sql As String
        Dim dsDateAffectationJour As New DataSet
        sql = "SELECT Config_DateAffectationJours, Config_DatePrevisionnel, Config_DateRemonteePresences"
        sql &= " FROM PRO_Config"
        sql &= " WHERE Etab_Id = " & etabId
        If Not BDD.ExecuteSelect(sql, "pronote", dsDateAffectationJour) Then
            Return Nothing
        End If
        ' Only the first row is read if several configurations share the same Etab_Id.
        If dsDateAffectationJour.Tables(0).Rows.Count > 0 Then
            Select Case sActe 
                Case SousActe.PronoteAffectationJours 
                    If IsDBNull(dsDateAffectationJour.Tables(0).Rows(0)("Config_DateAffectationJours")) Then
                        Return Nothing
                    Else
                        Return CType(dsDateAffectationJour.Tables(0).Rows(0)("Config_DateAffectationJours"),Date)
                    End If
                Case SousActe.PronotePrevisionnel 
                    If IsDBNull(dsDateAffectationJour.Tables(0).Rows(0)("Config_DatePrevisionnel")) Then
                        Return Nothing
                    Else
                        Return CType(dsDateAffectationJour.Tables(0).Rows(0)("Config_DatePrevisionnel"),Date)
                    End If
                Case SousActe.PronoteRemonteePresence 
                    If IsDBNull(dsDateAffectationJour.Tables(0).Rows(0)("Config_DateRemonteePresences")) Then
                        Return Nothing
                    Else
                        Return CType(dsDateAffectationJour.Tables(0).Rows(0)("Config_DateRemonteePresences"),Date)
                    End If
            End Select
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns the decrypted token text and, as a side effect, sets _dateAccessToken. Any failed
    ''' check (schema, MD5, SHA-256) throws ApplicationException, and nothing is returned or stored.
    ''' </summary>
    Public Function DecrypteAccessToken(fileName As String) As String
        'préparation du DOM XML à partir de ce qui a été importer
        Dim dom As New XmlDocument
        ' With no resolver, loading does not fetch external DTDs or entities referenced by the
        ' received file.
        dom.XmlResolver = Nothing
        dom.Load(fileName)
        'validation quand même du fichier XML reçu par rapport au schéma XSD d'Incorpore
        Dim mssg As String = ""
        ' The schema check runs before any decryption, so a malformed container is rejected with
        ' the validator's message.
        If Not Validate.IsValidXmlSelonSchemaIncorpore(dom.OuterXml, mssg, "ConteneurExportChiffre") Then
            Throw New ApplicationException(mssg)
        End If
        'à partir du DOM XML préparer un XPathNagivator et son XmlNameSpaceManager 'associé' pour récupérer notre clé chiffrée
        Dim xpn As XPath.XPathNavigator = dom.CreateNavigator()
        Dim xmlNameSpaceMgr As New XmlNamespaceManager(xpn.NameTable)
        ' Every XPath below uses this manager through SetContext; without the binding the cic:
        ' prefixes cannot be resolved.
        xmlNameSpaceMgr.AddNamespace("cic", CONTAINER_XML_EXPORT_NAMESPACE)
        ' Reads the Base64 text of the PARTENAIRE element whose NOM attribute equals PARTNER_NAME;
        ' keys meant for other partners are ignored.
        Dim wrappedAESParameters64 As String = GetWrappedData(xpn, xmlNameSpaceMgr, PARTNER_NAME)
        Dim wrappedAESParametersBuffer As Byte() = Convert.FromBase64String(wrappedAESParameters64)
        Dim rsaPrivateKey As String = GetRessourceFile(INDEX_PRIVATE_KEY_FILE_NAME)
        ' The private key comes from an embedded resource. The unwrapped buffer must hold at least
        ' 48 bytes for CheckAESParameters and the copies below.
        Dim aESParametersBuffer As Byte() = conn.CrypteDecrypte.DecryptAsymRSA(wrappedAESParametersBuffer, rsaPrivateKey)
        'vérifier la validité des paramètres AES par un test de hash MD5
        CheckAESParameters(aESParametersBuffer)
        'extraire du buffer désencapsulé les datas secrètes AES (clé et initialisation)
        Dim aesSecretKey As Byte() = New Byte(BYTE_SIZE - 1) {}
        ' Bytes 0–15 of the unwrapped buffer become the AES key.
        Array.Copy(aESParametersBuffer, aesSecretKey, aesSecretKey.Length)
        Dim aesIv As Byte() = New Byte(BYTE_SIZE - 1) {}
        ' Bytes 16–31 become the IV; for example buffer[16] lands in aesIv[0] and buffer[31] in
        ' aesIv[15].
        Array.Copy(aESParametersBuffer, BYTE_SIZE, aesIv, 0, aesIv.Length)
        'récupérer les données encryptées de la XPath
        Dim encryptedPayload As Byte() = Convert.FromBase64String(GetPayload(xpn, xmlNameSpaceMgr))
        'récupérer les data chiffrées avec AES
        Dim decryptedPayload As Byte() = DecryptPayload(encryptedPayload, aesSecretKey, aesIv)
        ' The reference hash in VERIFICATION is computed over the data as decrypted but before
        ' inflation, so the check runs before decompression.
        Dim referenceSHA256HashInBase64 As String = GetSHA256Checking(xpn, xmlNameSpaceMgr)
        CheckDecryptedPayload(decryptedPayload, referenceSHA256HashInBase64)
        ' The CompresseAvantChiffrement attribute text goes through Convert.ToBoolean, which
        ' accepts "true" or "false" in any letter case.
        Dim isDeflate As Boolean = GetCompressAttribute(xpn, xmlNameSpaceMgr)
        Dim dateHeure As String = GetDateHeure(xpn, xmlNameSpaceMgr)
        ' Parsed with the current culture and kept for ImportAccessToken and the DateAccessToken
        ' property.
        _dateAccessToken = Date.Parse(dateHeure)
        'ici les données sont prêtes  (décompression/déserialisation
        If isDeflate Then
            ' Zlib inflation is needed only when the sender compressed before encrypting; either
            ' way the bytes are decoded as UTF-8.
            Dim decompressDatas As Byte() = ZIP.DecompressZlib(decryptedPayload)

            Return Encoding.UTF8.GetString(decompressDatas)
        Else
            Return Encoding.UTF8.GetString(decryptedPayload)
        End If
    End Function

    ''' <summary>
    ''' With etabId &gt; 0 the query filters on that establishment. Otherwise it takes the first row
    ''' with a non-null date, with no ORDER BY, so which row wins is up to the database. No row, a
    ''' DBNull value or a failed query gives Nothing, which is Date.MinValue; GetXmlChiffree relies
    ''' on that when it compares with Nothing.
    ''' </summary>
    Public Shared Function GetDateAccessToken(etabId As Integer) As Date
        Dim sql As String
        Dim ds As New DataSet
        sql = "SELECT Config_DateAccessToken FROM PRO_Config "
        If etabId > 0 Then
            sql &= " WHERE Etab_Id = " & etabId
        Else
            sql &= " WHERE Config_DateAccessToken IS NOT NULL"
        End If
        If Not BDD.ExecuteSelect(sql, "pronote", ds) Then
            Return Nothing
        End If
        If ds.Tables(0).Rows.Count > 0 Then
            If IsDBNull(ds.Tables(0).Rows(0)("Config_DateAccessToken")) Then
                Return Nothing
            Else
                Return Date.Parse(ds.Tables(0).Rows(0)("Config_DateAccessToken"))
            End If
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Creates or updates the PRO_Config row of an establishment. When a file name is given, the
    ''' token is decrypted from it and stored together with the date DecrypteAccessToken set.
    ''' Database failures are rethrown with BDD.ErrorMessage.
    ''' </summary>
    Public Sub ImportAccessToken(etabId As Integer, fileName As String, activeSynchro As Boolean, versionPronote As String)
        Dim sql As String
        Dim ds As New DataSet
        Dim accessToken As String = ""
        If Not fileName.Equals("") Then
            accessToken = DecrypteAccessToken(fileName)
        End If
        ' The token is stored in encrypted form, never as the plain text returned by
        ' DecrypteAccessToken.
        accessToken = conn.CrypteDecrypte.crypterPwdPaiementInternet(accessToken)
        sql = "SELECT * FROM PRO_Config WHERE Etab_Id =  " & etabId
        If Not BDD.ExecuteSelect(sql, "pronote", ds) Then
            Throw New Exception(BDD.ErrorMessage)
        End If
        ' An existing row for the establishment is updated; otherwise a new one is inserted.
        If ds.Tables(0).Rows.Count > 0 Then
            sql = "UPDATE PRO_Config"
            sql &= " SET "
            ' Concatenating a Boolean writes its string form, True or False, into the SQL text.
            sql &= " Config_ActiveSynchro = " & activeSynchro & ","
            ' Token and date columns are only touched when the encrypted token is non-empty;
            ' otherwise the update changes just the synchronisation flag and the version.
            If Not accessToken.Equals("") Then
                sql &= " Config_AccessToken = " & conn.ToTxtBDD(accessToken) & ","
                ' The date goes through its string form before ToDateBDD formats it for SQL.
                sql &= " Config_DateAccessToken = " & conn.ToDateBDD(_dateAccessToken.ToString) & ","
            End If
            sql &= " Config_VersionPronote = " & conn.ToTxtBDD(versionPronote)
            sql &= " WHERE Etab_Id = " & etabId
            If Not BDD.ExecuteUpdate(sql) Then
                Throw New Exception(BDD.ErrorMessage)
            End If
        Else
            sql = "INSERT INTO PRO_Config"
            sql &= " (Config_Id, Config_AccessToken, Config_DateAccessToken, Etab_Id, Config_ActiveSynchro, Config_VersionPronote"
            sql &= " ) VALUES ("
            sql &= " NextId('PRO_Config'),"
            If Not accessToken.Equals("") Then
                sql &= conn.ToTxtBDD(accessToken) & ","
                sql &= conn.ToDateBDD(_dateAccessToken.ToString) & ","
            End If
            sql &= etabId & ","
            sql &= activeSynchro & ","
            sql &= conn.ToTxtBDD(versionPronote)
            sql &= ");"
            If Not BDD.ExecuteInsert(sql) Then
                Throw New Exception(BDD.ErrorMessage)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes to the given path the ImportChiffre container holding the encrypted identity data.
    ''' GetXmlChiffree or either schema check throwing means nothing is saved.
    ''' </summary>
    Public Sub MakeFileXmlCrypted(file As String)

        'Création d'un objet newdoc de type XmlDocument
        Dim newdoc = New XmlDocument()

        'Création et écriture de l'entête XML
        Dim xmlDecl As XmlDeclaration
        xmlDecl = newdoc.CreateXmlDeclaration("1.0", "UTF-8", String.Empty)
        newdoc.AppendChild(xmlDecl)

        'Créer un élément racine et l'ajoute à l'objet XmlDocument
        Dim rootNode As XmlElement = newdoc.CreateElement("ImportChiffre")
        ' Namespace declarations are added as ordinary attributes on an element created with no
        ' namespace URI.
        rootNode.Attributes.Append(newdoc.CreateAttribute("xmlns:xsi"))
        rootNode.Attributes("xmlns:xsi").Value = "http://www.w3.org/2001/XMLSchema-instance"
        rootNode.Attributes.Append(newdoc.CreateAttribute("xmlns"))
        rootNode.Attributes("xmlns").Value = CONTAINER_XML_IMPORT_NAMESPACE
        rootNode.Attributes.Append(newdoc.CreateAttribute("Version"))
        rootNode.Attributes("Version").Value = CONTAINER_XML_VERSION_ELEMENT_CONTENT

        'Création noeud Partenaire
        Dim paretenaireNode As XmlElement = newdoc.CreateElement("Partenaire")
        paretenaireNode.InnerText = PARTNER_NAME
        rootNode.AppendChild(paretenaireNode)

        'Création noeud Description
        Dim descriptionNode As XmlElement = newdoc.CreateElement("Description")
        descriptionNode.InnerText = CONTAINER_XML_DESCRIPTION_ELEMENT_CONTENT
        rootNode.AppendChild(descriptionNode)

        'Création des noeuds Cle/DateExport/UAI/Contenu/Verification
        Dim donnezChiffree As DataXml = GetXmlChiffree()
        ' Cle and Contenu come from the same GetDataChiffree call, so the wrapped key and the
        ' ciphertext always belong together.
        Dim cleChiffree As XmlElement = newdoc.CreateElement("Cle")
        Dim contenu As XmlElement = newdoc.CreateElement("Contenu")
        contenu.InnerText = donnezChiffree.Contenu
        cleChiffree.InnerText = donnezChiffree.Cle
        ' Children are appended in the order Partenaire, Description, Cle, Contenu, Verification,
        ' DateExport, UAI. The document is validated afterwards, so moving these calls changes
        ' what the schema check sees.
        rootNode.AppendChild(cleChiffree)
        rootNode.AppendChild(contenu)

        Dim noeudVerification As XmlElement = newdoc.CreateElement("Verification")
        noeudVerification.InnerText = donnezChiffree.Verification
        rootNode.AppendChild(noeudVerification)

        Dim noeudDate As XmlElement = newdoc.CreateElement("DateExport")
        ' The "s" format gives local time as yyyy-MM-ddTHH:mm:ss with no offset.
        noeudDate.InnerText = Date.Now.ToString("s")
        rootNode.AppendChild(noeudDate)

        Dim noeudUAI As XmlElement = newdoc.CreateElement("UAI")
        ' Always takes the establishment number stored under key 1 of ListEtabConfig, whichever
        ' establishments were exported.
        noeudUAI.InnerText = Variables.ListEtabConfig(1).EtabInfos_Num_Etab
        rootNode.AppendChild(noeudUAI)

        newdoc.AppendChild(rootNode)

        Dim err As String = ""
        ' Validated against the import container schema before saving, so an invalid file is never
        ' written.
        If Not Validate.IsValidXmlSelonSchemaIncorpore(newdoc.OuterXml, err, "ContaineurImportChiffreV1") _
        Then Throw New ApplicationException(err)

        'Enregistre l'objet XmlDocument dans un fichier XML
        newdoc.Save(file)

    End Sub


#End Region

#Region "Fonction Privé"

    ''' <summary>
    ''' Reads an embedded text resource named "VELRELIA.Ressources." plus the given name from the
    ''' assembly that defines Ressources.Ressources. If the name is wrong, GetManifestResourceStream
    ''' returns Nothing and the StreamReader constructor throws.
    ''' </summary>
    Private Function GetRessourceFile(ressourceName As String) As String
        Dim stream As Stream = Assembly.GetAssembly(GetType(Ressources.Ressources)).GetManifestResourceStream("VELRELIA.Ressources." & ressourceName)
        Dim RessourceReader As StreamReader = New StreamReader(stream)
        Dim retour As String = RessourceReader.ReadToEnd()
        RessourceReader.Close()
        Return retour
    End Function

    ''' <summary>
    ''' Falls back to "2017" when the query fails or finds no row. The value decides the namespace
    ''' suffix and schema used in GetXmlChiffree.
    ''' </summary>
    Private Function GetVersionPronote(etabId As Integer) As String
        Dim sql As String
        Dim ds As New DataSet
        sql = "SELECT Config_VersionPronote As VersionPronote"
        sql &= " FROM PRO_Config"
        sql &= " WHERE Etab_Id = " & etabId
        If Not BDD.ExecuteSelect(sql, "pronote", ds) OrElse
            ds.Tables(0).Rows.Count = 0 Then
            Return "2017"
        Else
            Return ds.Tables(0).Rows(0)("VersionPronote")
        End If

    End Function
#Region "Partie d'import des dates d'expiration de licence"
    'partie pour extraire les dates d'expiration de licence chez Index
    Private Sub CheckAESParameters(inBuffer As Byte())
        ' Layout checked: bytes 0–31 (key and IV) are hashed with MD5 and compared with bytes
        ' 32–47. The copies run outside the Try, so a buffer shorter than 48 bytes fails with
        ' Array.Copy's own exception rather than the message below.
        Dim ref64HashMD5 As Byte() = New Byte(BYTE_SIZE - 1) {}
        Dim calc64HashMD5 As Byte() = New Byte(BYTE_SIZE * 2 - 1) {}
        Array.Copy(inBuffer, calc64HashMD5, BYTE_SIZE * 2)
        Array.Copy(inBuffer, BYTE_SIZE * 2, ref64HashMD5, 0, BYTE_SIZE)
        Dim calculatedHash As Byte() = MD5.Create().ComputeHash(calc64HashMD5)
        Try

            If ref64HashMD5 Is Nothing OrElse calculatedHash Is Nothing Then
                Throw New Exception()
            End If

            Dim length As Integer = ref64HashMD5.Length
            If calculatedHash.Length <> length Then
                Throw New Exception()
            End If

            ' Compares from the last byte down to the first; any mismatch throws, and the Catch
            ' turns every failure into one ApplicationException with a fixed message.
            While length > 0
                length -= 1
                If ref64HashMD5(length) <> calculatedHash(length) Then
                    Throw New Exception()
                End If
            End While
        Catch
            Throw New ApplicationException("Le hash MD5 calculé sur les paramètres AES ne correspond pas à la valeur de référence")
        End Try

    End Sub

    ''' <summary>
    ''' Hashes the AES-decrypted bytes with SHA-256, encodes the hash in Base64 and compares it with
    ''' the reference using an exact, case-sensitive ordinal comparison.
    ''' </summary>
    Private Sub CheckDecryptedPayload(inBuffer As Byte(), referenceSHA256HashInBase64 As String)
        Dim HashInBase64 As String = Convert.ToBase64String(SHA256.Create().ComputeHash(inBuffer))

        If Not referenceSHA256HashInBase64.Equals(HashInBase64, StringComparison.Ordinal) Then
            Throw New ApplicationException("Le hash SHA256 calculé sur les données compressées du flux à échanger ne correspond pas à la valeur de référence")
        End If
    End Sub

    ''' <summary>
    ''' Concatenates the values of every node the expression selects. No match gives String.Empty,
    ''' and text split into several nodes (for example around CDATA) is joined back together.
    ''' </summary>
    Private Function GetData(xPathNav As XPath.XPathNavigator,
                xpathExpression As XPath.XPathExpression) As String

        Dim nodes As XPath.XPathNodeIterator = xPathNav.[Select](xpathExpression)
        Dim data As String = String.Empty

        For Each node As XPath.XPathNavigator In nodes
            data += node.Value
        Next

        Return data
    End Function

    Private Function GetCompressAttribute(xPathNav As XPath.XPathNavigator,
                                          xmlNamespaceResolver As XmlNamespaceManager) As Boolean
        Dim xpathExpression As XPath.XPathExpression
        ' Reads the attribute on CONTENU that tells whether the payload was compressed before
        ' encryption.
        xpathExpression = xPathNav.Compile("/cic:EXPORT_INDEX_EDUCATION/cic:CONTENU/@CompresseAvantChiffrement")
        xpathExpression.SetContext(xmlNamespaceResolver)
        Return Convert.ToBoolean(GetData(xPathNav, xpathExpression))
    End Function

    Private Function GetDateHeure(xPathNav As XPath.XPathNavigator,
                                  xmlNamespaceResolver As XmlNamespaceManager) As String
        Dim xpathExpression As XPath.XPathExpression
        xpathExpression = xPathNav.Compile("/cic:EXPORT_INDEX_EDUCATION/cic:DATEHEURE/text()")
        xpathExpression.SetContext(xmlNamespaceResolver)
        Return GetData(xPathNav, xpathExpression)
    End Function

    ''' <summary>
    ''' The partner name is placed between single quotes inside the XPath predicate, so the NOM
    ''' attribute must match it exactly.
    ''' </summary>
    Private Function GetWrappedData(xPathNav As XPath.XPathNavigator,
                                xmlNamespaceResolver As XmlNamespaceManager,
                                PartnerName As String) As String

        'recupération de la clé RSA depuis contenu XML

        Dim expression As String = "/cic:EXPORT_INDEX_EDUCATION/cic:CLES/cic:PARTENAIRE[@NOM='" & PartnerName & "']/text()"
        Dim xpathExpression As XPath.XPathExpression = xPathNav.Compile(expression)
        xpathExpression.SetContext(xmlNamespaceResolver)
        Return GetData(xPathNav, xpathExpression)
    End Function

    Private Function GetPayload(xPathNav As XPath.XPathNavigator,
                                xmlNamespaceResolver As XmlNamespaceManager) As String
        Dim xpathExpression As XPath.XPathExpression
        xpathExpression = xPathNav.Compile("/cic:EXPORT_INDEX_EDUCATION/cic:CONTENU/text()")
        xpathExpression.SetContext(xmlNamespaceResolver)
        Return GetData(xPathNav, xpathExpression)
    End Function

    Private Function GetSHA256Checking(xPathNav As XPath.XPathNavigator,
                                       xmlNamespaceResolver As XmlNamespaceManager) As String

        Dim xpathExpression As XPath.XPathExpression
        xpathExpression = xPathNav.Compile("/cic:EXPORT_INDEX_EDUCATION/cic:VERIFICATION/text()")
        xpathExpression.SetContext(xmlNamespaceResolver)
        Return GetData(xPathNav, xpathExpression)
    End Function

    ''' <summary>
    ''' RijndaelManaged keeps its defaults of a 128-bit block and PKCS7 padding, and the key length
    ''' follows aesSecretKey: 16 bytes gives AES-128. For example, 48 bytes of ciphertext decrypt to
    ''' between 32 and 47 bytes once padding is removed.
    ''' </summary>
    Private Function DecryptPayload(encryptedPayload As Byte(),
                                    aesSecretKey As Byte(),
                                    aesIv As Byte()) As Byte()

        Dim rijn As New System.Security.Cryptography.RijndaelManaged()
        Dim result As New MemoryStream()

        rijn.Mode = System.Security.Cryptography.CipherMode.CBC
        Dim aesDecryptor As ICryptoTransform = rijn.CreateDecryptor(aesSecretKey, aesIv)
        Dim decrypt As New CryptoStream(result, aesDecryptor, CryptoStreamMode.Write)

        decrypt.Write(encryptedPayload, 0, encryptedPayload.Length)
        ' FlushFinalBlock processes the last block and strips the padding; without it the tail of
        ' the plaintext would be missing from result.
        decrypt.FlushFinalBlock()

        Return result.ToArray()
    End Function
#End Region

    ''' <summary>
    ''' Builds the identity-matching XML from dt and returns it encrypted. The version stored for
    ''' Etab_Id 1 chooses the root namespace (suffix V1 for "2017", V2.0 otherwise), the layout of
    ''' the establishment elements and the schema used for validation.
    ''' </summary>
    Private Function GetXmlChiffree() As DataXml
        Dim newDoc = New XmlDocument()
        ' Numbers guardians from 1 across all pupils. The same number is written on the pupil's
        ' Responsable reference and on the entry under Responsables, which is how the two are
        ' linked.
        Dim indexHote As Integer = 1
        Dim xmlDecl As XmlDeclaration
        Dim version As String = GetVersionPronote(1)

        xmlDecl = newDoc.CreateXmlDeclaration("1.0", "UTF-8", String.Empty)
        newDoc.AppendChild(xmlDecl)

        'Créer un élément racine et l'ajoute à l'objet XmlDocument
        Dim rootNode As XmlElement = newDoc.CreateElement("PARTENAIRE_INDEX")
        rootNode.Attributes.Append(newDoc.CreateAttribute("xmlns:xsi"))
        rootNode.Attributes("xmlns:xsi").Value = "http://www.w3.org/2001/XMLSchema-instance"
        rootNode.Attributes.Append(newDoc.CreateAttribute("xmlns"))
        rootNode.Attributes("xmlns").Value = "http://www.index-education.com/rapprochementsso" & IIf(version = "2017", "V1", "V2.0")
        rootNode.Attributes.Append(newDoc.CreateAttribute("Date"))
        rootNode.Attributes("Date").Value = Date.Now.ToString("s")
        rootNode.Attributes.Append(newDoc.CreateAttribute("Partenaire"))
        rootNode.Attributes("Partenaire").Value = PARTNER_NAME

        'Création du noeud ETABLISSEMENT
        Dim listEtab As New List(Of String)
        ' An establishment is included only when dt has rows for it, its number is non-blank and
        ' not already used, and a token date is stored for it. The last test costs one database
        ' query per establishment.
        If dt.Rows.Count > 0 Then
            Dim newEtablissements As XmlElement = newDoc.CreateElement("Etablissements")
            Dim newEtablissementsGeres As XmlElement = newDoc.CreateElement("EtablissementsGeres")
            Dim nomenclatures As XmlElement = newDoc.CreateElement("Nomenclatures")
            ' The Nomenclatures element is appended first and left empty, so it comes before the
            ' establishment groups in version 2 output.
            If version <> "2017" Then rootNode.AppendChild(nomenclatures)

            For Each EtabId As Long In Variables.ListEtabConfig.Keys
                Dim rowsTmp() As DataRow = dt.Select("Etab_Id = " & EtabId)
                Dim numEtab As String = Variables.ListEtabConfig(EtabId).EtabInfos_Num_Etab.Trim
                If rowsTmp.Length > 0 AndAlso
                   numEtab <> "" AndAlso
                   listEtab.Contains(numEtab) = False AndAlso
                   GetDateAccessToken(EtabId) <> Nothing Then
                    Dim newEtablissement As XmlElement = newDoc.CreateElement("Etablissement")
                    newEtablissement.Attributes.Append(newDoc.CreateAttribute("Numero"))
                    newEtablissement.Attributes("Numero").Value = numEtab
                    newEtablissement.Attributes.Append(newDoc.CreateAttribute("Nom"))
                    newEtablissement.Attributes("Nom").Value = Variables.ListEtabConfig(EtabId).Etab_Nom
                    ' In "2017" output only the first qualifying establishment is written,
                    ' directly under the root, and the loop stops there.
                    If version = "2017" Then
                        rootNode.AppendChild(newEtablissement)
                        listEtab.Add(numEtab)
                        Exit For
                    Else
                        ' In version 2 output each establishment carries its Etab_Id as Ident and
                        ' is listed twice: with its details under Etablissements and by Ident
                        ' alone under EtablissementsGeres.
                        newEtablissement.Attributes.Append(newDoc.CreateAttribute("Ident"))
                        newEtablissement.Attributes("Ident").Value = EtabId
                        newEtablissements.AppendChild(newEtablissement)

                        Dim newEtablissementGere As XmlElement = newDoc.CreateElement("Etablissement")
                        newEtablissementGere.Attributes.Append(newDoc.CreateAttribute("Ident"))
                        newEtablissementGere.Attributes("Ident").Value = EtabId
                        newEtablissementsGeres.AppendChild(newEtablissementGere)
                        listEtab.Add(numEtab)
                    End If
                End If
            Next

            If version <> "2017" Then
                rootNode.AppendChild(newEtablissements)
                rootNode.AppendChild(newEtablissementsGeres)
            End If

        End If

        ' Stops with an error when dt is empty or no establishment met the conditions above, so no
        ' empty document is ever encrypted.
        If dt.Rows.Count = 0 OrElse listEtab.Count = 0 Then Throw New ApplicationException("Aucune données à rapprocher.")
        ' Rows with Hote_Elecom = 1 whose division code starts with "perso" become Personnels.
        Dim rowHotes() As DataRow = dt.Select("Hote_Elecom = " & 1 & " AND Division_Divcod Like 'perso%'")
        'création du noeud Personnels
        If rowHotes.Length > 0 Then
            Dim newHotes As XmlElement = newDoc.CreateElement("Personnels")
            For Each rowHote As DataRow In rowHotes
                Dim newHote As XmlElement = newDoc.CreateElement("Personnel")
                newHote.Attributes.Append(newDoc.CreateAttribute("Ident"))
                newHote.Attributes("Ident").Value = rowHote("HoteExport_Id")
                newHote.Attributes.Append(newDoc.CreateAttribute("Nom"))
                newHote.Attributes("Nom").Value = rowHote("Hote_Elenom")
                newHote.Attributes.Append(newDoc.CreateAttribute("Prenom"))
                newHote.Attributes("Prenom").Value = rowHote("Hote_Elepre")
                newHote.Attributes.Append(newDoc.CreateAttribute("ID_Partenaire"))
                ' ID_Partenaire joins establishment id, code and export id with hyphens; for
                ' example 12, "ABC" and 345 give "12-ABC-345".
                newHote.Attributes("ID_Partenaire").Value = rowHote("Etab_Id") & "-" & rowHote("EtabInfos_Code_2p5") & "-" & rowHote("HoteExport_Id")
                newHote.Attributes.Append(newDoc.CreateAttribute("Adresse1"))
                newHote.Attributes("Adresse1").Value = conn.SiDbNull(rowHote("HoteInfos_EreAdr1"), conn.RetourDbNull.ChaineVide)
                newHote.Attributes.Append(newDoc.CreateAttribute("Adresse2"))
                newHote.Attributes("Adresse2").Value = conn.SiDbNull(rowHote("HoteInfos_EreAdr2"), conn.RetourDbNull.ChaineVide)
                newHote.Attributes.Append(newDoc.CreateAttribute("CodePostal"))
                ' ToString turns a DBNull postcode into an empty string before trimming, so
                ' SiDbNull receives a string here.
                newHote.Attributes("CodePostal").Value = conn.SiDbNull(rowHote("HoteInfos_EreCld").ToString.Trim, conn.RetourDbNull.ChaineVide)
                newHote.Attributes.Append(newDoc.CreateAttribute("Ville"))
                newHote.Attributes("Ville").Value = conn.SiDbNull(rowHote("HoteInfos_ErelCom"), conn.RetourDbNull.ChaineVide)
                newHotes.AppendChild(newHote)
            Next
            rootNode.AppendChild(newHotes)
        End If
        'création du noeud Professeurs
        Dim rowProfs() As DataRow = dt.Select("Hote_Elecom = " & 1 & " AND (Division_Divcod not Like 'perso%' OR Division_Divcod Is Null)")
        If rowProfs.Length > 0 Then
            Dim newProfs As XmlElement = newDoc.CreateElement("Professeurs")
            For Each rowProf As DataRow In rowProfs
                Dim newProf As XmlElement = newDoc.CreateElement("Professeur")
                newProf.Attributes.Append(newDoc.CreateAttribute("Ident"))
                newProf.Attributes("Ident").Value = rowProf("HoteExport_Id")
                newProf.Attributes.Append(newDoc.CreateAttribute("Nom"))
                newProf.Attributes("Nom").Value = rowProf("Hote_Elenom")
                newProf.Attributes.Append(newDoc.CreateAttribute("Prenom"))
                newProf.Attributes("Prenom").Value = rowProf("Hote_Elepre")
                newProf.Attributes.Append(newDoc.CreateAttribute("ID_Partenaire"))
                newProf.Attributes("ID_Partenaire").Value = rowProf("Etab_Id") & "-" & rowProf("EtabInfos_Code_2p5") & "-" & rowProf("HoteExport_Id")
                newProf.Attributes.Append(newDoc.CreateAttribute("Adresse1"))
                newProf.Attributes("Adresse1").Value = conn.SiDbNull(rowProf("HoteInfos_EreAdr1"), conn.RetourDbNull.ChaineVide)
                newProf.Attributes.Append(newDoc.CreateAttribute("Adresse2"))
                newProf.Attributes("Adresse2").Value = conn.SiDbNull(rowProf("HoteInfos_EreAdr2"), conn.RetourDbNull.ChaineVide)
                newProf.Attributes.Append(newDoc.CreateAttribute("CodePostal"))
                newProf.Attributes("CodePostal").Value = conn.SiDbNull(rowProf("HoteInfos_EreCld").ToString.Trim, conn.RetourDbNull.ChaineVide)
                newProf.Attributes.Append(newDoc.CreateAttribute("Ville"))
                newProf.Attributes("Ville").Value = conn.SiDbNull(rowProf("HoteInfos_ErelCom"), conn.RetourDbNull.ChaineVide)
                newProfs.AppendChild(newProf)
            Next
            rootNode.AppendChild(newProfs)
        End If
        'création du noeud ELEVES
        Dim newEleves As XmlElement = newDoc.CreateElement("Eleves")
        Dim newResponsables As XmlElement = newDoc.CreateElement("Responsables")
        ' Rows with Hote_Elecom = 0 are pupils.
        For Each rowEleve As DataRow In dt.Select("Hote_Elecom = " & 0)
            Dim newEleve As XmlElement = newDoc.CreateElement("Eleve")
            newEleve.Attributes.Append(newDoc.CreateAttribute("Ident"))
            newEleve.Attributes("Ident").Value = rowEleve("HoteExport_Id")
            newEleve.Attributes.Append(newDoc.CreateAttribute("Nom"))
            newEleve.Attributes("Nom").Value = rowEleve("Hote_Elenom")
            newEleve.Attributes.Append(newDoc.CreateAttribute("Prenom"))
            newEleve.Attributes("Prenom").Value = rowEleve("Hote_Elepre")
            newEleve.Attributes.Append(newDoc.CreateAttribute("DateNaissance"))
            ' A pupil without a birth date is dropped entirely, because the element is appended to
            ' Eleves only inside this branch.
            If Not IsDBNull(rowEleve("Hote_Naissance")) Then
                newEleve.Attributes("DateNaissance").Value = CType(rowEleve("Hote_Naissance"), Date).ToString("yyyy-MM-dd")
                newEleve.Attributes.Append(newDoc.CreateAttribute("Sexe"))
                If IsDBNull(rowEleve("Hote_Elesexe")) Then
                    newEleve.Attributes("Sexe").Value = "Masculin"
                Else
                    ' Only "F" maps to Feminin; any other value, or a DBNull as handled above,
                    ' gives Masculin.
                    newEleve.Attributes("Sexe").Value = IIf(rowEleve("Hote_Elesexe") = "F", "Feminin", "Masculin")
                End If
                newEleve.Attributes.Append(newDoc.CreateAttribute("ID_Partenaire"))
                newEleve.Attributes("ID_Partenaire").Value = rowEleve("Etab_Id") & "-" & rowEleve("EtabInfos_Code_2p5") & "-" & rowEleve("HoteExport_Id")
                'si responsable 1
                If Not IsDBNull(rowEleve("HoteInfos_Erenom")) AndAlso rowEleve("HoteInfos_Erenom") <> "" AndAlso
                Not IsDBNull(rowEleve("HoteInfos_Erepre")) AndAlso rowEleve("HoteInfos_Erepre") <> "" Then
                    Dim newEleveResp1 As XmlElement = newDoc.CreateElement("Responsable")
                    newEleveResp1.Attributes.Append(newDoc.CreateAttribute("Ident"))
                    newEleveResp1.Attributes("Ident").Value = indexHote
                    newEleve.AppendChild(newEleveResp1)

                    Dim newResponsable As XmlElement = newDoc.CreateElement("Responsable")
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("Ident"))
                    newResponsable.Attributes("Ident").Value = indexHote
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("ID_Partenaire"))
                    ' Suffixes -RESP1 and -RESP2 keep the two guardians of one pupil distinct in
                    ' ID_Partenaire.
                    newResponsable.Attributes("ID_Partenaire").Value = rowEleve("Etab_Id") & "-" & rowEleve("EtabInfos_Code_2p5") & "-" & rowEleve("HoteExport_Id") & "-RESP1"
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("Nom"))
                    newResponsable.Attributes("Nom").Value = conn.SiDbNull(rowEleve("HoteInfos_Erenom"), conn.RetourDbNull.ChaineVide)
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("Prenom"))
                    newResponsable.Attributes("Prenom").Value = conn.SiDbNull(rowEleve("HoteInfos_Erepre"), conn.RetourDbNull.ChaineVide)
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("Adresse1"))
                    newResponsable.Attributes("Adresse1").Value = conn.SiDbNull(rowEleve("HoteInfos_EreAdr1"), conn.RetourDbNull.ChaineVide)
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("Adresse2"))
                    newResponsable.Attributes("Adresse2").Value = conn.SiDbNull(rowEleve("HoteInfos_EreAdr2"), conn.RetourDbNull.ChaineVide)
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("CodePostal"))
                    newResponsable.Attributes("CodePostal").Value = conn.SiDbNull(rowEleve("HoteInfos_EreCld").ToString.Trim, conn.RetourDbNull.ChaineVide)
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("Ville"))
                    newResponsable.Attributes("Ville").Value = conn.SiDbNull(rowEleve("HoteInfos_ErelCom"), conn.RetourDbNull.ChaineVide)
                    newResponsables.AppendChild(newResponsable)
                    indexHote += 1
                End If 'fin responsable 1

                'si responsable 2
                If Not IsDBNull(rowEleve("HoteInfos_Erenom_Bis")) AndAlso rowEleve("HoteInfos_Erenom_Bis") <> "" AndAlso
                Not IsDBNull(rowEleve("HoteInfos_Erepre_Bis")) AndAlso rowEleve("HoteInfos_Erepre_Bis") <> "" Then
                    Dim newEleveResp2 As XmlElement = newDoc.CreateElement("Responsable")
                    newEleveResp2.Attributes.Append(newDoc.CreateAttribute("Ident"))
                    newEleveResp2.Attributes("Ident").Value = indexHote
                    newEleve.AppendChild(newEleveResp2)

                    Dim newResponsable As XmlElement = newDoc.CreateElement("Responsable")
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("Ident"))
                    newResponsable.Attributes("Ident").Value = indexHote
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("ID_Partenaire"))
                    newResponsable.Attributes("ID_Partenaire").Value = rowEleve("Etab_Id") & "-" & rowEleve("EtabInfos_Code_2p5") & "-" & rowEleve("HoteExport_Id") & "-RESP2"
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("Nom"))
                    newResponsable.Attributes("Nom").Value = conn.SiDbNull(rowEleve("HoteInfos_Erenom_Bis"), conn.RetourDbNull.ChaineVide)
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("Prenom"))
                    newResponsable.Attributes("Prenom").Value = conn.SiDbNull(rowEleve("HoteInfos_Erepre_Bis"), conn.RetourDbNull.ChaineVide)
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("Adresse1"))
                    newResponsable.Attributes("Adresse1").Value = conn.SiDbNull(rowEleve("HoteInfos_EreAdr1_Bis"), conn.RetourDbNull.ChaineVide)
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("Adresse2"))
                    newResponsable.Attributes("Adresse2").Value = conn.SiDbNull(rowEleve("HoteInfos_EreAdr2_Bis"), conn.RetourDbNull.ChaineVide)
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("CodePostal"))
                    newResponsable.Attributes("CodePostal").Value = conn.SiDbNull(rowEleve("HoteInfos_EreCld_Bis").ToString.Trim, conn.RetourDbNull.ChaineVide)
                    newResponsable.Attributes.Append(newDoc.CreateAttribute("Ville"))
                    newResponsable.Attributes("Ville").Value = conn.SiDbNull(rowEleve("HoteInfos_ErelCom_Bis"), conn.RetourDbNull.ChaineVide)
                    newResponsables.AppendChild(newResponsable)
                    indexHote += 1
                End If 'fin responsable 2

                newEleves.AppendChild(newEleve)
            End If 'fin date naissance <> dbnull
        Next 'fin nodes élèves

        ' Empty groups are left out. Responsables is appended before Eleves, after Personnels and
        ' Professeurs.
        If newResponsables.ChildNodes.Count > 0 Then rootNode.AppendChild(newResponsables)
        If newEleves.ChildNodes.Count > 0 Then rootNode.AppendChild(newEleves)
        newDoc.AppendChild(rootNode)
        Dim exportXml As String = newDoc.OuterXml
        Dim err As String = ""
        ' The schema name follows the version: "RapprochementSSO1.0" for "2017",
        ' "RapprochementSSO2.0" otherwise.
        If Not Validate.IsValidXmlSelonSchemaIncorpore(exportXml, err, "RapprochementSSO" & IIf(version = "2017", "1.0", "2.0")) Then
            Throw New ApplicationException(err)
        End If
        Return GetDataChiffree(exportXml)
    End Function

    ''' <summary>
    ''' Zlib-compresses the XML, hashes the compressed bytes with SHA-256 for Verification, and
    ''' AES-encrypts them with a fresh key. The key, IV and check are then wrapped with the public
    ''' RSA key. Hashing the compressed stage mirrors CheckDecryptedPayload, which hashes the
    ''' decrypted data before inflating it.
    ''' </summary>
    Private Function GetDataChiffree(data As String) As DataXml
        Dim compressData As Byte() = ZIP.CompressZlib(data) ' 0) Dsc82
        Dim hashFile As String = Convert.ToBase64String(conn.Hash.ToSHA256(compressData))
        'chiffrement des data avec AES 1)Desc81
        Dim cleIv As KeyIvData = EncryptAES(compressData)

        Dim cle As Byte() = cleIv.Key
        Dim initialiseVector As Byte() = cleIv.Iv
        Dim fileCrypter As String = Convert.ToBase64String(cleIv.DataEncrypte)

        'chiffrement de la clé et vecteur d initialisation avec la clé publique format0 'Desc02
        Dim aesData As Byte() = New Byte(BYTE_SIZE * 3 - 1) {}
        ' Builds the same 48-byte layout that CheckAESParameters reads on import: key at 0–15, IV
        ' at 16–31, MD5 result at 32–47.
        Array.Copy(cle, aesData, BYTE_SIZE)
        Array.Copy(initialiseVector, 0, aesData, BYTE_SIZE, BYTE_SIZE)
        Array.Copy(conn.Hash.ToMD5(aesData, BYTE_SIZE * 2), 0, aesData, BYTE_SIZE * 2, BYTE_SIZE)

        Dim rsaPubicKey As String = GetRessourceFile(INDEX_PUBLIC_KEY_FILE_NAME)
        ' The public key is read from an embedded resource, and the wrapped buffer is
        ' Base64-encoded for the Cle element.
        Dim dataRsaEncrypted As String = Convert.ToBase64String(conn.CrypteDecrypte.EncryptAsymRSA(aesData, rsaPubicKey, RSA_KEY_SIZE))
        Return New DataXml With {.Cle = dataRsaEncrypted, .Verification = hashFile, .Contenu = fileCrypter}
    End Function

    ''' <summary>
    ''' Each call generates a new random 128-bit key and IV and encrypts in CBC mode with the
    ''' default PKCS7 padding. For example, a 100-byte input gives 112 bytes of ciphertext (seven
    ''' 16-byte blocks).
    ''' </summary>
    Private Function EncryptAES(inBuffer As Byte()) As KeyIvData
        Dim Key As Byte() = Nothing
        Dim Iv As Byte() = Nothing
        Dim cleIv As New KeyIvData

        Using RijndaelAlg As New RijndaelManaged
            RijndaelAlg.Mode = CipherMode.CBC
            RijndaelAlg.KeySize = BYTE_SIZE * 8
            RijndaelAlg.GenerateKey()
            RijndaelAlg.GenerateIV()
            Key = RijndaelAlg.Key
            Iv = RijndaelAlg.IV

            ' Guards the 16-byte layout GetDataChiffree copies from; any other length throws
            ' before anything is encrypted.
            If Key.Length <> BYTE_SIZE Then
                Throw New ApplicationException("Taille de clé AES incorrecte !")
            End If
            If Iv.Length <> BYTE_SIZE Then
                Throw New ApplicationException("Taille du vecteur d'initialisation AES incorrecte !")
            End If

            Dim encryptor As ICryptoTransform = RijndaelAlg.CreateEncryptor(Key, Iv)
            Using msEncrypt As New MemoryStream
                Using csEncrypt As New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)
                    csEncrypt.Write(inBuffer, 0, inBuffer.Length)
                    ' The final padded block is written only by FlushFinalBlock. ToArray still
                    ' works after the CryptoStream closes the MemoryStream, because a closed
                    ' MemoryStream keeps its buffer.
                    csEncrypt.FlushFinalBlock()
                End Using
                cleIv.Key = Key
                cleIv.Iv = Iv
                cleIv.DataEncrypte = msEncrypt.ToArray()
                Return cleIv
            End Using
        End Using
    End Function

    Private Function DecryptAES(inBuffer As Byte(), cleIv As KeyIvData) As Byte()
        Dim msData As MemoryStream = New MemoryStream(inBuffer, 0, inBuffer.Length)
        Dim desProvider As DESCryptoServiceProvider = New DESCryptoServiceProvider()
        desProvider.Key = cleIv.Key
        desProvider.IV = cleIv.Iv
        Dim desTransformation As ICryptoTransform = desProvider.CreateDecryptor()
        Dim encryptStream As CryptoStream = New CryptoStream(msData, desTransformation, CryptoStreamMode.Read)
        Dim strReader As StreamReader = New StreamReader(encryptStream)
        Return Encoding.UTF8.GetBytes(strReader.ReadToEnd())
    End Function
#End Region

#Region "Struct"
    ''' <summary>
    ''' Carries the key, IV and ciphertext from EncryptAES to GetDataChiffree.
    ''' </summary>
    Private Structure KeyIvData
        Dim Key As Byte()
        Dim Iv As Byte()
        Dim DataEncrypte As Byte()
    End Structure


    ''' <summary>
    ''' The three Base64 strings MakeFileXmlCrypted puts into the Cle, Contenu and Verification
    ''' elements.
    ''' </summary>
    Private Structure DataXml
        Dim Cle As String
        Dim Contenu As String
        Dim Verification As String
    End Structure
#End Region
End Class
