' Builds a test badge rights file and sends it to a device over a socket that the caller shares
' with this dialog. When the user confirms a send, the badge number is checked and a card file is
' written to the temp folder, with a layout that depends on the firmware version passed to the
' constructor. Two commands are then queued on the socket, a directory creation followed by the
' file transfer, and the Receive event is subscribed just before sending. The first reply shows a
' confirmation and unsubscribes, and closing the form also unsubscribes.
Imports System.Text
Imports System.IO
Imports System.Math
Imports System.IO.Path
Imports Mirozo
Imports Mirozo.Serveur
Imports Mirozo.Materiel

Public Class frmAutonome

#Region "Déclaration des évènements"

    Public Delegate Sub SendAutonomeHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event SendAutonome As SendAutonomeHandler

#End Region

#Region "Déclaration des variables"

    Dim _Socket As SocketMirozo
    Dim _versionFirmware As String
    Dim _ip As String

#End Region

#Region "Événements de la form"

    ''' <summary>
    ''' Closing without any reply would otherwise leave the socket's Receive event pointing at this
    ''' closed form.
    ''' </summary>
    Private Sub frmAutonome_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RemoveHandler _Socket.Receive, AddressOf _Socket_Receive
    End Sub

    Sub New(ByVal socket As SocketMirozo, ByVal ip As String, ByVal versionFirmware As String)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        _Socket = socket
        _versionFirmware = versionFirmware
        _ip = ip
        Me.lblIp.Text = "(" & ip & ")"
    End Sub

    Private Sub frmAutonome_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Selecting the first item means cboCodage.SelectedItem is never Nothing when GetFileCard
        ' encodes a badge.
        Me.cboCodage.SelectedIndex = 0
        Me.txtBadge.Focus()
    End Sub

#End Region

#Region "Actions sur les contrôles"

    Private Sub cmdFermer_Click(sender As Object, e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub optVELRELIA_CheckedChanged(sender As Object, e As System.EventArgs) Handles optVELRELIA.CheckedChanged

        ' The badge field allows 8 characters in VELRELIA mode and 20 otherwise.
        Me.txtBadge.MaxLength = IIf(optVELRELIA.Checked = True, 8, 20)
        Me.lblBadge.Text = "Numéro de badge" & IIf(optVELRELIA.Checked = True, " (code établissement + 5 chiffres)", "")

    End Sub

    Private Sub cmdEnvoyer_Click(sender As Object, e As System.EventArgs) Handles cmdEnvoyer.Click

        If IsSaisieValide() AndAlso MessageBox.Show("Envoyer les droits du badge " & txtBadge.Text & " ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim fileCard As String = GetFileCard()
            Dim fileName As String = System.IO.Path.GetFileName(fileCard)
            ' The folder comes from the fourth character of the file name, so "00012345.card"
            ' gives "BASE\CARD1". The card name is at least 4 characters here, because the input
            ' is checked for length or padded to 8.
            Dim folder As String = "BASE\CARD" & fileName.Substring(3, 1)

            ' The handler is attached before sending so that a fast reply is not missed.
            AddHandler Me._Socket.Receive, AddressOf _Socket_Receive

            ' The directory command is queued first so the target folder exists before the file
            ' transfer runs.
            _Socket.Commandes.Add(New Materiel.Fichier(Materiel.Fichier.EnumSousFonction.CreateDir, folder, "", False))
            _Socket.Commandes.Add(New Materiel.Fichier(Materiel.Fichier.EnumSousFonction.SendFile, fileCard, folder & "\" & fileName, False))

            _Socket.SendCommandesFichier(-1)

        End If

    End Sub

#End Region

#Region "Gestion du socket"

    ''' <summary>
    ''' This runs on the first reply of any kind, since e is never inspected.
    ''' </summary>
    Private Sub _Socket_Receive(sender As Object, e As Serveur.ReceiveEventArgs)

        'on retire le handler sur la réception de données :
        RemoveHandler _Socket.Receive, AddressOf _Socket_Receive

        MessageBox.Show("Fichier envoyé.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

#End Region

#Region "Gestion de la version du firmware"

    ''' <summary>
    ''' Both strings are split on "b" and ".", and the first three parts are joined into one number.
    ''' For example, "1.0.5b0" gives {"1","0","5","0"}, so the main value is 105 and the sub value
    ''' is 0. The main values are compared first, then the sub values when the main values are
    ''' equal. An empty firmware string returns False, and fewer than three parts leave the main
    ''' value at 0.
    ''' </summary>
    Private Function IsVersionSoftSupOrEqual(ByVal version As String) As Boolean
        Dim version1 As String = _versionFirmware.ToLower
        Dim version2 As String = version.ToLower
        Dim sousVer1 As Integer = 0
        Dim bigVer1 As Integer = 0
        Dim sousVer2 As Integer = 0
        Dim bigVer2 As Integer = 0

        If version1.Equals("") Then
            Return False
        End If

        Dim taV1 As String() = version1.Split(New Char() {"b"c, "."c})
        If taV1.Length > 2 Then
            sousVer1 = 0
            bigVer1 = CInt(taV1(0) & taV1(1) & taV1(2))
        End If
        If taV1.Length > 3 Then
            sousVer1 = CInt(taV1(taV1.Length - 1))
        End If

        Dim taV2 As String() = version2.Split(New Char() {"b"c, "."c})
        If taV2.Length > 2 Then
            sousVer2 = 0
            bigVer2 = CInt(taV2(0) & taV2(1) & taV2(2))
        End If
        If taV2.Length > 3 Then
            sousVer2 = CInt(taV2(taV2.Length - 1))
        End If

        Return bigVer1 > bigVer2 OrElse (bigVer2 = bigVer1 AndAlso sousVer1 >= sousVer2)
    End Function
#End Region

#Region "Méthodes du formulaire"

    Private Function IsSaisieValide() As Boolean
        ' Only the length is checked, so the content of the badge number is not validated.
        If txtBadge.Text.Length < 4 Then
            MessageBox.Show("Le numéro de badge doit comporter au mois 4 caractères", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function

    Private Function GetFileCard() As String
        Dim fileName As String = System.IO.Path.GetTempPath()
        Dim replaceCaract As String
        Dim versionFirmwareSuperieureOuEgaleA1005 As Boolean = IsVersionSoftSupOrEqual("1.0.5b0")
        Dim versionFirmwareSuperieureOuEgaleA2 As Boolean = IsVersionSoftSupOrEqual("2.0.0b0")
        Dim strCard As String

        ' Firmware 1.0.5 or later fills the rights columns with "d", while older firmware gets
        ' "0".
        If versionFirmwareSuperieureOuEgaleA1005 Then
            replaceCaract = "d"

        Else
            replaceCaract = "0"

        End If

        If optVELRELIA.Checked Then
            ' The badge is left-padded to 8 zeros and encoded with the selected coding, and the
            ' result is padded to 8 again to form the file name.
            Dim codeBadge As String = VELRELIA.Passe.Codage.CoderCarte(txtBadge.Text.PadLeft(8, "0"c), cboCodage.SelectedItem.ToString)
            fileName &= codeBadge.PadLeft(8, "0"c) & ".card"
        Else
            fileName &= txtBadge.Text & ".card"
        End If

        ' Three 672-character columns are written, plus a fourth column on firmware 2.0.0 or
        ' later. The columns use the firmware fill character when optPermis is checked and "6"
        ' otherwise.
        If Me.optPermis.Checked Then
            strCard = StrDup(672, replaceCaract) & ";" &
                StrDup(672, replaceCaract) & ";" &
                StrDup(672, replaceCaract) & ";"
            If versionFirmwareSuperieureOuEgaleA2 Then
                'ajout de la colonne des heures de la cantine
                strCard &= StrDup(672, replaceCaract) & ";"
            End If

        Else
            strCard = StrDup(672, "6") & ";" &
                StrDup(672, "6") & ";" &
                StrDup(672, "6") & ";"
            If versionFirmwareSuperieureOuEgaleA2 Then
                'ajout de la colonne des heures de la cantine
                strCard &= StrDup(672, "6") & ";"
            End If
        End If

        ' Five two-digit counts are appended, so a value of 3 becomes "03;" five times.
        If versionFirmwareSuperieureOuEgaleA1005 Then
            'ajout du nombre de passage associés aux cases K P Q R V :
            strCard &= numPassages.Value.ToString("00") & ";"
            strCard &= numPassages.Value.ToString("00") & ";"
            strCard &= numPassages.Value.ToString("00") & ";"
            strCard &= numPassages.Value.ToString("00") & ";"
            strCard &= numPassages.Value.ToString("00") & ";"
        End If


        ' ajout du nom du joueur
        strCard &= "NOMTEST Prénomtest (DIVISION);"

        'ajout de la chaine du solde
        strCard &= "Solde: " & "10,20 Euros" & ";"

        'ajout du détail du solde
        strCard &= "  soit 2 repas restant"


        ' Any earlier file with the same name in the temp folder is overwritten.
        System.IO.File.WriteAllText(fileName, strCard, System.Text.Encoding.Default)

        Return fileName

    End Function

#End Region

   
    ''' <summary>
    ''' The pass count can only be edited while optPermis is checked, which matches the branch of
    ''' GetFileCard that uses the firmware fill character.
    ''' </summary>
    Private Sub optPermis_CheckedChanged(sender As Object, e As EventArgs) Handles optPermis.CheckedChanged
        numPassages.Enabled = optPermis.Checked
    End Sub
End Class
