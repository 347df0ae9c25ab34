' Runs the main MDI window's background duties and the actions triggered from its menus. A timer
' drives the status-bar marquee timeout, the badge reader and the always-on cheque reader, each
' polled on its own serial port on every tick. Messages sent by another process are rebuilt in
' WndProc and acted on in the CIP handler. The two cheque paths (on-demand reading and permanent
' listening) share RS232_Cheque and bLectureChequeParF11EnCours, so only one of them holds the
' port at a time. IsAppliOccuppee is checked before any external event opens a form.
Imports VELRELIA.Port
Imports VELRELIA.Environnement
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Configuration
Imports VELRELIA.Data
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.TS_MDI
Imports VELRELIA.Graphisme
Imports VELRELIA.Utils
Imports VELRELIA.Web
Imports VELRELIA.Message
Imports VELRELIA.IO
Imports VELRELIA.Maintenance
Imports VELRELIA.TS_EXT
Imports VELRELIA.Crystal
Imports VELRELIA.Ressources
Imports VELRELIA.DriverPIC
Imports VELRELIA.LecteurCheque
Imports VELRELIA.Passe
Imports VELRELIA.TSCompta

Imports VELRELIA.TSCantineGeree
Imports VELRELIA.TSRetard
Imports VELRELIA.TSReserv
Imports VELRELIA.Conversion
Imports VELRELIA.Message.FormGlass
Imports VELRELIA.TSResto
Imports VELRELIA.TSSondage
Imports VELRELIA.TSAcces
Imports VELRELIA.TSPhotocop
Imports VELRELIA.TSEtiquette
Imports VELRELIA.TSArticleAVendre
Imports VELRELIA.ControlsLook.StatusBar
Imports System.Resources
Imports VELRELIA.Database
Imports VELRELIA.Validation
Imports VELRELIA.Infragistics.Classes
Imports VELRELIA.TSMaintenance
Imports VELRELIA.TSMaintenance.EEPROM
Imports VELRELIA.Infragistics.Utils
Imports VELRELIA.TSGlobal
Imports VELRELIA.EspaceNum.Enums
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form


#Region "Variables privées"

#End Region


#Region "Timer"

	''' <summary>
	''' Each tick hides the marquee after a timeout, then polls the badge reader and the permanent
	''' cheque reader.
	''' </summary>
	Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
		' Gére le temps d'affichage des messages dans la barre Marquee
		Static compteurMarquee As Integer

		' The Static counter keeps its value between ticks and only counts while a message is
		' shown, so a message is cleared on the fifth tick after it appears.
		If (StatusBar.Panels(1).MarqueeInfo.IsActive) Then
			compteurMarquee += 1
			If (compteurMarquee > 4) Then
				SetMarqueeMessage("")
				compteurMarquee = 0
			End If
		End If

		' Lecture Carte
		SetActionOnLectureCarte()

		' Lecture de cheques
		SetActionOnLectureChequePermanente()
	End Sub

#End Region


	''' <summary>
	''' Messages on the inter-process channel are handed to CIP, which rebuilds the text from LParam
	''' and raises ReconstructionOK. Every message, handled or not, still goes on to the base form.
	''' </summary>
	Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
		If (m.Msg = CommunicationInterProcessus.CANAL_VELRELIA_TS_ELRETRA) Then
			' 1. On reconstruit le message
			CIP.ReconstruireMessage(m.LParam)
		End If

		' While the photo form exists, window messages are also forwarded to the file dialog
		' helper.
		If (Affichage.IsInstance(fPhoto)) Then
			_dlgFile.WndProc(m)
		End If

		MyBase.WndProc(m)
	End Sub

#Region "CIP"


	''' <summary>
	''' The text is split on spaces after its prefix: field 1 is Menu_Id, field 2 Hote_Id and field
	''' 3 Hote_EleCom. For example "&lt;prefix&gt; 5 120 2" loads host 120 with menu 5 and type 2. A
	''' non-numeric field throws and is shown in a message box.
	''' </summary>
	Private Sub CIP_ReconstructionOK(ByVal Result As String) Handles CIP.ReconstructionOK
		Try
			If (Result.StartsWith(CommunicationInterProcessus.DEMANDE_CHARGER_HOTE)) Then
				' 3. On execute l'action demandée par le message
				' Extraction des paramètres
				Dim sParam() As String = Result.Trim.Split(" ")
				Dim Hote_Id As Integer = sParam(2)
				Dim Menu_Id As Integer = sParam(1)
				Dim Hote_EleCom As Integer = sParam(3)
				' A request that arrives while the user is typing or a modal form is open is
				' dropped, not queued.
				If (Not IsAppliOccuppee()) Then ChargeHote(Hote_EleCom, Hote_Id, Menu_Id)
			ElseIf (Result.StartsWith(CommunicationInterProcessus.DEMANDE_LIBERATION_LECTEUR_CHEQUE)) Then
				' Releasing the reader saves the current setting and then turns off permanent
				' listening, so the next timer tick closes RS232_Cheque and frees the port for the
				' other process. A later re-listen request restores the saved value, so the
				' release must come first.
				bChequeActiveEcoutePermanenteSansF11_avantDemande = CBool(Variables.ConfigTS.Value("bChequeActiveEcoutePermanenteSansF11", False))
				Variables.ConfigTS.SetValue("bChequeActiveEcoutePermanenteSansF11", False)
				Exit Sub
			ElseIf (Result.StartsWith(CommunicationInterProcessus.DEMANDE_REECOUTE_LECTEUR_CHEQUE)) Then
				Variables.ConfigTS.SetValue("bChequeActiveEcoutePermanenteSansF11", bChequeActiveEcoutePermanenteSansF11_avantDemande)
			End If
		Catch ex As Exception
			MessageBox.Show(ex.Message)
		End Try
	End Sub

#End Region


#Region "Affichage"

	''' <summary>
	''' All overloads end in the last one; -1 means "leave this property as the form has it".
	''' </summary>
	Private Function AfficherForm(ByVal frm As FormTS, ByVal typeFrm As System.Type) As Form
		Return AfficherForm(frm, typeFrm, VELRELIA.Global.TypeHote.Vide)
	End Function

	Private Function AfficherForm(ByVal frm As Object, ByVal typeFrm As System.Type, _
								  ByVal Hote_EleCom As VELRELIA.Global.TypeHote) As Form
		Return AfficherForm(frm, typeFrm, Hote_EleCom, -1)
	End Function

	''' <summary>
	''' frm is passed ByVal and late-bound, so a form created here is not written back to the
	''' caller's variable. The caller must keep the returned form. Hote_EleCom, Hote_Id and
	''' ChargeFeuille are resolved at run time.
	''' </summary>
	Private Function AfficherForm(ByVal frm As Object, ByVal typeFrm As System.Type, _
								  ByVal Hote_EleCom As VELRELIA.Global.TypeHote, ByVal Hote_Id As Integer) As Form
		If (Not IsInstance(frm)) Then frm = Activator.CreateInstance(typeFrm)
		' On minimise la taille avant affichage pour provoquer le redimensionement
		frm.Size = New Size(1, 1)

		' Only a form that is not yet shown gets its host values and loads its sheet. A visible
		' one is just brought to the front.
		If (Not frm.Visible) Then
            frm.MdiParent = Me
            If (Hote_EleCom <> -1) Then frm.Hote_EleCom = Hote_EleCom
            If (Hote_Id <> -1) Then frm.Hote_Id = Hote_Id
            frm.ChargeFeuille()
		Else
			frm.Visible = True
			frm.Focus()
		End If

		frm.WindowState = FormWindowState.Normal
		frm.Location = New Point(0, 0)

		' Starting from 1x1 and then growing to SizeMax, or to the form's own MaximumSize, makes
		' sure a resize always happens.
		If (frm.MaximumSize.IsEmpty) Then
			frm.Size = SizeMax
		Else
			frm.Size = frm.MaximumSize
		End If
		Return frm

	End Function


#End Region


	''' <summary>
	''' Clears the cancel flag of the stop-processing form before the save and closes that form
	''' afterwards if it exists. Recently enrolled hands are saved under a fixed folder, using the
	''' configured port and reader number.
	''' </summary>
	Private Sub Biometrie_SauvegarderLecteurEnrolement()
		fStopTraitement.Annulation = False

		Dim Biometrie As New Biometrie(Variables.ConfigTS.Value("iBiometrieCOM", 1))
		Dim sPathBaseSauvegarde As String = "C:\VELRELIA\SOS\Biometrie"

		If (Biometrie.Biometrie_Sauvegarder(CStr(Variables.ConfigTS.Value("iBiometriePic", 0)), _
			0, sPathBaseSauvegarde)) Then
			MessageBox.Show("Récupération des mains récemment enrôlées réalisée avec succès.", _
							Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
		Else
			MessageBox.Show("Erreur lors de récupération des mains récemment enrôlées." & vbCrLf & vbCrLf & "(Détail : " & Biometrie.ErrorMessage & ")", _
							 Application.ProductName, _
							 MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If
		Biometrie = Nothing

		If (Not fStopTraitement Is Nothing) Then fStopTraitement.Ferme()

	End Sub


	''' <summary>
	''' A glass overlay covers the window while the user is asked to log in. It is closed afterwards
	''' even when an error is caught.
	''' </summary>
	Private Sub ChangeUser()

		Cursor.Current = Curseur(Curseurs.Sablier)

		Dim f As New FormGlass(Me)
		f.Show()

		Try
			Dim oldUser As Integer = Variables.User_Id

			Variables.User_Id = Passe.GetUser(Variables.ConfigTS)
			' A result of 0 or the same user keeps the current session unchanged.
			If (Variables.User_Id = 0 OrElse oldUser = Variables.User_Id) Then
				Variables.User_Id = oldUser
			Else
				Cursor.Current = Curseur(Curseurs.Sablier)

                ' All MDI children are closed before the rights are reloaded, so no form stays
                ' open with the previous user's rights. Establishment, rights, menu and title are
                ' then rebuilt in that order.
                For Each fc As Form In Variables.fMain.MdiChildren
                    fc.Close()
                    fc.Dispose()
                Next

				InitEtab()
				InitGlobalDroit()
				InitMenu()
				Me.Text = Utils.TitleVersion("TS", _
				 Variables.ConfigTS.Value("sIpServerBDD", "127.0.0.1"), _
				 Variables.ConfigTS.Value("sPortServerBDD", "5432"))
			End If

		Catch ex As Exception
			MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

		f.Close()
		f.Dispose()

		Cursor.Current = Curseur(Curseurs.Defaut)

	End Sub


	''' <summary>
	''' Update check using GoTo labels. A newer web version is offered first, but it is taken from
	''' the network share when that copy is at least as recent. When the web version is empty, not
	''' newer or fails, the share alone is checked, and with no newer share copy the user is told
	''' there is no update.
	''' </summary>
	Private Sub DerniereVersion()
		Dim DwdFile As New frmDownloadFile
        Dim SV As String
        Dim sMessage As String

		Try
			' Without the download password the web service is not called at all.
			If (Variables.ConfigTS.Value("sMdpMajNet", "") = "") Then
				sMessage = "Le mot de passe de connexion au centre " & _
						   "de téléchargement LorbeVo n'a pas été saisi." & vbCrLf
				sMessage += "Menu Outils/Options"
				MessageBox.Show(sMessage, Application.ProductName, _
								MessageBoxButtons.OK, MessageBoxIcon.Information)
				Exit Sub
			End If

			SV = WebServiceTS.GetLastVersion(Variables.ConfigTS.Value("sMdpMajNet", ""))

			If (Not IO.Directory.Exists(Variables.AppDir + "\Temp")) Then
				Try
					IO.Directory.CreateDirectory(Variables.AppDir + "\Temp")
				Catch ex As Exception
					MessageBox.Show(ex.Message, Application.ProductName, _
									MessageBoxButtons.OK, MessageBoxIcon.Error)
					Exit Sub
				End Try
			End If

			If ("".Equals(SV)) Then GoTo VersionReseau

			Dim Ver As String() = SV.ToLower.Split(".")
			Dim VerTS As New Version(CInt(Ver(0)), CInt(Ver(1)), CInt(Ver(2)), 0)
			If (VerTS.CompareTo(My.Application.Info.Version) > 0) Then
                If (MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxNouvelleVersion1") & vbCrLf & _
                                    rmMessage.GetString(Name & ".MsgBoxNouvelleVersion2"), _
                                     Application.ProductName, _
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes) Then
                    Dim VerReseauTest As Version = Nothing
                    If (IsVersionReseau(VerReseauTest)) Then
                        ' A share copy equal to or newer than the web version wins, so the
                        ' download comes from the local network.
                        If (VerReseauTest.CompareTo(VerTS) > 0 OrElse VerReseauTest.CompareTo(VerTS) = 0) Then
                            GoTo TelechargementReseau
                        End If
                    End If

                    DwdFile.DownloadFile("http://version.example/setup.exe", _
                                         Variables.AppDir + "\Temp\setup.tmp", SV)
                End If
            Else
                GoTo VersionReseau
            End If

		Catch ex As Exception
			GoTo VersionReseau
		End Try

        Exit Sub

VersionReseau:
		Dim VerReseau As Version = Nothing
		If (Not IsVersionReseau(VerReseau)) Then GoTo PasDeMiseAJour
		If (MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxNouvelleVersion1") & vbCrLf & _
							rmMessage.GetString(Name & ".MsgBoxNouvelleVersion2"), _
							Application.ProductName, _
							MessageBoxButtons.YesNo, MessageBoxIcon.Information) <> DialogResult.Yes) Then
			Exit Sub
		End If

TelechargementReseau:
		' The share folder gets a trailing backslash, every backslash becomes a forward slash, and
		' the result gets the file scheme prefix and setup.exe.
		Dim urlReseau As String = Variables.ConfigTS.Value("sCheminReseau", "")
		urlReseau = urlReseau & IIf(urlReseau.EndsWith("\"), "", "\")
		Dim url As String = "file:///"
		url &= urlReseau.Replace("\", "/")
		url &= "setup.exe"
		DwdFile.DownloadFile(url, _
						 Variables.AppDir + "\Temp\setup.tmp")
		Exit Sub

PasDeMiseAJour:
		MessageBox.Show("Pas de mise à jour disponible.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
	End Sub


	''' <summary>
	''' The application is busy when the active form is in entry mode or when any open form is a
	''' report, editor, wizard, stop dialog, popup or message box. Errors while checking a form are
	''' ignored.
	''' </summary>
	Private Function IsAppliOccuppee() As Boolean
		Dim frmActive As Boolean = Not (FormActive Is Nothing) AndAlso FormActive.ModeSaisie

		If (frmActive) Then Return True

		For Each frm As Form In My.Application.OpenForms
			Try
				If (TypeOf frm Is VELRELIA.Crystal.frmCrystal) OrElse _
												(TypeOf frm Is VELRELIA.Forms.frmEditeurRTF) OrElse _
												(TypeOf frm Is VELRELIA.Forms.frmRapport) OrElse _
												(TypeOf frm Is VELRELIA.Forms.frmStopTraitement) OrElse _
												(TypeOf frm Is VELRELIA.Forms.frmWizard) OrElse _
												(TypeOf frm Is VELRELIA.Forms.PopupTS) OrElse _
												(TypeOf frm Is VELRELIA.Message.frmMessageBox) Then
					Return True
				End If
			Catch ex As Exception
			End Try
		Next
		Return False
	End Function


	''' <summary>
	''' Only checked when restaurant, photocopy, internet payment or the Cagnotte specificity is in
	''' use. Returns True when no PC in ZZZ_Pc is flagged as server. A failed query shows the error
	''' and returns False.
	''' </summary>
	Private Function IsPcServeurRequis() As Boolean
		If (ListAppli(Applis.Resto).IsActivate OrElse _
			ListAppli(Applis.PhotoCopie).IsActivate OrElse _
			IsPaiementInternetActif() OrElse _
			Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.Cagnotte)) Then

			Dim ds As New DataSet
			' Gestion restaurant
			If (Variables.BDD.ExecuteSelect( _
				"SELECT Pc_Nom FROM ZZZ_Pc WHERE Pc_Serveur = True ", "PcServeur", ds)) Then
				Return (ds.Tables(0).Rows.Count = 0)
			Else
				MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
						MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return False
			End If
		End If

		Return False
	End Function


	''' <summary>
	''' Ver is set only when Version.txt on the share holds a version newer than the running build
	''' and setup.exe sits beside it. Otherwise, or on any read or parse error, it returns False and
	''' Ver is left unchanged.
	''' </summary>
	Private Function IsVersionReseau(ByRef Ver As Version) As Boolean
		Dim sPathVersionReseau As String = Variables.ConfigTS.Value("sCheminReseau", "")
		If Not sPathVersionReseau.EndsWith("\") Then sPathVersionReseau += "\"
        Dim sFichierVersionReseau As String = sPathVersionReseau & "Version.txt"

		If IO.File.Exists(sFichierVersionReseau) Then
			Try
				Dim fr As New VELRELIA.IO.FileRW(sFichierVersionReseau)
				Dim Version As String = fr.ReadText()

				If (Version.Equals(String.Empty)) Then Return False

				Dim sVer() As String = Version.ToLower.Split(".")
				Dim VerReseau As New Version(CInt(sVer(0)), CInt(sVer(1)), CInt(sVer(2)), 0)

				If (VerReseau.CompareTo(My.Application.Info.Version) > 0) Then
					If (IO.File.Exists(sPathVersionReseau & "setup.exe")) Then
						Ver = VerReseau
						Return True
					Else
						Return False
					End If
				End If
			Catch ex As Exception
				Return False
			End Try
		End If
		Return False
	End Function

#Region "Lecture Cheque"

	''' <summary>
	''' Setting the flag first makes the permanent listener give up the port on its next tick. An
	''' open listening port is closed here and followed by a 100 ms pause before the reader opens
	''' the same COM port.
	''' </summary>
	Private Sub LectureCheque()
        bLectureChequeParF11EnCours = True

        If Not RS232_Cheque Is Nothing Then
			RS232_Cheque.FermerPort()
			RS232_Cheque = Nothing
			System.Threading.Thread.Sleep(100)
		End If

		Try
			Dim Cheque As New C4000(Variables.ConfigTS.Value("iChequeCOM", 1))
			Cursor.Current = Curseur(Curseurs.Sablier)
			ProgressBar.Position = 100
			ProgressBar.LabelMessage = "Lecture du chèque ..."

			Dim sPisteCMC7 As String = Cheque.Lire
			' Tracks shorter than 31 characters are ignored, because TraiterChequeLu reads up to
			' position 30.
			If (Not (sPisteCMC7.Equals(String.Empty)) AndAlso _
					sPisteCMC7.Length >= 31) Then
				TraiterChequeLu(sPisteCMC7)
			End If
		Catch ex As Exception
			MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

		Cursor.Current = Curseur(Curseurs.Defaut)
		ProgressBar.LabelMessage = ""

        ' The flag is reset even after an error, because the exception is caught above.
        bLectureChequeParF11EnCours = False
	End Sub


	''' <summary>
	''' The number is taken from characters 0-6, the bank code from 12-15 and the RIB from 23-30, so
	''' a 31-character track is enough.
	''' </summary>
	Private Sub TraiterChequeLu(ByVal sPisteCMC7 As String)
		Dim sNumChq As String = sPisteCMC7.Substring(0, 7)
		Dim sCodeBanque As String = sPisteCMC7.Substring(12, 4)
		Dim sRib As String = sPisteCMC7.Substring(23, 8)

		Dim dt As DataTable = FindCMC7(sRib)

		' Cas où le numéro de case de RIB n'est pas trouvé en base
		If (dt Is Nothing) Then
			SetMarqueeMessage("RIB non trouvé.")
			Dim frmCMC7Inconnu As New frmCMC7Inconnu
			frmCMC7Inconnu.NumeroCheque = sNumChq

			If (frmCMC7Inconnu.ShowDialog(Me) = DialogResult.OK) Then
				If (AssocierCMC7SiBesoin(frmCMC7Inconnu.Hote_Id, sPisteCMC7)) Then
					EncaisserChequeLu(frmCMC7Inconnu.Hote_Id, frmCMC7Inconnu.Etab_Id, frmCMC7Inconnu.Hote_EleCom, _
									  sNumChq, sCodeBanque)
				End If
			End If
		Else
			SetMarqueeMessage("")
			' Le RIB est relié à une fiche Hote (éleve/parent/enseignant)
			If (dt.Rows.Count = 1) Then
				EncaisserChequeLu(dt.Rows(0)("Hote_Id"), dt.Rows(0)("Etab_Id"), CType(dt.Rows(0)("Hote_Elecom"), VELRELIA.Global.TypeHote), _
								  sNumChq, sCodeBanque)
			Else
				Dim frmCMC7Multi As New frmCMC7Multiple
				frmCMC7Multi.NumeroCheque = sNumChq
				frmCMC7Multi.dtHoteRib = dt

				If (frmCMC7Multi.ShowDialog(Me) = DialogResult.OK) Then
					EncaisserChequeLu(frmCMC7Multi.Hote_Id, frmCMC7Multi.Etab_Id, frmCMC7Multi.Hote_EleCom, _
									  sNumChq, sCodeBanque)
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Only teacher, parent and staff hosts are paid, each on its matching account. Any other host
	''' type falls through and nothing is paid.
	''' </summary>
	Private Sub EncaisserChequeLu(ByVal Hote_Id As Integer, ByVal Etab_Id As Integer, ByVal Hote_Elecom As VELRELIA.Global.TypeHote, _
								  ByVal sNumChq As String, ByVal sCodeBanque As String)
		Select Case Hote_Elecom
			Case VELRELIA.Global.TypeHote.Enseignant
				Encaiss(Hote_Id, Etab_Id, VELRELIA.Global.CompteAffecte.Enseignant, sNumChq, sCodeBanque)
			Case VELRELIA.Global.TypeHote.Parent
				Encaiss(Hote_Id, Etab_Id, VELRELIA.Global.CompteAffecte.Parent, sNumChq, sCodeBanque)
			Case VELRELIA.Global.TypeHote.Personnel
				Encaiss(Hote_Id, Etab_Id, VELRELIA.Global.CompteAffecte.Personnel, sNumChq, sCodeBanque)
		End Select
	End Sub

#End Region

#Region "RS232"
	''' <summary>
	''' The port is opened lazily on the first tick after the option is enabled and then stays open.
	''' </summary>
	Private Sub SetActionOnLectureCarte()
		' Lire carte actif ?
		If (Not Variables.ConfigTS.Value("bConsultActive", False)) Then Exit Sub

		If (RS232 Is Nothing) Then
			RS232 = New VELRELIA.Port.RS232
			RS232.NumPort = "COM" & CInt(Variables.ConfigTS.Value("iConsultCOM", 1))
			RS232.OuvrirPort()
		End If

		' Lecture carte active
		If (RS232.BufferIN.Length >= 8) Then

			'Si pas de fiche ouverte ou si une fiche ouverte en consultation
			If ((FormActive Is Nothing) OrElse (Not FormActive.ModeSaisie)) Then
				' Recherche dans le buffer de a carte lue
				Dim sCodebarre As String = VELRELIA.Conversion.Convert.AlphaNumericOnly(RS232.BufferIN.Substring(0, 8))
				If (Not Rechercher(sCodebarre)) Then
					SetMarqueeMessage("Fiche non trouvée.")
				Else
					SetMarqueeMessage("")
					' 1 shows the identity, 2 the self-service history and 3 opens payment if the
					' user has any payment access. Other values do nothing.
					Select Case CInt(Variables.ConfigTS.Value("iConsultAction", 1))
						Case 1
							FormActive.AfficheIdentite()
						Case 2
							FormActive.AfficheHistoSelf()
						Case 3
							If (Autorisation.TypeAcces(VELRELIA.Global.Droit.Encaissement) = VELRELIA.Global.TypeAcces.Aucun) Then
								SetMarqueeMessage("Accès interdit aux Encaissements.")
							Else
								ChargeEncaissement(FormActive.Hote_Id)
							End If
					End Select
				End If
			End If

			RS232.ViderBuffer()
		End If
	End Sub


	''' <summary>
	''' The port is released whenever on-demand reading is running or either option is off. It is
	''' opened again on the first tick once all conditions allow it.
	''' </summary>
	Private Sub SetActionOnLectureChequePermanente()
        ' Lecteur de chèque actif en permanence ?
        If (bLectureChequeParF11EnCours OrElse _
        Not Variables.ConfigTS.Value("bChequeActive", False) OrElse _
        Not Variables.ConfigTS.Value("bChequeActiveEcoutePermanenteSansF11", False)) Then
            If Not RS232_Cheque Is Nothing Then
                RS232_Cheque.FermerPort()
                RS232_Cheque = Nothing
            End If
            Exit Sub
        End If

        Try
            If (RS232_Cheque Is Nothing) Then
                RS232_Cheque = New VELRELIA.Port.RS232
                RS232_Cheque.NumPort = "COM" & CInt(Variables.ConfigTS.Value("iChequeCOM", 1))
                RS232_Cheque.OuvrirPort()
            End If

            ' Lecture chéque active
            If (RS232_Cheque.BufferIN.Length >= 1) Then
                ' The 100 ms wait lets the rest of the track arrive before the buffer is copied
                ' and cleared.
                System.Threading.Thread.Sleep(100)
                Dim sPisteLu As String = RS232_Cheque.BufferIN
                RS232_Cheque.ViderBuffer()

                ' A track of 31 or more characters is dropped while the application is busy. Only
                ' the 36-character framed format (markers at positions 0, 8, 21 and 34, then a
                ' carriage return) is converted. Its three segments of 7, 12 and 12 characters
                ' give the 31 characters TraiterChequeLu expects.
                If (sPisteLu.Length >= 31) Then
                    If Not IsAppliOccuppee() Then
                        RedonnerFocusSurApplication()
                        ' Cas chéque Tiliz 
                        If sPisteLu.Length = 36 AndAlso sPisteLu(0) = "="c AndAlso _
                        sPisteLu(8) = "="c AndAlso _
                        sPisteLu(21) = "^"c AndAlso _
                        sPisteLu(34) = "/"c AndAlso _
                        sPisteLu(35) = ControlChars.Cr Then
                            Dim sTempo As String = TraduirePisteEnChiffre(sPisteLu.Substring(1, 7) & _
                                                                          sPisteLu.Substring(9, 12) & _
                                                                          sPisteLu.Substring(22, 12))
                            If (sTempo Is Nothing) Then
                                MessageBox.Show("Le chèque lu est dans un format non reconnu", Application.ProductName, _
                                      MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                TraiterChequeLu(sTempo)
                            End If
                        End If
                    End If
                Else
                    RedonnerFocusSurApplication()
                    MessageBox.Show("Erreur de lecture du chèque." & vbCrLf & vbCrLf & _
                      "Veuillez l'insérer dans le sens indiqué." & vbCrLf & _
                      "Assurez-vous qu'il ne soit pas abîmé.", _
                      Application.ProductName, _
                      MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            ' After a port error the reference is dropped, so the next tick tries to open the port
            ' again.
            RS232_Cheque = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Each character adds its code minus 176 when the code is 176 or more, otherwise minus 48,
    ''' written as decimal text. For example '5' (code 53) gives "5" and code 179 gives "3".
    ''' </summary>
    Private Function TraduirePisteEnChiffre(ByVal sPisteLue As String) As String
        ' Recherche d'un chèque
        Dim sPiste As String = ""
        For i As Integer = 0 To sPisteLue.Length - 1
            Dim c As Char = sPisteLue(i)
            If c >= ChrW(176) Then
                sPiste &= AscW(c) - 176
            Else
                sPiste &= AscW(c) - 48
            End If
        Next
        Return sPiste
    End Function

#End Region

End Class
