' Lists majoration entries from TSC_Journal for one establishment and date range, and lets the
' user delete selected entries or print the list. Changing the establishment, majoration type,
' period or host filter only empties the grid and disables printing. The query runs only from
' cmdAppliquer or after adding a majoration, and either path hides cmdAppliquer until the grid's
' Cleared event shows it again. Deleting removes journal rows by Journal_Piece, logs one event per
' row, may ask a remote server to drop the same pieces, then reloads. Printing writes the grid's
' DataSet to XML for report 5021, and ChargeFeuille must run first to fill the combos, the filter
' file and the period.
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Ressources
Imports VELRELIA.Affichage

Public Class frmMajorationGestion
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Each manager reads localized strings from the Ressources assembly: rmMessage holds dialog
    ''' texts keyed by form name, rmLibelle holds grid captions, and rmMode, rmUsage and
    ''' rmMajoration hold labels that are written into the SQL CASE expressions.
    ''' </summary>
    Dim rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Ressources.Ressources).Assembly)
    Dim rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(Ressources.Ressources).Assembly)
    Dim rmMode As New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)
    Dim rmUsage As New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)
    Dim rmMajoration As New Resources.ResourceManager("VELRELIA.Ressources.Majoration", GetType(Ressources.Ressources).Assembly)


#Region "Routine évènementielle"

    Private Sub frmMajorationGestion_Ferme() Handles Me.Ferme
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any filter change discards the loaded rows rather than querying again, so the grid never
    ''' shows data that does not match the current filters.
    ''' </summary>
    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        Call InitGrid()
    End Sub

    Private Sub cboMajoration_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboMajoration.RowSelected
        Call InitGrid()
    End Sub

    Private Sub tsPeriode_ValueChanged() Handles tsPeriode.ValueChanged
        Call InitGrid()
    End Sub

    Private Sub filterHote_SelectChanged() Handles filterHote.SelectChanged
        Call InitGrid()
    End Sub

    ''' <summary>
    ''' Loads the grid for the current filters; the button stays hidden until a later filter change
    ''' clears the grid and the Cleared handler shows it again.
    ''' </summary>
    Private Sub cmdAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        Call SelectListeMajoration()
        Me.cmdAppliquer.Visible = False
    End Sub

    Private Sub grdMajoration_Cleared() Handles grdMajoration.Cleared
        Me.cmdAppliquer.Visible = True
    End Sub

    ''' <summary>
    ''' Cancel is set on the button control before the add dialog opens. Hote_Id and Hote_Elecom are
    ''' passed as -1.
    ''' </summary>
    Private Sub BoutonsMajoration_AjouterClick() Handles BoutonsMajoration.AjouterClick
        Dim mMajoration As frmHoteMajoration
        Me.BoutonsMajoration.Cancel = True
        mMajoration = New frmHoteMajoration
        mMajoration.Etab_Id = Me.cboEtab.Value
        mMajoration.Hote_Id = -1
        mMajoration.Hote_Elecom = -1
        mMajoration.DebitMultiple = True
        If mMajoration.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Widens the period so the new entry's date is included in the reload. For example,
            ' with a period of 01/03–31/03 and an action dated 15/02, DateDebut becomes 15/02.
            ' Only one bound can need moving.
            If mMajoration.Date_Action < Me.tsPeriode.DateDebut Then
                Me.tsPeriode.DateDebut = mMajoration.Date_Action
            ElseIf mMajoration.Date_Action > Me.tsPeriode.DateFin Then
                Me.tsPeriode.DateFin = mMajoration.Date_Action
            End If
            Call SelectListeMajoration()
            Me.cmdAppliquer.Visible = False
        End If
    End Sub

    Private Sub BoutonsMajoration_SupprimerClick() Handles BoutonsMajoration.SupprimerClick
        If Me.grdMajoration.Selected.Rows.Count > 0 Then
            Dim strMsg As String
            ' For a single row, the host's last and first name are appended to the question. For
            ' several rows, the count replaces the [NBMAJORATION] placeholder, so three selected
            ' rows insert "3".
            If grdMajoration.Selected.Rows.Count = 1 Then
                strMsg = rmMessage.GetString(Me.Name & ".MsgBoxSuppr1Majoration")
                strMsg &= Me.grdMajoration.Selected.Rows(0).Cells("Hote_Elenom").Text & " "
                strMsg &= Me.grdMajoration.Selected.Rows(0).Cells("Hote_Elepre").Text & " ?"
            Else
                strMsg = rmMessage.GetString(Me.Name & ".MsgBoxSupprNMajoration").Replace("[NBMAJORATION]", Me.grdMajoration.Selected.Rows.Count.ToString)
            End If
            If MessageBox.Show(strMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                Call DeleteMajoration()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectMajoration"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' Runs Impression through StartTraitement with the main window's progress bar; Impression
        ' calls StopTraitement itself before it shows any dialog.
        Me.StartTraitement(AddressOf Me.Impression, Variables.fMain.ProgressBar)
    End Sub

#End Region

#Region "Traitement"

    Private Sub InitGrid()
        Me.grdMajoration.Clear()
        Me.cmdImprimer.Enabled = False
    End Sub

    Private Sub SelectListeMajoration()
        Dim ds As New DataSet
        Dim i As Integer

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Wait)

        Dim strSql As String
        strSql = " SELECT TSF_Hote.Hote_Id, TSF_Hote.Etab_Id, Journal_Piece, TSF_Etab.Etab_Nom, Hote_EleNom, Hote_ElePre, Hote_Carte, "
        strSql &= "   TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, "
        strSql &= "	Journal_Usage, Hote_Elecom, "
        strSql &= " CASE TSF_Hote.Hote_Mode "
        ' Mode labels are resolved from resources on the client and embedded as SQL literals. A
        ' Hote_Mode outside these three values yields NULL.
        strSql &= "	WHEN " & Mode.Argent & " THEN '" & rmMode.GetString(CStr(Mode.Argent)) & "' "
        strSql &= "	WHEN " & Mode.Forfait & " THEN '" & rmMode.GetString(CStr(Mode.Forfait)) & "' "
        strSql &= "	WHEN " & Mode.ForfaitModule & " THEN '" & rmMode.GetString(CStr(Mode.ForfaitModule)) & "' "
        strSql &= " END AS Hote_Mode,"
        strSql &= " CASE TSC_Journal.Journal_Usage"
        ' Emits one WHEN branch per value of the Usage enum, using the numeric value as the
        ' resource key, so a new enum value needs a matching resource string.
        For Each i In System.Enum.GetValues(GetType(Usage))
            strSql &= "	WHEN " & i & " THEN '" & rmUsage.GetString(i.ToString) & "' "
        Next
        strSql &= " END AS Journal_Usage_Lib, Journal_Date_Heure_Action, "
        ' Amounts are stored in hundredths and turned into formatted text here, so 1250 becomes
        ' 12.50 with the database's locale decimal separator. The grid therefore holds this column
        ' as a string.
        strSql &= " To_Char(Float8(Journal_Mnt_Credit) / 100, '9990D99') As Journal_Mnt_Credit, "
        strSql &= " CASE TSC_Journal.Journal_Majoration "
        For Each i In System.Enum.GetValues(GetType(Majoration))
            strSql &= " WHEN " & i & " THEN '" & rmMajoration.GetString(i.ToString) & "' "
        Next
        strSql &= "END AS Journal_Majoration"
        strSql &= " FROM TSC_Journal"
        strSql &= "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
        strSql &= "	INNER JOIN TSF_Etab ON TSF_Hote.Etab_Id = TSF_Etab.Etab_Id"
        strSql &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strSql &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strSql &= " WHERE TSF_Hote.Hote_Supprime = False "
        ' The LEFT JOIN gives Division_Sortante NULL for hosts without a division, so the IS Null
        ' branch is needed to keep those hosts while hosts in outgoing divisions are dropped.
        If Not Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            strSql &= " AND (TSF_Division.Division_Sortante = False "
            strSql &= "	OR TSF_Hote.Division_Id IS Null) "
        End If
        ' -1 is the "all types" entry added by InitComboMajoration.
        If Me.cboMajoration.Value <> -1 Then
            strSql &= " AND Journal_Majoration = " & cboMajoration.Value
        End If
        ' Without the host filter, hidden, blocked and deleted hosts are excluded by default, and
        ' so are trainees when UseStagiaire is off. With the filter checked, its WhereValue is
        ' appended as is, so it must begin with a connector such as AND.
        If Not filterHote.Checked Then
            strSql &= " AND TSF_Hote.Hote_Supprime = False "
            strSql &= " AND TSF_Hote.Hote_Cache = False "
            strSql &= " AND TSF_Hote.Hote_Fiche_Bloque = False "
            If Not CType(Variables.ListParametre("UseStagiaire").Parametre_Valeur, Boolean) Then
                strSql &= " AND TSF_Hote.Hote_Elecom <> " & HoteCom.Stagiaire
            End If
            If Not Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
                strSql &= " AND ((TSF_Hote.Division_Id IS NOT Null "
                strSql &= "	AND TSF_Division.Division_Sortante = False) "
                strSql &= "	OR TSF_Hote.Division_Id IS Null) "
            End If
        Else
            strSql &= filterHote.WhereValue & " "
        End If
        ' Test sur l'état des actes visualiser
        strSql &= " AND Journal_Acte = " & Acte.Majoration
        strSql &= " AND TSF_Hote.Etab_Id = " & Me.cboEtab.Value
        ' The range is half-open and reaches the day after DateFin, so every action on DateFin
        ' itself is included. For example, a DateFin of 31/03 gives < 01/04.
        strSql &= " AND Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(Me.tsPeriode.DateDebut.ToShortDateString)
        strSql &= " AND Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(Me.tsPeriode.DateFin.AddDays(1).ToShortDateString)
        strSql &= " AND Journal_Mnt_Credit Is Not Null"
        strSql &= " ORDER BY Hote_Elenom, Hote_Elepre"

        ' On a query failure the current grid content is left untouched.
        If Not Variables.BDD.ExecuteSelect(strSql, "EditionMajoration", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' BeginUpdate/EndUpdate wrap binding and column setup so the grid repaints once. Printing
        ' is enabled only when rows came back.
        grdMajoration.BeginUpdate()
        grdMajoration.DataSource = ds
        grdMajoration.DataBind()
        Call ModifGridMajoration()
        grdMajoration.EndUpdate()
        cmdImprimer.Enabled = (grdMajoration.Rows.Count > 0)
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Standard)
    End Sub

    Private Sub ModifGridMajoration()
        Dim nColonne As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdMajoration.Bands(0)

        For Each nColonne In Band.Columns
            ' Captions are looked up as "<form name>.<column key>", so each column returned by the
            ' query needs such a resource entry.
            nColonne.Header.Caption = rmLibelle.GetString(Me.Name & "." & nColonne.Key)
        Next

        ' Cache les colonnes supplémentaires
        Band.Columns("Hote_Id").Hidden = True
        Band.Columns("Etab_Nom").Hidden = True
        Band.Columns("Etab_Id").Hidden = True
        Band.Columns("Journal_Usage").Hidden = True
        Band.Columns("Journal_Usage_Lib").Hidden = True
        Band.Columns("Journal_Piece").Hidden = True
        Band.Columns("Hote_Elecom").Hidden = True
        ' The majoration type column is shown only for "all types", because a single selected type
        ' makes every row's value identical.
        Band.Columns("Journal_Majoration").Hidden = (Me.cboMajoration.Value <> -1)

        Band.Columns("Journal_Date_Heure_Action").MaskInput = "dd/mm/yy hh:mm"
        Band.Columns("Journal_Date_Heure_Action").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        Band.Columns("Journal_Usage_Lib").Width = 120
        Band.Columns("Journal_Date_Heure_Action").Width = 95
        Band.Columns("Journal_Majoration").Width = 150
        Band.Columns("Journal_Mnt_Credit").Width = 50
        Band.Columns("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns("Journal_Mnt_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' Sélection des lignes
        Band.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended

    End Sub

    ''' <summary>
    ''' Builds one comma-separated piece list for a single DELETE and keeps one "Hote_Id;text" entry
    ''' per row for the events logged after success.
    ''' </summary>
    Private Sub DeleteMajoration()
        Dim listeMajoration As New List(Of String)
        Dim strMaj As String
        Dim strPiece As String
        Dim i As Integer
        Dim intHote_Id As Integer

        Dim json As New List(Of Integer)

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Wait)

        Dim rw As Infragistics.Win.UltraWinGrid.UltraGridRow
        strPiece = ""
        For Each rw In Me.grdMajoration.Selected.Rows
            If strPiece <> "" Then
                strPiece = strPiece & ", "
            End If
            ' CLng and the invariant culture keep each number free of group separators inside the
            ' SQL IN list.
            strPiece = strPiece & CLng(rw.Cells("Journal_Piece").Value).ToString(System.Globalization.CultureInfo.InvariantCulture)
            strMaj = "Suppression majoration du {0} de {1}{2} sur '{3}'"
            strMaj = String.Format(strMaj, rw.Cells("Journal_Date_Heure_Action").Text, rw.Cells("Journal_Mnt_Credit").Text.Trim, Environnement.Environnement.GetCurrencySymbol, rw.Cells("Journal_Majoration").Text)
            listeMajoration.Add(rw.Cells("Hote_Id").Text & ";" & strMaj)
        Next

        Dim strSql As String
        strSql = "DELETE "
        strSql &= " FROM TSC_Journal "
        strSql &= " WHERE Journal_Piece IN (" & strPiece & ") "
        If Not Variables.BDD.ExecuteDelete(strSql) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            For i = 0 To listeMajoration.Count - 1
                ' Each entry is split back into the host id and the event text recorded against
                ' Acte.Majoration.
                intHote_Id = listeMajoration(i).Split(";")(0)
                strMaj = listeMajoration(i).Split(";")(1)
                Evenement.SetEvenFiche(intHote_Id, Acte.Majoration, strMaj)
            Next
            Try
                ' Remote deletion runs only when pieces exist, application item 33 is active, the
                ' establishment has both login and password set, and IsPcClient is true. A remote
                ' failure is only reported, because the local rows are already gone.
                If strPiece.Length > 0 AndAlso Variables.ListAppli.Item(33).IsActivate() _
                AndAlso Variables.ListEtabConfig.Item(Me.cboEtab.Value).EtabEspaceNum_Login <> "" _
                AndAlso Variables.ListEtabConfig.Item(Me.cboEtab.Value).EtabEspaceNum_Pwd <> "" _
                AndAlso Environnement.Environnement.IsPcClient(Variables.Proxy) Then
                    ' Suppression des piece sur le serveur
                    Dim intJson As Integer
                    ' The list was joined with ", ", so each part keeps a leading space, which the
                    ' Integer conversion accepts.
                    For Each intJson In strPiece.Split(",")
                        json.Add(intJson)
                    Next
                    Dim remote As New ClientWinSock.Remote(Variables.ConfigGeneral.Nom_PC_Serveur)
                    If Not remote.SupprimerHistoriqueEncaissement(json, Variables.ListEtabConfig.Item(Me.cboEtab.Value).EtabEspaceNum_Login, Variables.ListEtabConfig.Item(Me.cboEtab.Value).EtabEspaceNum_Pwd, Variables.Proxy, Me.cboEtab.Value) Then
                        Throw New Exception(remote.ErrorMessage)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show("Modification des majorations sur l'espace numérique." & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try


            ' Reloads whether or not the remote step failed, so the grid reflects the local
            ' deletion.
            Call SelectListeMajoration()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Standard)
    End Sub

#End Region

#Region "Impression"

    Private Function EditionMajoration() As DataSet
        ' Returns the DataSet last bound by SelectListeMajoration, so the printout matches what
        ' the grid shows.
        Return Me.grdMajoration.DataSource
    End Function

    ' Fonction impression
    Private Sub Impression()
        Dim strFic As String
        Dim complement As String
        Dim filtre As String
        Dim dsListeMajoration As DataSet
        Dim htParam As Hashtable
        Dim numEtat As Integer
        Dim frmCrystal As Crystal.frmCrystal

        ' Initialisation de variable
        strFic = Variables.EditionDir & "\"
        dsListeMajoration = New DataSet
        complement = String.Empty
        filtre = String.Empty

        ' Récupération des donnees pour editer
        dsListeMajoration = EditionMajoration()
        ' Liste des hôtes avec une majoration
        numEtat = 5021
        ' Report 5021 also names the host filter file set in ChargeFeuille.
        complement = "LISTE DES HOTES AVEC UNE MAJORATION"
        filtre = filterHote.WhereValueToText

        If TraitementAnnule Then Exit Sub

        strFic &= numEtat.ToString & ".xml"

        ' Ends the progress display before the message box so the user is not left with a running
        ' progress bar.
        If dsListeMajoration Is Nothing OrElse dsListeMajoration.Tables(0).Rows.Count = 0 Then
            Me.StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        htParam = New Hashtable
        htParam.Add("bUseStagiaire", CType(Variables.ListParametre("UseStagiaire").Parametre_Valeur, Boolean))
        Try
            Me.StopAnnulation()
            ' The old file is removed first, and the schema is written with the data so the report
            ' reads typed columns from EditionDir\5021.xml.
            If System.IO.File.Exists(strFic) Then
                System.IO.File.Delete(strFic)
            End If
            dsListeMajoration.WriteXml(strFic, System.Data.XmlWriteMode.WriteSchema)
            frmCrystal = New Crystal.frmCrystal
            frmCrystal.PrintEtat(numEtat, Me.cboEtab.Value, complement, filtre, htParam)
            ' Processing is stopped before the modal preview opens, so the progress display does
            ' not run while the report is shown.
            Me.StopTraitement()
            frmCrystal.ShowDialog()
            frmCrystal.Dispose()
        Catch VelreliaAEx As System.Exception
            Me.StopTraitement()
            MessageBox.Show(VelreliaAEx.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

    Private Sub InitComboMajoration()
        Dim listMaj As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim rmAppli As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Appli", GetType(Ressources.Ressources).Assembly)

        listMaj = Liste.ListeMajorationObjet()
        ' Adds the -1 "all" entry, labelled by the Appli resource key "0", and selects it so the
        ' first load covers every majoration type.
        listMaj.ValueListItems.Add(-1, rmAppli.GetString(0))
        VELRELIA.Global.Controls.RempliCombo(listMaj, cboMajoration)
        cboMajoration.Value = -1
    End Sub

    Public Overrides Sub ChargeFeuille()
        ' The form stays hidden while the combos, filter file and period are set up, then is shown
        ' and focused; the period starts at the beginning of the month.
        Me.Visible = False
        Me.cboEtab.Init()
        Call Me.InitComboMajoration()

        filterHote.Fichier = Variables.FilterDir & "\" & 5021
        tsPeriode.InitPeriode(ControlsLook.TS_Periode.InitDate.DebutMois)

        Me.Visible = True
        Call Me.Focus()
    End Sub

End Class
