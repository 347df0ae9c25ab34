' Lets the global configuration form test internet access through the proxy typed on screen, and
' load and save each application's licence key and number of kiosks (bornes) in TSF_Appli. It also
' shows the global options held in ListParametre and keeps a grid of kiosk rows in step with a
' chosen count. GetModule fills the licence controls and tags each one with its Appli value, and
' UpdateModule writes them back through SetAppli inside one transaction. SetAppli compares the new
' kiosk count with the cached ListAppli entry to decide whether the Borne table must be rebuilt.
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables

Partial Public Class frmConfigGlobal
  Inherits VELRELIA.Forms.PopupTS

#Region "Tester connexion Proxy"

  ''' <summary>
  ''' Sends one GET request through the entered proxy settings and reports the outcome in a message
  ''' box. The form is disabled and shows an hourglass while the call blocks, and the Finally block
  ''' restores both even when the request throws.
  ''' </summary>
  Private Sub cmdProxyTesterConnexionInternet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProxyTesterConnexionInternet.Click
    'Vérification de la saisie
    If Not IsSaisieValideProxy() Then
      Exit Sub
    End If

    Dim oHttpWebRequest As Net.HttpWebRequest = Nothing
    Dim oHttpWebResponse As Net.HttpWebResponse = Nothing
    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
    Me.Enabled = False
    Me.Refresh()
    Try
      oHttpWebRequest = CType(Net.HttpWebRequest.Create("http://www.google.com"), Net.HttpWebRequest)

      ' A proxy is set only when an address or a port was typed. If either one is filled, CInt on
      ' the port text runs, so an empty or non-numeric port throws and ends in the generic error
      ' message.
      If Me.txtProxyAddress.Text.Length > 0 OrElse Me.txtProxyPort.Text.Length > 0 Then
        Dim oWebProxy As New Net.WebProxy(Me.txtProxyAddress.Text, CInt(Me.txtProxyPort.Text))
        ' Credentials are attached only when a user name is given; the password and domain boxes
        ' are otherwise ignored.
        If Me.txtProxyUser.Text.Length > 0 Then
          oWebProxy.Credentials = New Net.NetworkCredential(Me.txtProxyUser.Text, Me.txtProxyPwd.Text, Me.txtProxyDomain.Text)
        End If
        oHttpWebRequest.Proxy = oWebProxy
      End If
      ' GetResponse throws a WebException for error statuses such as 404 or 500, so those reach
      ' the Catch block. The Else branch below only sees other non-OK statuses that did not throw.
      oHttpWebResponse = CType(oHttpWebRequest.GetResponse(), Net.HttpWebResponse)
      oHttpWebRequest.Abort()

      If oHttpWebResponse.StatusCode = Net.HttpStatusCode.OK Then
        MessageBox.Show("Votre connexion internet est opérationnelle", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
      Else
        MessageBox.Show("Echec de votre connexion internet", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
      End If
    Catch ex As Exception
      MessageBox.Show("Erreur : " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
    Finally
      Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
      Me.Enabled = True
      Me.Refresh()
      ' The response is closed here so that its connection is released whether the test succeeded
      ' or failed.
      If oHttpWebResponse IsNot Nothing Then
        oHttpWebResponse.Close()
      End If
      oHttpWebResponse = Nothing
      oHttpWebRequest = Nothing
    End Try
  End Sub

#End Region

  ''' <summary>
  ''' Rebuilds the main menu, then closes and disposes every open MDI child so that none keeps
  ''' showing the old configuration. It sets _VerifConfig afterwards.
  ''' </summary>
  Private Sub ReloadMenu()
    fMain.InitMenu()

    For Each MyForm As Form In fMain.MdiChildren
      MyForm.Close()
      MyForm.Dispose()
      MyForm = Nothing
    Next

    _VerifConfig = True
  End Sub

  ''' <summary>
  ''' Clears MemoCheckBox and refills it with the checked state of every check box found under
  ''' tabPageConfig, keyed by control name.
  ''' </summary>
  Private Sub MemoEtatCheckBox()
    MemoCheckBox.Clear()
    MemoCheckBoxCallBack(tabPageConfig)
  End Sub

  ''' <summary>
  ''' Walks the control tree depth first. Check editors and standard check boxes are recorded, and
  ''' any other control is treated as a container and searched recursively, so the children of a
  ''' check box are never visited.
  ''' </summary>
  Private Sub MemoCheckBoxCallBack(ByVal ctrlSource As Control)
    For Each oControle As Control In ctrlSource.Controls
      If TypeOf oControle Is Infragistics.Win.UltraWinEditors.UltraCheckEditor Then
        MemoCheckBox.Add(oControle.Name, (CType(oControle, Infragistics.Win.UltraWinEditors.UltraCheckEditor)).Checked)
      ElseIf TypeOf oControle Is CheckBox Then
        MemoCheckBox.Add(oControle.Name, (CType(oControle, CheckBox)).Checked)
      Else
        MemoCheckBoxCallBack(oControle)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Shows the code returned by GetInfosEspaceClient through its ByRef arguments. The copy button
  ''' is enabled only when that code is not empty.
  ''' </summary>
  Private Sub AfficherCREC()
    Dim EtabEspaceNum_Login As String = ""
    Dim CREC As String = ""

    GetInfosEspaceClient(EtabEspaceNum_Login, CREC)

    Me.txtCREC.Text = CREC

    Me.cmdCopyCREC.Enabled = (CREC.Length > 0)
  End Sub

  ''' <summary>
  ''' Adds or removes child "Borne" rows of the matching "Appli" row in the grid's DataSet until the
  ''' row has exactly Value children. For example, with 3 children and Value 1, the loop removes the
  ''' last child twice. Any exception is swallowed, so the grid can be left partly adjusted.
  ''' </summary>
  Private Sub ChangeBorne(ByVal Appli_Id As Appli, ByVal Value As Integer)
    Dim LeDataSet As DataSet = grdBorne.DataSource

    If LeDataSet Is Nothing Then Exit Sub

    Try
      Dim ListChildRows() As DataRow
      For Each MyRow As DataRow In LeDataSet.Tables("Appli").Rows
        If MyRow("Appli_Id") = Appli_Id Then
          ' The count is read again on each pass, so the loop stops as soon as it matches Value.
          ' New rows take -1, the application id, the next position (current count + 1) and an
          ' empty string.
          Do Until MyRow.GetChildRows("relA").Length = Value
            ListChildRows = MyRow.GetChildRows("relA")

            If ListChildRows.Length > Value Then
              LeDataSet.Tables("Borne").Rows.Remove(ListChildRows(ListChildRows.Length - 1))
            Else
              LeDataSet.Tables("Borne").Rows.Add(-1, CInt(Appli_Id), ListChildRows.Length + 1, "")
            End If
          Loop
          Exit For
        End If
      Next
    Catch ex As Exception
      'rien à faire dans cette sub si ça plante
    End Try
  End Sub

  ''' <summary>
  ''' Loads every TSF_Appli row and fills the licence text box, and where one exists the kiosk
  ''' counter, for each application id listed below. Each control's Tag gets the matching Appli
  ''' value. When the query fails the error is shown and no control is touched, and an empty table
  ''' also leaves them unchanged.
  ''' </summary>
  Private Sub GetModule()
    Dim MyLicence As String = String.Empty
    Dim LeDataSet As DataSet = Nothing

    If BDD.ExecuteSelect("SELECT * FROM TSF_Appli", "Appli", LeDataSet) = False Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
      Exit Sub
    End If

    Dim Lic As String = String.Empty
    Dim nbBorne As Integer = 0
    If LeDataSet.Tables("Appli").Rows.Count > 0 Then
      ' Lic and nbBorne are reused for every id. GetAppli always overwrites both, so a missing id
      ' gives an empty licence and 0, never the previous id's values.
      GetAppli(1, LeDataSet, Lic, nbBorne)
      Me.txtLicenceSelf.Text = Lic
      Me.txtLicenceSelf.Tag = Appli.Self
      Me.updBorneSelf.Value = nbBorne
      Me.updBorneSelf.Tag = Appli.Self
      GetAppli(2, LeDataSet, Lic, nbBorne)
      Me.txtLicenceReserv.Text = Lic
      Me.txtLicenceReserv.Tag = Appli.Reserv
      Me.updBorneReserv.Value = nbBorne
      Me.updBorneReserv.Tag = Appli.Reserv
      GetAppli(3, LeDataSet, Lic, nbBorne)
      Me.txtLicenceCafet.Text = Lic
      Me.txtLicenceCafet.Tag = Appli.Cafet
      Me.updBorneCafet.Value = nbBorne
      Me.updBorneCafet.Tag = Appli.Cafet
      GetAppli(4, LeDataSet, Lic, nbBorne)
      Me.txtLicenceAide.Text = Lic
      Me.txtLicenceAide.Tag = Appli.Aide
      GetAppli(5, LeDataSet, Lic, nbBorne)
      Me.txtLicenceRetard.Text = Lic
      Me.txtLicenceRetard.Tag = Appli.Retard
      Me.updBorneRetard.Value = nbBorne
      Me.updBorneRetard.Tag = Appli.Retard
      GetAppli(6, LeDataSet, Lic, nbBorne)
      Me.txtLicenceAcces.Text = Lic
      Me.txtLicenceAcces.Tag = Appli.Acces
      GetAppli(7, LeDataSet, Lic, nbBorne)
      Me.txtLicenceGestClef.Text = Lic
      Me.txtLicenceGestClef.Tag = Appli.GestClef
      GetAppli(8, LeDataSet, Lic, nbBorne)
      Me.txtLicencePhotocop.Text = Lic
      Me.txtLicencePhotocop.Tag = Appli.Photocop
      Me.updBornePhotocop.Value = nbBorne
      Me.updBornePhotocop.Tag = Appli.Photocop
      GetAppli(14, LeDataSet, Lic, nbBorne)
      Me.txtLicenceBail.Text = Lic
      Me.txtLicenceBail.Tag = Appli.Bail
      GetAppli(20, LeDataSet, Lic, nbBorne)
      Me.txtLicenceKiosk.Text = Lic
      Me.txtLicenceKiosk.Tag = Appli.Kiosk
      GetAppli(21, LeDataSet, Lic, nbBorne)
      Me.txtLicenceCB.Text = Lic
      Me.txtLicenceCB.Tag = Appli.CB
      GetAppli(11, LeDataSet, Lic, nbBorne)
      Me.txtLicenceELRETRA.Text = Lic
      Me.txtLicenceELRETRA.Tag = Appli.ELRETRA
      GetAppli(24, LeDataSet, Lic, nbBorne)
      Me.txtLicencePDA.Text = Lic
      Me.txtLicencePDA.Tag = Appli.PDA
      GetAppli(25, LeDataSet, Lic, nbBorne)
      Me.txtLicenceSondage.Text = Lic
      Me.txtLicenceSondage.Tag = Appli.Sondage
      GetAppli(26, LeDataSet, Lic, nbBorne)
      Me.txtLicenceBackupOnLine.Text = Lic
      Me.txtLicenceBackupOnLine.Tag = Appli.BackupOnLine
      GetAppli(28, LeDataSet, Lic, nbBorne)
      Me.txtLicenceBackupOnLineBio.Text = Lic
      Me.txtLicenceBackupOnLineBio.Tag = Appli.BackupOnLineBio
      GetAppli(29, LeDataSet, Lic, nbBorne)
      Me.txtLicenceOmtLvs.Text = Lic
      Me.txtLicenceOmtLvs.Tag = Appli.OmtLvs
      GetAppli(30, LeDataSet, Lic, nbBorne)
      Me.txtLicenceImpressionCarte.Text = Lic
      Me.txtLicenceImpressionCarte.Tag = Appli.ImpressionCarte
      GetAppli(31, LeDataSet, Lic, nbBorne)
      Me.txtLicenceCharlemagne.Text = Lic
      Me.txtLicenceCharlemagne.Tag = Appli.Charlemagne
      GetAppli(32, LeDataSet, Lic, nbBorne)
      Me.txtLicenceCarteRegion.Text = Lic
      Me.txtLicenceCarteRegion.Tag = Appli.CarteRegion
      GetAppli(34, LeDataSet, Lic, nbBorne)
      Me.txtLicenceCollectivite.Text = Lic
      Me.txtLicenceCollectivite.Tag = Appli.Collectivite

    End If
  End Sub

  ''' <summary>
  ''' Saves every licence and kiosk count, plus the Collectivite mask, inside one transaction, then
  ''' reloads global data with InitGlobalData before committing. On any exception the transaction is
  ''' rolled back. The cursor is reset and edit mode is left whether or not the save succeeded.
  ''' </summary>
  Private Sub UpdateModule()
    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
    Try
      Data.CommencerTransaction(True)
      ' The counter Text strings are converted implicitly to Integer for SetAppli. Applications
      ' without a counter pass 0.
      SetAppli(Appli.Self, Me.txtLicenceSelf.Text, Me.updBorneSelf.Text)
      SetAppli(Appli.Reserv, Me.txtLicenceReserv.Text, Me.updBorneReserv.Text)
      SetAppli(Appli.Cafet, Me.txtLicenceCafet.Text, Me.updBorneCafet.Text)
      SetAppli(Appli.Aide, Me.txtLicenceAide.Text, 0)
      SetAppli(Appli.Retard, Me.txtLicenceRetard.Text, Me.updBorneRetard.Text)
      SetAppli(Appli.Acces, Me.txtLicenceAcces.Text, 0)
      SetAppli(Appli.GestClef, Me.txtLicenceGestClef.Text, 0)
      SetAppli(Appli.Photocop, Me.txtLicencePhotocop.Text, Me.updBornePhotocop.Text)
      SetAppli(Appli.Bail, Me.txtLicenceBail.Text, 0)
      SetAppli(Appli.Kiosk, Me.txtLicenceKiosk.Text, 0)
      SetAppli(Appli.CB, Me.txtLicenceCB.Text, 0)
      SetAppli(Appli.ELRETRA, Me.txtLicenceELRETRA.Text, 0)
      SetAppli(Appli.PDA, Me.txtLicencePDA.Text, 0)
      SetAppli(Appli.Sondage, Me.txtLicenceSondage.Text, 0)
      SetAppli(Appli.BackupOnLine, Me.txtLicenceBackupOnLine.Text, 0)
      SetAppli(Appli.BackupOnLineBio, Me.txtLicenceBackupOnLineBio.Text, 0)
      SetAppli(Appli.OmtLvs, Me.txtLicenceOmtLvs.Text, 0)
      SetAppli(Appli.ImpressionCarte, Me.txtLicenceImpressionCarte.Text, 0)
      SetAppli(Appli.Charlemagne, Me.txtLicenceCharlemagne.Text, 0)
      SetAppli(Appli.CarteRegion, Me.txtLicenceCarteRegion.Text, 0)
      SetAppli(Appli.Collectivite, Me.txtLicenceCollectivite.Text, 0)
      Dim Valeur As Integer = 0
      ' Builds the same bit mask that GetConfig decodes. ValraZo alone gives 1, Alsace alone gives
      ' 2, and both give 3.
      If Me.chkCollectiviteValraZo.Checked Then
        Valeur = CInt(Valeur Or 1L)
      End If
      If Me.chkCollectiviteAlsace.Checked Then
        Valeur = CInt(Valeur Or 2L)
      End If
      SetParam("Collectivite", Valeur.ToString)
      GlobalInit.InitGlobalData("TS", True)
      Data.FinirTransaction(True)
    Catch ex As Exception
      MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
      Try
        Data.AnnulerTransaction(False)
      Catch exTransac As Exception
        MessageBox.Show(exTransac.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
      End Try
    End Try

    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    BoutonModifier.ModeEdit = False
  End Sub

  ''' <summary>
  ''' Copies the stored parameters onto the screen controls. Boolean options are checked only when
  ''' the stored text is exactly "True", so any other value, including different casing, leaves the
  ''' box cleared.
  ''' </summary>
  Private Sub GetConfig()
    lblVersionBDD.Text = ListParametre("VersionBDD").Parametre_Valeur

    ' The Collectivite group is shown only when a licence is entered and IsLicenceValide accepts
    ' it.
    Me.grpCollectivite.Visible = Me.txtLicenceCollectivite.Text.Trim.Length > 0 AndAlso Me.IsLicenceValide(txtLicenceCollectivite)

    ' Collectivite is a bit mask: 1 means ValraZo and 2 means Alsace. A stored "3" checks both
    ' boxes. A value CLng cannot parse throws here.
    chkCollectiviteValraZo.Checked = (CLng(ListParametre("Collectivite").Parametre_Valeur) And 1L) > 0L
    chkCollectiviteAlsace.Checked = (CLng(ListParametre("Collectivite").Parametre_Valeur) And 2L) > 0L
    ' The alias box mirrors the Alsace bit and is not read separately when saving.
    chkCollectiviteAlsaceAlias.Checked = chkCollectiviteAlsace.Checked

    chkUseForfait.Checked = ListParametre("UseForfait").Parametre_Valeur = "True"
    chkUseArgent.Checked = ListParametre("UseArgent").Parametre_Valeur = "True"
    chkUseForfaitModule.Checked = ListParametre("UseForfaitModule").Parametre_Valeur = "True"
    chkUseStagiaire.Checked = ListParametre("UseStagiaire").Parametre_Valeur = "True"
    chkUseQuota.Checked = ListParametre("UseQuota").Parametre_Valeur = "True"
    chkUseMajoration.Checked = ListParametre("UseMajoration").Parametre_Valeur = "True"
    ' The canteen option is shown only when application 27 is activated. While it is hidden it
    ' stays unchecked, whatever the stored parameter says.
    Me.chkUseCantineGeree.Visible = ListAppli(27).IsActivate
    Me.chkUseCantineGeree.Checked = ListAppli(27).IsActivate AndAlso ListParametre("UseCantineGeree").Parametre_Valeur = "True"
    chkUsePlanning.Checked = ListParametre("UsePlanning").Parametre_Valeur = "True"
    chkUsePlageHoraire.Checked = ListParametre("UsePlageHoraire").Parametre_Valeur = "True"
    chkUseCorrespondant.Checked = ListParametre("UseCorrespondant").Parametre_Valeur = "True"
    chkUseCarteJetable.Checked = ListParametre("UseCarteJetable").Parametre_Valeur = "True"
    ' Here only the visibility depends on application 6. The checked state always follows the
    ' stored parameter.
    chkUseAccesPeage.Visible = Variables.ListAppli(6).IsActivate
    Me.chkUseAccesPeage.Checked = ListParametre("UseAccesPeage").Parametre_Valeur = "True"
    chkUseBiometrie.Checked = ListParametre("UseBiometrie").Parametre_Valeur = "True"
    chkUseMessagerieInterne.Checked = ListParametre("UseMessagerieInterne").Parametre_Valeur = "True"
    chkUseRevenuFiscalAuLieuDeQF.Checked = ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur = "True"
    chkConfigAccesCommun.Checked = ListParametre("ConfigAccesCommun").Parametre_Valeur = "True"
    chkConfigCafetCommun.Checked = ListParametre("ConfigCafetCommun").Parametre_Valeur = "True"
    chkConfigCJCommun.Checked = ListParametre("ConfigCJCommun").Parametre_Valeur = "True"
    chkConfigEtabCommun.Checked = ListParametre("ConfigEtabCommun").Parametre_Valeur = "True"
    chkConfigReservCommun.Checked = ListParametre("ConfigReservCommun").Parametre_Valeur = "True"
    chkConfigSelfCommun.Checked = ListParametre("ConfigSelfCommun").Parametre_Valeur = "True"
    chkConfigNumBeFqeCommun.Checked = ListParametre("ConfigNumBeFqeCommun").Parametre_Valeur = "True"

    Me.cboMoisDebutAnneeSco.Value = ListParametre("MoisDebutAnneeSco").Parametre_Valeur

    AfficherCREC()
  End Sub

  ''' <summary>
  ''' Collects the distinct login+password concatenations of all establishment configs. It returns
  ''' True only when exactly one distinct value exists, so an empty ListEtabConfig gives False.
  ''' </summary>
  Private Function isConfigEtabCommun() As Boolean
    Dim lsConfig As New List(Of String)
    For Each etabConfig As DataClass.TSF_EtabConfig In ListEtabConfig.Values
      If Not lsConfig.Contains(etabConfig.EtabEspaceNum_Login & etabConfig.EtabEspaceNum_Pwd) Then
        lsConfig.Add(etabConfig.EtabEspaceNum_Login & etabConfig.EtabEspaceNum_Pwd)
      End If
    Next
    Return lsConfig.Count = 1
  End Function

  ''' <summary>
  ''' Looks up the first row of the DataSet's first table whose Appli_Id matches. It returns its
  ''' trimmed Azip and its kiosk count through the ByRef arguments. DBNull columns become an empty
  ''' string or 0, and when no row matches both outputs are reset to empty and 0.
  ''' </summary>
  Public Sub GetAppli(ByVal Appli_Id As Integer, ByVal dsAppli As DataSet, ByRef Appli_Azip As String, ByRef Appli_Nb_Bornes_Used As Integer)
    Dim TabRow() As DataRow = dsAppli.Tables(0).Select("Appli_Id = " & Appli_Id)
    If TabRow.Length > 0 Then
      Appli_Azip = IIf(IsDBNull(TabRow(0).Item("Appli_Azip")), String.Empty, TabRow(0).Item("Appli_Azip")).Trim
      Appli_Nb_Bornes_Used = IIf(IsDBNull(TabRow(0).Item("Appli_Nb_Bornes_Used")), 0, TabRow(0).Item("Appli_Nb_Bornes_Used"))
    Else
      Appli_Azip = String.Empty
      Appli_Nb_Bornes_Used = 0
    End If
  End Sub

  ''' <summary>
  ''' Runs only when the database connection is open, and otherwise does nothing. The Azip text goes
  ''' through ToTxtBDD before it is put into the UPDATE statement.
  ''' </summary>
  Private Sub SetAppli(ByVal Appli_Id As Appli, ByVal Azip As String, ByVal NbBorne As Integer)
    Dim MyRequete As String = String.Empty

    If BDD.IsOpen = True Then

      MyRequete = " UPDATE TSF_Appli SET Appli_Azip = " & Conversion.Convert.ToTxtBDD(Azip) & ","
      MyRequete &= " Appli_Nb_Bornes_Used = " & NbBorne
      MyRequete &= " WHERE Appli_Id = " & CInt(Appli_Id)

      'Si le nombre de bornes a changé, on met à jour la table Borne

      If NbBorne <> ListAppli(Appli_Id).Appli_Nb_Bornes_Used Then
        UpdateBornes(Appli_Id, NbBorne)
        bNewBornes = True
      End If

      ' A failed UPDATE is only shown in a message box and does not throw. The enclosing
      ' transaction in UpdateModule therefore continues and still commits the other applications.
      If Not BDD.ExecuteUpdate(MyRequete, False) Then
        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
      End If
    End If
  End Sub

End Class
