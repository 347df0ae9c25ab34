' Drives the receipts screen for a selected host: picking a host in IdentiteHote fills the receipt
' grid and enables the receipt buttons, and selecting a grid row shows that receipt's detail in
' ctrlEncaissement. The BoutonsEncaissSimple add, modify, validate, cancel and delete events
' switch the editor in and out of edit mode through ModeControlEncaiss, then reload the grid with
' SelectListeEncaiss. Setting Cancel on the button bar refuses an action. cmdOk reuses the
' validate path. Separate buttons open a balance transfer dialog and mark a receipt as unpaid or
' cancel an existing unpaid entry.
#Region "Imports"
Imports Microsoft.Win32
Imports System.Resources
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinChart



Imports VELRELIA.Forms
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Database
Imports VELRELIA.IO
Imports VELRELIA.Edition
Imports VELRELIA.Crystal
Imports VELRELIA.ConsoAttente
Imports VELRELIA.Validation
Imports VELRELIA.Ressources
Imports VELRELIA.ClientWinSock
Imports VELRELIA.ControlsLook
Imports VELRELIA.Passe
Imports VELRELIA.Environnement
Imports VELRELIA.DriverPIC
Imports VELRELIA.Parametre
Imports VELRELIA.ControlsActif
Imports VELRELIA.Classes
Imports VELRELIA.Graphisme
Imports VELRELIA.EspaceNum
Imports VELRELIA.DataClass
Imports LecThunder = VELRELIA.LecteurCheque.LecteurDeCheque

#End Region

Partial Public Class frmEncaiss
	Inherits VELRELIA.Forms.FormTS

	Private WithEvents chartStat As Infragistics.Win.UltraWinChart.UltraChart

	'- Recherche sur autre compte -

#Region "Propriétés"

	''' <summary>
	''' The setter passes the value to the IdentiteHote control without touching _Hote_Id. The
	''' getter returns _Hote_Id, which only changes when the HoteSelected event runs.
	''' </summary>
	Public Property Hote_Id() As Integer
		Get
			Return _Hote_Id
		End Get
		Set(ByVal Value As Integer)
			IdentiteHote.Hote_Id = Value
		End Set
	End Property

	Public Property Etab_Id() As Integer
		Get
			Return _Etab_Id
		End Get
		Set(ByVal Value As Integer)
			_Etab_Id = Value
		End Set
	End Property

	Public Property CptAffect_Application() As CompteAffecte
		Get
			Return _CptAffect_Application
		End Get
		Set(ByVal Value As CompteAffecte)
			_CptAffect_Application = Value
		End Set
	End Property

	Public Property TypeEncaissement() As Journal.TypeEncaiss
		Get
			Return _TypeEncaissement
		End Get
		Set(ByVal Value As Journal.TypeEncaiss)
			_TypeEncaissement = Value
		End Set
	End Property

#End Region

	''' <summary>
	''' The receipt buttons stay disabled until a host is chosen. For direct-transfer receipts, the
	''' transfer button is hidden and chkCJ is unchecked.
	''' </summary>
	Private Sub frmEncaiss_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		BoutonsEncaissSimple.Enabled = False
		If _TypeEncaissement = Journal.TypeEncaiss.EstVirDirect Then
			cmdTransferer.Visible = False
			chkCJ.Checked = False
		End If

		' The handler is attached here rather than with Handles, so tab changes made while the
		' form is being built do not trigger a load.
		AddHandler tabEncaiss.SelectedTabChanged, AddressOf tabEncaiss_SelectedTabChanged

	End Sub

	Private Sub tabEncaiss_SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs)
		' A tab whose Tag is Nothing or False is loaded. A tab tagged True is left as it is.
		If tabEncaiss.SelectedTab.Tag Is Nothing OrElse tabEncaiss.SelectedTab.Tag = False Then
			ChargeTabEncaiss()
		End If
	End Sub

	Private Sub IdentiteHote_HoteSelected() Handles IdentiteHote.HoteSelected
		ctrlEncaissement.Clear()
		' An Id of -1 means no host is selected. The grid is emptied and every action button is
		' disabled, so nothing acts on a stale receipt.
		If IdentiteHote.Hote_Id = -1 Then
			CType(grdEncaissSimple.DataSource, DataTable).Clear()
			cmdGestionImpaye.Enabled = False
			cmdImprimer.Enabled = False
			cmdTransferer.Enabled = False
			BoutonsEncaissSimple.Enabled = False
		Else
			_Hote_Id = IdentiteHote.Hote_Id
			ctrlEncaissement.HoteId = _Hote_Id
			' The display name is built as last name, a space, then first name.
			ctrlEncaissement.HoteNomPrenom = IdentiteHote.Hote_EleNom + " " + IdentiteHote.Hote_ElePre
			ctrlEncaissement.HoteElecom = IdentiteHote.Hote_EleCom
			ctrlEncaissement.Etab_Id = IdentiteHote.Etab_Id
			BoutonsEncaissSimple.Enabled = True
			cmdTransferer.Enabled = True

			SelectListeEncaiss()

		End If
	End Sub

	Private Sub grdEncaissSimple_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdEncaissSimple.AfterSelectChange
		' The first selected row supplies the journal Id and piece for the detail view. The unpaid
		' button is refreshed even when no row is selected.
		If grdEncaissSimple.Selected.Rows.Count <> 0 And IsNumeric(IdentiteHote.Hote_Id) Then
			ctrlEncaissement.DetailEncaissement(grdEncaissSimple.Selected.Rows(0).Cells("Journal_Id").Value, grdEncaissSimple.Selected.Rows(0).Cells("Journal_Piece").Value, IdentiteHote.Hote_Id)
		End If
		PreparerBoutonGestionImpaye()
	End Sub

	' * 23/01/2007 - 11.06f
	' * On autorise la saisie d'un nouvel encaissement sous réserve qu'un hote soit sélectionné
	Private Sub BoutonsEncaissSimple_AjouterClick() Handles BoutonsEncaissSimple.AjouterClick
		' Adding needs a real host. When the Id is zero or less, Cancel keeps the button bar out
		' of edit mode.
		If IdentiteHote.Hote_Id > 0 Then
			' * 07/02/2006 - 11.06a
			' * Changement de curseur
			Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.curseurAttente)

			ModeControlEncaiss(True)
			'Requis pour la validation de vireur
			ctrlEncaissement.HoteId = IdentiteHote.Hote_Id
			ctrlEncaissement.HoteNomPrenom = IdentiteHote.Hote_EleNom + " " + IdentiteHote.Hote_ElePre

			ctrlEncaissement.Etab_Id = IdentiteHote.Etab_Id
			' * 23/05/2011 - 3.2
			Dim cNum As String = String.Empty
			' These defaults, an empty number, -99 and an empty label, reach AjouterEncaissement
			' when the Tag is unset or cannot be read as a three-item array.
			Dim nId As Integer = -99
			Dim cLib As String = String.Empty
			Try
				If BoutonsEncaissSimple.Tag IsNot Nothing Then
					' The Tag is expected to hold number, Id and label in that order. Any cast
					' failure is swallowed and the defaults stay in place.
					Dim aData(2) As Object : aData = BoutonsEncaissSimple.Tag
					cNum = aData(0) : nId = aData(1) : cLib = aData(2)
				End If
			Catch
			End Try
			' The Tag is cleared so these preset values apply to one add only.
			BoutonsEncaissSimple.Tag = Nothing
			ctrlEncaissement.ModeEdit = ControlsLook.ModeEdit.IsAdd
			ctrlEncaissement.AjouterEncaissement(cNum, nId, cLib)

			' * 18/07/2011 - 03.2a
			cmdOk.Visible = True

			' * 07/02/2006 - 11.06a
			Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.curseurFlecheQSablier)
		Else
			BoutonsEncaissSimple.Cancel = True
		End If
	End Sub

	Private Sub BoutonsEncaissSimple_AnnulerClick() Handles BoutonsEncaissSimple.AnnulerClick
		ModeControlEncaiss(False)
		SelectListeEncaiss()
		ctrlEncaissement.AnnulerEncaissement()
		ResetTab()
		If grdEncaissSimple.Rows.Count > 0 Then
			grdEncaissSimple.Rows(grdEncaissSimple.Rows.Count - 1).Activated = True
		End If
		cmdOk.Visible = False
		IdentiteHote.Focus()
	End Sub

	Private Sub BoutonsEncaissSimple_ModifierClick() Handles BoutonsEncaissSimple.ModifierClick
		' * 07/02/2006 - 11.06a
		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.curseurAttente)
		If grdEncaissSimple.Selected.Rows.Count > 0 Then
			' A modify has to pass two checks: the row must be modifiable, and the journal must
			' still accept changes for the editor's action date in this establishment. If the
			' second check fails, a message explains the refusal.
			If IsModifiableEncaiss(grdEncaissSimple.Selected.Rows(0)) Then
				If Journal.IsModifiable(ctrlEncaissement.DateAction, IdentiteHote.Etab_Id) Then
					ModeControlEncaiss(True)
					ctrlEncaissement.JournalId = grdEncaissSimple.Selected.Rows(0).Cells("Journal_Id").Value
					ctrlEncaissement.JournalPiece = grdEncaissSimple.Selected.Rows(0).Cells("Journal_Piece").Value
					'Requis pour la validation de vireur
					ctrlEncaissement.HoteId = IdentiteHote.Hote_Id
					ctrlEncaissement.HoteNomPrenom = IdentiteHote.Hote_EleNom + " " + IdentiteHote.Hote_ElePre

					ctrlEncaissement.Etab_Id = IdentiteHote.Etab_Id
					ctrlEncaissement.ModifierEncaissement()

					' * 18/07/2011 - 03.2a
					cmdOk.Visible = True

				Else
					MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxEcritureValide"), Application.ProductName, MessageBoxButtons.OK)
					BoutonsEncaissSimple.Cancel = True
				End If
			Else
				BoutonsEncaissSimple.Cancel = True
			End If
		Else
			MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectEncaiss"), Application.ProductName, MessageBoxButtons.OK)
			BoutonsEncaissSimple.Cancel = True
		End If
		' * 07/02/2006 - 11.06a
		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.curseurFlecheQSablier)
	End Sub

	Private Sub BoutonsEncaissSimple_ValiderClick() Handles BoutonsEncaissSimple.ValiderClick
		ctrlEncaissement.Etab_Id = IdentiteHote.Etab_Id
		If ctrlEncaissement.IsSaisieValide Then
			' The editor takes its add or modify mode from the button bar, so ValideEncaissement
			' knows whether to insert or update.
			ctrlEncaissement.ModeEdit = BoutonsEncaissSimple.ModeEdit
			ctrlEncaissement.ValideEncaissement()
			ModeControlEncaiss(False)
			SelectListeEncaiss()
			ResetTab()
			' After reload, the last grid row is activated. With an empty grid this step is
			' skipped.
			If grdEncaissSimple.Rows.Count > 0 Then
				grdEncaissSimple.Rows(grdEncaissSimple.Rows.Count - 1).Activated = True
			End If
			IdentiteHote.Focus()
			cmdOk.Visible = False
		Else
			BoutonsEncaissSimple.Cancel = True
		End If
	End Sub

	Private Sub BoutonsEncaissSimple_SupprimerClick() Handles BoutonsEncaissSimple.SupprimerClick
		If grdEncaissSimple.Selected.Rows.Count > 0 Then
			If IsModifiableEncaiss(grdEncaissSimple.Selected.Rows(0)) Then
				Dim Message As String = String.Empty
				' Receipts shared by several payers get an extra warning paragraph in the
				' confirmation text.
				If grdEncaissSimple.Selected.Rows(0).Cells("MultiEncaisseurs").Value = True Then
					Message = vbCrLf & vbCrLf & rmMessage.GetObject(Me.Name & ".MsgBoxMultiEncaisseurs")
				End If
				If MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSupprEncaiss") & Message, Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
					' The piece number is passed as the cell's display text.
					DeleteEncaiss(grdEncaissSimple.Selected.Rows(0).Cells("Journal_Piece").Text, False)
					ResetTab()
				End If
			End If
		Else
			MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectEncaiss"), Application.ProductName, MessageBoxButtons.OK)
		End If
	End Sub

	Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
		' Goes through the button bar so validation follows exactly the same checks as its own
		' validate button.
		BoutonsEncaissSimple.PerformValiderClick()
	End Sub

	Private Sub cmdTransferer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTransferer.Click
		Dim MaFrm As New frmTransfertSolde
		MaFrm.Hote_Id = IdentiteHote.Hote_Id
		' Host and account are set before Init, and the dialog is shown modally.
		MaFrm.Compte_Id = GetLastCompte()
		MaFrm.Init()

		MaFrm.ShowDialog()
	End Sub

	Private Sub cmdGestionImpaye_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGestionImpaye.Click
		If grdEncaissSimple.Selected.Rows.Count <> 0 And IsNumeric(IdentiteHote.Hote_Id) Then
			Dim MaLigne As UltraGridRow = grdEncaissSimple.Selected.Rows(0)
			Dim bPurge As Boolean = False
			Dim strMessage As String

			' An empty Impaye_Id means the receipt is not yet unpaid, so the action marks it
			' unpaid. Otherwise the action cancels the existing unpaid entry. The bPurge flag
			' records which of the two applies.
			If IsDBNull(MaLigne.Cells("Impaye_Id").Value) Then
				strMessage = "En marquant cet encaissement comme impayé," & vbCrLf & "l'argent sera enlevé "
				If MaLigne.Cells("MultiEncaisseurs").Value = True Then
					strMessage &= "des comptes des bénéficiaires." & vbCrLf & vbCrLf
				Else
					strMessage &= "du compte du bénéficiaire." & vbCrLf & vbCrLf
				End If
				strMessage &= "Etes-vous sûr de vouloir continuer ?"
				bPurge = False
			Else
				strMessage = "En annulant l'impayé lié à cet encaissement," & vbCrLf _
					& "celui-ci n'apparaîtra plus dans la liste des impayés." & vbCrLf & vbCrLf _
					& "Etes-vous sûr de vouloir continuer ?"
				bPurge = True
			End If

			' Only Yes proceeds. No and Cancel both leave the receipt unchanged.
			If MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = DialogResult.Yes Then
				Try
					If bPurge Then
						Impaye.AnnulerImpaye(MaLigne.Cells("Impaye_Id").Value)
					Else
						Impaye.AjouterImpaye(MaLigne.Cells("Journal_Piece").Value, _TypeEncaissement)

						' After a receipt is marked unpaid, the user may be offered to move the
						' host's SEPA mandate back to FRST, depending on that piece.
						If IsRepassageMandatFRSTRequis(CInt(MaLigne.Cells("Journal_Piece").Value)) Then
							If MessageBox.Show("Il est fortement conseillé de repasser le mandat associé à ce prélèvement en FRST." & vbCrLf &
							  "Voulez-vous que ceci soit fait maintenant ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
							  MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
								Sepa.RepasserEnFRST(_Hote_Id)
							End If
						End If
					End If
					' The active row is saved before the grid reloads and restored afterwards, so
					' the user stays on the same receipt.
					grdEncaissSimple.ActiveRowSave()
					SelectListeEncaiss()
					grdEncaissSimple.ActiveRowRestaure()
				Catch ex As Exception
					MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				End Try
			End If
		End If
	End Sub

End Class
