' Lists host records flagged as blocked and lets the user unblock them or print the list. Loading
' the form sets the restore button's access and triggers the view button, which runs the query and
' fills grdHote. The grid's selection drives the restore button: restoring clears the blocked flag
' for the selected ids, logs one event per id and reloads the list. Printing copies the grid's
' DataTable to an XML file and hands it to the Crystal viewer form.
Option Strict Off
Option Explicit On

Imports VELRELIA.Ressources
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Config
Imports VELRELIA.Crystal

Public Class frmHoteListeBloque

    ''' <summary>
    ''' Three resource managers read from the same assembly: messages, the column labels passed to
    ''' the grid loader, and the labels for meal modes used inside the SQL.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Ressources.Ressources).Assembly)
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(Ressources.Ressources).Assembly)
    Private rmMode As New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)

    '******************************************************************
    '                                                                  
    '   Evénement du Form            
    '                                                                  
    '******************************************************************

    Private Sub frmHoteListeBloque_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        cmdRestaurer.AccesBoutons(Droit.Suppression) 'Modify gestion des bouttons 14/06/2011
        ' Clicking the view button here fills the grid at startup through SelectListeHoteBloque.
        cmdVisualiser.PerformClick()

    End Sub

    '******************************************************************
    '                                                                  
    '  les  Boutons de la barre de menu ou de la toolbar                            
    '                                                                  
    '******************************************************************

    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        StartTraitement(AddressOf Impression, Variables.fMain.ProgressBar)
    End Sub

    Private Sub cmdRestaurer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestaurer.Click

        Dim Sql As String
        Dim nRet As Integer
        Dim MsgBoxText As String

        ' Valeur is read as a comma-separated list of host ids, since it goes straight into the IN
        ' clause and is later split on commas. An empty selection stops here before any prompt.
        If grdHote.Valeur = "" Then
            Exit Sub
        End If

        MsgBoxText = rmMessage.GetString(Me.Name + ".MsgBoxRestauration")
        ' The message template has placeholders: with 3 rows selected, [NBFICHE] becomes "3" and
        ' [S] becomes "s"; with 1 row, [S] becomes empty.
        MsgBoxText = MsgBoxText.Replace("[NBFICHE]", grdHote.NbSelect.ToString)
        MsgBoxText = MsgBoxText.Replace("[S]", CStr(IIf(grdHote.NbSelect > 1, "s", "")))

        Dim ValeurHote As String() = Nothing

        If MessageBox.Show(MsgBoxText, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then

            Cursor.Current = Curseur(Affichage.Curseurs.AppStarting)

            Sql = "UPDATE TSF_Hote "

            Sql = Sql & "SET Hote_Fiche_Bloque = False "

            Sql = Sql & "WHERE Hote_Id IN (" & grdHote.Valeur & ") "

            If BDD.ExecuteUpdate(Sql) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                nRet = 0

                ' Events are written only after the update succeeds, one per id: a Valeur of
                ' "12,15" logs two unblocking events, for hosts 12 and 15, each with the same
                ' resource text.
                ValeurHote = grdHote.Valeur.Split(","c)
                For nRet = 0 To ValeurHote.Length - 1
                    Dim sMsg As String = rmMessage.GetString("even_restauration_fiche_bloque")
                    Evenement.SetEvenFiche(CLng(ValeurHote(nRet)), Acte.FicheDebloquee, sMsg)
                Next

                ' Reloading removes the restored hosts from the grid, because the list query keeps
                ' only rows whose blocked flag is True.
                SelectListeHoteBloque()
            End If

            ' The cursor is reset only when the user answered Yes, since it was only changed in
            ' that branch.
            Cursor.Current = Curseur(Affichage.Curseurs.Normal)

        End If

    End Sub

    Private Sub cmdVisualiser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVisualiser.Click
        SelectListeHoteBloque()
    End Sub


    Private Sub frmHoteListeSupprime_Ferme() Handles MyBase.Ferme
        Me.Close()
    End Sub

    Private Sub chkVisuSelectionSeule_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkVisuSelectionSeule.CheckedChanged
        ' Toggles whether the grid shows only the selected rows.
        grdHote.ShowSelect(chkVisuSelectionSeule.Checked)
    End Sub

    Private Sub grdHote_SelectChange() Handles grdHote.SelectChange

        ' Restore stays enabled only while at least one row is selected and the user has full
        ' access to the deletion right.
        cmdRestaurer.Enabled = grdHote.NbSelect > 0 AndAlso Autorisation.TypeAcces(Droit.Suppression) = TypeAcces.FullAccess 'gestion accéssibilité du bouton 14/06/2011

    End Sub

    '******************************************************************
    '                                                                  
    '  Class Private                            
    '                                                                  
    '******************************************************************

    Private Sub SelectListeHoteBloque()

        Cursor.Current = Curseur(Affichage.Curseurs.AppStarting)

        Dim Sql As String
        Dim DsHote As DataSet
        Sql = "SELECT TSF_Hote.Hote_Id, Hote_EleNom, Hote_ElePre, Hote_Carte, Hote_Elecom, "

        Sql = Sql & "CASE TSF_Hote.Hote_Mode "
        ' Each CASE branch turns a mode value into the localized label from rmMode, looked up by
        ' the enum value as a string. Any other mode value falls through the CASE and yields NULL.
        Sql = Sql & vbTab & "WHEN " & CStr(Global.VELRELIA.Global.Mode.Aucun) & " THEN '" & CStr(rmMode.GetObject(CStr(Global.VELRELIA.Global.Mode.Aucun))) & "' "
        Sql = Sql & vbTab & "WHEN " & CStr(Global.VELRELIA.Global.Mode.Demipension) & " THEN '" & CStr(rmMode.GetObject(CStr(Global.VELRELIA.Global.Mode.Demipension))) & "' "
        Sql = Sql & vbTab & "WHEN " & CStr(Global.VELRELIA.Global.Mode.Pension) & " THEN '" & CStr(rmMode.GetObject(CStr(Global.VELRELIA.Global.Mode.Pension))) & "' "
        Sql = Sql & "END AS Hote_Mode, "

        Sql = Sql & " TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, "
        ' Correlated subquery for the user column: from this host's unblocking events, it keeps
        ' those whose timestamp is among the latest unblocking timestamps grouped per host, and
        ' LIMIT 1 keeps the result to one value.
        Sql = Sql & "		(SELECT EventFiche_User "
        Sql = Sql & "			FROM TSF_EventFiche "
        Sql = Sql & "			WHERE TSF_EventFiche.EventFiche_Acte = " & Global.VELRELIA.Global.Acte.Debloquage & " "
        Sql = Sql & "				AND TSF_EventFiche.Hote_Id = TSF_Hote.Hote_Id "
        Sql = Sql & "				AND TSF_EventFiche.EventFiche_Date_Heure IN ("
        Sql = Sql & "					SELECT MAX(EF.EventFiche_Date_Heure) "
        Sql = Sql & "					FROM TSF_EventFiche AS EF "
        Sql = Sql & "					WHERE EF.EventFiche_Acte = " & Global.VELRELIA.Global.Acte.Debloquage & " "
        Sql = Sql & "					GROUP BY EF.Hote_Id) LIMIT 1) AS EventFiche_User "
        Sql = Sql & "FROM TSF_Hote "
        Sql = Sql & "	INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        Sql = Sql & "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Sql = Sql & " WHERE TSF_Hote.Hote_Supprime = False "
        Sql = Sql & " AND TSF_Hote.Hote_Fiche_Bloque = True "

        ' When the UseStagiaire parameter is False, hosts of the trainee type are left out of the
        ' list.
        If Variables.ListParametre.Item("UseStagiaire").Parametre_Valeur = False Then
            Sql = Sql & "	AND TSF_Hote.Hote_Elecom <> " & CStr(Global.VELRELIA.Global.TypeHote.Stagiaire) & " " 'Modify StagiaireRemplaçant 23/06/2011
        End If

        ' Unless the bVisuDivisionSortante setting is on, hosts in outgoing divisions are hidden.
        ' The IS Null test keeps hosts with no division, which the LEFT JOIN returns with NULL
        ' division columns.
        If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
            Sql = Sql & "	AND (TSF_Division.Division_Sortante = False "
            Sql = Sql & "		OR TSF_Hote.Division_Id IS Null) "
        End If

        ' Restricts the list to the establishments returned by Autorisation.GetListEtab.
        Sql = Sql & " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "

        Sql = Sql & "GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, Hote_Elecom, "
        Sql = Sql & "	TSF_Regime.Regime_Lib, Hote_Mode, TSF_Division.Division_Divcod,"
        Sql = Sql & "	TSF_Hote.Hote_Carte "
        Sql = Sql & "ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

        DsHote = New DataSet

        ' This dataset is only used to check that the query runs. The grid is then loaded from the
        ' same SQL text by Charger.
        If BDD.ExecuteSelect(Sql, "Hote", DsHote) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        grdHote.Charger(Sql, Me.Name, rmLibelle)
        ModifGridHote()

        cmdVisualiser.Visible = False
        ' Restore starts disabled after each load and is re-enabled by the grid's SelectChange
        ' handler.
        cmdRestaurer.Enabled = False
        cmdImprimer.Enabled = grdHote.Rows.Count > 0
        Cursor.Current = Curseur(Affichage.Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Runs after Charger, so the band's columns are already in place. Hote_Elecom is selected for
    ''' the query but hidden from view. Extended row selection lets several rows be picked, which
    ''' feeds NbSelect and Valeur.
    ''' </summary>
    Private Sub ModifGridHote()
        'Cache Telecom
        grdHote.Bands(0).Columns("Hote_Elecom").Hidden = True
        'Activer la selection de ligne entiere(aep37)
        grdHote.Bands(0).Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        grdHote.Bands(0).Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
    End Sub


    Private Function EditionFicheCache() As DataSet

        Dim ds As New DataSet
        ' The grid's table is copied, so the report data does not depend on later changes to the
        ' grid. DirectCast requires the DataSource to be a DataTable.
        ds.Tables.Add(DirectCast(grdHote.DataSource, DataTable).Copy)
        ds.Tables.Item(0).TableName = "ListeFiche"
        ' Returns Nothing if the user cancelled, and Impression then stops.
        If TraitementAnnule = True Then Return Nothing
        Return ds

    End Function

    '******************************************************************
    '                                                                  
    '  Impression                            
    '                                                                  
    '******************************************************************

    Private Sub Impression()

        Dim FichierXML As String = Variables.EditionDir & "\"
        Dim Ds As New DataSet
        Dim Msg As String = String.Empty

        Ds = EditionFicheCache()

        ' 5006 is the report number used both for the XML file name and in the PrintEtat call, so
        ' the two must match.
        Dim nEtat As Integer = 5006
        Msg = "LISTE DES HOTES" & vbNewLine
        Msg = Msg & "FICHES BLOQUÉES"

        If TraitementAnnule = True Then Exit Sub

        FichierXML = FichierXML & nEtat.ToString & ".xml"

        ' With no rows, processing is stopped before the information message so the progress
        ' display is not left running.
        If Ds Is Nothing OrElse Ds.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetObject(Me.Name + ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try

            StopAnnulation()

            ' Any existing file is deleted before writing, and the schema is written with the data
            ' so the viewer gets the column types.
            If System.IO.File.Exists(FichierXML) = True Then
                System.IO.File.Delete(FichierXML)
            End If

            Ds.WriteXml(FichierXML, XmlWriteMode.WriteSchema)

            Dim frmC As New frmCrystal()
            frmC.PrintEtat(nEtat, 1, Msg)

            ' Processing is stopped before the modal viewer opens, so progress ends while the
            ' report is shown.
            StopTraitement()
            frmC.ShowDialog()
            frmC.Dispose()

        Catch Ex As Exception
            StopTraitement()
            MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '******************************************************************
    '                                                                  
    '  Override                            
    '                                                                  
    '******************************************************************

    Public Overrides Sub ChargeFeuille()
        ' Shows the form and gives it focus when the host asks to load it.
        Me.Visible = True
        Me.Focus()
    End Sub

End Class
