' Imports the shared VELRELIA.Global namespace for the reader-import form below, whose
' TraitementPDA turns rows read from a portable reader into grid rows and a recap table. Each
' source host is matched by Hote_Id against the host dataset and produces one row per serial
' number, or one unselected placeholder row. VerifData walks the selected grid rows and counts
' date and usage changes between them. ShowDialog prepares the form, loads a file when a name is
' given, then shows it modally.
Imports VELRELIA.[Global]

Partial Public Class frmLecteurPortable
    Inherits Forms.PopupTS
#Region " Windows Form Designer generated code "
    Private Sub TraitementPDA(ByVal dsSource As DataSet, ByVal dsHote As DataSet)

        Dim dr As DataRow
        Dim dt, dtRecap As DataTable
        Dim nbRow2 As Integer
        Dim lCpt As Integer = 0
        Dim iCpt As Integer = 0
        Dim nbKO As Integer = 0
        Dim retrow As DataRow = Nothing
        Dim tabNumS As String()
        Dim rows As DataRow()


        Dim usageRepas As Usage = Resto.GetRepas(Appli.Pc, Date.Now)
        dt = grdHote.DataSource
        dtRecap = GetTableRecap()
        ' In "pointage" mode the serial list comes from Select_NumSerie, otherwise from
        ' NbPassage_NumSeries.
        Dim numS As String = IIf(optPDA.Value = "pointage", "Select_NumSerie", "NbPassage_NumSeries")
        progressBar.Value = 0
        progressBar.Visible = True
        ' The loop adds 1 per source row, so the bar ends exactly at Maximum.
        progressBar.Maximum = dsSource.Tables("Hote").Rows.Count
        For Each dr In dsSource.Tables("Hote").Rows
            progressBar.Value += 1
            ' The Hote_Id value is joined into the filter text, and only the first match, rows(0),
            ' is used.
            rows = dsHote.Tables(0).Select("Hote_Id = " & dr.Item("Hote_Id"))

            nbRow2 = 0
            If rows.Length > 0 Then
                ' Empty entries are dropped, so "A;;B;" gives 2 rows; an empty list gives none and
                ' leaves retrow Nothing, so the recap step is skipped for this host.
                tabNumS = dr(numS).ToString().Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
                nbRow2 = tabNumS.Length
                For lHot As Integer = 0 To nbRow2 - 1
                    retrow = dt.NewRow
                    retrow("Hote_Id") = rows(0)("Hote_Id")
                    retrow("Jet_Id") = -1
                    retrow("DateHeure") = Date.Now
                    retrow("NumSerie") = tabNumS(lHot)
                    retrow("B_Select") = True
                    retrow("Hote_Elenom") = rows(0)("Hote_Elenom")
                    retrow("Hote_Elepre") = rows(0)("Hote_Elepre")
                    retrow("Hote_Carte") = rows(0)("Hote_Carte")
                    retrow("Etab_Nom") = rows(0)("Etab_Nom")
                    retrow("Usage") = usageRepas

                    retrow("Etab_Id") = rows(0)("Etab_Id")
                    lCpt += 1
                    dt.Rows.Add(retrow)
                Next
            Else
                ' An unmatched host gets one row with Hote_Id -1 and B_Select False, so it never
                ' reaches SelectRecap.
                retrow = dt.NewRow
                retrow("Hote_Id") = -1
                retrow("Jet_Id") = -1
                retrow("DateHeure") = Date.Now
                retrow("NumSerie") = -1
                retrow("B_Select") = False
                retrow("Hote_Elenom") = dr("Hote_Elenom") & " " & dr("Hote_Elepre")
                retrow("Hote_Elepre") = "Hote inconnu"
                retrow("Hote_Carte") = dr("Hote_Carte")
                retrow("Etab_Nom") = ""
                retrow("Usage") = -1
                retrow("Etab_Id") = -1
                dt.Rows.Add(retrow)
            End If
            ' retrow is the last row added for this host, and SelectRecap receives the host's
            ' serial count in nbRow2.
            If Not retrow Is Nothing Then
                If retrow("B_Select") Then
                    SelectRecap(retrow, dtRecap, nbRow2)
                End If
                ' This runs after SelectRecap, so the row is already in the recap when it is
                ' counted in nbKO and deselected.
                If retrow("Usage") = 0 Then
                    nbKO += 1
                    retrow("B_Select") = False
                End If
            End If
            ' The reset keeps a host with an empty serial list from reusing the previous host's
            ' row.
            retrow = Nothing
        Next
        progressBar.Visible = False
        Me.grdHote.DataSource = dt
        Me.grdRecap.DataSource = dtRecap
        ModifGridRecap()

    End Sub

    Private Function VerifData() As Boolean
        Dim lGrd As Integer = 0
        Dim nbDate As Integer
        Dim nbUsage As Integer
        Dim nbRow As Integer
        Dim FirstDateSelect As Date
        Dim FirstUsageSelect As Usage
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For lGrd = 0 To Me.grdHote.Rows.Count - 1
            row = Me.grdHote.Rows(lGrd)

            ' Only selected rows count; each one is compared with the date and usage of the
            ' previous selected row.
            If CBool(row.Cells("B_Select").Value) Then
                If lGrd > 0 Then
                    If Not FirstDateSelect.Date.Equals(CDate(row.Cells("DateHeure").Value).Date) Then
                        nbDate += 1
                    End If

                    If Not FirstUsageSelect.Equals(CType(row.Cells("Usage").Value, Usage)) Then
                        nbUsage += 1
                    End If
                End If
                FirstDateSelect = CDate(row.Cells("DateHeure").Value)
                FirstUsageSelect = CType(row.Cells("Usage").Value, Usage)
                nbRow += 1
            End If
        Next
    End Function
#End Region

#Region " Méthodes Publiques "

    Public Overloads Sub ShowDialog()
        ' An empty name makes ShowDialog skip LoadFile.
        Me.ShowDialog("")
    End Sub

    Public Overloads Sub ShowDialog(ByVal FileName As String)
        ' The wait cursor covers InitForm and LoadFile and is restored before the modal display.
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        InitForm(FileName)
        ' Charge le fichier si besoin
        If FileName <> "" Then
            LoadFile(FileName)
        End If
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
        MyBase.ShowDialog()
    End Sub

#End Region
End Class
