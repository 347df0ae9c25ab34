' Handles the filter, search and print events of a receipts slip form. Changing the period,
' element selection, checkbox, payment-mode grid or account resets the receipt grid through
' InitGridEncaiss, and when that grid raises Cleared the apply button reappears. Applying saves
' the selection group to an XML filter file, then runs SelectEncaiss. Printing adds a draft marker
' to the title, while the definitive edition prints, asks for confirmation, checks the slip
' number, validates and resets the tab. The ELRETRA flag changes the filter file, the default
' title and the account list loading.
Partial Public Class frmBE
    Inherits VELRELIA.Forms.FormTS
#Region " Windows Form Designer generated code "

#End Region
    'Dashboard de remise de chèques
    Public Property ELRETRA() As Boolean
        Get
            Return _ELRETRA
        End Get
        Set(ByVal Value As Boolean)
            _ELRETRA = Value
        End Set
    End Property

    Private WithEvents fEditeurRTF As VELRELIA.Forms.frmEditeurRTF

#Region "Gestion du formulaire"
#Region "Evénements Formulaire"
    Private Sub frmBE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tab change handler is attached at load, so tab changes before the form loads do not
        ' reach it.
        AddHandler tabBE.SelectedTabChanged, AddressOf tabBE_SelectedTabChanged
    End Sub

    Private Sub tabBE_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' Tag acts as a loaded marker: a tab whose Tag is Nothing or False is loaded by
        ' ChargeTabBE.
        If (tabBE.SelectedTab.Tag Is Nothing) Or (tabBE.SelectedTab.Tag = False) Then
            ChargeTabBE()
        End If
    End Sub


    Private Sub tsPeriodeEdition_ValueChanged()
        InitGridEncaiss()
    End Sub

    Private Sub selEleCom_ValueChange() Handles selEleCom.ValueChange
        InitGridEncaiss()
        ' Grouping is enabled when several elements are chosen (comma in the value) or chkCJ is
        ' checked. With an empty selection it is enabled only while chkCJ is unchecked. For
        ' example, "A,B" enables it, and "A" with chkCJ unchecked disables it.
        If selEleCom.Valeur <> "" Then chkRegrouperElecom.Enabled = selEleCom.Valeur.Contains(",") OrElse chkCJ.Checked Else chkRegrouperElecom.Enabled = Not chkCJ.Checked
    End Sub

    Private Sub chkCJ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCJ.CheckedChanged
        InitGridEncaiss()
        ' Same rule as on the element selection, so the grouping box stays in step whichever
        ' control changed last.
        If selEleCom.Valeur <> "" Then chkRegrouperElecom.Enabled = selEleCom.Valeur.Contains(",") OrElse chkCJ.Checked Else chkRegrouperElecom.Enabled = Not chkCJ.Checked
    End Sub

    Private Sub grdModePaiement_SelectChange() Handles grdModePaiement.SelectChange
        InitGridEncaiss()
    End Sub

    Private Sub cboCompte4_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboCompte.RowSelected
        InitGridEncaiss()
    End Sub

    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        If Not (cboEtab.SelectedRow Is Nothing) Then
            ' The establishment is set before Charger, so the payment modes and account list
            ' follow the chosen establishment.
            grdModePaiement.Etab = cboEtab.Value
            grdModePaiement.Charger(VELRELIA.ControlsLook.TS_SelectGrid.TypeGrille.ModePaiement)
            SelectListeCompte()
            InitGridEncaiss()
            ' In ELRETRA mode the account list is loaded a second time, after the receipt grid has
            ' been reset.
            If _ELRETRA Then
                SelectListeCompte()
            End If
        End If
    End Sub

    Private Sub cmdAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        ' The selection is saved to a filter file before the search runs. The file name depends on
        ' whether the screen is in ELRETRA mode.
        With New VELRELIA.Edition.XMLEdit(VELRELIA.Global.Variables.FilterDir & "\" & IIf(_ELRETRA, VELRELIA.Edition.ELRETRA.BE, VELRELIA.Edition.TS_Compta.BE))
            .WriteSelect(grpSelectionEdition, False)
        End With
        SelectEncaiss()
        ' Hidden after a search until the receipt grid is cleared again by a filter change.
        cmdAppliquer.Visible = False
    End Sub

    Private Sub grdEncaiss_Cleared() Handles grdEncaiss.Cleared
        cmdAppliquer.Visible = True
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        If txtTitre.Text = "" Then
            ' An empty title gets a default, with "ELRETRA" added in ELRETRA mode. It is written back to
            ' the text box, so later prints reuse it.
            txtTitre.Text = ("Bordereau  d'Encaissements" & "").ToUpper() & IIf(_ELRETRA, "  ELRETRA", "")
        End If
        Dim cpt As String = txtTitre.Text
        ' Adds "BROUILLARD" on a new line unless the title already contains it in any case.
        ' "BORDEREAU X" becomes "BORDEREAU X" + newline + "BROUILLARD". The text box itself keeps
        ' the title unchanged.
        If cpt.ToUpper.IndexOf("BROUILLARD") < 0 Then cpt &= vbNewLine & "Brouillard".ToUpper()
        ImprimeBE(cpt)
    End Sub

    Private Sub cmdEditionDefinitive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionDefinitive.Click
        If txtTitre.Text = "" Then
            txtTitre.Text = ("Bordereau  d'Encaissements" & "").ToUpper() & IIf(_ELRETRA, "  ELRETRA", "")
        End If
        ' The definitive print uses the title without the draft marker. If ImprimeBE returns
        ' False, nothing is validated.
        If Not ImprimeBE(txtTitre.Text) Then Exit Sub
        If MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxValidBE1") & vbNewLine & vbNewLine & _
            rmMessage.GetString(Name & ".MsgBoxValidBE2"), _
            Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes _
            Then
            ' An unusual slip number needs a second confirmation, and answering No stops before
            ' ValideBE.
            If Not IsNumBeNormal() Then
                If MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxValidNumBE1") & vbNewLine & vbNewLine & _
                    rmMessage.GetString(Name & ".MsgBoxValidNumBE2"), _
                    Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Stop) = Windows.Forms.DialogResult.No _
                    Then Exit Sub
            End If

            ValideBE()

            ' Runs only after ValideBE, so the screen is reset for the next slip.
            ResetTab()
        End If
    End Sub

#End Region

#End Region

    Private Sub cmdEditerRTFVisa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditerRTFVisa.Click
        ' Shown modally, so this handler waits until the editor is closed.
        fEditeurRTF.ShowDialog()
    End Sub
End Class
