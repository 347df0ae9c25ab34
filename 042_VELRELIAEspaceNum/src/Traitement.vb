' Selects Hote records that have online-space credentials and an e-mail address, generates missing
' logins and passwords in bulk, and resets online-space authorisations, all through SQL built as
' text and run on Variables.BDD. Every Traitement operation uses one shared target selection: a
' non-empty FiltreHote fragment is appended as given, otherwise a single Hote_Id, otherwise a
' Liste_HoteId list, otherwise the establishments returned by Autorisation.GetListEtab. The
' credential edition adds an encoded access token to each selected row, writes the rows to an XML
' file next to an RTF mail template and opens a report form on them. Errors and end-of-run
' messages both leave through TraitementException, whose MsgBoxIcon tells the caller how to
' display the text. The optional FormTS progress form is stopped before each TraitementException
' leaves the methods that receive one.
Imports VELRELIA.Conversion
Imports VELRELIA.DataClass
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.IO
Imports System.Resources
Imports System.Text
Imports System.Windows.Forms

#Region "CompteAppli"
''' <summary>
''' Pairs an account label with a VELRELIA.Global.Appli value; the constructor sets both and the
''' properties let either be replaced afterwards.
''' </summary>
Class CompteAppli

    Private _Appli As VELRELIA.Global.Appli
    Public Property Appli() As VELRELIA.Global.Appli
        Get
            Return _Appli
        End Get
        Set(value As VELRELIA.Global.Appli)
            _Appli = value
        End Set
    End Property

    Private _CompteLib As String
    Public Property CompteLib() As String
        Get
            Return _CompteLib
        End Get
        Set(value As String)
            _CompteLib = value
        End Set
    End Property

    Public Sub New(ByVal cptLib As String, ByVal appliId As VELRELIA.Global.Appli)
        _CompteLib = cptLib
        _Appli = appliId
    End Sub

End Class
#End Region

Public Class Traitement

    ''' <summary>
    ''' Supplies shared message texts; here it provides the "MsgBoxAucuneDonnee" text shown when the
    ''' edition finds no rows.
    ''' </summary>
    Dim rmMessageGlobal As ResourceManager = New ResourceManager("VELRELIA.Ressources.Message_Global", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' SQL condition text appended right after the other conditions, so it is expected to start
    ''' with " AND". When it is non-empty it takes precedence over Hote_Id, Liste_HoteId and the
    ''' establishment restriction.
    ''' </summary>
    Public Property FiltreHote As String = ""

    Private _Hote_Id As Integer = -1
    ''' <summary>
    ''' -1 means no single host is targeted. Setting this property clears Liste_HoteId, so at most
    ''' one of the two selections is active at a time.
    ''' </summary>
    Public Property Hote_Id As Integer
        Get
            Return _Hote_Id
        End Get
        Set(value As Integer)
            _Liste_HoteId = ""
            _Hote_Id = value
        End Set
    End Property

    Private _Liste_HoteId As String = ""
    ''' <summary>
    ''' Comma-separated id text placed inside "IN (...)"; for example "12,15" gives
    ''' "TSF_Hote.Hote_Id IN (12,15)". Setting it resets Hote_Id to -1.
    ''' </summary>
    Public Property Liste_HoteId As String
        Get
            Return _Liste_HoteId
        End Get
        Set(value As String)
            _Hote_Id = -1
            _Liste_HoteId = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a DataSet holding a "Hote" table with one row per host and address that is allowed
    ''' to receive credentials, each with an added AccessToken column. Throws TraitementException
    ''' when the query fails.
    ''' </summary>
    Private Function EditionPaiementInternet(onlyMailNotSending As Boolean, exclureMotPassePrive As Boolean) As DataSet

        Dim sqlSelect As New StringBuilder
        Dim from_InfosMail As New StringBuilder
        Dim ds As DataSet = Nothing
        Dim optionEnvoiMail As Integer

        ' MailSortant is a bit mask that chooses which stored addresses receive the mail; a value
        ' of 0 is replaced by 2 before the bit tests below.
        optionEnvoiMail = CInt(Variables.ListParametre("MailSortant").Parametre_Valeur)
        optionEnvoiMail = IIf(optionEnvoiMail = 0, 2, optionEnvoiMail)

        ' SELECT =============================================================
        sqlSelect.Append(" SELECT TSF_Hote.Hote_Id, TSF_Hote.Etab_Id, Hote_Elenom, Hote_Elepre, Division_Divcod, TSF_Regime.Regime_Lib,")

        sqlSelect.Append(" Hote_Elecom,")

        ' mail, nom et prenom
        sqlSelect.Append(" Mail, Erenom, Erepre,")
        sqlSelect.Append(" Ereadr1, Ereadr2,")
        sqlSelect.Append(" Erecld, Erelcom,")

        sqlSelect.Append(" HoteEspaceNum_Login, HoteEspaceNum_Pwd,")

        sqlSelect.Append(" TSF_Etab.Etab_Nom,")

        ' infos etablissement
        sqlSelect.Append(" EtabInfos_Adr1,")
        sqlSelect.Append(" EtabInfos_Adr2,")
        sqlSelect.Append(" EtabInfos_Cp,")
        sqlSelect.Append(" EtabInfos_Ville,")
        sqlSelect.Append(" EtabInfos_Tel ")

        ' FROM ===============================================================
        sqlSelect.Append(" FROM TSF_Hote")


        ' Pour les mails sauvegardés dans la table TSF_HoteInfos-----------------
        sqlSelect.Append(" INNER JOIN (")
        ' Each enabled bit contributes one subquery that maps an address column and its contact
        ' columns to the shared aliases Mail, Erenom, Erepre, Ereadr1, Ereadr2, Erecld and
        ' Erelcom. The subqueries are combined with UNION, so a host with two filled addresses
        ' yields two rows, and identical rows are merged.
        If Convert.IsBitTrue(optionEnvoiMail, 1) Then
            ' pour le mail1
            from_InfosMail.Append(" (SELECT HoteInfos_Id,")
            from_InfosMail.Append(" HoteInfos_Mail1 As Mail, HoteInfos_Erenom As Erenom, HoteInfos_Erepre As ErePre, HoteInfos_Ereadr1 As Ereadr1, HoteInfos_Ereadr2 As Ereadr2,")
            from_InfosMail.Append(" HoteInfos_Erecld As Erecld, HoteInfos_Erelcom As Erelcom")
            from_InfosMail.Append(" FROM TSF_HoteInfos WHERE HoteInfos_Mail1 <> '')")
        End If

        If Convert.IsBitTrue(optionEnvoiMail, 2) Then
            ' pour le mail2
            If from_InfosMail.Length > 0 Then
                from_InfosMail.Append(" UNION")
            End If
            from_InfosMail.Append(" (SELECT HoteInfos_Id,")
            from_InfosMail.Append(" HoteInfos_Mail2 As Mail, HoteInfos_Erenom As Erenom, HoteInfos_Erepre As Erepre, HoteInfos_Ereadr1 As Ereadr1, HoteInfos_Ereadr2 As Ereadr2,")
            from_InfosMail.Append(" HoteInfos_Erecld As Erecld, HoteInfos_Erelcom As Erelcom")
            from_InfosMail.Append(" FROM TSF_HoteInfos  WHERE HoteInfos_Mail2 <> '')")
        End If

        If Convert.IsBitTrue(optionEnvoiMail, 3) Then
            ' pour le deuxieme mail Hote
            If from_InfosMail.Length > 0 Then
                from_InfosMail.Append(" UNION")
            End If
            from_InfosMail.Append(" (SELECT HoteInfos_Id,")
            from_InfosMail.Append(" HoteInfos_Mail2_Bis As Mail, HoteInfos_Erenom_Bis As Erenom, HoteInfos_Erepre_Bis As Erepre, HoteInfos_Ereadr1_Bis As Ereadr1, HoteInfos_Ereadr2_Bis As Ereadr2, ")
            from_InfosMail.Append(" HoteInfos_Erecld_Bis As Erecld, HoteInfos_Erelcom_Bis As Erelcom")
            from_InfosMail.Append(" FROM TSF_HoteInfos WHERE HoteInfos_Mail2_Bis <> '')")
        End If

        sqlSelect.Append(from_InfosMail)
        ' The derived table is inner-joined on HoteInfos_Id, so a host with no filled address
        ' among the enabled ones drops out of the result.
        sqlSelect.Append(") infos ON TSF_Hote.HoteInfos_Id = infos.HoteInfos_Id")
        '------------------------------------------------------------------------

        sqlSelect.Append(" LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id")
        sqlSelect.Append(" LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id")

        sqlSelect.Append(" INNER JOIN INT_EtabEspaceNum ON TSF_Hote.Etab_Id = INT_EtabEspaceNum.Etab_Id")
        sqlSelect.Append(" INNER JOIN INT_HoteEspaceNum ON TSF_Hote.Hote_Id = INT_HoteEspaceNum.Hote_Id")
        sqlSelect.Append(" INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id")
        sqlSelect.Append(" INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id")

        ' Both the host and its establishment must allow payment or reservation, and the host must
        ' already have a non-empty password.
        sqlSelect.Append(" WHERE (HoteEspaceNum_AutorisePaiement = True OR HoteEspaceNum_AutoriseReserv = True)")
        sqlSelect.Append(" AND (EtabEspaceNum_AutorisePaiement = True OR EtabEspaceNum_AutoriseReserv = True)")
        sqlSelect.Append(" AND HoteEspaceNum_Pwd <> ''")
        sqlSelect.Append(" AND mail <> ''")

        ' Selection order: FiltreHote, then Hote_Id, then Liste_HoteId, then the default filters.
        ' The establishment restriction applies whenever FiltreHote is empty.
        If FiltreHote.Length <> 0 Then
            sqlSelect.Append(_FiltreHote)
        Else
            If _Hote_Id <> -1 Then
                sqlSelect.Append(" AND TSF_Hote.Hote_Id = " & _Hote_Id)
                ' When specific hosts are requested, both exclusion flags are turned off, so those
                ' hosts are returned even if already mailed or holding the private-password text.
                exclureMotPassePrive = False
                onlyMailNotSending = False
            Else
                If _Liste_HoteId <> "" Then
                    sqlSelect.Append(" AND TSF_Hote.Hote_Id IN (" & _Liste_HoteId & ")")
                    exclureMotPassePrive = False
                    onlyMailNotSending = False
                Else
                    ' Default selection: hosts that are not deleted, hidden or blocked, trainees
                    ' only when UseStagiaire is set, and hosts that either have no division or
                    ' belong to one not marked as outgoing.
                    sqlSelect.Append(" AND TSF_Hote.Hote_Supprime = False")
                    sqlSelect.Append(" AND TSF_Hote.Hote_Cache = False")
                    sqlSelect.Append(" AND TSF_Hote.Hote_Fiche_Bloque = False")
                    If Not CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur) Then
                        sqlSelect.Append(" AND TSF_Hote.Hote_Elecom <> " & CInt(ELECOM.Stagiaire))
                    End If
                    sqlSelect.Append(" AND ((TSF_Hote.Division_Id IS NOT Null ")
                    sqlSelect.Append(" AND TSF_Division.Division_Sortante = False) ")
                    sqlSelect.Append(" OR TSF_Hote.Division_Id IS Null) ")
                End If
            End If

            ' etablissement en cours
            sqlSelect.Append(" AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") ")
        End If

        ' Leaves out rows whose stored password is exactly this literal text.
        If exclureMotPassePrive Then
            sqlSelect.Append(" AND HoteEspaceNum_Pwd <> 'Mot de passe privé'")
        End If

        ' on prend uniquement sur ceux qui n'ont pas encore eu d'envoi
        If onlyMailNotSending Then
            ' RazLoginPwd sets this date back to null, which makes those hosts eligible again
            ' under this filter.
            sqlSelect.Append(" AND HoteEspaceNum_DateMailEnvoye Is Null")
        End If

        sqlSelect.Append(" ORDER BY Hote_Elenom, Hote_Elepre")

        ' ExecuteSelect fills ds with a table named "Hote"; on failure the database error text
        ' becomes the exception message.
        If Not Variables.BDD.ExecuteSelect(sqlSelect.ToString, "Hote", ds) Then
            Throw New TraitementException(Variables.BDD.ErrorMessage)
        End If

        ' The token column is added only when there are rows. Each token encodes the row's Mail
        ' together with the SHA1 hash of its password, so two rows for the same host with
        ' different addresses get different tokens.
        If ds.Tables("Hote").Rows.Count > 0 Then
            ds.Tables("Hote").Columns.Add("AccessToken", GetType(String))
            Dim _row As DataRow
            Dim _tokenClass As IdentifiantDto
            For Each _row In ds.Tables("Hote").Rows

                _tokenClass = New IdentifiantDto(_row("Mail"), Convert.Hash.GetSHA1(_row("HoteEspaceNum_Pwd")))
                _row("AccessToken") = Convert.CrypteDecrypte.EncodeToken(_tokenClass)
            Next

        End If

        Return ds

    End Function

    ''' <summary>
    ''' Returns, without running it, a select similar to EditionPaiementInternet for a single
    ''' address column. The mail argument is a column name and is inserted both into the select list
    ''' and into the non-empty condition.
    ''' </summary>
    Private Function WherePaiementInternet_OBSOLETE(ByVal mail As String, ByVal onlyMailNotSending As Boolean) As String

        Dim sqlSelect As New StringBuilder

        ' SELECT =============================================================
        sqlSelect.Append(" SELECT TSF_Hote.Hote_Id, TSF_Hote.Etab_Id, Hote_Elenom, Hote_Elepre, Division_Divcod, TSF_Regime.Regime_Lib,")

        sqlSelect.Append(" Hote_Elecom,")

        ' pour le mail principal ou secondaire la DG centrale
        sqlSelect.Append(mail & " As Mail,")
        ' The "hoteinfos_mail2_bis" column (compared in lower case) takes the _Bis contact
        ' columns; any other column name takes the main contact columns.
        Select Case mail.ToLower
            ' Requete troisieme mail hotel---------------------------------
            Case "hoteinfos_mail2_bis"
                sqlSelect.Append(" HoteInfos_Erenom_Bis As Erenom, HoteInfos_Erepre_Bis As Erepre,")
                sqlSelect.Append(" HoteInfos_Ereadr1_Bis As Ereadr1, HoteInfos_Ereadr2_Bis As Ereadr2_Bis,")
                sqlSelect.Append(" HoteInfos_Erecld_Bis As Erecld_Bis, HoteInfos_Erelcom_Bis As Erelcom,")

                '---------------------------------------------------
            Case Else
                sqlSelect.Append(" HoteInfos_Erenom As Erenom, HoteInfos_Erepre As Erepre,")
                sqlSelect.Append(" HoteInfos_Ereadr1 As Ereadr1, HoteInfos_Ereadr2 As Ereadr2,")
                sqlSelect.Append(" HoteInfos_Erecld As Erecld, HoteInfos_Erelcom As Erelcom,")
        End Select

        sqlSelect.Append(" HoteEspaceNum_Login, HoteEspaceNum_Pwd,")

        sqlSelect.Append(" TSF_Etab.Etab_Nom,")

        ' infos etablissement
        sqlSelect.Append(" EtabInfos_Adr1,")
        sqlSelect.Append(" EtabInfos_Adr2,")
        sqlSelect.Append(" EtabInfos_Cp,")
        sqlSelect.Append(" EtabInfos_Ville,")
        sqlSelect.Append(" EtabInfos_Tel ")

        ' FROM ===============================================================
        sqlSelect.Append(" FROM TSF_Hote")
        sqlSelect.Append(" LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id")
        sqlSelect.Append(" LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id")
        sqlSelect.Append(" INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id")
        sqlSelect.Append(" INNER JOIN INT_HoteEspaceNum ON TSF_Hote.Hote_Id = INT_HoteEspaceNum.Hote_Id")
        sqlSelect.Append(" INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id")

        ' pour l'adresse de l'etablissement
        sqlSelect.Append(" INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id")

        ' Unlike EditionPaiementInternet, there is no condition on the establishment
        ' authorisations, and requesting specific hosts does not change onlyMailNotSending.
        sqlSelect.Append(" WHERE (HoteEspaceNum_AutorisePaiement = True OR HoteEspaceNum_AutoriseReserv = True)")

        ' on prend uniquement sur ceux qui ont un mail
        sqlSelect.Append(" AND " & mail & " <> '' ")

        If FiltreHote.Length <> 0 Then
            sqlSelect.Append(FiltreHote)
        Else
            If _Hote_Id <> -1 Then
                sqlSelect.Append(" AND TSF_Hote.Hote_Id = " & _Hote_Id)
            Else
                If _Liste_HoteId <> "" Then
                    sqlSelect.Append(" AND TSF_Hote.Hote_Id IN (" & _Liste_HoteId & ")")
                Else
                    sqlSelect.Append(" AND TSF_Hote.Hote_Supprime = False")
                    sqlSelect.Append(" AND TSF_Hote.Hote_Cache = False")
                    sqlSelect.Append(" AND TSF_Hote.Hote_Fiche_Bloque = False")
                    If Not CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur) Then
                        sqlSelect.Append(" AND TSF_Hote.Hote_Elecom <> " & CInt(ELECOM.Stagiaire))
                    End If
                    sqlSelect.Append(" AND ((TSF_Hote.Division_Id IS NOT Null ")
                    sqlSelect.Append(" AND TSF_Division.Division_Sortante = False) ")
                    sqlSelect.Append(" OR TSF_Hote.Division_Id IS Null) ")
                End If
            End If

            ' etablissement en cours
            sqlSelect.Append(" AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") ")
        End If

        ' on prend uniquement sur ceux qui n'ont pas encore eu d'envoi
        If onlyMailNotSending Then
            sqlSelect.Append(" AND HoteEspaceNum_DateMailEnvoye Is Null")
        End If


        Return sqlSelect.ToString
    End Function

    ''' <summary>
    ''' Runs the edition without a progress form, with onlyMailNotSending False and the
    ''' private-password exclusion left at its default of True.
    ''' </summary>
    Public Sub EditionAvisLoginMdp()
        EditionAvisLoginMdp(Nothing, False)
    End Sub

    ''' <summary>
    ''' Loads the eligible rows, reads the RTF mail template, writes the rows and their schema to
    ''' XML, then shows the report form modally. An empty result is reported as an information-level
    ''' TraitementException.
    ''' </summary>
    Public Sub EditionAvisLoginMdp(ByVal fTS As Forms.FormTS, Optional ByVal onlyMailNotSending As Boolean = False, Optional ByVal exclureMotPassePrive As Boolean = True)

        ' Generation du fichier ====================================================
        Dim _fileData1 As FileRW
        Dim isCryptReport As Boolean
        ' ==========================================================================

        Dim ds As DataSet
        ' The template and the data file share the numEtat name in EditionDir; for example,
        ' numEtat 7 gives "<EditionDir>\7.rtf" and "<EditionDir>\7.xml".
        Dim fileName As String = Variables.EditionDir & "\"
        '------------------------------------------------------------------------------
        '------------------------------------------------------------------------------
        Dim titreEtat As String = String.Empty
        Dim data As New Hashtable
        Dim erreur As String
        Dim numEtat As Integer

        erreur = ""
        isCryptReport = False

        ds = New DataSet

        '------------------------------------------------------------------------------
        Try
            ' Runs before the template is read. A TraitementException from the query reaches the
            ' Catch below, which stops the progress form.
            ds = EditionPaiementInternet(onlyMailNotSending, exclureMotPassePrive)

            ' recupere le contenu de l'email
            numEtat = CInt(Variables.ETATS.Paiement_Internet)
            titreEtat = "CODE D'ACCES INTERNET"

            ' recupere le contenu de l'email
            _fileData1 = New FileRW(fileName & numEtat & ".rtf")
            ' The template text reaches the report through the data table under the key
            ' "Content_Rtf".
            data.Add("Content_Rtf", _fileData1.ReadText)

            ' StopAnnulation is called only once the data and the template are loaded, before the
            ' file and report steps.
            If fTS IsNot Nothing Then
                fTS.StopAnnulation()
            End If

            '------------------------------------------------------------------------------
            fileName = fileName & numEtat.ToString & ".xml"

            ' ds.Tables(0) is the "Hote" table. With no rows, the progress form is stopped and an
            ' information-icon message from the resources is thrown.
            If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
                If fTS IsNot Nothing Then
                    fTS.StopTraitement()
                End If
                Throw New TraitementException(rmMessageGlobal.GetString("MsgBoxAucuneDonnee"), MessageBoxIcon.Information)
            End If

            ' The old file is deleted before writing. WriteSchema stores column types, including
            ' the AccessToken column added at run time, together with the data.
            If System.IO.File.Exists(fileName) Then
                System.IO.File.Delete(fileName)
            End If
            ds.WriteXml(fileName, XmlWriteMode.WriteSchema)

            Dim frm As New Crystal.frmCrystal
            ' isCryptReport stays False in this method, so the PrintEtat overload without the
            ' error string runs.
            If isCryptReport Then
                frm.PrintEtat(CInt(numEtat), 1, titreEtat, erreur, data)
            Else
                frm.PrintEtat(CInt(numEtat), 1, titreEtat, data)
            End If

            ' Stopped before ShowDialog, which blocks until the user closes the report form; the
            ' form is disposed after that.
            If fTS IsNot Nothing Then
                fTS.StopTraitement()
            End If
            frm.ShowDialog()

            frm.Dispose()

        Catch ex As TraitementException
            ' Only TraitementException is caught here; the progress form is stopped and the
            ' exception is rethrown to the caller.
            If fTS IsNot Nothing Then
                fTS.StopTraitement()
            End If
            Throw ex
        End Try

    End Sub

    Public Sub GenererLoginPwd()
        GenererLoginPwd(Nothing)
    End Sub

    ''' <summary>
    ''' Checks that every configured establishment has a code, counts the hosts still without
    ''' credentials, fills in login and password for them, and reports the outcome by throwing an
    ''' information-level TraitementException.
    ''' </summary>
    Public Sub GenererLoginPwd(ByVal fTS As Forms.FormTS)

        Dim ds As New DataSet
        Dim sql As String
        Dim count As Int32 = -1

        If fTS IsNot Nothing Then
            fTS.StopAnnulation()
        End If

        For Each etabId As Long In Variables.ListEtabConfig.Keys
            ' The code must be non-null, non-empty and not equal to 0 for every establishment,
            ' because it forms the start of each generated login.
            If IsDBNull(Variables.ListEtabConfig(etabId).EtabInfos_Code_2p5) OrElse Variables.ListEtabConfig(etabId).EtabInfos_Code_2p5 = "" OrElse CInt(Variables.ListEtabConfig(etabId).EtabInfos_Code_2p5) = 0 Then
                If fTS IsNot Nothing Then
                    fTS.StopTraitement()
                End If

                Throw New TraitementException("Impossible de continuer." & vbNewLine & "Le code VELRELIA doit être renseigné sur tous les établissements (menu Configuration / Etablissement).", MessageBoxIcon.Information)
            End If
        Next

        ' si pas d'hote specifique cad future impot
        If _Hote_Id = -1 Then
            ' The count runs only when no single host is targeted. It covers hosts whose login and
            ' password are both empty or null and that have a second or bis address, and it is
            ' taken before the UPDATE so it reflects the rows expected to change.
            sql = " SELECT COUNT(TSF_Hote.Hote_Id) "
            sql = sql & " FROM TSF_Hote "
            sql = sql & "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
            sql = sql & "   INNER JOIN INT_HoteEspaceNum ON TSF_Hote.Hote_Id = INT_HoteEspaceNum.Hote_Id"

            If FiltreHote.Length <> 0 Then
                sql = sql & _FiltreHote
            Else
                ' etablissement en cours
                sql = sql & " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            End If

            sql = sql & "  AND (HoteEspaceNum_Pwd = '' Or HoteEspaceNum_Pwd Is Null)"
            sql = sql & "  AND (HoteEspaceNum_Login = '' OR HoteEspaceNum_Login Is Null)"
            ' Rajout 19/11/2008
            sql = sql & " AND (HoteInfos_Mail2 <> '' OR HoteInfos_Mail2_Bis <> '')"

            If Not Variables.BDD.ExecuteSelect(sql, "NbHote", ds) Then
                If fTS IsNot Nothing Then
                    fTS.StopTraitement()
                End If
                Throw New TraitementException(Variables.BDD.ErrorMessage)
            End If

            count = Convert.ToInt(ds.Tables(0).Rows(0).Item(0))
        End If

        ' Login = establishment code, then the upper-case first letter of Hote_Elenom, then the
        ' lower-case first letter of Hote_Elepre, then the host id. For example, code "123",
        ' "DUPONT", "Anne" and id 45 give "123Da45". The password comes from the database function
        ' GetValidePwd(8, 'HoteEspaceNum_Pwd'), and both authorisation flags are copied from the
        ' establishment.
        sql = " UPDATE INT_HoteEspaceNum SET"
        sql = sql & "   HoteEspaceNum_Login = NewTable.Login,"
        sql = sql & "   HoteEspaceNum_Pwd = NewTable.Pwd,"
        sql = sql & "   HoteEspaceNum_AutorisePaiement = EtabEspaceNum_AutorisePaiement,"
        sql = sql & "   HoteEspaceNum_AutoriseReserv = EtabEspaceNum_AutoriseReserv"
        sql = sql & " FROM"
        sql = sql & "   (SELECT GetValidePwd(8, 'HoteEspaceNum_Pwd') As Pwd,"
        sql = sql & "       (EtabInfos_Code_2p5 || "
        sql = sql & "           upper(substring(Hote_Elenom from 1 for 1)) || "
        sql = sql & "           lower(substring(Hote_Elepre from 1 for 1)) || "
        sql = sql & "           TSF_Hote.Hote_Id::varchar) As Login, TSF_Hote.Hote_Id, EtabEspaceNum_AutorisePaiement, EtabEspaceNum_AutoriseReserv"
        sql = sql & " FROM TSF_Hote"
        sql = sql & "   INNER JOIN TSF_Etab ON TSF_Hote.Etab_Id = TSF_Etab.Etab_Id"
        sql = sql & "   INNER JOIN Int_EtabEspaceNum ON TSF_Hote.Etab_Id = Int_EtabEspaceNum.Etab_Id"
        sql = sql & "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id"

        If FiltreHote.Length <> 0 Then
            sql = sql & _FiltreHote
        Else
            ' Only a positive Hote_Id narrows the selection; Liste_HoteId is not consulted in this
            ' method.
            If _Hote_Id > 0 Then
                sql = sql & " AND TSF_Hote.Hote_Id = " & _Hote_Id
            Else
                ' etablissement en cours
                sql = sql & " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            End If
        End If

        sql = sql & " ) As NewTable"
        sql = sql & " INNER JOIN TSF_Hote ON NewTable.Hote_Id = TSF_Hote.Hote_Id"
        sql = sql & " INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        ' Only rows whose login and password are both still empty or null are updated, so existing
        ' credentials are kept. The host must also have at least one filled address.
        sql = sql & " WHERE NewTable.Hote_Id = INT_HoteEspaceNum.Hote_Id"
        sql = sql & "  AND (HoteEspaceNum_Pwd = '' Or HoteEspaceNum_Pwd Is Null)"
        sql = sql & "  AND (HoteEspaceNum_Login = '' Or HoteEspaceNum_Login Is Null)"
        ' Rajout 19/11/2008
        sql = sql & " AND (hoteinfos_mail1 <> '' OR HoteInfos_Mail2 <> '' OR HoteInfos_Mail2_Bis <> '')"

        ' Success also ends in a TraitementException with an information icon when count was
        ' computed, so callers catch it to show the result. When a single host was targeted, count
        ' stays -1 and the method returns normally. For example, count 3 gives "3 personnes
        ' modifiées.", with the figure read from the count query cell.
        If Not Variables.BDD.ExecuteUpdate(sql) Then
            If fTS IsNot Nothing Then
                fTS.StopTraitement()
            End If
            Throw New TraitementException("Aucun mot de passe n'a pu être généré." & vbNewLine & Variables.BDD.ErrorMessage)
        Else
            If fTS IsNot Nothing Then
                fTS.StopTraitement()
            End If
            If count > -1 Then
                Dim message As String
                message = "Opération terminée." & vbNewLine
                Select Case count
                    Case 0
                        message = message & "Aucune modification apportée."
                    Case 1
                        message = message & "1 personne modifiée."
                    Case Else
                        message = message & ds.Tables(0).Rows(0).Item(0) & " personnes modifiées."
                End Select
                Throw New TraitementException(message, MessageBoxIcon.Information)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Turns off payment and reservation authorisation, clears the data-sent flag and the mail-sent
    ''' date, and leaves login and password unchanged. The hosts then fail the authorisation test of
    ''' EditionPaiementInternet until they are authorised again. The selection uses FiltreHote, then
    ''' a positive Hote_Id, then the establishments; Liste_HoteId is ignored.
    ''' </summary>
    Public Sub RazLoginPwd()

        Dim sql As String = ""
        sql = sql & " UPDATE INT_HoteEspaceNum SET"
        sql = sql & "  HoteEspaceNum_AutorisePaiement = False,"
        sql = sql & "  HoteEspaceNum_AutoriseReserv = False,"
        sql = sql & "  HoteEspaceNum_DataEnvoye = False,"
        sql = sql & "  HoteEspaceNum_DateMailEnvoye = null"
        sql = sql & " FROM TSF_Hote"
        sql = sql & "  WHERE INT_HoteEspaceNum.Hote_Id = TSF_Hote.Hote_Id "
        If FiltreHote.Length <> 0 Then
            sql = sql & _FiltreHote
        Else
            If _Hote_Id > 0 Then
                sql = sql & " AND TSF_Hote.Hote_Id = " & _Hote_Id
            Else

                ' etablissement en cours
                sql = sql & " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            End If
        End If
        If Not Variables.BDD.ExecuteUpdate(sql) Then
            Throw New TraitementException("Erreur de traitement. Aucune modification apporté." & vbNewLine & Variables.BDD.ErrorMessage)
        End If

    End Sub

End Class

#Region "TraitementException"
''' <summary>
''' Carries a message plus the MessageBoxIcon the caller should use to display it. It serves both
''' for failures (default Error) and for informational outcomes such as "no data" or a count of
''' modified hosts.
''' </summary>
Public Class TraitementException
    Inherits Exception

    ''' <summary>
    ''' Keeps the default Error icon and the base exception message.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(message As String, messageBoxIcon As MessageBoxIcon)
        MyBase.New(message)
        _MsgBoxIcon = messageBoxIcon
    End Sub

    Private _MsgBoxIcon As MessageBoxIcon = MessageBoxIcon.Error
    Public Property MsgBoxIcon() As MessageBoxIcon
        Get
            Return _MsgBoxIcon
        End Get
        Set(ByVal value As MessageBoxIcon)
            _MsgBoxIcon = value
        End Set
    End Property

End Class
#End Region
