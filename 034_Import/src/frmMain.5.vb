' Runs the steps of an import wizard and copies each step's choices into the shared oImport
' object. The wizard calls each Etape method when its step is shown. Most of them fill their
' controls only while that step's ATraiter flag is set, then clear the flag. Each ValideEtape
' method copies a step's choices into oImport. Later steps depend on earlier ones through that
' object: step 0 sets the file type and name, step 4 reads the file, and steps 6 to 10 enable or
' show grids according to oImport.ListFieldsSelect. If a file-preparation or insertion helper
' fails, the application ends at once.
#Region " Imports "

Imports Import.modFunctions
Imports Infragistics.Win.UltraWinGrid

Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.ClientWinSock
Imports VELRELIA.ControlsLook
Imports VELRELIA.Forms

#End Region

Partial Public Class frmMain
    Inherits frmWizard


#Region " Déclarations des containers "

#End Region

#Region " Contrôles "

#End Region

#Region " Méthodes liées au contrôles du formulaire "

    ''' <summary>
    ''' Loads the tariffs of the L_Alsace application with their prices into cboTarif, then uses
    ''' that combo as the editor of the Tarif column in grdRegimeModeTarif.
    ''' </summary>
    Private Sub SelectTarif()

        Dim sSQL As String = String.Empty
        Dim ds As DataSet = Nothing

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        ' The label is built in SQL as "number - label" with a ::text cast and || concatenation.
        ' Because of the join with TSC_Prix, a tariff comes back once per price row.
        sSQL = "SELECT TSC_Tarif.Tarif_Id, Tarif_Num_Tarif::text || ' - ' || Tarif_Lib As Tarif_Lib, " _
            & " Prix_Usage, CAST(Prix_Montant AS varchar) AS Prix_Montant, Prix_Borne "
        sSQL &= " FROM TSC_Tarif"
        sSQL &= " INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id"
        sSQL &= " WHERE	" _
             & "Appli_Id = " & Appli.L_Alsace
        sSQL &= " ORDER BY TSC_Tarif.Tarif_Id"

        If BDD.ExecuteSelect(sSQL, "Tarif", ds) Then
            ' Appends a row with every column empty, so the combo also lists a blank entry.
            ds.Tables(0).Rows.Add(ds.Tables(0).NewRow())

            cboTarif.DataSource = ds
            cboTarif.ValueMember = "Tarif_Id"
            cboTarif.DisplayMember = "Tarif_Lib"

            ModifCboTarif()

            ' The editor is attached only after the combo is bound and adjusted, so the grid cells
            ' show tariff labels rather than ids.
            grdRegimeModeTarif.DisplayLayout.Bands(0).Columns("Tarif").EditorControl = cboTarif

            ' The tariff configuration button is only usable when the grid has at least one
            ' regime/mode row.
            cmdConfigTarif.Enabled = (grdRegimeModeTarif.Rows.Count > 0)
        Else
            ' On a query failure the database error is shown, and the combo keeps its previous
            ' binding. The cursor is still reset below.
            Windows.Forms.MessageBox.Show( _
                BDD.ErrorMessage, _
                Windows.Forms.Application.ProductName, _
                Windows.Forms.MessageBoxButtons.OK, _
                Windows.Forms.MessageBoxIcon.Error)
        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Builds the division selection grid from the distinct division codes found in the source
    ''' file.
    ''' </summary>
    Private Sub SelectDivision()
        ' définition de la grille des divisions

        Dim ValueList_Division As Infragistics.Win.ValueList
        ValueList_Division = oImport.GetValueList("Division_Divcod")

        Dim dtDivision As DataTable
        dtDivision = New DataTable
        dtDivision.Columns.Add("Division_Lib", GetType(String))
        dtDivision.Columns.Add("B_SELECT", GetType(Boolean))
        dtDivision.Columns.Add("Division_Divcod", GetType(String))
        dtDivision.Columns("Division_Divcod").Caption = rmLibelle.GetString(Me.Name & ".division_divcod") & " du fichier source"
        dtDivision.Columns("B_SELECT").Caption = ""

        Dim vli As Infragistics.Win.ValueListItem = Nothing
        ' The three slots follow the column order Division_Lib, B_SELECT, Division_Divcod. The
        ' display text fills both the label and the code.
        Dim items(2) As Object
        Dim j As Integer = 0
        For i As Integer = 0 To ValueList_Division.ValueListItems.Count - 1
            vli = ValueList_Division.ValueListItems(i)
            ' Entries with empty display text are skipped, so they never become selectable rows.
            If Not vli.DisplayText.Equals(String.Empty) Then
                items(0) = vli.DisplayText
                items(1) = False
                items(2) = vli.DisplayText
                dtDivision.Rows.Add(items)
            End If
        Next
        grdDivisionSelect.DataSource = dtDivision
        grdDivisionSelect.CheckAll(True)

        'On décoche la case corresponadant à "Sans division"
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim [enum] As RowEnumerator
        [enum] = grdDivisionSelect.Rows.GetEnumerator()
        While [enum].MoveNext()
            row = [enum].Current
            ' The match is exact and includes the leading space, so only that one entry is
            ' unticked. UpdateData commits the change to the bound DataTable.
            If row.Cells("Division_Divcod").Value.ToString().CompareTo(" Sans division") = 0 Then
                row.Cells("B_SELECT").Value = False
                grdDivisionSelect.UpdateData()
            End If
        End While

        Dim ap As Infragistics.Win.AppearanceBase = grdDivisionSelect.Bands(0).Override.HeaderAppearance
        'SD 18948 : couleur d'entête (bleu ciel) à l'identique de la nouvelle version
        ap.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
        ' The header uses a vertical gradient from (247,247,249) down to (168,167,191).
        ap.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(191, Byte), Integer))
        ap.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        ap.ForeColor = Color.Black
        grdDivisionSelect.Bands(0).Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        ' Extended selection with row selectors lets several divisions be picked at once.
        grdDivisionSelect.Bands(0).Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended

    End Sub

#End Region

#Region " Méthodes liées au containers "

    ''' <summary>
    ''' Starts the online space synchronisation, but only for Fiche imports when internet payment is
    ''' active. Any failure is only logged, so the caller carries on.
    ''' </summary>
    Private Sub SynchroOnLine()

        If oImport.TypeDonnees = TypeDonnees.Fiche AndAlso IsPaiementInternetActif() Then
            Try
                Dim oRemote As New Remote(Variables.ConfigGeneral.Nom_PC_Serveur)
                oRemote.StartSynchroEspaceNum(True)
            Catch ex As Exception
                LogErreur("SynchroOnLine: " & ex.Message, False, False)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Maps the chosen import type onto oImport.TypeFile and prepares the intermediate file that
    ''' some types need. It returns False only when the OMT LVS connection cannot be opened.
    ''' </summary>
    Private Function ValideEtape0() As Boolean

        ' Relies on a checked item. Etape0 forces SCONET when nothing is checked. Any value not
        ' listed becomes AUTRE.
        Select Case CStr(Me.optTypeImport.Items(Me.optTypeImport.CheckedIndex).DataValue)
            Case "GEP" : oImport.TypeFile = TypeImport.GEP
            Case "SCONET" : oImport.TypeFile = TypeImport.SCONET
            Case "APLON" : oImport.TypeFile = TypeImport.APLON
            Case "ARD" : oImport.TypeFile = TypeImport.ARD
            Case "CHARLEMAGNE" : oImport.TypeFile = TypeImport.CHARLEMAGNE
            Case "IDENTIFIANTS_PRONOTE" : oImport.TypeFile = TypeImport.IDENTIFIANTS_PRONOTE
            Case "IDENTIFIANTS_OMT_LVS"
                oImport.TypeFile = TypeImport.IDENTIFIANTS_OMT_LVS
                ' The URL is completed before the connection is opened. On failure the method
                ' returns before the file name is stored.
                If oImport.WsOmtLvs_InitialiserConnexion(txtOmtLvsLogin.Text, txtOmtLvsPwd.Text, VELRELIA.Web.OmtLvs.CompleterUrl(txtOmtLvsUrlEtab.Text)) = False Then Return False
            Case "IDENTIFIANTS_CHARLEMAGNE" : oImport.TypeFile = TypeImport.IDENTIFIANTS_CHARLEMAGNE
            Case "ABSENCES_CHARLEMAGNE" : oImport.TypeFile = TypeImport.ABSENCES_CHARLEMAGNE
            Case "OMT" : oImport.TypeFile = TypeImport.OMT
            Case Else : oImport.TypeFile = TypeImport.AUTRE
        End Select

        oImport.FileName = CType(txtChemin.Value, String)
        ' If the ARD merge file cannot be built, the application exits and End stops the process
        ' immediately. The other conversion types below behave the same way.
        If oImport.TypeFile = TypeImport.ARD AndAlso Not CreationFichierFusionARD() Then
            Windows.Forms.Application.Exit()
            End
        End If

        If oImport.TypeFile = TypeImport.CHARLEMAGNE Then
            If Not CreationFichierCharlemagne() Then
                Windows.Forms.Application.Exit()
                End
            End If
            ' After conversion the Charlemagne data is read as a text file, whatever the extension
            ' of the chosen file.
            oImport.FileExt = TypeExt.TXT
        End If

        If oImport.TypeFile = TypeImport.IDENTIFIANTS_PRONOTE AndAlso Not CreationFichierIdentifiantsPronote() Then
            Windows.Forms.Application.Exit()
            End
        End If

        If oImport.TypeFile = TypeImport.IDENTIFIANTS_OMT_LVS Then
            If Not CreationFichierIdentifiantsOmtLvs() Then
                Windows.Forms.Application.Exit()
                End
            End If

            ' The OMT LVS identifiers are also read as text once the file has been generated.
            oImport.FileExt = TypeExt.TXT
        End If

        If oImport.TypeFile = TypeImport.IDENTIFIANTS_CHARLEMAGNE AndAlso Not CreationFichierIdentifiantsCharlemagne() Then
            Windows.Forms.Application.Exit()
            End
        End If

        If oImport.TypeFile = TypeImport.ABSENCES_CHARLEMAGNE AndAlso Not CreationFichierAbsencesCharlemagne() Then
            Windows.Forms.Application.Exit()
            End
        End If

        Return True

    End Function

    Private Sub ValideEtape1()

        ' Separator and delimiter are read again here, so edits made on step 1 after it was shown
        ' are kept.
        GetSeparateur()
        GetDelimiteur()

    End Sub

    Private Sub ValideEtape2()

        oImport.Etab = cboEtab.Value
        ' The radio value is converted to the TypeHote enum. Etape2 defaults it to HoteTs on the
        ' first visit.
        oImport.TypeHote = CType(optTypeHote.Value, TypeHote)

    End Sub

    Private Sub ValideEtape3()

        ' Only the settings of the chosen data type are copied. Revenu copies nothing, and Fiche
        ' always turns off RazCartes.
        Select Case oImport.TypeDonnees
            Case TypeDonnees.Fiche : oImport.RazCartes = False
            Case TypeDonnees.Bourse : oImport.BoursePeriode = cboImportBoursePeriode.Value
            Case TypeDonnees.Opposition
                oImport.OppositionAppli = cboOppositionAppli.Value
                oImport.OppositionUsage = cboOppositionUsage.Value
                oImport.OppositionHeureDebut = txtOppositionHeureDebut.Value
                oImport.OppositionHeureFin = txtOppositionHeureFin.Value
                oImport.OppositionTrancheComplete = chkOppositionTrancheCompete.Checked
                oImport.OppositionQueOppositionsDuJour = chkOppositionQueOppositionsDuJour.Checked
            Case TypeDonnees.Encaiss
                oImport.EncaissCredit = cboEncaissCompteCredit.Value
                oImport.EncaissDebit = cboEncaissMoyPaiement.Value
            Case TypeDonnees.AideELRETRA
                oImport.AideELRETRA = cboImportAideELRETRA.Value
                oImport.AideELRETRAPeriode = cboImportAideELRETRAPeriode.Value
            Case TypeDonnees.Revenu
            Case TypeDonnees.RevenuELRETRA : oImport.RevenuELRETRAPeriode = cboImportRevenuELRETRAPeriode.Value
        End Select

    End Sub

    Private Sub ValideEtape4()

        ' The identification field is set only when the box is ticked and a field is chosen.
        ' Otherwise it is an empty string.
        If chkIdentificationHote.Checked AndAlso Not cboChampIdentificationHote.Value Is Nothing Then
            oImport.ChampIdentification = CType(cboChampIdentificationHote.Value, String)
        Else
            oImport.ChampIdentification = ""
        End If

    End Sub

    Private Sub ValideEtape9()

        GetTypeMaj()

    End Sub

    Private Sub ValideEtape10()

        ' The outgoing divisions are taken straight from the grid's bound DataTable.
        oImport._dtDivisionSortante = CType(grdDivisionSortante.DataSource, DataTable)
        ' If no payment method is selected for the balance recovery, 1 is used.
        oImport.MoyPaiementRecupSolde = IIf(cboRecupSolde.Value Is Nothing, 1, cboRecupSolde.Value)
        ' The three Carte2 options count only while their panel is enabled, whatever the state of
        ' the boxes.
        oImport.Carte2Raz = pnlRecupCarte2.Enabled AndAlso chkRecupCarte2Raz.Checked
        oImport.Carte2InverserBitPoidsFortPoidsFaible = pnlRecupCarte2.Enabled AndAlso chkRecupCarte2InverserBitPoidsFortPoidsFaible.Checked
        oImport.Carte2ImporterMajuscules = pnlRecupCarte2.Enabled AndAlso chkRecupCarte2ImporterMajuscules.Checked

    End Sub

#End Region

#Region " Etapes "

    Public Overrides Sub Etape0()

        ' Defaults the import type to SCONET, which ValideEtape0 needs because it reads the
        ' checked item.
        If Me.optTypeImport.CheckedIndex < 0 Then
            Me.optTypeImport.Value = "SCONET"
        End If

        ' Next is blocked when the path is empty, unless OMT LVS is chosen with login, password
        ' and URL all filled. For example, an empty path with SCONET disables Next, while an empty
        ' path with OMT LVS and all three fields filled enables it.
        EnabledSuivant = Not ((txtChemin.Text.Equals(String.Empty)) AndAlso _
            ((optTypeImport.CheckedIndex < 0) OrElse (CStr(optTypeImport.Items(optTypeImport.CheckedIndex).DataValue) <> "IDENTIFIANTS_OMT_LVS") OrElse _
             (txtOmtLvsLogin.Text.Length <= 0 OrElse txtOmtLvsPwd.Text.Length <= 0 OrElse txtOmtLvsUrlEtab.Text.Length <= 0)))

    End Sub

    Public Overrides Sub Etape1()

        ' The separator and delimiter are refreshed every time the step is shown, and the progress
        ' bar is reset.
        GetSeparateur()
        GetDelimiteur()
        ProgressBar.Position = 0

    End Sub

    Public Overrides Sub Etape2()

        ProgressBar.Position = 0

        ' Next needs a host type.
        EnabledSuivant = Not (optTypeHote.CheckedIndex = -1)

        lblEtab.Visible = cboEtab.Visible

        ' On the first visit only, the host type defaults to HoteTs and the data-type panels are
        ' enabled.
        If Step2.ATraiter Then
            optTypeHote.Value = CStr(TypeHote.HoteTs)
            optTypeDonnees.Enabled = True
            pnlBourse.Enabled = True
            pnlOpposition.Enabled = True
            pnlEncaiss.Enabled = True
            pnlAideELRETRA.Enabled = True
            pnlRevenuELRETRA.Enabled = True

            Step2.ATraiter = False
        End If

    End Sub

    Public Overrides Sub Etape3()

        ProgressBar.Position = 0

        ' On the first visit only, Fiche is preselected, the period combos are initialised for the
        ' Restaurant application and the lists are filled.
        If Step3.ATraiter Then
            optTypeDonnees.Value = "Fiche"
            cboImportBoursePeriode.Init(Appli.Restaurant)

            ' On va placer les méthodes qui vont sélectionner
            ' les infos dans les champs de combos
            SelectListeOppositionAppli()
            SelectListeEncaissMoyPaiement()
            SelectListeEncaissCompteCredit()
            cboImportAideELRETRAPeriode.Init(Appli.Restaurant)
            SelectListeAideELRETRA()
            cboImportRevenuELRETRAPeriode.Init(Appli.Restaurant)
            Step3.ATraiter = False
        End If

        EnabledSuivant = Not (optTypeDonnees.CheckedIndex = -1)

    End Sub

    Public Overrides Sub Etape4()

        ' Reads the source file and builds the field mapping, moving the progress bar through 20,
        ' 40, 60 and 80.
        If Step4.ATraiter Then

            Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)
            ProgressBar.Position = 20

            Try
                ' The handler is called directly with no event arguments, so the controls that
                ' depend on the data type are set before the file is read.
                optTypeDonnees_ValueChanged(optTypeDonnees, Nothing)
                oImport.ImportFile()
                ProgressBar.Position = 40
                SelectChamp()
                ProgressBar.Position = 60
                SelectGrilleApercu()
                ProgressBar.Position = 80
                AssociationAutomatique()

                chkIdentificationHote.Checked = False

                SelectListeChampIdentificationHote()

                ' The flag is cleared only on success, so after an error the whole step runs again
                ' on the next visit.
                Step4.ATraiter = False
                ProgressBar.Position = 0
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
                ' Whatever the outcome, the cursor is restored and Previous is re-enabled, so the
                ' user can go back and change the file.
                EnabledPrecedent = True
            End Try
        End If

    End Sub

    Public Overrides Sub Etape5()

        If Step5.ATraiter Then
            SelectDivision()
            Step5.ATraiter = False
            ' The selection handler runs after the grid is filled and the flag cleared, so
            ' anything that depends on the ticks reflects the default selection.
            grdDivisionSelect_SelectChange()
        End If

    End Sub

    Public Overrides Sub Etape6()

        If Step6.ATraiter Then
            ' Each association grid is filled only if its source field was mapped. Otherwise it is
            ' hidden.
            If oImport.ListFieldsSelect.Contains("Division_Divcod") Then
                SelectAssociationDivision()
            Else
                grdAssociationDivision.Visible = False
            End If

            If oImport.ListFieldsSelect.Contains("Groupe_Lib") Then
                SelectAssociationGroupe()
            Else
                grdAssociationGroupe.Visible = False
            End If

            Step6.ATraiter = False
        End If

    End Sub

    Public Overrides Sub Etape7()

        If Step7.ATraiter Then

            ' insertion des categories predefinies pour format ARD
            If oImport.TypeFile = TypeImport.ARD AndAlso Not _InsertionCategoriesARD_faite AndAlso Not InsertionCategoriesARD() Then
                Windows.Forms.Application.Exit()
                End
            End If

            ' Every grid is filled, but it can only be edited when its field was mapped in step 4.
            SelectAssociationRegime()
            grdAssociationRegime.Enabled = oImport.ListFieldsSelect.Contains("Regime_Lib")
            SelectAssociationElecom()
            grdAssociationElecom.Enabled = oImport.ListFieldsSelect.Contains("Hote_Elecom")
            SelectAssociationRedoublant()
            grdAssociationRedoublant.Enabled = oImport.ListFieldsSelect.Contains("HoteInfos_Redoublant")
            Step7.ATraiter = False
        End If

    End Sub

    Public Overrides Sub Etape8()

        If Step8.ATraiter Then
            ' The bourse grids follow the same rule: filled always, enabled only if Bourse_Part or
            ' Bourse_Taux was mapped.
            SelectAssociationBoursePart()
            grdAssociationBoursePart.Enabled = oImport.ListFieldsSelect.Contains("Bourse_Part")
            SelectAssociationBourseTaux()
            grdAssociationBourseTaux.Enabled = oImport.ListFieldsSelect.Contains("Bourse_Taux")
            Step8.ATraiter = False
        End If

    End Sub

    Public Overrides Sub Etape9()

        If Step9.ATraiter Then
            ' Update-or-insert is the default update mode on the first visit.
            optRecupMaj.Value = "UpdateInsert"

            SelectDefautValue()
            SelectRegimeModeTarif()
            Step9.ATraiter = False
        End If

    End Sub

    Public Overrides Sub Etape10()

        If Step10.ATraiter Then
            SelectDivisionSortante()
            SelectRecupSolde()

            ' The balance recovery panel appears if any of the three balance fields was mapped.
            If oImport.ListFieldsSelect.Contains("Solde_Self") _
                OrElse oImport.ListFieldsSelect.Contains("Solde_Cafet") _
                OrElse oImport.ListFieldsSelect.Contains("Solde_Photocopie") Then
                pnlRecupSolde.Visible = True
            Else
                pnlRecupSolde.Visible = False
            End If

            If oImport.ListFieldsSelect.Contains("Hote_Carte2") Then
                pnlRecupCarte2.Visible = True
            Else
                pnlRecupCarte2.Visible = False
            End If

            Step10.ATraiter = False
            If oImport.ListFieldsSelect.Contains("Solde_Self") _
                OrElse oImport.ListFieldsSelect.Contains("Solde_Cafet") _
                OrElse oImport.ListFieldsSelect.Contains("Solde_Photocopie") Then
                ' Next stays disabled until a payment method is chosen, but only on the visit that
                ' builds the step.
                If cboRecupSolde.Value Is Nothing Then
                    EnabledSuivant = False
                End If
            End If
        End If

    End Sub

    Public Overrides Sub Etape11()
        ' Aperçu
        If Step11.ATraiter Then
            ' The buttons stay disabled while the preview is built. DoEvents lets the form repaint
            ' before the long SelectGridPreview call.
            cmdAfficheHoteDoublon.Enabled = False
            cmdAfficheHoteTs.Enabled = False
            cmdActualiserPreview.Enabled = False
            InitCompteur()

            Windows.Forms.Application.DoEvents()

            SelectGridPreview()
            Step11.ATraiter = False

            ' Only the refresh button is re-enabled here. The duplicate and host buttons stay
            ' disabled.
            cmdActualiserPreview.Enabled = True
        End If
        ' On every visit to this step, Next is available and Finish is not.
        Me.cmdSuivant.Enabled = True
        Me.cmdTermine.Enabled = False
    End Sub

    Public Overrides Sub Etape12()

        ' The final step swaps the buttons, so the import can only be finished from here.
        Me.cmdSuivant.Enabled = False
        Me.cmdTermine.Enabled = True

    End Sub

#End Region

End Class
