' Dialog that collects one quota's settings and hands them back through read-only properties. The
' caller sets Etab_Id, shows the form and reads the other properties after a DialogResult of OK,
' because cmdOk_Click fills them only once IsSaisieValideQuota passes. Choosing an application
' refills the usage list and shows either the reader combo or a one-row grid of check boxes, whose
' ticks QuotaBornes packs into a bit mask. The host picker supplies Valeur and the host count, and
' paired ValueChanged handlers keep quantity and amount, and dates and frequency, mutually
' exclusive.
Imports VELRELIA.Global
Imports VELRELIA.Graphisme
Imports VELRELIA.ControlsLook
Imports VELRELIA.Conversion
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Public Class frmHoteQuota
    Inherits VELRELIA.Forms.PopupTS

    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Ressources.Ressources).Assembly)

    ''' <summary>
    ''' These fields keep their defaults until cmdOk_Click accepts the input; only _Valeur is also
    ''' written earlier, by the host picker.
    ''' </summary>
    Private _Appli_Id As Appli
    Private _Etab_Id As Integer
    Private _DateDebut As Date
    Private _DateFin As Date
    Private _Usage As Usage
    Private _Borne As Integer
    Private _Valeur As String
    Private _Frequence As Frequence
    ''' <summary>
    ''' -1 marks a limit that is not used; cmdOk_Click also stores -1 when the matching box holds 0.
    ''' </summary>
    Private _Quota_Qte As Integer = -1
    Private _Quota_Mnt As Integer = -1

#Region "Propriétés Publiques"
    Public ReadOnly Property Appli_Id() As Appli
        Get
            Return _Appli_Id
        End Get
    End Property
    ''' <summary>
    ''' The only writable input: it is passed to frmHoteSelect, so it must be set before the user
    ''' picks hosts.
    ''' </summary>
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            _Etab_Id = Value
        End Set
    End Property
    Public ReadOnly Property DateDebut() As Date
        Get
            Return _DateDebut
        End Get
    End Property
    Public ReadOnly Property DateFin() As Date
        Get
            Return _DateFin
        End Get
    End Property
    Public ReadOnly Property Usage() As Usage
        Get
            Return _Usage
        End Get
    End Property
    ''' <summary>
    ''' For HoteQuota this is the selected reader's value; for other applications it is the bit mask
    ''' built by QuotaBornes.
    ''' </summary>
    Public ReadOnly Property Borne() As Integer
        Get
            Return _Borne
        End Get
    End Property
    ''' <summary>
    ''' Comma-separated list returned by frmHoteSelect; its item count is shown in lblNbHote.
    ''' </summary>
    Public ReadOnly Property Valeur() As String
        Get
            Return _Valeur
        End Get
    End Property
    Public ReadOnly Property Frequence() As Frequence
        Get
            Return _Frequence
        End Get
    End Property
    Public ReadOnly Property Quota_Qte() As Integer
        Get
            Return _Quota_Qte
        End Get
    End Property
    Public ReadOnly Property Quota_Mnt() As Integer
        Get
            Return _Quota_Mnt
        End Get
    End Property
#End Region

#Region "Période Active"

    Private Sub frmHoteQuota_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.stop.png")
        ' One row is added to an empty bound table; AfficheBornesQuota and QuotaBornes both work
        ' on Rows(0), so this row must exist before they run.
        grdBornes.DataSource = New DataTable
        grdBornes.Bands.Item(0).AddNew()
        grdBornes.RowSelectors = DefaultableBoolean.False

        VELRELIA.Global.Controls.RempliCombo(Variables.ListAppliQuota, cboAppli)
        ' The bornes columns must exist before any application is selected, since
        ' AfficheBornesQuota assigns editors to them.
        InitBornes()
        VELRELIA.Global.Controls.RempliCombo(Liste.ListeFrequence, cboFrequence)
        VELRELIA.Global.Controls.RempliCombo(Liste.ListeLecteur, cboLecteur)
        cboAppli.Value = 1
        ' Usage 3 is the same default the RowSelected handler applies for application 1.
        cboUsage.Value = 3
    End Sub

    Private Sub cboAppli_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboAppli.RowSelected
        ' The usage list depends on the chosen application; application 1 defaults to usage 3, any
        ' other to the first row.
        VELRELIA.Global.Controls.RempliCombo(Liste.ListeUsageQuota(cboAppli.Value), cboUsage)
        If cboUsage.Rows.Count > 0 Then
            If CInt(cboAppli.Value) = 1 Then
                cboUsage.Value = 3
            Else
                cboUsage.SelectedRow = cboUsage.Rows(0)
            End If
        End If

        ' HoteQuota uses the reader combo instead of the bornes grid, so the grid is hidden; other
        ' applications get check boxes for their bornes.
        If cboAppli.Value = Appli.HoteQuota Then
            grdBornes.Visible = False
        Else
            grdBornes.Visible = True
            grdBornes.BringToFront()
            AfficheBornesQuota(cboAppli.Value)
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' When validation fails nothing is stored and the form stays open, with the error provider
        ' on the offending control.
        If IsSaisieValideQuota() Then
            _Appli_Id = cboAppli.Value
            _Usage = cboUsage.Value
            _DateDebut = dtDateDebut.Value
            _DateFin = dtDateFin.Value
            If cboAppli.Value = Appli.HoteQuota Then
                _Borne = cboLecteur.Value
            Else
                _Borne = QuotaBornes()
            End If
            ' An empty frequency, zero quantity or zero amount is stored as -1; the amount is
            ' turned into an integer by AmountToInteger.
            _Frequence = IIf(cboFrequence.Text = "", -1, cboFrequence.Value)
            _Quota_Qte = IIf(txtQuantite.Value = 0, -1, txtQuantite.Value)
            _Quota_Mnt = IIf(txtMontant.Value = 0, -1, Conversion.Convert.AmountToInteger(txtMontant.Value))
            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub cmdSelectHote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectHote.Click
        Dim frm As New Forms.frmHoteSelect
        With frm
            .FiltreFicheBloque = False
            .FiltreFicheCache = False
            .FiltreFicheSupprime = False
            .Etab_Id = _Etab_Id
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The host count is the number of comma-separated items, e.g. "12,15,20" gives 3;
                ' IsSaisieValideQuota checks this label. Cancelling clears the selection and
                ' disables OK.
                _Valeur = .Valeur
                cmdOk.Enabled = True
                lblNbHote.Text = _Valeur.Split(",").Length
            Else
                _Valeur = String.Empty
                cmdOk.Enabled = False
                lblNbHote.Text = 0
            End If
            .Dispose()
        End With
        frm = Nothing
    End Sub

    Private Sub grdBornes_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdBornes.BeforeCellActivate
        ' Only check-box cells can be activated, so the blank text cells beyond an application's
        ' bornes cannot be edited.
        e.Cancel = Not TypeOf e.Cell.Editor Is CheckEditor
    End Sub

    Private Sub txtMontant_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMontant.ValueChanged
        ' Entering an amount zeroes the quantity; the other handler is detached meanwhile so that
        ' zeroing does not in turn clear the amount.
        RemoveHandler txtQuantite.ValueChanged, AddressOf txtQuantite_ValueChanged
        txtQuantite.Value = 0
        AddHandler txtQuantite.ValueChanged, AddressOf txtQuantite_ValueChanged
    End Sub

    Private Sub txtQuantite_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQuantite.ValueChanged
        ' Mirror of txtMontant_ValueChanged: entering a quantity zeroes the amount without
        ' triggering the reverse reset.
        RemoveHandler txtMontant.ValueChanged, AddressOf txtMontant_ValueChanged
        txtMontant.Value = 0
        AddHandler txtMontant.ValueChanged, AddressOf txtMontant_ValueChanged
    End Sub

    Private Sub dtDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtDateDebut.ValueChanged, dtDateFin.ValueChanged
        ' Editing either date clears the frequency, so a quota is either a date range or a
        ' frequency; detaching avoids clearing the dates back.
        RemoveHandler cboFrequence.ValueChanged, AddressOf cboFrequence_ValueChanged
        cboFrequence.Value = Nothing
        AddHandler cboFrequence.ValueChanged, AddressOf cboFrequence_ValueChanged
    End Sub

    Private Sub cboFrequence_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFrequence.ValueChanged
        ' Choosing a frequency clears both dates, with the date handlers detached so the frequency
        ' itself is not wiped.
        RemoveHandler dtDateDebut.ValueChanged, AddressOf dtDate_ValueChanged
        RemoveHandler dtDateFin.ValueChanged, AddressOf dtDate_ValueChanged
        dtDateDebut.Value = Nothing
        dtDateFin.Value = Nothing
        AddHandler dtDateDebut.ValueChanged, AddressOf dtDate_ValueChanged
        AddHandler dtDateFin.ValueChanged, AddressOf dtDate_ValueChanged
    End Sub

    Private Sub InitBornes()
        grdBornes.BeginUpdate()
        grdBornes.Bands(0).Columns.ClearUnbound()

        Dim i As Integer
        Dim Col_Key, Col_Header As String
        ' The grid gets as many columns as the largest borne count among quota applications, e.g.
        ' 4 gives Bornes1 to Bornes4 headed B1 to B4; QuotaBornes looks cells up by these keys.
        Dim NbBorneMax As Integer = VELRELIA.Global.Data.GetNbBorneMax(Variables.ListAppliQuota)
        If NbBorneMax > 0 Then
            For i = 1 To NbBorneMax
                Col_Key = "Bornes" & i.ToString
                Col_Header = "B" & i.ToString
                grdBornes.Bands(0).Columns.Add(Col_Key, Col_Header)
                grdBornes.Bands(0).Columns(grdBornes.Bands(0).Columns.Count - 1).DataType = GetType(String)
                grdBornes.Bands(0).Columns.Item(Col_Key).Width = 30
            Next
        End If

        grdBornes.EndUpdate()
    End Sub

    Private Function IsSaisieValideQuota() As Boolean
        ' Checks run in order and stop at the first failure, marking and focusing that control.
        errorProvider.Clear()

        'Contrôle le renseignment de l'application
        If cboAppli.Text = String.Empty Then
            errorProvider.SetError(cboAppli, "Sélectionner une application")
            cboAppli.Focus()
            Return False
        ElseIf cboUsage.Text = String.Empty Then
            errorProvider.SetError(cboUsage, "Sélectionner un usage")
            cboUsage.Focus()
            Return False
        ElseIf cboFrequence.Text = String.Empty Then 'SI données du quota continu
            If dtDateDebut.Value Is Nothing Then 'Date début non valide
                errorProvider.SetError(dtDateDebut, "Une date doit être saisie")
                dtDateDebut.Select()
                Return False
            ElseIf dtDateFin.Value Is Nothing Then 'Date fin non valide
                errorProvider.SetError(dtDateFin, "Une date doit être saisie")
                dtDateFin.Select()
                Return False
            ElseIf dtDateDebut.Value > dtDateFin.Value Then 'Date début supérieur date fin
                errorProvider.SetError(dtDateDebut, "La date de début ne doit pas dépasser la date de fin")
                dtDateDebut.Select()
                Return False
            End If
        End If

        ' At least one of quantity and amount must be non-zero; DBNull counts as empty.
        If IsDBNull(txtQuantite.Value) OrElse txtQuantite.Value = 0 Then 'SI données du quota ponctuel
            If IsDBNull(txtMontant.Value) OrElse txtMontant.Value = 0 Then 'SI montant ou quantité non renseigné
                errorProvider.SetError(txtQuantite, "Une quantité ou un montant doit être saisie")
                txtQuantite.Select()
                Return False
            End If
        End If

        ' One ElseIf chain: Retard forbids an amount, HoteQuota needs a reader, and the host check
        ' is reached only when neither of those fails.
        If cboAppli.Value = Appli.Retard AndAlso txtMontant.Value <> 0 Then 'Contrôle spécifique appli RETARD => Si montant renseigné
            errorProvider.SetError(txtQuantite, "Pour les retards, seule la quantité peut être utilisée")
            txtQuantite.Select()
            Return False
        ElseIf cboAppli.Value = Appli.HoteQuota AndAlso cboLecteur.Text = "" Then 'Contrôle spécifique appli HOTEQUOTA => Si lecteur non sélectionné
            errorProvider.SetError(cboLecteur, "Un lecteur doit être sélectionné")
            cboLecteur.Select()
            Return False
        ElseIf CInt(lblNbHote.Text) = 0 Then 'Aucun hote selectionner
            errorProvider.SetError(cmdSelectHote, "Sélectionner des hôtes")
            Return False
        End If

        Return True

    End Function

    Private Sub AfficheBornesQuota(ByVal Appli_Id As Integer)
        Dim NbColBind, Nbborne As Integer
        ' Application 0 leaves Nbborne at 0, so every column gets a text editor.
        If Appli_Id <> 0 Then
            Nbborne = Variables.ListAppli(Appli_Id).Appli_Nb_Bornes_Used
        End If

        grdBornes.BeginUpdate()
        Dim cptbrne As Integer
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Row = grdBornes.Rows(0)
        ' Walks the unbound columns, counting bornes from 1: the first Nbborne become ticked check
        ' boxes, the rest blank text cells. E.g. Nbborne 2 with four columns gives B1 and B2
        ' ticked, B3 and B4 blank.
        For NbColBind = grdBornes.Bands(0).Columns.BoundColumnsCount To grdBornes.Bands(0).Columns.Count - 1
            cptbrne = cptbrne + 1
            Dim EditorOwnerSettings As New UltraWinEditors.DefaultEditorOwnerSettings()
            If cptbrne > Nbborne Then
                EditorOwnerSettings.DataType = GetType(String)
                Dim TextEditor As New EditorWithText(New UltraWinEditors.DefaultEditorOwner(EditorOwnerSettings))
                Row.Cells(NbColBind).Editor = TextEditor
                Row.Cells(NbColBind).Value = ""
            Else
                EditorOwnerSettings.DataType = GetType(Boolean)
                Dim editor As New CheckEditor(New UltraWinEditors.DefaultEditorOwner(EditorOwnerSettings))
                editor.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
                Row.Cells(NbColBind).Editor = editor
                Row.Cells(NbColBind).Value = True
            End If
        Next
        grdBornes.EndUpdate()
    End Sub

    ''' <summary>
    ''' Borne n adds 2^(n-1) when ticked, e.g. B1 and B3 ticked with Nbborne 3 give 1 + 4 = 5. Only
    ''' the first Nbborne columns are read, matching the check boxes from AfficheBornesQuota;
    ''' Nbborne 0 gives 0.
    ''' </summary>
    Private Function QuotaBornes() As Integer
        Dim Appli_Id As Integer = cboAppli.Value
        Dim CptBorne, Nbborne As Integer
        Dim Resultat As Integer
        Dim ch As String
        Nbborne = Variables.ListAppli(Appli_Id).Appli_Nb_Bornes_Used

        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Row = grdBornes.Rows(0)
        If Nbborne > 0 Then
            For CptBorne = 1 To Nbborne
                ch = "Bornes" & CptBorne.ToString
                If (Row.Cells.Item(ch).Value) Then
                    Resultat += 2 ^ (CptBorne - 1)
                End If
            Next
        Else
            Resultat = 0
        End If
        Return Resultat
    End Function

#End Region

End Class
