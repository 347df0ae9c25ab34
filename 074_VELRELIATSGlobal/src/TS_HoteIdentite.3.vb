' Drives the identity part of a host record: it swaps the two responsible parties' contact fields,
' picks a photo, handles password buttons, shows or hides sections for the "carte pass" flag, and
' enables or clears the controls. MemoValueControlIdentite stores a snapshot of selected field
' values in htOldValue. WriteEventIdentite later compares the current trimmed values against that
' snapshot and records one event per detected change through SetEvenFiche. The snapshot must
' therefore be taken before editing, and both methods must use the same keys and normalisation.
' Several handlers raise events (HotePhotoImage, CheckCartePassIdentite, InitCartePassIdentite) so
' the hosting form can react.
#Region "Imports"
Imports VELRELIA
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports System.IO
Imports VELRELIA.Affichage
#End Region

Partial Public Class TS_HoteIdentite
  Inherits System.Windows.Forms.UserControl

#Region "Evènement de la partie Responsables"

  ''' <summary>
  ''' Swaps the ten fields of the first responsible party with their "Bis" counterparts. The first
  ''' set is copied into locals, then overwritten from the Bis set, then the locals are written into
  ''' the Bis set; without the locals the first set would be lost. For example, txtEreNom "A" and
  ''' txtEreNomBis "B" become "B" and "A".
  ''' </summary>
  Private Sub lnkPermuteResponsable_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPermuteResponsable.LinkClicked
    Dim sEreAdr1 As String
    Dim sEreAdr2 As String
    Dim sEreCld As String
    Dim sErelCom As String
    Dim sEreNom As String
    Dim sErePre As String
    Dim sGsmTuteur As String
    Dim sMail2 As String
    Dim sTelBur As String
    Dim sTelDom As String = txtTelDom.Text

    sTelBur = txtTelBur.Text
    sEreNom = txtEreNom.Text
    sErePre = txtErePre.Text
    sEreAdr1 = txtEreAdr1.Text
    sEreAdr2 = txtEreAdr2.Text
    sErelCom = txtErelCom.Text
    sEreCld = txtEreCld.Text
    sMail2 = txtMail2.Text
    sGsmTuteur = txtGsmTuteur.Text

    txtTelDom.Text = txtTelDomBis.Text
    txtTelBur.Text = txtTelBurBis.Text
    txtEreNom.Text = txtEreNomBis.Text
    txtErePre.Text = txtErePreBis.Text
    txtEreAdr1.Text = txtEreAdr1Bis.Text
    txtEreAdr2.Text = txtEreAdr2Bis.Text
    txtErelCom.Text = txtErelComBis.Text
    txtEreCld.Text = txtEreCldBis.Text
    txtMail2.Text = txtMail2Bis.Text
    txtGsmTuteur.Text = txtGsmTuteurBis.Text

    txtTelDomBis.Text = sTelDom
    txtTelBurBis.Text = sTelBur
    txtEreNomBis.Text = sEreNom
    txtErePreBis.Text = sErePre
    txtEreAdr1Bis.Text = sEreAdr1
    txtEreAdr2Bis.Text = sEreAdr2
    txtErelComBis.Text = sErelCom
    txtEreCldBis.Text = sEreCld
    txtMail2Bis.Text = sMail2
    txtGsmTuteurBis.Text = sGsmTuteur

    ' The refresh runs only after both sets are fully swapped, so UpdateHoteInfos sees the final
    ' values.
    Call UpdateHoteInfos(False)
  End Sub

#End Region

#Region "Evènement de la partie Identité"

  ''' <summary>
  ''' Handles two editor buttons keyed "Parcourir" (file dialog) and "Photo" (photo form); any other
  ''' key does nothing. On OK, both store the chosen path in txtPhoto and raise HotePhotoImage with
  ''' False.
  ''' </summary>
  Private Sub txtPhoto_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtPhoto.EditorButtonClick
    Select Case e.Button.Key
      Case "Parcourir"
        Dim dlgPhoto As New OpenFileDialog

        dlgPhoto.Filter = "Images (*.jpg;*.gif;*.bmp;*.png)|*.BMP;*.JPG;*.GIF;*.PNG|Tous les fichiers (*.*)|*.*"
        dlgPhoto.Multiselect = False

        If txtPhoto.Text.Trim <> "" Then
          ' The dialog starts in the current photo's folder only when the field is not blank and
          ' that folder still exists.
          If Directory.Exists(Path.GetDirectoryName(txtPhoto.Text)) Then
            dlgPhoto.InitialDirectory = Path.GetDirectoryName(txtPhoto.Text)
          End If
        End If

        If dlgPhoto.ShowDialog() = Windows.Forms.DialogResult.OK Then
          txtPhoto.Text = dlgPhoto.FileName
          RaiseEvent HotePhotoImage(dlgPhoto.FileName, False)
        End If
      Case "Photo"
        Dim frmPhotoUneHote As New VELRELIA.Forms.frmPhoto

        frmPhotoUneHote.MultiPhotos = False
        If txtPhoto.Text.Trim <> "" Then
          If Directory.Exists(Path.GetDirectoryName(txtPhoto.Text)) Then
            frmPhotoUneHote.Repertoire = Path.GetDirectoryName(txtPhoto.Text)
          End If
        End If

        ' The photo form receives the contents of txtEreNo as its Nom.
        frmPhotoUneHote.Nom = txtEreNo.Text

        If frmPhotoUneHote.ShowDialog() = Windows.Forms.DialogResult.OK Then
          txtPhoto.Text = frmPhotoUneHote.Fichier
          RaiseEvent HotePhotoImage(frmPhotoUneHote.Fichier, False)
        End If
    End Select
  End Sub

  Private Sub chkCartePass_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCartePass.CheckedChanged
    RaiseEvent CheckCartePassIdentite()
  End Sub

  Private Sub txtPwd_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtPwd.EditorButtonClick

    ' All three password buttons require Modif access to TS_Conf_Logiciel; any other access level
    ' only shows the warning. Keys are lower-cased on both sides, so matching ignores case.
    If Autorisation.TypeAcces(Droit.TS_Conf_Logiciel, False) = TypeAcces.Modif Then
      Select Case e.Button.Key.ToLower
        Case "MakePass".ToLower
          Dim pDs As New DataSet
          ' AndAlso ensures the DBNull test runs only when the query succeeded; the password is
          ' the first cell of the first row. The mask is removed so the generated password is
          ' readable.
          If BDD.ExecuteStoredProcedure("SELECT GetValidePwd();", pDs) AndAlso Not IsDBNull(pDs.Tables(0).Rows(0).Item(0)) Then
            txtPwd.PasswordChar = ""
            txtPwd.Text = pDs.Tables(0).Rows(0).Item(0).ToString
          Else
            MessageBox.Show("Impossible de générer un mot de passe.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          End If
        Case "Print".ToLower
          Dim ex As Exception

          Try
            ' Starts GenererPasse.exe from AppDir\Bin with the current host id and user id as
            ' arguments. Any exception raised while starting it is shown to the user.
            Process.Start(AppDir & "\Bin\GenererPasse.exe", "-h " & _Hote_Id & " -u " & User_Id)
          Catch ex
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          End Try
        Case "ViewPass".ToLower
          ' Toggles masking: when PasswordChar is Chr(0), meaning no mask, it becomes "*";
          ' otherwise it is set to Nothing, which removes the mask.
          txtPwd.PasswordChar = IIf(txtPwd.PasswordChar = Chr(0), "*", Nothing)
      End Select
    Else
      MessageBox.Show("Vous devez avoir le droit ""Configuration du logiciel"" pour utiliser cette fonction.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End If
  End Sub

#End Region

#Region "Affichage en fonction de la carte pass"

  ''' <summary>
  ''' When the carte pass flag is True, hides the responsible, annex, photo and registration
  ''' controls; when it is False, shows them again. The correspondent group is hidden either way.
  ''' The event lets the parent adjust its own display.
  ''' </summary>
  Private Sub InitCartePass(ByVal _CartePass As Boolean)
    xgrpCorrespondant.Visible = False
    xgrpResponsable.Visible = Not _CartePass
    xgrpInfoAnnexe.Visible = Not _CartePass
    txtPhoto.Visible = Not _CartePass
    lblTitrePhoto.Visible = Not _CartePass
    txtImmatriculation.Visible = Not _CartePass
    lblTitreImmatriculation.Visible = Not _CartePass
    RaiseEvent InitCartePassIdentite(_CartePass)
  End Sub

#End Region

#Region "Public sub"

  ''' <summary>
  ''' Turns editing on or off for every identity panel at once, plus the photo field and the carte
  ''' pass checkbox.
  ''' </summary>
  Public Sub ValideControlIdentite(ByVal bValue As Boolean)
    pnlTuteur1.Enabled = bValue
    pnlTuteur2.Enabled = bValue
    pnlIdentifiant.Enabled = bValue
    pnlGeneralInfo.Enabled = bValue
    pnlInfoAnnexe.Enabled = bValue
    pnlMemento.Enabled = bValue
    pnlCorrespondant.Enabled = bValue
    txtPhoto.Enabled = bValue
    chkCartePass.Enabled = bValue
  End Sub

  Public Sub ChargeIdentite()

    'gestion de la visibilité du champ photo (mais il est quand même chargé...)
    txtPhoto.Visible = CBool(ConfigTS.Value("bVisuPhoto", False)) And Not (chkCartePass.Checked)
    ' The photo is shown only when the bVisuPhoto setting is true and the carte pass box is
    ' unchecked; the photo value is still loaded either way.
    lblTitrePhoto.Visible = CBool(ConfigTS.Value("bVisuPhoto", False)) And Not (chkCartePass.Checked)

    SelectHoteIdentite()
  End Sub

  ''' <summary>
  ''' Resets the host id to 0 and clears the identity fields for a new record. Setting chkCartePass
  ''' to False can fire its CheckedChanged handler if it was checked.
  ''' </summary>
  Public Sub InitIdentite()

    _Hote_Id = 0

    'pour initialise les controls de la fiche identité
    'Ne sont pas sont initialises tous les controles
    txtCarte2.Text = ""
    txtPwd.Text = ""
    txtIne.Text = ""
    txtEleNoet.Text = ""
    txtEreNo.Text = ""
    txtPhoto.Text = ""
    txtMail1.Text = ""
    txtMail2.Text = ""

    txtWeb.Text = ""
    txtEreNom.Text = ""
    txtErePre.Text = ""
    txtEreAdr1.Text = ""
    txtEreAdr2.Text = ""
    txtErelCom.Text = ""
    txtEreCld.Text = ""
    txtTelBur.Text = ""
    txtTelDom.Text = ""
    txtGsmTuteur.Text = ""

    txtEreNomBis.Text = ""
    txtErePreBis.Text = ""
    txtEreAdr1Bis.Text = ""
    txtEreAdr2Bis.Text = ""
    txtErelComBis.Text = ""
    txtEreCldBis.Text = ""
    txtTelBurBis.Text = ""
    txtTelDomBis.Text = ""
    txtGsmTuteurBis.Text = ""
    txtMail2Bis.Text = ""
    chkCasParticulier.Checked = False
    chkCartePass.Checked = False

    txtIdentifiant.Text = ""
    txtAnnexe.Text = ""
    txtGsm.Text = ""
    ' Date fields are emptied by assigning Nothing.
    dtCorresDebut.Value = Nothing
    dtCorresFin.Value = Nothing
    chkRedoublant.Checked = False
    txtMemo1.Text = ""
    txtMemo2.Text = ""
    txtImmatriculation.Text = ""
    dtDateSortie.Value = Nothing
    xgrpResponsable.Expanded = True
  End Sub

  ''' <summary>
  ''' With bRespOnly True, the stored ElevNoet and Ine values survive the Clear, so only the
  ''' remaining fields are re-captured from the controls.
  ''' </summary>
  Public Sub MemoValueControlIdentite(Optional ByVal bRespOnly As Boolean = False)
    Dim _Element_Noet As String = ""
    Dim _Ine As String = ""

    If bRespOnly = True Then
      _Element_Noet = htOldValue.Item("txtElenoet")
      _Ine = htOldValue.Item("txtIne")
    End If

    htOldValue.Clear()

    If bRespOnly = True Then
      htOldValue.Add("txtElenoet", _Element_Noet)
      htOldValue.Add("txtIne", _Ine)
    Else
      ' Pads with zeros to five characters, e.g. "42" becomes "00042", matching
      ' WriteEventIdentite, so a value entered without leading zeros does not count as a change.
      htOldValue.Add("txtElenoet", txtEleNoet.Text.Trim.PadLeft(5, "0"))
      htOldValue.Add("txtIne", txtIne.Text.Trim)
    End If
    htOldValue.Add("txtEreAdr1", txtEreAdr1.Text.Trim)
    htOldValue.Add("txtEreAdr1Bis", txtEreAdr1Bis.Text.Trim)
    htOldValue.Add("txtEreAdr2", txtEreAdr2.Text.Trim)
    htOldValue.Add("txtEreAdr2Bis", txtEreAdr2Bis.Text.Trim)
    htOldValue.Add("txtEreCld", txtEreCld.Text.Trim)
    htOldValue.Add("txtEreCldBis", txtEreCldBis.Text.Trim)
    htOldValue.Add("txtErelCom", txtErelCom.Text.Trim)
    htOldValue.Add("txtErelComBis", txtErelComBis.Text.Trim)
    htOldValue.Add("txtCarte2", txtCarte2.Text.Trim)
    ' The checkbox is stored as Boolean.ToString, "True" or "False", and compared in that same
    ' form.
    htOldValue.Add("chkCartePass", chkCartePass.Checked.ToString)
    htOldValue.Add("txtMail2", txtMail2.Text.Trim)
  End Sub

  ''' <summary>
  ''' Each detected change is logged with an action code. Most labels read "old value, separator,
  ''' new value"; the separator comes from the frmHote.even_new_value resource, padded with spaces.
  ''' </summary>
  Public Sub WriteEventIdentite()
    Dim sLib As String
    Dim sSep As String

    sSep = " " & rmMessage.GetString("frmHote.even_new_value") & " "

    ' A changed ElevNoet also triggers renaming of the host's unpaid claims. A failure shows an
    ' error but does not stop the remaining checks.
    If txtEleNoet.Text.Trim.PadLeft(5, "0") <> htOldValue.Item("txtElenoet") Then
      sLib = htOldValue.Item("txtElenoet") & sSep & txtEleNoet.Text.Trim.PadLeft(5, "0")
      SetEvenFiche(_Hote_Id, Acte.TS_Hote_Modif_ElevNoet, sLib)

      '-- Mettre à jour les créances impayées
      If Not ELRETRA.RenommerCreances(-1, _Hote_Id, True) Then
        MessageBox.Show("Erreur lors du renommage des créances de cet élève", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
    End If

    If txtIne.Text.Trim <> htOldValue.Item("txtIne") Then
      sLib = htOldValue.Item("txtIne") & sSep & txtIne.Text.Trim
      SetEvenFiche(_Hote_Id, Acte.TS_Hote_Modif_Ine, sLib)
    End If

    If chkCartePass.Checked.ToString <> htOldValue.Item("chkCartePass") Then
      sLib = IIf(chkCartePass.Checked, "Ajout de l'attribut 'carte passe'", "Suppression de l'attribut 'carte passe'")
      SetEvenFiche(_Hote_Id, Acte.TS_Hote_Modif_CartePass, sLib)
    End If


    ' A change in any of the eight address fields, from either responsible party, produces a
    ' single address event with an empty label.
    If txtEreAdr1.Text.Trim <> htOldValue.Item("txtEreAdr1") OrElse txtEreAdr1Bis.Text.Trim <> htOldValue.Item("txtEreAdr1Bis") _
        OrElse txtEreAdr2.Text.Trim <> htOldValue.Item("txtEreAdr2") OrElse txtEreAdr2Bis.Text.Trim <> htOldValue.Item("txtEreAdr2Bis") _
        OrElse txtEreCld.Text.Trim <> htOldValue.Item("txtEreCld") OrElse txtEreCldBis.Text.Trim <> htOldValue.Item("txtEreCldBis") _
        OrElse txtErelCom.Text.Trim <> htOldValue.Item("txtErelCom") OrElse txtErelComBis.Text.Trim <> htOldValue.Item("txtErelComBis") Then
      SetEvenFiche(_Hote_Id, Acte.TS_Hote_Modif_Adresse, "")
    End If


    If txtCarte2.Text.Trim <> htOldValue.Item("txtCarte2") Then
      sLib = htOldValue.Item("txtCarte2") & sSep & txtCarte2.Text.Trim
      SetEvenFiche(_Hote_Id, Acte.TS_Hote_Modif_Carte, sLib)
    End If

  End Sub

  ''' <summary>
  ''' Expanded states are restored from ConfigTS before the handlers are attached, so these
  ''' assignments do not fire the handlers. Each call attaches another copy of every handler.
  ''' </summary>
  Public Sub InitOnLoad()

    xgrpResponsable.Expanded = ConfigTS.Value("bResponsableExpanded", False)
    xgrpInfoAnnexe.Expanded = ConfigTS.Value("bInfoAnnexeExpanded", False)
    xgrpIdentifiant.Expanded = ConfigTS.Value("bIdentifiantExpanded", False)
    xgrpMemento.Expanded = ConfigTS.Value("bMementoExpanded", False)

    AddHandler xgrpResponsable.ExpandedStateChanged, AddressOf xgrpResponsable_ExpandedStateChanged
    AddHandler xgrpInfoAnnexe.ExpandedStateChanged, AddressOf xgrpInfoAnnexe_ExpandedStateChanged
    AddHandler xgrpIdentifiant.ExpandedStateChanged, AddressOf xgrpIdentifiant_ExpandedStateChanged
    AddHandler xgrpMemento.ExpandedStateChanged, AddressOf xgrpMemento_ExpandedStateChanged
    ' The correspondent group gets a handler, but its expanded state is not restored here.
    AddHandler xgrpCorrespondant.ExpandedStateChanged, AddressOf xgrpCorrespondant_ExpandedStateChanged


    ' For Entreprise hosts, the responsible group and tabs take the lblTitreEreAdr1 caption, e.g.
    ' "<caption> 1" and "<caption> 2", and the name, mobile, mail1, import link and redoublant
    ' controls are hidden.
    If _Hote_EleCom = TypeHote.Entreprise Then
      xgrpResponsable.Text = lblTitreEreAdr1.Text
      tabPageTuteur1.Tab.Text = lblTitreEreAdr1.Text & " 1"
      tabPageTuteur2.Tab.Text = lblTitreEreAdr1.Text & " 2"
      lnkImportResponsable.Visible = False
      lblTitreEreNom.Visible = False
      txtEreNom.Visible = False
      txtErePre.Visible = False
      lblTitreEreNomBis.Visible = False
      txtEreNomBis.Visible = False
      txtErePreBis.Visible = False
      lblTitreGsm.Visible = False
      txtGsm.Visible = False
      lblTitreMail1.Visible = False
      txtMail1.Visible = False
      chkRedoublant.Visible = False
    End If
    ' The correspondent group is hidden whatever the host type.
    xgrpCorrespondant.Visible = False

  End Sub


#End Region


End Class
