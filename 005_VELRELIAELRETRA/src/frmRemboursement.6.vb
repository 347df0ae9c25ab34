' Generates and regenerates the reimbursement DiskTG file from this form. Each routine opens a
' frmDiskTGInfo dialog and copies its settings onto the shared _diskTG object. On success it
' prints the optional list and slip, then always the disk edition. ChargeFeuille creates _diskTG,
' so it must run before either routine.
Option Strict On
Option Explicit On 

Imports DataClass
Imports Passe
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports VELRELIA.Ressources
Imports VELRELIA.Graphisme
Imports VELRELIA.Forms
Imports VELRELIA.Controls
Imports VELRELIA.Edition
Imports VELRELIA.IO
Imports VELRELIA.Maintenance
Imports VELRELIA.Compta
Imports VELRELIA.TSCompta
Imports VELRELIA.Annexe
Imports VELRELIA.Etiquette

Partial Public Class frmRemboursement
	Inherits VELRELIA.Forms.FormTS

	''' <summary>
	''' Returns True only when three things hold: the dialog is accepted, at least one host row
	''' exists after InitHotesSelectionnes, and _diskTG.GenererDiskTG succeeds. Every other path
	''' falls through to False.
	''' </summary>
	Private Function GenererDiskTG() As Boolean
		Dim frm As New frmDiskTGInfo
		frm.DateCompensation = Today.AddDays(1)
		frm.Etab_Id = CInt(cboEtab.Value)
		frm.TypeDisk = DiskTG.TypeDiskTG.Remboursement

		If frm.ShowDialog() = DialogResult.OK Then
			' Runs before the DataHote test below, so that test sees the state left after this
			' call.
			InitHotesSelectionnes()

			If _diskTG.DataHote IsNot Nothing AndAlso _diskTG.DataHote.Rows.Count > 0 Then
				_diskTG.Etab_Id = CInt(cboEtab.Value)
				_diskTG.EtabDisk_Id = frm.EtabDisk_Id
				_diskTG.DateCompens = frm.DateCompensation
				_diskTG.FormatDisk = frm.FormatDisk
				_diskTG.MessageReleveBancaire = frm.MessageReleveBancaire
				_diskTG.Reference2 = frm.Reference2
				_diskTG.CompresserZip = frm.CompresserZip

				If _diskTG.GenererDiskTG Then
					If frm.EditionAlphabetique Then _
						_diskTG.EditionListe(False)

					If frm.EditionBordereau Then _
						_diskTG.EditionBordereau()


					'-- ÉDITION DU DISK
					_diskTG.EditionDiskTG()
					Return True
				End If

			End If

		End If

		Return False
	End Function

	Private Function RegenererDiskTG() As Boolean
		Dim frm As New frmDiskTGInfo
		' Date.Now keeps the current time of day, unlike Today in GenererDiskTG, so this default
		' compensation date carries a time.
		frm.DateCompensation = Date.Now.AddDays(1)
		frm.Etab_Id = CInt(cboEtabDiskTG.Value)
		frm.TypeDisk = DiskTG.TypeDiskTG.Remboursement

		If frm.ShowDialog() = DialogResult.OK Then
			System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attendre)

			' Unlike first generation, there is no host-row check here, the establishment comes
			' from cboEtabDiskTG, and DateSeance is also copied.
			_diskTG.Etab_Id = CInt(cboEtabDiskTG.Value)
			_diskTG.EtabDisk_Id = frm.EtabDisk_Id
			_diskTG.DateCompens = frm.DateCompensation
			_diskTG.DateSeance = frm.DateSeance
			_diskTG.FormatDisk = frm.FormatDisk
			_diskTG.MessageReleveBancaire = frm.MessageReleveBancaire
			_diskTG.Reference2 = frm.Reference2
			_diskTG.CompresserZip = frm.CompresserZip

			If _diskTG.RegenererDiskTG() Then
				If frm.EditionAlphabetique Then _
					_diskTG.EditionListe(False)

				If frm.EditionBordereau Then _
					_diskTG.EditionBordereau()

				'-- ÉDITION DU DISK
				_diskTG.EditionDiskTG()
				Return True
			End If
		End If

		Return False
	End Function

#Region "Évènements"
	Public Overrides Sub ChargeFeuille()
		' The form stays hidden while the tab loads and resets, and reappears only after _diskTG
		' exists.
		Visible = False
		tabRemboursement.Tabs("Remboursement").Tag = True
		tabRemboursement.Tabs("Remboursement").Selected = True
		ChargeTabRemboursement()

		ResetTab()

		_diskTG = New DiskTG(DiskTG.TypeDiskTG.Remboursement)

		Visible = True
		Focus()
	End Sub
	

#End Region

End Class
