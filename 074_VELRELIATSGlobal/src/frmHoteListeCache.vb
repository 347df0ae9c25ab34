' Lists host records flagged as hidden but not deleted, and lets an administrator restore selected
' ones or print the list. Loading the form clicks the view button, whose handler runs
' SelectListeHoteCache to build the query, fill the grid and set up the buttons. Restoring clears
' Hote_Cache for the comma-separated ids held in grdHote.Valeur, logs one event per id, and
' reloads the list. Printing runs Impression through StartTraitement: the grid's table is copied
' into a DataSet, written as XML with its schema to the edition folder, and shown through
' frmCrystal.
Option Explicit On

Imports VELRELIA.Global
Imports VELRELIA.Crystal
Imports VELRELIA.Ressources
Imports VELRELIA.Forms
Imports VELRELIA.Affichage

Public Class frmHoteListeCache
    Inherits FormTS

#Region "Déclaration des ressources"
    Private rmLibelle As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(Ressources.Ressources).Assembly)
    Private rmMessage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Maps each numeric Mode value to its display text, which is inlined into the SQL CASE that
    ''' builds the Hote_Mode column.
    ''' </summary>
    Private rmMode As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)
#End Region

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

#End Region

#Region "Control Evenement"
    Private Sub frmHoteListeCache_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdRestaurer.AccesBoutons(Droit.Administrateur)
        ' The first load goes through the same handler as the view button, and that handler then
        ' hides the button.
        cmdVisualiser.PerformClick()
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        StartTraitement(AddressOf Impression, fMain.ProgressBar)
    End Sub

    Private Sub cmdRestaurer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRestaurer.Click
        ' Valeur is treated as a comma-separated id list, both in the IN clause and in the Split
        ' below. An empty value means no selection, and nothing happens.
        If Me.grdHote.Valeur <> "" Then
            Dim strErrMsg As String

            strErrMsg = rmMessage.GetString(Me.Name & ".MsgBoxRestauration")
            ' The placeholders are filled from the selection count: 3 selected gives "3" and "s",
            ' while 1 selected gives "1" and no plural suffix.
            strErrMsg = strErrMsg.Replace("[NBFICHE]", Me.grdHote.NbSelect.ToString)
            strErrMsg = strErrMsg.Replace("[S]", CStr(IIf(Me.grdHote.NbSelect > 1, "s", "")))
            If MessageBox.Show(strErrMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                Dim strRequete As String
                Dim iCount As Integer
                Dim tabId() As String

                Cursor.Current = Curseur(Affichage.Curseurs.Sablier)

                strRequete = "UPDATE TSF_Hote "
                strRequete &= "SET "
                strRequete &= "Hote_Cache = False "
                strRequete &= "WHERE Hote_Id IN (" & Me.grdHote.Valeur & ") "
                ' If the update fails, no events are logged and the list is not reloaded.
                If Not BDD.ExecuteUpdate(strRequete) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    iCount = 0
                    tabId = Me.grdHote.Valeur.Split(CChar(","))
                    ' Writes one restore event per restored id. CLng throws if an id is not
                    ' numeric.
                    For iCount = 0 To tabId.Length - 1
                        Evenement.SetEvenFiche(CLng(tabId(iCount)), Acte.Restaurer, rmMessage.GetString("even_restauration_fiche_cache"))
                    Next

                    ' Reloading drops the restored hosts, because the list query keeps only rows
                    ' with Hote_Cache = True.
                    SelectListeHoteCache()
                End If

                ' The cursor is reset only inside the confirmed branch, which is where it was set
                ' to the hourglass.
                Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
            End If
        End If
    End Sub

    Private Sub cmdVisualiser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVisualiser.Click
        SelectListeHoteCache()
    End Sub

    Private Sub frmHoteListeSupprime_Ferme() Handles Me.Ferme
        Me.Close()
    End Sub

    Private Sub chkVisuSelectionSeule_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkVisuSelectionSeule.CheckedChanged
        Me.grdHote.ShowSelect(Me.chkVisuSelectionSeule.Checked)
    End Sub

    Private Sub grdHote_SelectChange() Handles grdHote.SelectChange
        ' Restore is enabled only when at least one row is selected and the Administrateur right
        ' is Modifiable.
        cmdRestaurer.Enabled = (grdHote.NbSelect > 0) AndAlso (Autorisation.TypeAcces(Droit.Administrateur) = TypeAcces.Modifiable)
    End Sub
#End Region

#Region "Méthodes privées"
    Private Sub SelectListeHoteCache()
        Dim StrRequete As String
        Dim g_DataSet As DataSet

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        StrRequete = "SELECT TSF_Hote.Hote_Id, Hote_EleNom, Hote_ElePre, Hote_Carte, Hote_Elecom, "
        ' A stored mode other than the three listed matches no WHEN and yields NULL, since the
        ' CASE has no ELSE.
        StrRequete &= "CASE TSF_Hote.Hote_Mode "
        StrRequete &= vbTab & "WHEN " & CInt(VELRELIA.Global.Mode.Argent).ToString & " THEN '" & rmMode.GetObject(CStr(VELRELIA.Global.Mode.Argent)) & "' "
        StrRequete &= vbTab & "WHEN " & CInt(VELRELIA.Global.Mode.Forfait).ToString & " THEN '" & rmMode.GetObject(CStr(VELRELIA.Global.Mode.Forfait)) & "' "
        StrRequete &= vbTab & "WHEN " & CInt(VELRELIA.Global.Mode.ForfaitModule).ToString & " THEN '" & rmMode.GetObject(CStr(VELRELIA.Global.Mode.ForfaitModule)) & "' "
        StrRequete &= "END AS Hote_Mode, "
        StrRequete &= " TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, "
        ' Returns the user on a Supprimer event of this host whose timestamp equals the latest
        ' Supprimer timestamp of some host. LIMIT 1 keeps the subquery to a single value.
        StrRequete &= "		(SELECT EventFiche_User "
        StrRequete &= "			FROM TSF_EventFiche "
        StrRequete &= "			WHERE TSF_EventFiche.EventFiche_Acte = " & CInt(Acte.Supprimer).ToString & " "
        StrRequete &= "				AND TSF_EventFiche.Hote_Id = TSF_Hote.Hote_Id "
        StrRequete &= "				AND TSF_EventFiche.EventFiche_Date_Heure IN ("
        StrRequete &= "					SELECT MAX(EF.EventFiche_Date_Heure) "
        StrRequete &= "					FROM TSF_EventFiche AS EF "
        StrRequete &= "					WHERE EF.EventFiche_Acte = " & CInt(Acte.Supprimer).ToString & " "
        StrRequete &= "					GROUP BY EF.Hote_Id) LIMIT 1) AS EventFiche_User "
        StrRequete &= "FROM TSF_Hote "
        StrRequete &= "	INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        StrRequete &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        ' Boolean.ToString yields the literals False and True in the SQL text.
        StrRequete &= " WHERE TSF_Hote.Hote_Supprime = " & False.ToString & " "
        StrRequete &= " AND TSF_Hote.Hote_Cache = " & True.ToString & " "
        ' Trainee hosts are filtered out when the UseStagiaire parameter is off.
        If Not CBool(Variables.ListParametre.Item("UseStagiaire").Parametre_Valeur) Then
            StrRequete &= "	AND TSF_Hote.Hote_Elecom <> " & CInt(Elecom.Stagiaire).ToString & " "
        End If
        If Not Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            ' Because of the LEFT JOIN, hosts with no division have NULL division columns, so the
            ' IS Null branch keeps them visible.
            StrRequete &= "	AND (TSF_Division.Division_Sortante = " & False.ToString & " "
            StrRequete &= "		OR TSF_Hote.Division_Id IS Null) "
        End If
        ' Rows are limited to the establishments listed by Autorisation.GetListEtab.
        StrRequete &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        StrRequete &= "GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, Hote_Elecom, "
        StrRequete &= "   TSF_Regime.Regime_Lib, Hote_Mode, TSF_Division.Division_Divcod,"
        StrRequete &= "	TSF_Hote.Hote_Carte "
        StrRequete &= "ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

        g_DataSet = New DataSet()
        If Not BDD.ExecuteSelect(StrRequete, "Hote", g_DataSet) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The grid is loaded only after ExecuteSelect succeeds, using the same query text, the
            ' form name and the label resources.
            grdHote.Charger(StrRequete, Name, rmLibelle)

            ModifGridHote()

            cmdVisualiser.Visible = False
            ' Restore stays disabled until SelectChange reports a selection. Print is enabled only
            ' when rows were returned.
            cmdRestaurer.Enabled = False
            cmdImprimer.Enabled = (Me.grdHote.Rows.Count > 0)
        End If

        Cursor.Current = Curseur(Affichage.Curseurs.Defaut)
    End Sub

    Private Sub ModifGridHote()
        ' Hote_Elecom is hidden from view. Extended selection with row selectors lets several rows
        ' be picked, which feeds NbSelect and Valeur.
        Me.grdHote.Bands(0).Columns("Hote_Elecom").Hidden = True
        Me.grdHote.Bands(0).Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        Me.grdHote.Bands(0).Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
    End Sub

    Private Function EditionFicheCache() As DataSet
        Dim ds As DataSet

        ds = New DataSet()
        '----- Renseigne les Tables à prendre
        ds.Tables.Add(CType(Me.grdHote.DataSource, DataTable).Copy)
        '----- Renseigne le nom de la table
        ds.Tables.Item(0).TableName = "ListeFiche"

        ' Cancellation is checked after the copy; Nothing is returned so the caller can stop.
        If TraitementAnnule Then
            Return Nothing
        End If

        Return ds
    End Function

    Private Sub Impression()
        Dim strChemin As String
        Dim strTitre As String
        Dim ds As DataSet
        Dim iEdition As Integer

        strChemin = Variables.EditionDir & "\"

        '----- Renseigner le nom du fichier 
        iEdition = 5006
        '----- Renseigner le titre du fichier
        ds = New DataSet()
        strTitre = String.Empty

        ds = EditionFicheCache()

        '----- Renseigne le nom du Titre de l'Etat
        strTitre = "LISTE DES HOTES" & vbNewLine & "FICHES CACHÉES"

        If TraitementAnnule Then
            Exit Sub
        End If

        strChemin = strChemin & iEdition.ToString & ".xml"

        ' On no data, StopTraitement ends the progress before the information message is shown.
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(CStr(rmMessage.GetObject(Name & ".MsgBoxAucuneDonnee")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            StopAnnulation()
            ' Any previous file is removed, and the table is then written with its schema embedded
            ' alongside the rows.
            If System.IO.File.Exists(strChemin) Then
                System.IO.File.Delete(strChemin)
            End If
            ds.WriteXml(strChemin, System.Data.XmlWriteMode.WriteSchema)
            Dim objFrmCrystal As New frmCrystal
            objFrmCrystal.PrintEtat(iEdition, 1, strTitre)
            ' Processing is stopped before the modal viewer opens, so the progress display ends
            ' while the report is shown.
            StopTraitement()
            objFrmCrystal.ShowDialog()
            objFrmCrystal.Dispose()
        Catch ex As Exception
                ' Failures while writing the file or preparing the report stop processing and show
                ' the exception text.
                StopTraitement()
                MessageBox.Show( _
                    ex.Message, _
                    Application.ProductName, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Méthodes Hérités"
    Public Overrides Sub ChargeFeuille()
        ' Reactivation simply shows and focuses the form without reloading the list.
        Me.Visible = True
        Me.Focus()
    End Sub

#End Region

End Class
