' Builds the ETABLISSEMENT records for the ESPACE NUMERIQUE service client, for one establishment
' or for all of them, from the global establishment configuration loaded by the SYNCHRO service.
' The constructor makes sure that configuration is loaded before GetDataEtab walks the
' establishments. Each establishment with both a login and a password becomes a record through
' GetEtablissement and GetExploitSelf, and receives the applis and comptes grouped by
' GetComptesApplis. Along the way GetDataEtab sets the service credentials and the web, payment
' and reservation flags exposed by the read-only properties. Caught failures go to ErrorMsg
' instead of being thrown, so callers check it after construction; UpdateSynchro later stamps the
' synchro outcome in INT_EtabEspaceNum for the same selection.
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.DataClass
Imports VELRELIA.IO
Imports VELRELIA.Environnement
Imports VELRELIA.EspaceNum.ServiceClient

Friend Class ConfigEtab

#Region "Declaration des variables"

    ''' <summary>
    ''' Defaults to 1 and is also forced to 1 in all-establishments mode, where GetDataEtab does not
    ''' use it.
    ''' </summary>
    Private _Etab_Id As Integer = 1
    Private _DataEtab As Dictionary(Of Integer, ETABLISSEMENT)
    ''' <summary>
    ''' True when the constructor received -1. It switches GetDataEtab and UpdateSynchro from a
    ''' single establishment to every configured one that has credentials.
    ''' </summary>
    Private _Etab_Tous As Boolean = False
    ''' <summary>
    ''' Credentials of the first establishment that yields a record. GetDataEtab resets them to
    ''' empty, and they stay empty if no establishment qualifies.
    ''' </summary>
    Private _LoginService As String
    Private _PwdService As String
    ''' <summary>
    ''' Message of the last exception caught by the constructor or by GetDataEtab. Failures inside
    ''' GetComptesApplis and UpdateSynchro are only logged and never reach it.
    ''' </summary>
    Private _ErrorMsg As String = ""
    Private _ConfigWebEnabled As Boolean = False
    ''' <summary>
    ''' Payment and reservation flags are OR-ed over the establishments handled, so a single
    ''' establishment allowing them is enough to set them.
    ''' </summary>
    Private _ConfigWebPaiementEnabled As Boolean = False
    Private _ConfigWebReservationEnabled As Boolean = False

#End Region

#Region "Declaration des Propriétés"

    Public ReadOnly Property DataEtab() As Dictionary(Of Integer, ETABLISSEMENT)
        Get
            Return _DataEtab
        End Get
    End Property

    Public ReadOnly Property Etab_Tous() As Integer
        Get
            Return _Etab_Tous
        End Get
    End Property

    Public ReadOnly Property LoginService() As String
        Get
            Return _LoginService
        End Get
    End Property

    Public ReadOnly Property PwdService() As String
        Get
            Return _PwdService
        End Get
    End Property

    Public ReadOnly Property ErrorMsg() As String
        Get
            Return _ErrorMsg
        End Get
    End Property

    Public ReadOnly Property ConfigWebEnabled() As Boolean
        Get
            Return _ConfigWebEnabled
        End Get
    End Property

    Public ReadOnly Property ConfigWebPaiementEnabled() As Boolean
        Get
            Return _ConfigWebPaiementEnabled
        End Get
    End Property

    Public ReadOnly Property ConfigWebReservationEnabled() As Boolean
        Get
            Return _ConfigWebReservationEnabled
        End Get
    End Property

#End Region

    ''' <summary>
    ''' An Etab_Id of -1 selects every establishment. The global configuration must be loaded first
    ''' because GetDataEtab and its helpers index ListEtabConfig directly. If that load fails, the
    ''' message goes to ErrorMsg and DataEtab stays Nothing.
    ''' </summary>
    Public Sub New(ByVal Etab_Id As Integer)
        Dim Msg As String = ""

        Try

            'Init des données envoyées par le service SYNCHRO
            If ListEtabConfig Is Nothing Then
                If Not GlobalInit.InitGlobalConfigService(Msg) Then
                    Throw New Exception(Msg)
                End If
            End If

            _Etab_Id = Etab_Id

            If Etab_Id = -1 Then
                _Etab_Id = 1
                _Etab_Tous = True
            End If

            _DataEtab = GetDataEtab()

        Catch ex As Exception
            _ErrorMsg = ex.Message
        End Try
    End Sub

#Region "Méthodes !!!"

    ''' <summary>
    ''' Stamps the current date and time and the outcome on INT_EtabEspaceNum, with Etat
    ''' concatenated into the SQL in its string form. In all-establishments mode it targets every
    ''' row with a non-empty login and password, the same condition GetEtablissement applies;
    ''' otherwise it targets only the row of _Etab_Id. A failed update is logged and not raised.
    ''' </summary>
    Public Sub UpdateSynchro(ByVal Etat As Boolean)
        Dim Sql As String

        Sql = " UPDATE INT_EtabEspaceNum SET "
        'Init de la date + time de synchro
        Sql = Sql & " EtabEspaceNum_DateLastSynchro = " & Convert.ToDateBDD(Date.Now) & ","

        'Etat de la synchro : OK => True acceptation => False refus
        Sql = Sql & " EtabEspaceNum_SynchroOk = " & Etat

        'Clause WHERE 
        If _Etab_Tous Then
            Sql = Sql & " WHERE EtabEspaceNum_Login <> ''"
            Sql = Sql & " AND EtabEspaceNum_Pwd <> ''"
        Else
            Sql = Sql & " WHERE Etab_Id = " & _Etab_Id
        End If

        If Not BDD.ExecuteUpdate(Sql) Then
            Log.LogSynchroOnLine("(UpdateSynchro) " & BDD.ErrorMessage, True, MessageBoxIcon.Error)
        End If
    End Sub

    Public Function GetLoginService(ByVal Etab_Id As Integer)
        Return ListEtabConfig(Etab_Id).EtabEspaceNum_Login
    End Function

    Public Function GetPwdService(ByVal Etab_Id As Integer)
        Return ListEtabConfig(Etab_Id).EtabEspaceNum_Pwd
    End Function

    ''' <summary>
    ''' Returns Nothing when the establishment lacks a login or a password, which is how GetDataEtab
    ''' skips it. Otherwise it copies identity, contact and code fields from ListEtabConfig.
    ''' </summary>
    Private Function GetEtablissement(ByVal Etab_Id As Integer) As ETABLISSEMENT
        Dim LoginService As String = ListEtabConfig(Etab_Id).EtabEspaceNum_Login
        Dim PwdService As String = ListEtabConfig(Etab_Id).EtabEspaceNum_Pwd
        Dim Etab As ETABLISSEMENT = Nothing
        Dim Tel As String
        Dim Fax As String
        Dim JOuvres As Object = ListEtabConfig(Etab_Id).EtabConfig_J_Ouvres
        Dim JOuvresInt As Object = 0
        Dim Version_TS As String
        Dim ex As Exception

        If LoginService <> "" AndAlso PwdService <> "" Then
            Etab = New ETABLISSEMENT()

            Etab.EtabNom = ListEtabConfig(Etab_Id).Etab_Nom
            Etab.EtabAdr1 = ListEtabConfig(Etab_Id).EtabInfos_Adr1
            Etab.EtabAdr2 = ListEtabConfig(Etab_Id).EtabInfos_Adr2
            Etab.EtabCP = ListEtabConfig(Etab_Id).EtabInfos_Cp
            Etab.EtabVille = ListEtabConfig(Etab_Id).EtabInfos_Ville

            'Formattage du téléphone
            Tel = ListEtabConfig(Etab_Id).EtabInfos_Tel
            ' Strips dots, dashes and spaces, so "01.23-45 67" becomes "01234567"; the fax below
            ' gets the same treatment.
            Tel = Tel.Replace(".", "").Replace("-", "").Replace(" ", "").Trim
            Etab.EtabTel = Tel

            'Formattage du fax
            Fax = ListEtabConfig(Etab_Id).EtabInfos_Fax
            Fax = Fax.Replace(".", "").Replace("-", "").Replace(" ", "").Trim
            Etab.EtabFax = Fax

            Etab.EtabIdOrig = ListEtabConfig(Etab_Id).EtabInfos_Code_2p5
            Etab.EtabIdOrigSpecified = True
            Etab.EtabEMail = ListEtabConfig(Etab_Id).EtabInfos_Mail

            ' Rebuilds the mask by moving bit i of EtabConfig_J_Ouvres to bit i-1, with bit 1
            ' wrapping to bit 7. For example, a source with only bits 1 and 2 set gives a result
            ' with bits 7 and 1 set.
            For i As Integer = 1 To 7
                If i = 1 Then
                    JOuvresInt = Convert.SetBit(JOuvresInt, 7, Convert.IsBitTrue(JOuvres, i))
                Else
                    JOuvresInt = Convert.SetBit(JOuvresInt, i - 1, Convert.IsBitTrue(JOuvres, i))
                End If
            Next
            Etab.EtabJoursOuvres = JOuvresInt
            Etab.EtabJoursOuvresSpecified = True

            Etab.EtabNumEtab = ListEtabConfig(Etab_Id).EtabInfos_Num_Etab

            ' Stays "???" when the version of Bin\TS.exe under AppDir cannot be read, since the
            ' exception is swallowed.
            Version_TS = "???"
            Try
                Version_TS = File.GetVersion(AppDir & "\Bin\TS.exe")
            Catch ex
            End Try

            Etab.EtabId = Etab_Id
            Etab.EtabIdSpecified = True
            Etab.ExploitSelf = GetExploitSelf(Etab_Id)
            Etab.EtabVersionTS = Version_TS
        End If

        Return Etab
    End Function

    ''' <summary>
    ''' Returns the records keyed by establishment id. On any exception it records the message and
    ''' returns Nothing, so DataEtab can be Nothing after construction.
    ''' </summary>
    Private Function GetDataEtab() As Dictionary(Of Integer, ETABLISSEMENT)
        Dim DataListEtab As New Dictionary(Of Integer, ETABLISSEMENT)
        Dim Etab As ETABLISSEMENT
        Dim ListEtabConfig As Dictionary(Of Long, TSF_EtabConfig)
        Dim Data As Dictionary(Of Integer, ArrayList)

        Try
            ' This local copy hides the global ListEtabConfig that the other methods read.
            ListEtabConfig = Variables.ListEtabConfig

            'Récupération des informations nécessaire à la synchro
            _PwdService = ""
            _LoginService = ""

            ' Applis and comptes are loaded once for all establishments, before either branch
            ' runs.
            Data = GetComptesApplis()

            If _Etab_Tous Then
                For Each item As Integer In ListEtabConfig.Keys
                    Etab = GetEtablissement(item)

                    If Etab IsNot Nothing Then
                        DataListEtab.Add(item, Etab)

                        ' Only the first accepted establishment supplies the service credentials
                        ' and turns ConfigWebEnabled on.
                        If _PwdService = "" AndAlso _LoginService = "" Then
                            _PwdService = ListEtabConfig(item).EtabEspaceNum_Pwd
                            _LoginService = ListEtabConfig(item).EtabEspaceNum_Login
                            _ConfigWebEnabled = True
                        End If

                        ' Autorisé le paiement coté ESPACE NUMERIQUE ???
                        ' + les réservations coté ESPACE NUMERIQUE
                        If ListEtabConfig(item).EtabEspaceNum_AutorisePaiement Then
                            _ConfigWebPaiementEnabled = True
                        End If
                        If ListEtabConfig(item).EtabEspaceNum_AuroriseReserv Then
                            _ConfigWebReservationEnabled = True
                        End If

                        ' Synchro des applis et des comptes pour chacun des etabs
                        If _ConfigWebPaiementEnabled OrElse _ConfigWebReservationEnabled Then
                            Etab.Applis = Data(item)(0)
                            Etab.Comptes = Data(item)(1)
                        End If
                    End If
                Next
            Else
                Etab = GetEtablissement(_Etab_Id)

                If Etab IsNot Nothing Then
                    DataListEtab.Add(_Etab_Id, Etab)

                    ' The credentials were reset just above, so this condition always holds in the
                    ' single-establishment case.
                    If _PwdService = "" AndAlso _LoginService = "" Then
                        _PwdService = ListEtabConfig(_Etab_Id).EtabEspaceNum_Pwd
                        _LoginService = ListEtabConfig(_Etab_Id).EtabEspaceNum_Login
                        _ConfigWebEnabled = True

                        ' Autorisé le paiement coté ESPACE NUMERIQUE ???
                        ' + les réservations coté ESPACE NUMERIQUE
                        If ListEtabConfig(_Etab_Id).EtabEspaceNum_AutorisePaiement Then
                            _ConfigWebPaiementEnabled = True
                        End If
                        If ListEtabConfig(_Etab_Id).EtabEspaceNum_AuroriseReserv Then
                            _ConfigWebReservationEnabled = True
                        End If

                        ' Synchro des applis et des comptes pour chacun des etabs
                        If _ConfigWebPaiementEnabled OrElse _ConfigWebReservationEnabled Then
                            Etab.Applis = Data(_Etab_Id)(0)
                            Etab.Comptes = Data(_Etab_Id)(1)
                        End If
                    End If
                End If
            End If

            Return DataListEtab
        Catch ex As Exception
            _ErrorMsg = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Groups INT_CompteSynchro rows by establishment into an ArrayList of two arrays, with APPLI
    ''' at index 0 and COMPTE at index 1, which is the layout GetDataEtab reads. ORDER BY Etab_Id
    ''' keeps each establishment's rows contiguous, which the grouping depends on. A failed query
    ''' yields an empty dictionary.
    ''' </summary>
    Private Function GetComptesApplis() As Dictionary(Of Integer, ArrayList)
        Dim DataSet As New DataSet
        Dim Appli As ServiceClient.APPLI
        Dim Compte As ServiceClient.COMPTE
        Dim listCompte As New List(Of ServiceClient.COMPTE)()
        Dim listAppli As New List(Of ServiceClient.APPLI)()
        Dim data As New ArrayList()
        Dim ListComptesAppli_Etab As New Dictionary(Of Integer, ArrayList)()
        Dim Etab_Id As Integer = 0
        Dim sql As String

        ' This two-slot list is never stored, because each finished group gets a fresh ArrayList.
        data.AddRange(New Object() {Nothing, Nothing})

        sql = " SELECT Compte_Id, Appli_Id, Etab_Id, CompteSynchro_Lib"
        sql = sql & " FROM INT_CompteSynchro ORDER BY Etab_Id"

        'Recupération des Applis de l'établissement
        If Not BDD.ExecuteSelect(sql, "Compte", DataSet) Then
            Log.LogSynchroOnLine("(GetComptesApplis) " & BDD.ErrorMessage, True, MessageBoxIcon.Error)
            Return ListComptesAppli_Etab
        End If

        For Each dr As DataRow In DataSet.Tables(0).Rows
            ' An Etab_Id of 0 means no row has been seen yet. When the id changes, the finished
            ' group is stored. ToArray copies the lists, so clearing them afterwards does not
            ' affect the stored arrays.
            If Etab_Id <> 0 Then
                If dr("Etab_Id") <> Etab_Id Then
                    data = New ArrayList
                    data.Add(listAppli.ToArray)
                    data.Add(listCompte.ToArray)

                    ListComptesAppli_Etab.Add(Etab_Id, data)
                    listCompte.Clear()
                    listAppli.Clear()
                End If
            End If

            ' A row is an appli when only Appli_Id is set, and a compte when only Compte_Id is
            ' set.
            If IsDBNull(dr("Compte_Id")) AndAlso Not IsDBNull(dr("Appli_Id")) Then
                'Il s'agit d'une appli
                Appli = New ServiceClient.APPLI()
                Appli.AppliIdOrig = dr("Appli_Id")
                Appli.AppliIdOrigSpecified = True
                Appli.AppliLib = dr("CompteSynchro_Lib")
                listAppli.Add(Appli)
            ElseIf Not IsDBNull(dr("Compte_Id")) AndAlso IsDBNull(dr("Appli_Id")) Then
                'Il s'agit d'un compte
                Compte = New ServiceClient.COMPTE()
                Compte.CompteIdOrig = dr("Compte_Id")
                Compte.CompteIdOrigSpecified = True
                Compte.CompteLib = dr("CompteSynchro_Lib")
                listCompte.Add(Compte)
            Else
                ' A row with both ids set, or neither, stops the scan and returns the groups
                ' stored so far; the group in progress is dropped.
                Return ListComptesAppli_Etab
            End If

            Etab_Id = dr("Etab_Id")
        Next

        ' Stores the last group, since no id change follows it. Example: rows (etab 1, appli A),
        ' (etab 1, compte C), (etab 2, appli B) give 1 -> {[A], [C]} and 2 -> {[B], []}.
        If Etab_Id > 0 Then
            data = New ArrayList
            data.Add(listAppli.ToArray)
            data.Add(listCompte.ToArray)
            ListComptesAppli_Etab.Add(Etab_Id, data)
        End If

        Return ListComptesAppli_Etab
    End Function

    ''' <summary>
    ''' Copies the NbMulti and NbRepasNeg values for each host type from Variables.ListExploitSelf,
    ''' which throws if etabId is not a key. End-of-reservation values are filled only when the
    ''' establishment allows reservations, using the configuration of its reservation terminal. A
    ''' host type missing from that configuration leaves its field unset.
    ''' </summary>
    Public Shared Function GetExploitSelf(ByVal etabId As Integer) As EXPLOITSELF
        Dim es As New EXPLOITSELF()
        Dim ExploitSelf As Dictionary(Of Long, TSF_ExploitSelf) = Variables.ListExploitSelf
        Dim ConfigReserv As Dictionary(Of TypeHote, String)
        Dim BorneReservId As Integer

        es.EtabId = etabId
        es.EtabIdSpecified = True

        es.ExploitselfNbmultiComArg = ExploitSelf(etabId).ExploitSelf_NbMulti_Com_Arg
        es.ExploitselfNbmultiComArgSpecified = True
        es.ExploitselfNbmultiComFor = ExploitSelf(etabId).ExploitSelf_NbMulti_Com_For
        es.ExploitselfNbmultiComForSpecified = True

        es.ExploitselfNbmultiElvArg = ExploitSelf(etabId).ExploitSelf_NbMulti_Elv_Arg
        es.ExploitselfNbmultiElvArgSpecified = True
        es.ExploitselfNbmultiElvFor = ExploitSelf(etabId).ExploitSelf_NbMulti_Elv_For
        es.ExploitselfNbmultiElvForSpecified = True

        es.ExploitselfNbmultiStgArg = ExploitSelf(etabId).ExploitSelf_NbMulti_Stg_Arg
        es.ExploitselfNbmultiStgArgSpecified = True
        es.ExploitselfNbmultiStgFor = ExploitSelf(etabId).ExploitSelf_NbMulti_Stg_For
        es.ExploitselfNbmultiStgForSpecified = True

        If ListEtabConfig(etabId).EtabEspaceNum_AuroriseReserv Then
            'pour determiner le fin réservation, on lit sur la borne de réservation en fonction du type d'hote
            BorneReservId = ListEtabConfig(etabId).EtabEspaceNum_BorneReserv

            ConfigReserv = ReservUtils.SelectReservConfigFinReserv(BorneReservId)
            If ConfigReserv.ContainsKey(TypeHote.Commercial) Then
                es.ExploitselfFinReservCom = ConfigReserv(TypeHote.Commercial)
            End If

            If ConfigReserv.ContainsKey(TypeHote.Eleve) Then
                es.ExploitselfFinReservElv = ConfigReserv(TypeHote.Eleve)
            End If

            If ConfigReserv.ContainsKey(TypeHote.Stage) Then
                es.ExploitselfFinReservStg = ConfigReserv(TypeHote.Stage)
            End If
        Else

            es.ExploitselfFinReservCom = Nothing
            es.ExploitselfFinReservElv = Nothing
            es.ExploitselfFinReservStg = Nothing
        End If

        es.ExploitselfNbrepasnegCom = ExploitSelf(etabId).ExploitSelf_NbRepasNeg_Com
        es.ExploitselfNbrepasnegComSpecified = True
        es.ExploitselfNbrepasnegElv = ExploitSelf(etabId).ExploitSelf_NbRepasNeg_Elv
        es.ExploitselfNbrepasnegElvSpecified = True
        es.ExploitselfNbrepasnegStg = ExploitSelf(etabId).ExploitSelf_NbRepasNeg_Stg
        es.ExploitselfNbrepasnegStgSpecified = True

        Return es
    End Function

#End Region

End Class
