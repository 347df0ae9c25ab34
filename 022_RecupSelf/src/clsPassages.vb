''' <summary>
''' Liste des repas que l'outil peut reconstituer : pour chaque jour et repas, le nombre de
''' passages self en base (TSC_Journal, acte 1006) et celui des fichiers du Self
''' (AppDir\&lt;Repas&gt;_&lt;jour&gt;.xml, écrits par FicRepas), avec les noms de ces fichiers
''' séparés par ';'. Une source absente laisse sa colonne vide.
''' </summary>
Public Class clsPassages

    Public Sub Charger(ByVal grdRepas As VELRELIA.ControlsLook.TS_Grid)
        Dim Ds As New DataSet
        Dim s_Sql As String = "SELECT Date(Journal_Date_Heure_Action) As Date, Journal_Usage::Integer As Usage, COUNT(*)::Integer As Nb_Passage_DB " & _
                              " FROM TSC_Journal INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id " & _
                              " WHERE Journal_Passage_Ok AND Journal_Acte = 1006 " & _
                              " GROUP BY Date(Journal_Date_Heure_Action), Journal_Usage"
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(s_Sql, "Repas", Ds) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim dt As DataTable = Ds.Tables("Repas")
        dt.Columns.Add("Repas", GetType(String))
        dt.Columns.Add("Nb_Passage", GetType(Integer))
        dt.Columns.Add("FileName", GetType(String))
        dt.PrimaryKey = New DataColumn() {dt.Columns("Date"), dt.Columns("Usage")}

        ' Fichiers des passages du Self : "Dejeuner_07.xml", "Dejeuner_07-2.xml" (EVROTEC2)
        For Each s_Fichier As String In System.IO.Directory.GetFiles(VELRELIA.Global.Variables.AppDir, "*_*.xml")
            If Not [Enum].IsDefined(GetType(VELRELIA.Global.Usage), System.IO.Path.GetFileName(s_Fichier).Split("_"c)(0)) Then Continue For
            Dim DsFichier As New DataSet
            Try
                DsFichier.ReadXml(s_Fichier)
            Catch ex As Exception
                Continue For
            End Try
            If Not DsFichier.Tables.Contains("Passage") Then Continue For
            For Each Dr_Passage As DataRow In DsFichier.Tables("Passage").Rows
                Dim Dr As DataRow = dt.Rows.Find(New Object() {CDate(Dr_Passage("Date_Passage")).Date, CInt(Dr_Passage("Usage"))})
                If Dr Is Nothing Then
                    Dr = dt.NewRow
                    Dr("Date") = CDate(Dr_Passage("Date_Passage")).Date
                    Dr("Usage") = CInt(Dr_Passage("Usage"))
                    dt.Rows.Add(Dr)
                End If
                Dr("Nb_Passage") = IIf(IsDBNull(Dr("Nb_Passage")), 0, Dr("Nb_Passage")) + 1
                If Not (";" & Dr("FileName").ToString).Contains(";" & s_Fichier & ";") Then Dr("FileName") = Dr("FileName").ToString & s_Fichier & ";"
            Next
        Next

        For Each Dr As DataRow In dt.Rows
            Dr("Repas") = CType(Dr("Usage"), VELRELIA.Global.Usage).ToString.Replace("_", " ")
        Next
        dt.DefaultView.Sort = "Date DESC, Usage"
        grdRepas.DataSource = dt.DefaultView
        grdRepas.Bands(0).Columns("Usage").Hidden = True
        grdRepas.Bands(0).Columns("FileName").Hidden = True
        grdRepas.Bands(0).Columns("Nb_Passage_DB").Header.Caption = "Passages en base"
        grdRepas.Bands(0).Columns("Nb_Passage").Header.Caption = "Passages en fichiers"
    End Sub

End Class
