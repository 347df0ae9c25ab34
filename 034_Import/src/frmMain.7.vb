Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' Membres de l'assistant que les autres fichiers de frmMain appellent : séparateur, délimiteur et
''' type de mise à jour lus dans les contrôles, grilles d'association (une ligne par valeur de
''' LorbeVo : son Id, son libellé, et en Selection la valeur du fichier qui lui correspond),
''' contrôles des étapes, listes de la grille d'aperçu, filtres et compteur de la sélection.
''' </summary>
Partial Public Class frmMain

#Region " Etapes "

    ' Un nouveau fichier : toutes les étapes se préparent à nouveau.
    Private Sub ClearATraiter()
        For Each s As VELRELIA.Forms.ConfigEtape In New VELRELIA.Forms.ConfigEtape() {Step1, Step2, Step3, Step4, Step5, Step6, Step7, Step8, Step9, Step10, Step11, Step12}
            s.ATraiter = True
        Next
    End Sub

    Private Function FileExist(ByVal Dossier As String, ByVal Fichier As String) As Boolean
        If Not System.IO.File.Exists(System.IO.Path.Combine(Dossier, Fichier)) Then Return False
        txtChemin.Text = Dossier & "\"
        oImport.FileName = txtChemin.Text
        Return True
    End Function

    Private Sub GetSeparateur()
        If optSeparateur.CheckedIndex < 0 Then Exit Sub
        Select Case CStr(optSeparateur.Items(optSeparateur.CheckedIndex).DataValue)
            Case "tab" : oImport.Separateur = ControlChars.Tab
            Case "espace" : oImport.Separateur = " "c
            Case "pointVirgule" : oImport.Separateur = ";"c
            Case "virgule" : oImport.Separateur = ","c
            Case "autre"
                If CStr(txtAutreSeparateur.Text).Length > 0 Then oImport.Separateur = CStr(txtAutreSeparateur.Text).Chars(0)
        End Select
    End Sub

    Private Sub GetDelimiteur()
        Dim v As Object = cboSeparateurText.Value
        If v Is Nothing OrElse CStr(v).Length = 0 Then
            oImport.Delimiteur = vbNullChar
        Else
            oImport.Delimiteur = CStr(v).Chars(0)
        End If
    End Sub

    Private Sub GetTypeMaj()
        If optRecupMaj.Value Is Nothing Then Exit Sub
        oImport.TypeMaj = CType([Enum].Parse(GetType(TypeMaj), CStr(optRecupMaj.Value)), TypeMaj)
    End Sub

    Private Function IsImportSiecleDebutAnnee() As Boolean
        Return oImport.TypeFile = TypeImport.SCONET AndAlso oImport.TypeMaj = TypeMaj.Insert
    End Function

    ' Les colonnes de l'aperçu du fichier : la position en pixels du bord droit de chaque colonne,
    ' d'après le texte le plus large de chaque champ dans les lignes lues.
    Private Function DecoupeLigne(ByVal e As PaintEventArgs) As ArrayList
        Dim Largeurs As New ArrayList
        For Each Ligne As String In oImport.Lines
            Dim s() As String = Ligne.Split(oImport.Separateur)
            For i As Integer = 0 To s.Length - 1
                Dim w As Single = e.Graphics.MeasureString(s(i), DrawingFont).Width + 10
                If i >= Largeurs.Count Then Largeurs.Add(w) Else If w > CSng(Largeurs(i)) Then Largeurs(i) = w
            Next
        Next
        Dim Bords As New ArrayList
        Dim x As Single = 0
        For i As Integer = 0 To Largeurs.Count - 1
            x += CSng(Largeurs(i))
            Bords.Add(x)
        Next
        scrHorizontal.Maximum = CInt(x)
        scrVertical.Maximum = Math.Max(0, oImport.Lines.Count - 1)
        Return Bords
    End Function

#End Region

#Region " Associations "

    Private Function GetGrilleAssociation(ByVal eGrille As GrilleAssociation) As UltraGrid
        Select Case eGrille
            Case GrilleAssociation.Division : Return grdAssociationDivision
            Case GrilleAssociation.Regime : Return grdAssociationRegime
            Case GrilleAssociation.Redoublant : Return grdAssociationRedoublant
            Case GrilleAssociation.BoursePart : Return grdAssociationBoursePart
            Case GrilleAssociation.BourseTaux : Return grdAssociationBourseTaux
            Case Else : Return grdAssociationGroupe
        End Select
    End Function

    ' Remplit une grille d'association : les lignes de sSQL (Id, libellé), et en Selection la valeur
    ' du fichier de même texte, s'il y en a une.
    Private Sub SelectAssociation(ByVal grd As UltraGrid, ByVal sSQL As String, ByVal FieldName As String, ByVal Valeurs As ValueList, Optional ByVal bSelection2 As Boolean = False)
        Dim ds As DataSet = Nothing
        If Not BDD.ExecuteSelect(sSQL, "Association", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim dt As New DataTable("Association")
        dt.Columns.Add("Id", GetType(String))
        dt.Columns.Add(FieldName, GetType(String))
        dt.Columns.Add("Selection", GetType(String))
        If bSelection2 Then dt.Columns.Add("Selection2", GetType(String))
        For Each r As DataRow In ds.Tables(0).Rows
            Dim sLib As String = CStr(SiDbNull(r(1), RetourDbNull.ChaineVide)).Trim
            Dim sSel As String = String.Empty
            If Valeurs IsNot Nothing Then
                For Each v As ValueListItem In Valeurs.ValueListItems
                    If v.DisplayText.Trim.ToLower = sLib.ToLower AndAlso sLib <> String.Empty Then sSel = v.DisplayText
                Next
            End If
            If bSelection2 Then
                dt.Rows.Add(CStr(r(0)), sLib, sSel, String.Empty)
            Else
                dt.Rows.Add(CStr(r(0)), sLib, sSel)
            End If
        Next
        grd.DataSource = dt
        grd.DisplayLayout.Bands(0).Columns("Id").Hidden = True
        grd.Visible = True
        If grdPreview.DisplayLayout.Bands.Count > 0 AndAlso grdPreview.DisplayLayout.Bands(0).Columns.Exists(FieldName) Then
            ModifGridSelection(grd, FieldName)
        End If
    End Sub

    Private Sub SelectAssociationDivision()
        SelectAssociation(grdAssociationDivision, "SELECT Division_Id, Division_Divcod FROM TSF_Division WHERE Etab_Id = " & oImport.Etab & " ORDER BY Division_Divcod", _
                          "Division_Divcod", grdDivisionSelect.ValeurValueList)
    End Sub

    Private Sub SelectAssociationGroupe()
        grdAssociationGroupe.Tag = oImport.GetGroupesDivisionSelect(grdDivisionSelect.ValeurValueList)
        SelectAssociation(grdAssociationGroupe, "SELECT Groupe_Id, Groupe_Lib FROM TSF_Groupe ORDER BY Groupe_Lib", "Groupe_Lib", CType(grdAssociationGroupe.Tag, ValueList))
    End Sub

    Private Sub SelectAssociationRegime()
        SelectAssociation(grdAssociationRegime, "SELECT Regime_Id, Regime_Lib FROM TSF_Regime ORDER BY Regime_Lib", "Regime_Lib", oImport.GetValueList("Regime_Lib"))
    End Sub

    Private Sub SelectAssociationElecom()
        Dim dt As New DataTable("Association")
        dt.Columns.Add("Id", GetType(String))
        dt.Columns.Add("Hote_Elecom", GetType(String))
        dt.Columns.Add("Selection", GetType(String))
        For Each v As ValueListItem In VELRELIA.Global.Liste.ListeTypeHote(False).ValueListItems
            dt.Rows.Add(CStr(v.DataValue), v.DisplayText, String.Empty)
        Next
        grdAssociationElecom.DataSource = dt
        grdAssociationElecom.DisplayLayout.Bands(0).Columns("Id").Hidden = True
    End Sub

    Private Sub SelectAssociationRedoublant()
        Dim dt As New DataTable("Association")
        dt.Columns.Add("Id", GetType(String))
        dt.Columns.Add("HoteInfos_Redoublant", GetType(String))
        dt.Columns.Add("Selection", GetType(String))
        dt.Rows.Add("1", "Redoublant", String.Empty)
        grdAssociationRedoublant.DataSource = dt
        grdAssociationRedoublant.DisplayLayout.Bands(0).Columns("Id").Hidden = True
    End Sub

    Private Sub SelectAssociationBoursePart()
        SelectAssociation(grdAssociationBoursePart, "SELECT Bourse_Id, Bourse_Lib FROM ELRETRA_Bourse WHERE COALESCE(Bourse_Nb_PartTaux, 0) = 0 ORDER BY Bourse_Lib", _
                          "Bourse_Part", oImport.GetValueList("Bourse_Part"))
    End Sub

    Private Sub SelectAssociationBourseTaux()
        SelectAssociation(grdAssociationBourseTaux, "SELECT Bourse_Id, Bourse_Lib FROM ELRETRA_Bourse WHERE COALESCE(Bourse_Nb_PartTaux, 0) > 0 ORDER BY Bourse_Lib", _
                          "Bourse_Taux", oImport.GetValueList("Bourse_Taux"), True)
    End Sub

    ' Chaque champ de LorbeVo reçoit la colonne du fichier qui porte son nom (ou un nom équivalent).
    Private Sub AssociationAutomatique()
        For Each r As UltraGridRow In grdAssociation.Rows
            If r.Cells("Selection").Text = String.Empty Then
                Dim sCol As String = oImport.FindCorrespondance(CStr(r.Cells("NameTS").Value))
                If sCol <> String.Empty Then
                    r.Cells("Selection").Value = sCol
                    r.Cells("Selection").Tag = sCol
                End If
            End If
        Next
        grdAssociation.UpdateData()
        oImport.RempliFieldsSelect(grdAssociation)
    End Sub

    ' Une valeur du fichier ne va qu'à une seule ligne de la grille.
    Private Function IsAssociationUnique(ByVal grd As UltraGrid) As Boolean
        Dim Vues As New List(Of String)
        For Each r As UltraGridRow In grd.Rows
            Dim s As String = r.Cells("Selection").Text
            If s <> String.Empty Then
                If Vues.Contains(s.ToLower) Then
                    MessageBox.Show("La valeur '" & s & "' est associée plusieurs fois.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
                Vues.Add(s.ToLower)
            End If
        Next
        Return True
    End Function

    Private Function IsAssociationOk() As Boolean
        Return IsAssociationUnique(grdAssociationRegime)
    End Function

    Private Function IsAssociationBourseOk() As Boolean
        Return IsAssociationUnique(grdAssociationBoursePart) AndAlso IsAssociationUnique(grdAssociationBourseTaux)
    End Function

    ' Une fiche nouvelle sans régime dans le fichier prend le régime par défaut : il en faut un.
    Private Function IsDefautValueOk() As Boolean
        If oImport.ListFieldsSelect.Contains("Regime_Lib") OrElse GetDefautValue("Regime_Lib") <> String.Empty Then Return True
        MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxDefautValue"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return False
    End Function

#End Region

#Region " Aperçu "

    Private Function GetListTarif() As ValueList
        Dim v As New ValueList
        Dim ds As DataSet = Nothing
        If BDD.ExecuteSelect("SELECT Tarif_Id, Tarif_Num_Tarif::text || ' - ' || Tarif_Lib AS Tarif_Lib FROM TSC_Tarif ORDER BY Tarif_Num_Tarif", "Tarif", ds) Then
            For Each r As DataRow In ds.Tables(0).Rows
                v.ValueListItems.Add(CInt(r("Tarif_Id")), CStr(r("Tarif_Lib")))
            Next
        End If
        Return v
    End Function

    Private Function GetListEtatFiche() As ValueList
        Dim v As New ValueList
        For Each i As Integer In [Enum].GetValues(GetType(StatusFiche))
            v.ValueListItems.Add(i, [Enum].GetName(GetType(StatusFiche), i))
        Next
        Return v
    End Function

    Private Function GetListBourse(ByVal bPart As Boolean) As ValueList
        Dim v As New ValueList
        Dim ds As DataSet = Nothing
        If BDD.ExecuteSelect("SELECT Bourse_Id, Bourse_Lib FROM ELRETRA_Bourse WHERE COALESCE(Bourse_Nb_PartTaux, 0) " & IIf(bPart, "= 0", "> 0") & " ORDER BY Bourse_Lib", "Bourse", ds) Then
            For Each r As DataRow In ds.Tables(0).Rows
                v.ValueListItems.Add(CStr(r("Bourse_Id")), CStr(SiDbNull(r("Bourse_Lib"), RetourDbNull.ChaineVide)))
            Next
        End If
        Return v
    End Function

    ' Les régimes associés (ou celui par défaut), en liste pour une clause IN.
    Private Function GetListRegime() As String
        Dim Ids As New List(Of String)
        For Each r As UltraGridRow In grdAssociationRegime.Rows
            If r.Cells("Selection").Text <> String.Empty Then Ids.Add(r.Cells("Id").Text)
        Next
        Dim sDefaut As String = GetDefautValue("Regime_Lib")
        If sDefaut <> String.Empty AndAlso Not Ids.Contains(sDefaut) Then Ids.Add(sDefaut)
        Return String.Join(",", Ids.ToArray)
    End Function

    Private Function GetModeEtTarifPourRegimeEleve(ByVal Regime_Id As Integer, ByRef Mode As Integer, ByRef Tarif As Integer) As Boolean
        Return VELRELIA.Global.Data.GetModeTarifParDefautSelonRegime(Regime_Id, Mode, Tarif)
    End Function

    Private Function GetNbSelection() As Integer
        Dim n As Integer = 0
        For Each r As UltraGridRow In grdPreview.Rows
            If r.IsFilteredOut = False AndAlso CBool(SiDbNull(r.Cells("Selection").Value, RetourDbNull.Faux)) Then n += 1
        Next
        Return n
    End Function

    Private Sub AfficheSelection(ByVal Selection As Integer, ByVal Total As Integer)
        StatusBarTexte = Selection & " / " & Total & " " & rmLibelle.GetString(Me.Name & ".selection")
    End Sub

    ' Montre les fiches nouvelles et/ou reconnues, selon les cases cochées.
    Private Sub Filtre(ByVal chk As Infragistics.Win.UltraWinEditors.UltraCheckEditor)
        For Each r As UltraGridRow In grdPreview.Rows
            Select Case CInt(r.Cells("EtatFiche").Value)
                Case StatusFiche.Reconnue : r.Hidden = Not chkFicheReconnue.Checked
                Case StatusFiche.Nouvelle : r.Hidden = Not chkFicheNouvelle.Checked
            End Select
        Next
        iSelectionTotal = grdPreview.Rows.VisibleRowCount
        iSelection = GetNbSelection()
        AfficheSelection(iSelection, iSelectionTotal)
    End Sub

    ' Filtre de l'aperçu sur une colonne : la valeur cochée s'ajoute aux conditions, décochée s'en retire.
    Private Sub Filtre(ByVal cf As ColumnFilter, ByVal Cell As UltraGridCell, ByVal Valeur As String)
        bFiltre = True
        Dim bCoche As Boolean = CBool(SiDbNull(Cell.Value, RetourDbNull.Faux))
        For i As Integer = cf.FilterConditions.Count - 1 To 0 Step -1
            If CStr(cf.FilterConditions(i).CompareValue) = Valeur Then cf.FilterConditions.RemoveAt(i)
        Next
        If bCoche Then cf.FilterConditions.Add(FilterComparisionOperator.Equals, Valeur)
        bFiltre = False
    End Sub

#End Region

#Region " Fin "

    ' Le compte tel que la ligne de commande le lit (-cc/-cd) : son numéro d'affectation.
    Private Function EquivalentLigneDeCommande_Compte(ByVal Compte_Id As Integer) As String
        Dim ds As DataSet = Nothing
        If BDD.ExecuteSelectParam("SELECT Compte_Cpt_Affect FROM TSC_Compte WHERE Compte_Id = @p0", "Compte", ds, Compte_Id) _
            AndAlso ds.Tables(0).Rows.Count > 0 Then
            Return CStr(SiDbNull(ds.Tables(0).Rows(0)(0), RetourDbNull.ChaineVide)).Trim
        End If
        Return CStr(Compte_Id)
    End Function

    ' Suppression d'un hôte importé par erreur (dans la transaction ouverte par l'appelant).
    Private Sub DeleteHote(ByVal Hote_Id As Integer)
        For Each sTable As String In New String() {"TSF_HoteInfos", "TSF_HoteProfil", "TSF_GroupeHote", "TSC_HoteTarif", "TSC_HoteRib", "TSF_Hote"}
            BDD.ExecuteCommandParam("DELETE FROM " & sTable & " WHERE Hote_Id = @p0", Hote_Id)
        Next
    End Sub

#End Region

End Class
