' Builds an ISO 20022 pain.001.001.03 SEPA credit transfer as an in-memory XmlDocument. The
' document is for one establishment paying a set of host rows, and it is returned through the
' InfosFichierSepa argument. The group header and a single payment block are created first with
' empty fields. Then one transaction element is added per host row, while the count, the total
' amount and the smallest Hote_Id are accumulated. Those values fill the identifiers and control
' sums of both header and payment block only after the loop. The class fields _DateCompens,
' _TypeDisk and _Etab_Id feed the dates and identifiers.
Imports System.Xml
Imports VELRELIA.Data
Imports VELRELIA.Conversion
Imports VELRELIA.Conversion.Convert
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Donnee
Imports VELRELIA.Config
Imports VELRELIA.Database
Imports VELRELIA.Ressources
Imports VELRELIA.Validation
Imports VELRELIA.Edition
Imports VELRELIA.Edition.CustomReportTableDefinition
Imports VELRELIA.Global
Imports VELRELIA.EspaceNum


Partial Public Class DiskTG

#Region "SEPA SCT"

    ''' <summary>
    ''' Returns True only when the whole tree has been attached to ifs.oDoc. Because ifs is assigned
    ''' inside the Try, a failure after that point leaves a partly built document in ifs while
    ''' returning False.
    ''' </summary>
    Private Function Generer_SEPA_SCT(ByVal drEtab As DataRow, ByVal rowsHote As DataRow(), ByVal sMessageReleveBancaire As String, ByVal sReference2 As String, ByVal bDiskPrelev As Boolean, ByRef ifs As InfosFichierSepa) As Boolean

        ' Direct-debit mode is rejected before ifs is touched, so the caller's ifs keeps whatever
        ' it held.
        If (bDiskPrelev = True) Then
            Return False
        End If

        Try

            Dim sEtabName As String = Format_SEPA(drEtab("Etab_Nom").ToString)
            Dim sEtabNum As String = Format_SEPA(drEtab("EtabInfos_Num_Etab").ToString)

            ' A fresh InfosFichierSepa is created on each call; oDoc2 set to Nothing and
            ' bPrelevement False mark a single transfer document.
            ifs = New InfosFichierSepa
            ifs.bPrelevement = False
            ifs.iNumReglement = 0
            ifs.iNumReglement2 = 0

            ifs.oDoc = New XmlDocument
            ifs.oDoc2 = Nothing

            ' La balise de refence est : Document

            Dim oXmlDeclaration As XmlDeclaration
            oXmlDeclaration = ifs.oDoc.CreateXmlDeclaration("1.0", "UTF-8", String.Empty)
            ifs.oDoc.AppendChild(oXmlDeclaration)

            ' Document
            Dim oDoc As XmlElement = ifs.oDoc.CreateElement("Document")
            oDoc.Attributes.Append(ifs.oDoc.CreateAttribute("xmlns:xsi"))
            oDoc.Attributes("xmlns:xsi").Value = "http://www.w3.org/2001/XMLSchema-instance"
            oDoc.Attributes.Append(ifs.oDoc.CreateAttribute("xmlns"))
            oDoc.Attributes("xmlns").Value = "urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"

            ' CstmrCdtTrfInitn
            Dim oCstmrCdtTrfInitn As XmlElement = ifs.oDoc.CreateElement("CstmrCdtTrfInitn")

            ' GrpHdr
            Dim oGrpHdr As XmlElement = ifs.oDoc.CreateElement("GrpHdr")
            ' Children are appended empty in schema order so their position is fixed now; MsgId,
            ' NbOfTxs and CtrlSum are only known after the loop.
            oGrpHdr.AppendChild(ifs.oDoc.CreateElement("MsgId"))
            oGrpHdr.AppendChild(ifs.oDoc.CreateElement("CreDtTm"))
            oGrpHdr.AppendChild(ifs.oDoc.CreateElement("NbOfTxs"))
            oGrpHdr.AppendChild(ifs.oDoc.CreateElement("CtrlSum"))
            oGrpHdr.AppendChild(ifs.oDoc.CreateElement("InitgPty"))
            oGrpHdr("InitgPty").AppendChild(ifs.oDoc.CreateElement("Nm"))

            oGrpHdr("CreDtTm").InnerText = Now.ToString("yyyy-MM-ddTHH:mm:ss")
            ' The initiating party is "number-name" cut to 70 characters, e.g. a 3-character
            ' number plus an 80-character name gives 84 characters, truncated to 70.
            oGrpHdr("InitgPty")("Nm").InnerText = (sEtabNum & "-" & sEtabName).Substring(0, Math.Min(70, (sEtabNum & "-" & sEtabName).Length))

            ' PmtInf
            Dim oPmtInf As XmlElement = ifs.oDoc.CreateElement("PmtInf")
            oPmtInf.AppendChild(ifs.oDoc.CreateElement("PmtInfId"))
            oPmtInf.AppendChild(ifs.oDoc.CreateElement("PmtMtd"))
            oPmtInf.AppendChild(ifs.oDoc.CreateElement("NbOfTxs"))
            oPmtInf.AppendChild(ifs.oDoc.CreateElement("CtrlSum"))
            oPmtInf.AppendChild(ifs.oDoc.CreateElement("PmtTpInf"))

            oPmtInf("PmtTpInf").AppendChild(ifs.oDoc.CreateElement("SvcLvl"))
            oPmtInf("PmtTpInf")("SvcLvl").AppendChild(ifs.oDoc.CreateElement("Cd"))

            oPmtInf.AppendChild(ifs.oDoc.CreateElement("ReqdExctnDt"))
            oPmtInf.AppendChild(ifs.oDoc.CreateElement("Dbtr"))
            oPmtInf("Dbtr").AppendChild(ifs.oDoc.CreateElement("Nm"))
            oPmtInf.AppendChild(ifs.oDoc.CreateElement("DbtrAcct"))
            oPmtInf("DbtrAcct").AppendChild(ifs.oDoc.CreateElement("Id"))
            oPmtInf("DbtrAcct")("Id").AppendChild(ifs.oDoc.CreateElement("IBAN"))

            oPmtInf.AppendChild(ifs.oDoc.CreateElement("DbtrAgt"))
            oPmtInf("DbtrAgt").AppendChild(ifs.oDoc.CreateElement("FinInstnId"))
            oPmtInf("DbtrAgt")("FinInstnId").AppendChild(ifs.oDoc.CreateElement("BIC"))

            oPmtInf.AppendChild(ifs.oDoc.CreateElement("ChrgBr"))

            oPmtInf("PmtMtd").InnerText = "TRF"
            oPmtInf("PmtTpInf")("SvcLvl")("Cd").InnerText = "SEPA"
            ' _DateCompens is both the requested execution date and the date part of every
            ' identifier below.
            oPmtInf("ReqdExctnDt").InnerText = _DateCompens.ToString("yyyy-MM-dd")
            oPmtInf("Dbtr")("Nm").InnerText = sEtabName.Substring(0, Math.Min(70, sEtabName.Length))
            ' The establishment IBAN is only trimmed, while the BIC is also upper-cased.
            oPmtInf("DbtrAcct")("Id")("IBAN").InnerText = drEtab("EtabRib_Iban").ToString.Trim
            oPmtInf("DbtrAgt")("FinInstnId")("BIC").InnerText = drEtab("EtabRib_Bic").ToString.ToUpper.Trim
            oPmtInf("ChrgBr").InnerText = "SLEV"

            Dim rowHote As DataRow
            Dim oCdtTrfTxInf As XmlElement
            ' Amounts are integers summed without rounding and turned into decimal text only when
            ' written, via AmountToDecimal.
            Dim iMntHote As Integer = 0
            Dim iMontantTotal As Integer = 0
            Dim iNbOfTxs As Integer = 0
            ' Zero means no host seen yet; afterwards it holds the smallest Hote_Id, used in MsgId
            ' and PmtInfId.
            Dim iNumHoteIdLe As Integer = 0

            For Each rowHote In rowsHote

                oCdtTrfTxInf = ifs.oDoc.CreateElement("CdtTrfTxInf")

                oCdtTrfTxInf.AppendChild(ifs.oDoc.CreateElement("PmtId"))
                oCdtTrfTxInf("PmtId").AppendChild(ifs.oDoc.CreateElement("InstrId"))
                oCdtTrfTxInf("PmtId").AppendChild(ifs.oDoc.CreateElement("EndToEndId"))

                oCdtTrfTxInf.AppendChild(ifs.oDoc.CreateElement("Amt"))
                oCdtTrfTxInf("Amt").AppendChild(ifs.oDoc.CreateElement("InstdAmt"))

                oCdtTrfTxInf.AppendChild(ifs.oDoc.CreateElement("CdtrAgt"))
                oCdtTrfTxInf("CdtrAgt").AppendChild(ifs.oDoc.CreateElement("FinInstnId"))
                oCdtTrfTxInf("CdtrAgt")("FinInstnId").AppendChild(ifs.oDoc.CreateElement("BIC"))

                oCdtTrfTxInf.AppendChild(ifs.oDoc.CreateElement("Cdtr"))
                oCdtTrfTxInf("Cdtr").AppendChild(ifs.oDoc.CreateElement("Nm"))

                oCdtTrfTxInf.AppendChild(ifs.oDoc.CreateElement("CdtrAcct"))
                oCdtTrfTxInf("CdtrAcct").AppendChild(ifs.oDoc.CreateElement("Id"))
                oCdtTrfTxInf("CdtrAcct")("Id").AppendChild(ifs.oDoc.CreateElement("IBAN"))

                oCdtTrfTxInf.AppendChild(ifs.oDoc.CreateElement("RmtInf"))
                oCdtTrfTxInf("RmtInf").AppendChild(ifs.oDoc.CreateElement("Ustrd"))

                oCdtTrfTxInf("Amt")("InstdAmt").Attributes.Append(ifs.oDoc.CreateAttribute("Ccy"))
                oCdtTrfTxInf("Amt")("InstdAmt").Attributes("Ccy").Value = "EUR"

                ' A DBNull or non-numeric amount makes CInt throw, which ends the whole build with
                ' False.
                iMntHote = CInt(rowHote.Item("DiskTg_Mnt"))
                iMontantTotal += iMntHote
                iNbOfTxs += 1

                ' For Hote_Id values 42, 17, 30 this holds 42, then 17, and stays 17.
                If iNumHoteIdLe = 0 OrElse iNumHoteIdLe > rowHote.Item("Hote_Id") Then
                    iNumHoteIdLe = CInt(rowHote.Item("Hote_Id"))
                End If

                ' InstrId and EndToEndId get the same value, type/date/h plus host id, e.g.
                ' "3/yyyyMMdd/h17" when _TypeDisk is 3.
                oCdtTrfTxInf("PmtId")("InstrId").InnerText = CStr(CInt(_TypeDisk)) & "/" & _DateCompens.ToString("yyyyMMdd") & "/h" & rowHote.Item("Hote_Id")
                oCdtTrfTxInf("PmtId")("EndToEndId").InnerText = CStr(CInt(_TypeDisk)) & "/" & _DateCompens.ToString("yyyyMMdd") & "/h" & rowHote.Item("Hote_Id")
                ' The comma is replaced by a point so the amount keeps a dot decimal separator
                ' even when the culture formats with a comma.
                oCdtTrfTxInf("Amt")("InstdAmt").InnerText = AmountToDecimal(iMntHote).Replace(",", ".")
                oCdtTrfTxInf("CdtrAgt")("FinInstnId")("BIC").InnerText = rowHote.Item("HoteRib_Bic").ToString.ToUpper.Trim
                ' The holder name is cut to 35 characters before Format_SEPA is applied to it.
                oCdtTrfTxInf("Cdtr")("Nm").InnerText = Format_SEPA(rowHote.Item("HoteRib_Titulaire").ToString.Substring(0, Math.Min(35, rowHote.Item("HoteRib_Titulaire").ToString.Length)))
                ' The host IBAN is written exactly as stored, without trimming.
                oCdtTrfTxInf("CdtrAcct")("Id")("IBAN").InnerText = CStr(rowHote.Item("HoteRib_Iban"))

                ' The NOM_PRENOM placeholder in the bank statement message is replaced by the
                ' host's name before formatting.
                Dim sMsg As String = Format_SEPA(sMessageReleveBancaire.Replace("NOM_PRENOM", CStr(rowHote.Item("Hote_NomPrenom"))))
                Dim sPart1 As String = sMsg.Substring(0, Math.Min(30, sMsg.Length)).PadRight(30)

                Dim sRef2 As String = Format_SEPA(sReference2.Replace("NOM_PRENOM", CStr(rowHote.Item("Hote_NomPrenom"))))
                Dim sPart2 As String = sRef2.Substring(0, Math.Min(30, sRef2.Length)).PadRight(30)

                ' Each of the first three fields is padded or cut to exactly 30 characters, so the
                ' text is 93 characters plus the establishment number and the separators stay at
                ' fixed positions.
                oCdtTrfTxInf("RmtInf")("Ustrd").InnerText = sPart1 & "-" & sPart2 & "-" & sEtabName.Substring(0, Math.Min(30, sEtabName.Length)).PadRight(30) & "-" & sEtabNum

                ' Transactions are appended after ChrgBr, so they follow all the fixed PmtInf
                ' children in row order.
                oPmtInf.AppendChild(oCdtTrfTxInf)

            Next

            ' PmtInfId and MsgId share one value: type/date/e plus establishment id/smallest host
            ' id/count. With no rows it ends in "/0/0", and both control sums are the text
            ' AmountToDecimal gives for zero.
            oPmtInf("PmtInfId").InnerText = CStr(CInt(_TypeDisk)) & "/" & _DateCompens.ToString("yyyyMMdd") & "/e" & CStr(_Etab_Id) & "/" & CStr(iNumHoteIdLe) & "/" & CStr(iNbOfTxs)
            oPmtInf("NbOfTxs").InnerText = CStr(iNbOfTxs)
            oPmtInf("CtrlSum").InnerText = AmountToDecimal(iMontantTotal).Replace(",", ".")

            oGrpHdr("MsgId").InnerText = CStr(CInt(_TypeDisk)) & "/" & _DateCompens.ToString("yyyyMMdd") & "/e" & CStr(_Etab_Id) & "/" & CStr(iNumHoteIdLe) & "/" & CStr(iNbOfTxs)
            oGrpHdr("NbOfTxs").InnerText = CStr(iNbOfTxs)
            oGrpHdr("CtrlSum").InnerText = AmountToDecimal(iMontantTotal).Replace(",", ".")

            ' GrpHdr must precede PmtInf inside CstmrCdtTrfInitn, so the append order matters.
            oCstmrCdtTrfInitn.AppendChild(oGrpHdr)
            oCstmrCdtTrfInitn.AppendChild(oPmtInf)

            oDoc.AppendChild(oCstmrCdtTrfInitn)

            ifs.oDoc.AppendChild(oDoc)

            Return True

        Catch ex As Exception
            ' Every exception is swallowed here, so the caller sees only False without the cause.
            Return False
        End Try

    End Function

#End Region

End Class
