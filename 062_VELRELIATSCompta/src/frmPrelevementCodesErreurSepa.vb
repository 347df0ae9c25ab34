' Shows a fixed reference table of SEPA direct debit error codes, built in memory when the form
' loads, with no database read. The load handler calls one routine that creates a single-table
' DataSet, fills it row by row through AjouterLigne and binds it to the grid. Only then does
' ModifGridPrelevementCodesErreurSepa style the band. It needs the bound rows because it reads
' each row's four Boolean flags and turns them into check-mark images in extra unbound columns.
' All three steps run between BeginUpdate and EndUpdate.
Imports System.Resources
Imports VELRELIA.ControlsLook
Imports VELRELIA.Ressources
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Graphisme
Imports VELRELIA.Forms

''' -----------------------------------------------------------------------------
''' Project	 : VELRELIA.TSCompta
''' Class	 : Parametres.frmPrelevementCodesErreurSepa
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Ce formulaire permet d'afficher la liste des codes d'erreur de fichiers de prélèvements SEPA.
''' </summary>
''' -----------------------------------------------------------------------------
Public Class frmPrelevementCodesErreurSepa
    Inherits FormTS

#Region "Déclaration des variables"

    ''' <summary>
    ''' Column captions come from this resource set, with keys of the form "FormName.ColumnKey", for
    ''' example "frmPrelevementCodesErreurSepa.CodeISO".
    ''' </summary>
    Dim rmLibelle As New ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", System.Reflection.Assembly.GetAssembly(GetType(VELRELIA.Ressources.Ressources)))

#End Region

#Region "Méthodes principales"

    ''' <summary>
    ''' The grid is filled once, at load. Nothing reloads it afterwards.
    ''' </summary>
    Private Sub frmPrelevementCodesErreurSepa_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SelectListePrelevementCodesErreurSepa()
    End Sub

#End Region

#Region "Méthodes internes"

    ''' <summary>
    ''' The DataSet is local and lives on only through the grid binding. "Names" is added without a
    ''' type, so it takes the DataColumn default of String. Every later access uses Tables(0), the
    ''' only table.
    ''' </summary>
    Private Sub SelectListePrelevementCodesErreurSepa()

        Dim objDSListePrelevementCodesErreurSepa As DataSet = New DataSet
        objDSListePrelevementCodesErreurSepa.Tables.Add("SepaErrorCode")
        objDSListePrelevementCodesErreurSepa.Tables(0).Columns.Add("CodeISO", GetType(String))
        objDSListePrelevementCodesErreurSepa.Tables(0).Columns.Add("Names")
        objDSListePrelevementCodesErreurSepa.Tables(0).Columns.Add("CodeCFONB", GetType(Integer))
        objDSListePrelevementCodesErreurSepa.Tables(0).Columns.Add("IsReject", GetType(Boolean))
        objDSListePrelevementCodesErreurSepa.Tables(0).Columns.Add("IsReturn", GetType(Boolean))
        objDSListePrelevementCodesErreurSepa.Tables(0).Columns.Add("IsRefund", GetType(Boolean))
        objDSListePrelevementCodesErreurSepa.Tables(0).Columns.Add("IsReversal", GetType(Boolean))

        ' The arguments are, in order: ISO code, ISO name, SEPA reason in English, CFONB label in
        ' French, CFONB number, then the reject, return, refund and reversal flags. AC01, for
        ' example, is flagged reject and return only.
        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "AC01", "IncorrectAccountNumber", "Account Identifier incorrect", "Coord. Banc. inexploitable", 12, True, True, False, False)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "AC04", "ClosedAccountNumber", "Account closed", "Compte soldé clôturé viré / Compte clôturé", 14, True, True, False, False)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "AC06", "BlockedAccount", "Account blocked (SCT-SDD) / Account blocked for SDD by the debtor", "Opposition sur compte / Compte bloqué - Prélèvement SEPA interdit par le débiteur sur ce compte", 34, True, True, False, False)

        ' CFONB numbers are not unique: AG01 and FF05 both use 99, and RR01 to RR04 all use 62.
        ' The CodeISO value is what tells rows apart.
        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "AG01", "TransactionForbidden", "SDD forbidden on this account for regulatory reason", "Opération non admise", 99, True, True, False, False)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "AG02", "InvalidBankOperationCode", "Reject (SCT-SDD) / Return (SDD) : Operation / Transaction code incorrect / Invalid file format", "Code opération incorrect", 52, True, True, False, False)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "AM04", "InsufficientFunds", "Insufficient funds", "Provision insuffisante", 20, True, True, False, False)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "AM05", "Duplication", "Duplicate collection (SDD)", "Doublon", 64, True, True, False, True)

        ' BE05 passes an empty SEPA reason, so the italic middle line of its Names cell is blank
        ' between the bold name and the blue label.
        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "BE05", "UnrecognisedInitiatingParty", "", "Emetteur non reconnu", 18, True, True, False, False)

        ' This code contains its own line break. After AjouterLigne adds its leading break, the
        ' cell holds three lines: an empty one, "FF01" and "(Ex MD03)".
        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                   "FF01" & vbCrLf & "(Ex MD03)", "InvalidFileFormat", "Operation/Transaction code incorrect, invalid file format", "Format invalide", 57, True, False, False, False)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "FF05", "InvalidLocalInstrumentCode", "Direct Debit type incorrect", "Type de prélèvement incorrect", 99, True, True, False, False)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "MD01", "NoMandate", "No valid mandate", "Pas d’autorisation / Absence de mandat", 31, True, True, True, False)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "MD02", "MissingMandatoryInformationInMandat", "Mandate data missing or incorrect", "Donnée mandat incorrecte", 66, True, False, False, False)

        ' MD06 is the only row whose reject flag is False; only its refund flag is set.
        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "MD06", "RefundRequestByEndCustomer", "Disputed authorised transaction", "Contestation débiteur / Contestation d’une opération autorisée", 80, False, False, True, False)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "MD07", "EndCustomerDeceased", "Debtor deceased (SDD)", "Titulaire décédé", 35, True, True, False, False)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "MS02", "NotSpecifiedReasonCustomerGenerated", "Refusal by debtor (SDD - Reject/Return) / Reason not specified (SDD - Reversal)", "Sur ordre du client / Refus du débiteur", 58, True, True, False, True)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "MS03", "NotSpecifiedReasonAgentGenerated", "Reason not specified", "Raison non communiquée", 59, True, True, False, True)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "RC01", "BankIdentifierIncorrect", "Bank identifier incorrect (i.e invalid BIC)", "Code banque incorrect / Identifiant bancaire incorrect", 60, True, True, False, False)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "RR01", "MissingDebtorAccountorIdentification", "Regulatory Reason", "Motif réglementaire", 62, True, True, False, False)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "RR02", "MissingDebtorNameorAddress", "Regulatory Reason", "Motif réglementaire", 62, True, True, False, False)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "RR03", "MissingCreditorNameorAddress", "Regulatory Reason", "Motif réglementaire", 62, True, True, False, False)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                   "RR04", "RegulatoryReason", "Regulatory Reason", "Motif réglementaire", 62, True, True, False, False)

        AjouterLigne(objDSListePrelevementCodesErreurSepa.Tables(0), _
                    "SL01", "SpecificServiceOfferedByDebtorAgent", "Due to specific service offered by the debtor agent", "Service spécifique", 63, True, True, False, False)

        ' ModifGrid has to run after RempliGrid, because it reads Bands(0) and the bound rows.
        ' Wrapping both in BeginUpdate/EndUpdate keeps the grid from repainting after each column
        ' and cell change.
        Me.grdPrelevementCodesErreurSepa.BeginUpdate()
        Me.grdPrelevementCodesErreurSepa.RempliGrid(objDSListePrelevementCodesErreurSepa, True, False, False, False)
        ModifGridPrelevementCodesErreurSepa()
        Me.grdPrelevementCodesErreurSepa.EndUpdate()
    End Sub

    ''' <summary>
    ''' Builds one row of the table passed in and appends it. All seven columns are set, so none of
    ''' the flag cells is left null for the CBool checks in ModifGrid.
    ''' </summary>
    Private Sub AjouterLigne(ByRef dt As DataTable, ByVal sCodeISO As String, ByVal sISOName As String, ByVal sSEPAReason As String, ByVal sLibCFONB As String, ByVal iCodeCFONB As Integer, _
                             ByVal bRejet As Boolean, ByVal bReturn As Boolean, ByVal bRefund As Boolean, ByVal bReversal As Boolean)
        Dim dr As DataRow

        dr = dt.NewRow()
        ' The leading line break pushes the code down to the cell's second line. That places it
        ' level with the middle line of the three-line Names cell once CodeISO is multiline.
        dr("CodeISO") = vbCrLf & sCodeISO
        ' The three texts are joined as formatted-text markup: bold ISO name, italic SEPA reason,
        ' blue CFONB label, each separated by <br/>. The tags only render because ModifGrid sets
        ' this column's style to FormattedText. The texts are inserted as they are, so any markup
        ' characters inside them would also be read as markup.
        dr("Names") = "<b>" & sISOName & "</b>" & "<br/>" & _
                      "<i>" & sSEPAReason & "</i>" & "<br/>" & _
                      "<font color=""#0000FF"">" & sLibCFONB & "</font>"
        dr("CodeCFONB") = iCodeCFONB
        dr("IsReject") = bRejet
        dr("IsReturn") = bReturn
        dr("IsRefund") = bRefund
        dr("IsReversal") = bReversal
        dt.Rows.Add(dr)
    End Sub

    ''' <summary>
    ''' Shapes the already bound grid in several steps. It adds the image columns, sets captions and
    ''' alignment, hides the raw flags, fills the images from the flags, then sets header height and
    ''' widths.
    ''' </summary>
    Private Sub ModifGridPrelevementCodesErreurSepa()
        Dim objBand As UltraGridBand
        Dim objColumn As UltraGridColumn
        Dim objColumnEnumerator As Infragistics.Win.UltraWinGrid.ColumnEnumerator
        Dim objRow As UltraGridRow
        Dim objRowEnumerator As RowEnumerator

        ' The DataSet has one table, so there is only one band.
        objBand = Me.grdPrelevementCodesErreurSepa.Bands(0)

        'Ajout des colonnes logos
        If Not objBand.Columns.Exists("IsReject_Img") Then
            ' Each image column is added only when missing, so running this again on the same band
            ' does not duplicate it.
            objBand.Columns.Add("IsReject_Img")
            objBand.Columns("IsReject_Img").DataType = GetType(Byte()) 'Mettre le type de données byte() sinon le grid positionnera les images verticalement
            objBand.Columns("IsReject_Img").Editor = New EmbeddableImageRenderer 'Permet de voir les images en design
        End If

        If Not objBand.Columns.Exists("IsReturn_Img") Then
            objBand.Columns.Add("IsReturn_Img")
            objBand.Columns("IsReturn_Img").DataType = GetType(Byte()) 'Mettre le type de données byte() sinon le grid positionnera les images verticalement
            objBand.Columns("IsReturn_Img").Editor = New EmbeddableImageRenderer 'Permet de voir les images en design
        End If

        If Not objBand.Columns.Exists("IsRefund_Img") Then
            objBand.Columns.Add("IsRefund_Img")
            objBand.Columns("IsRefund_Img").DataType = GetType(Byte()) 'Mettre le type de données byte() sinon le grid positionnera les images verticalement
            objBand.Columns("IsRefund_Img").Editor = New EmbeddableImageRenderer 'Permet de voir les images en design
        End If

        If Not objBand.Columns.Exists("IsReversal_Img") Then
            objBand.Columns.Add("IsReversal_Img")
            objBand.Columns("IsReversal_Img").DataType = GetType(Byte()) 'Mettre le type de données byte() sinon le grid positionnera les images verticalement
            objBand.Columns("IsReversal_Img").Editor = New EmbeddableImageRenderer 'Permet de voir les images en design
        End If

        ' Without CellMultiLine, the vbCrLf in CodeISO and the line breaks in Names would not
        ' wrap. RowSizing AutoFree then lets each row grow to fit its content.
        objBand.Columns("CodeISO").CellMultiLine = DefaultableBoolean.True
        objBand.Columns("Names").CellMultiLine = DefaultableBoolean.True

        Me.grdPrelevementCodesErreurSepa.RowSizing = RowSizing.AutoFree

        ' Captions and centring are applied to every column, including the hidden flag columns and
        ' the image columns just added. ResourceManager.GetString returns Nothing for a key it
        ' does not have.
        objColumnEnumerator = objBand.Columns.GetEnumerator
        While objColumnEnumerator.MoveNext
            objColumn = objColumnEnumerator.Current
            objColumn.Header.Caption = rmLibelle.GetString(Me.Name & "." & objColumn.Key)
            objColumn.CellAppearance.ImageHAlign = HAlign.Center
            objColumn.CellAppearance.ImageVAlign = VAlign.Middle
            objColumn.CellAppearance.TextHAlign = HAlign.Center
            objColumn.CellAppearance.TextVAlign = VAlign.Middle
        End While

        ' The flag columns are hidden but still bound. The row loop below reads their values to
        ' decide which images to show.
        objBand.Columns("IsReject").Hidden = True
        objBand.Columns("IsReturn").Hidden = True
        objBand.Columns("IsRefund").Hidden = True
        objBand.Columns("IsReversal").Hidden = True

        'Titre de la colonne
        objBand.Columns("Names").Style = ColumnStyle.FormattedText
        ' This left alignment has to come after the column loop, which centres every column.
        ' Otherwise Names would be reset to centred.
        objBand.Columns("Names").CellAppearance.TextHAlign = HAlign.Left

        Me.grdPrelevementCodesErreurSepa.RowSelectors = DefaultableBoolean.False

        ' For each row, a True flag puts the ok2.gif image into the matching _Img cell. A False
        ' flag stores DBNull, so the cell shows nothing. For MD06, only IsRefund_Img gets an
        ' image.
        objRowEnumerator = Me.grdPrelevementCodesErreurSepa.Rows.GetEnumerator
        While objRowEnumerator.MoveNext
            objRow = objRowEnumerator.Current

            If CBool(objRow.Cells("IsReject").Value) = True Then
                ' The image is loaded from resources again for each cell that needs it. Nothing is
                ' cached between calls.
                Me.grdPrelevementCodesErreurSepa.InsertCellImage(objRow.Cells("IsReject_Img"), VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                objRow.Cells("IsReject_Img").Value = DBNull.Value
            End If

            If CBool(objRow.Cells("IsReturn").Value) = True Then
                Me.grdPrelevementCodesErreurSepa.InsertCellImage(objRow.Cells("IsReturn_Img"), VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                objRow.Cells("IsReturn_Img").Value = DBNull.Value
            End If

            If CBool(objRow.Cells("IsRefund").Value) = True Then
                Me.grdPrelevementCodesErreurSepa.InsertCellImage(objRow.Cells("IsRefund_Img"), VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                objRow.Cells("IsRefund_Img").Value = DBNull.Value
            End If

            If CBool(objRow.Cells("IsReversal").Value) = True Then
                Me.grdPrelevementCodesErreurSepa.InsertCellImage(objRow.Cells("IsReversal_Img"), VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                objRow.Cells("IsReversal_Img").Value = DBNull.Value
            End If
        End While

        ' Three header lines give the localized captions room to wrap under narrow columns such as
        ' the 60-wide CodeCFONB.
        objBand.ColHeaderLines = 3

        ' Together with the image columns below, the visible widths add up to
        ' 70+502+60+70+70+85+80 = 937. Names takes most of that space for its three formatted
        ' lines.
        objBand.Columns("CodeISO").Width = 70
        objBand.Columns("Names").Width = 502
        objBand.Columns("CodeCFONB").Width = 60

        objBand.Columns("IsReject_Img").Width = 70
        objBand.Columns("IsReturn_Img").Width = 70
        objBand.Columns("IsRefund_Img").Width = 85
        objBand.Columns("IsReversal_Img").Width = 80

        ' UpdateData commits the cell values written in the row loop, images and DBNull, to the
        ' bound data source.
        Me.grdPrelevementCodesErreurSepa.UpdateData()
    End Sub

#End Region

End Class
