' Builds SEPA direct-debit initiation XML in the ISO 20022 pain.008.001.02 layout for one
' establishment, from its row and the rows of the hosts to be debited. The generator makes up to
' two passes. The first covers rows flagged as first collections (FRST), and the second covers the
' remaining recurring ones (RCUR). Each pass builds its own XmlDocument, stored in ifs.oDoc and
' ifs.oDoc2, and sets the class fields sPaymentInfIdFrst and sPaymentInfIdRcur. File counters come
' from InitInfosSepa and each debtor's mandate comes from Sepa.GetInfosMandat. Either lookup
' failing, any exception, or the user declining the two-file warning makes the result False.
Imports VELRELIA.Global

Partial Public Class DiskTG

#Region "SEPA - SDD"

    Private Function Generer_SEPA_SDD(ByVal drEtab As DataRow, ByVal rowsHote As DataRow(), ByVal sMessageReleveBancaire As String, ByVal sReference2 As String, ByVal bDiskPrelev As Boolean, ByRef ifs As InfosFichierSepa) As Boolean

        ' When direct-debit output is disabled the method returns False at once, before ifs is
        ' replaced, so the caller's ifs is left untouched.
        If Not bDiskPrelev Then Return False

        Dim bSucces As Boolean = True
        Dim bFRST As Boolean = True
        ifs = New InfosFichierSepa
        ifs.bPrelevement = -1

        ifs.iNumReglement = 0
        ifs.iNumReglement2 = 0
        ifs.oDoc = Nothing
        ifs.oDoc2 = Nothing

        ' These placeholder texts stay in the class fields when no FRST or RCUR document gets
        ' built, so later readers of the fields see them instead of an identifier.
        sPaymentInfIdFrst = "[Pas de FRST]"
        sPaymentInfIdRcur = "[Pas de RCUR]"

        Try

' Target of both GoTo jumps: execution comes back here once for the FRST pass and once for the
' RCUR pass. Each pass re-runs the Dim initialisers and starts a fresh XmlDocument.
Redo:
            '---FRST---
            Dim bHasFrst As Boolean = False
            Dim dr As DataRow
            ' FRST pass: if no row has DiskTG_Sepa_SDD_Frst set, skip straight to the RCUR pass
            ' without building an empty document.
            If bFRST Then
                For Each dr In rowsHote
                    If CBool(dr("DiskTG_Sepa_SDD_Frst")) Then bHasFrst = True : Exit For
                Next
                If Not bHasFrst Then bFRST = False : GoTo Redo
            Else
                ' RCUR pass: if every row is FRST, return True here. Any FRST document already
                ' stored in ifs.oDoc is kept, and the two-file confirmation further down is never
                ' reached.
                For Each dr In rowsHote
                    If Not dr("DiskTG_Sepa_SDD_Frst") Then bHasFrst = True : Exit For
                Next
                If Not bHasFrst Then Return True
            End If
            '---/FRST---

            Dim oDoc As Object = New Xml.XmlDocument

            'Récup des infos concernant l'étab
            Dim sNomEtab As String = VELRELIA.Conversion.Convert.Format_SEPA(drEtab("Etab_Nom").ToString)
            Dim sNumEtab As String = VELRELIA.Conversion.Convert.Format_SEPA(drEtab("EtabInfos_Num_Etab").ToString)
            Dim sDebiteurLibelle As String = VELRELIA.Conversion.Convert.Format_SEPA(drEtab("EtabTeneurCompte_Intitule").ToString)

            'Récup des infos concernant le fichier
            Dim iNumDisk As Integer = 0
            Dim iNumReglement As Integer = 0
            Dim iNumHote As Integer = 0
            ' iNumReglement, iNumDisk and iNumHote are all read afterwards to build MsgId, CreDtTm
            ' and PmtInfId, so this call must fill them. It receives bFRST, so each pass gets its
            ' own values, and a False result aborts the whole generation.
            If Not InitInfosSepa(drEtab, rowsHote, True, bFRST, iNumReglement, iNumDisk, iNumHote) Then Return False

            Dim TypeCompteEtab As TypeCompteEtab = CType(drEtab("EtabRib_TypeCompte"), TypeCompteEtab)

            ' Default MsgId. Substring(0, 7) needs sNumEtab to hold at least 7 characters; a
            ' shorter value throws, and the Catch turns that into False. The Recette and
            ' PaiementIndependant branches below replace this value.
            Dim sMsgId As String = sNumEtab & "-DFT-SDD-" & iNumDisk.ToString("00000") & "-" & iNumHote.ToString("000") & "-F" & sNumEtab.Substring(0, 7)
            Dim sFrstRcur As String = IIf(bFRST, "FRST", "RCUR")

            Dim sSeqType As String = "1D" 'Minimum avant J + 5 pour un compte en "D", soit 3 jours ouvrés après J
            ' The 5-digit disk number encodes the creation date: the first two digits are years
            ' after 2000, the last three are the day of the year. For example, 24015 gives 2024
            ' plus 15 − 1 days from January 1, i.e. January 15, 2024, combined with the current
            ' clock time.
            Dim dtCreDtTm As Date = New Date(2000 + CInt(iNumDisk.ToString("00000").Substring(0, 2)), 1, 1, Now.Hour, Now.Minute, Now.Second).AddDays(CInt(iNumDisk.ToString("00000").Substring(2, 3)) - 1)

            'Compte de recette
            If TypeCompteEtab = TypeCompteEtab.Recette Then

                ' Uses the first three characters of the account-holder code, or "000" when it is
                ' shorter. For example, code "0751234", disk 24015 and host 3 give
                ' "TGCPT075-SPL-SDD-24015-003".
                If drEtab("EtabTeneurCompte_Codique").ToString.Length >= 3 Then
                    sMsgId = "TGCPT" & drEtab("EtabTeneurCompte_Codique").ToString.Substring(0, 3) & "-SPL-SDD-" & iNumDisk.ToString("00000") & "-" & iNumHote.ToString("000")
                Else
                    sMsgId = "TGCPT000-SPL-SDD-" & iNumDisk.ToString("00000") & "-" & iNumHote.ToString("000")
                End If

                sSeqType = "1O" 'Minimum avant J + 2 pour un compte en "O", soit J
            ElseIf TypeCompteEtab = TypeCompteEtab.PaiementIndependant Then

                If drEtab("EtabTeneurCompte_Codique").ToString.Length >= 3 Then
                    sMsgId = "TGDFT" & drEtab("EtabTeneurCompte_Codique").ToString.Substring(0, 3) & "-DFT-SDD-" & iNumDisk.ToString("00000") & "-" & iNumHote.ToString("000")
                Else
                    sMsgId = "TGDFT000-DFT-SDD-" & iNumDisk.ToString("00000") & "-" & iNumHote.ToString("000")
                End If

            End If

            'Générer PmtInfId pour l'étab
            Dim sPmtInfId As String = sSeqType & drEtab("EtabTeneurCompte_Codique") & "-GFC" & iNumDisk.ToString("00000").Substring(0, 2) & "-" & sNumEtab & "-" & iNumReglement.ToString("000")

            'Déclaration des objets
            Dim xmlEnTeteXML As System.Xml.XmlDeclaration = oDoc.CreateXmlDeclaration("1.0", "UTF-8", String.Empty)
            oDoc.AppendChild(xmlEnTeteXML)

            Dim xmlDocument As Xml.XmlElement = oDoc.CreateElement("Document")
            ' The namespace declarations are added as plain attributes while the elements
            ' themselves are created without a namespace, so the namespace only shows up as
            ' literal attributes in the output.
            xmlDocument.Attributes.Append(oDoc.CreateAttribute("xmlns:xsi"))
            xmlDocument.Attributes("xmlns:xsi").Value = "http://www.w3.org/2001/XMLSchema-instance"
            xmlDocument.Attributes.Append(oDoc.CreateAttribute("xmlns"))
            xmlDocument.Attributes("xmlns").Value = "urn:iso:std:iso:20022:tech:xsd:pain.008.001.02"
            Dim xmlCstmrDrctDbtInitn As Xml.XmlElement = oDoc.CreateElement("CstmrDrctDbtInitn")
            Dim xmlGrpHdr As Xml.XmlElement = oDoc.CreateElement("GrpHdr")
            ' The skeleton is created first and filled afterwards by name through the XmlElement
            ' child indexer, which returns the first child with that name. The AppendChild order
            ' fixes the element order that the pain.008 schema checks.
            xmlGrpHdr.AppendChild(oDoc.CreateElement("MsgId"))
            xmlGrpHdr.AppendChild(oDoc.CreateElement("CreDtTm"))
            xmlGrpHdr.AppendChild(oDoc.CreateElement("NbOfTxs"))
            xmlGrpHdr.AppendChild(oDoc.CreateElement("CtrlSum"))
            xmlGrpHdr.AppendChild(oDoc.CreateElement("InitgPty"))
            xmlGrpHdr("InitgPty").AppendChild(oDoc.CreateElement("Nm"))
            Dim xmlPmtInf As Xml.XmlElement = oDoc.CreateElement("PmtInf")

            'Affecter les valeurs concernant l'étab
            xmlGrpHdr("MsgId").InnerText = sMsgId
            xmlGrpHdr("CreDtTm").InnerText = dtCreDtTm.ToString("yyyy-MM-ddTHH:mm:ss")
            ' Initiating-party name is "number-name" cut to at most 70 characters; the same
            ' expression is reused for UltmtCdtr.
            xmlGrpHdr("InitgPty")("Nm").InnerText = (sNumEtab & "-" & sNomEtab).Substring(0, Math.Min(70, (sNumEtab & "-" & sNomEtab).Length))

            'Contenu de l'élément PmtInf
            xmlPmtInf.AppendChild(oDoc.CreateElement("PmtInfId"))
            xmlPmtInf.AppendChild(oDoc.CreateElement("PmtMtd"))
            ' For RecetteComplementaire accounts, BtchBookg, NbOfTxs and CtrlSum are left out of
            ' PmtInf. The same three conditions at the end must stay identical, or the indexer
            ' there returns Nothing and setting InnerText throws.
            If TypeCompteEtab <> TypeCompteEtab.RecetteComplementaire Then xmlPmtInf.AppendChild(oDoc.CreateElement("BtchBookg"))
            If TypeCompteEtab <> TypeCompteEtab.RecetteComplementaire Then xmlPmtInf.AppendChild(oDoc.CreateElement("NbOfTxs"))
            If TypeCompteEtab <> TypeCompteEtab.RecetteComplementaire Then xmlPmtInf.AppendChild(oDoc.CreateElement("CtrlSum"))
            xmlPmtInf.AppendChild(oDoc.CreateElement("PmtTpInf"))
            xmlPmtInf("PmtTpInf").AppendChild(oDoc.CreateElement("SvcLvl"))
            xmlPmtInf("PmtTpInf")("SvcLvl").AppendChild(oDoc.CreateElement("Cd"))
            xmlPmtInf("PmtTpInf").AppendChild(oDoc.CreateElement("LclInstrm"))
            xmlPmtInf("PmtTpInf")("LclInstrm").AppendChild(oDoc.CreateElement("Cd"))
            xmlPmtInf("PmtTpInf").AppendChild(oDoc.CreateElement("SeqTp"))

            xmlPmtInf.AppendChild(oDoc.CreateElement("ReqdColltnDt"))
            xmlPmtInf.AppendChild(oDoc.CreateElement("Cdtr"))
            xmlPmtInf("Cdtr").AppendChild(oDoc.CreateElement("Nm"))
            xmlPmtInf.AppendChild(oDoc.CreateElement("CdtrAcct"))
            xmlPmtInf("CdtrAcct").AppendChild(oDoc.CreateElement("Id"))
            xmlPmtInf("CdtrAcct")("Id").AppendChild(oDoc.CreateElement("IBAN"))
            xmlPmtInf.AppendChild(oDoc.CreateElement("CdtrAgt"))
            xmlPmtInf("CdtrAgt").AppendChild(oDoc.CreateElement("FinInstnId"))
            xmlPmtInf("CdtrAgt")("FinInstnId").AppendChild(oDoc.CreateElement("BIC"))

            xmlPmtInf.AppendChild(oDoc.CreateElement("UltmtCdtr"))
            xmlPmtInf("UltmtCdtr").AppendChild(oDoc.CreateElement("Nm"))

            xmlPmtInf("UltmtCdtr").AppendChild(oDoc.CreateElement("Id"))
            xmlPmtInf("UltmtCdtr")("Id").AppendChild(oDoc.CreateElement("OrgId"))
            xmlPmtInf("UltmtCdtr")("Id")("OrgId").AppendChild(oDoc.CreateElement("Othr"))
            xmlPmtInf("UltmtCdtr")("Id")("OrgId")("Othr").AppendChild(oDoc.CreateElement("Id"))

            xmlPmtInf.AppendChild(oDoc.CreateElement("ChrgBr"))
            xmlPmtInf.AppendChild(oDoc.CreateElement("CdtrSchmeId"))
            xmlPmtInf("CdtrSchmeId").AppendChild(oDoc.CreateElement("Id"))
            xmlPmtInf("CdtrSchmeId")("Id").AppendChild(oDoc.CreateElement("PrvtId"))
            xmlPmtInf("CdtrSchmeId")("Id")("PrvtId").AppendChild(oDoc.CreateElement("Othr"))
            xmlPmtInf("CdtrSchmeId")("Id")("PrvtId")("Othr").AppendChild(oDoc.CreateElement("Id"))
            xmlPmtInf("CdtrSchmeId")("Id")("PrvtId")("Othr").AppendChild(oDoc.CreateElement("SchmeNm"))
            xmlPmtInf("CdtrSchmeId")("Id")("PrvtId")("Othr")("SchmeNm").AppendChild(oDoc.CreateElement("Prtry"))

            'Affecter les valeurs concernant les bénéficiaires
            xmlPmtInf("PmtInfId").InnerText = sPmtInfId
            xmlPmtInf("PmtMtd").InnerText = "DD"
            xmlPmtInf("PmtTpInf")("SvcLvl")("Cd").InnerText = "SEPA"
            xmlPmtInf("PmtTpInf")("LclInstrm")("Cd").InnerText = "CORE"
            xmlPmtInf("PmtTpInf")("SeqTp").InnerText = sFrstRcur
            ' The collection date comes from the class field _DateCompens, not from any row, so it
            ' must be set before this method runs.
            xmlPmtInf("ReqdColltnDt").InnerText = _DateCompens.ToString("yyyy-MM-dd")
            xmlPmtInf("Cdtr")("Nm").InnerText = sDebiteurLibelle.Substring(0, Math.Min(70, sDebiteurLibelle.Length))
            xmlPmtInf("CdtrAcct")("Id")("IBAN").InnerText = drEtab("EtabTeneurCompte_Iban").ToString.Trim
            xmlPmtInf("CdtrAgt")("FinInstnId")("BIC").InnerText = drEtab("EtabTeneurCompte_Bic").ToString.Trim
            xmlPmtInf("UltmtCdtr")("Nm").InnerText = (sNumEtab & "-" & sNomEtab).Substring(0, Math.Min(70, (sNumEtab & "-" & sNomEtab).Length))
            ' The establishment's own IBAN is used as the ultimate creditor's other identifier,
            ' and its ICS value is used as the creditor scheme identifier two lines below.
            xmlPmtInf("UltmtCdtr")("Id")("OrgId")("Othr")("Id").InnerText = drEtab("EtabRib_Iban").ToString.Trim
            xmlPmtInf("ChrgBr").InnerText = "SLEV"
            xmlPmtInf("CdtrSchmeId")("Id")("PrvtId")("Othr")("Id").InnerText = drEtab("EtabRib_Ics").ToString.Trim
            xmlPmtInf("CdtrSchmeId")("Id")("PrvtId")("Othr")("SchmeNm")("Prtry").InnerText = "SEPA"

            'Boucler pour charger chaque 'DrctDbtTxInf'
            Dim iNbLignesSDD As Integer = 0
            ' Amounts are summed as integers and only turned into decimal text when written. The
            ' comma-to-dot replacement forces a dot separator whatever AmountToDecimal produces.
            Dim iMontant As Integer = 0
            Dim iCumulMontant As Integer = 0
            Dim iCumulLignes As Integer = 0
            Dim iFromHoteId As Integer = 0
            For Each drHote As DataRow In rowsHote
                ' Same split as the pass test above: the FRST pass keeps flagged rows and the RCUR
                ' pass keeps the others, so each host lands in exactly one of the two documents.
                If (bFRST AndAlso CBool(drHote("DiskTG_Sepa_SDD_Frst"))) OrElse (Not bFRST AndAlso Not drHote("DiskTG_Sepa_SDD_Frst")) Then

                    iNbLignesSDD += 1

                    'Création d'un élément 'DrctDbtTxInf' pour chaque bénéficiaire
                    Dim xmlDrctDbtTxInf As Xml.XmlElement = oDoc.CreateElement("DrctDbtTxInf")
                    xmlDrctDbtTxInf.AppendChild(oDoc.CreateElement("PmtId"))
                    xmlDrctDbtTxInf("PmtId").AppendChild(oDoc.CreateElement("EndToEndId"))
                    xmlDrctDbtTxInf.AppendChild(oDoc.CreateElement("InstdAmt"))

                    'DrctDbtTx
                    xmlDrctDbtTxInf.AppendChild(oDoc.CreateElement("DrctDbtTx"))
                    xmlDrctDbtTxInf("DrctDbtTx").AppendChild(oDoc.CreateElement("MndtRltdInf"))
                    xmlDrctDbtTxInf("DrctDbtTx")("MndtRltdInf").AppendChild(oDoc.CreateElement("MndtId"))
                    xmlDrctDbtTxInf("DrctDbtTx")("MndtRltdInf").AppendChild(oDoc.CreateElement("DtOfSgntr"))
                    xmlDrctDbtTxInf("DrctDbtTx")("MndtRltdInf").AppendChild(oDoc.CreateElement("AmdmntInd"))

                    'DbtrAgt
                    xmlDrctDbtTxInf.AppendChild(oDoc.CreateElement("DbtrAgt"))
                    xmlDrctDbtTxInf("DbtrAgt").AppendChild(oDoc.CreateElement("FinInstnId"))
                    xmlDrctDbtTxInf("DbtrAgt")("FinInstnId").AppendChild(oDoc.CreateElement("BIC"))

                    'Dbtr
                    xmlDrctDbtTxInf.AppendChild(oDoc.CreateElement("Dbtr"))
                    xmlDrctDbtTxInf("Dbtr").AppendChild(oDoc.CreateElement("Nm"))

                    'DbtrAcct
                    xmlDrctDbtTxInf.AppendChild(oDoc.CreateElement("DbtrAcct"))
                    xmlDrctDbtTxInf("DbtrAcct").AppendChild(oDoc.CreateElement("Id"))
                    xmlDrctDbtTxInf("DbtrAcct")("Id").AppendChild(oDoc.CreateElement("IBAN"))

                    'RmtInf
                    xmlDrctDbtTxInf.AppendChild(oDoc.CreateElement("RmtInf"))
                    xmlDrctDbtTxInf("RmtInf").AppendChild(oDoc.CreateElement("Ustrd"))

                    xmlDrctDbtTxInf("InstdAmt").Attributes.Append(oDoc.CreateAttribute("Ccy"))
                    xmlDrctDbtTxInf("InstdAmt").Attributes("Ccy").Value = "EUR"

                    'Stocker les infos 
                    iMontant = CInt(drHote("DiskTg_Mnt"))
                    iCumulMontant += iMontant
                    iCumulLignes += 1
                    If iFromHoteId = 0 OrElse iFromHoteId > drHote("Hote_Id") Then iFromHoteId = CInt(drHote("Hote_Id"))

                    'Retrouver le mandat du bénéficiaire
                    Dim sMandatNum As String = Nothing
                    Dim dateSignature As New Date
                    ' A host without mandate data aborts generation of both files. A signature
                    ' date still equal to the default Date value triggers an error message naming
                    ' the host and returns False.
                    If Not Sepa.GetInfosMandat(CInt(drHote("Hote_Id")), sMandatNum, dateSignature) Then Return False
                    If dateSignature = Nothing Then MessageBox.Show("La date de signature de mandat de '" & drHote("Hote_NomPrenom") & "' doit être renseignée.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False

                    ' The line counter only advances for rows of the current pass, so EndToEndId
                    ' runs "-001", "-002", … within each document.
                    xmlDrctDbtTxInf("PmtId")("EndToEndId").InnerText = sPmtInfId & "-" & iNbLignesSDD.ToString("000")
                    xmlDrctDbtTxInf("InstdAmt").InnerText = Conversion.Convert.AmountToDecimal(iMontant).Replace(",", ".")

                    ' The mandate number is cut to 35 characters before formatting; the debtor
                    ' name two lines below is cut to 70.
                    xmlDrctDbtTxInf("DrctDbtTx")("MndtRltdInf")("MndtId").InnerText = Conversion.Convert.Format_SEPA(sMandatNum.Substring(0, Math.Min(35, sMandatNum.Length)))
                    xmlDrctDbtTxInf("DrctDbtTx")("MndtRltdInf")("DtOfSgntr").InnerText = dateSignature.ToString("yyyy-MM-dd")
                    xmlDrctDbtTxInf("DrctDbtTx")("MndtRltdInf")("AmdmntInd").InnerText = "false"

                    xmlDrctDbtTxInf("DbtrAgt")("FinInstnId")("BIC").InnerText = drHote("HoteRib_Bic").ToString.ToUpper.Trim 'BIC

                    xmlDrctDbtTxInf("Dbtr")("Nm").InnerText = Conversion.Convert.Format_SEPA(drHote("HoteRib_Titulaire").ToString.Substring(0, Math.Min(70, drHote("HoteRib_Titulaire").ToString.Length)))
                    xmlDrctDbtTxInf("DbtrAcct")("Id")("IBAN").InnerText = drHote("HoteRib_Iban").ToString.ToUpper.Trim
                    xmlDrctDbtTxInf("RmtInf")("Ustrd").InnerText = "false"

                    ' The remittance text is four fields joined by "-": the bank-statement message
                    ' and the second reference, each with NOM_PRENOM replaced by the host's name,
                    ' then the establishment name, each truncated or padded to exactly 30
                    ' characters, and finally the establishment number. With a 7-character number
                    ' this gives 30+1+30+1+30+1+7 = 100 characters.
                    Dim sReference As String = Conversion.Convert.Format_SEPA(sMessageReleveBancaire.Replace("NOM_PRENOM", CStr(drHote("Hote_NomPrenom"))))
                    sReference = sReference.Substring(0, Math.Min(30, sReference.Length)).PadRight(30)
                    Dim sReference2b As String = Conversion.Convert.Format_SEPA(sReference2.Replace("NOM_PRENOM", CStr(drHote("Hote_NomPrenom"))))
                    sReference2b = sReference2b.Substring(0, Math.Min(30, sReference2b.Length)).PadRight(30)
                    xmlDrctDbtTxInf("RmtInf")("Ustrd").InnerText = sReference & "-" & sReference2b & "-" & sNomEtab.Substring(0, Math.Min(30, sNomEtab.Length)).PadRight(30) & "-" & sNumEtab

                    xmlPmtInf.AppendChild(xmlDrctDbtTxInf)

                End If

            Next

            ' Group-header totals can only be written after the loop, once every selected row has
            ' been counted and summed.
            xmlGrpHdr("NbOfTxs").InnerText = CStr(iCumulLignes)
            xmlGrpHdr("CtrlSum").InnerText = Conversion.Convert.AmountToDecimal(iCumulMontant).Replace(",", ".")

            If TypeCompteEtab <> TypeCompteEtab.RecetteComplementaire Then xmlPmtInf("BtchBookg").InnerText = "true"
            If TypeCompteEtab <> TypeCompteEtab.RecetteComplementaire Then xmlPmtInf("NbOfTxs").InnerText = CStr(iCumulLignes)
            If TypeCompteEtab <> TypeCompteEtab.RecetteComplementaire Then xmlPmtInf("CtrlSum").InnerText = Conversion.Convert.AmountToDecimal(iCumulMontant).Replace(",", ".")

            ' GrpHdr must be appended before PmtInf to respect schema order, and the tree is
            ' attached to the document only once it is complete.
            xmlCstmrDrctDbtInitn.AppendChild(xmlGrpHdr) 'On rajoute le groupement des informations d'entête du fichier XML 
            xmlCstmrDrctDbtInitn.AppendChild(xmlPmtInf)

            xmlDocument.AppendChild(xmlCstmrDrctDbtInitn)
            oDoc.AppendChild(xmlDocument)

            'Si FRST alors Redo on en fait suivre un
            If bFRST Then ifs.oDoc = CType(oDoc, Xml.XmlDocument) : ifs.iNumReglement = iNumReglement : sPaymentInfIdFrst = sPmtInfId : bFRST = False : GoTo Redo

            '---/FRST---

            ifs.oDoc2 = CType(oDoc, Xml.XmlDocument)
            ifs.iNumReglement2 = iNumReglement
            sPaymentInfIdRcur = sPmtInfId

            ' When both a FRST and an RCUR file exist, the user is warned that two files must be
            ' sent. Any answer other than Yes returns False, though both documents stay in ifs.
            If ifs.oDoc IsNot Nothing AndAlso ifs.oDoc2 IsNot Nothing AndAlso MessageBox.Show("Votre liste de prélèvements va donner lieu à 2 fichiers." & vbCrLf & "Ceci est tout à fait normal mais pensez bien à transmettre les 2 fichiers (chaque fichier aura également son bordereau de transmission d'imprimé)." & vbCrLf & vbCrLf & "Etes-vous sûr de vouloir continuer ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Return False

            bSucces = True

        Catch ex As Exception
            ' Any exception, including one raised by a too-short Substring, ends with False and
            ' shows no message.
            bSucces = False
        End Try

        ' True means the documents present in ifs were built. Either document can be Nothing when
        ' no row of that kind existed.
        Return bSucces

    End Function

#End Region

End Class
