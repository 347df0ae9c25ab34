' A modal dialog that collects the settings for producing a Treasury payment or direct-debit file:
' compensation and session dates, file format, the bank-statement message, a second reference
' line, print options and zip compression. The caller sets TypeDisk and Etab_Id before showing it.
' Load fills the format list, restores the saved control selections and selects the establishment.
' Changing the establishment or the format rebuilds the default message and the date fields. OK
' checks the inputs, copies the message and reference into their fields, saves the selections and
' returns DialogResult.OK. Visa text edited in frmEditeurRTF is written straight to the database
' through its SaveRTF event.
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Edition
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports VELRELIA.Graphisme
Imports System.Resources
Imports VELRELIA.Ressources

Public Class frmDiskTGInfo
    Inherits PopupTS

    ''' <summary>
    ''' Declared WithEvents so that fEditeurRTF_SaveRTF receives its SaveRTF event. SelectVisa
    ''' replaces this instance each time its query succeeds, so the editor holds the visa of the
    ''' establishment selected at that moment.
    ''' </summary>
    Private WithEvents fEditeurRTF As frmEditeurRTF

    ''' <summary>
    ''' Set by the caller. Load uses it to preselect cboEtab and to find the last file-generation
    ''' date.
    ''' </summary>
    Private _Etab_Id As Integer
    ''' <summary>
    ''' Follows the cboEtab selection. It keys the establishment-number query, the visa read and the
    ''' visa UPDATE.
    ''' </summary>
    Private _EtabDisk_Id As Integer

    Private _TypeDisk As DiskTG.TypeDiskTG = DiskTG.TypeDiskTG.RemboursementSolde
    Private _FormatDisk As DiskTG.FormatDiskTG = DiskTG.FormatDiskTG.BDF

    ''' <summary>
    ''' Both fields change only through their setters or when OK is accepted. Text typed into the
    ''' boxes is not visible through the getters until then.
    ''' </summary>
    Private _MessageReleveBancaire As String = ""
    Private _Reference2 As String = ""

#Region "Propriétés"
    Public Property DateCompensation() As Date
        Get
            Return CType(dtDateComp.Value, Date)
        End Get
        Set(ByVal value As Date)
            dtDateComp.Value = value
        End Set
    End Property
    Public Property DateSeance() As Date
        Get
            Return CType(dtDateSeance.Value, Date)
        End Get
        Set(ByVal value As Date)
            dtDateSeance.Value = value
        End Set
    End Property
    Public Property EditionAlphabetique() As Boolean
        Get
            Return chkEditionAlpha.Checked
        End Get
        Set(ByVal value As Boolean)
            chkEditionAlpha.Checked = value
        End Set
    End Property
    Public Property EditionBordereau() As Boolean
        Get
            Return chkEditionBordereau.Checked
        End Get
        Set(ByVal value As Boolean)
            chkEditionBordereau.Checked = value
        End Set
    End Property
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal value As Integer)
            _Etab_Id = value
        End Set
    End Property
    Public Property EtabDisk_Id() As Integer
        Get
            Return _EtabDisk_Id
        End Get
        Set(ByVal value As Integer)
            _EtabDisk_Id = value
        End Set
    End Property

    ''' <summary>
    ''' The field is stored before InitLibelleReleveBanque and GererChampsDates run because both
    ''' read _TypeDisk. The default message is rebuilt here, so a MessageReleveBancaire value set
    ''' before TypeDisk can be overwritten.
    ''' </summary>
    Public Property TypeDisk() As DiskTG.TypeDiskTG
        Get
            Return _TypeDisk
        End Get
        Set(ByVal value As DiskTG.TypeDiskTG)
            _TypeDisk = value

            InitLibelleReleveBanque()
            GererChampsDates()

            Select Case value
                Case DiskTG.TypeDiskTG.PrelevementELRETRA, _
                    DiskTG.TypeDiskTG.Prelevement
                    Me.Text = "Prélèvement par fichier Trésor"
                Case DiskTG.TypeDiskTG.PaiementSepareELRETRA
                    Me.Text = "Paiement par fichier Trésor"
                Case DiskTG.TypeDiskTG.RemboursementSolde, _
                    DiskTG.TypeDiskTG.RemboursementCaution, _
                    DiskTG.TypeDiskTG.RemboursementELRETRA
                    Me.Text = "Remboursement par fichier Trésor"
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Updates only the field and the date panels; cboFormat is left unchanged. Load later replaces
    ''' _FormatDisk from the configuration and the saved selections.
    ''' </summary>
    Public Property FormatDisk() As DiskTG.FormatDiskTG
        Get
            Return _FormatDisk
        End Get
        Set(ByVal value As DiskTG.FormatDiskTG)
            _FormatDisk = value
            GererChampsDates()
        End Set
    End Property
    Public Property CompresserZip() As Boolean
        Get
            Return chkCompresserZip.Checked
        End Get
        Set(ByVal value As Boolean)
            chkCompresserZip.Checked = value
        End Set
    End Property
#End Region

    Public Property MessageReleveBancaire() As String
        Get
            Return _MessageReleveBancaire
        End Get
        Set(ByVal value As String)
            _MessageReleveBancaire = value

            txtLibelleReleveBanque.Text = _MessageReleveBancaire

        End Set
    End Property

    Public Property Reference2() As String
        Get
            Return _Reference2
        End Get
        Set(ByVal value As String)
            _Reference2 = value

            txtReference2.Text = _Reference2
        End Set
    End Property

    ''' <summary>
    ''' The order matters: the format list is filled before any value is assigned, the saved
    ''' selections are restored next, and then the caller's establishment and the date limits are
    ''' applied on top of them.
    ''' </summary>
    Private Sub frmDiskTGInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.imprimante1.png")

        VELRELIA.Global.Controls.RempliCombo(ListFormatDiskTG(), cboFormat)

        If Variables.ConfigGeneral.Config_NormeSepa_IBANBIC Then
            _FormatDisk = DiskTG.FormatDiskTG.SEPA
        Else
            _FormatDisk = DiskTG.FormatDiskTG.BDF
        End If
        cboFormat.Value = CInt(_FormatDisk)
        cboFormat.Update()

        cboEtab.Init()

        ' Restores the control selections saved by cmdOk_Click from the same file under
        ' EditionDir. If this leaves cboFormat empty, the configuration default is applied again
        ' below.
        Dim xml As New XMLEdit(Variables.EditionDir & "\" & 20130)
        xml.ReadSelect(Me)

        If cboFormat.Value Is Nothing Then
            If Variables.ConfigGeneral.Config_NormeSepa_IBANBIC Then
                _FormatDisk = DiskTG.FormatDiskTG.SEPA
            Else
                _FormatDisk = DiskTG.FormatDiskTG.BDF
            End If
            cboFormat.Value = CInt(_FormatDisk)
        End If

        ' Assigned after the restore so that the establishment passed by the caller takes priority
        ' over a saved one.
        cboEtab.Value = _Etab_Id
        lblEtab.Visible = cboEtab.Visible

        ' A Date equal to Nothing is Date.MinValue, meaning no earlier file. Otherwise the
        ' earliest compensation date is the day after the last generation, so a last date D gives
        ' MinDate D+1. The empty Catch ignores failures from setting MinDate or Value.
        Dim LastDateGenerationFichier As Date = VELRELIA.Global.Data.GetLastDateBFM(_Etab_Id)
        Try
            If Not LastDateGenerationFichier = Nothing Then
                dtDateComp.MinDate = LastDateGenerationFichier.AddDays(1)
            End If
            dtDateComp.Value = Now.Date
        Catch
        End Try

        ' Run last so the date panels reflect the type and the format as they stand after the
        ' restore.
        GererChampsDates()

    End Sub

    ''' <summary>
    ''' Checks, in order: a compensation date; a session date when its panel is shown; the format; a
    ''' non-blank message. Each failure focuses the faulty control and returns without closing.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If dtDateComp.Value Is Nothing Then
            MessageBox.Show("Veuillez indiquer une date de compensation pour ce règlement.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            dtDateComp.Focus()
            Exit Sub
        End If
        If pnlDateSeance.Visible Then
            If dtDateSeance.Value Is Nothing Then
                MessageBox.Show("Veuillez indiquer une date de séance pour ce règlement.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                dtDateSeance.Focus()
                Exit Sub
            End If
            ' Any answer other than Yes, Cancel included, returns to the session date for
            ' correction.
            If dtDateSeance.Value > dtDateComp.Value Then
                If MessageBox.Show("La date de séance que vous avez indiquée est supérieure à la date de compensation." & Chr(13) & Chr(10) & _
                        "La date de compensation est généralement 4 jours ouvrés après la date de séance." & Chr(13) & Chr(10) & _
                        Chr(13) & Chr(10) & "Voulez-vous quand même continuer avec ces dates ?", _
                        Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                    dtDateSeance.Focus()
                    Exit Sub
                End If
            End If
        End If

        ' A value of -1 is treated the same as having no format selected.
        If cboFormat.Value Is Nothing OrElse _
            cboFormat.Value = -1 Then
            MessageBox.Show("Veuillez indiquer un format de fichier pour ce règlement.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            cboFormat.Focus()
            Exit Sub
        End If

        If txtLibelleReleveBanque.Text.Trim.Length = 0 Then
            MessageBox.Show("Veuillez indiquer un message qui apparaîtra sur le relevé bancaire" & Chr(13) & Chr(10) & _
                            "des personnes concernées pour leur expliquer ce règlement.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtLibelleReleveBanque.Focus()
            Exit Sub
        End If

        ' The only place where the typed message and reference are copied into the fields read by
        ' the property getters.
        _MessageReleveBancaire = txtLibelleReleveBanque.Text
        _Reference2 = txtReference2.Text

        ' Saves the control selections to the same file that Load reads, so the next opening
        ' starts from these choices.
        Dim xml As New XMLEdit(Variables.EditionDir & "\" & 20130)
        xml.WriteSelect(Me, False)

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The two direct-debit types write the direct-debit visa column; every other type writes the
    ''' refund column. The row is keyed by the selected establishment (_EtabDisk_Id), not by
    ''' _Etab_Id. The RTF text goes through ToTxtBDD before being placed in the SQL. On failure only
    ''' the error message is shown.
    ''' </summary>
    Private Sub fEditeurRTF_SaveRTF(ByVal textRTF As String) Handles fEditeurRTF.SaveRTF
        Dim req As String = "UPDATE TSC_EtabCompta "
        If _TypeDisk = DiskTG.TypeDiskTG.Prelevement OrElse _
            _TypeDisk = DiskTG.TypeDiskTG.PrelevementELRETRA Then
            req &= " SET EtabCompta_Visa_Prelev_DiskTg = " & ToTxtBDD(textRTF)
        Else
            req &= " SET EtabCompta_Visa_Remb_DiskTg = " & ToTxtBDD(textRTF)
        End If
        req &= " WHERE Etab_Id = " & _EtabDisk_Id

        If Not Variables.BDD.ExecuteUpdate(req) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub

    Private Sub cmdEditerRTFVisa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditerRTFVisa.Click
        fEditeurRTF.ShowDialog()
    End Sub

    ''' <summary>
    ''' Both date pickers share this handler so the OK button is re-evaluated whenever either date
    ''' changes.
    ''' </summary>
    Private Sub dtDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtDateComp.ValueChanged, dtDateSeance.ValueChanged
        ActiverOuNonBoutonOK()
    End Sub

    ''' <summary>
    ''' The limits are BDF, GFC and other formats 64, CFONB160 31, and SEPA 30 for both the message
    ''' and the reference. The second reference panel is shown only for SEPA. The default message is
    ''' then rebuilt and cut to the new limit.
    ''' </summary>
    Private Sub cboFormat_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFormat.ValueChanged
        _FormatDisk = CInt(cboFormat.Value)
        pnlReference2.Visible = (_FormatDisk = DiskTG.FormatDiskTG.SEPA)

        lblReference1.Text = "Message qui apparaîtra sur le relevé bancaire du titulaire du compte"

        Select Case _FormatDisk
            Case DiskTG.FormatDiskTG.BDF
                txtLibelleReleveBanque.MaxLength = 64
            Case DiskTG.FormatDiskTG.CFONB160
                txtLibelleReleveBanque.MaxLength = 31
            Case DiskTG.FormatDiskTG.GFC
                txtLibelleReleveBanque.MaxLength = 64
            Case DiskTG.FormatDiskTG.SEPA
                txtLibelleReleveBanque.MaxLength = 30
                txtReference2.MaxLength = 30

                lblReference1.Text = "Ligne 1 qui apparaîtra sur le relevé bancaire du titulaire du compte"
            Case Else
                txtLibelleReleveBanque.MaxLength = 64
        End Select

        lblLibelleReleveBanqueTaille.Text = "(" & txtLibelleReleveBanque.MaxLength & " car max)"
        lblReference2Taille.Text = "(" & txtReference2.MaxLength & " car max)"

        InitLibelleReleveBanque()
        GererChampsDates()
        ActiverOuNonBoutonOK()
    End Sub

    ''' <summary>
    ''' Reloads the visa and the default message for the newly selected establishment.
    ''' </summary>
    Private Sub cboEtab_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEtab.ValueChanged
        _EtabDisk_Id = CInt(cboEtab.Value)
        SelectVisa()
        InitLibelleReleveBanque()
    End Sub

    ''' <summary>
    ''' Shared by both text boxes. Characters outside CarValides are dropped: the box flashes red
    ''' for 20 ms and e.Handled stops the character. Accented letters such as é are rejected this
    ''' way. The listed control keys, such as Back and Escape, pass through.
    ''' </summary>
    Private Sub txtLibelleReleveBanque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLibelleReleveBanque.KeyPress, txtReference2.KeyPress
        Const CarValides As String = "abcdefghijklmnopqrstuvwxyz0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ ,._-+*:()/?'"

        If Not CarValides.Contains(e.KeyChar) Then
            Select Case CType(AscW(e.KeyChar), Keys)
                Case Keys.Back
                Case Keys.Clear
                Case Keys.Delete
                Case Keys.Escape
                Case Else
                    sender.BackColor = Color.Red
                    sender.Refresh()
                    System.Threading.Thread.Sleep(20)
                    sender.BackColor = Nothing
                    sender.Refresh()

                    e.Handled = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' With no format selected, or any format other than CFONB160, OK needs a session date. With
    ''' CFONB160 it needs a compensation date.
    ''' </summary>
    Private Sub ActiverOuNonBoutonOK()
        If cboFormat.Value Is Nothing OrElse _
        cboFormat.Value <> DiskTG.FormatDiskTG.CFONB160 Then
            cmdOk.Enabled = dtDateSeance.Value IsNot Nothing
        Else
            cmdOk.Enabled = dtDateComp.Value IsNot Nothing
        End If
    End Sub

    ''' <summary>
    ''' The default text depends on the type. For non-SEPA formats, "  - " and the establishment
    ''' number are appended; the number is zero-padded to 8 and cut to 8, and an empty number gives
    ''' "00000000". For SEPA the message gets no number and the reference is set to NOM_PRENOM.
    ''' </summary>
    Private Sub InitLibelleReleveBanque()
        Dim req As String = "SELECT EtabInfos_Num_Etab "
        req &= " FROM TSF_EtabInfos "
        req &= "   INNER JOIN TSF_Etab ON TSF_EtabInfos.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
        req &= " WHERE TSF_Etab.Etab_Id = " & _EtabDisk_Id
        Dim ds As New DataSet

        Cursor.Current = Curseur(Curseurs.Attente)

        If Not Variables.BDD.ExecuteSelect(req, "NumEtab", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim NumEtab As String = ""

        ' With no matching row, NumEtab stays empty and pads to eight zeros below.
        If ds.Tables("NumEtab").Rows.Count > 0 Then
            NumEtab = CStr(SiDbNull(ds.Tables("NumEtab").Rows(0).Item("EtabInfos_Num_Etab"), RetourDbNull.retourVide))
        End If

        Select Case _TypeDisk
            Case DiskTG.TypeDiskTG.RemboursementSolde
                txtLibelleReleveBanque.Text = "REMBOURS. TROP-PERCUS (REPAS)"
            Case DiskTG.TypeDiskTG.RemboursementCaution
                txtLibelleReleveBanque.Text = "REMBOURSEMENT CAUTIONS (BAIL)"
            Case DiskTG.TypeDiskTG.RemboursementELRETRA
                txtLibelleReleveBanque.Text = "REMBOURSEMENT (ELRETRA)"
            Case DiskTG.TypeDiskTG.PaiementSepareELRETRA
                txtLibelleReleveBanque.Text = "PAIEMENT SEPARE BOURSES (ELRETRA)"
            Case DiskTG.TypeDiskTG.Prelevement
                txtLibelleReleveBanque.Text = "PRELEVEMENT (REPAS)"
            Case DiskTG.TypeDiskTG.PrelevementELRETRA
                txtLibelleReleveBanque.Text = "PRELEVEMENT (FRAIS SCOLAIRES)"
        End Select

        If Me.FormatDisk = DiskTG.FormatDiskTG.SEPA Then
            txtReference2.Text = "NOM_PRENOM"
        Else
            ' Example: with number 123, "PRELEVEMENT (REPAS)" (19 characters) plus "  - 00000123"
            ' (12 characters) gives exactly 31 characters, the CFONB160 limit.
            txtLibelleReleveBanque.Text &= "  - " & NumEtab.PadLeft(8, "0"c).Substring(0, 8)
        End If

        ' Cuts both texts to their current MaxLength. Under CFONB160, "REMBOURS. TROP-PERCUS
        ' (REPAS)  - 00000123" is 41 characters and keeps only its first 31. Assigning Text in
        ' code is not limited by MaxLength, so this cut is needed.
        txtLibelleReleveBanque.Text = txtLibelleReleveBanque.Text.Substring(0, Math.Min(txtLibelleReleveBanque.Text.Length, txtLibelleReleveBanque.MaxLength))
        txtReference2.Text = txtReference2.Text.Substring(0, Math.Min(txtReference2.Text.Length, txtReference2.MaxLength))
    End Sub

    ''' <summary>
    ''' Reads both visa columns for the selected establishment. On success it builds a new editor
    ''' and loads the direct-debit visa for the two direct-debit types and the refund visa for all
    ''' others, with DBNull becoming an empty string. The cursor returns to normal in both branches.
    ''' </summary>
    Private Sub SelectVisa()
        Dim req As String = "SELECT EtabCompta_Visa_Remb_DiskTG, EtabCompta_Visa_Prelev_DiskTG "
        req &= " FROM TSC_EtabCompta"
        req &= " WHERE Etab_Id = " & _EtabDisk_Id
        Dim ds As New DataSet

        Cursor.Current = Curseur(Curseurs.Attente)

        If Not Variables.BDD.ExecuteSelect(req, "Visa", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            fEditeurRTF = New frmEditeurRTF

            If _TypeDisk = DiskTG.TypeDiskTG.Prelevement OrElse _
                _TypeDisk = DiskTG.TypeDiskTG.PrelevementELRETRA Then
                fEditeurRTF.TextRTF = CStr(SiDbNull(ds.Tables(0).Rows(0).Item("EtabCompta_Visa_Prelev_DiskTG"), RetourDbNull.retourVide))
            Else
                fEditeurRTF.TextRTF = CStr(SiDbNull(ds.Tables(0).Rows(0).Item("EtabCompta_Visa_Remb_DiskTG"), RetourDbNull.retourVide))
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Selection)
    End Sub

    ''' <summary>
    ''' Adds one list item per FormatDiskTG value. The display text comes from the FormatDiskTG
    ''' resource, looked up by the value's number converted to a string.
    ''' </summary>
    Private Function ListFormatDiskTG() As Infragistics.Win.ValueList
        Dim ResMgr As New ResourceManager("VELRELIA.Ressources.FormatDiskTG", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dim ValList As New Infragistics.Win.ValueList
        For Each Item As Integer In [Enum].GetValues(GetType(DiskTG.FormatDiskTG))
            ValList.ValueListItems.Add(Item, ResMgr.GetString(Item))
        Next
        ValList.MaxDropDownItems = 30
        Return ValList
    End Function

    ''' <summary>
    ''' Only the two direct-debit types show the session date, and the date is cleared each time
    ''' this runs for them. CFONB160 always hides the session panel and, for direct debits, relabels
    ''' the compensation date as the due date.
    ''' </summary>
    Private Sub GererChampsDates()
        lblTitreDateCompensation.Text = "Date de règlement (compensation)"
        lblTitreDateSeance.Text = "Date de présentation (séance)"

        If _TypeDisk = DiskTG.TypeDiskTG.Prelevement OrElse _
            _TypeDisk = DiskTG.TypeDiskTG.PrelevementELRETRA Then
            pnlDateSeance.Visible = True
            dtDateSeance.Value = DBNull.Value
        Else
            pnlDateSeance.Visible = False
        End If

        If _FormatDisk = DiskTG.FormatDiskTG.CFONB160 Then
            pnlDateSeance.Visible = False

            If _TypeDisk = DiskTG.TypeDiskTG.Prelevement OrElse _
                _TypeDisk = DiskTG.TypeDiskTG.PrelevementELRETRA Then
                lblTitreDateCompensation.Text = "Date d'échéance (compensation)"
            Else
                lblTitreDateCompensation.Text = "Date de règlement (compensation)"
            End If
        End If
    End Sub
End Class
