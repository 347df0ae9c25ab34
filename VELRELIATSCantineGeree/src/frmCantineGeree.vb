Imports VELRELIA.Global

''' <summary>
''' Module Cantine gérée (072 : Navigation, Editions et Configuration > Cantine gérée, visibles
''' quand ZZZ_Parametre UseCantineGeree est vrai), trois onglets que AfficheAbsence, AfficheEdit
''' et AfficheConfig choisissent :
''' - absences : les repas prévus et non pris sur la période (Resto.GetAbsentsRepas) ;
''' - éditions : ces absences, ou l'historique des débits collectifs de la cantine gérée, en aperçu
'''   (éditions CantineGeree.Absence et CantineGeree.Historique) ;
''' - configuration : l'usage de la cantine gérée (UseCantineGeree).
''' </summary>
Public Class frmCantineGeree
    Inherits VELRELIA.Forms.FormTS

    Private tabCantine As New TabControl With {.Dock = DockStyle.Fill, .Name = "tabCantine"}
    Private WithEvents dtDebut As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Location = New Point(8, 8), .Width = 100, .Name = "dtDebut"}
    Private WithEvents dtFin As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Location = New Point(116, 8), .Width = 100, .Name = "dtFin"}
    Private WithEvents cmdAfficher As New Button With {.Text = "Afficher", .Location = New Point(224, 7), .Name = "cmdAfficher"}
    Private grdAbsence As New Infragistics.Win.UltraWinGrid.UltraGrid With {.Location = New Point(8, 40), .Size = New Size(600, 380), _
        .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom, .Name = "grdAbsence"}
    Private WithEvents optEdition As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(8, 8), .Width = 260, .Name = "optEdition"}
    Private WithEvents cmdImprimer As New Button With {.Text = "Aperçu", .Location = New Point(276, 7), .Name = "cmdImprimer"}
    Private WithEvents chkUseCantineGeree As New CheckBox With {.Text = "Cantine gérée", .Location = New Point(8, 8), .AutoSize = True, .Name = "chkUseCantineGeree"}
    Private WithEvents cmdEnregistrer As New Button With {.Text = "Enregistrer", .Location = New Point(8, 36), .Name = "cmdEnregistrer"}

    Public Sub New()
        MyBase.New()
        Me.Name = "frmCantineGeree"
        Me.Text = "Cantine gérée"
        Dim pAbsence As New TabPage("Absences") With {.Name = "absence"}
        pAbsence.Controls.AddRange(New Control() {dtDebut, dtFin, cmdAfficher, grdAbsence})
        Dim pEdit As New TabPage("Editions") With {.Name = "edit"}
        optEdition.Items.AddRange(New Object() {"Absences au repas", "Historique des débits collectifs"})
        optEdition.SelectedIndex = 0
        pEdit.Controls.AddRange(New Control() {optEdition, cmdImprimer})
        Dim pConfig As New TabPage("Configuration") With {.Name = "config"}
        pConfig.Controls.AddRange(New Control() {chkUseCantineGeree, cmdEnregistrer})
        tabCantine.TabPages.AddRange(New TabPage() {pAbsence, pEdit, pConfig})
        Me.Controls.Add(tabCantine)
    End Sub

#Region " Affichage "

    Public Sub AfficheAbsence()
        tabCantine.SelectedTab = tabCantine.TabPages("absence")
        SelectAbsences()
    End Sub

    Public Sub AfficheEdit()
        tabCantine.SelectedTab = tabCantine.TabPages("edit")
    End Sub

    Public Sub AfficheConfig()
        tabCantine.SelectedTab = tabCantine.TabPages("config")
        chkUseCantineGeree.Checked = Variables.ListParametre.ContainsKey("UseCantineGeree") AndAlso _
                                     CStr(Variables.ListParametre("UseCantineGeree").Parametre_Valeur) = "True"
    End Sub

    Public Overrides Sub Actualiser()
        If tabCantine.SelectedTab.Name = "absence" Then SelectAbsences()
    End Sub

#End Region

#Region " Absences et éditions "

    ''' <summary>Repas du midi prévus et non pris sur la période, hôtes non supprimés des établissements autorisés.</summary>
    Private Function GetAbsences() As DataSet
        Return Resto.GetAbsentsRepas(dtDebut.Value.Date, dtFin.Value.Date, Appli.Restaurant, CStr(CInt(Usage.Dejeuner)), "", Tri.Date_, "ASC", _
                                     True, False, False, 0, False)
    End Function

    Private Sub SelectAbsences()
        Dim ds As DataSet = GetAbsences()
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then grdAbsence.DataSource = ds.Tables(0)
    End Sub

    ''' <summary>Débits collectifs de la cantine gérée sur la période (TSC_Journal, Acte.Debit_Collectif_CantineGeree).</summary>
    Private Function GetHistorique() As DataSet
        Dim ds As New DataSet
        Variables.BDD.ExecuteSelectParam("SELECT J.Journal_Date_Heure_Action, H.Hote_EleNom, H.Hote_ElePre, J.Journal_Mnt_Debit, J.Journal_Detail " & _
                                         " FROM TSC_Journal AS J LEFT JOIN TSF_Hote AS H ON J.Hote_Id = H.Hote_Id " & _
                                         " WHERE J.Journal_Acte = @p0 AND J.Journal_Date_Heure_Action >= @p1 AND J.Journal_Date_Heure_Action < @p2 " & _
                                         " ORDER BY J.Journal_Date_Heure_Action", "Historique", ds, _
                                         CInt(Acte.Debit_Collectif_CantineGeree), dtDebut.Value.Date, dtFin.Value.Date.AddDays(1))
        Return ds
    End Function

    Private Sub cmdAfficher_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAfficher.Click
        SelectAbsences()
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdImprimer.Click
        Dim NumeroEdition As Integer
        Dim Titre As String
        Dim ds As DataSet
        If optEdition.SelectedIndex = 0 Then
            NumeroEdition = VELRELIA.Edition.CantineGeree.Absence : Titre = "ABSENCES - CANTINE GÉRÉE" : ds = GetAbsences()
        Else
            NumeroEdition = VELRELIA.Edition.CantineGeree.Historique : Titre = "HISTORIQUE - CANTINE GÉRÉE" : ds = GetHistorique()
        End If
        If ds Is Nothing Then Exit Sub
        ' Les données de l'aperçu : EditionDir\<numéro>.xml, comme les autres éditions.
        Dim sFichier As String = Variables.EditionDir & "\" & NumeroEdition & ".xml"
        If System.IO.File.Exists(sFichier) Then System.IO.File.Delete(sFichier)
        ds.WriteXml(sFichier, XmlWriteMode.WriteSchema)
        Dim frmCrystal As New VELRELIA.Crystal.frmCrystal
        frmCrystal.PrintEtat(NumeroEdition, 1, Titre, New Hashtable)
        frmCrystal.ShowDialog()
        frmCrystal.Dispose()
    End Sub

#End Region

#Region " Configuration "

    Private Sub cmdEnregistrer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEnregistrer.Click
        Dim sValeur As String = IIf(chkUseCantineGeree.Checked, "True", "False")
        If Not Variables.BDD.ExecuteCommandParam("UPDATE ZZZ_Parametre SET Parametre_Valeur = @p0 WHERE Parametre_Nom = 'UseCantineGeree'", sValeur) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Variables.ListParametre = New VELRELIA.DataClass.ZZZ_Parametre(Variables.BDD).GetAllParameters(Variables.BDD)
        ' Les entrées du module dans les menus suivent le paramètre.
        If Variables.fMain IsNot Nothing Then Variables.fMain.InitMenu()
    End Sub

#End Region

End Class
