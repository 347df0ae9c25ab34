Imports VELRELIA.Global

''' <summary>
''' Self sans réseau (bCheminUSB / bCheminURL) : au démarrage, la préparation du repas faite par TS
''' (PreparationSelf.zip : un DataSet XML avec schéma, une table par table de la base) remplace les
''' tables de la base locale ; à la clôture, le fichier des passages du repas (FicRepas) est déposé
''' pour la réception des repas à l'intendance.
''' </summary>
Module modPrepaRecepRepas

    ''' <summary>
    ''' Charge le fichier de préparation dans la base locale. False si le fichier n'est pas une
    ''' préparation ou si une table n'a pu être écrite (rien n'est alors changé).
    ''' </summary>
    Function PreparationRepas(ByVal source As String) As Boolean
        Dim ds As New DataSet
        Dim DirOut As String = Variables.AppDir & "\Temp"
        Dim FileName As String = System.IO.Path.GetFileNameWithoutExtension(source)

        Try
            If Not System.IO.Directory.Exists(DirOut) Then System.IO.Directory.CreateDirectory(DirOut)
            If System.IO.File.Exists(DirOut & "\" & FileName & ".xml") Then System.IO.File.Delete(DirOut & "\" & FileName & ".xml")
            If System.IO.Path.GetExtension(source).ToLower = ".zip" Then
                Call New VELRELIA.IO.ZIP().Unzip(source, DirOut)
            Else
                System.IO.File.Copy(source, DirOut & "\" & FileName & ".xml", True)
            End If
            ds.ReadXml(DirOut & "\" & FileName & ".xml")
        Catch ex As Exception
            VELRELIA.IO.FileRW.AddToLogFile(FICHIER_LOG, "Préparation du repas illisible : " & ex.Message)
            Return False
        End Try
        If ds.DataSetName <> "PreparationRepas" OrElse ds.Tables.Count = 0 Then Return False

        If Not Variables.BDD.Open OrElse Not Variables.BDD.BeginTransaction Then Return False
        For Each dt As DataTable In ds.Tables
            Dim Colonnes As New List(Of String)
            Dim Params As New List(Of String)
            For Each col As DataColumn In dt.Columns
                Params.Add("@p" & Colonnes.Count)
                Colonnes.Add(col.ColumnName)
            Next
            Dim sql As String = "INSERT INTO " & dt.TableName & " (" & String.Join(", ", Colonnes) & ") VALUES (" & String.Join(", ", Params) & ")"
            Dim Ok As Boolean = Variables.BDD.ExecuteCommand("DELETE FROM " & dt.TableName)
            For Each row As DataRow In dt.Rows
                If Not Ok Then Exit For
                Ok = Variables.BDD.ExecuteCommandParam(sql, row.ItemArray)
            Next
            If Not Ok Then
                VELRELIA.IO.FileRW.AddToLogFile(FICHIER_LOG, "Préparation du repas, table " & dt.TableName & " : " & Variables.BDD.ErrorMessage)
                Variables.BDD.RollbackTransaction()
                Variables.BDD.Close()
                Return False
            End If
        Next
        Variables.BDD.CommitTransaction()
        Variables.BDD.Close()
        Return True
    End Function

    ''' <summary>
    ''' Dépose le fichier des passages du repas dans le dossier donné (la clé USB), ou, sans dossier,
    ''' dans celui que choisit l'utilisateur, pour la réception des repas.
    ''' </summary>
    Sub CreateFichierRetourRepas(ByVal Dossier As String)
        If Dossier = "" Then
            Dim f As New FolderBrowserDialog
            If f.ShowDialog() <> DialogResult.OK Then Exit Sub
            Dossier = f.SelectedPath
        End If
        Try
            System.IO.File.Copy(FichierRepas.NomFicRepas, System.IO.Path.Combine(Dossier, System.IO.Path.GetFileName(FichierRepas.NomFicRepas)), True)
        Catch ex As Exception
            msgBox.Show(ex.Message, "Retour du repas", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Module
