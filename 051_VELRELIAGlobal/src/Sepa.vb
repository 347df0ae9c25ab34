' Manages the SEPA direct-debit mandate data held for each host in TSC_HoteSepa, and hands out
' batch numbers for SDD and SCT XML exports. GenerateRUM builds a mandate reference from the
' establishment's creditor identifier and AttribuerNouvelleRUM stores it. HasRum, GetInfosMandat
' and IsRumDifferenteDePreviousRum read it back. The Previous* columns hold what was last used for
' a debit: UpdatePrevious copies the current RUM into them, RepasserEnFRST clears them, and
' SupprimerRUM clears them along with the current mandate. Every query is built by string
' concatenation and run through BDD, and most failures end in a message box with a Nothing or
' False return.
Imports VELRELIA.Conversion.Convert

Public Class Sepa


#Region "Fonctions publiques utiles au SEPA"


    ''' <summary>
    ''' Builds the RUM from three parts joined by hyphens: a creditor identifier, the host id and a
    ''' timestamp to the second. Spaces are then removed, the result is upper-cased and passed
    ''' through Format_SEPA. Two calls for the same host within the same second therefore give the
    ''' same string. Returns Nothing after showing a message when the query fails or when any
    ''' exception is raised.
    ''' </summary>
    Public Shared Function GenerateRUM(ByVal Hote_Id As Integer) As String


        ' These three constants are joined as a fixed prefix whenever the stored creditor
        ' identifier is blank and one has to be assembled instead.
        Const CODE_PAYS As String = "FR"
        Const CLE_CONTROLE As String = "XX"
        Const IDENTIFIANT_ICS As String = "ZZZ"

        Dim sICS As String = ""
        Dim ds As DataSet
        Dim sSql As String


        Try
            ds = New DataSet

            ' Only the first returned row is read, so when the host's establishment has several
            ' RIB rows, the first one returned decides the identifier. No row at all makes Rows(0)
            ' throw, which lands in the Catch.
            sSql = "  SELECT EtabRib_Ics, EtabRib_Num_Nne "
            sSql += " FROM TSC_EtabRib "
            sSql += "   INNER JOIN TSF_Hote USING (Etab_Id) "
            sSql += " WHERE Hote_Id = " & Hote_Id
            If Not BDD.ExecuteSelect(sSql, "ICS", ds, False) Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                Return Nothing
            End If
            ' A non-blank EtabRib_Ics is used as it is. Failing that, the prefix is put before
            ' EtabRib_Num_Nne. Failing both, the prefix is followed by six zeros.
            If (Not IsDBNull(ds.Tables("ICS").Rows(0)("EtabRib_Ics"))) _
            AndAlso (ds.Tables("ICS").Rows(0)("EtabRib_Ics").ToString.Trim.Length > 0) Then
                sICS = ds.Tables("ICS").Rows(0)("EtabRib_Ics").ToString.Trim
            ElseIf (Not IsDBNull(ds.Tables("ICS").Rows(0)("EtabRib_Num_Nne"))) _
            AndAlso (ds.Tables("ICS").Rows(0)("EtabRib_Num_Nne").ToString.Trim.Length > 0) Then
                sICS = CODE_PAYS & CLE_CONTROLE & IDENTIFIANT_ICS & ds.Tables("ICS").Rows(0)("EtabRib_Num_Nne").ToString.Trim
            Else
                sICS = CODE_PAYS & CLE_CONTROLE & IDENTIFIANT_ICS & "000000"
            End If

            ' Example: no ICS, Num_Nne '123456', host 42 gives 'FRXXZZZ123456-42-' followed by the
            ' twelve-digit yyMMddHHmmss stamp of the current time, before Format_SEPA is applied.
            sICS += "-" & Hote_Id
            sICS += "-" & Now.ToString("yyMMddHHmmss")

            Return Format_SEPA(sICS.Replace(" ", "").ToUpper)

        Catch ex As Exception
            MessageBox.Show("Erreur lors de la génération de la Référence Unique de Mandat pour l'hôte d'identifiant interne " & Hote_Id, _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the host's TSC_HoteSepa row holds a non-blank RUM. COALESCE turns a null
    ''' RUM into an empty string, so a null counts as absent. A failed query also gives False after
    ''' a message. There is no Try here, so a missing row makes Rows(0) throw to the caller.
    ''' </summary>
    Public Shared Function HasRum(ByVal Hote_Id As Integer) As Boolean

        Dim sSql As String
        Dim sRum As String
        Dim ds As DataSet

        ds = New DataSet

        sSql = "  SELECT COALESCE(HoteSepa_Rum, '') AS HoteSepa_Rum "
        sSql += " FROM TSC_HoteSepa "
        sSql += " WHERE Hote_Id = " & Hote_Id
        If Not BDD.ExecuteSelect(sSql, "HoteSepa", ds) Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Return False
        End If

        sRum = ds.Tables(0).Rows(0).Item("HoteSepa_Rum").ToString.Trim

        Return ds.Tables(0).Rows(0).Item("HoteSepa_Rum").ToString.Trim.Length > 0

    End Function

    ''' <summary>
    ''' Overwrites the RUM and the signature date of one TSC_HoteSepa row, keyed by the row's own id
    ''' rather than by the host id. The Previous* columns are left untouched, so
    ''' IsRumDifferenteDePreviousRum reports the new RUM as different until UpdatePrevious runs.
    ''' </summary>
    Public Shared Function AttribuerNouvelleRUM(ByVal HoteSepa_Id As Integer, ByVal sRUM As String, Optional ByVal dtSignature As Date = Nothing) As Boolean

        Dim sSql As String

        Try
            sSql = "  UPDATE TSC_HoteSepa "
            sSql += " SET "
            sSql += "   HoteSepa_Rum = " & ToTxtBDD(sRUM)
            ' An omitted dtSignature is the default Date, and that value is written as SQL null.
            ' IIf evaluates both branches, so the ToDateBDD conversion is still computed in that
            ' case.
            sSql += " , HoteSepa_DateSignatureMandat = " & _
                    IIf(dtSignature = Nothing, _
                        "null", _
                        ToDateBDD(CStr(dtSignature)))
            sSql += " WHERE HoteSepa_Id = " & HoteSepa_Id
            If Not BDD.ExecuteUpdate(sSql, False) Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("Erreur lors de l'attribution de la nouvelle Référence Unique de Mandat (RUM)." & vbCrLf & vbCrLf & "(Détail : " & ex.Message & ")", _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Removes the mandate entirely: the current RUM, the signature date and every Previous* column
    ''' are set to null. Afterwards HasRum returns False for this host.
    ''' </summary>
    Public Shared Function SupprimerRUM(ByVal Hote_Id As Integer) As Boolean

        Dim sSql As String

        Try
            sSql = "  UPDATE TSC_HoteSepa "
            sSql += " SET "
            sSql += "   HoteSepa_Rum = Null "
            sSql += " , HoteSepa_DateSignatureMandat = Null "
            sSql += " , HoteSepa_PreviousRum = Null "
            sSql += " , HoteSepa_PreviousIntituleCreancier = Null "
            sSql += " , HoteSepa_PreviousIcs = Null "
            sSql += " , HoteSepa_PreviousIbanDebiteur = Null "
            sSql += " , HoteSepa_PreviousBicDebiteur = Null "
            sSql += " WHERE Hote_Id = " & Hote_Id
            If Not BDD.ExecuteUpdate(sSql) Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("Erreur lors de la suppression de l'éventuel mandat de prélèvement." & vbCrLf & vbCrLf & "(Détail : " & ex.Message & ")", _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Keeps the current RUM and signature date but clears every Previous* column. The next
    ''' IsRumDifferenteDePreviousRum call then compares a non-blank RUM with an empty previous value
    ''' and returns True.
    ''' </summary>
    Public Shared Function RepasserEnFRST(ByVal Hote_Id As Integer) As Boolean

        Dim sSql As String

        Try
            sSql = "  UPDATE TSC_HoteSepa "
            sSql += " SET "
            sSql += "   HoteSepa_PreviousRum = Null "
            sSql += " , HoteSepa_PreviousIntituleCreancier = Null "
            sSql += " , HoteSepa_PreviousIcs = Null "
            sSql += " , HoteSepa_PreviousIbanDebiteur = Null "
            sSql += " , HoteSepa_PreviousBicDebiteur = Null "
            sSql += " WHERE Hote_Id = " & Hote_Id
            If Not BDD.ExecuteUpdate(sSql) Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("Erreur lors du repassage du mandat en FRST." & vbCrLf & vbCrLf & "(Détail : " & ex.Message & ")", _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Fills sRUM and dtDateSignatureMandat for a host and returns True. The name is read first so
    ''' that an error message can name the person. A null RUM makes CStr throw, and the message then
    ''' includes that name. A null signature date comes back as the default Date held by the
    ''' never-assigned dtNotNull, the same value AttribuerNouvelleRUM stores as null.
    ''' </summary>
    Public Shared Function GetInfosMandat(ByVal Hote_Id As Integer, _
                                 ByRef sRUM As String, _
                                 ByRef dtDateSignatureMandat As Date) As Boolean

        Dim ds As DataSet
        Dim sSql As String
        Dim sNomPrenom As String = ""
        Dim dtNotNull As Date

        Try
            ds = New DataSet

            sSql = "  SELECT HoteSepa_Rum, HoteSepa_DateSignatureMandat, Hote_Elenom || ' ' || Hote_Elepre AS NomPrenom "
            sSql += " FROM TSC_HoteSepa "
            sSql += "   INNER JOIN TSF_Hote ON TSC_HoteSepa.Hote_Id = TSF_Hote.Hote_Id "
            sSql += " WHERE TSC_HoteSepa.Hote_Id = " & Hote_Id
            If Not BDD.ExecuteSelect(sSql, "HoteSepa", ds) Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                Return False
            End If

            sNomPrenom = CStr(ds.Tables(0).Rows(0)("NomPrenom"))
            sRUM = CStr(ds.Tables(0).Rows(0)("HoteSepa_Rum"))
            If (Not IsDBNull(ds.Tables(0).Rows(0)("HoteSepa_DateSignatureMandat"))) Then
                dtDateSignatureMandat = CDate(ds.Tables(0).Rows(0)("HoteSepa_DateSignatureMandat"))
            Else
                dtDateSignatureMandat = dtNotNull
            End If

            Return True

        Catch ex As Exception
            If sNomPrenom.Length > 0 Then
                MessageBox.Show("Erreur lors de la récupération des informations du mandat de '" & sNomPrenom & "'." & vbCrLf & vbCrLf & "Détail : " & ex.Message, _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
            Else
                MessageBox.Show("Erreur lors de la récupération des informations du mandat de l'hôte id n°" & Hote_Id & vbCrLf & vbCrLf & "Détail : " & ex.Message, _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Creates an empty mandate row for a host, with its id taken from NextId('TSC_HoteSepa') on
    ''' the database side. A failed insert is rethrown so that both failure paths share the Catch.
    ''' With bWithMessage False no message box is shown, but the result is still False.
    ''' </summary>
    Public Shared Function InsertTscHoteSepa(ByVal Hote_Id As Integer, _
                                             Optional ByVal bWithMessage As Boolean = True) As Boolean

        Dim sSql As String = ""
        Try
            sSql = " INSERT INTO TSC_HoteSepa "
            sSql += " (HoteSepa_Id, Hote_Id)"
            sSql += " VALUES ("
            sSql += " NextId('TSC_HoteSepa'), "
            sSql += Hote_Id & " "
            sSql += ")"
            If Not BDD.ExecuteInsert(sSql, False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            Return True
        Catch ex As Exception
            If bWithMessage Then
                MessageBox.Show(ex.Message & vbCrLf & "(Fonction:InsertTscHoteSepa)", _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Compares the trimmed current and previous RUM after COALESCE, so two nulls, or a null and a
    ''' blank, count as equal and give False. Example: RUM 'A1' with a null previous value compares
    ''' 'A1' against '' and returns True. A failed query also returns False.
    ''' </summary>
    Public Shared Function IsRumDifferenteDePreviousRum(ByVal Hote_Id As Integer) As Boolean

        Dim sSql As String
        Dim sPreviousRum As String
        Dim sRum As String
        Dim ds As DataSet

        ds = New DataSet

        sSql = "  SELECT COALESCE(HoteSepa_Rum, '') AS HoteSepa_Rum, COALESCE(HoteSepa_PreviousRum, '') AS HoteSepa_PreviousRum  "
        sSql += " FROM TSC_HoteSepa "
        sSql += " WHERE Hote_Id = " & Hote_Id
        If Not BDD.ExecuteSelect(sSql, "HoteSepa", ds) Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Return False
        End If

        sRum = ds.Tables(0).Rows(0).Item("HoteSepa_Rum").ToString.Trim
        sPreviousRum = ds.Tables(0).Rows(0).Item("HoteSepa_PreviousRum").ToString.Trim

        Return (sRum <> sPreviousRum)

    End Function

    ''' <summary>
    ''' Records what was just used for a debit. The current RUM is copied into HoteSepa_PreviousRum
    ''' inside the SQL itself. IBAN and BIC come from the supplied row, which must carry
    ''' HoteRib_Iban, HoteRib_Bic and Hote_Id. PreviousIntituleCreancier and PreviousIcs are not
    ''' written here. Afterwards IsRumDifferenteDePreviousRum returns False until the RUM changes.
    ''' </summary>
    Public Shared Function UpdatePrevious(ByVal rowDiskTG As DataRow) As Boolean

        Dim sSql As String

        Try
            sSql = "  UPDATE TSC_HoteSepa "
            sSql += " SET "
            sSql += "   HoteSepa_PreviousRum = HoteSepa_Rum "
            sSql += " , HoteSepa_PreviousIbanDebiteur = " & Conversion.Convert.ToTxtBDD(rowDiskTG("HoteRib_Iban"))
            sSql += " , HoteSepa_PreviousBicDebiteur = " & Conversion.Convert.ToTxtBDD(rowDiskTG("HoteRib_Bic"))
            sSql += " WHERE Hote_Id = " & rowDiskTG("Hote_Id")

            If Not BDD.ExecuteUpdate(sSql, False) Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("Erreur lors de la mise à jour des informations utilisées pour le prélèvement d'une personne." & vbCrLf & vbCrLf & "(Détail : " & ex.Message & ")", _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Return False
        End Try

    End Function

#End Region

#Region "Fonction publiques utiles au Sct et au Sdd"

    ''' <summary>
    ''' Reserves numbers for one SDD batch (bPrelev True) or one SCT batch. It reads the single
    ''' ZZZ_Sepa row and writes back incremented counters inside its own transaction, on a
    ''' connection it opens explicitly. The values returned are those from before the increment.
    ''' Example: stored SDD day 15 with count 3. Calling with iJour 15 gives iNumDuJour 3 and stores
    ''' count 4. Calling with iJour 16 gives 1 and stores day 16 with count 2.
    ''' </summary>
    Public Shared Function GetSepaNumPourXml(ByVal bPrelev As Boolean, ByVal iJour As Integer, ByRef iNumReglement As Integer, ByRef iNumDuJour As Integer) As Boolean

        Dim sSql As String
        Dim ds As DataSet
        Dim bTransactionOk As Boolean = False

        Try
            If Not BDD.Open() Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            If Not BDD.BeginTransaction(False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' Set only once the transaction is open and cleared right after commit, so the cleanup
            ' below rolls back only when a transaction may still be pending. If Close fails after
            ' the commit, no rollback is attempted.
            bTransactionOk = True

            ds = New DataSet

            If Not BDD.ExecuteSelect("SELECT * FROM ZZZ_Sepa", "ZzzSepa", ds, False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' Sepa_NumReglement is shared by both batch types and goes up on every successful
            ' call.
            iNumReglement = CInt(ds.Tables(0).Rows(0)("Sepa_NumReglement"))
            If bPrelev Then
                ' The SDD and SCT days and counters are tracked separately, so a transfer batch
                ' never advances the debit count. A new day restarts that type's sequence at 1.
                If (iJour = ds.Tables(0).Rows(0)("Sepa_SDD_Jour")) Then
                    iNumDuJour = CInt(ds.Tables(0).Rows(0)("Sepa_SDD_NumDuJour"))
                Else
                    iNumDuJour = 1
                End If
            Else
                If (iJour = ds.Tables(0).Rows(0)("Sepa_SCT_Jour")) Then
                    iNumDuJour = CInt(ds.Tables(0).Rows(0)("Sepa_SCT_NumDuJour"))
                Else
                    iNumDuJour = 1
                End If
            End If

            sSql = "  UPDATE ZZZ_Sepa "
            sSql += " SET "
            sSql += "  Sepa_NumReglement = " & iNumReglement + 1
            If bPrelev Then
                sSql += ", Sepa_SDD_Jour = " & iJour
                sSql += ", Sepa_SDD_NumDuJour = " & iNumDuJour + 1
            Else
                sSql += ", Sepa_SCT_Jour = " & iJour
                sSql += ", Sepa_SCT_NumDuJour = " & iNumDuJour + 1
            End If
            If Not BDD.ExecuteUpdate(sSql, False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            If Not BDD.CommitTransaction(False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If
            bTransactionOk = False

            If Not BDD.Close() Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show("Erreur lors de la récupération des informations de numéro servant à identifier ce lot de transactions." & vbCrLf & vbCrLf & "Détail : " & ex.Message, _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try

        ' Reached only after an exception. Rollback and close failures show their own message.
        ' Every path from here returns False, and the ByRef numbers may already hold values read
        ' before the failure.
        If bTransactionOk Then
            If Not BDD.RollbackTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                Return False
            End If
            If Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                Return False
            End If
        End If

        Return False

    End Function

#End Region

End Class
