''' <summary>
''' Windows form that enrolls a hand on a biometric reader reached through a PIC driver on a COM
''' port, shows the chosen host's photo and stored template, and lets that template's rejection
''' threshold be changed. At load the reader combo is built from the reader string and every host's
''' photo path is loaded once. Selecting a host shows the photo and template details. The enroll
''' button validates the inputs, puts the chosen reader in transparent mode, runs the enrollment and
''' refreshes the template. oBiometrie.PicTransparent holds the PIC address currently in transparent
''' mode (0 for none), and closing the form switches that mode off.
''' </summary>
Public Class frmBiometrieEnroller
    ''' <summary>
    ''' Filled once at load with a "Photos" table of Hote_Id and photo path, then searched on each
    ''' host selection.
    ''' </summary>
    Private dsPhotos As New DataSet
    Private oBiometrie As Global.VELRELIA.Global.Biometrie = Nothing
    ''' <summary>
    ''' Comma-separated entries of the form "pic|borne", parsed by RempliComboLecteursBiometrie; the
    ''' first part is the PIC address and the second must be an integer borne number.
    ''' </summary>
    Private sLecteursBiometrie As String = ""
    Private Trans As DriverPIC.frmTransPIC = Nothing
    ''' <summary>
    ''' 0 means no host is preselected; only the second constructor sets it.
    ''' </summary>
    Private iHoteIdEnrolementDirect As Integer = 0

    Public Sub New(ByVal iPortCom As Integer, ByVal sLecteursPIC As String, ByVal oTrans As Global.VELRELIA.DriverPIC.frmTransPIC)
        InitializeComponent()

        ' The biometric object works on the same COM port as the PIC driver.
        oBiometrie = New Global.VELRELIA.Global.Biometrie(iPortCom)
        sLecteursBiometrie = sLecteursPIC
        Trans = oTrans
        ' Without a supplied driver the form creates its own and closes its port at once; every
        ' later command opens and closes the port around itself.
        If Trans Is Nothing Then
            Trans = New DriverPIC.frmTransPIC(iPortCom, Global.VELRELIA.Global.Appli.Aucune, True)
            Trans.FermerPort()
        End If
    End Sub

    ''' <summary>
    ''' Same as the first constructor, plus a host id to preselect at load.
    ''' </summary>
    Public Sub New(ByVal iPortCom As Integer, ByVal sLecteursPIC As String, ByVal oTrans As Global.VELRELIA.DriverPIC.frmTransPIC, ByVal iHoteIdAEnroler As Integer)
        InitializeComponent()

        oBiometrie = New Global.VELRELIA.Global.Biometrie(iPortCom)
        sLecteursBiometrie = sLecteursPIC
        iHoteIdEnrolementDirect = iHoteIdAEnroler
        Trans = oTrans
        If Trans Is Nothing Then
            Trans = New DriverPIC.frmTransPIC(iPortCom, Global.VELRELIA.Global.Appli.Aucune, True)
            Trans.FermerPort()
        End If
    End Sub

    Private Sub frmBiometrieEnroller_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        IdentiteHote.Init()
        RempliComboLecteursBiometrie()
        SelectListePhotos()
        ' Set last, once the reader combo and the photo table are filled.
        If iHoteIdEnrolementDirect > 0 Then
            IdentiteHote.Hote_Id = iHoteIdEnrolementDirect
        End If
    End Sub

    Private Sub frmBiometrieEnroller_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' PicTransparent is a PIC address used here as a Boolean, so any non-zero address counts
        ' as true.
        If oBiometrie.PicTransparent Then
            Trans.OuvrirPort()
            Try
                Trans.DesactiverModeTransparent()
            Catch ex As Exception
                MessageBox.Show("Une erreur est survenue lors de la fermeture de cette fenêtre." & vbCrLf & "Si une autre action est en cours avec le lecteur de biométrie," & vbCrLf & "veuillez attendre qu'elle se termine." & vbCrLf & vbCrLf & "Etes-vous sûr que le lecteur de biométrie est bien connecté au" & vbCrLf & "port COM " & CStr(oBiometrie.PortCom) & " ?", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' A failed deactivation cancels the close and leaves PicTransparent set, so the
                ' next close attempt tries again.
                e.Cancel = True
            End Try
            ' The port is closed whether or not the deactivation succeeded.
            Trans.FermerPort()
            If Not e.Cancel Then
                oBiometrie.PicTransparent = 0
            End If
        End If
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub IdentiteHote_HoteSelected() Handles IdentiteHote.HoteSelected
        Dim drLigne As DataRow()

        ' Hote_Id is an Integer, so the filter reads like "Hote_Id = 42"; no matching row clears
        ' the picture.
        drLigne = Me.dsPhotos.Tables("Photos").Select("Hote_Id = " & IdentiteHote.Hote_Id)

        If drLigne.Length > 0 Then
            Try
                ' AndAlso order matters: the DBNull test comes before ToString, and the empty-path
                ' test comes before File.Exists.
                If Not IsDBNull(drLigne(0).Item("Hote_Photo")) AndAlso drLigne(0).Item("Hote_Photo").ToString.Length > 0 AndAlso IO.File.Exists(drLigne(0).Item("Hote_Photo")) Then
                    Me.imgPhoto.Image = Image.FromFile(drLigne(0).Item("Hote_Photo"))
                Else
                    Me.imgPhoto.Image = Nothing
                End If
            Catch ex As Exception
                ' An unreadable image file also ends here and clears the picture.
                Me.imgPhoto.Image = Nothing
            End Try
        Else
            Me.imgPhoto.Image = Nothing
        End If
        ' Template details are refreshed whatever happened with the photo.
        RefreshInfosGabarit(IdentiteHote.Hote_Id)
    End Sub

    Private Sub cmdEnrollerMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnrollerMain.Click
        Dim bResult As Boolean
        Dim sLecteurPic As String = Nothing
        Dim iLecteurBorne As Integer = 0

        lblResultat.Visible = False
        Me.Refresh()

        ' -----------------------------------
        'Récupération des infos et vérifications
        ' -----------------------------------

        GetInfosLecteurChoisi(sLecteurPic, iLecteurBorne)
        ' The Boolean returned by GetInfosLecteurChoisi is not used; an empty or unreadable
        ' selection leaves sLecteurPic Nothing, and this test catches that.
        If sLecteurPic Is Nothing OrElse sLecteurPic.Length = 0 Then
            MessageBox.Show("Veuillez sélectionner le lecteur sur lequel faire cet enrôlement.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Me.cboLecteur.Focus()
            Exit Sub
        End If

        ' -1 means no host is selected.
        If IdentiteHote.Hote_Id = -1 Then
            MessageBox.Show("Veuillez sélectionner l'hôte à enrôler.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Me.IdentiteHote.Focus()
            Exit Sub
        End If

        ' Hote_Carte serves as the hand number; together with the next test, only 1 to 65524 is
        ' accepted, so 65524 passes and 65525 is rejected.
        If IdentiteHote.Hote_Carte = 0 Then
            MessageBox.Show("Veuillez indiquer le numéro de la main à enrôler.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Me.IdentiteHote.Focus()
            Exit Sub
        End If

        If IdentiteHote.Hote_Carte < 0 OrElse IdentiteHote.Hote_Carte >= 65525 Then
            MessageBox.Show("Veuillez indiquer un numéro de main valide à enrôler.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Me.IdentiteHote.Focus()
            Exit Sub
        End If

        bResult = True

        ' -----------------------------------
        'Appel de la fonction d'enrôlement
        ' -----------------------------------
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)
        ' False keeps "Veuillez patienter" off; the action panel and close button stay disabled
        ' until MasquerMessage.
        AfficherMessage("Enrôlement de la main n°" & IdentiteHote.Hote_Carte & " sur le lecteur n°" & sLecteurPic & vbCrLf & vbCrLf & "La personne à enrôler doit suivre les indications sur l'écran du lecteur de biométrie", False)

        ' A different reader still in transparent mode is switched off first; for example, with
        ' PicTransparent 3 and reader "5" chosen, PIC 3 is deactivated and PicTransparent becomes
        ' 0.
        If oBiometrie.PicTransparent AndAlso oBiometrie.PicTransparent <> CDbl(sLecteurPic) Then
            Trans.OuvrirPort()
            Trans.DesactiverModeTransparent()
            Trans.FermerPort()
            oBiometrie.PicTransparent = 0
        End If

        ' The chosen reader is then activated unless it already is; with PicTransparent 5 and "5"
        ' chosen, both blocks are skipped. CDbl and CInt throw if the PIC part is not numeric.
        If oBiometrie.PicTransparent <> CDbl(sLecteurPic) Then
            Trans.OuvrirPort()
            Trans.ActiverModeTransparent(CInt(sLecteurPic))
            Trans.FermerPort()
            oBiometrie.PicTransparent = CInt(sLecteurPic)
        End If

        ' Blocks until the reader reports a result; the hand number is Hote_Carte.
        bResult = oBiometrie.Biometrie_EnrollerMain(sLecteurPic, iLecteurBorne, Me.IdentiteHote.Hote_Carte)

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
        MasquerMessage()

        If bResult Then
            ' Green flash and label on success, red flash and a message box with
            ' oBiometrie.ErrorMessage on failure.
            FaireClignoter(Color.LightGreen)
            lblResultat.Text = "Main n°" & IdentiteHote.Hote_Carte & " enrôlée avec succès."
            lblResultat.Visible = True
        Else
            FaireClignoter(Color.Red)
            MessageBox.Show("Erreur lors de l'enrôlement de la main n°" & IdentiteHote.Hote_Carte & vbCrLf & "sur le lecteur d'adresse PIC n°" & sLecteurPic & vbCrLf & vbCrLf & "(Détail : " & oBiometrie.ErrorMessage & ")", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        IdentiteHote.Focus()
        ' Refreshed so the new save date and threshold appear.
        RefreshInfosGabarit(Me.IdentiteHote.Hote_Id)
    End Sub

    Private Sub cmdGabaritAppliquerSeuil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGabaritAppliquerSeuil.Click
        ' The threshold is keyed on the hand number Hote_Carte, not the host id; on failure the
        ' error text is read from the database object.
        If Global.VELRELIA.Global.Biometrie.ModifierSeuilRejetIndividuel(Me.IdentiteHote.Hote_Carte, CInt(Me.numGabaritSeuilRejet.Value)) = False Then
            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Modification du seuil de rejet de cette main réalisée avec succès.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>Fonction qui remplit le combo des lecteurs</summary>
    Private Sub RempliComboLecteursBiometrie()
        Dim dtLecteur As New DataTable("Lecteurs")
        Dim drLecteur As DataRow
        Dim sFoo(), sFoo2() As String

        dtLecteur.Columns.Add("Libelle", GetType(String))
        dtLecteur.Columns.Add("Pic_Borne", GetType(String))

        If sLecteursBiometrie.Trim.Length > 0 Then
            sFoo = sLecteursBiometrie.Split(","c)
            For Each sLecteurBiometrie As String In sFoo
                sFoo2 = sLecteurBiometrie.Split("|"c)

                drLecteur = dtLecteur.NewRow
                ' An entry such as "12|3" gets the label of borne 3 followed by " (PIC 12)"; an
                ' entry without "|" or with a non-integer borne throws here.
                drLecteur.Item("Libelle") = Global.VELRELIA.Global.Variables.ListLibBorne.GetLibBorne(Global.VELRELIA.Global.Appli.Condamne, CInt(sFoo2(1)), Global.VELRELIA.Global.LibBorne.TypeAffichage.BorneLib) & " (PIC " & sFoo2(0) & ")"
                ' The whole "pic|borne" entry is stored as the value so GetInfosLecteurChoisi can
                ' split it again.
                drLecteur.Item("Pic_Borne") = sLecteurBiometrie
                dtLecteur.Rows.Add(drLecteur)
            Next
        End If

        cboLecteur.DataSource = dtLecteur
        cboLecteur.DisplayMember = "Libelle"
        cboLecteur.ValueMember = "Pic_Borne"

        ' The first reader is preselected whenever there is one.
        If cboLecteur.Items.Count > 0 Then
            cboLecteur.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>Récupération du PIC du lecteur choisi dans le combo</summary>
    Private Function GetInfosLecteurChoisi(ByRef sPic As String, ByRef iBorne As Integer) As Boolean
        Dim sFoo() As String

        Try

            ' SelectedValue is Nothing when the combo is empty, so ToString throws; any failure
            ' goes to the Catch, and sPic and iBorne keep what was set before it.
            sFoo = cboLecteur.SelectedValue.ToString.Split("|"c)
            sPic = sFoo(0)
            iBorne = CInt(sFoo(1))

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Affichage du message d'information expliquant ce qu'il se passe, avec l'icone animée d'attente</summary>
    Private Sub AfficherMessage(ByVal sMsg As String, Optional ByVal bAjouterVeuillezPatienter As Boolean = True)
        Me.lblPatienter.Text = sMsg
        If bAjouterVeuillezPatienter Then
            Me.lblPatienter.Text &= Chr(13) + Chr(10) & Chr(13) + Chr(10) & "Veuillez patienter ..."
        End If
        Me.pnlPatienter.Visible = True
        Me.pnlActions.Enabled = False
        Me.cmdFermer.Enabled = False
        ' An explicit Refresh paints the panel before the blocking work that follows starts.
        Me.pnlPatienter.Refresh()
    End Sub

    ''' <summary>Masquage du message d'information de chargement de la liste des photos</summary>
    Private Sub MasquerMessage()
        Me.pnlPatienter.Visible = False
        Me.pnlActions.Enabled = True
        Me.cmdFermer.Enabled = True
        Me.Refresh()
    End Sub

    ''' <summary>Fonction qui créer un effet clignotant sur la fenêtre</summary>
    Private Sub FaireClignoter(ByVal color As System.Drawing.Color)
        Dim couleurFond As System.Drawing.Color
        couleurFond = Me.BackColor
        Me.BackColor = color
        Me.Refresh()
        ' Sleep blocks the UI thread for 200 ms, so each colour change needs its own Refresh to be
        ' seen.
        System.Threading.Thread.Sleep(200)
        Me.BackColor = couleurFond
        Me.Refresh()
    End Sub

    ''' <summary>Récupération de la liste des photos</summary>
    Private Sub SelectListePhotos()
        Dim sSelect As String = String.Empty

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)
        ' Covers every host, ordered by hand number, and is read back by Hote_Id in
        ' IdentiteHote_HoteSelected.
        sSelect = "  SELECT Hote_Id, Hote_Photo "
        sSelect &= " FROM TSF_Hote "
        sSelect &= " ORDER BY Hote_Carte "
        If Not _
            Global.VELRELIA.Global.Variables.BDD.ExecuteSelect(sSelect, "Photos", Me.dsPhotos) Then
            Exit Sub
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>Fonction qui met à jour les champs d'informations du gabarit</summary>
    Private Sub RefreshInfosGabarit(ByVal Hote_Id As Integer)
        Dim sSelect As String = String.Empty
        Dim dsFoo As New DataSet
        Dim drGabarit As DataRow

        ' ---------------------------
        ' Récupération des infos du gabarit
        ' ---------------------------
        sSelect = "  SELECT BIO_Gabarit.*, Lecteur_Borne "
        sSelect &= " FROM BIO_Gabarit "
        ' Templates are tied to hosts through Gabarit_Num = Hote_Carte, so a template's number is
        ' the hand number; the LEFT JOIN keeps templates with no recorded reader, giving a null
        ' Lecteur_Borne.
        sSelect &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Carte = BIO_Gabarit.Gabarit_Num "
        sSelect &= "   LEFT JOIN BIO_Lecteur ON BIO_Lecteur.Lecteur_Id = BIO_Gabarit.Lecteur_LastSvg "
        sSelect &= " WHERE Hote_Id = " & Hote_Id
        If Global.VELRELIA.Global.Variables.BDD.ExecuteSelect(sSelect, "Gabarit", dsFoo) = False Then
            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' -------------------
        ' Si aucun gabarit, on efface tous les champs
        ' -------------------
        If dsFoo.Tables("Gabarit").Rows.Count = 0 Then
            ' With no template, the fields are cleared, the threshold button is disabled and the
            ' unknown-hand panel is shown.
            Me.txtGabaritDateHeureSvg.Text = ""
            Me.txtGabaritLecteurBorne.Text = ""
            Me.numGabaritSeuilRejet.Value = 0
            Me.cmdGabaritAppliquerSeuil.Enabled = False
            Me.pnlMainInconnue.Visible = True
            Exit Sub
        End If

        ' ---------------------------
        ' Sinon, on met à jour l'info sur le seuil de rejet du gabarit ainsi que les autres informations
        '   de ce gabarit (date enrôlement et bornes)
        ' ---------------------------
        drGabarit = dsFoo.Tables("Gabarit").Rows(0)
        ' The "dddd" format gives a day name in the current culture before the date and time.
        Me.txtGabaritDateHeureSvg.Text = CDate(drGabarit.Item("Gabarit_Date_Heure_Svg")).ToString("dddd dd/MM/yyyy HH:mm")
        If Not IsDBNull(drGabarit.Item("Lecteur_Borne")) Then
            Me.txtGabaritLecteurBorne.Text = CStr(drGabarit.Item("Lecteur_Borne"))
        Else
            ' A null borne means no reader was recorded, and the field shows "Enrôlement".
            Me.txtGabaritLecteurBorne.Text = "Enrôlement"
        End If
        ' A NumericUpDown throws if the stored threshold lies outside its Minimum and Maximum.
        Me.numGabaritSeuilRejet.Value = CDec(drGabarit.Item("Gabarit_SeuilRejet"))
        Me.cmdGabaritAppliquerSeuil.Enabled = True
        Me.pnlMainInconnue.Visible = False
    End Sub
End Class
