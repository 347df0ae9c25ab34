' A dialog that shows and sets the tariff applied to one host for up to three activities:
' self-service restaurant, cafeteria and photocopy. On load, each activated activity gets its own
' HoteTarif helper, configured with the host id, label resources and control name. That helper
' fills the combo of available tariffs, the tariff list and the applied-tariff grid, and is then
' stored in Tarifs under its Appli key. Inactive activities have their panel hidden, and the form
' shrinks by that panel's height. Choosing a combo row reloads its grid and recolours the combo,
' and closing is refused while a visible combo that has rows is still empty. Etab_Id, Hote_Id,
' Hote_Mode and Regime_Id must be set before the form loads, because Load reads them.
Option Explicit On

Imports VELRELIA.Global

Public Class frmTarifApplique


	''' <summary>
	''' One helper per activity, configured in Load only when its activity is active. An inactive
	''' activity's helper stays unconfigured and is never added to Tarifs.
	''' </summary>
	Private clsSelf As New HoteTarif
	Private clsCafet As New HoteTarif
    Private clsPhotocop As New HoteTarif
    ''' <summary>
    ''' Self and Cafet share the restaurant label resources, while Photocop has its own; rmMessage
    ''' supplies the error tooltip text used by IsSaisieValide.
    ''' </summary>
    Private rmLibelleResto As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(Ressources.Ressources).Assembly)
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(Ressources.Ressources).Assembly)
    Private rmLibellePhotocop As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSPhotocop", GetType(Ressources.Ressources).Assembly)

    Private _Etab_Id As Integer
    Public Property Etab_Id() As Integer
        Get
            Return Me._Etab_Id
        End Get
        Set(ByVal value As Integer)
            Me._Etab_Id = value
        End Set
    End Property

    Private _Hote_Id As Integer
	Public Property Hote_Id() As Integer
		Get
			Return Me._Hote_Id
		End Get
		Set(ByVal value As Integer)
			Me._Hote_Id = value
		End Set
	End Property

    ''' <summary>
    ''' Defaults to FORFAIT; in CONSO mode the Self section is skipped in Load and
    ''' HasTarifModifiable ignores Self.
    ''' </summary>
    Private _Hote_Mode As Mode = Mode.FORFAIT
    Public Property Hote_Mode() As Mode
        Get
            Return Me._Hote_Mode
        End Get
        Set(ByVal value As Mode)
            Me._Hote_Mode = value
        End Set
    End Property

    ''' <summary>
    ''' Read only by the regional regime check that can override the Self tariff.
    ''' </summary>
    Private _Regime_Id As Integer = 0
    Public Property Regime_Id() As Integer
        Get
            Return Me._Regime_Id
        End Get
        Set(ByVal value As Integer)
            Me._Regime_Id = value
        End Set
    End Property

	''' <summary>
	''' Filled during Load with the configured helper of each active activity, keyed by its Appli
	''' value, so callers can read the helpers after the dialog closes.
	''' </summary>
	Private _Tarifs As New Hashtable()
	Public ReadOnly Property Tarifs() As Hashtable
		Get
			Return Me._Tarifs
		End Get
	End Property


	''' <summary>
	''' For each activity the order matters: the combo is filled first, then the list, then the grid
	''' from the combo's value. When the combo has no value, CInt(Nothing) gives 0, so the grid is
	''' loaded for tariff 0.
	''' </summary>
	Private Sub frmTarifApplique_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


		'_____________________TARIF SELF_________________________________

		If Variables.ListAppli.Item(CInt(Appli.TS_SELF)).IsActivate() AndAlso Me._Hote_Mode <> Mode.CONSO Then
			With clsSelf
				.Hote_Id = Me._Hote_Id
                .rmLibelle = rmLibelleResto
				.ctrlName = "TS_HoteSelf"
				.Appli_Id = Appli.TS_SELF

				'Remplission des combos tarifs disponibles 
				.SelectComboTarif(cboSelf, False)

				'Remplissage de la gridList des tarifListe
				.SelectListeHoteTarif(cboSelf, grdSelf)

				'Remplissage du grid des tarifsApplique
				.SelectGridTarif(grdSelf, CInt(cboSelf.Value))
                ' Regional override of the Self tariff; any exception in this block leaves the
                ' combo as it was filled.
                Try
                    Dim tarifSelfRegionIdf As Integer = -1
                    If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.VALRAZO) AndAlso _
                    Collectivite.IsEtabConcerne(Me._Etab_Id, CollectiviteSpecificite.VALRAZO) AndAlso _
                    CollectiviteValraZo.IsRegimeEleveLieALaRegion(Me._Regime_Id, False) Then
                        ' The configured regional tariff is the fallback; a bareme found for the
                        ' host's household replaces it only when its id is above 0, and a failed
                        ' lookup keeps the fallback.
                        tarifSelfRegionIdf = CollectiviteValraZo.GetConfigTarif()

                        Try
                            Dim infosFoyerHote As Bareme.InfosFoyer = Bareme.GetInfosFoyerTS(Me._Hote_Id)
                            If infosFoyerHote.iBaremeId > 0 Then
                                tarifSelfRegionIdf = CollectiviteValraZo.GetTarifDepuisBareme(infosFoyerHote.iBaremeId)
                            End If
                        Catch ex As Exception
                            ' Tarif IDF par défaut
                        End Try

                        ' With no current tariff, the regional one is set silently; with a
                        ' different one, the user is warned and it is replaced. Example: combo 3,
                        ' regional 5 gives the warning, combo 5 and a grid reloaded for 5. Equal
                        ' values change nothing.
                        If cboSelf.Value Is Nothing Then
                            cboSelf.Value = tarifSelfRegionIdf
                            .SelectGridTarif(grdSelf, CInt(cboSelf.Value))
                        ElseIf tarifSelfRegionIdf <> cboSelf.Value Then
                            System.Windows.Forms.MessageBox.Show("Le tarif Self appliqué à cet élève n'était pas celui préconisé par la Région." & ControlChars.CrLf & _
                                                                 "Il est conseillé d'appliquer celui préconisé de manière à corriger les éventuels passages Self erronés de manière rétroactive.", _
                                                                 System.Windows.Forms.Application.ProductName, _
                                                                 System.Windows.Forms.MessageBoxButtons.OK, _
                                                                 System.Windows.Forms.MessageBoxIcon.Exclamation)

                            cboSelf.Value = tarifSelfRegionIdf
                            .SelectGridTarif(grdSelf, CInt(cboSelf.Value))
                        End If
                    End If

                Catch ex As Exception
                    ' pas de modif tarif
                End Try

                ' Grid and group become visible only after they are filled; IsSaisieValide later
                ' uses the group's visibility to decide whether the Self choice is required.
                grdSelf.Visible = True
                grpSelf.Visible = True

                Me._Tarifs.Add(Appli.TS_SELF, clsSelf)

            End With

			' The handler is attached after the initial fill, so values set during Load do not
			' fire cboSelf_RowSelected.
			AddHandler cboSelf.RowSelected, AddressOf cboSelf_RowSelected

		Else
			pnlSelf.Visible = False
			' The form shrinks by the hidden panel's height so no empty gap remains; the same is
			' done for Cafet and Photocop.
			Me.Height = Me.Height - pnlSelf.Height
		End If

		'_____________________TARIF CAFET_________________________________

		If Variables.ListAppli.Item(CInt(Appli.TS_CAFET)).IsActivate Then
			' Same setup as Self, but with no mode condition and no regional override.
			With clsCafet
				.Hote_Id = Me._Hote_Id
                .rmLibelle = rmLibelleResto
				.ctrlName = "TS_HoteCafet"
				.Appli_Id = Appli.TS_CAFET

				'Remplission des combos tarifs disponibles 
				.SelectComboTarif(cboCafet, False)

				'Remplissage de la gridList des tarifListe
				.SelectListeHoteTarif(cboCafet, grdCafet)

				'Remplissage du grid des tarifsApplique
				.SelectGridTarif(grdCafet, CInt(cboCafet.Value))

				grdCafet.Visible = True
				grpCafet.Visible = True

				Me._Tarifs.Add(Appli.TS_CAFET, clsCafet)

			End With

			AddHandler cboCafet.RowSelected, AddressOf cboCafet_RowSelected
		Else
			pnlCafet.Visible = False
			Me.Height = Me.Height - pnlCafet.Height
		End If

        '_____________________TARIF PHOTOCOP_________________________________

        If Variables.ListAppli.Item(CInt(Appli.TS_PHOTOCOP)).IsActivate Then
            ' Same setup as Cafet, but with the photocopy label resources.
            With clsPhotocop
                .Hote_Id = Me._Hote_Id
                .rmLibelle = rmLibellePhotocop
                .ctrlName = "TS_HotePhotocop"
                .Appli_Id = Appli.TS_PHOTOCOP

                'Remplission des combos tarifs disponibles 
                .SelectComboTarif(cboPhotocop, False)

                'Remplissage de la gridList des tarifListe
                .SelectListeHoteTarif(cboPhotocop, grdPhotocop)

                'Remplissage du grid des tarifsApplique
                .SelectGridTarif(grdPhotocop, CInt(cboPhotocop.Value))

                grdPhotocop.Visible = True
                grpPhotocop.Visible = True

                Me._Tarifs.Add(Appli.TS_PHOTOCOP, clsPhotocop)

            End With

            AddHandler cboPhotocop.RowSelected, AddressOf cboPhotocop_RowSelected
        Else
            pnlPhotocop.Visible = False
            Me.Height = Me.Height - pnlPhotocop.Height
        End If

    End Sub

    ''' <summary>
    ''' Opens the Self dropdown at once when no tariff is chosen, prompting the user for the value
    ''' that closing will require.
    ''' </summary>
    Private Sub frmTarifApplique_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        If cboSelf.Value Is Nothing Then
            cboSelf.PerformAction(Infragistics.Win.UltraWinGrid.UltraComboAction.Dropdown)
        End If
    End Sub

	''' <summary>
	''' Reloads the Self grid for the chosen tariff. When half-board is active, any row whose amount
	''' after aid is negative is painted red, and DBNull amounts are skipped. The combo is then
	''' coloured and focus moves to OK.
	''' </summary>
	Private Sub cboSelf_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
		clsSelf.SelectGridTarif(grdSelf, CInt(cboSelf.Value))
		If Variables.ListAppli.Item(CInt(Appli.TS_DEMI_PENSION)).IsActivate Then
			Dim r As Infragistics.Win.UltraWinGrid.UltraGridRow
			For Each r In grdSelf.Rows
				If Not IsDBNull(r.Cells("Mnt_ApresAide").Value) Then
					If r.Cells("Mnt_ApresAide").Value < 0 Then
						r.Cells("Mnt_ApresAide").Appearance.BackColor = Color.Red
					End If
				End If
			Next
		End If
        ColorCombo(cboSelf)
        Me.cmdOk.Focus()
    End Sub

	Private Sub cboCafet_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
		clsCafet.SelectGridTarif(grdCafet, CInt(cboCafet.Value))
        ColorCombo(cboCafet)
        Me.cmdOk.Focus()
    End Sub

    Private Sub cboPhotocop_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
        clsPhotocop.SelectGridTarif(grdPhotocop, CInt(cboPhotocop.Value))
        ColorCombo(cboPhotocop)
        Me.cmdOk.Focus()
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which can cancel; in that case the dialog stays open with its
    ''' invalid entry shown.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' FormClosing runs on every close path, including the title-bar button, so the dialog cannot
    ''' close while a required tariff is missing.
    ''' </summary>
    Private Sub frmTarifApplique_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not IsSaisieValide() Then
            e.Cancel = True
        End If
	End Sub

	''' <summary>
	''' Tarif_Couleur of the active row is read as an ARGB integer and applied to both the enabled
	''' and the disabled background. With no active row or a DBNull colour, the combo keeps its
	''' current colour.
	''' </summary>
	Private Sub ColorCombo(ByVal combo As Infragistics.Win.UltraWinGrid.UltraCombo)
		Dim currentrow As Infragistics.Win.UltraWinGrid.UltraGridRow = combo.DisplayLayout.ActiveRow
		If Not currentrow Is Nothing AndAlso Not IsDBNull(currentrow.Cells("Tarif_Couleur").Value) Then
            combo.Appearance.BackColor = Color.FromArgb(CInt(currentrow.Cells("Tarif_Couleur").Value))
            combo.Appearance.BackColorDisabled = Color.FromArgb(CInt(currentrow.Cells("Tarif_Couleur").Value))
        End If
	End Sub

	''' <summary>
	''' Checks Self, Cafet, then Photocop; the first visible combo that has rows but no value gets
	''' an error tooltip and returns False. A combo with no rows is never required.
	''' </summary>
	Private Function IsSaisieValide() As Boolean

		If grpSelf.Visible AndAlso cboSelf.Value Is Nothing AndAlso cboSelf.Rows.Count > 0 Then
            ToolTip.SetUltraToolTip(cboSelf, New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(rmMessage.GetString(Me.clsSelf.ctrlName & ".erreur_tarifvide"), Infragistics.Win.ToolTipImage.Error, "Erreur de saisie", Infragistics.Win.DefaultableBoolean.True))
            ' The tooltip is anchored at the combo's centre in group coordinates, converted to
            ' screen; for example, Left 10 and Width 100 give x = 60.
            Me.ToolTip.ShowToolTip(Me.cboSelf, Me.grpSelf.PointToScreen(New Point(CInt(cboSelf.Left + cboSelf.Width / 2), CInt(cboSelf.Top + cboSelf.Height / 2))))
            Return False
		ElseIf grpCafet.Visible AndAlso cboCafet.Value Is Nothing AndAlso cboCafet.Rows.Count > 0 Then
            ToolTip.SetUltraToolTip(cboCafet, New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(rmMessage.GetString(Me.clsSelf.ctrlName & ".erreur_tarifvide"), Infragistics.Win.ToolTipImage.Error, "Erreur de saisie", Infragistics.Win.DefaultableBoolean.True))
            Me.ToolTip.ShowToolTip(Me.cboCafet, Me.grpCafet.PointToScreen(New Point(CInt(cboCafet.Left + cboCafet.Width / 2), CInt(cboCafet.Top + cboCafet.Height / 2))))
            Return False
        ElseIf grpPhotocop.Visible AndAlso cboPhotocop.Value Is Nothing AndAlso cboPhotocop.Rows.Count > 0 Then
            ToolTip.SetUltraToolTip(cboPhotocop, New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(rmMessage.GetString(Me.clsSelf.ctrlName & ".erreur_tarifvide"), Infragistics.Win.ToolTipImage.Error, "Erreur de saisie", Infragistics.Win.DefaultableBoolean.True))
            Me.ToolTip.ShowToolTip(Me.cboPhotocop, Me.grpPhotocop.PointToScreen(New Point(CInt(cboPhotocop.Left + cboPhotocop.Width / 2), CInt(cboPhotocop.Top + cboPhotocop.Height / 2))))
            Return False
        End If

        Return True

	End Function


    ''' <summary>
    ''' Repeats Load's activation conditions, so a caller can learn whether any section would be
    ''' shown; Hote_Mode must be set first, since the Self test depends on it.
    ''' </summary>
    Public Function HasTarifModifiable() As Boolean

        If Variables.ListAppli(CInt(Appli.TS_SELF)).IsActivate() AndAlso Me._Hote_Mode <> Mode.CONSO Then
            Return True
        End If

        If Variables.ListAppli(CInt(Appli.TS_CAFET)).IsActivate Then
            Return True
        End If

        If Variables.ListAppli(CInt(Appli.TS_PHOTOCOP)).IsActivate Then
            Return True
        End If

        Return False
    End Function

End Class
