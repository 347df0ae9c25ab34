Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.DataClass

Partial Public Class frmFQE
    Inherits Forms.FormTS

#Region "Propriétés"

    ''' <summary>D.R.C</summary>
    ''' <remarks>En ELRETRA, il est possible d'opérer par fiche crédit /débit </remarks>
    Property ELRETRA() As Boolean

    ''' <summary>Fenêtre d'édition du RTF</summary>
    Private WithEvents fEditeurRTF As Forms.frmEditeurRTF

#End Region

#Region "Evènements de la fenêtre"

    Private Sub frmFQE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The handler is attached here rather than with Handles. Tab changes raised before Load
        ' therefore do not load any tab.
        AddHandler tabFQE.SelectedTabChanged, AddressOf tabFQE_SelectedTabChanged
    End Sub

    Private Sub tabFQE_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' A tab's content is loaded only while its Tag is unset or False. Any other Tag value
        ' keeps the content already shown.
        If tabFQE.SelectedTab.Tag Is Nothing Or tabFQE.SelectedTab.Tag = False Then
            ChargeTabFQE()
        End If
    End Sub

#End Region

#Region "Evènements de la fenêtre d'édition FQE"

    ''' <summary>Lorsque la période change on réinitialise la grille</summary>
    Private Sub tsPeriodeEdition_ValueChanged()

        InitGridEncaiss()

    End Sub

    ''' <summary>Lorsque le mode de paiement change on réinitialise la grille</summary>
    Private Sub grdModePaiement_SelectChange() Handles grdModePaiement.SelectChange

        InitGridEncaiss()

    End Sub

    ''' <summary>Evènement lorsqu'on sélectionne un compte de trésorerie
    ''' 'on réinitialise la grille du journal lié à ce compte</summary>
    Private Sub cboCompte4_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboCompte.RowSelected

        InitGridEncaiss()

    End Sub

    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        ' Nothing happens while no establishment row is selected. The payment modes are loaded for
        ' the new establishment before the account list and the grid are reset.
        If Not Me.cboEtab.SelectedRow Is Nothing Then
            grdModePaiement.Etab = cboEtab.Value
            grdModePaiement.Charger(ControlsLook.TS_SelectGrid.TypeGrille.TypeSelect)

            SelectListeCompte()

            InitGridEncaiss()

            ' In ELRETRA mode the account list is loaded a second time, after the grid has been reset.
            If Me.ELRETRA Then
                SelectListeCompte()
            End If

        End If
    End Sub

    Private Sub chkToutesPiecesMemeDejaValidees_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkToutesPiecesMemeDejaValidees.CheckedChanged

        ' On réinitialise la grille
        InitGridEncaiss()

    End Sub

    ''' <summary>
    ''' The selection is written to the filter file for the current mode (ELRETRA or TS_Compta) before
    ''' the grid is reloaded. The next load in the same mode then finds it.
    ''' </summary>
    Private Sub cmdAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        ' les paramètres de l'utilisateur ont été modifiés : on les sauvegarde

        ' Classe qui gère la sauvegarde des paramètres
        Dim myXmlFqe As New Edition.XMLEdit(CStr(Variables.FilterDir & "\" & IIf(Me.ELRETRA, Edition.XmlFile.ELRETRA, Edition.XmlFile.TS_Compta)))

        ' sauvegarde des paramètres
        myXmlFqe.WriteSelect(Me.grpSelectionEdition, False)

        ' Ramener la grille à jour
        SelectEncaiss()

        Me.cmdAppliquer.Visible = False

    End Sub

    Private Sub grdEncaiss_Cleared() Handles grdEncaiss.Cleared

        ' Clearing the grid shows Apply again. Apply is hidden only after the selection is saved
        ' and the grid refilled.
        Me.cmdAppliquer.Visible = True

    End Sub

#End Region

#Region "Evènements de la fenêtre d'édition du Historique"


    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' Impression d'une fiche Quotidienne d'Encaissement dans le journal
        ' le paramètre ELRETRA permet de définir comme titre par défaut le même titre prévu en TS_Compta ou en ELRETRA

        If Me.txtTitre.Text = "" Then
            ' An empty title is replaced in the text box itself, so the user sees the default. In
            ' ELRETRA mode the default ends with "  ELRETRA".
            Me.txtTitre.Text = "Fiche Quotidienne d'Encaissements" & IIf(Me.ELRETRA, "  ELRETRA", "")
        End If

        Dim Titre As String = Me.txtTitre.Text

        ' The draft marker is added only to the printed title, and only if the title does not
        ' already contain it in any case. For example, "Fiche brouillard" is printed unchanged.
        If Titre.ToUpper.IndexOf("BROUILLARD") < 0 Then
            Titre &= vbCrLf & "Brouillard"
        End If

        ImprimeFQE(Titre, False)

    End Sub

    Private Sub cmdEditionDefinitive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditionDefinitive.Click
        '=============================================================================================

        ' Edition définitive : tamponne les données et les verrouille

        '=============================================================================================

        ' Impression d'une fiche Quotidienne d'Encaissement dans le journal
        ' le paramètre ELRETRA permet de définir comme titre par défaut le même titre prévu en TS_Compta ou en ELRETRA

        If Me.txtTitre.Text = "" Then
            Me.txtTitre.Text = "Fiche Quotidienne d'Encaissements" & IIf(Me.ELRETRA, "  ELRETRA", "")
        End If
        ' The final edition prints first, without the draft marker. If printing fails or is
        ' cancelled, nothing is stamped or locked.
        If Not ImprimeFQE(Me.txtTitre.Text, False) Then
            ' Si l'impression n'a pas eu lieu (erreur ou annulation) alors on n'effectue pas l'édition définitive
            Exit Sub
        End If

        If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxValidFQE1") & vbCrLf & vbCrLf & _
                            rmMessage.GetString(Me.Name & ".MsgBoxValidFQE2"), Application.ProductName, _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then

            'BZ 1679 : message de confirmation si le N° de la FQE n'est pas normal
            If Not IsNumFqeNormal() AndAlso MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxValidNumFQE1") & vbCrLf & vbCrLf & _
                                                            rmMessage.GetString(Me.Name & ".MsgBoxValidNumFQE2"), Application.ProductName, _
                                                            MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.No Then '22.08.2011 bug 1679 correction du type de message d'erreur

                ' Answering No to the unusual-number warning aborts the final edition. The user
                ' has already confirmed the general validation by then.
                Exit Sub
            End If

            ' Edition définitive : tamponne les données et les verrouille
            ValidFQE()

            ' Remise à zéro de l'affichage des onglets
            ResetTab()

        End If

    End Sub

    Private Sub cmdEditerRTFVisa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRTFVisa.Click
        ' Edite le VISA FQE de l'établissement sélectionné

        ' On appelle la fenêtre d'édition de texte
        Me.fEditeurRTF.ShowDialog()

    End Sub

    ''' <summary>
    ''' This is raised by the RTF editor when the user saves. It applies to the establishment
    ''' selected at that moment.
    ''' </summary>
    Private Sub fEditeurRTF_SaveRTF(ByVal textRTF As String) Handles fEditeurRTF.SaveRTF
        ' Sauvegarde du texte RTF saisi en mode utilisateur
        Dim strSQL As String

        strSQL = "UPDATE TSC_EtabCompta "
        ' The RTF text is put into the SQL string through ToTxtBDD rather than passed as a
        ' parameter.
        strSQL &= " SET EtabCompta_Visa_Fqe = " & Conversion.Convert.ToTxtBDD(textRTF)

        ' An establishment value of 0 means every establishment the user is authorised for. The
        ' new visa then overwrites the visa of each one.
        If cboEtab.Value <> 0 Then
            strSQL &= " WHERE Etab_Id = " & cboEtab.Value
        Else
            ' Both No and Cancel leave every establishment's visa untouched.
            If MessageBox.Show("Vous êtes sur le point d'appliquer ce nouveau Visa à tous les établissements." & _
                               "Voulez-vous continuer ?", Application.ProductName, MessageBoxButtons.YesNoCancel, _
                               MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            strSQL &= " WHERE Etab_Id IN (" & Autorisation.GetListEtab() & ") "

        End If

        ' A failed update is only reported. The visa shown in the editor is not rolled back.
        If Not Variables.BDD.ExecuteUpdate(strSQL) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

#End Region

#Region "Evènements de la fenêtre Historique"


    Private Sub grdFQE_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdFQE.AfterSelectChange
        ' Lorsqu'on sélectionne une fiche quotidienne, on affiche ses encaissements associés

        If grdFQE.Selected.Rows.Count > 0 Then

            ' Without a selected sheet, the receipts grid keeps whatever it last showed.
            SelectEncaissHisto()

        End If

    End Sub

    Private Sub BoutonsHistorique_SupprimerClick() Handles BoutonsHistorique.SupprimerClick

        If grdFQE.Selected.Rows.Count > 0 Then
            ' A sheet with no Etab_Id covers all establishments. Only a user with access to all
            ' establishments may delete it.
            If IsDBNull(grdFQE.Selected.Rows(0).Cells("Etab_Id").Value) AndAlso Not Autorisation.HasAccessAllEtab() Then
                MessageBox.Show("Cette fiche quotidienne concerne tous les établissements," & vbCrLf & _
                        "seul un utilisateur étant autorisé à tous les afficher peut la supprimer." & vbCrLf & vbCrLf & _
                        "Vos droits d'utilisateur ne vous permettent pas d'avoir accès à cette fonction.", _
                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprFQE"), Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                ' The deletability check runs after the user confirms. A refusal is reported
                ' without deleting anything.
                If IsSupprimableFQE(grdFQE.Selected.Rows(0)) Then
                    DeleteFQE()
                Else
                    MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSuppressionImpossible"), _
                        Application.ProductName, MessageBoxButtons.OK)
                End If
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectFQE"), Application.ProductName, _
                    MessageBoxButtons.OK)
        End If

    End Sub

    Private Sub cmdDuplicata_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDuplicata.Click

        If grdFQE.Selected.Rows.Count > 0 Then
            ' An empty title with True reprints the selected sheet as a duplicate.
            ImprimeFQE("", True)
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectFQE"), Application.ProductName, _
                    MessageBoxButtons.OK)
        End If

    End Sub

#End Region

End Class
