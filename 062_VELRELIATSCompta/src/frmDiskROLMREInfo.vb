' Collects the settings for a ROLMRE treasury file transfer: compensation date, file format, the
' numeric role and receipt codes, and a message for the debtor. The caller sets the public
' properties before showing the form. Most properties read and write the controls directly, so a
' value set before display is what the user sees and edits. On load the format combo is filled
' from the FormatDiskROLMRE enumeration and the date is reset to today. OK checks each field in a
' fixed order and only then closes with DialogResult.OK, while keystroke handlers limit what can
' be typed.
Imports VELRELIA.TSCompta.DiskROLMRE
Imports Infragistics.Win
Imports System.Resources
Imports Application = System.Windows.Forms.Application
Public Class frmDiskROLMREInfo

#Region " Déclaration des variables et propriétés locales "

    ''' <summary>
    ''' Kept for the caller only; nothing else in this form reads it.
    ''' </summary>
    Private _Etab_Id As Integer
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal Value As Integer)

            _Etab_Id = Value

        End Set
    End Property

    Public Property DateCompensation() As Date
        Get
            Return dtDateComp.Value
        End Get
        Set(ByVal Value As Date)
            dtDateComp.Value = Value
        End Set
    End Property

    Private _TypeDisk As TypeDiskROLMRE = TypeDiskROLMRE.ConstatationELRETRA
    Public Property TypeDisk() As TypeDiskROLMRE
        Get
            Return _TypeDisk
        End Get
        Set(ByVal Value As TypeDiskROLMRE)
            ' Only ConstatationELRETRA and FactureTS change the caption; any other value keeps the
            ' current one.
            _TypeDisk = Value
            Select Case Value
                Case TypeDiskROLMRE.ConstatationELRETRA
                    Me.Text = "Transfert des créances par fichier trésor (ROLMRE)"
                Case TypeDiskROLMRE.FactureTS
                    Me.Text = "Transfert des factures par fichier trésor (ROLMRE)"
            End Select

        End Set
    End Property

    Private _FormatDisk As FormatDiskROLMRE = FormatDiskROLMRE.DDPAC
    Public Property FormatDisk() As FormatDiskROLMRE
        Get
            Return _FormatDisk
        End Get
        Set(ByVal Value As FormatDiskROLMRE)
            ' Writing the field does not move cboFormat, but Load later selects this value in the
            ' combo.
            _FormatDisk = Value
        End Set
    End Property


    Public Property CodeCollectivite() As String
        Get
            Return txtRolmreCodeCollectivite.Text
        End Get
        Set(ByVal Value As String)
            txtRolmreCodeCollectivite.Text = Value
        End Set
    End Property


    Public Property NatureRole() As Integer
        Get
            Return txtRolmreNatureRole.Value
        End Get
        Set(ByVal Value As Integer)
            txtRolmreNatureRole.Value = Value
        End Set
    End Property

    Public Property CodeRecette() As String
        Get
            Return txtRolmreCodeRecette.Text
        End Get
        Set(ByVal Value As String)
            txtRolmreCodeRecette.Text = Value
        End Set
    End Property


    Public Property Imputation() As String
        Get
            Return txtRolmreImputation.Text
        End Get
        Set(ByVal Value As String)
            txtRolmreImputation.Text = Value
        End Set
    End Property

    Public Property NumTitre() As Integer
        Get
            Return txtRolmreNumTitre.Value
        End Get
        Set(ByVal Value As Integer)
            ' Zero is shown as an empty field rather than "0", and OK then rejects it until the
            ' user types a positive number.
            If Value = 0 Then
                txtRolmreNumTitre.Value = Nothing
            Else
                txtRolmreNumTitre.Value = Value
            End If

        End Set
    End Property


    Public Property NumRole() As Integer
        Get
            Return txtRolmreNumRole.Value
        End Get
        Set(ByVal Value As Integer)
            ' Same zero-to-empty rule as NumTitre, so an unset role number forces the user to
            ' enter one.
            If Value = 0 Then
                txtRolmreNumRole.Value = Nothing
            Else
                txtRolmreNumRole.Value = Value
            End If

        End Set
    End Property

    Public Property CodePeriode() As Integer
        Get
            Return txtRolmreCodePeriode.Value
        End Get
        Set(ByVal Value As Integer)
            ' Same zero-to-empty rule as NumTitre, applied to the period code.
            If Value = 0 Then
                txtRolmreCodePeriode.Value = Nothing
            Else
                txtRolmreCodePeriode.Value = Value
            End If
        End Set
    End Property

    Public Property NumPremiereDette() As Integer
        Get
            Return txtRolmreNumPremiereDette.Value
        End Get
        Set(ByVal Value As Integer)
            ' Same zero-to-empty rule as NumTitre, applied to the first debt number.
            If Value = 0 Then
                txtRolmreNumPremiereDette.Value = Nothing
            Else
                txtRolmreNumPremiereDette.Value = Value
            End If

        End Set
    End Property

    Private _AfficherMessage As Boolean = True
    Public Property AfficherMessage() As Boolean
        Get
            Return _AfficherMessage
        End Get
        Set(ByVal Value As Boolean)
            ' Hides or shows the message label and text box together; the stored message is kept
            ' either way.
            _AfficherMessage = Value
            lblTitreRolmreMessage.Visible = _AfficherMessage
            txtRolmreMessage.Visible = _AfficherMessage
        End Set
    End Property

    Private _Message As String = ""
    Public Property Message() As String
        Get
            Return _Message
        End Get
        Set(ByVal Value As String)
            ' Pushes the text into the box, but the getter returns _Message, which changes again
            ' only when OK succeeds.
            _Message = Value
            txtRolmreMessage.Text = _Message
        End Set
    End Property


#End Region

#Region " Evènements "


    Private Sub frmDiskROLMREInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.imprimante1.png")

        ' Loads the combo with every FormatDiskROLMRE value and its label from the resources.
        VELRELIA.Global.Controls.RempliCombo(ListFormatDiskROLMRE, cboFormat)

        ' Selecting the stored format raises cboFormat_ValueChanged, which writes the same value
        ' back into _FormatDisk.
        cboFormat.Value = CInt(_FormatDisk)

        ' Runs after the caller has set properties, so a DateCompensation set before the form is
        ' shown is replaced by today's date.
        dtDateComp.Value = Now.Date()

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If dtDateComp.Value Is Nothing Then
            MessageBox.Show("Veuillez indiquer une date de compensation pour ce règlement.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            dtDateComp.Focus()
            Exit Sub
        End If
        ' A value of -1 is treated the same as no selection.
        If cboFormat.Value Is Nothing OrElse cboFormat.Value = -1 Then
            MessageBox.Show("Veuillez indiquer un format de fichier pour ce règlement.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            cboFormat.Focus()
            Exit Sub
        End If

        ' IsNumeric runs first, and OrElse skips the comparison when it fails, so non-numeric text
        ' is never converted. When it passes, the text is compared to 0 as a number: "007" passes
        ' as 7, and "0" fails.
        If Not IsNumeric(txtRolmreCodeCollectivite.Text) OrElse Not (txtRolmreCodeCollectivite.Text > 0) Then
            MessageBox.Show("Veuillez indiquer le code collectivité", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtRolmreCodeCollectivite.Focus()
            Exit Sub
        End If
        If Not IsNumeric(txtRolmreNatureRole.Text) OrElse Not (txtRolmreNatureRole.Text > 0) Then
            MessageBox.Show("Veuillez indiquer la nature du rôle (qui doit être un entier positif)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtRolmreNatureRole.Focus()
            Exit Sub
        End If
        If Not IsNumeric(txtRolmreCodeRecette.Text) OrElse Not (txtRolmreCodeRecette.Text > 0) Then
            MessageBox.Show("Veuillez indiquer le code recette", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtRolmreCodeRecette.Focus()
            Exit Sub
        End If
        If Not IsNumeric(txtRolmreImputation.Text) OrElse Not (txtRolmreImputation.Text > 0) Then
            MessageBox.Show("Veuillez indiquer le numéro d'imputation", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtRolmreImputation.Focus()
            Exit Sub
        End If
        ' Catches the empty field that the NumTitre setter produces for zero.
        If Not IsNumeric(txtRolmreNumTitre.Text) OrElse Not (txtRolmreNumTitre.Text > 0) Then
            MessageBox.Show("Veuillez indiquer le numéro de titre", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtRolmreNumTitre.Focus()
            Exit Sub
        End If

        If Not IsNumeric(txtRolmreNumRole.Text) OrElse Not (txtRolmreNumRole.Text > 0) Then
            MessageBox.Show("Veuillez indiquer le numéro de ce rôle", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtRolmreNumRole.Focus()
            Exit Sub
        End If
        If Not IsNumeric(txtRolmreCodePeriode.Text) OrElse Not (txtRolmreCodePeriode.Text > 0) Then
            MessageBox.Show("Veuillez indiquer le code période", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtRolmreCodePeriode.Focus()
            Exit Sub
        End If
        If Not IsNumeric(txtRolmreNumPremiereDette.Text) OrElse Not (txtRolmreNumPremiereDette.Text > 0) Then
            MessageBox.Show("Veuillez indiquer le numéro de la première dette (facture) de ce rôle", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtRolmreNumPremiereDette.Focus()
            Exit Sub
        End If

        ' Whitespace alone counts as empty, even when AfficherMessage has hidden the box.
        If txtRolmreMessage.Text.Trim.Length = 0 Then
            MessageBox.Show("Veuillez indiquer un message explicatif de la facture (à l'attention du débiteur)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtRolmreMessage.Focus()
            Exit Sub
        End If

        ' Copied only here, so Message returns the edited text only after a successful OK.
        _Message = txtRolmreMessage.Text

        ' Setting DialogResult lets a caller using ShowDialog see OK; every failed check above
        ' exits before this line and leaves the form open.
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub cboFormat_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFormat.ValueChanged
        ' Keeps FormatDisk in step with the combo, including the change made during Load.
        _FormatDisk = CType(cboFormat.Value, FormatDiskROLMRE)
    End Sub

    Private Sub txtLibelleReleveBanque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRolmreMessage.KeyPress
        Dim couleurOrigine As System.Drawing.Color
        ' A character is allowed only if Format_ROLMRE returns it unchanged. Anything it would
        ' change is refused, so the message holds only characters that format keeps as they are.
        If Conversion.Convert.Format_ROLMRE(e.KeyChar) <> e.KeyChar Then
            Select Case AscW(e.KeyChar)
                ' These key codes pass through so editing and cancel keys still work in the box.
                Case Keys.Back, Keys.Delete, Keys.Escape, Keys.Clear
                    'Rien on touche les touches utilitaires windows
                Case Else
                    ' Turns the box red for 20 ms as visible feedback, then sets Handled so the
                    ' character is not inserted.
                    txtRolmreMessage.BackColor = System.Drawing.Color.Red
                    txtRolmreMessage.Refresh()
                    Threading.Thread.Sleep(20)
                    txtRolmreMessage.BackColor = couleurOrigine
                    txtRolmreMessage.Refresh()
                    e.Handled = True
            End Select
        End If
    End Sub

    Private Sub txtRolmreChampNumerique_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtRolmreCodeRecette.KeyPress, txtRolmreCodeCollectivite.KeyPress, txtRolmreImputation.KeyPress, txtRolmreNumPremiereDette.KeyPress, txtRolmreNatureRole.KeyPress, txtRolmreNumTitre.KeyPress, txtRolmreNumRole.KeyPress, txtRolmreCodePeriode.KeyPress

        ' Only the digits 0 to 9 are accepted, so a sign, a decimal point or spaces cannot be
        ' typed in any of the eight numeric fields.
        If e.KeyChar < "0" OrElse e.KeyChar > "9" Then
            Select Case AscW(e.KeyChar)
                ' Backspace (code 8) matches Keys.Back here, so deleting still works; the other
                ' listed codes are let through the same way.
                Case Keys.Back, Keys.Escape, Keys.Clear
                    'Rien on touche les touches utilitaires windows
                Case Else
                    e.Handled = True
            End Select

        End If
    End Sub

#End Region

#Region " Méthodes "

    Private Function ListFormatDiskROLMRE() As ValueList
        Dim k As Integer
        Dim resm As New ResourceManager("VELRELIA.Ressources.FormatDiskROLMRE", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dim v As ValueList = New Infragistics.Win.ValueList()
        ' Each enum member is read as its Integer value, so k holds the numeric code stored in
        ' each combo item.
        For Each k In [Enum].GetValues(GetType(FormatDiskROLMRE))
            ' k is turned into its decimal text to form the resource key, so the label for the
            ' value 0 is looked up under "0".
            v.ValueListItems.Add(k, resm.GetString(k))
        Next
        ' Lets up to 30 formats show in the drop-down before it needs a scrollbar.
        v.MaxDropDownItems = 30
        Return v
    End Function

#End Region

End Class
