' A Windows form that builds one LED strip command (LedWs) and sends it to the controller at IP
' through SocketMirozo. It can also import and export the command as a .led file. The radio
' buttons and check boxes hold the whole command state; sending, encoding and decoding all read or
' write those controls, so a loaded file is simply shown in the form. Matrix mode replaces the
' colour settings with the 49 LEDs drawn in crtlMatriceDAP. The .led file is an 11-character ASCII
' header followed by three bytes per LED.
Imports System.IO
Imports Mirozo
Imports Mirozo.Serveur
Imports Mirozo.Materiel

Public Class frmLedWs
    ''' <summary>
    ''' Permet de spécifier Ip gestion des commandes
    ''' </summary>
    Public Property IP As String = ""

    ''' <summary>
    ''' Path of a .led file to load when the form opens. When it is set, export proposes this same
    ''' file and closes the form after a successful save.
    ''' </summary>
    Public Property FileName As String = ""

    Private Sub frmLed_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Passing optCouleurUnique as sender puts the labels into single-colour layout before
            ' any file is decoded.
            optCouleurUnique_CheckedChanged(optCouleurUnique, Nothing)
            lblIp.Text = IIf(_IP.Equals(""), "", "(" & _IP & ")")
            If Not _FileName.Equals("") Then
                DecodeFileLed(_FileName)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub cmdFermer_Click(sender As Object, e As EventArgs) Handles cmdFermer.Click
        Close()
    End Sub


    Private Sub cmdEnvoyer_Click(sender As Object, e As EventArgs) Handles cmdEnvoyer.Click

        Dim led As LedWs = Nothing
        ' Gets the socket for this IP; the command is queued on it at the end of this handler.
        Dim soc As SocketMirozo = SocketMirozo.GetInstance(_IP)
        Dim anim As LedWs.EnumAnimation = LedWs.EnumAnimation.AUCUN

        ' optAnimFixe has no branch of its own and falls through to AUCUN.
        If optAnimClignottant.Checked Then
            anim = LedWs.EnumAnimation.CLIGNOTTEMENT
        ElseIf optAnimChenillard.Checked Then
            anim = LedWs.EnumAnimation.CHENILLARD_DROIT
        ElseIf optAnimAllerRetour.Checked Then
            anim = LedWs.EnumAnimation.ALLER_RETOUR
        ElseIf optAnimChenillardInv.Checked Then
            anim = LedWs.EnumAnimation.CHENILLARD_GAUCHE
        ElseIf optAnimDapCroix.Checked Then
            anim = LedWs.EnumAnimation.CROIX
        ElseIf optAnimDapFleche.Checked Then
            anim = LedWs.EnumAnimation.FLECHE
        Else
            If chkMatriceDAP.Checked Then
                anim = LedWs.EnumAnimation.AUCUN
            Else
                anim = LedWs.EnumAnimation.AUCUN
            End If
        End If

        If chkMatriceDAP.Checked Then


            Dim listdp = crtlMatriceDAP.GetDataLeds()

            ' On force le nombre de LED à 49
            led = New LedWs(anim, listdp,
            New Sortie.InfosSortie(Convert.ToInt32(numTempo.Value), 0, Convert.ToInt32(numRepetition.Value)), 49, chkStayOn.Checked)
        Else

            ' In single-colour mode the start colour is also passed as the end colour, so no
            ' gradient results.
            led = New LedWs(anim, lblStartColor.BackColor, _
                                IIf(optCouleurUnique.Checked, lblStartColor.BackColor, lblEndColor.BackColor),
                                New Sortie.InfosSortie(Convert.ToInt32(numTempo.Value), 0, Convert.ToInt32(numRepetition.Value)), Convert.ToInt32(numNombreLED.Value), chkStayOn.Checked)
        End If

        ' The command is queued on the socket first and then sent; the meaning of the two send
        ' arguments is defined by SocketMirozo.
        soc.Commandes.Add(led)
        soc.SendCommandesSortie(False, -1)
    End Sub


    Private Sub lblStartColor_Click(sender As Object, e As EventArgs) Handles lblStartColor.Click
        ColorDialog.FullOpen = True
        ' The dialog starts on the label's current colour, so cancelling it leaves the label
        ' colour as it was.
        ColorDialog.Color = lblStartColor.BackColor
        ColorDialog.ShowDialog()
        lblStartColor.BackColor = ColorDialog.Color
    End Sub


    Private Sub lblEndColor_Click(sender As Object, e As EventArgs) Handles lblEndColor.Click
        ColorDialog.FullOpen = True
        ColorDialog.Color = lblEndColor.BackColor
        ColorDialog.ShowDialog()
        lblEndColor.BackColor = ColorDialog.Color
    End Sub


    Private Sub optCouleurUnique_CheckedChanged(sender As Object, e As EventArgs) Handles optCouleurUnique.CheckedChanged, optCouleurDegrade.CheckedChanged
        ' This branches on the sender's name, not on its Checked value, so the layout follows
        ' whichever of the two buttons raised the event last.
        If sender.name = "optCouleurUnique" Then
            lblStart.Text = "Couleur:"
            lblEnd.Visible = False
            lblEndColor.Visible = False
        Else
            lblStart.Text = "Départ:"
            lblEnd.Visible = True
            lblEndColor.Visible = True
        End If

    End Sub

    Private Sub cmdImporter_Click(sender As Object, e As EventArgs) Handles cmdImporter.Click
        Dim dlg As New OpenFileDialog With {
            .Title = "Fichier LED",
            .Filter = "Fichier LED (*.led)|*.led"
        }

        If dlg.ShowDialog() = DialogResult.OK Then
            Try
                DecodeFileLed(dlg.FileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

        End If
    End Sub

    Private Sub cmdExporter_Click(sender As Object, e As EventArgs) Handles cmdExporter.Click
        Dim dlg As New SaveFileDialog With {
                .Title = "Fichier LED",
                .Filter = "Fichier LED (*.led)|*.led"
            }
        Dim closeAfterSave As Boolean = False
        If Not _FileName.Equals("") Then
            dlg.InitialDirectory = System.IO.Path.GetDirectoryName(_FileName)
            dlg.FileName = System.IO.Path.GetFileName(_FileName)
            closeAfterSave = True
        End If


        If dlg.ShowDialog() = DialogResult.OK Then
            Try
                EncodeFileLed(dlg.FileName)
                If closeAfterSave Then
                    Me.Close()
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try
        End If
    End Sub

    Private Sub chkMatriceDAP_CheckedChanged(sender As Object, e As EventArgs) Handles chkMatriceDAP.CheckedChanged

        crtlMatriceDAP.Visible = chkMatriceDAP.Checked
        cmdEffacerMatrice.Visible = chkMatriceDAP.Checked

        numNombreLED.Enabled = Not chkMatriceDAP.Checked
        pnlColor.Visible = Not chkMatriceDAP.Checked
        optAnimChenillard.Visible = Not chkMatriceDAP.Checked
        optAnimChenillardInv.Visible = Not chkMatriceDAP.Checked
        optAnimAllerRetour.Visible = Not chkMatriceDAP.Checked
        optAnimDapCroix.Visible = Not chkMatriceDAP.Checked
        optAnimDapFleche.Visible = Not chkMatriceDAP.Checked

        ' Checking the matrix box forces fixed animation and 49 LEDs. DecodeFileLed relies on this
        ' and sets the animation only after switching modes.
        If chkMatriceDAP.Checked Then
            optAnimFixe.Checked = True
            numNombreLED.Value = 49
            grpColor.Enabled = True
        End If

    End Sub

    Private Sub cmdEffacerMatrice_Click(sender As Object, e As EventArgs) Handles cmdEffacerMatrice.Click
        crtlMatriceDAP.Effacer()
    End Sub

    Private Sub optAnimDapCroix_Click(sender As Object, e As EventArgs) Handles optAnimDapCroix.Click, optAnimFixe.Click, optAnimDapFleche.Click, optAnimChenillard.Click, optAnimChenillardInv.Click, optAnimAllerRetour.Click
        Dim anim As RadioButton = sender
        Dim nb As Boolean = True
        ' Cross and arrow need exactly 49 LEDs, so they force that count and lock the count and
        ' colour controls. Any other animation unlocks them.
        If anim.Name.Equals("optAnimDapCroix") OrElse anim.Name.Equals("optAnimDapFleche") Then
            If anim.Checked Then
                numNombreLED.Value = 49
            End If
            nb = Not anim.Checked
        End If

        numNombreLED.Enabled = nb
        grpColor.Enabled = nb
        ' Stay-on is enabled only for the two chase animations and back-and-forth.
        chkStayOn.Enabled = optAnimAllerRetour.Checked OrElse optAnimChenillard.Checked OrElse optAnimChenillardInv.Checked


    End Sub

    ''' <summary>
    ''' Decoder le fichier LedWs
    ''' </summary>
    Private Sub DecodeFileLed(fileName As String)
        Dim colorA As Color
        Dim colorB As Color

        ' Charger le fichier
        Dim list As New List(Of Byte)
        list.AddRange(File.ReadAllBytes(fileName))

        ' Header layout: 2-digit animation, 4-digit tempo, 4-digit repetitions, then a 1-character
        ' stay flag. Example: "02025000031" gives animation 2, tempo 250, 3 repetitions and stay
        ' on. A file shorter than 11 bytes makes GetString throw, and the callers show that in a
        ' message box.
        Dim header As String = System.Text.Encoding.ASCII.GetString(list.ToArray(), 0, 11)
        If header.Length = 11 Then
            Dim anim As String = header.Substring(0, 2)
            Dim tempo As String = header.Substring(2, 4)
            Dim rep As String = header.Substring(6, 4)
            Dim stay As String = header.Substring(10, 1)
            ' Only the LED bytes are left after this, so list.Count / 3 below is the LED count.
            list.RemoveRange(0, 11)


            ' Toutes les LED et matrice 7 * 21 = 147
            If list.Count = 147 Then

                ' Checking the box runs chkMatriceDAP_CheckedChanged, which shows the matrix
                ' control. DoEvents lets the form process those changes before the LEDs are
                ' loaded.
                chkMatriceDAP.Checked = True
                Application.DoEvents()
                crtlMatriceDAP.LoadLeds(list)

            Else
                If chkMatriceDAP.Checked Then
                    chkMatriceDAP.Checked = False
                End If

                ' Byte i is green, i+1 red and i+2 blue. colorA comes from the first triple, and
                ' colorB is overwritten by each later triple, so it ends as the last one. A byte
                ' count that is not a multiple of three throws when it indexes past the end.
                For i As Integer = 0 To list.Count - 1 Step 3
                    If i = 0 Then
                        colorA = Color.FromArgb(list.Item(i + 1), list.Item(i), list.Item(i + 2))
                    Else
                        colorB = Color.FromArgb(list.Item(i + 1), list.Item(i), list.Item(i + 2))
                    End If
                Next
            End If

            ' "00", or any number from 7 up, selects fixed. A non-numeric field makes CInt throw.
            Select Case CInt(anim)
                Case 1
                    optAnimClignottant.Checked = True
                Case 2
                    optAnimChenillard.Checked = True
                Case 3
                    optAnimAllerRetour.Checked = True
                Case 4
                    optAnimChenillardInv.Checked = True
                Case 5
                    optAnimDapCroix.Checked = True
                Case 6
                    optAnimDapFleche.Checked = True
                Case Else
                    optAnimFixe.Checked = True
            End Select

            numRepetition.Value = CInt(rep)
            numTempo.Value = CInt(tempo)
            ' For example, 147 data bytes give 49 LEDs.
            numNombreLED.Value = list.Count / 3
            lblStartColor.BackColor = colorA
            lblEndColor.BackColor = colorB
            chkStayOn.Checked = (stay = "1")
            ' In matrix mode both colours keep their default value, so they compare equal and
            ' single colour is selected.
            optCouleurUnique.Checked = colorA = colorB

        Else
            Throw New Exception("Entête du fichier non valide.")
        End If


    End Sub

    Private Sub EncodeFileLed(fileName As String)
        ' Générer entete
        Dim entete As String = ""
        ' The codes here are the inverse of the Select Case in DecodeFileLed, so a file written
        ' here reads back to the same choice.
        If optAnimClignottant.Checked Then
            entete = "01"
        ElseIf optAnimChenillard.Checked Then
            entete = "02"
        ElseIf optAnimAllerRetour.Checked Then
            entete = "03"
        ElseIf optAnimChenillardInv.Checked Then
            entete = "04"
        ElseIf optAnimDapCroix.Checked Then
            entete = "05"
        ElseIf optAnimDapFleche.Checked Then
            entete = "06"
        Else
            entete = "00"
        End If
        ' Both numbers are zero-padded to four digits (250 becomes "0250"), keeping the header at
        ' exactly 11 characters.
        entete &= numTempo.Value.ToString("0000")
        entete &= numRepetition.Value.ToString("0000")
        entete &= IIf(chkStayOn.Checked, "1", "0")

        ' Générer data
        Dim list As List(Of Byte)

        ' In gradient mode the end colour label is used even when single colour is selected. The
        ' file then stores the label colours, and a hidden end colour may differ from the start
        ' colour.
        If chkMatriceDAP.Checked Then
            list = crtlMatriceDAP.GetDataLeds()
        Else

            list = New LedWs(LedWs.EnumCouleur.CUSTOM, Convert.ToInt32(numNombreLED.Value)).GetDegrade(lblStartColor.BackColor, lblEndColor.BackColor, Convert.ToInt32(numNombreLED.Value))
        End If


        ' Concatener entete + data
        list.InsertRange(0, System.Text.Encoding.ASCII.GetBytes(entete))

        ' Ecrire le fichier
        File.WriteAllBytes(fileName, list.ToArray())
    End Sub

End Class
