' Holds part of the establishment form's logic: it loads the form, resets and validates the
' bank-detail fields, and writes those fields, the card-coding grid and the coded card values to
' the database through [Global].Variables.BDD using SQL text built by concatenation. ChargeFeuille
' prepares buttons, combos and the first tab. The establishment selected in cboEtab supplies the
' Etab_Id that most updates filter on. ModifGridCarteMulti lays out grdCarteMulti, and
' AppliquerTableauCarteMultiTousLesEtab copies that grid's rows to every establishment and then
' raises bCodageMultiChanged. UpdateCarteCodee recomputes each host's coded card from a
' three-digit prefix, the card number and a coding type, and database errors are shown in a
' message box.
Partial Public Class frmEtab
  Inherits Forms.FormTS

#Region "Déclarations"

#End Region

  ''' <summary>
  ''' Lays out the first band of grdCarteMulti: every column gets a localized caption, the id
  ''' columns are hidden, the coding column becomes a fixed drop-down and the start and end columns
  ''' get an eight-digit mask.
  ''' </summary>
  Private Sub ModifGridCarteMulti()

    Dim oBand As Infragistics.Win.UltraWinGrid.UltraGridBand
    Dim oColonne As Infragistics.Win.UltraWinGrid.UltraGridColumn
    Dim oValueList As New Infragistics.Win.ValueList()

    oBand = grdCarteMulti.Bands(0)

    ' Each caption is looked up in rmLibelle under the form's Name, a dot and the column key, e.g.
    ' "frmEtab.codagecarte_debut" when Name is frmEtab.
    With oBand.Columns.GetEnumerator()

      While .MoveNext()
        oColonne = .Current()
        oColonne.Header.Caption = CStr(rmLibelle.GetObject(Name & "." & oColonne.Key))
      End While

    End With

    ' Data and display values are identical letters; with the DropDownList style set below, the
    ' coding cell accepts only these entries.
    oValueList.ValueListItems.Add("A", "A")
    oValueList.ValueListItems.Add("B", "B")
    oValueList.ValueListItems.Add("C", "C")
    oValueList.ValueListItems.Add("D", "D")
    oValueList.ValueListItems.Add("E", "E")
    oValueList.ValueListItems.Add("F", "F")
    oValueList.ValueListItems.Add("G", "G")
    oValueList.ValueListItems.Add("P", "P")
    oValueList.ValueListItems.Add("Q", "Q")
    oValueList.ValueListItems.Add("R", "R")
    oValueList.ValueListItems.Add("K", "K")
    oValueList.ValueListItems.Add("V", "V")
    oValueList.ValueListItems.Add("W", "W")
    oValueList.ValueListItems.Add("Z", "Z")

    ' The id columns are only hidden, not removed, and the coding column shows its drop-down
    ' button once one of its cells becomes active.
    oBand.Columns("Etab_Id").Hidden = True
    oBand.Columns("CodageCarte_Id").Hidden = True
    oBand.Columns("codagecarte_codage").ValueList = oValueList
    oBand.Columns("codagecarte_codage").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
    oBand.Columns("codagecarte_codage").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
    oBand.Columns("codagecarte_codage").Width = 50
    oBand.Columns("codagecarte_debut").Width = 70
    oBand.Columns("codagecarte_fin").Width = 70
    ' MaxLength 8 matches the eight digits of the mask "999 99999". The display includes the
    ' literal space, but raw data mode keeps digits only: typing 12345678 shows "123 45678" and
    ' stores "12345678".
    oBand.Columns("codagecarte_debut").MaxLength = 8
    oBand.Columns("codagecarte_debut").MaskInput = "999 99999"
    oBand.Columns("codagecarte_debut").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
    oBand.Columns("codagecarte_debut").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
    oBand.Columns("codagecarte_debut").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
    oBand.Columns("codagecarte_fin").MaxLength = 8
    oBand.Columns("codagecarte_fin").MaskInput = "999 99999"
    oBand.Columns("codagecarte_fin").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
    oBand.Columns("codagecarte_fin").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
    oBand.Columns("codagecarte_fin").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

  End Sub

  ''' <summary>
  ''' Replaces the whole zzz_codagecarte table with a copy of the grid rows for every establishment
  ''' listed in cboEtab. Returns False at the first database error and True once all inserts
  ''' succeed.
  ''' </summary>
  Private Function AppliquerTableauCarteMultiTousLesEtab() As Boolean
    Dim sReq1 As String
    Dim sReq2 As String
    Dim rRow1 As Infragistics.Win.UltraWinGrid.UltraGridRow
    Dim rRow2 As Infragistics.Win.UltraWinGrid.UltraGridRow

    ' Commits any cell still being edited, so the values read below include the last change.
    grdCarteMulti.UpdateData()

    ' The delete has no WHERE clause, so rows of every establishment are removed before the grid
    ' is copied back.
    sReq1 = "  DELETE" + _
            " FROM zzz_codagecarte "
    If Not [Global].Variables.BDD.ExecuteDelete(sReq1) Then
      MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return False
    End If

    With cboEtab.Rows.GetEnumerator()
      While .MoveNext()

        rRow1 = .Current()
        ' Rows whose Code is not greater than zero are skipped. Every other row receives one
        ' insert per grid row, so 3 establishments and 4 grid rows give 12 inserts.
        If rRow1.Cells("Code").Value > 0 Then

          With grdCarteMulti.Rows.GetEnumerator()
            While .MoveNext()

              rRow2 = .Current()

              sReq2 = "  INSERT INTO" + vbTab + "zzz_codagecarte ("
              sReq2 += vbTab + vbTab + vbTab + vbTab + "codagecarte_id,"
              sReq2 += vbTab + vbTab + vbTab + vbTab + "etab_id,"
              sReq2 += vbTab + vbTab + vbTab + vbTab + "codagecarte_codage,"
              sReq2 += vbTab + vbTab + vbTab + vbTab + "codagecarte_debut,"
              sReq2 += vbTab + vbTab + vbTab + vbTab + "codagecarte_fin"
              sReq2 += " ) VALUES ( "
              ' The new id is left to the database expression NextId for the table; no id is
              ' computed here.
              sReq2 += "NextId('ZZZ_CodageCarte'), "
              sReq2 &= rRow1.Cells("Code").Value & ", "
              ' The coding comes from the cell Text, which is the chosen letter. Start and end use
              ' Value, which in raw mask mode holds the digits without the space.
              sReq2 += Conversion.Convert.ToTxtBDD(rRow2.Cells("codagecarte_codage").Text) & ", "
              sReq2 &= Conversion.Convert.ToTxtBDD(rRow2.Cells("codagecarte_debut").Value) & ", "
              sReq2 &= Conversion.Convert.ToTxtBDD(rRow2.Cells("codagecarte_fin").Value) & ") "

              If Not [Global].Variables.BDD.ExecuteInsert(sReq2) Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
              End If

            End While
          End With

        End If

      End While
    End With

    ' Set only after every insert succeeds; an early False return leaves it unchanged.
    bCodageMultiChanged = True

    Return True

  End Function

  ''' <summary>
  ''' Resets the configuration tab to an empty coding type, option value 0 and the holidays check
  ''' box ticked.
  ''' </summary>
  Private Sub InitEtabConfig()

    cboEtabConfig_Codage.Text = ""
    optPorteOuverte.Value = 0
    chkEtabConfig_Look_Vacances.Checked = True

  End Sub

  ''' <summary>
  ''' Recomputes Hote_Carte_Codee with one UPDATE for each host whose card is non-zero, showing
  ''' progress on the main form's bar. Returns True when the select and all updates succeed, False
  ''' when an update fails, and the default False when the select fails.
  ''' </summary>
  Private Function UpdateCarteCodee(Optional ByVal Code2p5 As String = "") As Boolean

    Dim rw As System.Data.DataRow
    Dim dtsEtab As New System.Data.DataSet
    Dim sCode2p5 As String
    Dim sReq As String
    Dim sCodeCarteCodee As String
    Dim sTypeCodage As String
    Dim nNbRowEtab As Integer
    Dim nAvancement As Decimal
    Dim bConfigEtabCommun As Boolean
    Dim nCarteMulti As Integer
    Dim nEtabIdMulti As Integer
    Dim sTypeCodageEtab As String

    nAvancement = 0

    ' When the shared-configuration parameter is set, hosts of all establishments are recoded;
    ' otherwise only hosts of the establishment selected in cboEtab.
    bConfigEtabCommun = CBool([Global].Variables.ListParametre.Item("ConfigEtabCommun").Parametre_Valeur)

    Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

    ' COALESCE yields '0' when the establishment has no infos row or no code, which makes the
    ' prefix "000".
    sReq = " SELECT Hote_Carte, Hote_Id, TSF_Hote.Etab_Id, COALESCE(EtabInfos_Code_2p5, '0') AS EtabInfos_Code_2p5 "
    sReq += " FROM TSF_Hote"
    sReq += "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
    sReq += "   LEFT JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
    sReq += "	WHERE Hote_Carte <> 0 AND Hote_Carte Is Not Null"
    If Not bConfigEtabCommun Then
      sReq &= " AND TSF_Hote.Etab_Id = " & cboEtab.Value
    End If

    If Not [Global].Variables.BDD.ExecuteSelect(sReq, "Hote", dtsEtab) Then
      MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else

      nNbRowEtab = dtsEtab.Tables(0).Rows.Count

      If nNbRowEtab > 0 Then

        [Global].Variables.fMain.ProgressBar.Visible = True

        For Each rw In dtsEtab.Tables(0).Rows

          ' The prefix is the last three digits of either the passed Code2p5 or the row's own
          ' code, zero-padded: 12345 gives "345" and 7 gives "007".
          If Code2p5 = "" Then
            sCode2p5 = Format((CInt(rw("EtabInfos_Code_2p5")) Mod 1000), "000")
          Else
            sCode2p5 = Format((CInt(Code2p5) Mod 1000), "000")
          End If

          ' Each row adds an equal share of 100, so 4 rows move the bar to 25, 50, 75 and 100
          ' percent; the label shows one decimal.
          nAvancement += 100 / nNbRowEtab
          [Global].Variables.fMain.ProgressBar.Position = nAvancement
          [Global].Variables.fMain.ProgressBar.LabelMessage = nAvancement.ToString("0.0") & "%"

          ' The coding type chosen on the configuration tab applies to every card unless
          ' multi-coding is checked. In that case GetTypeCodage picks the type from the card
          ' number and the host's establishment.
          sTypeCodage = cboEtabConfig_Codage.Text

          If chkEtabConfig_Codage_Multi.Checked Then
            nCarteMulti = CInt(rw("Hote_Carte").ToString.PadLeft(5, "0"c))
            nEtabIdMulti = CInt(rw("Etab_Id"))
            sTypeCodageEtab = String.Empty
            ' Récupération du codage par départ de carte
            sTypeCodage = Passe.Codage.GetTypeCodage(nCarteMulti, nEtabIdMulti, sTypeCodageEtab)
          End If

          ' The clear code is the prefix followed by the card padded to five digits, e.g. "345"
          ' and card 42 give "34500042". CoderCarte then turns this into the coded value.
          sCodeCarteCodee = sCode2p5 & rw("Hote_Carte").ToString.PadLeft(5, "0"c)

          sCodeCarteCodee = Passe.Codage.CoderCarte(sCodeCarteCodee, sTypeCodage)

          sReq = " UPDATE TSF_Hote SET "
          ' The coded value is placed in the SQL without quotes, so it is sent as a numeric
          ' literal.
          sReq += " Hote_Carte_Codee = " & sCodeCarteCodee
          sReq &= " WHERE Hote_Id = " & rw("Hote_Id")

          If Not [Global].Variables.BDD.ExecuteUpdate(sReq) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
          End If

        Next

        [Global].Variables.fMain.ProgressBar.Visible = False

      End If

      Return True

    End If

  End Function

  ''' <summary>
  ''' Fills cboEtabTeneurCompte with all account holders plus one extra row with a null id and an
  ''' empty label, which lets the user choose no holder.
  ''' </summary>
  Private Sub SelectListeTeneurCompte()

    Dim dtsEtabTeneurCompte As New System.Data.DataSet
    Dim sReq As String

    sReq = " SELECT EtabTeneurCompte_Id, EtabTeneurCompte_Intitule "
    sReq += " FROM  TSC_EtabTeneurCompte"
    sReq += " UNION "
    sReq += " SELECT Null, '' "
    sReq += " ORDER BY EtabTeneurCompte_Intitule"

    [Global].Controls.RempliCombo(sReq, cboEtabTeneurCompte, "EtabTeneurCompte_Id", "EtabTeneurCompte_Intitule")

  End Sub

  ''' <summary>
  ''' Saves the bank-detail tab to three tables in one transaction, each update filtered by the
  ''' Etab_Id selected in cboEtab. A failed update or an exception rolls back all three.
  ''' </summary>
  Private Sub UpdateEtabRib()

    Dim sReq As String
    Dim bErreur As Boolean = False

    Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

    Try

      [Global].Data.CommencerTransaction(True)
      ' bErreur becomes True once the transaction is open and is cleared only after the commit, so
      ' an Exit Try or an exception in between triggers the rollback below. If starting the
      ' transaction itself throws, no rollback is attempted.
      bErreur = True


      'UPDATE DE LA TABLE TSC_ETABRIB
      sReq = "  UPDATE TSC_EtabRib "
      sReq += " SET "
      ' Code-like fields are stripped of spaces and uppercased before saving, e.g. "fr76 3000"
      ' becomes "FR763000"; names and labels are saved as typed.
      sReq += "  EtabRib_BDF_REMET = " & Conversion.Convert.ToTxtBDD(txtBdfRemet.Text.Replace(" ", "").ToUpper)
      sReq += ", EtabRib_COMPTABLE = " & Conversion.Convert.ToTxtBDD(txtComptable.Text)
      sReq += ", EtabRib_BIC = " & Conversion.Convert.ToTxtBDD(txtBic.Text.Replace(" ", "").ToUpper)
      sReq += ", EtabRib_NUM_TRESOR = " & Conversion.Convert.ToTxtBDD(txtNumTresor.Text.Replace(" ", "").ToUpper)
      sReq += ", EtabRib_LIB_TRESOR = " & Conversion.Convert.ToTxtBDD(txtLibTresor.Text)
      sReq += ", EtabRib_BDF_GUICHET = " & Conversion.Convert.ToTxtBDD(txtBdfGuichet.Text.Replace(" ", "").ToUpper)
      sReq += ", EtabRib_IBAN = " & Conversion.Convert.ToTxtBDD(txtIban.Text.Replace(" ", "").ToUpper)
      sReq += ", EtabRib_NUM_NNE = " & Conversion.Convert.ToTxtBDD(txtNumNne.Text.Replace(" ", "").ToUpper)
      sReq += ", EtabRib_NOM_REMET = " & Conversion.Convert.ToTxtBDD(txtNomRemet.Text)
      sReq += ", EtabRib_ORDONAT = " & Conversion.Convert.ToTxtBDD(txtOrdonat.Text)
      sReq += ", EtabRib_ICS = " & Conversion.Convert.ToTxtBDD(txtIcs.Text.Replace(" ", "").ToUpper)
      sReq &= ", EtabRib_TypeCompte = " & cboTypeCompte.Value
      ' A missing holder is written as SQL null; otherwise the id is inserted unquoted.
      sReq &= ", EtabTeneurCompte_Id = " & IIf(IsDBNull(cboEtabTeneurCompte.Value) OrElse cboEtabTeneurCompte.Value Is Nothing, "null", cboEtabTeneurCompte.Value)

      sReq &= " WHERE Etab_Id = " & cboEtab.Value
      If Not [Global].Variables.BDD.ExecuteUpdate(sReq, False) Then
        MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Exit Try
      End If

      'UPDATE DE LA TABLE TSC_ETABCOMPTA
      sReq = "  UPDATE TSC_EtabCompta "
      sReq += " SET "
      sReq += " Etabcompta_Max_Versement = " & Conversion.Convert.AmountToInteger(txtMaxPrelevement.Text)
      sReq &= " WHERE Etab_Id = " & cboEtab.Value
      If Not [Global].Variables.BDD.ExecuteUpdate(sReq, False) Then
        MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Exit Try
      End If

      'UPDATE DE LA TABLE INT_ETABESPACENUM
      sReq = "  UPDATE INT_EtabEspaceNum "
      sReq += " SET "
      ' The Boolean is concatenated in its text form, True or False.
      sReq += " EtabEspaceNum_EncaissElretraCreancePlusAncienne = " & chkEncaissElretraCreancePlusAncienne.Checked
      sReq &= " WHERE Etab_Id = " & cboEtab.Value
      If Not [Global].Variables.BDD.ExecuteUpdate(sReq, False) Then
        MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Exit Try
      End If

      [Global].Data.FinirTransaction(True)
      bErreur = False

    Catch ex As Exception

    End Try

    ' Rollback errors are swallowed, so the cursor is still restored below.
    If bErreur Then
      Try
        [Global].Data.AnnulerTransaction(True)
      Catch ex As Exception

      End Try
    End If

    Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

  End Sub

  ''' <summary>
  ''' Empties every bank-detail text field, sets the account type to Tresor and clears the account
  ''' holder.
  ''' </summary>
  Private Sub InitEtabRib()

    txtOrdonat.Text = ""
    txtComptable.Text = ""
    txtNomRemet.Text = ""
    txtNumTresor.Text = ""
    txtLibTresor.Text = ""
    txtNumNne.Text = ""
    txtBdfRemet.Text = ""
    txtBdfGuichet.Text = ""
    txtIban.Text = ""
    txtBic.Text = ""
    txtIcs.Text = ""
    cboTypeCompte.Value = [Global].TypeCompteEtab.Tresor
    cboEtabTeneurCompte.Value = Nothing

  End Sub

  ''' <summary>
  ''' Checks the bank-detail fields in order and stops at the first invalid one: it shows a message,
  ''' focuses and selects that field, and returns False. A field that is empty once spaces are
  ''' removed is not checked.
  ''' </summary>
  Private Function IsSaisieValideEtabRib() As Boolean

    Dim sCleRib As String

    If txtNumTresor.Text.Replace(" ", "").Length > 0 Then
      ' Vérification RIB
      If Not (Validation.Validate.IsValidRIB(txtNumTresor.Text)) Then
        Dim messagerie As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Ressources.Ressources).Assembly)
        ' When GetCleRIB returns an empty string, the generic incorrect-RIB message is shown;
        ' otherwise the returned text is appended to the key message.
        sCleRib = Validation.Validate.GetCleRIB(txtNumTresor.Text)
        If sCleRib.Equals(String.Empty) Then
          MessageBox.Show(messagerie.GetString("TS_HoteRib.MsgBoxRIBIncorrect"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
          MessageBox.Show(messagerie.GetString("TS_HoteRib.MsgBoxClefRIBIncorrect") & sCleRib, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        txtNumTresor.Focus()
        txtNumTresor.SelectAll()
        Return False
      End If
    End If


    If txtIban.Text.Replace(" ", "").Length > 0 Then
      ' Vérification Iban
      If Not [Global].Iban.VerifierIBAN(txtIban.Text.Trim) Then
        MessageBox.Show("Code IBAN non valide.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        txtIban.Focus()
        txtIban.SelectAll()
        Return False
      End If
    End If

    If txtBic.Text.Replace(" ", "").Length > 0 Then
      ' Only the length is checked: the BIC must have 8 or 11 characters once spaces are removed,
      ' e.g. "ABCD EFGH" passes and a 9-character code fails.
      If txtBic.Text.Replace(" ", "").Length <> 8 AndAlso txtBic.Text.Replace(" ", "").Length <> 11 Then
        MessageBox.Show("Code BIC non valide.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        txtBic.Focus()
        txtBic.SelectAll()
        Return False
      End If
    End If

    If txtIcs.Text.Replace(" ", "").Length > 0 Then
      ' The ICS must have exactly 13 characters once spaces are removed.
      If txtIcs.Text.Replace(" ", "").Length <> 13 Then
        MessageBox.Show("Code ICS non valide.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        txtIcs.Focus()
        txtIcs.SelectAll()
        Return False
      End If
    End If

    Return True

  End Function

  Private Sub RefreshInfosFromEtabTeneurCompte()

    Dim dtsEtabTeneurCompte As New System.Data.DataSet
    Dim sReq As String

    ' With no bank selected (or the zero that a record without bank loads), both read-only fields are emptied.
    If IsDBNull(cboEtabTeneurCompte.Value) OrElse cboEtabTeneurCompte.Value Is Nothing OrElse CStr(cboEtabTeneurCompte.Value) = "0" Then
      txtEtabTeneurCompteIban.Text = ""
      txtEtabTeneurCompteCodique.Text = ""
    Else
      ' Only the first returned row is read, filling the IBAN and codique fields.
      sReq = " SELECT EtabTeneurCompte_Iban, EtabTeneurCompte_Bic, EtabTeneurCompte_Codique "
      sReq += " FROM  TSC_EtabTeneurCompte"
      sReq &= " WHERE EtabTeneurCompte_Id = " & cboEtabTeneurCompte.Value

      If Not [Global].Variables.BDD.ExecuteSelect(sReq, "EtabTeneurCompte", dtsEtabTeneurCompte) Then
        MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' "ERREUR" in both fields marks a failed lookup.
        txtEtabTeneurCompteIban.Text = "ERREUR"
        txtEtabTeneurCompteCodique.Text = "ERREUR"
        Exit Sub
      Else

        txtEtabTeneurCompteIban.Text = CStr(dtsEtabTeneurCompte.Tables(0).Rows(0)("EtabTeneurCompte_Iban"))
        txtEtabTeneurCompteCodique.Text = CStr(dtsEtabTeneurCompte.Tables(0).Rows(0)("EtabTeneurCompte_Codique"))

      End If
    End If


  End Sub

  ''' <summary>
  ''' The values match tabEtab's tab indices, so SelectTab passes them straight through as the
  ''' index.
  ''' </summary>
  Public Enum TabKey
    Etab = 0
    Config = 1
    Rib = 2
    Messagerie = 3
  End Enum

  ''' <summary>
  ''' Permet de sélectionner l'onglet voulu du formulaire
  ''' </summary>
  ''' <param name="KeyTab">Onglet voulu</param>
  Public Sub SelectTab(ByVal KeyTab As TabKey)
    tabEtab.Tabs.Item(KeyTab).Selected = True
  End Sub

  ''' <summary>
  ''' AFFICHE DIRECTEMENT LA CONFIGURATION GENERALE DES ETABLISSEMENTS
  ''' </summary>
  Public Sub AfficheConfigGenerale()

    ' Index 1 is the Config entry of TabKey.
    tabEtab.Tabs(1).Selected = True

  End Sub

  Public Overrides Sub ChargeFeuille()
    ' Loads the form and also shows it.
    ChargeFeuille(True)
  End Sub

  ''' <summary>
  ''' Clears the edit modes and validation, applies access rights, fills the holder and account-type
  ''' combos, initializes cboEtab and selects the first tab. Affiche decides whether the form is
  ''' then shown and focused.
  ''' </summary>
  Public Overloads Sub ChargeFeuille(ByVal Affiche As Boolean)
    BoutonsEtab.ModeEdit = ControlsLook.ModeEdit.Aucun
    BoutonsCarteMulti.ModeEdit = ControlsLook.ModeEdit.Aucun
    grdCarteMulti.ModeEdit = ControlsLook.ModeEdit.Aucun
    ValideControl(False)
    BoutonsEtab.AccesBoutons([Global].Droit.Controle)
    SelectListeTeneurCompte()
    [Global].Controls.RempliCombo([Global].Liste.ListeTypeCompteEtab(), cboTypeCompte)
    cboEtab.Init(True)
    tabEtab.Tabs(0).Selected = True

    If Affiche Then
      Visible = True
      Focus()
    End If

    ' The check box is visible only when entry 11 of ListAppli reports itself activated.
    chkEncaissElretraCreancePlusAncienne.Visible = [Global].Variables.ListAppli(11).IsActivate()

  End Sub

End Class
