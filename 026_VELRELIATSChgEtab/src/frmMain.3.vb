' Lets the user move people (hosts) from a source establishment to a destination establishment,
' after previewing them in grdHote. SelectListeTransfertHote runs two queries into one DataSet: a
' "Source" table for the source establishment and a "Destination" table for the target. It links
' them with a relation and binds the result to the grid. The Appliquer* methods turn each option
' checkbox into a highlighted or hidden column, and GererCocheFiltre refreshes the counters shown
' on the filter checkboxes. cmdExecuter_Click asks for confirmation, calls SaveDb and
' Rapport.Clear, then passes TransfererInfos and then the reload to StartTraitement, in that
' order.
Option Strict Off
Option Explicit On 

Imports System.Threading
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Imports VELRELIA.[Global]
Imports VELRELIA.Data
Imports VELRELIA.Forms
Imports VELRELIA.Config
Imports VELRELIA.DatabaseManager
Imports VELRELIA.EspaceNum

Partial Public Class frmMain
    Inherits PopupTS

    ''' <summary>
    ''' Runs only after grid validation passes and the user answers Yes to a summary. No and Cancel
    ''' both abort without touching the database.
    ''' </summary>
    Private Sub cmdExecuter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecuter.Click
        If Not Me.IsSaisieValideGrid Then Exit Sub

        Dim strMsg As String

        strMsg = "Vous êtes sur le point de transférer des informations"
        ' The "(dont des soldes)" note is added when any of the four balance options is checked,
        ' even if that checkbox is currently hidden.
        If Me.chkSoldeSelf.Checked OrElse Me.chkSoldePhotocopie.Checked OrElse Me.chkSoldeCafeteria.Checked OrElse Me.chkSoldeAcces.Checked Then
            strMsg = strMsg & "(dont des soldes)"
        End If
        strMsg = strMsg & " :"

        ' Plural is chosen from NbSelect: 1 gives "1 personne" and 3 gives "3 personnes".
        strMsg = strMsg & vbCrLf & " - de " & Me.grdHote.NbSelect & " personne" & IIf(Me.grdHote.NbSelect > 1, "s", "")
        strMsg = strMsg & vbCrLf & " - de l'établissement '" & Me.cboEtabSource.Texte & "'"
        strMsg = strMsg & vbCrLf & " - vers l'établissement '" & Me.cboEtabDest.Texte & "'."
        strMsg = strMsg & vbCrLf
        strMsg = strMsg & vbCrLf & "Etes-vous sûr ?"

        If System.Windows.Forms.MessageBox.Show(strMsg, System.Windows.Forms.Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) <> MsgBoxResult.Yes Then Exit Sub

        'Enregistrement de la bdd
        Call SaveDb()

        ' SaveDb is called before the report is cleared and the transfer starts.
        Variables.Rapport.Clear()

        'Transfert des informations
        StartTraitement(New ThreadStart(AddressOf TransfererInfos), Me.grdHote.ProgressBar)

        'Rechargement de la grille
        StartTraitement(New ThreadStart(AddressOf SelectListeTransfertHote), Me.grdHote.ProgressBar)
        ' Called after the reload so it works on the freshly bound rows rather than the ones from
        ' before the transfer.
        Me.grdHote_SelectChange()
    End Sub

    ''' <summary>
    ''' When called from a thread other than the form's, it re-invokes itself on the UI thread
    ''' through Invoke, so the message box is always shown by the UI thread.
    ''' </summary>
    Private Sub AfficherErreur(ByVal sMsg As String)
        If Me.InvokeRequired Then
            Dim traiterErreurCallBack As New AfficherErreurCallBack(AddressOf AfficherErreur)
            Me.Invoke(traiterErreurCallBack, New Object(0) {sMsg})
        Else
            System.Windows.Forms.MessageBox.Show(sMsg, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Same marshalling as AfficherErreur: off the UI thread it re-invokes itself with no arguments
    ''' and does its real work only on the UI thread.
    ''' </summary>
    Private Sub GererCocheFiltre()
        If Me.InvokeRequired Then
            Dim deleg As New GererCocheFiltreCallBack(AddressOf GererCocheFiltre)
            Me.Invoke(deleg, New Object() {})
        Else
            Dim row As UltraGridRow
            Dim nbJamaisTrans As Integer = 0
            Dim nbDejaTrans As Integer = 0
            Dim nbDoublons As Integer = 0
            Dim e As Infragistics.Win.UltraWinGrid.RowEnumerator

            e = Me.grdHote.Rows.GetEnumerator()
            Do While e.MoveNext()
                row = e.Current
                ' A row flagged DejaTransfere is counted as already transferred even when hidden.
                ' Other rows count as never transferred only while visible. The duplicate count is
                ' independent, so one row can add to both counters.
                If CBool(row.Cells("DejaTransfere").Value) Then
                    nbDejaTrans += 1
                ElseIf Not row.Hidden Then
                    nbJamaisTrans += 1
                End If

                If CBool(row.Cells("Doublon").Value) Then
                    nbDoublons += 1
                End If
            Loop

            Me.chkAfficherJamaisTransferes.Text = "Personnes jamais transférées : " & nbJamaisTrans
            Me.chkAfficherDejaTransferes.Text = "Personnes déjà transférées : " & nbDejaTrans
            Me.chkAfficherDoublons.Text = "Doublons détectés : " & nbDoublons

            ' The three handlers are called directly with Nothing for sender and e, so they must
            ' not depend on either argument.
            Call Me.chkAfficherJamaisTransferes_CheckedChanged(Nothing, Nothing)
            Call Me.chkAfficherDejaTransferes_CheckedChanged(Nothing, Nothing)
            Call Me.chkAfficherDoublons_CheckedChanged(Nothing, Nothing)

        End If
    End Sub

    ''' <summary>
    ''' Each balance checkbox is visible only when its application is activated. The access-toll box
    ''' also needs the UseAccesPeage parameter to convert to True, and CBool raises an error if that
    ''' value cannot be converted.
    ''' </summary>
    Private Sub MasquerInfosNonTransferables()
        Me.chkSoldeSelf.Visible = Variables.ListAppli(Appli.SELF).IsActivate
        Me.chkSoldePhotocopie.Visible = Variables.ListAppli(Appli.Photocopie).IsActivate
        Me.chkSoldeCafeteria.Visible = Variables.ListAppli(Appli.Cafeteria).IsActivate
        Me.chkSoldeAcces.Visible = Variables.ListAppli(Appli.ACCESS_PEAGE).IsActivate AndAlso CBool(Variables.ListParametre.Item("UseAccesPeage").Parametre_Valeur)
    End Sub

    ''' <summary>
    ''' Applies the colour to the named column in band 0 and, if present, band 1, skipping bands
    ''' that lack the column. Passing Nothing (Color.Empty) both clears the colour and hides the
    ''' column; any real colour makes it visible.
    ''' </summary>
    Private Sub ColorerColonne(ByVal sNomColonne As String, _
                               ByVal couleur As Color)
        If Me.grdHote.Bands.Count > 0 Then
            If Me.grdHote.Bands.Item(0).Columns.Exists(sNomColonne) Then
                Me.grdHote.Bands.Item(0).Columns.Item(sNomColonne).CellAppearance.BackColor = couleur
                Me.grdHote.Bands.Item(0).Columns.Item(sNomColonne).Hidden = (couleur = Nothing)
            End If
        End If

        If Me.grdHote.Bands.Count > 1 Then
            If Me.grdHote.Bands.Item(1).Columns.Exists(sNomColonne) Then
                Me.grdHote.Bands.Item(1).Columns.Item(sNomColonne).CellAppearance.BackColor = couleur
                Me.grdHote.Bands.Item(1).Columns.Item(sNomColonne).Hidden = (couleur = Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each Appliquer* method maps one option checkbox to its columns: checked gives LightGreen and
    ''' visible, unchecked gives hidden. The card option drives both card columns.
    ''' </summary>
    Private Sub AppliquerCouleurCarte()
        If Me.grdHote.Bands.Count > 0 Then
            Dim couleur As Color
            couleur = Nothing
            If Me.chkCarte.Checked Then couleur = Color.LightGreen

            Call Me.ColorerColonne("Hote_Carte", couleur)
            Call Me.ColorerColonne("Hote_Carte2", couleur)
        End If
    End Sub

    Private Sub AppliquerCouleurIdentite()
        If Me.grdHote.Bands.Count > 0 Then
            Dim couleur As Color
            couleur = Nothing
            If Me.chkIdentite.Checked Then couleur = Color.LightGreen

            ' The identity option shows only the HoteInfos_Ine column.
            Call Me.ColorerColonne("HoteInfos_Ine", couleur)
        End If
    End Sub

    Private Sub AppliquerCouleurRib()
        If Me.grdHote.Bands.Count > 0 Then
            Dim couleur As Color
            couleur = Nothing
            If Me.chkRib.Checked Then couleur = Color.LightGreen

            ' NbRIB is the per-person RIB count computed in the source and destination queries.
            Call Me.ColorerColonne("NbRIB", couleur)
        End If
    End Sub

    Private Sub AppliquerCouleurResponsables()
        If Me.grdHote.Bands.Count > 0 Then
            Dim couleur As Color
            couleur = Nothing
            If Me.chkResponsables.Checked Then couleur = Color.LightGreen

            ' Both responsable columns are concatenations built in SQL, and they are shown or
            ' hidden together.
            Call Me.ColorerColonne("Responsable", couleur)
            Call Me.ColorerColonne("Responsable_Bis", couleur)
        End If
    End Sub

    ''' <summary>
    ''' The four balance methods follow the same pattern, one Solde_* column each. The queries
    ''' return every Solde_* value as 0.
    ''' </summary>
    Private Sub AppliquerCouleurSoldeSelf()
        If Me.grdHote.Bands.Count > 0 Then
            Dim couleur As Color
            couleur = Nothing
            If Me.chkSoldeSelf.Checked Then couleur = Color.LightGreen

            Call Me.ColorerColonne("Solde_Self", couleur)
        End If
    End Sub

    Private Sub AppliquerCouleurSoldePhotocopie()
        If Me.grdHote.Bands.Count > 0 Then
            Dim couleur As Color
            couleur = Nothing
            If Me.chkSoldePhotocopie.Checked Then couleur = Color.LightGreen

            Call Me.ColorerColonne("Solde_Photocopie", couleur)
        End If
    End Sub

    Private Sub AppliquerCouleurSoldeCafeteria()
        If Me.grdHote.Bands.Count > 0 Then
            Dim couleur As Color
            couleur = Nothing
            If Me.chkSoldeCafeteria.Checked Then couleur = Color.LightGreen

            Call Me.ColorerColonne("Solde_Cafeteria", couleur)
        End If
    End Sub

    Private Sub AppliquerCouleurSoldeAcces()
        If Me.grdHote.Bands.Count > 0 Then
            Dim couleur As Color
            couleur = Nothing
            If Me.chkSoldeAcces.Checked Then couleur = Color.LightGreen

            Call Me.ColorerColonne("Solde_Acces", couleur)
        End If
    End Sub

    ''' <summary>
    ''' The checkbox appears when both establishments allow payment, or when both allow reservation.
    ''' For example, if the source allows only payment and the destination only reservation, it
    ''' stays hidden. It is also hidden when either combo is empty or its value is not positive.
    ''' </summary>
    Private Sub CheckEspaceNum()
        If Me.cboEtabDest.Value IsNot Nothing AndAlso Me.cboEtabDest.Value > 0 AndAlso _
           Me.cboEtabSource.Value IsNot Nothing AndAlso Me.cboEtabSource.Value > 0 Then
            ' Both lookups convert the combo value with CLng, and they run only once both values
            ' are known to be positive.
            If Variables.ListEtabConfig.Item(CLng(Me.cboEtabSource.Value)).EtabEspaceNum_AutorisePaiement AndAlso _
               Variables.ListEtabConfig.Item(CLng(Me.cboEtabDest.Value)).EtabEspaceNum_AutorisePaiement Then
                Me.chkEspaceNum.Visible = True
            ElseIf Variables.ListEtabConfig.Item(CLng(Me.cboEtabSource.Value)).EtabEspaceNum_AuroriseReserv AndAlso _
               Variables.ListEtabConfig.Item(CLng(Me.cboEtabDest.Value)).EtabEspaceNum_AuroriseReserv Then
                Me.chkEspaceNum.Visible = True
            Else
                Me.chkEspaceNum.Visible = False
            End If
        Else
            Me.chkEspaceNum.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Puts the screen back into preview mode: the grid is emptied, and Exécuter and Imprimer stay
    ''' disabled until a new list is loaded and selected.
    ''' </summary>
    Private Sub InitGrid()
        'Réinitialiser la grille
        Me.grdHote.Clear()

        'Bouton Afficher
        Me.cmdVisualiser.Visible = True

        'Bouton exécuter
        Me.cmdExecuter.Enabled = False

        'Bouton imprimer
        Me.cmdImprimer.Enabled = False

        ' Resets the selection counter that the confirmation message in cmdExecuter_Click reads.
        Me.grdHote.NbSelect = 0
    End Sub

    ''' <summary>
    ''' Fills 24 account variables: four applications × three host types (ELV, COM, STG) × source
    ''' and destination. Each one is looked up from the establishment currently chosen in the
    ''' matching combo. The result is True in every case, whatever the lookups return.
    ''' </summary>
    Private Function InitComptes() As Boolean
        Cpt_Self_Elv_Source = GetDefaultCompte(Me.cboEtabSource.Value, GetCompteAffect(Appli.SELF, TypeHote.ELV), 4)
        Cpt_Self_Com_Source = GetDefaultCompte(Me.cboEtabSource.Value, GetCompteAffect(Appli.SELF, TypeHote.COM), 4)
        Cpt_Self_Stg_Source = GetDefaultCompte(Me.cboEtabSource.Value, GetCompteAffect(Appli.SELF, TypeHote.STG), 4)
        Cpt_Self_Elv_Dest = GetDefaultCompte(Me.cboEtabDest.Value, GetCompteAffect(Appli.SELF, TypeHote.ELV), 4)
        Cpt_Self_Com_Dest = GetDefaultCompte(Me.cboEtabDest.Value, GetCompteAffect(Appli.SELF, TypeHote.COM), 4)
        Cpt_Self_Stg_Dest = GetDefaultCompte(Me.cboEtabDest.Value, GetCompteAffect(Appli.SELF, TypeHote.STG), 4)

        ' Same pattern as the SELF block, for the photocopy application.
        Cpt_Photocopie_Elv_Source = GetDefaultCompte(Me.cboEtabSource.Value, GetCompteAffect(Appli.Photocopie, TypeHote.ELV), 4)
        Cpt_Photocopie_Com_Source = GetDefaultCompte(Me.cboEtabSource.Value, GetCompteAffect(Appli.Photocopie, TypeHote.COM), 4)
        Cpt_Photocopie_Stg_Source = GetDefaultCompte(Me.cboEtabSource.Value, GetCompteAffect(Appli.Photocopie, TypeHote.STG), 4)
        Cpt_Photocopie_Elv_Dest = GetDefaultCompte(Me.cboEtabDest.Value, GetCompteAffect(Appli.Photocopie, TypeHote.ELV), 4)
        Cpt_Photocopie_Com_Dest = GetDefaultCompte(Me.cboEtabDest.Value, GetCompteAffect(Appli.Photocopie, TypeHote.COM), 4)
        Cpt_Photocopie_Stg_Dest = GetDefaultCompte(Me.cboEtabDest.Value, GetCompteAffect(Appli.Photocopie, TypeHote.STG), 4)

        Cpt_Cafeteria_Elv_Source = GetDefaultCompte(Me.cboEtabSource.Value, GetCompteAffect(Appli.Cafeteria, TypeHote.ELV), 4)
        Cpt_Cafeteria_Com_Source = GetDefaultCompte(Me.cboEtabSource.Value, GetCompteAffect(Appli.Cafeteria, TypeHote.COM), 4)
        Cpt_Cafeteria_Stg_Source = GetDefaultCompte(Me.cboEtabSource.Value, GetCompteAffect(Appli.Cafeteria, TypeHote.STG), 4)
        Cpt_Cafeteria_Elv_Dest = GetDefaultCompte(Me.cboEtabDest.Value, GetCompteAffect(Appli.Cafeteria, TypeHote.ELV), 4)
        Cpt_Cafeteria_Com_Dest = GetDefaultCompte(Me.cboEtabDest.Value, GetCompteAffect(Appli.Cafeteria, TypeHote.COM), 4)
        Cpt_Cafeteria_Stg_Dest = GetDefaultCompte(Me.cboEtabDest.Value, GetCompteAffect(Appli.Cafeteria, TypeHote.STG), 4)

        ' The access-toll accounts are resolved even when the access-toll balance option is
        ' hidden.
        Cpt_Acces_Elv_Source = GetDefaultCompte(Me.cboEtabSource.Value, GetCompteAffect(Appli.ACCESS_PEAGE, TypeHote.ELV), 4)
        Cpt_Acces_Com_Source = GetDefaultCompte(Me.cboEtabSource.Value, GetCompteAffect(Appli.ACCESS_PEAGE, TypeHote.COM), 4)
        Cpt_Acces_Stg_Source = GetDefaultCompte(Me.cboEtabSource.Value, GetCompteAffect(Appli.ACCESS_PEAGE, TypeHote.STG), 4)
        Cpt_Acces_Elv_Dest = GetDefaultCompte(Me.cboEtabDest.Value, GetCompteAffect(Appli.ACCESS_PEAGE, TypeHote.ELV), 4)
        Cpt_Acces_Com_Dest = GetDefaultCompte(Me.cboEtabDest.Value, GetCompteAffect(Appli.ACCESS_PEAGE, TypeHote.COM), 4)
        Cpt_Acces_Stg_Dest = GetDefaultCompte(Me.cboEtabDest.Value, GetCompteAffect(Appli.ACCESS_PEAGE, TypeHote.STG), 4)

        InitComptes = True
    End Function

    ''' <summary>
    ''' Builds the two-level DataSet shown in grdHote. Every path, including errors and
    ''' cancellation, ends at Exit_Function, so StopTraitement always runs.
    ''' </summary>
    Private Sub SelectListeTransfertHote()
        Dim sql As String
        Dim dspInfos As New DataSet

        sql = ""
        ' The first columns are working flags rather than stored data: select and Doublon start
        ' False and Hote_Id_Dest starts Null. DejaTransfere is True when the person has at least
        ' one TSF_EventFiche row with act 506 whose detail contains "vers sa fiche".
        sql = " SELECT False::bool as select, Null::numeric as Hote_Id_Dest, False::bool as Doublon, " & _
              "(SELECT (COALESCE(COUNT(EventFiche_Id), 0) > 0) FROM TSF_EventFiche WHERE EventFiche_Acte = " & CStr(506) & " " & _
              "AND EventFiche_Detail LIKE '%vers sa fiche%' AND TSF_EventFiche.Hote_Id = TSF_Hote.Hote_Id)::bool as DejaTransfere, "
        ' NOM_PRENOM passes the surname plus the first seven characters of the first name to
        ' NoSpecialChar. For example, MARTIN and Alexandre give the argument "MARTINAlexand".
        sql = sql & "NoSpecialChar(Hote_Elenom || Substring(Hote_Elepre From 1 For " & CStr(7) & ")) As NOM_PRENOM, Hote_Elenom, Hote_Elepre, TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, Hote_Mode, Hote_Elecom, "
        sql = sql & "   Hote_Carte, Hote_Carte2, "
        sql = sql & "   HoteInfos_Ine, "
        sql = sql & "   (HoteInfos_EreNom || ' ' || HoteInfos_ErePre) AS Responsable, (HoteInfos_EreNom_Bis || ' ' || HoteInfos_ErePre_Bis) AS Responsable_Bis, "
        sql = sql & " HoteEspaceNum_AutorisePaiement, HoteEspaceNum_AutoriseReserv, HoteEspaceNum_Login, HoteEspaceNum_Pwd,"
        ' The subquery counts RIB rows per person. COALESCE keeps the column typed as a number.
        sql = sql & "   COALESCE((SELECT Count(TSC_HoteRib.HoteRib_Id) FROM TSC_HoteRib WHERE TSC_HoteRib.Hote_Id = TSF_Hote.Hote_Id), 0)::int4 AS NbRIB,  "
        ' Balance and account columns are placeholders: every row gets 0 here, and no balance
        ' table is read by this query.
        sql = sql & "   0::float8 As Solde_Self, 0::numeric As Cpt_Self, "
        sql = sql & "   0::float8 As Solde_Photocopie, 0::numeric As Cpt_Photocopie, "
        sql = sql & "   0::float8 As Solde_Cafeteria, 0::numeric As Cpt_Cafeteria, "
        sql = sql & "   0::float8 As Solde_Acces, 0::numeric As Cpt_Acces, "
        sql = sql & "   TSF_Hote.*, TSF_HoteInfos.* "
        sql = sql & " FROM TSF_Hote "
        sql = sql & "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
        ' LEFT JOINs keep people with no online-space record, division or regime; those columns
        ' come back Null. The INNER JOIN drops any host without a TSF_HoteInfos row.
        sql = sql & "   LEFT JOIN INT_HoteEspaceNum ON TSF_Hote.Hote_Id = INT_HoteEspaceNum.Hote_Id "
        sql = sql & "   LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
        sql = sql & "   LEFT JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSF_Hote.Regime_Id "
        sql = sql & " WHERE TSF_Hote.Etab_Id = " & Me.cboEtabSource.Value

        sql = sql & "   AND TSF_Hote.Hote_Supprime = False "

        ' 25/01/2007, Déportation du filtre personnalisé dans une DLL commune
        If Me.filterHote.WhereValue.Length <> 0 Then
            ' WhereValue is appended directly after the Hote_Supprime condition, so its text must
            ' continue the WHERE clause. It filters only the source list; the destination query
            ' has no user filter.
            sql = sql & Me.filterHote.WhereValue
        End If

        sql = sql & " ORDER BY TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre"

        'Exécution de la requête SQL pour des renseignements sur la requête
        If Not Variables.BDD.ExecuteSelect(sql, "Source", dspInfos) Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Both failure exits happen before BeginUpdate, so the grid is never left in update
            ' mode.
            GoTo Exit_Function
        End If
        ' The cancellation flag is checked after each query, so a cancel during the first query
        ' skips the second.
        If TraitementAnnule Then GoTo Exit_Function

        ' Same shape as the source query, without the flag and balance columns. Hote_Id_Source is
        ' Null on every destination row.
        sql = "SELECT Null::numeric as Hote_Id_Source, NoSpecialChar(Hote_Elenom || Substring(Hote_Elepre From 1 For " & CStr(7) & ")) As NOM_PRENOM, Hote_Elenom, Hote_Elepre, TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, Hote_Mode, Hote_Elecom, "
        sql = sql & "   Hote_Carte, Hote_Carte2, "
        sql = sql & "   HoteInfos_Ine, "
        sql = sql & "   (HoteInfos_EreNom || ' ' || HoteInfos_ErePre) AS Responsable, (HoteInfos_EreNom_Bis || ' ' || HoteInfos_ErePre_Bis) AS Responsable_Bis, "
        sql = sql & " HoteEspaceNum_AutorisePaiement, HoteEspaceNum_AutoriseReserv, HoteEspaceNum_Login, HoteEspaceNum_Pwd,"
        sql = sql & "   COALESCE((SELECT Count(TSC_HoteRib.HoteRib_Id) FROM TSC_HoteRib WHERE TSC_HoteRib.Hote_Id = TSF_Hote.Hote_Id), 0)::int4 AS NbRIB,  "
        sql = sql & "   TSF_Hote.*, TSF_HoteInfos.* "
        sql = sql & " FROM TSF_Hote "
        sql = sql & "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
        sql = sql & "   LEFT JOIN INT_HoteEspaceNum ON TSF_Hote.Hote_Id = INT_HoteEspaceNum.Hote_Id "
        sql = sql & "   LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
        sql = sql & "   LEFT JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSF_Hote.Regime_Id "
        sql = sql & " WHERE TSF_Hote.Etab_Id = " & Me.cboEtabDest.Value

        sql = sql & "   AND TSF_Hote.Hote_Supprime = False "

        sql = sql & " ORDER BY TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre"

        'Exécution de la requête SQL pour des renseignements sur la requête
        If Not Variables.BDD.ExecuteSelect(sql, "Destination", dspInfos) Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Exit_Function
        End If
        If TraitementAnnule Then GoTo Exit_Function

        ' The relation links source Hote_Id to destination Hote_Id_Source, with constraints
        ' disabled. Since every Hote_Id_Source starts Null, no destination row is nested under a
        ' source row until that column is filled.
        Dim dc1 As DataColumn = dspInfos.Tables("Source").Columns("Hote_Id")
        Dim dc2 As DataColumn = dspInfos.Tables("Destination").Columns("Hote_Id_Source")

        ' Create DataRelation.
        Dim relOrder As DataRelation = New DataRelation("rel", dc1, _
            dc2, False)

        ' Add the relation to the DataSet.
        dspInfos.Relations.Add(relOrder)

        'Rafraichissement de la grille
        Me.grdHote.BeginUpdate()

        ' Binding inside BeginUpdate/EndUpdate keeps the grid from repainting between the data
        ' change and the column setup.
        Me.grdHote.DataSource = dspInfos
        Me.grdHote.DataBind()

        'Ajout des colonnes
        ModifGridHote()

        ' Imprimer becomes available once a list is bound; Exécuter is left as InitGrid set it.
        Me.grdHote.EndUpdate()
        Me.cmdImprimer.Enabled = True

Exit_Function:
        Call StopTraitement()
    End Sub

End Class
