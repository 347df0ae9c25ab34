' Builds and uses the list of rows to debit for the establishment chosen in cboPrelevEtab, in one
' of two modes chosen by _PrelevementAppli: ELRETRA debits or account debits. SelectListeHote
' queries the database and binds the grid. ModifGridHotePrelev then lays out the grid and fills
' balances. CalculTotal sums the selected rows. GetHotesAPrelever builds a sorted copy of the
' selected rows, which ImpressionPrelev writes to XML for a Crystal report. GenererDiskTG copies
' the selected rows into _diskTG.DataHote and produces the debit file, so _diskTG must be set
' before it runs.
Imports VELRELIA.DataClass
Imports VELRELIA.Validation
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.Config
Imports VELRELIA.Environnement
Imports VELRELIA.IO
Imports VELRELIA.Forms
Imports VELRELIA.Conversion
Imports VELRELIA.ControlsLook
Imports VELRELIA.Crystal
Imports Infragistics.Win

Partial Public Class frmPrelevement
    Inherits VELRELIA.Forms.FormTS

#Region " Declaration "


#End Region

#Region "Appel suivant le type de prélèvement "

    ''' <summary>
    ''' Runs one grouped query per call, giving one row per pupil with the sum of that pupil's
    ''' KSK_Prelev amounts. It joins the principal RIB that allows debits, so a pupil without such a
    ''' RIB never appears. Kiosk and Select are literal True, so every returned row starts selected.
    ''' Solde is returned as an empty string and is filled later by ModifGridHotePrelev.
    ''' </summary>
    Private Sub SelectListeHote()
        Dim da As DataSet
        Dim chaine As String = ""

        da = New DataSet
        chaine &= "  SELECT TSF_Hote.Hote_Id, True::Boolean As Kiosk, True::Boolean As Select, Prelev_Borne, Hote_Elenom, Hote_Elepre,"
        chaine &= "	  Division_Divcod, TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, TSF_Hote.Etab_Id, "
        chaine &= "   Null As Creance_Id, Null As Creance_Lib, "
        ' In ELRETRA mode the select list returns Null for Compte_Id, even though the WHERE and
        ' GROUP BY clauses still see the real column value.
        If _PrelevementAppli = PrelevAppli.ELRETRA Then
            chaine &= "	Null AS Compte_Id, "
        Else
            chaine &= " Compte_Id, "
        End If
        chaine &= "	  ''::varchar As Solde,"
        ' The sum is returned in two forms: 1250 gives MntAPrelever 12.5 for display and editing,
        ' and MntAPrelever_Num 1250 for CalculTotal, the report rows and the disk rows.
        chaine &= "	  (Float8(Sum(Prelev_Mnt)) / 100) As MntAPrelever,"
        chaine &= "	  Sum(Prelev_Mnt) As MntAPrelever_Num,"
        chaine &= "	  Hote_Elecom, HoteInfos_Erenom, HoteInfos_Erepre,"
        chaine &= "	  HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom,"
        chaine &= "	  TSC_HoteRib.HoteRib_Rib, TSC_HoteRib.HoteRib_Iban, TSC_HoteRib.HoteRib_Bic, TSC_HoteRib.HoteRib_Titulaire, TSC_HoteRib.HoteRib_Code_Paiement, "
        chaine &= "	  TSC_EtabPayeur.EtabPayeur_Lib, TSC_LieuCompens.LieuCompens_Lib "
        chaine &= " FROM TSF_Hote "
        chaine &= "	  INNER JOIN KSK_Prelev On TSF_Hote.Hote_Id = KSK_Prelev.Hote_Id"
        chaine &= "	  LEFT  JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        chaine &= "	  LEFT  JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        ' Both RIB flags must be true in the join condition itself. A missing RIB therefore
        ' removes the pupil rather than producing Null bank columns.
        chaine &= "	  INNER JOIN TSC_HoteRib ON (TSF_Hote.Hote_Id = TSC_HoteRib.Hote_Id AND HoteRib_Rib_Principal AND HoteRib_AutorisePrelev)"
        chaine &= "	  INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        chaine &= "	  LEFT  JOIN TSC_EtabPayeur ON TSC_HoteRib.EtabPayeur_Id = TSC_EtabPayeur.EtabPayeur_Id "
        chaine &= "	  LEFT  JOIN TSC_LieuCompens ON TSC_HoteRib.LieuCompens_Id = TSC_LieuCompens.LieuCompens_Id "
        chaine &= " WHERE TSF_Hote.Etab_Id = " & CInt(cboPrelevEtab.Value)
        ' ELRETRA debits are the rows whose Compte_Id is -1. Every other kind needs a real
        ' account, so the operator switches between "=" and "<>".
        chaine &= "   AND Compte_Id " & IIf(_PrelevementAppli = PrelevAppli.ELRETRA, "=", "<>") & " -1 "
        chaine &= " AND TSF_Hote.Hote_Supprime = False "
        ' Pupils in outgoing divisions are left out unless the bVisuDivisionSortante setting is
        ' on. Pupils with no division are always kept.
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            chaine &= "	AND (TSF_Division.Division_Sortante = False "
            chaine &= "		OR TSF_Hote.Division_Id IS Null) "
        End If
        ' Leaves out pupils already in a pending debit file of the same kind. ELRETRA entries
        ' carry a Creance_Id and account entries do not, so a pending file of one kind never
        ' hides pupils of the other kind.
        chaine &= "   AND Not Exists (SELECT 1 FROM TSC_DiskTG WHERE DiskTG_Prelevement AND TSC_DiskTG.Creance_Id IS " & IIf(_PrelevementAppli = PrelevAppli.ELRETRA, "NOT", "") & " NULL AND TSF_Hote.Hote_id = TSC_DiskTG.Hote_Id)"
        ' Every non-aggregated column of the select list is repeated here, so the Sum groups per
        ' pupil together with that pupil's RIB and labels.
        chaine &= " GROUP BY TSF_Hote.Hote_Id, Prelev_Borne, Hote_Elenom, Hote_Elepre, Division_Divcod,  "
        chaine &= "   TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, TSF_Hote.Etab_Id, Compte_Id, "
        chaine &= "   Hote_Elecom, HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2,"
        chaine &= "   HoteInfos_Erecld, HoteInfos_Erelcom, TSC_HoteRib.HoteRib_Rib, TSC_HoteRib.HoteRib_Iban, TSC_HoteRib.HoteRib_Bic, "
        chaine &= "   TSC_HoteRib.HoteRib_Titulaire, TSC_HoteRib.HoteRib_Code_Paiement, TSC_EtabPayeur.EtabPayeur_Lib, TSC_LieuCompens.LieuCompens_Lib"

        ' On a failed query the error is shown and the grid keeps its previous data source.
        If Not BDD.ExecuteSelect(chaine, "Hote", da) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' Rebinding and the whole column setup sit between BeginUpdate and EndUpdate, so the grid
        ' redraws once with its final layout.
        grdPrelevHote.BeginUpdate()
        grdPrelevHote.DataSource = da
        ModifGridHotePrelev()
        grdPrelevHote.UpdateData()
        grdPrelevHote.EndUpdate()

        ' The pending-transfer warning is only checked when a disk object exists.
        If _diskTG IsNot Nothing Then
            PrevenirSiVirementEnAttente()
        End If

    End Sub

#End Region

#Region " Propriétés de la liste des hôtes à prélever "

    ''' <summary>
    ''' Must run after the DataSource is bound, because every column is addressed by key. Captions
    ''' come from the label resources, keyed by the form name plus "." plus the lower-case column
    ''' key.
    ''' </summary>
    Private Sub ModifGridHotePrelev()
        Dim ubGrid As UltraWinGrid.UltraGridBand
        Dim ucgcColumn As UltraWinGrid.UltraGridColumn
        Dim ugrRow As UltraWinGrid.UltraGridRow
        Dim intCpt As Integer

        ' Sélection de la première bande
        ubGrid = grdPrelevHote.Bands(0)

        ' Libellé
        For Each ucgcColumn In ubGrid.Columns
            ucgcColumn.Header.Caption = rmLibelle.GetString(Name & "." & ucgcColumn.Key.ToLower)
            ' Every column is first made read-only. Only select, MntAPrelever and Compte_Id are
            ' made editable again below.
            ucgcColumn.CellActivation = UltraWinGrid.Activation.Disabled
            ucgcColumn.CellClickAction = UltraWinGrid.CellClickAction.EditAndSelectText
        Next

        ' Colonne à sélection
        ubGrid.Columns("select").Header.Caption = ""
        ' The default value only affects new rows; rows from the query are already True.
        ubGrid.Columns("select").DefaultCellValue = True
        grdPrelevHote.ColonneSelect = "select"
        ubGrid.Columns("select").CellActivation = UltraWinGrid.Activation.AllowEdit
        ubGrid.Columns("MntAPrelever").CellActivation = UltraWinGrid.Activation.AllowEdit
        ubGrid.Columns("Compte_Id").CellActivation = UltraWinGrid.Activation.AllowEdit
        ubGrid.Columns("select").CellClickAction = UltraWinGrid.CellClickAction.Edit
        ubGrid.Columns("MntAPrelever").CellClickAction = UltraWinGrid.CellClickAction.CellSelect
        ubGrid.Columns("Compte_Id").CellClickAction = UltraWinGrid.CellClickAction.Edit

        ' renseignement de la liste des colonnes non visibles
        ubGrid.Columns("Creance_Id").Hidden = True
        ' Creance_Lib is shown only for ELRETRA. Compte_Id is hidden there because the query
        ' returns it as Null.
        ubGrid.Columns("Creance_Lib").Hidden = (_PrelevementAppli <> PrelevAppli.ELRETRA)
        ' The grid's column visibility follows the same mode switch as the query.
        ubGrid.Columns("Compte_Id").Hidden = _PrelevementAppli = PrelevAppli.ELRETRA
        ubGrid.Columns("Etab_Id").Hidden = True
        ubGrid.Columns("Hote_Id").Hidden = True
        ubGrid.Columns("Hote_Elecom").Hidden = True
        ubGrid.Columns("HoteInfos_Erenom").Hidden = True
        ubGrid.Columns("HoteInfos_Erepre").Hidden = True
        ubGrid.Columns("HoteInfos_Ereadr1").Hidden = True
        ubGrid.Columns("HoteInfos_Ereadr2").Hidden = True
        ubGrid.Columns("HoteInfos_Erecld").Hidden = True
        ubGrid.Columns("HoteInfos_Erelcom").Hidden = True
        ubGrid.Columns("MntAPrelever_Num").Hidden = True
        ubGrid.Columns("Kiosk").Hidden = True
        ubGrid.Columns("Solde").Hidden = False
        ' The kiosk column is shown only when the punctual-services kiosk application is active.
        ' Its visibility also drives the width arithmetic below.
        ubGrid.Columns("Prelev_Borne").Hidden = Not ListAppli(VELRELIA.Global.Appli.KIOSK_PRESTATIONSPONCTUELLE).IsActivate
        ubGrid.Columns("HoteRib_Rib").Hidden = True
        ubGrid.Columns("HoteRib_Code_Paiement").Hidden = True

        ' Modifications cosmétiques
        ubGrid.Columns("Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ubGrid.Columns("MntAPrelever").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ubGrid.Columns("HoteRib_Code_Paiement").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ubGrid.Columns("Prelev_Borne").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

        ' Gestion des libellés
        ubGrid.Columns("Hote_Mode").ValueList = ListeMode()

        ' Creation de la liste déroulante des compte
        ubGrid.Columns("Hote_Mode").Style = UltraWinGrid.ColumnStyle.DropDownValidate

        ' DropDownValidate restricts Compte_Id to the entries of ListeCompte. Hote_Mode is
        ' restricted the same way by ListeMode.
        ubGrid.Columns("Compte_Id").ValueList = ListeCompte()
        ubGrid.Columns("Compte_Id").Style = UltraWinGrid.ColumnStyle.DropDownValidate
        ubGrid.Columns("Compte_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        ubGrid.Columns("Compte_Id").CellAppearance.BackColor = Color.LightGreen

        ' Mise en forme des colonnes de montant
        ubGrid.Columns("MntAPrelever").MaskInput = "nnnnnn.nn"
        ubGrid.Columns("MntAPrelever").MaskDataMode = UltraWinMaskedEdit.MaskMode.IncludeLiterals
        ubGrid.Columns("MntAPrelever").MaskDisplayMode = UltraWinMaskedEdit.MaskMode.IncludeLiterals
        ubGrid.Columns("MntAPrelever").CellAppearance.BackColor = Color.LightGreen

        ' determinaton de la largeur des colonnes
        ubGrid.Columns("Select").MinWidth = 30
        ubGrid.Columns("Select").MaxWidth = 30
        ubGrid.Columns("Prelev_Borne").Width = 40
        ' When Prelev_Borne is visible, a third of its 40 units (about 13.33) is taken from each
        ' name column and from Hote_Mode. That gives widths of about 87, 87 and 67 instead of 100,
        ' 100 and 80, which offsets the extra column.
        ubGrid.Columns("Hote_EleNom").Width = 100 - IIf(ubGrid.Columns("Prelev_Borne").Hidden, 0, ubGrid.Columns("Prelev_Borne").Width / 3)
        ubGrid.Columns("Hote_ElePre").Width = 100 - IIf(ubGrid.Columns("Prelev_Borne").Hidden, 0, ubGrid.Columns("Prelev_Borne").Width / 3)
        ubGrid.Columns("Division_Divcod").Width = 60
        ubGrid.Columns("Hote_Mode").Width = 80 - IIf(ubGrid.Columns("Prelev_Borne").Hidden, 0, ubGrid.Columns("Prelev_Borne").Width / 3)
        ubGrid.Columns("Regime_Lib").Width = 60
        ubGrid.Columns("Creance_Lib").Width = 80
        ubGrid.Columns("Compte_Id").Width = 135
        ubGrid.Columns("Solde").Width = 70
        ubGrid.Columns("MntAPrelever").Width = 100

        ' pour changer la colonne principale
        grdPrelevHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        ' AutoFit is turned off so the fixed widths above hold. Typed searches go to the last-name
        ' column.
        grdPrelevHote.ColToSearch = "Hote_EleNom"

        ' ELRETRA rows take their period from the kiosk data. Account rows get the current balance
        ' of each account.
        If _PrelevementAppli = PrelevAppli.ELRETRA Then
            PropagePeriodePrelevELRETRAKiosk()

        Else

            ' Renseigne le solde de chaque compte
            For Each ugrRow In grdPrelevHote.Rows
                ' GetSoldeCompte returns an integer amount, which AmountToDecimal converts for
                ' display. In ELRETRA mode this loop is skipped and Solde keeps its empty value
                ' from the query.
                intCpt = Journal.GetSoldeCompte(ugrRow.Cells("Compte_Id").Value, ugrRow.Cells("Hote_Id").Value)

                ugrRow.Cells("Solde").Value = Conversion.Convert.AmountToDecimal(intCpt)

            Next

        End If

        ' Extended multi-row selection is enabled and tied to the Select column, so row selection
        ' and the check box work together.
        grdPrelevHote.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        grdPrelevHote.SelectTypeRow = UltraWinGrid.SelectType.Extended
        grdPrelevHote.ForceMultiSelect = True
        grdPrelevHote.SetSelectColonne("Select")


        grdPrelevHote.Pyjama()


    End Sub

#End Region

#Region " Impressions "

#Region " Obtention de la liste des hôtes à prélever "

    ''' <summary>Calcul du total de la grille prélèvement compte grand pyjama.</summary>
    ''' <remarks></remarks>
    Private Sub CalculTotal()
        ' Only rows whose Select cell is True are counted. The integer MntAPrelever_Num is summed,
        ' not the edited decimal column. For example, 1250 and 800 selected give a count of 2 and
        ' a total of 2050, shown through AmountToDecimal.
        Dim intNbSelect As Integer
        Dim intTotal As Integer
        Dim ugrRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Assigning Nothing to an Integer sets it to 0, so the sum starts from zero.
        intTotal = Nothing

        For Each ugrRow In grdPrelevHote.Rows
            If ugrRow.Cells("Select").Value Then
                intTotal += ugrRow.Cells("MntAPrelever_Num").Value
                intNbSelect += 1
            End If
        Next

        grdPrelevHote.NbSelect = intNbSelect

        txtPrelevTotal.Text = Conversion.Convert.AmountToDecimal(intTotal)

    End Sub


    ''' <summary>Impression des prélèvements via Crystal Report.</summary>
    ''' <remarks></remarks>
    Private Sub ImpressionPrelev()
        ' Both edition choices take their rows from GetHotesAPrelever. The dataset is written with
        ' its schema to EditionDir\<report id>.xml before frmCrystal prints the report id for the
        ' establishment.
        Dim _dsPrelev As DataSet
        Dim _htSqlParametre As Hashtable
        Dim _enteteId As Integer
        Dim _edFileTextLogo As String = EditionDir & "\"
        Dim _edText As String = String.Empty
        Dim _bReporting As Boolean = CBool(ListParametre("UseStagiaire").Parametre_Valeur)


        ' The notice uses report 2032 with the compensation date as a parameter. The schedule uses
        ' report 2033 and passes the text of EditionDir\2033.rtf. Any other option leaves
        ' _dsPrelev as Nothing, which ends in the no-data message.
        Select Case optPrelevEdition.Value
            Case "PrelevementAvis"
                _dsPrelev = GetHotesAPrelever()
                _enteteId = 2032
                _edText = "FRAIS SCOLAIRES" & vbCrLf

                _htSqlParametre = New Hashtable
                With _htSqlParametre
                    .Add("dtDatePrelev", dtPrelevCompens.Value)
                End With

            Case "PrelevementEcheancier"
                _dsPrelev = GetHotesAPrelever()
                _enteteId = 2033
                _edText = " "

                Dim _lecteur As New FileRW(_edFileTextLogo & CStr(_enteteId) & ".rtf")

                _htSqlParametre = New Hashtable
                With _htSqlParametre
                    .Add("Content_Rtf", _lecteur.ReadText)
                End With

        End Select

        ' Fichier xml
        Dim _fileXml As String = _edFileTextLogo & _enteteId.ToString & ".xml"

        ' A Nothing dataset, also returned by GetHotesAPrelever on a database error, is handled
        ' like an empty selection.
        If _dsPrelev Is Nothing OrElse _dsPrelev.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetObject(Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else

            Try

                StopAnnulation()


                ' Any earlier XML file for this report is deleted first, so WriteXml creates a
                ' fresh file holding only this selection.
                If System.IO.File.Exists(_fileXml) Then
                    System.IO.File.Delete(_fileXml)
                End If

                _dsPrelev.WriteXml(_fileXml, XmlWriteMode.WriteSchema)

                Dim _frm As New VELRELIA.Crystal.frmCrystal(cboEditionImprimante.PrinterName)

                If _htSqlParametre Is Nothing Then
                    _frm.PrintEtat(_enteteId, cboPrelevEtab.Value, _edText)
                Else
                    _frm.PrintEtat(_enteteId, cboPrelevEtab.Value, _edText, _htSqlParametre)
                End If

                ' StopTraitement runs before the modal preview is shown. The Catch branch and the
                ' final call after End If also run it, so every path passes through it.
                StopTraitement()

                _frm.ShowDialog()

                _frm.Dispose()

            Catch ex As Exception

                StopTraitement()

                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try
        End If

        StopTraitement()

    End Sub

    ''' <summary>
    ''' UpdateData commits pending cell edits before the bound table is copied, so unsaved changes
    ''' to Select, amounts or accounts are included. The grid's own table is never modified here.
    ''' </summary>
    Private Function GetHotesAPrelever() As DataSet
        Dim _nbRows As Integer = 0
        Dim _dtGrid As New DataTable
        Dim _dtParcours As New DataTable
        Dim _odsRecherche As DataSet

        Dim _result As New DataSet

        '---  Récup des lignes sélectionnées pour le prélèvement
        grdPrelevHote.UpdateData()
        _dtGrid = CType(grdPrelevHote.DataSource, DataSet).Tables(0).Copy

        Dim _drParcours() As DataRow
        Dim _stSort As String = ""

        Select Case CType(triPrelev.DataValue, Tri)
            Case Tri.Division
                ' The chosen order applies only to the first key. For example, a division sort
                ' yields "Division_Divcod <order>, Hote_EleNom, Hote_ElePre", with names always
                ' ascending inside a division.
                _stSort = "Division_Divcod " & _
                          triPrelev.Ordre.ToString & _
                          ", Hote_EleNom, Hote_ElePre "
            Case Else
                _stSort = "Hote_EleNom " & _
                          triPrelev.Ordre.ToString & _
                          ", Hote_ElePre "
        End Select

        '---  Sort grdPrelev
        _drParcours = _dtGrid.Select("", _stSort)
        ' Select returns an array of rows in sorted order. A clone with the same columns is filled
        ' in that order, so the report table's row order is the sort order.
        _dtParcours = _dtGrid.Clone

        Dim _Row As DataRow

        For Each dr2 As DataRow In _drParcours
            _Row = _dtParcours.NewRow
            For Each _drColumn As DataColumn In _dtParcours.Columns
                _Row.Item(_drColumn.ColumnName) = dr2.Item(_drColumn.ColumnName)
            Next
            _dtParcours.Rows.Add(_Row)
        Next

        ' Rows below write "Compte_Lib". DataRow name lookup falls back to a case-insensitive
        ' match, so that value lands in compte_lib.
        _dtParcours.Columns.Add("compte_lib", GetType(String))
        _dtParcours.Columns.Add("equivalent_repas", GetType(String))

        ' Parcourir le DataTable résultats pour supprimer celle qui ne le sont pas
        _nbRows = _dtParcours.Rows.Count - 1

        Dim _soldeCreance As Integer

        ' The loop walks backward so that RemoveAt on unselected rows never shifts a row that has
        ' not been visited yet.
        While _nbRows >= 0

            If Not _dtParcours.Rows(_nbRows)("Select") Then
                _dtParcours.Rows.RemoveAt(_nbRows)
            Else

                ' The balance is recomputed for the report. In ELRETRA mode a Null Creance_Id
                ' leaves _soldeCreance at 0; otherwise the journal balance of the row's account is
                ' used.
                If _PrelevementAppli = PrelevAppli.ELRETRA Then
                    _soldeCreance = Nothing
                    If Not IsDBNull(_dtParcours.Rows(_nbRows)("Creance_Id")) Then
                        GetSoldeCreance(_dtParcours.Rows(_nbRows)("Creance_Id"), _soldeCreance)
                    End If
                    _dtParcours.Rows(_nbRows)("Solde") = Conversion.Convert.AmountToDecimal(_soldeCreance)
                Else
                    _dtParcours.Rows(_nbRows)("Solde") = Conversion.Convert.AmountToDecimal(Journal.GetSoldeCompte(_dtParcours.Rows(_nbRows)("Compte_Id"), _dtParcours.Rows(_nbRows)("Hote_Id")))
                End If

                ' A Null Compte_Id, which is always the case in ELRETRA mode, gets the fixed label
                ' "FRAIS SCOLAIRES" instead of an account lookup.
                If IsDBNull(_dtParcours.Rows(_nbRows)("Compte_Id")) Then
                    _dtParcours.Rows(_nbRows)("Compte_Lib") = "FRAIS SCOLAIRES"
                Else

                    _odsRecherche = New DataSet
                    If Not BDD.ExecuteSelect("SELECT Compte_Id, Compte_Lib FROM TSC_Compte WHERE Compte_Id = " & CInt(_dtParcours.Rows(_nbRows)("Compte_Id")), "Compte", _odsRecherche) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' A lookup failure stops the whole build. The caller then receives Nothing
                        ' and shows its no-data message after this error.
                        Return Nothing
                    End If

                    _dtParcours.Rows(_nbRows)("Compte_Lib") = _odsRecherche.Tables("Compte").Rows(0)("Compte_Lib")

                    ' The meal equivalent is added only when the row's account equals the default
                    ' account that GetDefaultCompte returns for the pupil's meal-kiosk assignment.
                    Dim intCompte As Integer = GetDefaultCompte(_dtParcours.Rows(_nbRows)("Etab_Id"), GetCompteAffect(Appli.KIOSK_REPAS, _dtParcours.Rows(_nbRows)("Hote_Elecom")), 4)

                    If intCompte = _dtParcours.Rows(_nbRows)("Compte_Id") Then

                        _dtParcours.Rows(_nbRows)("equivalent_repas") = GetEquivalentRepas(_dtParcours.Rows(_nbRows)("Hote_Id"), _dtParcours.Rows(_nbRows)("MntAPrelever_Num"))
                    End If

                End If

            End If
            _nbRows -= 1

        End While


        _result.Tables.Add(_dtParcours)

        Return _result

    End Function

    ''' <summary>
    ''' Dates default to tomorrow in the info dialog. Returns True only when the dialog is
    ''' confirmed, at least one row qualifies and _diskTG.GenererDiskTG succeeds. Cancelling, an
    ''' empty selection or a failed generation all return False with no edition and no purge.
    ''' </summary>
    Private Function GenererDiskTG() As Boolean
        Dim _diskInfo As New frmDiskTGInfo

        ' Date de prélèvement par défaut
        _diskInfo.DateCompensation = Date.Today.AddDays(1)
        _diskInfo.DateSeance = Date.Today.AddDays(1)

        ' etab id
        _diskInfo.Etab_Id = cboPrelevEtab.Value

        ' Type de prélèvement (pour une créance ELRETRA ou pour un compte d'hébergement)
        _diskInfo.TypeDisk = IIf(_PrelevementAppli = PrelevAppli.ELRETRA, DiskTG.TypeDiskTG.PrelevementELRETRA, DiskTG.TypeDiskTG.Prelevement)

        ' Si on valide le formulaire des infos de disque
        If _diskInfo.ShowDialog() = DialogResult.OK Then

            ' Supprimer toutes les données précédentes
            _diskTG.DataHote.Rows.Clear()

            ' Rajouter toutes les factures qui ont été sélectionné dans la liste
            Dim ugrRow As UltraWinGrid.UltraGridRow
            Dim drNew As DataRow

            For Each ugrRow In grdPrelevHote.Rows


                ' A row is skipped unless it is selected and has a positive integer amount. For
                ' example, a selected row with MntAPrelever_Num 0 is left out.
                If Not CBool(ugrRow.Cells("Select").Value) OrElse Not ugrRow.Cells("MntAPrelever_Num").Value > 0 Then
                    Continue For
                End If

                drNew = _diskTG.DataHote.NewRow

                drNew("Hote_Id") = ugrRow.Cells("Hote_Id").Value
                drNew("Compte_Id") = ugrRow.Cells("Compte_Id").Value
                drNew("Caution_Id") = DBNull.Value
                drNew("Creance_Id") = ugrRow.Cells("Creance_Id").Value
                drNew("DiskTG_Mnt") = ugrRow.Cells("MntAPrelever_Num").Value
                ' The displayed decimal balance is turned back into an integer amount to record
                ' the balance before the debit.
                drNew("DiskTG_Solde_Avant") = Conversion.Convert.AmountToInteger(ugrRow.Cells("Solde").Value)
                drNew("HoteRib_Rib") = ugrRow.Cells("HoteRib_Rib").Value
                drNew("HoteRib_Iban") = ugrRow.Cells("HoteRib_Iban").Value
                drNew("HoteRib_Bic") = ugrRow.Cells("HoteRib_Bic").Value
                drNew("HoteRib_Titulaire") = ugrRow.Cells("HoteRib_Titulaire").Value
                drNew("EtabPayeur_Lib") = ugrRow.Cells("EtabPayeur_Lib").Value
                drNew("Division_Divcod") = ugrRow.Cells("Division_Divcod").Value
                drNew("Regime_Lib") = ugrRow.Cells("Regime_Lib").Value
                drNew("Hote_NomPrenom") = ugrRow.Cells("Hote_Elenom").Value & " " & ugrRow.Cells("Hote_Elepre").Value
                drNew("HoteRib_Code_Paiement") = ugrRow.Cells("HoteRib_Code_Paiement").Value
                ' The first-debit flag takes the Boolean from Sepa.IsRumDifferenteDePreviousRum
                ' for this pupil. The SEPA numbering fields are left Null here.
                drNew("DiskTG_Sepa_SDD_Frst") = Sepa.IsRumDifferenteDePreviousRum(ugrRow.Cells("Hote_Id").Value)
                drNew("DiskTG_Sepa_NumReglement") = DBNull.Value
                drNew("DiskTG_Sepa_Jour") = DBNull.Value
                drNew("DiskTG_Sepa_NumDuJour") = DBNull.Value

                _diskTG.DataHote.Rows.Add(drNew)

            Next

            If _diskTG.DataHote.Rows.Count > 0 Then

                ' Fournir les informations nécessaires pour créer le disque GIM
                _diskTG.Etab_Id = cboPrelevEtab.Value
                _diskTG.EtabDisk_Id = _diskInfo.EtabDisk_Id
                _diskTG.DateSeance = _diskInfo.DateSeance
                _diskTG.DateCompens = _diskInfo.DateCompensation
                _diskTG.FormatDisk = _diskInfo.FormatDisk
                _diskTG.MessageReleveBancaire = _diskInfo.MessageReleveBancaire
                _diskTG.Reference2 = _diskInfo.Reference2
                _diskTG.CompresserZip = _diskInfo.CompresserZip

                ' Créer le disque
                If _diskTG.GenererDiskTG() Then

                    ' Editer la liste alphabétique si besoin
                    If _diskInfo.EditionAlphabetique Then
                        _diskTG.EditionListe(False)
                    End If

                    ' Editer le bordereau d'envoi
                    If _diskInfo.EditionBordereau Then
                        _diskTG.EditionBordereau()
                    End If

                    ' Editer le disque GIM et le sauvegarder sur disque
                    _diskTG.EditionDiskTG()

                    ' Purger les prélèvements si besoin
                    PurgeKiosk()

                    ' Renvoyer Vrai pour dire que la procédure s'est bien passée
                    Return True
                End If
            End If
        End If

        ' Si on arrive ici, c'est que ça c'est mal passé
        Return False
    End Function


    ''' <summary>
    ''' Returns "" unless the meal price is positive. The meal count is the amount divided by the
    ''' price, rounded down. For example, Mnt 1000 and price 325 give 3 meals and a remainder of 25,
    ''' which is appended through AmountToDecimal with the currency symbol.
    ''' </summary>
    Private Function GetEquivalentRepas(ByVal HoteId As Integer, ByVal Mnt As Integer) As String
        Dim _ret As String = ""

        Dim _tarif As Integer = Nothing

        GetTarif(HoteId, Appli.KIOSK_REPAS, Usage.PRESTATION, 1, _tarif)

        If _tarif > 0 Then


            Dim _nbRepas As Integer = Math.Floor(Mnt / _tarif)
            Dim _resteEnEuros = Mnt - (_nbRepas * _tarif)

            _ret = "soit " & _nbRepas & " repas"

            ' When the amount divides exactly, the text ends after the meal count with no
            ' remainder clause.
            If _resteEnEuros <> 0 Then
                _ret = _ret & " (et un reste de " & Conversion.Convert.AmountToDecimal(_resteEnEuros) & " " & Environnement.Environnement.GetCurrencySymbol() & ")"
            End If

        End If

        Return _ret
    End Function


#End Region

#End Region


End Class
