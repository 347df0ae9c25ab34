Imports System.Drawing.Printing

''' <summary>
''' Aides à l'affichage communes aux écrans : curseur d'attente ou par défaut, test d'une
''' fenêtre ouverte, impression de l'écran, bulle d'aide.
''' </summary>
Public Module Affichage

    ''' <summary>
    ''' Curseurs demandés par les écrans. Les appelants nomment le même curseur de plusieurs
    ''' façons : chaque nom d'attente donne le sablier, chaque autre nom le curseur par défaut.
    ''' </summary>
    Public Enum Curseurs
        ' Curseur par défaut
        Defaut = 0
        [Default]
        Normal
        Standard
        Fleche
        Flèche
        Fléche
        FlecheClassique
        FlechePostIt
        Arrow
        Neutre
        eDefaut
        csDefaut
        cNormal
        par_Defaut
        Pointeur
        Curseur
        CurseurTactile
        Actif
        Afficher
        Anterieur
        Aucun
        Detecte
        Ipop_Info
        NotDefined
        [Nothing]
        PasAttente
        Quitter
        Restaurer
        Valide
        ValideModif
        Visualisation
        ' Curseur d'attente
        Attente = 100
        Attendre
        eAttendre
        cAttendre
        curseurAttente
        ENATTENTE
        Sablier
        nsablier
        csSablierSimple
        Patient
        Patienter
        Patientez
        PatientezUnPeu
        CurseurPatientez
        AttenteBDD
        AttenteSQL
        AttenteLongue
        Attente_Longue
        AttenteTraitement
        Blocage
        Lock
        Busy
        Wait
        WaitCursor
        WaitCursorWindowsXP
        Work
        Chargement
        Connexion
        EnCours
        Engrenage
        Enregistrement
        Execution
        Impression
        Interrogation
        [Select]
        Selection
        Timer
        ' Flèche avec sablier : l'application travaille mais reste utilisable
        AppStarting = 200
        Starting
        ThreadEnCours_Win2K
        FlecheSablier
        Sablier_Fleche
        PointeurFlecheSablier
        curseurFlecheQSablier
    End Enum

    ' Noms de curseurs d'une autre version (078 frmCafet).
    Public Const CurseurWait As Curseurs = Curseurs.Attente
    Public Const CurseurFleche As Curseurs = Curseurs.Fleche

    ''' <summary>
    ''' Rend le curseur Windows correspondant : sablier pour les noms d'attente, flèche avec
    ''' sablier pour les traitements en fond, flèche sinon.
    ''' </summary>
    Public Function Curseur(Optional ByVal Type As Curseurs = Curseurs.Defaut) As Cursor
        If Type >= Curseurs.AppStarting Then Return Cursors.AppStarting
        If Type >= Curseurs.Attente Then Return Cursors.WaitCursor
        Return Cursors.Default
    End Function

    ''' <summary>
    ''' Vrai si l'objet existe et, pour un contrôle ou une fenêtre, n'a pas été fermé (libéré).
    ''' </summary>
    Public Function IsInstance(ByVal Objet As Object) As Boolean
        If Objet Is Nothing Then Return False
        If TypeOf Objet Is Control Then Return Not DirectCast(Objet, Control).IsDisposed
        Return True
    End Function

    ''' <summary>
    ''' Taille de l'écran principal.
    ''' </summary>
    Public Function GetScreenResolution() As Size
        Return Screen.PrimaryScreen.Bounds.Size
    End Function

    ''' <summary>
    ''' Retire la croix de fermeture de la fenêtre dont on donne le handle.
    ''' </summary>
    Public Sub DisabledX(ByVal Handle As Integer)
        Dim frm As Form = TryCast(Control.FromHandle(New IntPtr(Handle)), Form)
        If frm IsNot Nothing Then frm.ControlBox = False
    End Sub

    ''' <summary>
    ''' Affiche la bulle d'aide du contrôle survolé (utile pour un contrôle désactivé, qui ne
    ''' montre pas la sienne).
    ''' </summary>
    Public Sub AfficherToolTip(ByVal Controle As Control, ByVal Bulle As ToolTip)
        If Controle Is Nothing OrElse Bulle Is Nothing Then Exit Sub
        Dim Texte As String = Bulle.GetToolTip(Controle)
        If Texte <> "" Then Bulle.Show(Texte, Controle, Controle.Width \ 2, Controle.Height, 3000)
    End Sub

    ''' <summary>
    ''' Imprime l'image de la fenêtre sur l'imprimante par défaut, réduite à la page.
    ''' </summary>
    Public Sub PrintScreen(ByVal Fenetre As Form)
        Dim Ecran As New Bitmap(Fenetre.Width, Fenetre.Height)
        Fenetre.DrawToBitmap(Ecran, New Rectangle(0, 0, Fenetre.Width, Fenetre.Height))
        Using Doc As New PrintDocument
            Doc.DefaultPageSettings.Landscape = Ecran.Width > Ecran.Height
            AddHandler Doc.PrintPage, Sub(sender As Object, e As PrintPageEventArgs)
                                          Dim Ratio As Double = Math.Min(e.MarginBounds.Width / Ecran.Width, e.MarginBounds.Height / Ecran.Height)
                                          If Ratio > 1 Then Ratio = 1
                                          e.Graphics.DrawImage(Ecran, e.MarginBounds.Left, e.MarginBounds.Top, CInt(Ecran.Width * Ratio), CInt(Ecran.Height * Ratio))
                                      End Sub
            Doc.Print()
        End Using
        Ecran.Dispose()
    End Sub

End Module
