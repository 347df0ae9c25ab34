' Stores and edits the current hote's messages in TSF_Message, and shows the state of its
' digital-space (EspaceNum) access. Message routines build SQL text from grid cells and run it
' through BDD. They then reload the grid with SelectListeMessage, so each row carries the
' Message_Id held in the database. UpdateMessage and PropagerMessage open a connection themselves
' and run their statements in one transaction that is committed after the loop.
' SelectListeEspaceNum loads the access row into configEspaceNum and chkEspaceNum, then calls
' VerifConfigEspaceNum, which turns that state into status icons, tooltips and button enablement.
Imports VELRELIA.Affichage
Imports VELRELIA.Forms
Imports VELRELIA.Global

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip


Partial Public Class frmHote

  Inherits FormTS

  ''' <summary>
  ''' Takes the last row of grdMessage as the row to insert; Message_Id is not read from the grid
  ''' but produced by the NextId('TSF_Message') expression inside the statement.
  ''' </summary>
  Private Sub InsertMessage()

    System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Wait)

    Dim row As UltraGridRow = grdMessage.Rows(grdMessage.Rows.Count - 1)

    Dim sSQL As String

    sSQL = "INSERT INTO TSF_Message "
    sSQL &= "(Message_Id, Message_Lib, Message_Aff_Debut, Message_Aff_Fin, Message_Acquitte, Message_Date_Lecture, Hote_Id) "
    sSQL &= "VALUES ("

    ' Message_Id
    sSQL &= "NextId('TSF_Message'), "

    ' Message_Lib
    sSQL &= Convert.ToTxtBDD(row.Cells("Message_Lib").Value) & ", "

    ' Message_Aff_Debut
    sSQL &= Convert.ToDateBDD(CType(row.Cells("Message_Aff_Debut").Value, String)) & ", "

    ' Message_Aff_Fin
    sSQL &= Convert.ToDateBDD(CType(row.Cells("Message_Aff_Fin").Value, String)) & ", "

    ' Message_Acquitte
    sSQL &= row.Cells("Message_Acquitte").Value & ", "

    ' Message_Date_Lecture
    If IsDBNull(row.Cells("Message_Date_Lecture").Value) Then
      sSQL &= "Null, "
    Else
      sSQL &= Convert.ToDateBDD(CType(row.Cells("Message_Date_Lecture").Value, String)) & ", "
    End If

    ' Hote_Id
    sSQL &= _Hote_Id

    sSQL &= ")"

    ' On failure the grid is not reloaded, so the unsaved row stays in grdMessage as the user
    ' typed it.
    If Not BDD.ExecuteInsert(sSQL) Then

      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)

      System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Arrow)
      Exit Sub
    End If

    ' Reloading gives the new row its generated Message_Id, which UpdateMessage and DeleteMessage
    ' use in their WHERE clauses.
    SelectListeMessage()

    System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Arrow)

  End Sub

  ''' <summary>
  ''' Writes back each grid row whose DataChanged flag is set, one UPDATE per row, between an
  ''' explicit BeginTransaction and CommitTransaction on a connection opened here, so the row
  ''' updates are committed together.
  ''' </summary>
  Private Sub UpdateMessage()

    System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Wait)

    If Not BDD.Open() Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
      Exit Sub
    End If

    If Not BDD.BeginTransaction(False) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
      System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Arrow)
      Exit Sub
    End If

    Dim sSQL As String

    Dim row As UltraGridRow

    ' Unchanged rows are skipped; with no edits the transaction is still opened, committed and the
    ' grid reloaded.
    For Each row In grdMessage.Rows

      If row.DataChanged Then

        sSQL = "UPDATE TSF_Message "

        sSQL &= "SET "

        ' Message_Lib
        sSQL &= "Message_Lib = " & Convert.ToTxtBDD(row.Cells("Message_Lib").Text) & ", "

        ' Message_Aff_Debut
        sSQL &= "Message_Aff_Debut = " & Convert.ToDateBDD(CType(row.Cells("Message_Aff_Debut").Value, String)) & ", "

        ' Message_Aff_Fin
        sSQL &= "Message_Aff_Fin = " & Convert.ToDateBDD(CType(row.Cells("Message_Aff_Fin").Value, String)) & ", "

        ' Message_Acquitte
        sSQL &= "Message_Acquitte = " & row.Cells("Message_Acquitte").Value & ", "

        ' Message_Date_Lecture
        If IsDBNull(row.Cells("Message_Date_Lecture").Value) Then
          sSQL &= "Message_Date_Lecture = Null "
        Else
          sSQL &= "Message_Date_Lecture = " & Convert.ToDateBDD(CType(row.Cells("Message_Date_Lecture").Value, String)) & " "
        End If

        ' The row is located by the Message_Id shown in the grid, which the reload after insert
        ' supplies.
        sSQL &= "WHERE Message_Id = " & row.Cells("Message_Id").Text & " "

        ' A failed update returns before CommitTransaction, so none of this loop's updates are
        ' committed by this method.
        If Not BDD.ExecuteUpdate(sSQL, False) Then

          MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)

          System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Arrow)
          Exit Sub
        End If

      End If

    Next

    If Not BDD.CommitTransaction(False) Then

      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)

      System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Arrow)
      Exit Sub
    End If

    If Not BDD.Close() Then

      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)

      Exit Sub
    End If

    ' Reloads the grid from the database once all changed rows are committed.
    SelectListeMessage()


    System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Arrow)

  End Sub

  ''' <summary>
  ''' Deletes the message of the first selected row by its Message_Id; a row must be selected before
  ''' calling.
  ''' </summary>
  Private Sub DeleteMessage()

    System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Wait)

    Dim sSQL As String

    sSQL = "DELETE "
    sSQL &= "FROM TSF_Message "
    sSQL &= "WHERE Message_Id = " & grdMessage.Selected.Rows(0).Cells("Message_Id").Text & " "

    If Not BDD.ExecuteDelete(sSQL) Then

      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)

      System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Arrow)
      Exit Sub
    End If

    ' The active row position is saved before SelectListeMessage rebuilds the rows and restored
    ' afterwards, so the user keeps their place in the grid.
    grdMessage.ActiveRowSave()

    SelectListeMessage()

    grdMessage.ActiveRowRestaure()

    System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Arrow)

  End Sub

  ''' <summary>
  ''' Copies the first selected message to every hote id listed in sHoteSelect except the current
  ''' one, as unread and unacknowledged rows (Message_Date_Lecture Null, Message_Acquitte False).
  ''' All inserts share one transaction, and every exit path ends with StopTraitement.
  ''' </summary>
  Private Sub PropagerMessage()

    Dim percent As Decimal

    Dim row As UltraGridRow
    Dim sSQL As String

    Dim nCpt As Integer = 0
    ' sHoteSelect is comma-separated; for example "12,15,20" gives three ids, each inserted as
    ' literal SQL text.
    Dim t_sHote_Id() As String = sHoteSelect.Split(CChar(","))

    If Not BDD.Open() Then

      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)

      StopTraitement()
      Exit Sub
    End If

    If Not BDD.BeginTransaction(False) Then

      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)

      StopTraitement()
      Exit Sub
    End If

    fMain.ProgressBar.Visible = True
    For nCpt = 0 To (t_sHote_Id.Length - 1)

      ' The current hote already owns the message, so its own id is skipped.
      If CDbl(t_sHote_Id(nCpt)) <> _Hote_Id Then

        row = grdMessage.Selected.Rows(0)

        sSQL = "INSERT INTO TSF_Message "
        sSQL &= "(Message_Id, Message_Lib, Message_Aff_Debut, Message_Aff_Fin, Message_Date_Lecture, Message_Acquitte, Hote_Id) "
        sSQL &= "VALUES ("

        ' Message_Id
        sSQL &= "NextId('TSF_Message'), "

        ' Message_Lib
        sSQL &= Convert.ToTxtBDD(row.Cells("Message_Lib").Value) & ", "

        ' Message_Aff_Debut
        sSQL &= Convert.ToDateBDD(CStr(row.Cells("Message_Aff_Debut").Value)) & ", "

        ' Message_Aff_Fin
        sSQL &= Convert.ToDateBDD(CStr(row.Cells("Message_Aff_Fin").Value)) & ", "

        ' Message_Date_Lecture
        sSQL &= "Null, "

        ' Message_Acquitte
        sSQL &= "False, "

        ' Hote_Id
        sSQL &= t_sHote_Id(nCpt)

        sSQL &= ")"

        If Not BDD.ExecuteInsert(sSQL, False) Then

          MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)

          StopTraitement()
          Exit Sub
        End If

        ' Cancellation is checked after each insert; on cancel AnnulePropager runs and the method
        ' leaves before CommitTransaction.
        If TraitementAnnule = True Then
          AnnulePropager()
          StopTraitement()
          Exit Sub
        End If
      End If

      ' Progress advances for every listed id, skipped ones included, so it reaches the end on the
      ' last id; with three ids the label reads 33.3%, 66.7%, then 100.0%.
      percent += 100 / t_sHote_Id.Length
      fMain.ProgressBar.Position = percent
      fMain.ProgressBar.LabelMessage = percent.ToString("0.0") & "%"
    Next

    fMain.ProgressBar.Visible = False

    If Not BDD.CommitTransaction(False) Then

      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)

      StopTraitement()
      Exit Sub
    End If

    ' A failed Close only shows the error; StopTraitement still runs below.
    If Not BDD.Close() Then

      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)

    End If
    StopTraitement()
  End Sub

  ''' <summary>
  ''' Hands _Hote_Id to the EspaceNum treatment, which produces the login/password notice with this
  ''' form as owner; a TraitementException is shown with the icon carried by the exception.
  ''' </summary>
  Private Sub ImprimerLoginPwdEspaceNum()

    Try
      Dim configEspaceNum As New VELRELIA.EspaceNum.Traitement

      configEspaceNum.Hote_Id = _Hote_Id
      configEspaceNum.EditionAvisLoginMdp(Me, False, True)
    Catch ex As VELRELIA.EspaceNum.TraitementException
      MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, ex.MsgBoxIcon)
      Exit Sub
    End Try

  End Sub

  ''' <summary>
  ''' Returns True when the checkbox differs from the AutoriseEspaceNum value loaded by
  ''' SelectListeEspaceNum, i.e. when the user has changed the authorization.
  ''' </summary>
  Private Function IsSaisieValideEspaceNum() As Boolean

    If configEspaceNum.AutoriseEspaceNum = chkEspaceNum.Checked Then
      Return False
    Else
      Return True
    End If
  End Function

  ''' <summary>
  ''' Runs a series of checks, each setting one status image and its tooltip. autoriseAbonment
  ''' starts from AutoriseEspaceNum and is cleared by a failed check, and it decides whether the
  ''' print button is enabled. enableButtons changes only when no address is eligible. An exception
  ''' inside the Try skips the remaining checks and the final Enabled assignments.
  ''' </summary>
  Private Sub VerifConfigEspaceNum()

    Dim enableButtons As Boolean = True
    Dim autoriseAbonment As Boolean
    Dim imgCoche, ImgNonCoche As Image
    Dim toolTipText As String

    Dim resteAValider As New List(Of String)

    ' ImgNonCoche (ok2) marks a satisfied check and imgCoche (annuler) a failed one, despite the
    ' variable names.
    ImgNonCoche = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif")
    imgCoche = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.annuler.gif")

    enableButtons = True
    autoriseAbonment = configEspaceNum.AutoriseEspaceNum

    Try

      ' Rem config mail sortant traiter dans la config TS en cours
      Dim configTraitementMail As Integer = CInt(ListParametre("MailSortant").Parametre_Valeur)
      If configTraitementMail = 0 Then
        ' Si aucun traitement des mails sortants
        autoriseAbonment = False
        imgEspaceNumConfigMailTraiter.Image = imgCoche

        toolTipText = "Renseignez la configuration des e-Mails à traiter dans le menu Configuration / Configuration global / Messagerie."
        ToolTip.SetUltraToolTip(imgEspaceNumConfigMailTraiter, New UltraToolTipInfo(toolTipText, ToolTipImage.Error, "", DefaultableBoolean.True))

      Else
        imgEspaceNumConfigMailTraiter.Image = ImgNonCoche
        ToolTip.SetUltraToolTip(imgEspaceNumConfigMailTraiter, Nothing)
      End If

      ' Rem autorisation sur la fiche
      If configEspaceNum.AutoriseEspaceNum = True Then
        ' L'abonnement est autorisé
        imgEspaceNumAutorise.Image = ImgNonCoche
        ToolTip.SetUltraToolTip(imgEspaceNumAutorise, Nothing)
      Else
        ' L'abonnement n'est pas autorisé
        autoriseAbonment = False
        imgEspaceNumAutorise.Image = imgCoche

        toolTipText = "L'accès à l'espace numérique n'est pas autorisé." & vbNewLine
        toolTipText &= "Cochez l'autorisation ci-dessus."
        ToolTip.SetUltraToolTip(imgEspaceNumAutorise, New UltraToolTipInfo(toolTipText, ToolTipImage.Error, "", DefaultableBoolean.True))

      End If

      ' Rem mail 1
      ' On vérifie si le traitement des mails est configuré
      If Convert.IsBitTrue(configTraitementMail, 1) Then
        If ctrlHoteIdentite.HoteInfos_Mail1 <> "" Then
          resteAValider.Add(ctrlHoteIdentite.HoteInfos_Mail1)
        End If

      End If

      ' Rem mail 2
      ' On vérifie si le traitement des mails est configuré
      If Convert.IsBitTrue(configTraitementMail, 2) Then
        If ctrlHoteIdentite.HoteInfos_Mail2 <> "" Then
          resteAValider.Add(ctrlHoteIdentite.HoteInfos_Mail2)
        End If
      End If

      ' Rem mail 2 bis
      If Convert.IsBitTrue(configTraitementMail, 3) Then
        If ctrlHoteIdentite.HoteInfos_Mail2_Bis <> "" Then
          resteAValider.Add(ctrlHoteIdentite.HoteInfos_Mail2_Bis)
        End If

      End If

      ' With no eligible address the print button is disabled, and the button group stays enabled
      ' only when access is authorized.
      If resteAValider.Count = 0 Then
        autoriseAbonment = False
        enableButtons = configEspaceNum.AutoriseEspaceNum
        imgEspaceNumMailValide.Image = imgCoche

        toolTipText = "Aucune adresse e-Mail n'est renseignée sur cette fiche, selon la configuration des e-Mail à traiter."
        ToolTip.SetUltraToolTip(imgEspaceNumMailValide, New UltraToolTipInfo(toolTipText, ToolTipImage.Error, "", DefaultableBoolean.True))
      Else
        imgEspaceNumMailValide.Image = ImgNonCoche
        ToolTip.SetUltraToolTip(imgEspaceNumMailValide, Nothing)
      End If

      ' Rem Le mot de passe a été modifié par le responsable sur le site de paiement
      ' Ne pas actualiser lors de la synchronisation
      If configEspaceNum.AutoriseEspaceNum AndAlso configEspaceNum.Pwd <> "Mot de passe privé" Then
        imgEspaceNumMdpModifie.Image = ImgNonCoche
        ToolTip.SetUltraToolTip(imgEspaceNumMdpModifie, Nothing)
      Else
        imgEspaceNumMdpModifie.Image = imgCoche

        toolTipText = "Le mot de passe a été modifié sur le site de paiement." & vbNewLine
        toolTipText &= "Il est possible de regénérer un nouveau mot de passe depuis le site de paiement, par le lien 'Mot de passe oublié'."
        ToolTip.SetUltraToolTip(imgEspaceNumMdpModifie, New UltraToolTipInfo(toolTipText, ToolTipImage.Error, "", DefaultableBoolean.True))
      End If

      ' Rem Le premier mail de création de l'accès à l'espace numérique a été envoyé

      If configEspaceNum.AutoriseEspaceNum AndAlso configEspaceNum.DateMailEnvoye <> Nothing Then
        imgEspaceNumMailEnvoye.Image = ImgNonCoche
        ToolTip.SetUltraToolTip(imgEspaceNumMailEnvoye, Nothing)

      Else
        imgEspaceNumMailEnvoye.Image = imgCoche

        toolTipText = "Le mail d'information de l'identifiant / mot de passe de connexion" & vbNewLine
        toolTipText &= "au site de paiement n'a jamais été envoyé aux responsables."

        ToolTip.SetUltraToolTip(imgEspaceNumMailEnvoye, New UltraToolTipInfo(toolTipText, ToolTipImage.Error, "", DefaultableBoolean.True))


      End If

      ' Rem DataEnvoyé
      ' Si le login / mot de passe est envoyé (synchro avec ESP), on peut cliquer sur le bouton imprimer
      If configEspaceNum.AutoriseEspaceNum AndAlso configEspaceNum.DataEnvoye = True Then

        imgEspaceNumDataEnvoye.Image = ImgNonCoche
        ToolTip.SetUltraToolTip(imgEspaceNumDataEnvoye, Nothing)

      Else
        imgEspaceNumDataEnvoye.Image = imgCoche
        toolTipText = "Le compte n'est pas synchronisé avec le site de paiement. Il ne sera pas possible de s'y connecter."
        ToolTip.SetUltraToolTip(imgEspaceNumDataEnvoye, New UltraToolTipInfo(toolTipText, ToolTipImage.Error, "", DefaultableBoolean.True))

      End If

      ' Both enablements are applied only after every check has had its chance to change the
      ' flags.
      BoutonsEspaceNum.Enabled = enableButtons

      cmdImprimerLoginPwdEspaceNum.Enabled = autoriseAbonment
    Catch ex As Exception

    End Try

  End Sub

  ''' <summary>
  ''' Reads the INT_HoteEspaceNum row of _Hote_Id joined to TSF_Hote and TSF_HoteInfos; because both
  ''' joins are inner, a hote with no matching row in either table falls into the reset branch.
  ''' </summary>
  Private Sub SelectListeEspaceNum()

    Dim data As New DataSet

    System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Wait)

    Dim sSQL As String


    sSQL = "SELECT HoteEspaceNum_Login, HoteEspaceNum_Pwd, HoteEspaceNum_AutorisePaiement, HoteEspaceNum_AutoriseReserv, "
    sSQL &= " HoteEspaceNum_DataEnvoye, HoteEspaceNum_DateMailEnvoye, HoteInfos_Mail2"

    sSQL &= " FROM INT_HoteEspaceNum"
    sSQL &= "   INNER JOIN TSF_Hote ON INT_HoteEspaceNum.Hote_Id = TSF_Hote.Hote_Id"

    sSQL &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"

    sSQL &= " WHERE INT_HoteEspaceNum.Hote_Id = " & _Hote_Id


    If Not BDD.ExecuteSelect(sSQL, "Web", data) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
      System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Arrow)
      Exit Sub
    End If

    If data.Tables(0).Rows.Count > 0 Then

      ' The effective permission needs both the stored per-hote flag and the flag of the
      ' establishment chosen in cboEtab, since Not (Not a OrElse Not b) equals a AndAlso b; for
      ' example hote True with establishment False gives False, and a null column goes through
      ' ConvertDefaut first.
      Dim bEspaceNumPaiement As Boolean = CType(Not (Not CType(Convert.SiDbNull(data.Tables(0).Rows(0).Item("HoteEspaceNum_AutorisePaiement"), Convert.RetourDbNull.ConvertDefaut), Boolean) OrElse _
                                               Not ListEtabConfig(CType(cboEtab.Value, Long)).EtabEspaceNum_AutorisePaiement), Object)


      Dim bEspaceNumReserv As Boolean = CType(Not (Not CType(Convert.SiDbNull(data.Tables(0).Rows(0).Item("HoteEspaceNum_AutoriseReserv"), Convert.RetourDbNull.ConvertDefaut), Boolean) OrElse _
                                               Not ListEtabConfig(CType(cboEtab.Value, Long)).EtabEspaceNum_AuroriseReserv), Object)

      ' Checked when payment or reservation is permitted; AutoriseEspaceNum is set to the same
      ' value so IsSaisieValideEspaceNum can detect later edits.
      chkEspaceNum.Checked = bEspaceNumPaiement Or bEspaceNumReserv

      configEspaceNum.AutoriseEspaceNum = chkEspaceNum.Checked


      configEspaceNum.DataEnvoye = CType(Convert.SiDbNull(data.Tables(0).Rows(0).Item("HoteEspaceNum_DataEnvoye"), Convert.RetourDbNull.ConvertDefaut), Boolean)
      configEspaceNum.Login = CStr(Convert.SiDbNull(data.Tables(0).Rows(0).Item("HoteEspaceNum_Login"), Convert.RetourDbNull.Vide))
      configEspaceNum.Pwd = CStr(Convert.SiDbNull(data.Tables(0).Rows(0).Item("HoteEspaceNum_Pwd"), Convert.RetourDbNull.Vide))
      configEspaceNum.DateMailEnvoye = CType(Convert.SiDbNull(data.Tables(0).Rows(0).Item("HoteEspaceNum_DateMailEnvoye"), Convert.RetourDbNull.Null), Date)

      ' The date is formatted with day and month names, then the "le " prefix is added only when
      ' the formatted text is not empty.
      lblDateEnvoiEmail.Text = String.Format("{0:ddd dd MMM yyyy HH:mm:ss}", Convert.SiDbNull(data.Tables(0).Rows(0).Item("HoteEspaceNum_DateMailEnvoye"), Convert.RetourDbNull.Vide))


      lblDateEnvoiEmail.Text = CStr(IIf(lblDateEnvoiEmail.Text = "", "", "le ") & lblDateEnvoiEmail.Text)

    Else
      ' Without a row the checkbox, the configEspaceNum fields and the date label are reset.
      chkEspaceNum.Checked = False
      configEspaceNum.AutoriseEspaceNum = False
      configEspaceNum.DataEnvoye = False
      configEspaceNum.Login = ""
      configEspaceNum.Pwd = ""
      lblDateEnvoiEmail.Text = ""

    End If


    ' The checkbox is shown only when the selected establishment allows payment or reservation.
    chkEspaceNum.Visible = CBool(ListEtabConfig(CType(cboEtab.Value, Long)).EtabEspaceNum_AutorisePaiement Or ListEtabConfig(CType(cboEtab.Value, Long)).EtabEspaceNum_AuroriseReserv)

    ' Called last so the checks read the state loaded just above.
    VerifConfigEspaceNum()
    System.Windows.Forms.Cursor.Current = Affichage.Curseur(Curseurs.Arrow)

  End Sub


End Class
