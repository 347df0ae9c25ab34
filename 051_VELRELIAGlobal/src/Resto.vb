' Builds the meal-return transfer file and handles a pre-control journal entry, both as shared
' helpers on Resto. CreateRetourRepas copies the source file into the application's Temp folder,
' zips it there, and copies the zip to a folder the user confirms, asking before overwriting. It
' reports each outcome through a caller-supplied VELRELIA message box, or the standard Windows one
' when none is given. DeletePassagePreControl removes one journal row for a card through BDD.
Imports System
Imports System.Data.SqlClient
Imports System.IO

Imports VELRELIA.Validation
Imports VELRELIA.Conversion
Imports VELRELIA.IO
Imports VELRELIA.DateTime
Imports VELRELIA.Message

Partial Public Class Resto

#Region "Constructeurs et Destructeurs"

    Private Shared rmAnomalie As New System.Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private Shared rmErreur As New System.Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)

#End Region

#Region "Méthodes Publics"

    ''' <summary>
    ''' Returns True only after the zip reaches DestinationDir. If the folder picker is cancelled,
    ''' Exit Function leaves the default False, as do a declined overwrite and any exception.
    ''' </summary>
    Public Shared Function CreateRetourRepas(ByVal SourceFile As String, ByVal DestinationDir As String, _
                                             Optional ByVal MsgBoxVELRELIA As VELRELIA.Message.MessageBox = Nothing) As Boolean

        Dim Message As String
        Dim titre As String = "Fichier navette"

        Try

            ' Keeps prompting until the folder exists, so a missing or mistyped path is replaced
            ' by the user's choice. Cancelling stops before any file in Temp is touched.
            While Not Directory.Exists(DestinationDir)
                Dim formatFolder As New FolderBrowserDialog
                If formatFolder.ShowDialog() = DialogResult.OK Then
                    DestinationDir = formatFolder.SelectedPath
                Else
                    Exit Function
                End If
            End While

            ' Removes any zip left in Temp by an earlier run before a new one is built at the same
            ' path.
            If System.IO.File.Exists(AppDir + "\Temp\RetourSelf.zip") Then
                System.IO.File.Delete(AppDir + "\Temp\RetourSelf.zip")
            End If

            ' The Temp copy, not SourceFile, is zipped. It stays in Temp afterwards, which is why
            ' the decline message can point the user to it.
            System.IO.File.Copy(SourceFile, AppDir + "\Temp\RetourSelf.xml", True)

            ' Adds a trailing backslash only when missing. "D:\Out" becomes "D:\Out\", and
            ' "D:\Out\" is left as is, so the names joined below stay valid.
            DestinationDir = DestinationDir & IIf(DestinationDir.EndsWith("\"), "", "\")

            Dim ZipFiles As New ZIP
            ZipFiles.ZipFile(AppDir + "\Temp\RetourSelf.xml", AppDir + "\Temp\RetourSelf.zip")

            If System.IO.File.Exists(DestinationDir + "RetourSelf.zip") Then

                Message = "Le fichier """ + DestinationDir + "RetourSelf.zip"" existe déjà." + vbCrLf
                Message &= "Voulez-vous le remplacer ?"

                ' Both branches show the same text; only the message box used differs.
                If IsNothing(MsgBoxVELRELIA) Then

                    If System.Windows.Forms.MessageBox.Show(Message, titre, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then

                        Message = "Le fichier généré se trouve dans """ + AppDir + "\Temp\RetourSelf.xml""" + vbCr
                        Message &= "Vous pouvez le recopier ultérieurement."
                        System.Windows.Forms.MessageBox.Show(Message, titre, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        CreateRetourRepas = False
                        Exit Function

                    End If

                Else

                    If MsgBoxVELRELIA.Show(Message, titre, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then

                        Message = "Le fichier généré se trouve dans """ + AppDir + "\Temp\RetourSelf.xml""" + vbCr
                        Message &= "Vous pouvez le recopier ultérieurement."
                        MsgBoxVELRELIA.Show(Message, titre, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        CreateRetourRepas = False
                        Exit Function

                    End If

                End If

            End If

            ' Overwriting is allowed here because either no file existed or the user has just
            ' agreed to replace it.
            System.IO.File.Copy(AppDir + "\Temp\RetourSelf.zip", DestinationDir + "RetourSelf.zip", True)

            Message = "Copie du fichier ""RetourSelf.zip"" terminée." + vbCr + vbCr
            Message &= "Vous devez maintenant faire une réception de repas sur le PC Intendance."

            If IsNothing(MsgBoxVELRELIA) Then
                System.Windows.Forms.MessageBox.Show(Message, titre, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MsgBoxVELRELIA.Show(Message, titre, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            CreateRetourRepas = True

        Catch ex As Exception

            Message = "Erreur lors de la génération du fichier navette." + vbCrLf
            Message &= ex.Message

            If IsNothing(MsgBoxVELRELIA) Then
                System.Windows.Forms.MessageBox.Show(Message, "Fichier navette", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MsgBoxVELRELIA.Show(Message, "Fichier navette", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            CreateRetourRepas = False

        End Try
    End Function

    ''' <summary>
    ''' Deletes only the oldest row for the card, the one with the lowest JournalPreControl_Id. When
    ''' no row matches, Min gives NULL and nothing is deleted.
    ''' </summary>
    Public Shared Sub DeletePassagePreControl(ByVal Identifiant As Integer, _
                                        Optional ByVal _CarteJetable As Boolean = False)

        Dim query As String

        query = " DELETE FROM TSC_JournalPreControl "
        query &= "   WHERE JournalPreControl_Id = ("
        query &= " SELECT Min(JournalPreControl_Id) "
        query &= "   FROM TSC_JournalPreControl"

        ' The flag picks the column. With Identifiant 42 and _CarteJetable True, the query ends
        ' with "WHERE Jet_Id = 42)", and the parenthesis closes the subquery.
        If _CarteJetable Then
            query &= " WHERE Jet_Id = " & Identifiant & ")"
        Else
            query &= " WHERE Hote_Id = " & Identifiant & ")"
        End If

        BDD.ExecuteDelete(query)

    End Sub

#End Region

End Class
