' Saves and deletes the establishment selected in cboEtab through the shared BDD helper, which is
' opened before the queries and closed after them. UpdateEtab writes the name, the address and
' contact details, the colour and the coded value, then calls UpdateLogoEdition for the logo. When
' a changed code is confirmed, it also calls UpdateCarteCodee and may send a command to a local
' Windows service. DeleteEtab runs its deletions in one transaction and calls UpdateDroitGroupe so
' that rights groups stop listing removed establishments. A failed step shows BDD.ErrorMessage and
' jumps to Fin, which restores the default cursor.
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage

Imports System.ServiceProcess

Partial Public Class frmEtab
	Inherits VELRELIA.Forms.FormTS

#Region "Composants obligatoires"
#End Region

	Private Sub UpdateEtab()

		Dim sQuery As String

		Cursor.Current = Curseur(Curseurs.Attente)

		' *** Ouverture connexion BDD ***
		If Not BDD.Open() Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			GoTo Fin
		End If
		' ***

		Dim isHyperOk As Boolean = False

		' sCode2p5 holds the code as loaded. If the user declines, or the protection check fails,
		' the text box is reset before the queries are built, so the old code is written back
		' unchanged.
		If sCode2p5 <> txtCode2p5.Text Then
			If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxChangeCodage"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
				If Passe.Hyper.IsHyperOk() Then
					isHyperOk = True
				Else
					MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxCode2p5ProtegeParHyper"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					txtCode2p5.Text = sCode2p5
				End If
			Else
				txtCode2p5.Text = sCode2p5
			End If
		End If

		' Lets the form repaint after the message boxes before the database work starts.
		Application.DoEvents()

		' *** Modification de la table TSF_Etab
		sQuery = "UPDATE TSF_Etab "
		sQuery &= "SET "
		sQuery &= "Etab_Nom = " & ToTxtBDD(txtNom.Text) & " "
		sQuery &= "WHERE Etab_Id = " & cboEtab.Value
		' ***

		If Not BDD.ExecuteUpdate(sQuery, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			GoTo Fin
		End If

		' *** Modification de la table TSF_EtabInfos
		sQuery = "UPDATE TSF_EtabInfos "
		sQuery &= "SET "
		sQuery &= "etabinfos_adr1 = " & ToTxtBDD(txtAdr1.Text) & ", "
		sQuery &= "etabinfos_adr2 = " & ToTxtBDD(txtAdr2.Text) & ", "
		sQuery &= "etabinfos_cp = " & ToTxtBDD(txtCp.Text) & ", "
		sQuery &= "etabinfos_ville = " & ToTxtBDD(txtVille.Text) & ", "
		sQuery &= "etabinfos_tel = " & ToTxtBDD(txtTel.Text) & ", "
		sQuery &= "etabinfos_fax = " & ToTxtBDD(txtFax.Text) & ", "
		sQuery &= "etabinfos_num_etab = " & ToTxtBDD(txtNumEtab.Text) & ", "
		sQuery &= "etabinfos_academie = " & ToTxtBDD(txtAcademie.Text) & ", "
		sQuery &= "etabinfos_departement = " & ToTxtBDD(txtDepartement.Text) & ", "
		sQuery &= "etabinfos_zone = " & ToTxtBDD(txtZone.Text) & ", "
		sQuery &= "etabinfos_mail = " & ToTxtBDD(txtMail.Text) & ", "
		sQuery &= "etabinfos_web = " & ToTxtBDD(txtWeb.Text) & ", "
		sQuery &= "etabinfos_ape = " & ToTxtBDD(txtApe.Text) & ", "
		sQuery &= "etabinfos_siret = " & ToTxtBDD(txtSiret.Text) & ", "
		sQuery &= "etabinfos_fct_direction = " & ToTxtBDD(txtFctDirection.Text) & ", "
		sQuery &= "etabinfos_fct_gestion = " & ToTxtBDD(txtFctGestion.Text) & ", "
		sQuery &= "etabinfos_fct_autre = " & ToTxtBDD(txtFctAutre.Text) & ", "
		sQuery &= "etabinfos_nom_direction = " & ToTxtBDD(txtNomDirection.Text) & ", "
		sQuery &= "etabinfos_nom_gestion = " & ToTxtBDD(txtNomGestion.Text) & ", "
		sQuery &= "etabinfos_nom_autre = " & ToTxtBDD(txtNomAutre.Text) & ", "
		sQuery &= "etabinfos_code_pays = " & ToTxtBDD(txtCodePays.Text) & ", "
		sQuery &= "etabinfos_note = " & ToTxtBDD(txtNote.Text) & ", "
		sQuery &= "etabinfos_code_2p5 = " & ToTxtBDD(txtCode2p5.Text) & ", "
		' The colour is stored as the signed integer from ToArgb, not as text.
		sQuery &= "etabinfos_couleur = " & InitCouleur(cboEtabInfos_Couleur.Color).ToArgb & " "
		' The info row is reached through the establishment's EtabInfos_Id, so only the row linked
		' to the selected establishment is changed.
		sQuery &= "WHERE etabinfos_id = (SELECT EtabInfos_Id FROM TSF_Etab WHERE Etab_Id = " & cboEtab.Value & ")"
		' ***
		If Not BDD.ExecuteUpdate(sQuery, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			GoTo Fin
		End If

		' The logo is written while the connection is still open. A failure stops before Close and
		' before any coded-card update.
		If Not UpdateLogoEdition(CType(cboEtab.Value, Integer), imgLogo.Image) Then GoTo Fin

		If Not BDD.Close() Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			GoTo Fin
		End If

		' isHyperOk is true only when the user accepted the code change and the protection check
		' passed.
		If isHyperOk Then
			If Not UpdateCarteCodee(txtCode2p5.Text) Then GoTo Fin
		End If

		' Because both rejection paths reset the text box, this test is true only when isHyperOk
		' was set.
		If sCode2p5 <> txtCode2p5.Text Then
			If sCode2p5 = "0000" OrElse sCode2p5 = "" Then
				' Starts from the selected value and takes the minimum over every row's Code cell.
				' With codes 3 and 5 and value 3 the result stays 3, so the block runs. With codes
				' 1, 3 and 5 it becomes 1 and the service step is skipped.
				Dim oldEtabCode2p5 As Integer = cboEtab.Value
				Dim etabRow As Infragistics.Win.UltraWinGrid.UltraGridRow
				For Each etabRow In cboEtab.Rows
					oldEtabCode2p5 = Math.Min(oldEtabCode2p5, CInt(etabRow.Cells.Item("Code").Value))
				Next
				If oldEtabCode2p5 = cboEtab.Value Then
					Try
						' *** vis mise à jour Hyper dans LorbeVo 2.84.x
						Dim srvCtl As ServiceController()
						srvCtl = System.ServiceProcess.ServiceController.GetServices()
						Dim tsSrvCtrl As ServiceController
						Dim i As Integer
						For i = 0 To srvCtl.Length - 1
							tsSrvCtrl = srvCtl(i)
							' Service names are compared case-insensitively. Only the first match
							' is handled, because every path inside leaves the loop or the method.
							If tsSrvCtrl.ServiceName.ToLower = "LorbeVo".ToLower Then
								' The service gets up to 60 seconds to reach Running. If it is
								' still not running, the loop ends without sending a command.
								Dim timeout As New TimeSpan(0, 0, 60)
								If tsSrvCtrl.Status <> ServiceControllerStatus.Running Then
									tsSrvCtrl.Start()
									tsSrvCtrl.WaitForStatus(ServiceControllerStatus.Running, timeout)
								End If
								If tsSrvCtrl.Status <> ServiceControllerStatus.Running Then Exit For
								System.Threading.Thread.Sleep(1000)
								Dim key As String
								' Reads the Clef value from the current user's registry. When it
								' equals the serial number of drive C:, the routine ends without
								' signalling the service.
								key = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\LorbeVo\Hyper", "Clef", Nothing)
								If Not key Is Nothing Then
									Dim fso As Object = CreateObject("Scripting.FileSystemObject", "")
									Dim drv As Object = fso.GetDrive("c:")
									If key = drv.SerialNumber Then
										GoTo Fin
									End If
								End If
								' Custom command 130 is sent when the key is missing or does not
								' match. Any exception in this block is caught and ignored, and
								' execution continues to Fin.
								tsSrvCtrl.ExecuteCommand(130)
								GoTo Fin
							End If
						Next
					Catch ex As Exception
					End Try
				End If
			End If
		End If
		' ***

Fin:
		Cursor.Current = Curseur(Curseurs.Defaut)

	End Sub

	''' <summary>
	''' Returns False after showing the error, so the caller can stop. A Nothing image clears the
	''' column to Null. Otherwise the image bytes are bound to the :dataByte parameter.
	''' </summary>
	Private Function UpdateLogoEdition(ByVal EtabId As Integer, ByVal img As System.Drawing.Image) As Boolean
		Dim sQuery As String
		If img Is Nothing Then
			sQuery = " UPDATE TSF_EtabInfos SET "
			sQuery &= " EtabInfos_LogoEdition = Null "
			sQuery &= " WHERE EtabInfos_Id = (SELECT EtabInfos_Id FROM TSF_Etab WHERE Etab_Id = " & EtabId & ")"
			If Not BDD.ExecuteUpdate(sQuery, False) Then
				MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return False
			End If
		Else
			sQuery = " UPDATE TSF_EtabInfos SET "
			sQuery &= " EtabInfos_LogoEdition = :dataByte "
			sQuery &= " WHERE EtabInfos_Id = (SELECT EtabInfos_Id FROM TSF_Etab WHERE Etab_Id = " & EtabId & ")"
			If Not BDD.InsertBinaryData(Graphisme.Image.ToByteArray(img), ":dataByte", sQuery, False) Then
				MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return False
			End If
		End If
		Return True
	End Function

	''' <summary>
	''' Rebuilds the establishment list from GlobalInit.InitEtab and joins the DataValue items with
	''' ", ", for example "1, 4, 7". It stays empty when the list has no items.
	''' </summary>
	Private Sub UpdateDroitGroupe()
		Dim sQuery As String

		GlobalInit.InitEtab()

		Dim etabItem As Infragistics.Win.ValueListItem = Nothing
		Dim etabList As Infragistics.Win.ValueList
		Dim sParticularite As String = System.String.Empty

		etabList = Liste.ListeEtab(False)
		For Each etabItem In etabList.ValueListItems
			If Not sParticularite.Equals(System.String.Empty) Then sParticularite &= ", "
			sParticularite &= etabItem.DataValue
		Next

		sQuery = " UPDATE TSF_DroitGroupe "
		' Each rights-11 string of ids is made into a starred list for matching: "1, 4,7" loses
		' its spaces and becomes "*1*,*4*,*7*". Then only the TSF_Etab ids found as "*id*" are
		' kept, so a deleted id 4 leaves "1,7".
		sQuery &= " SET DroitGroupe_Particularite = (SELECT GROUP_CONCAT(Etab_Id::text) FROM TSF_Etab WHERE REPLACE(REPLACE('*'||DroitGroupe_Particularite||'*',' ',''),',','*,*') LIKE '%*' || Etab_Id || '*%' )"
		sQuery &= " WHERE DroitGroupe_Droit_Soft = 20 "
		If Not BDD.ExecuteUpdate(sQuery, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return
		End If

		' *** Mise à jour de la liste des établissements
		' autorisés à l'administrateur
		sQuery = " UPDATE TSF_DroitGroupe "
		' Group 1 is then given the full current list rather than a filtered one.
		sQuery &= " SET DroitGroupe_Particularite = '" & sParticularite & "'"
		sQuery &= " WHERE DroitGroupe_Droit_Soft = 20 "
		sQuery &= " AND GroupeUser_Id = " & 1
		' ***
		If Not BDD.ExecuteUpdate(sQuery, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return
		End If

		' Reloads the cached rights so they reflect the rewritten lists.
		GlobalInit.InitGlobalDroit()

	End Sub

	Private Sub DeleteEtab()

		Dim sQuery As String

		Cursor.Current = Curseur(Curseurs.Attente)

		' *** Ouverture connexion BDD ***
		If Not BDD.Open() Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			GoTo Fin
		End If
		' ***

		' *** Début transaction
		If Not BDD.BeginTransaction(False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			GoTo Fin
		End If
		' ***

		' *** Suppression dans la table TSC_CompteEtab
		sQuery = "DELETE "
		sQuery &= "FROM TSC_CompteEtab "
		sQuery &= "WHERE Etab_Id = " & cboEtab.Value & " "
		If Not BDD.ExecuteDelete(sQuery, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			GoTo Fin
		End If
		' ***

		' *** Suppression dans la table TSF_Etab
		sQuery = "DELETE "
		sQuery &= "FROM TSF_Etab "
		sQuery &= "WHERE Etab_Id = " & cboEtab.Value & " "
		If Not BDD.ExecuteDelete(sQuery, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			GoTo Fin
		End If
		' ***

		' *** Suppression dans la table TSF_EtabInfos
		sQuery = "DELETE "
		sQuery &= "FROM TSF_EtabInfos "
		sQuery &= "WHERE EtabInfos_Id = ("
		sQuery &= vbTab & "SELECT EtabInfos_Id "
		sQuery &= vbTab & "FROM TSF_Etab "
		sQuery &= vbTab & "WHERE Etab_Id = " & cboEtab.Value & ")"
		If Not BDD.ExecuteDelete(sQuery, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			GoTo Fin
		End If
		' ***

		UpdateDroitGroupe()

		' *** Validation transaction
		If Not BDD.CommitTransaction(False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			GoTo Fin
		End If
		' ***

		' *** Fermeture connexion BDD
		If Not BDD.Close() Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			GoTo Fin
		End If
		' ***

		' *** Ecriture de l'action dans le Journal de l'Administrateur
		Evenement.SetEvenSoft(Acte.DelEtablissement, "Suppression de l'établissement " & txtNom.Text)
		' ***

		' *** Mise à jour combo ***
		cboEtab.Init(True)
		' After the combo is reinitialised, SelectData refreshes the form for whichever
		' establishment is now selected.
		SelectData()
		' ***

Fin:
		Cursor.Current = Curseur(Curseurs.Defaut)

	End Sub

End Class
