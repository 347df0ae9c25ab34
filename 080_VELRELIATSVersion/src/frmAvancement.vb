Option Explicit On

Imports Infragistics.Win.Misc.CommonControls
Imports Infragistics.Win.Misc

''' <summary>
''' Progress window whose public methods may be called from any thread; each one re-invokes itself
''' on the UI thread when InvokeRequired is true.
''' </summary>
Public Class frmAvancement

    ''' <summary>
    ''' Evènement pour gérer le cliquage sur le bouton annuler
    ''' </summary>
    Public Event Annuler()

    ''' <summary>Titre de la fiche</summary>
    Private Shared sTitre As String = ""


    ''' <summary>
    ''' Variable servant à calculer le temps restant
    ''' </summary>
    ''' <remarks>
    ''' Initialisé dans InitProgressBar pour afficher le temps restant
    ''' Par rapport au temps écoulé
    ''' Est affiché en multiples de 5 secondes 
    ''' </remarks>
    Private Shared dtDebut As Date


    ''' <summary>
    ''' Variable servant à calculer le temps restant
    ''' </summary>
    Private Shared iTempsRestant As Integer

    ''' <summary>
    ''' Timer servant à calculer le temps restant
    ''' </summary>
    Private WithEvents tmrTempsRestant As New Timer

    ''' <summary>
    ''' Remet le titre en cohérence avec l'avancement de la ProgressBar
    ''' </summary>
    Private Sub SetTitre()

        ' Invoke is synchronous, so a worker thread waits here until the UI thread has run the
        ' update. If the UI thread is itself waiting on that worker, neither can continue.
        If lblAvancement.InvokeRequired Then
            Dim DELt As New SetTitreCallback(AddressOf SetTitre)
            Invoke(DELt)
        Else
            Try
                ' The "%" in the format multiplies by 100. For example, Value 37 with Maximum 50
                ' gives 0.74, so the title reads "74% - " followed by sTitre.
                Text = (CType(ctrlProgressBar.Value(), Double) / ctrlProgressBar.Maximum).ToString("00% - ") & sTitre
            Catch ex As Exception
                Text = sTitre
            End Try

            ' Update repaints at once, so the change shows even when the UI thread is busy in a
            ' loop and not pumping messages.
            Me.Update()
        End If

    End Sub

    ''' <summary>
    ''' Permet de changer le premier texte
    ''' </summary>
    ''' <param name="sTexte">Nouveau texte à afficher</param>
    ''' <remarks>Peut-être appelé par un autre thread</remarks>
    Public Sub SetText(ByVal sTexte As String)
        If lblAvancement.InvokeRequired Then
            Dim DELt As New SetTextCallback(AddressOf SetText)
            Invoke(DELt, New Object() {sTexte})
        Else
            lblAvancement.Text = sTexte
            Me.Update()
        End If
    End Sub

    ''' <summary>
    ''' Permet de changer le second texte
    ''' </summary>
    ''' <param name="sTexte">Nouveau texte à afficher</param>
    ''' <remarks>Peut-être appelé par un autre thread</remarks>
    Public Sub SetText2(ByVal sTexte As String)
        If lblAvancement2.InvokeRequired Then
            Dim DELt As New SetText2Callback(AddressOf SetText2)
            Invoke(DELt, New Object() {sTexte})
        Else
            lblAvancement2.Text = sTexte
            Me.Update()
        End If
    End Sub

    ''' <summary>
    ''' Initialise la ProgressBar
    ''' </summary>
    ''' <param name="iNbPositions">Nombre de positions que comptera la ProgressBar</param>
    ''' <param name="eAnimation">Type d'animation à afficher</param>
    ''' <remarks>Peut-être appelé par un autre thread
    ''' Initialise aussi l'animation
    ''' </remarks>
    Public Sub InitProgressBar(ByVal iNbPositions As Integer, ByVal eAnimation As AnimationType)
        If ctrlProgressBar.InvokeRequired Then
            Dim DELt As New InitProgressBarCallback(AddressOf InitProgressBar)
            Invoke(DELt, New Object() {iNbPositions, eAnimation})
        Else

            Select Case eAnimation
                ' The download animation file depends on whether sNomPcPlusRecent equals one fixed
                ' address.
                Case CType(161, AnimationType)
                    'Affichage de l'animation
                    If sNomPcPlusRecent.CompareTo("ftp://webservices.example/webservice2/") = 0 Then
                        ctrlAnimation.FileName = System.IO.Path.Combine(VELRELIA.[Global].Variables.AppDir, "Temp\downloadweb.avi")
                    Else
                        ctrlAnimation.FileName = System.IO.Path.Combine(VELRELIA.[Global].Variables.AppDir, "Temp\download.avi")
                    End If

                Case CType(150, AnimationType)
                    'Affichage de l'animation
                    ctrlAnimation.FileName = System.IO.Path.Combine(VELRELIA.[Global].Variables.AppDir, "Temp\search.avi")
            End Select

            ' Only other types of eAnimation leave FileName unchanged, so a file chosen by an
            ' earlier call can be reused. The type passed in is used only when no file exists at
            ' that path.
            If System.IO.File.Exists(ctrlAnimation.FileName) Then
                'Affichage de l'animation
                ctrlAnimation.AnimationSource = CType(0, AnimationType)
            Else
                'Affichage de l'animation
                ctrlAnimation.AnimationSource = eAnimation
            End If
            ctrlAnimation.Visible = True
            ctrlAnimation.Play()


            'Initialisation des variables pour le temps restant
            dtDebut = Now
            ' The first estimate is shown only once it differs from this 120 s baseline by more
            ' than 5 s, or once it is under 10 s.
            iTempsRestant = 120

            lblTempsRestant.Visible = False
            ' A Windows Forms timer ticks on the UI thread, so the Tick handler updates controls
            ' without Invoke.
            tmrTempsRestant.Interval = 1000
            tmrTempsRestant.Start()


            'Initialisation de la ProgressBar et de l'affichage de l'animation
            ctrlProgressBar.Step = 1
            ctrlProgressBar.Minimum = 0
            ctrlProgressBar.Maximum = iNbPositions
            ' The Value is reset after the range is set. This fires ValueChanged, so the title
            ' returns to "00%".
            ctrlProgressBar.Value = 0

            Me.Update()
        End If
    End Sub

    ''' <summary>
    ''' Monte la ProgressBar d'une position
    ''' </summary>
    ''' <remarks>Peut-être appelé par un autre thread</remarks>
    Public Sub StepProgressBar()
        If ctrlProgressBar.InvokeRequired Then
            Dim DELt As New StepProgressBarCallback(AddressOf StepProgressBar)
            Invoke(DELt)
        Else
            ctrlProgressBar.PerformStep()

            'Si la progressBar est finie, on arrete d'afficher l'animation
            If ctrlProgressBar.Value = ctrlProgressBar.Maximum Then
                ' Seeking to frame 0 before stopping leaves the animation at rest on its first
                ' frame.
                ctrlAnimation.Seek(0)
                ctrlAnimation.Stop()
                tmrTempsRestant.Stop()
            End If

            Me.Update()
        End If
    End Sub

    ''' <summary>
    ''' Permet de changer la position de la ProgressBar
    ''' </summary>
    ''' <param name="iValue">Nouvelle position de la ProgressBar</param>
    ''' <remarks>Peut-être appelé par un autre thread</remarks>
    Public Sub SetProgressBarValue(ByVal iValue As Integer)
        If ctrlProgressBar.InvokeRequired Then
            Dim DELt As New SetProgressBarValueCallback(AddressOf SetProgressBarValue)
            Invoke(DELt, New Object() {iValue})
        Else

            ' The animation and timer stop only when the resulting Value equals Maximum exactly.
            ctrlProgressBar.Value = iValue


            'Si la progressBar est finie, on arrete d'afficher l'animation
            If ctrlProgressBar.Value = ctrlProgressBar.Maximum Then
                ctrlAnimation.Seek(0)
                ctrlAnimation.Stop()
                tmrTempsRestant.Stop()
            End If


            Me.Update()
        End If
    End Sub

    ''' <summary>
    ''' Masque le temps restant
    ''' </summary>
    ''' <remarks>Peut-être appelé par un autre thread</remarks>
    Public Sub MasquerTempsRestant()
        If lblTempsRestant.InvokeRequired Then
            Dim DELt As New MasquerTempsRestantCallback(AddressOf MasquerTempsRestant)
            Invoke(DELt)
        Else
            lblTempsRestant.Visible = False
            Me.Update()
        End If

    End Sub

    ''' <summary>
    ''' Indique le temps restant
    ''' </summary>
    ''' <remarks>Ne peut pas être appelé par un autre thread</remarks>
    Private Sub tmrTempsRestant_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTempsRestant.Tick

        'Il faut que 2% de la progressbar soit fait pour afficher le temps restant
        'dans le cas contraire les valeurs calculés sont très soumises à des écarts, faussant l'affichage du temps restant
        If CDbl(ctrlProgressBar.Value) / ctrlProgressBar.Maximum > 0.02 Then
            ' CInt rounds to the nearest whole second. Exact halves go to the even number.
            Dim iTempsEcoule As Integer = CInt((Now - dtDebut).TotalSeconds)

            'Calcul du temps restant en fonction de 
            '   - Temps écoulé
            '   - Reste à faire
            '   - Déjà fait
            Dim iTempsRestantCalcule As Integer = 999
            Try
                ' Time left = elapsed × remaining ÷ done. For example, 30 s elapsed with 25 of 100
                ' done gives 30 × 75 / 25 = 90 s. If the calculation fails, the value stays at
                ' 999.
                iTempsRestantCalcule = CInt(CDbl(iTempsEcoule) * (ctrlProgressBar.Maximum - ctrlProgressBar.Value) / ctrlProgressBar.Value)
            Catch ex As Exception
                'Il peut y avoir un soucis si ctrlProgresBar.Value = 0
                lblTempsRestant.Text = "(Anomalie de calcul du temps restant)"
            End Try

            'On n'affiche le temps restant que s'il a changé de plus de 5 secondes
            'Cela permet de donner du recul au calcul et donc une meilleure précision
            If (Math.Abs(iTempsRestantCalcule - iTempsRestant) > 5) _
                OrElse iTempsRestantCalcule < 10 Then

                'Les valeurs sont affichées en multiples de 5 secondes
                If iTempsRestantCalcule > 10 Then
                    ' This rounds to the nearest multiple of 5. For example, 87 gives 85 and 13
                    ' gives 15.
                    iTempsRestant = CInt(iTempsRestantCalcule / 5) * 5
                Else
                    iTempsRestant = iTempsRestantCalcule
                End If


                'Affichage en minutes
                If iTempsRestant > 50 Then
                    ' Minutes are rounded up, so 55 s shows "1 minute" and 65 s shows "2 minutes".
                    Dim iNbMinutes As Integer = CInt(Math.Ceiling(iTempsRestant / 60))
                    lblTempsRestant.Text = CStr(iNbMinutes) & " minute" & IIf(iNbMinutes > 1, "s", "") & " restante" & IIf(iNbMinutes > 1, "s", "")
                Else
                    'Affichage en secondes
                    lblTempsRestant.Text = CStr(iTempsRestant) & " seconde" & IIf(iTempsRestant > 1, "s", "") & " restante" & IIf(iTempsRestant > 1, "s", "")
                End If


                'Si le temps n'est pas fini on affiche le temps restant
                If iTempsRestant > 0 Then
                    ' An estimate of 0 does not hide a label that is already visible.
                    ' MasquerTempsRestant does that.
                    lblTempsRestant.Visible = True
                End If


            End If
        End If

    End Sub


    Private Sub frmAvancement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Refresh()
        ' Refresh paints the form first. The window then sits 150 px above its centred start
        ' position.
        Me.Top = Me.Top - 150

        ' sTitre is Shared, so every instance uses this title with the percentage in front of it.
        sTitre = "Mise à jour automatique de LorbeVo"
        Text = sTitre
        Me.Refresh()
    End Sub

    Private Sub frmAvancement_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Annuler is raised on every close, including a programmatic close after completion, and
        ' not only on a user cancel.
        RaiseEvent Annuler()
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        ' Cancel stops the animation and the estimate but leaves the window open. Closing it
        ' raises Annuler again.
        ctrlAnimation.Stop()
        tmrTempsRestant.Stop()
        RaiseEvent Annuler()
    End Sub

    Private Sub ctrlProgressBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctrlProgressBar.ValueChanged
        ' This keeps the title in step with every Value change, including the reset in
        ' InitProgressBar.
        SetTitre()
    End Sub

    ''' <summary>
    ''' Each signature matches its method so that the argument array passed to Invoke binds
    ''' correctly.
    ''' </summary>
    Delegate Sub SetTextCallback(ByVal sTexte As String)
    Delegate Sub SetText2Callback(ByVal sTexte As String)
    Delegate Sub InitProgressBarCallback(ByVal iNbPositions As Integer, ByVal eAnimation As AnimationType)
    Delegate Sub StepProgressBarCallback()
    Delegate Sub SetProgressBarValueCallback(ByVal iValue As Integer)
    Delegate Sub MasquerTempsRestantCallback()
    Delegate Sub SetTitreCallback()

End Class
