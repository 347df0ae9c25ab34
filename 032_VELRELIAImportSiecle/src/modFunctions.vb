Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports VELRELIA.BoxPassword
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global.ResChaine
Imports VELRELIA.Conversion
Imports VELRELIA.Validation.Validation
Imports VELRELIA.Global
Imports VELRELIA.Database
Module modFunctions

    Private bSaveDBOk As Boolean = False
    Public Sub SaveDb()
        If bSaveDBOk Then Exit Sub

        Try
            'on force la sauvegarde de la base
            Application.DoEvents()
            VELRELIA.Global.DataBase.SaveBDDDansTemp(Nothing)
            bSaveDBOk = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#Region "Fonctions diverses"


    Public Function FormaterChampDate(ByVal sDateOri As String) As Date
        Dim dtRetour As New Date

        'on considere que l'on recoit une date de la forme JJ/MM/AAAA (ex: 01/07/2006)
        If sDateOri.Length = "00/00/0000".Length Then
            Dim dt As New Date(CInt(sDateOri.Substring(6, 4)), CInt(sDateOri.Substring(3, 2)), CInt(sDateOri.Substring(0, 2)))
            Return dt
        Else
            Return Date.MinValue
        End If

    End Function


    Public Function FormaterChampNumeroTelephone(ByVal sNumTelOri As String) As String
        Dim sNumTel As String
        sNumTel = sNumTelOri.Trim

        'on traite le format 00.00.00.00.00
        sNumTel = sNumTel.Replace(".", "").Replace("-", "").Replace("_", "").Replace(" ", "").Trim

        If sNumTel.Length = 10 Then
            sNumTel = sNumTel.Substring(0, 2) + " " + sNumTel.Substring(2, 2) + " " + sNumTel.Substring(4, 2) + " " + sNumTel.Substring(6, 2) + " " + sNumTel.Substring(8, 2)
            Return sNumTel
        Else
            Return sNumTelOri
        End If

    End Function


    Public Sub AfficherRapportImport(ByVal bSucces As Boolean)
        Dim sMsg As String = rmMessage.GetString("frmMain.MsgBoxTermine") & vbCrLf
        Dim frmRapport As New Forms.frmRapport
        frmRapport.Succes = bSucces
        If bSucces Then
            Rapport.Add(sMsg, Color.Black)
        Else
            Rapport.Add(sMsg, Color.BlueViolet)
        End If
        Trace.AddToLogFile(sMsg)
        frmRapport.AfficheRapport(Rapport.Rtf)

        Dim sMsgEvent As String = String.Format("{0}{1} {2} (par '{3}')", IIf(bSucces, "", "Echec - "), rmMessage.GetString("frmMain.import"), oImport.Chemin, User_Nom)
        User_Nom = My.Computer.Name 'attention, ne pas s'amuser à modifier User_Nom avant la sauvegarde de la BdD dans le 
        If sMsgEvent.Length > 100 Then
            sMsgEvent = sMsgEvent.Remove(97)
            sMsgEvent = sMsgEvent + "..."
        End If
        Try
            'Evènement Connexion
            Evenement.SetEvenSoft(Acte.E507ImportOK, sMsgEvent)

            ' sauvegarde de la progression  dans un fichier, pour pouvoir reprendre où est-ce que l'on a arrêté
            oImport.EnregistrerRapportImport()

        Catch ex As Exception
            'On ne veut pas afficher de message comme quoi il y a eu un pb lors de la création de l'évènement ou de la sauvegarde de la progression
        End Try

    End Sub


    Public Sub LogErreur(ByVal Erreur As String,
                         Optional ByVal AfficheMessage As Boolean = False,
                         Optional ByVal AddRapport As Boolean = False)

        Trace.AddToLogFile(Erreur.Replace(vbCr + vbLf, " "))
        If AfficheMessage Then
            MessageBox.Show(Erreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        If AddRapport Then Rapport.Add(Erreur, Color.Red)
    End Sub

#End Region

End Module
