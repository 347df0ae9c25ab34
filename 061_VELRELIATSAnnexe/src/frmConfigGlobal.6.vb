#Region "Imports"

Imports VELRELIA.[Global]
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Database
Imports VELRELIA.Affichage
Imports VELRELIA.DBTools
Imports VELRELIA.Conversion
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Ressources
Imports VELRELIA.Graphisme
Imports VELRELIA.Audio
Imports VELRELIA.Passe

#End Region

Partial Public Class frmConfigGlobal
	Inherits PopupTS


#Region "Declarations des constantes et des variables"

#Region "Members"

#End Region 'Members

#Region "Contrôles"
#End Region 'Contrôles

#End Region 'Déclarations des constantes et des variables

#Region "Méthodes"

Private Sub UpdateNumBorne()

	Dim dsBorne As DataSet
	Dim rowBorne As UltraGridRow
	Dim rowsFound As DataRow()
	Dim sSQL As String = ""

	System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Patientez)
	' Connexion à la base de données
	If Not BDD.Open() Then
		MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		GoTo Fin
	ElseIf Not BDD.BeginTransaction() Then
		MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		GoTo Fin
	End If

	dsBorne = New DataSet

	sSQL = "SELECT Borne_Id, Borne_Num, Borne_Lib, Appli_Id"
	sSQL &= " FROM TSF_Borne"

	' Execute la requete SQL dans dsBorne
	If Not BDD.ExecuteSelect(sSQL, "borne", dsBorne, False) Then
		MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		GoTo Fin
	End If

	For Each rowBorne In grdBorne.Rows
		rowsFound = dsBorne.Tables(0).Select("Appli_Id=" & rowBorne.Cells("Appli_Id").Value)
		' Si Borne_Num diminue, effacer les bornes superflue
		If rowsFound.Length > rowBorne.ChildBands(0).Rows.Count Then
			sSQL = "DELETE FROM TSF_Borne"
			sSQL &= " WHERE "
			sSQL &= " Appli_Id = " & rowBorne.Cells("Appli_Id").Value
			' With no child rows left, the Borne_Num filter is left out, so every terminal of the
			' module is deleted.
			If rowBorne.ChildBands(0).Rows.Count > 0 Then
				sSQL &= " AND Borne_Num > " & rowBorne.ChildBands(0).Rows.Count
			End If
			If Not BDD.ExecuteDelete(sSQL, False) Then
				MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				GoTo Fin
			End If
		End If

		For Each row As UltraGridRow In rowBorne.ChildBands(0).Rows
			If rowsFound.Length <= rowBorne.ChildBands(0).Rows.Count Then
				' Looks for the stored terminal with the same module and number. When none is
				' found, the grid row is inserted, otherwise it is updated.
				rowsFound = dsBorne.Tables(0).Select("Appli_Id = " & rowBorne.Cells("Appli_Id").Value & " AND Borne_Num = " & row.Cells("Borne_Num").Value)
				If rowsFound.Length = 0 Then
					sSQL = "INSERT INTO TSF_Borne"
					sSQL &= " (Borne_Id, Borne_Lib, Borne_Num, Appli_Id"
					' Generation de la ligne de value
					sSQL &= " ) VALUES ( "
					sSQL &= " NextId('TSF_Borne'), "
					sSQL &= ToTxtBDD(row.Cells("Borne_Lib").Text) & ","
					sSQL &= row.Cells("Borne_Num").Value & ","
					sSQL &= CInt(row.Cells("Appli_Id").Value)
					sSQL &= ")"
					' Execute la requete SQL
					If Not BDD.ExecuteUpdate(sSQL, False) Then
						MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
						GoTo Fin
					End If
				ElseIf row.DataChanged Then
					' Partie UPDATE du SQL
					sSQL = "UPDATE TSF_Borne"
					sSQL &= " SET "
					' Mise à jour de champ "Borne_Lib" dans sSQL
					sSQL &= "Borne_Lib = " & ToTxtBDD(row.Cells("Borne_Lib").Text) & ","
					' Mise à jour de champ "Borne_Num" dans sSQL
					sSQL &= "Borne_Num = " & row.Cells("Borne_Num").Value
					' Condition 
					sSQL &= " WHERE Borne_Id = " & row.Cells("Borne_Id").Value
					' Execute la requete SQL
					If Not BDD.ExecuteUpdate(sSQL, False) Then
						MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
						GoTo Fin
					End If
				End If
			End If
		Next
	Next

	' Commit de la transaction
	If Not BDD.CommitTransaction() Then
		' Affichage du message d'erreur
		MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
	ElseIf Not BDD.Close() Then
		' Deconnexion à la base
		MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
	End If

Fin:
	System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)
End Sub 'UpdateNumBorne

''' <summary>
''' Keeps the terminal bitmasks of prices, quotas, meal entitlements and reservations in step with a
''' module's new terminal count. Bit n stands for terminal n+1.
''' </summary>
Private Sub UpdateBornes(ByVal Appli_Id As Appli, ByVal NbBorne As Integer)

	Dim iNbBorneUsed As Integer
	Dim iPuissance As Integer
	Dim loopCpt As Integer
	Dim iMasque As Integer = 0
	Dim sSQL As String

	iNbBorneUsed = ListAppli(Appli_Id).Appli_Nb_Bornes_Used

	For loopCpt = iNbBorneUsed To (NbBorne - 1)
		' Sets one bit per added terminal, bits NbBorne_Used to NbBorne-1. For 2 used and 5
		' wanted: 4 + 8 + 16 = 28. When the count is unchanged the loop is empty and the mask
		' stays 0.
		iMasque = iMasque + 2 ^ loopCpt
	Next

	' Update de la table Prix
	sSQL = "UPDATE TSC_Prix "
	sSQL &= "SET "
	If NbBorne < iNbBorneUsed Then
		' Arithmetic binds tighter than &, so 2 ^ NbBorne - 1 is computed before concatenation.
		' For 3 terminals the mask is 7, which keeps bits 0 to 2 and clears every removed
		' terminal.
		sSQL &= "Prix_Borne = (Prix_Borne & " & 2 ^ (NbBorne) - 1 & ") "
	Else
		' OR adds the new terminals to every existing row without touching bits already set.
		sSQL &= "Prix_Borne = (Prix_Borne | " & iMasque & ") "
	End If
	' Price rows have no Appli_Id of their own, so they are reached through the tariffs of this
	' module.
	sSQL &= "WHERE Tarif_Id IN ("
	sSQL &= vbTab & vbTab & "SELECT Tarif_Id "
	sSQL &= vbTab & vbTab & "FROM TSC_Tarif "
	sSQL &= vbTab & vbTab & "WHERE Appli_Id = " & Appli_Id & ") "
	' Execute la requete SQL
	If Not BDD.ExecuteUpdate(sSQL, False) Then
		MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Exit Sub
	End If

	' Update de la table Quota
	sSQL = "UPDATE TSF_Quota "
	sSQL &= "SET "
	If NbBorne < iNbBorneUsed Then
		sSQL &= "Quota_Borne = (Quota_Borne & " & 2 ^ (NbBorne) - 1 & ") "
	Else
		sSQL &= "Quota_Borne = (Quota_Borne | " & iMasque & ") "
	End If
	sSQL &= "WHERE Appli_Id = " & Appli_Id & " "
	' Only quota rows with a Jet_Id get their terminal mask changed.
	sSQL &= vbTab & "AND Jet_Id IS NOT Null "
	' Execute la requete SQL
	If Not BDD.ExecuteUpdate(sSQL, False) Then
		MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Exit Sub
	End If

	' Update de la table DroitResto
	sSQL = "UPDATE TSF_DroitResto "
	sSQL &= "SET "
	If NbBorne < iNbBorneUsed Then
		sSQL &= "DroitResto_Borne = (DroitResto_Borne & " & 2 ^ (NbBorne) - 1 & ") "
	Else
		sSQL &= "DroitResto_Borne = (DroitResto_Borne | " & iMasque & ") "
	End If
	sSQL &= "WHERE Appli_Id = " & Appli_Id & " "
	' Execute la requete SQL
	If Not BDD.ExecuteUpdate(sSQL, False) Then
		MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Exit Sub
	End If

	' Update de la table Reservation
	sSQL = "UPDATE RSV_Reserv "
	sSQL &= "SET "
	If NbBorne < iNbBorneUsed Then
		sSQL &= "Reserv_Borne_Self = (Reserv_Borne_Self & " & 2 ^ (NbBorne) - 1 & ") "
	Else
		sSQL &= "Reserv_Borne_Self = (Reserv_Borne_Self | " & iMasque & ") "
	End If
	sSQL &= "WHERE Appli_Id = " & Appli_Id & " "
	' Execute la requete SQL
	If Not BDD.ExecuteUpdate(sSQL, False) Then
		MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Exit Sub
	End If

End Sub 'UpdateBornes

Private Function IsLicenceValide(ByVal ctrl As UltraTextEditor) As Boolean
	' The key is checked against the value held in the control's Tag.
	If Not Hyper.IsCleDebridageOk(ctrl.Tag, ctrl.Text.Trim) Then
		ErrorProvider.SetError(ctrl, rmMessage.GetString(Name & ".MsgBoxClefNonValide"))
		' Holds only the result of the last key checked.
		bSaisieLicenceValide = False
		Return False
	Else
		ErrorProvider.SetError(ctrl, String.Empty)
		bSaisieLicenceValide = True
		Return True
	End If
End Function 'IsLicenceValide

''' <summary>
''' Every module is checked, even after an error, so each wrong field gets its own error mark.
''' </summary>
Private Function IsSaisieBorneValide() As Boolean

	Dim bIsError As Boolean = False

	IsChampValide(txtLicenceSelf, updBorneSelf, bIsError)
	IsChampValide(txtLicenceReserv, updBorneReserv, bIsError)
	IsChampValide(txtLicenceCafet, updBorneCafet, bIsError)
	' Modules given Nothing have no terminal count and are never flagged.
	IsChampValide(txtLicenceAide, Nothing, bIsError)
	IsChampValide(txtLicenceRetard, updBorneRetard, bIsError)
	IsChampValide(txtLicenceAcces, Nothing, bIsError)
	IsChampValide(txtLicenceGestClef, Nothing, bIsError)
	IsChampValide(txtLicencePhotocop, updBornePhotocop, bIsError)

	Return Not bIsError

End Function 'IsSaisieBorneValide

''' <summary>
''' Erreur is only ever set to True, so one call can record an error for a whole series of calls.
''' </summary>
Private Function IsChampValide(ByVal ControlLicence As UltraTextEditor, _
								ByVal ControlBorne As UltraNumericEditor, _
								Optional ByRef Erreur As Boolean = False) As Boolean

	If Not ControlBorne Is Nothing Then
		' le contrôle n'est pas un exception

		ControlLicence.Text = ControlLicence.Text.Trim

		' A module without a licence key cannot keep terminals, so its count is forced to 0.
		If ControlLicence.Text = String.Empty Then
			ControlBorne.Value = 0
		Else
			' le contrôle n'est pas vide - vérification du nombre de borne
			If ControlBorne.Value = 0 Then
				ErrorProvider.SetError(ControlBorne, CType(rmMessage.GetObject(Name & ".MsgBoxEnterNbBorne"), String))
				Erreur = True
				Return False
			End If
		End If

		ErrorProvider.SetError(ControlBorne, String.Empty)
		Return True

	End If

End Function 'IsChampValide

Private Sub SelectListeBorne()

	Dim dsBorne As New DataSet
	Dim sChaineException As String
	Dim sSQL As String
	' Declaration des objets
	Dim relBorne As DataRelation
	Dim ex As Exception

	' Curseur de la souris en mode patientez
	Cursor.Current = Curseur(Curseurs.Patientez)

	'Creation de la chaine de caractère contenant les exceptions
	sChaineException = CStr(1) & ","
	sChaineException &= CStr(2) & ","
	sChaineException &= CStr(3) & ","
	sChaineException &= CStr(5) & ","
	sChaineException &= CStr(8)

	' SELECT des applis
	sSQL = "SELECT Appli_Id, Appli_Lib"
	sSQL &= "   FROM TSF_Appli"
	' Conditions
	sSQL &= " WHERE Appli_Id In (" & sChaineException & ")"
	' Tri
	sSQL &= " ORDER BY Appli_Id"
	' Execute la requete SQL dans le dataset dsBorne
	If Not BDD.ExecuteSelect(sSQL, "Appli", dsBorne) Then
		GoTo Fin
	End If

	' SELECT des bornes
	sSQL = " SELECT 0::Integer As Borne_Id, Appli_Id, "
	sSQL &= " Generate_Series(1,TSF_Appli.Appli_Nb_Bornes_Used) As Borne_Num,"
	sSQL &= " '' As Borne_Lib"
	sSQL &= "   FROM TSF_Appli"
	' Conditions
	sSQL &= " WHERE Appli_Id In (" & sChaineException & ")"
	' Tri
	sSQL &= " ORDER BY Borne_Num"
	' Execute la requete SQL dans le dataset dsBorne
	If Not BDD.ExecuteSelect(sSQL, "Borne", dsBorne) Then
		GoTo Fin
	End If

	' Lien entre tables
	Try
		' Links each module to its terminals, giving the grid its second band.
		relBorne = New DataRelation("relA", dsBorne.Tables("Appli").Columns("Appli_Id"), dsBorne.Tables("Borne").Columns("Appli_Id"))
		dsBorne.Relations.Add(relBorne)
	Catch ex
	End Try

	grdBorne.BeginUpdate()
	grdBorne.DataSource = dsBorne
	grdBorne.DataBind()
	' Modif du grid bornes
	ModifGridBorne()
	grdBorne.EndUpdate()

Fin:
	' Curseur de la souris en mode defaut
	Cursor.Current = Curseur(Curseurs.Defaut)

End Sub

Private Sub ModifGridBorne()

	Dim gbAppli As UltraGridBand = grdBorne.Bands(0)
	Dim gbBorne As UltraGridBand = grdBorne.Bands(1)
	Dim dsBorne As New DataSet
	Dim sSQL As String
	Dim rowBorne As UltraGridRow
	Dim rowFils As UltraGridRow
	Dim rowsFound As DataRow()

	' Récupération de la liste des bornes
	sSQL = " SELECT Borne_Id, Borne_Lib, Appli_Id, Borne_Num "
	sSQL &= "   FROM TSF_Borne"
	' Exécute la requete SQL dans dsBorne
	If BDD.ExecuteSelect(sSQL, "Borne", dsBorne) Then

		For Each rowBorne In grdBorne.Rows
			For Each rowFils In rowBorne.ChildBands(0).Rows
				' Matches on module and terminal number, as in the rows built by SelectListeBorne.
				rowsFound = dsBorne.Tables(0).Select("Appli_Id = " & rowFils.Cells("Appli_Id").Value & " AND Borne_Num = " & rowFils.Cells("Borne_Num").Value)

				If rowsFound.Length > 0 Then
					rowFils.Cells("Borne_Lib").Value = rowsFound(0).Item("Borne_Lib")
					rowFils.Cells("Borne_Id").Value = rowsFound(0).Item("Borne_Id")
				Else
					' Si le libellé de la borne n'existe pas ajouter une ligne vide
					rowFils.Cells("Borne_Id").Value = -1
				End If
			Next
		Next

	End If

	' Ne pas afficher la colonne Appli_Id
	gbAppli.Columns("Appli_Id").Hidden = True
	' Ne pas afficher la colonne Appli_Id
	gbBorne.Columns("Appli_Id").Hidden = True
	' Ne pas afficher la colonne Borne_Id
	gbBorne.Columns("Borne_Id").Hidden = True

	' Modification des libellé de colonne    
	gbAppli.Columns("Appli_Lib").Header.Caption = rmLibelle.GetString(Name & ".appli_lib")
	gbBorne.Columns("Borne_Lib").Header.Caption = rmLibelle.GetString(Name & ".borne_lib")
	gbBorne.Columns("Borne_Num").Header.Caption = rmLibelle.GetString(Name & ".borne_num")
	' Alignement des libellés de bornes
	gbBorne.Columns("Borne_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
	' Switch de la colonne en saisie
	gbBorne.Columns("Borne_Lib").CellClickAction = CellClickAction.EditAndSelectText
	' Dimensionner la colonne du borne_num a une largeur fixee
	gbBorne.Columns("Borne_Num").Width = 40

	' Rendre impossible le changement des valeurs des colonnes
	gbAppli.Columns("Appli_Lib").CellActivation = Activation.NoEdit
	' Terminal numbers come from the generated series and are not edited, only labels are.
	gbBorne.Columns("Borne_Num").CellActivation = Activation.NoEdit
	' Terminal labels are limited to 20 characters.
	gbBorne.Columns("Borne_Lib").MaxLength = 20

	' Étendre la dernière colonne à la largeur du grid
	grdBorne.AutoFitStyle = AutoFitStyle.ExtendLastColumn
	' Supprimer les selecteurs de ligne
	grdBorne.RowSelectors = Infragistics.Win.DefaultableBoolean.False

	' Mise a jour des donnees
	grdBorne.UpdateData()
End Sub
#End Region 'Méthodes

End Class 'frmConfigGlobal
