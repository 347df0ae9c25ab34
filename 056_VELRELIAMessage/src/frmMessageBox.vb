Public Class frmMessageBox

#Region "Propriétés publiques"

    Public Property NomEtablissement() As String
    Public Property Code2p5() As String
    ''' <summary>
    ''' Seconds before the dialog closes itself through AcceptButton; 0 turns the countdown off.
    ''' </summary>
    Public Property TimeBeforeClose() As Integer
    ''' <summary>
    ''' A non-empty value shows the error report link.
    ''' </summary>
    Public Property VersionTS() As String

#End Region

#Region "Variables privées"

    Dim Titre As String
    Dim tmrClose As New Timer 'timer pour la fermeture auto 

#End Region

#Region "Constantes publiques"

    ''' <summary>
    ''' Shared by all instances. It goes up at the end of Load and down in Closed, and any value
    ''' above 0 turns on stacking.
    ''' </summary>
    Public Shared NbMessageBoxOuvertes As Integer = 0 'Nb de MessageBox en cours d'utilisation

    Private Const C_DECALAGE_INSTANCE As Integer = 20 'Décalage sur le top et le left d'une messagebox

    Private Const C_LARGEUR_MESSAGE_MAX As Integer = 630 'Largeur max du message (en nb de pixel)
    Private Const C_ESPACE_HAUT As Integer = 16 'Epaisseur de la bande haute
    Private Const C_ESPACE_CENTRE As Integer = 20 'Epaisseur de l'espace entre le texte et les boutons
    Private Const C_ESPACE_BAS As Integer = 16 'Epaisseur de la bande basse
    Private Const C_ESPACE_GAUCHE As Integer = 16 'Epaisseur de la bande gauche
    Private Const C_ESPACE_MILIEU As Integer = 16 'Epaisseur de la bande entre l'image et le msg
    Private Const C_ESPACE_DROIT As Integer = 16 'Epaisseur de la bande droite
    Private Const C_ESPACE_BOUTON As Integer = 21 'Epaisseur de la bande entre les boutons

    Private Const C_RATIO_HAUTEUR_BOUTON As Double = 2.8 'Rapport hauteur du bouton par rapport à son  caractère
    Private Const C_RATIO_LARGEUR_BOUTON As Double = 10.3 'Rapport largeur du bouton par rapport à son  caractère

    Private Const C_MAIL_FROM As String = "@velrelia.fr"
    Private Const C_MAIL_PSW As String = "<MOT_DE_PASSE>"

    Private Const MSG_TAILLE_MAX As Integer = 1000

#End Region

#Region "Variables privées"

    Private Shared DerniereOuverteTop As Integer = 0
    Private Shared DerniereOuverteLeft As Integer = 0

#End Region

    Private Sub frmMessageBox_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed

        NbMessageBoxOuvertes -= 1

        'on arrête le timer de fermeture
        tmrClose.Stop()

    End Sub

    Private Sub frmMessageBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim PtrPictureboxUtilisee As PictureBox

        Dim hauteurMax As Integer
        Dim LargeurBoutons As Integer
        Dim LargeurMsg As Integer
        Dim largeurImage As Integer
        Dim hauteurImage As Integer

        Dim LigneATraiter As String

        Dim i As Integer

        ' LigneATraiter holds the line being built. Text is rewrapped only when the auto-sized
        ' label is wider than 630 px. A word that overflows starts the next line. A single word
        ' wider than 630 px still gets a line of its own, and when the first word alone overflows,
        ' an empty first line is added.
        LigneATraiter = ""

        'récupération du titre de la FCT
        Titre = Me.Text

        '*** TRAITEMENT DU LABEL (pour couper en plusieurs lignes
        '*** le label lorsqu'il est trop long

        'S'il est trop long
        If lblText.Width > C_LARGEUR_MESSAGE_MAX Then

            'On sépare en mot sur les espaces
            Dim ChaineSeparee As String() = lblText.Text.Split(CType(" ", Char()))

            'On efface le contenu du label
            lblText.Text = ""

            'On recompose le message en retournant une nouvelle ligne en fonction de la largeur disponible
            For i = 0 To ChaineSeparee.Length - 1

                'recup du message à chaque tour de boucle
                LigneATraiter = LigneATraiter & ChaineSeparee(i) & " "

                'S'il dépasse la largeur dispo, on retourne une ligne
                If Me.CreateGraphics().MeasureString(LigneATraiter, lblText.Font, C_LARGEUR_MESSAGE_MAX).Width > C_LARGEUR_MESSAGE_MAX Then
                    'on ajoute la ligne, sans le dernier mot, dans le label
                    lblText.Text = lblText.Text & LigneATraiter.Substring(0, LigneATraiter.Length - ChaineSeparee(i).Length - 1).TrimEnd() & vbNewLine

                    'On reprend la ligne suivante avec le mot qui dépasse
                    LigneATraiter = ChaineSeparee(i) & " "

                End If

            Next

            'on ajoute le message dans le label
            lblText.Text = lblText.Text & LigneATraiter & vbNewLine

        End If

        '*** FIN DU TRAITEMENT DU LABEL

        '*** TRAITEMENT DE L'IMAGE

        'Si aucune image n'est affichée on considere que la largeur d'image
        'vaut 0 puisqu'il n'y a pas d'image à afficher

        'Recuperer la pictureBox utilisée et initialisation de WidthImage et HeigthImage
        If imgAsterisk.Visible Then
            PtrPictureboxUtilisee = imgAsterisk
        ElseIf imgError.Visible Then
            PtrPictureboxUtilisee = imgError
        ElseIf imgExclamation.Visible Then
            PtrPictureboxUtilisee = imgExclamation
        ElseIf imgHand.Visible Then
            PtrPictureboxUtilisee = imgHand
        ElseIf imgInformation.Visible Then
            PtrPictureboxUtilisee = imgInformation
        ElseIf imgQuestion.Visible Then
            PtrPictureboxUtilisee = imgQuestion
        ElseIf imgStop.Visible Then
            PtrPictureboxUtilisee = imgStop
        ElseIf imgWarning.Visible Then
            PtrPictureboxUtilisee = imgWarning
        ElseIf imgPerso.Visible Then
            PtrPictureboxUtilisee = imgPerso
        Else
            PtrPictureboxUtilisee = Nothing
        End If 'Fin du choix de l'image

        ' Only the first visible picture box, in the order above, is laid out.
        If Not PtrPictureboxUtilisee Is Nothing Then

            'Positionnement de l'image dans le formulaire (recouvert ensuite par le label)
            PtrPictureboxUtilisee.Top = C_ESPACE_HAUT
            PtrPictureboxUtilisee.Left = C_ESPACE_GAUCHE

            ' The width includes the 16 px gap before the text, e.g. a 70 px image gives 86, and
            ' the text then starts at 16 + 86 = 102.
            largeurImage = PtrPictureboxUtilisee.Width + C_ESPACE_MILIEU
            hauteurImage = PtrPictureboxUtilisee.Height
        Else
            largeurImage = 0
            hauteurImage = 0
        End If

        '*** FIN DU TRAITEMENT DE L'IMAGE

        '*** DEBUT DU DESSIN
        'Placement du label accueillant le texte
        lblText.Top = C_ESPACE_HAUT
        lblText.Left = C_ESPACE_GAUCHE + largeurImage

        'Dimension des boutons par rapport à la grosseur du caractère
        cmdBouton1.Height = CInt(cmdBouton1.Font.Size * C_RATIO_HAUTEUR_BOUTON)
        ' At 8.25 pt the height is CInt(23.1) = 23 and the width (below) is CInt(84.975) = 85.
        cmdBouton2.Height = CInt(cmdBouton2.Font.Size * C_RATIO_HAUTEUR_BOUTON)
        cmdBouton3.Height = CInt(cmdBouton3.Font.Size * C_RATIO_HAUTEUR_BOUTON)
        cmdDetail.Height = CInt(cmdDetail.Font.Size * C_RATIO_HAUTEUR_BOUTON)

        cmdBouton1.Width = CInt(cmdBouton1.Font.Size * C_RATIO_LARGEUR_BOUTON)
        cmdBouton2.Width = CInt(cmdBouton2.Font.Size * C_RATIO_LARGEUR_BOUTON)
        cmdBouton3.Width = CInt(cmdBouton3.Font.Size * C_RATIO_LARGEUR_BOUTON)
        cmdDetail.Width = CInt(cmdDetail.Font.Size * C_RATIO_LARGEUR_BOUTON)

        '*** Largeur minimale du contenu du formulaire

        LargeurMsg = largeurImage + lblText.Width

        'On rajoute les marges latérales
        LargeurMsg = LargeurMsg + C_ESPACE_GAUCHE + C_ESPACE_DROIT

        'Calcul de la largeur maximale des boutons
        LargeurBoutons = cmdBouton1.Width

        If cmdBouton2.Visible Then
            LargeurBoutons = LargeurBoutons + C_ESPACE_BOUTON + cmdBouton2.Width
        End If

        If cmdBouton3.Visible Then
            LargeurBoutons = LargeurBoutons + C_ESPACE_BOUTON + cmdBouton3.Width
        End If

        'On rajoute les marges latérales
        LargeurBoutons = LargeurBoutons + 16 + 16

        'Est-ce que la largeur minimale du label/image est plus grande que la largeur minimale du formulaire ?
        If LargeurBoutons > LargeurMsg Then
            'réactualisation de la largeur du formulaire
            Me.Width = Me.Width - Me.ClientSize.Width + LargeurBoutons
        Else
            'réactualisation de la largeur du formulaire
            Me.Width = Me.Width - Me.ClientSize.Width + LargeurMsg
        End If

        'Hauteur maximale = hauteurTexte ou hauteurImage suivant la plus grande des deux
        If hauteurImage > lblText.Height Then
            hauteurMax = hauteurImage

            'Si la hauteur maximale est la hauteur de l'image
            'Ajuster le texte en fonction
            If Not PtrPictureboxUtilisee Is Nothing Then
                lblText.Top = PtrPictureboxUtilisee.Top + CInt((PtrPictureboxUtilisee.Height - lblText.Height) / 2)
            End If

        Else
            hauteurMax = lblText.Height
            'Si la hauteur maximale est la hauteur du texte
            'Ajuster l'image en fonction
            If Not PtrPictureboxUtilisee Is Nothing Then
                PtrPictureboxUtilisee.Top = lblText.Top + CInt((lblText.Height - PtrPictureboxUtilisee.Height) / 2)
            End If

        End If

        'Calcul de la position des boutons (On les aligne horizontalement)
        cmdBouton1.Left = (Me.Width - LargeurBoutons) \ 2 + 16
        ' LargeurBoutons includes the 16 px left margin, so adding 16 back centres the button
        ' group.
        cmdBouton1.Top = C_ESPACE_HAUT + hauteurMax + C_ESPACE_CENTRE

        If cmdBouton2.Visible Then
            cmdBouton2.Left = cmdBouton1.Left + cmdBouton1.Width + C_ESPACE_BOUTON 'On leur laisse une bande entre eux
            cmdBouton2.Top = C_ESPACE_HAUT + hauteurMax + C_ESPACE_CENTRE
        End If

        If cmdBouton3.Visible Then
            ' Button 3 is placed after button 2, so buttons are expected to be made visible in
            ' order.
            cmdBouton3.Left = cmdBouton2.Left + cmdBouton2.Width + C_ESPACE_BOUTON 'On leur laisse une bande entre eux
            cmdBouton3.Top = C_ESPACE_HAUT + hauteurMax + C_ESPACE_CENTRE
        End If

        If cmdDetail.Visible Then
            cmdDetail.Left = Me.ClientSize.Width - cmdDetail.Width - 16
            ' This sits 4 px lower than the checkbox on the same row, because C_ESPACE_CENTRE (20)
            ' replaces the last C_ESPACE_BAS (16).
            cmdDetail.Top = C_ESPACE_HAUT + hauteurMax + C_ESPACE_BAS + cmdBouton1.Height + C_ESPACE_CENTRE
        End If

        If cmdDetail.Visible Then
            txtDetail.Width = Me.ClientSize.Width - C_ESPACE_GAUCHE - C_ESPACE_DROIT
            txtDetail.Left = C_ESPACE_GAUCHE
            txtDetail.Top = cmdDetail.Top + cmdDetail.Height + C_ESPACE_BAS
        End If

        '***Checkbox 1
        'S'il y a une checkbox, on la place sous les boutons
        If CheckBox1.Visible Then
            ' This leaves room on the same row for the Détail button plus a 20 px gap.
            CheckBox1.Width = Me.ClientSize.Width - cmdDetail.Width - C_ESPACE_GAUCHE - C_ESPACE_DROIT - 20
            CheckBox1.Height = cmdDetail.Height
            CheckBox1.Left = C_ESPACE_GAUCHE
            CheckBox1.Top = C_ESPACE_HAUT + hauteurMax + C_ESPACE_BAS + cmdBouton1.Height + C_ESPACE_BAS
        End If

        If _VersionTS <> "" Then
            lnkEnvoyerRapport.Left = lnkEnvoyerRapport.Left
            ' Placed 15 px below the checkbox top whether or not the checkbox is shown.
            lnkEnvoyerRapport.Top = CheckBox1.Top + 15
            lnkEnvoyerRapport.Visible = True
        End If

        'Reajustement de la hauteur du formulaire en fonction des composants qu'il contient
        Me.Height = Me.Height - Me.ClientSize.Height + C_ESPACE_HAUT + hauteurMax + C_ESPACE_CENTRE + cmdBouton1.Height + C_ESPACE_BAS

        If cmdDetail.Visible Or CheckBox1.Visible Then

            ' One extra row for the Détail button or the checkbox. The detail pane starts hidden
            ' and its height is added only when it is toggled open.
            Me.Height = Me.Height + C_ESPACE_BAS + cmdDetail.Height

        End If

        'positionnement du formulaire à l'ouverture
        Me.Left = (Affichage.Affichage.GetScreenResolution().Width - Me.Width) \ 2
        Me.Top = (Affichage.Affichage.GetScreenResolution().Height - Me.Height) \ 2

        'on décale le form si d'autres MessageBox sont ouvertes
        If NbMessageBoxOuvertes > 0 Then
            ' While other dialogs are open, each new one is offset 20 px right and down from the
            ' last one opened, e.g. (400, 300) becomes (420, 320). If that would overflow the
            ' working area, that axis keeps the last position.
            Me.Left = DerniereOuverteLeft + C_DECALAGE_INSTANCE
            Me.Top = DerniereOuverteTop + C_DECALAGE_INSTANCE

            'si la fenetre n'est plus visible  à l'écran, on réinitialise la position
            If Me.Left + Me.Width > SystemInformation.WorkingArea.Width Then
                Me.Left = DerniereOuverteLeft
            End If
            If Me.Top + Me.Height > SystemInformation.WorkingArea.Height Then
                Me.Top = DerniereOuverteTop
            End If
        End If

        ' This is recorded even for the first dialog, so the next one stacks from it.
        DerniereOuverteLeft = Me.Left
        DerniereOuverteTop = Me.Top

        'Référencement permanent de la fenetre
        Me.TopMost = True

        'on affiche le temps d'attente en fonction du BeforeClose
        If Not _TimeBeforeClose = 0 Then
            Me.Text = Titre & " (" & _TimeBeforeClose & ")"
            'on lance le timerClose
            AddHandler tmrClose.Tick, AddressOf tmrClose_Tick
            ' The interval is 1000 ms, so each tick is one second and TimeBeforeClose is a count
            ' of seconds.
            tmrClose.Interval = MSG_TAILLE_MAX
            tmrClose.Start()
        End If

        'ajout d'une instance à la variable d'incrément
        NbMessageBoxOuvertes += 1

    End Sub

    Private Sub cmdDetail_Click(sender As Object, e As EventArgs) Handles cmdDetail.Click

        If txtDetail.Visible Then
            txtDetail.Visible = False
            ' Must mirror the growth below, so that two clicks give back the original height.
            Me.Height = Me.Height - C_ESPACE_CENTRE - txtDetail.Height
        Else
            txtDetail.Visible = True
            Me.Height = Me.Height + C_ESPACE_CENTRE + txtDetail.Height
        End If

    End Sub

    Private Sub lnkEnvoyerRapport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEnvoyerRapport.LinkClicked

        ' This stops the "Expect: 100-continue" header being sent with the web service request.
        ' The setting applies to the whole process.
        System.Net.ServicePointManager.Expect100Continue = False

        Dim _WSTS As New TS_WebService.WebServiceTS
        Dim RMBox As Resources.ResourceManager
        Dim frmDetailErreur As New VELRELIA.Message.frmDetailErreur
        Dim messageAEnvoyer As String = ""
        Dim UserNom As String = ""
        Dim detailErreur As String = ""

        RMBox = New Resources.ResourceManager("VELRELIA.Ressources.MessageBox", GetType(Ressources.Ressources).Assembly)

        ' 
        ' fenetre de saisie du nom d'utilisateur et detail d'erreur
        '
        If frmDetailErreur.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            UserNom = frmDetailErreur.txtNom.Text.Trim
            detailErreur = frmDetailErreur.txtDetail.Text.Trim
        End If

        ' A cancelled dialog or a blank name falls back to the Windows session name.
        If UserNom.Length = 0 Then
            UserNom = "Session '" & My.User.Name & "'"
        End If

        messageAEnvoyer = messageAEnvoyer & "Utilisateur : " & UserNom & vbCrLf & vbCrLf
        messageAEnvoyer = messageAEnvoyer & "PC : " & My.Computer.Name & vbCrLf & vbCrLf
        messageAEnvoyer = messageAEnvoyer & "Détail : " & detailErreur & vbCrLf & vbCrLf
        messageAEnvoyer = messageAEnvoyer & "Pile :" & vbCrLf & Me.txtDetail.Text.Trim

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.cAttendre)

        ' The report is cut to at most 999 characters. The stack comes last, so it is the part
        ' that gets cut: a 1500-character report keeps its header lines and only the start of the
        ' stack.
        messageAEnvoyer = messageAEnvoyer.Substring(0, Math.Min(messageAEnvoyer.Length, 999))

        ' Only the reply "1" counts as success. The result text replaces the stack in txtDetail.
        If _WSTS.MailAnomalie(_NomEtablissement, _Code2p5 & C_MAIL_FROM, "Rapport Erreur TS.NET " & _VersionTS & " (logiciel " & System.Windows.Forms.Application.ProductName & ")", messageAEnvoyer, C_MAIL_PSW) = "1" Then
            Me.txtDetail.Text = RMBox.GetString("RapportOK")
            lnkEnvoyerRapport.Visible = False

        Else
            Me.txtDetail.Text = RMBox.GetString("RapportKO")
        End If

        ' The pane is opened through the Détail handler so the form height stays in step with the
        ' pane's visibility.
        If Not txtDetail.Visible = True Then
            cmdDetail.PerformClick()
        End If

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.cNormal)

    End Sub

    Private Sub tmrClose_Tick(sender As Object, e As EventArgs)

        'decrementation du timer d'affichage
        _TimeBeforeClose -= 1

        Me.Text = Titre & " (" & _TimeBeforeClose & ")"

        ' The timer stops only when the count reaches exactly 0, so the countdown expects a
        ' positive starting value.
        If _TimeBeforeClose = 0 Then
            'arret du timer 
            tmrClose.Stop()
            ' AcceptButton must be set whenever TimeBeforeClose is non-zero, because the countdown
            ' ends by clicking it and the dialog closes with that button's result.
            Me.AcceptButton.PerformClick()
        End If

    End Sub

End Class
