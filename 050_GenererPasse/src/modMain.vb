' Starts the password utility as a single instance. It then uses the command line to choose
' between opening the main form, showing help, or printing without the form. Main creates the
' shared form first, because argument parsing writes the host, card, card list and application
' type straight onto it, and also sets User_Id. LigneDeCommande counts the recognised options, and
' GetArg reads the value that follows a flag. With no arguments, or only a user id, the form
' opens. With zero recognised options, help is shown again. Otherwise InitGlobal must succeed
' before ImpressionEdition runs.
Imports System.Math
Imports VELRELIA.Global
Imports EspaceNum.Formulaire.FRM_Commun
Imports EspaceNum.Common
Imports Pass = EspaceNum.Passe


Module modMain

    ''' <summary>
    ''' Shared by Main and LigneDeCommande; it must exist before parsing, since the parser stores
    ''' options on it.
    ''' </summary>
    Private fMain As frmMain

#Region "Contantes Modules"
#End Region

    Sub Main()

        Try
            ' Counts processes sharing this assembly's name, so a second launch sees two and exits
            ' at once; any failure of this lookup is ignored and startup continues.
            Dim Running As Process() = Process.GetProcessesByName(My.Application.Info.AssemblyName)
            If Running.Length > 1 Then
                Application.Exit()
                End
            End If
        Catch
        End Try

        Dim ListeArgv() As String
        Dim iLcrd As Integer

        ' Element 0 is the program path, so a launch without options gives a length of 1.
        ListeArgv = Environment.GetCommandLineArgs
        fMain = New frmMain

        Application.EnableVisualStyles()

        ' The result is -1 after help was shown, otherwise the number of recognised options.
        iLcrd = LigneDeCommande(ListeArgv)
        ' Example: "-u 5" gives length 3, User_Id 5 and a count of 1, so the form opens; "-u 5 -h
        ' 12" gives a count of 2 and goes to printing.
        If ListeArgv.Length = 1 Or (User_Id <> 0 And iLcrd = 1) Then
            'Il manque des arguments, donc affiche l'interface graphique normal
            Application.Run(fMain)
        Else
            If iLcrd = 0 Then
                ' Affiche l'aide
                ListeArgv(0) = "/?"
                LigneDeCommande(ListeArgv)
            Else
                ' Menu Impression Pass Dans Finestre
                If fMain.InitGlobal() Then
                    fMain.ImpressionEdition()
                End If
            End If
        End If

    End Sub


    Private Function LigneDeCommande(ByVal Args As String()) As Integer
        Dim ParamCmd As String = ""
        Dim StrWork As String = String.Empty
        Dim iNbParam As Integer = 0

        ' Flags match only as whole, case-sensitive array entries, so "-HELP" or "/help" are not
        ' recognised.
        If (Array.IndexOf(Args, "/?") <> -1) Or (Array.IndexOf(Args, "-?") <> -1) Or (Array.IndexOf(Args, "-help") <> -1) Then
            StrWork = "" &
                      "" &
                      vbTab & "      -------------------------------------------------------" & vbCrLf &
                      vbTab & "      --      Paramètres en ligne de commande       --" & vbCrLf &
                      vbTab & "      -------------------------------------------------------" & vbCrLf & vbCrLf &
                      "Utilitaire pour générer les mots de passe pour l'accès au Kiosk ou au paiement par internet." & vbCrLf &
                      "Il peut également imprimer un courrier pour un individu ou un ensemble d'individu." & vbCrLf &
                      "Les paramètres en ligne de commande sont valables uniquement pour l'accès Kiosk." & vbCrLf & vbCrLf &
                      "GenererPasse.exe [[-h numerique] [-c numerique] [-l 1,2,3...]] [-u numerique] [-a application]" & vbCrLf & vbCrLf &
                      " -h" & vbTab & "Identifiant de l'hote." & vbCrLf &
                      " -c" & vbTab & "Numéro de carte." & vbCrLf &
                      " -l" & vbTab & "Liste des numéros de cartes à imprimer, séparé par une virgule (,)." & vbCrLf &
                      " -u" & vbTab & "Identifiant utilisateur avec les droits valides sur 'Configuration logiciel'." & vbCrLf &
                      " -a" & vbTab & "Application Kiosk = [k] = valeur par défaut, ou paiement internet = [p]" & vbCrLf & vbCrLf &
                      "Affiche l'interface graphique si aucun paramètre n'est spécifié." & vbCrLf & vbCrLf &
                      "" &
                      ""

            MessageBox.Show(StrWork, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            LigneDeCommande = -1
        Else
            'l la ligne de commande
            ParamCmd = GetArg(Args, "-u", "")       'On récupère l'id du user La variable est partagé
            ' Values that are not numeric are skipped and not counted.
            If IsNumeric(ParamCmd) Then
                User_Id = CInt(ParamCmd)
                iNbParam += 1
            End If

            ParamCmd = GetArg(Args, "-a", "")       'On récupère le type d'application Kiosk ou paimenet internet
            If ParamCmd <> "" Then
                ' Matching ignores case; any value other than "p" selects Kiosk and still counts
                ' as an option.
                Select Case ParamCmd.ToLower
                    Case "p"
                        fMain.Appli = frmMain.AppliTS.PaiementInternet
                    Case Else
                        fMain.Appli = frmMain.AppliTS.Kiosk
                End Select
                iNbParam += 1
            End If

            ' Only one of -h, -c and -l is used, in that priority order, so the count is at most
            ' three together with -u and -a.
            ParamCmd = GetArg(Args, "-h", "")       'On récupère le numéro de l'hote
            If IsNumeric(ParamCmd) Then
                fMain.Hote_Id = CInt(ParamCmd)
                iNbParam += 1
                LigneDeCommande = iNbParam
            Else
                ParamCmd = GetArg(Args, "-c", "")
                If IsNumeric(ParamCmd) Then
                    fMain.Carte = CInt(ParamCmd)
                    iNbParam += 1
                    LigneDeCommande = iNbParam
                Else
                    ParamCmd = GetArg(Args, "-l", "")
                    If ParamCmd <> "" Then
                        fMain.ListCarte = ParamCmd
                        iNbParam += 1
                        LigneDeCommande = iNbParam
                    Else
                        LigneDeCommande = iNbParam
                    End If
                End If
            End If
        End If
    End Function

    Private Function GetArg(ByVal Args As String(), ByVal ValueToFind As String, ByVal DefautValue As String) As String
        Dim PosArg As Integer = 0
        Dim strResult As String = String.Empty

        ' The first occurrence of the flag wins. Example: {"exe","-h"} gives position 1, but a
        ' length of 2 is not above 2, so the default is returned.
        PosArg = Array.IndexOf(Args, ValueToFind)
        If PosArg > -1 AndAlso Args.Length > (PosArg + 1) Then
            ' On a trouvé l'argument
            GetArg = Args(PosArg + 1).Trim
        Else
            GetArg = DefautValue
        End If
    End Function

End Module
