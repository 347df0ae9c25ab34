' Manages a replacement ticket for a host who forgot their card. ChargeCarteOubliee sets up the
' two buttons from the host's current ticket state. The print button issues or reprints a ticket
' on a serial ticket printer, and the delete button removes the ticket. The host id, establishment
' id and the two name values must be set through the properties before ChargeCarteOubliee or
' either button is used, because each path reads the backing fields. The delete button's Tag holds
' its base caption: loading and printing append a date to the caption, and a confirmed deletion
' resets it from the Tag.
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.DriverPIC
Imports VELRELIA.Passe

Public Class TS_HoteCarteOubliee

#Region "Fields"
    ''' <summary>
    ''' Passed to Codage.CoderCarte so the ticket number is encoded with this establishment's coding
    ''' settings.
    ''' </summary>
    Private _Etab_Id As Integer
    Private _Hote_Elenom As String
    Private _Hote_Elepre As String
    ''' <summary>
    ''' Identifies the host for every ticket lookup, creation and deletion.
    ''' </summary>
    Private _Hote_Id As Integer
#End Region

#Region "Properties"
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal value As Integer)
            _Etab_Id = value
        End Set
    End Property

    Public Property Hote_Elenom() As String
        Get
            Return _Hote_Elenom
        End Get
        Set(ByVal value As String)
            _Hote_Elenom = value
        End Set
    End Property

    Public Property Hote_Elepre() As String
        Get
            Return _Hote_Elepre
        End Get
        Set(ByVal value As String)
            _Hote_Elepre = value
        End Set
    End Property

    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal value As Integer)
            _Hote_Id = value
        End Set
    End Property
#End Region

#Region "Events"
    Private Sub cmdDeleteTicketRemplace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeleteTicketRemplace.Click
        DeleteTicketRemplace()
    End Sub

    Private Sub cmdImprimeTicketRemplace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimeTicketRemplace.Click
        ImprimeTicketRemplace()
    End Sub
#End Region

    ''' <summary>
    ''' The host's existing ticket number is compared with the last disposable-ticket number issued.
    ''' Deleting the newest ticket is refused, so kiosk numbering stays unique.
    ''' </summary>
    Private Sub DeleteTicketRemplace()
        'Ne pas supprimer le dernier ticket délivré par un Kiosk
        Dim msg As String
        Dim iLastNumTJ As Integer = CarteJetable.GetLastNumTJ
        Dim iNumTicketEx As Integer = 0

        ' iNumTicketEx starts at 0 and is compared right after this lookup. If the last number is
        ' also 0, the refusal branch is taken.
        Kiosk.TicketRemplace.IsTicketExists(_Hote_Id, iNumTicketEx, Nothing)
        If iNumTicketEx = iLastNumTJ Then
            msg = "Il n'est pas possible de supprimer le dernier ticket de remplacement imprimé par un Kiosk (afin de garantir l'unicité de chaque ticket imprimé)."
            MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        msg = String.Format("Voulez-vous supprimer le ticket de remplacement pour {0} {1} ?", _Hote_Elenom, Hote_Elepre)
        ' Only an explicit Yes deletes anything.
        If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' The button stays enabled only when DeleteTicketRemplace reports failure, so the user
            ' can retry.
            cmdDeleteTicketRemplace.Enabled = Not (Kiosk.TicketRemplace.DeleteTicketRemplace(_Hote_Id))
            ' Restores the base caption stored in Tag by ChargeCarteOubliee, dropping the appended
            ' ticket date.
            cmdDeleteTicketRemplace.Text = CStr(Me.cmdDeleteTicketRemplace.Tag)
        End If
    End Sub

    Private Sub ImprimeTicketRemplace()
        Dim objTick As DriverPIC.frmTransPIC
        Dim datas As Hashtable
        Dim iNumPort As Integer
        Dim iPrinterType As Integer
        Dim isPIC As Boolean
        Dim port As VELRELIA.Port.RS232
        Dim strNumTicket As String
        Dim isTicketExists As Boolean
        Dim strMsg As String
        Dim Ticket As Kiosk.TicketRemplace
        Dim strCode As String

        Try
            ' Without configuration, the port defaults to 1 and the printer type defaults to 0.
            ' Type 0 is treated below as "not configured".
            iNumPort = ConfigTS.Value("iImprimanteCOM", 1)
            iPrinterType = ConfigTS.Value("iImprimanteType", 0)

            'Vérification du Type d'imprimante
            strMsg = ""
            If iPrinterType = 0 Then
                strMsg = "Impression d'un ticket de remplacement pour les cartes oubliées." & vbCrLf & vbCrLf
                strMsg &= "Cette fonctionnalité n'est pas configurée." & vbCrLf
                strMsg &= "Vous devez déclarer le type d'imprimante ticket dans le menu" & vbCrLf
                strMsg &= "Outils/Options, onglet Matériel puis Imprimante ticket." & vbCrLf & vbCrLf
                strMsg &= "Voulez-vous le faire maintenant ?"
                ' Offers to open the hardware options page. Printing stops either way, so after
                ' changing the options the user must click again.
                If MessageBox.Show(strMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    fMain.ChargeOptions("materiel")
                End If
                Exit Sub
            End If

            'Test de présence d'une imprimante sur le port COM
            isPIC = False
            ' Open/close probe of the COM port. Any exception is swallowed and leaves isPIC False,
            ' which becomes the explanatory error thrown below.
            Try
                port = New VELRELIA.Port.RS232
                port.Port = iNumPort
                port.Open()
                isPIC = port.IsOpen
                port.Close()
            Catch ex As Exception
            End Try
            If (Not isPIC) Then
                strMsg = "Impossible d'ouvrir le port COM" & iNumPort & "." & vbCrLf
                strMsg &= "Il est peut être utilisé par une autre application." & vbCrLf & vbCrLf
                strMsg &= "Si ce poste gère les passages au Self " & vbCrLf
                strMsg &= "ou la Centrale des Accès / Réservation, " & vbCrLf
                strMsg &= "vérifiez dans la configuration EVROTEC les ports COM utilisés."
                ' Errors are thrown rather than shown here so the outer Catch displays them in one
                ' error box and aborts the print.
                Throw New Exception(strMsg)
            End If

            'Creation de la variable de config si necessaire
            ConfigEVROTEC.Value("bKSKLecteurRS232") = True
            ConfigEVROTEC.Value("iKSKImpPortCom") = iNumPort
            ConfigEVROTEC.Value("iKSKImpModel") = iPrinterType

            datas = Nothing
            Ticket = New Kiosk.TicketRemplace(_Hote_Id)

            'check num global des jetables
            isTicketExists = False
            strNumTicket = ""
            ' A NumTicket of 0 means no ticket number could be obtained. The ticket's own
            ' ErrorMessage is shown and nothing is printed.
            If Ticket.NumTicket = 0 Then
                MessageBox.Show(Ticket.ErrorMessage)
                Exit Sub
            End If
            ' If a ticket was already issued today, a confirmed reprint reuses the existing number
            ' (NumTicketExist). Otherwise the new number is used, so confirmed reprints don't
            ' consume a new number.
            If Ticket.IsTicketExists = True Then
                strMsg = "Un ticket de remplacement a déjà été délivré aujourd'hui," & vbCrLf
                strMsg &= "pour " & _Hote_Elenom & " " & _Hote_Elepre & "." & vbCrLf & vbCrLf
                strMsg &= "Voulez-vous le ré-imprimer ?"
                If MessageBox.Show(strMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
                strNumTicket = Ticket.NumTicketExist.ToString
            Else
                strNumTicket = Ticket.NumTicket.ToString
            End If

            'Encodage du num de ticket
            strCode = ""
            strCode = Codage.CoderCarte(strNumTicket, _Etab_Id, True)
            ' An empty or "0" result from CoderCarte is treated as an encoding failure caused by
            ' the establishment's coding type.
            If strCode = "" OrElse strCode = "0" Then
                Throw New Exception("Impression impossible." & vbCrLf & "Veuillez vérifier votre type de codage dans la configuration Etablissement.")
            End If

            ' A Nothing result means the print data could not be built, and the ticket's
            ' ErrorMessage is reported.
            datas = Ticket.GetDataToPrint(strCode, GetType(frmTransPIC.ChampsUtilsTicket), 0, isTicketExists)
            If datas Is Nothing Then
                Throw New Exception(Ticket.ErrorMessage)
            End If

            'Impression du Ticket de remplacement
            objTick = New frmTransPIC(0, Appli.Kiosk)
            ' Prints the disposable ticket, then closes the serial port the print form used.
            objTick.ImprimerCarteJetable(0, datas)
            objTick.FermerPortRS232()


            ' After a successful print a ticket now exists, so deletion is enabled and the caption
            ' gets the print time.
            cmdDeleteTicketRemplace.Enabled = True
            cmdDeleteTicketRemplace.Text &= " du " & Now.ToString
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub ChargeCarteOubliee()
        Dim dateDuTicket As Date

        ' Print-button access follows the user's replacement-ticket right.
        cmdImprimeTicketRemplace.AccesBoutons(Droit.Hote_TicketRemplacement)
        cmdDeleteTicketRemplace.Tag = "Supprimer le ticket de remplacement"
        ' The base caption is kept in Tag so DeleteTicketRemplace can reset the text later.
        cmdDeleteTicketRemplace.Text = Me.cmdDeleteTicketRemplace.Tag

        ' The DesignMode check keeps the ticket lookup from running in the designer. Deletion is
        ' enabled only when the host already has a ticket, whose date is appended to the caption.
        If DesignMode = False AndAlso Kiosk.TicketRemplace.IsTicketExists(_Hote_Id, 0, dateDuTicket) Then
            cmdDeleteTicketRemplace.Enabled = True
            cmdDeleteTicketRemplace.Text &= " du " & dateDuTicket.ToString
        Else
            cmdDeleteTicketRemplace.Enabled = False
        End If
    End Sub

End Class
