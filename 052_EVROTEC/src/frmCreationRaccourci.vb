Imports VELRELIA.Config
Public Class frmCreationRaccourci
    '----------------------------------------------------------------------
    ' Class: frmCreationRaccourci
    '----------------------------------------------------------------------
    ' Description: 
    ' Appelé depuis le PKZip par l'option Configuration - Création d'un raccourci 
    ' vers l'EVROTEC en cours de travail.
    '----------------------------------------------------------------------
    ' Date :        22 Juin 2007
    '----------------------------------------------------------------------
    ' Modifications :
    '----------------------------------------------------------------------

    Private _sCheminEvrotec As String = ""  'chemin de l'EVROTEC en cours de travail

    Public Sub New(ByVal sCheminEvrotec As String)
        MyBase.New()
        InitializeComponent()
        _sCheminEvrotec = sCheminEvrotec
    End Sub

    ''' <summary>
    ''' The tests run in this order and the first match wins. A package that matches none defaults
    ''' to Self. Checking an option here also fills in the suggested label.
    ''' </summary>
    Private Sub frmCreationRaccourci_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'sélectionner l'option correspondant à l'EVROTEC en cours de travail
        If VELRELIA.IO.XML.IsEvrotecPourAppli(_sCheminEvrotec, 1) Then
            optSelf.Checked = True
        ElseIf VELRELIA.IO.XML.IsEvrotecPourAppli(_sCheminEvrotec, 17) Then
            optCentrale.Checked = True
        ElseIf VELRELIA.IO.XML.IsEvrotecPourAppli(_sCheminEvrotec, 3) Then
            optCafeteria.Checked = True
        Else
            optSelf.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Any change of application rewrites the label, which replaces text the user typed.
    ''' </summary>
    Private Sub optAppli_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSelf.CheckedChanged, optCentrale.CheckedChanged, optCafeteria.CheckedChanged
        'suggérer un libellé de raccourci
        txtLibelle.Text = CType(sender, RadioButton).Text & " en " & _
                            System.IO.Path.GetFileNameWithoutExtension(_sCheminEvrotec)
    End Sub

    Private Sub cmdRaccourci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRaccourci.Click
        'créer un raccourci sur le bureau
        Dim sCheminRaccourci As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & _
                                            "\" & txtLibelle.Text.Trim & ".lnk" 'emplacement du raccourci

        ' The path above is built from the same trimmed label that is validated here, so both must
        ' keep the same Desktop + label + ".lnk" form.
        If Not IsSaisieValide() Then Exit Sub
        Try
            'si le raccourci existe sur le bureau, le supprimer
            If System.IO.File.Exists(sCheminRaccourci) Then
                ' A shortcut with the same label is replaced. If the delete fails, the error is
                ' shown and nothing is created.
                System.IO.File.Delete(sCheminRaccourci)
            End If

            'Création du raccourci
            Dim sEvrotec As String = System.IO.Path.GetFileNameWithoutExtension(_sCheminEvrotec) 'nom de l'EVROTEC sans l'extension

            ' Stays empty only when no option is checked, which IsSaisieValide rejects.
            Dim sFichierAppli As String = "" 'nom du PGM correspondant a l'appli selectionnee
            If optSelf.Checked Then
                sFichierAppli = "Self.exe"
            ElseIf optCentrale.Checked Then
                sFichierAppli = "Centrale.exe"
            ElseIf optCafeteria.Checked Then
                sFichierAppli = "Cafet.exe"
            End If

            'determiner l'emplacement des applis
            Dim sLecteurLocal As String = Environment.GetEnvironmentVariable("SystemDrive") 'lecteur local
            ' The base folder is read from key sCheminLocal in TS.cfg. It defaults to the system
            ' drive plus \velrelia, such as "C:\velrelia", and the executables are expected in its
            ' BIN subfolder.
            Dim sCheminLocal As String = New XMLConfig(VELRELIA.Global.Variables.ConfigDir & "\TS.cfg").Value("sCheminLocal", sLecteurLocal & "\velrelia")

            Dim oRaccourci As Object
            ' Late-bound COM, so property names are only checked at run time.
            Dim wshShell As Object = CreateObject("WScript.Shell")
            'Raccourci = Self.exe -evrotec EvrotecName1 -m
            oRaccourci = wshShell.CreateShortcut(sCheminRaccourci)
            ' Drops the first three characters of the file name, so "IPKabc" gives "-evrotec abc -m".
            ' A name of three characters or fewer gives only " -m", with no -evrotec argument.
            oRaccourci.Arguments = (IIf(sEvrotec.Length > 3, "-evrotec " & sEvrotec.Substring(3), "") & " -m")
            oRaccourci.TargetPath = sCheminLocal & "\BIN\" & sFichierAppli
            ' 1 opens the application in a normal window.
            oRaccourci.WindowStyle = 1
            oRaccourci.Hotkey = ""
            oRaccourci.IconLocation = sCheminLocal & "\BIN\" & sFichierAppli & ", 0"
            oRaccourci.Description = txtLibelle.Text.Trim
            oRaccourci.WorkingDirectory = sCheminLocal & "\BIN"
            oRaccourci.Save()

            MessageBox.Show("Un raccourci a été créé sur le bureau.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The dialog closes only on success. After an error it stays open so the user can
            ' retry.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region " ========== Fonctions privées "

    '----------------------------------------------------------------------
    '  Fonction :  IsSaisieValide
    '  Objet :     Vérifie qu'une application est sélectionnée
    '              et le libellé du raccourci : saisi, et fichier valide
    '----------------------------------------------------------------------
    ' Entrées:
    ' Sorties:    Boolean
    '----------------------------------------------------------------------
    ' Date :      18 Septembre 2006
    '----------------------------------------------------------------------
    ' Modifications :
    '----------------------------------------------------------------------
    Private Function IsSaisieValide() As Boolean

        If (optSelf.Checked = False) AndAlso _
            (optCentrale.Checked = False) AndAlso _
            (optCafeteria.Checked = False) Then
            MessageBox.Show("Veuillez sélectionner l'application à associer à ce raccourci.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            optSelf.Focus()
            Return False
        End If

        'le libellé du raccourci ne doit pas être vide ou contenir de caractère invalide
        If (txtLibelle.Text.Trim.Length = 0) _
            OrElse (Not VELRELIA.IO.File.IsValidFilePath(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & _
                                             "\" & txtLibelle.Text.Trim & ".lnk", True)) Then
            MessageBox.Show("Veuillez indiquer un libellé valide pour ce raccourci.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtLibelle.Focus()
            txtLibelle.SelectAll()
            Return False
        End If

        Return True
    End Function

#End Region 'Fonctions privées

End Class
