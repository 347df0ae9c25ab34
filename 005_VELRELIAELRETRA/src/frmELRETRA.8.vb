' Builds and prints the editions of the selected tab, then handles the follow-up steps that a
' confirmed print can trigger. EditionImpression calls the data builder for the current tab,
' writes the DataSet it returns to an XML file named after the edition number, and hands that file
' to a Crystal print form together with the filter and sort the builder produced. For some edition
' numbers, a confirmed print continues into family notice validation, an optional file for
' transferring receivables, and validation of the statement bordereau. The other routines set the
' print button's draft label, load the statement tab's filters, sort lists and combos, edit and
' save a text block, and fill a headcount grid grouped by pupil mode. These routines share form
' state such as bImpressionBrouillard, idEditionTexte and the statement establishment and period
' combos.
Imports System.Data
Imports VELRELIA.Edition
Imports VELRELIA.Crystal
Imports VELRELIA.Ressources
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Public Class frmELRETRA
    Inherits FormTS

#Region "Déclarations"

#End Region

#Region "Impression"
    ''' <summary>
    ''' The tab's builder receives these locals. After it returns, they are read again to name the
    ''' XML file, to choose the print overload and to decide whether the confirmation flow runs.
    ''' ConstatEnAttenteValidation is reset to False on every path that leaves the routine.
    ''' </summary>
    Private Sub EditionImpression()
        Dim ds As DataSet = Nothing
        Dim iNum_Edition As Integer
        Dim iNum_Quotient As Integer
        Dim iNum_Periode As Integer = 0
        Dim sTitre As String = String.Empty
        Dim htParamsCrystal As New Hashtable
        Dim filterGlobal As TS_Filtrer = Nothing
        Dim triGlobal As TS_ComboTri = Nothing
        Dim bChangePeriode As Boolean = False
        Dim bEditDetailELRETRA As Boolean = False
        Dim sTri_Enfant As String = String.Empty

        ' Both parameter values are converted with CBool and travel in htParamsCrystal, which
        ' every PrintEtatELRETRA overload below receives.
        htParamsCrystal.Add("bUseStagiaire", CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur))
        htParamsCrystal.Add("bUseCJ", CBool(ListParametre.Item("UseCarteJetable").Parametre_Valeur))

        ' Only the folder part is set here; the edition number and ".xml" are appended later, so
        ' edition 1111 gives EditionDir\1111.xml.
        Dim sFichierXML As String = EditionDir & "\"

        fMain.ProgressBar.Position = 0

        ' Both sides are lowercased, so the tab key's case does not matter. A key that matches no
        ' case leaves ds as Nothing, which then takes the no-data exit.
        Select Case tabEdition.SelectedTab.Key.ToLower
            Case "Constat".ToLower
                ds = EditionConstat(iNum_Edition, iNum_Quotient, sTitre, filterGlobal, triGlobal, bChangePeriode, bEditDetailELRETRA, sTri_Enfant, htParamsCrystal)
                If Not (ds Is Nothing) Then
                    If Not (ds.Tables(0).Rows.Count = 0) Then
                        ' When the first row carries the establishment number, it is put in front
                        ' of the title with " - " between them.
                        If ds.Tables(0).Columns.Contains("EtabInfos_Num_Etab") Then
                            sTitre = ds.Tables(0).Rows(0)("EtabInfos_Num_Etab") & " - " & sTitre
                        End If
                    End If
                End If

            Case "Avis".ToLower
                ds = EditionAvis(iNum_Edition, iNum_Quotient, iNum_Periode, sTitre, filterGlobal, triGlobal, sTri_Enfant, htParamsCrystal)
                ' The stub title is looked up from the edition number the Avis builder has just
                ' set.
                htParamsCrystal.Add("sTitreTalon", VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iNum_Edition))

            Case "BourSubvRap".ToLower
                ds = EditionBourSubvRap(iNum_Edition, iNum_Quotient, sTitre, filterGlobal, triGlobal)

            Case "GestionFinance".ToLower
                ds = EditionGestionFinance(iNum_Edition, iNum_Quotient, iNum_Periode, sTitre, filterGlobal, triGlobal, htParamsCrystal)

            Case "Contentieux".ToLower
                ds = EditionContentieux(iNum_Edition, iNum_Quotient, iNum_Periode, sTitre, filterGlobal, triGlobal, htParamsCrystal)

        End Select

        ' A cancellation ends the routine here only when no statement was requested; otherwise
        ' execution goes on to the data check.
        If Not bConstatDemandee Then
            If TraitementAnnule Then
                ConstatEnAttenteValidation = False
                Exit Sub
            End If
        End If

        sFichierXML += iNum_Edition.ToString & ".xml"

        ' A missing DataSet or an empty first table stops processing and shows the no-data message
        ' instead of opening the print form.
        If (ds Is Nothing) OrElse (ds.Tables(0).Rows.Count = 0) Then
            StopTraitement()
            msgBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ConstatEnAttenteValidation = False
            Exit Sub
        End If

        Try
            StopAnnulation()

            ' Génération fichier XML
            If System.IO.File.Exists(sFichierXML) Then System.IO.File.Delete(sFichierXML)
            ' Any older file with the same name is deleted first. WriteSchema embeds the XSD in
            ' the file, so the report reads column types along with the data.
            ds.WriteXml(sFichierXML, XmlWriteMode.WriteSchema)
            Dim frmImpress As New frmCrystal(Me.cboImprimante.PrinterName)

            ' A quotient below 1 is raised to 1, so a builder that leaves it at 0 still prints
            ' with 1.
            If (iNum_Quotient < 1) Then iNum_Quotient = 1

            ' A sort that is absent, null or -1 uses the overloads without a sort; -1 is the blank
            ' entry added to the sort lists when the tab loads. With no filter, a period change
            ' passes the text "Sans filtre", and otherwise the overload without filter text is
            ' used.
            If triGlobal Is Nothing OrElse triGlobal.DataValue Is Nothing OrElse triGlobal.DataValue = -1 Then
                If (filterGlobal Is Nothing) Then
                    If bChangePeriode Then
                        frmImpress.PrintEtatELRETRA(iNum_Edition, iNum_Quotient, iNum_Periode, sTitre, "Sans filtre", htParamsCrystal)
                    Else
                        frmImpress.PrintEtatELRETRA(iNum_Edition, iNum_Quotient, iNum_Periode, sTitre, htParamsCrystal)
                    End If
                Else
                    frmImpress.PrintEtatELRETRA(iNum_Edition, iNum_Quotient, iNum_Periode, sTitre, filterGlobal.WhereValueToText, htParamsCrystal)
                End If
            Else
                If (filterGlobal Is Nothing) Then
                    If bChangePeriode Then
                        frmImpress.PrintEtatELRETRA(iNum_Edition, iNum_Quotient, iNum_Periode, sTitre, "Sans filtre", CType(triGlobal.DataValue, Tri), htParamsCrystal)
                    Else
                        frmImpress.PrintEtatELRETRA(iNum_Edition, iNum_Quotient, iNum_Periode, sTitre, CType(triGlobal.DataValue, Tri), htParamsCrystal)
                    End If
                Else
                    frmImpress.PrintEtatELRETRA(iNum_Edition, iNum_Quotient, iNum_Periode, sTitre, filterGlobal.WhereValueToText, CType(triGlobal.DataValue, Tri), htParamsCrystal)
                End If
            End If

            Dim bDemandeConfirmation As Boolean = False
            ' Confirmation is needed for editions 1111 and 1112 when neither a period change nor a
            ' draft print is in progress. It is also needed for 1121, 1127, 1122, 1123 and 1124
            ' whenever sTri_Enfant is not empty.
            If (iNum_Edition = 1111 Or iNum_Edition = 1112) AndAlso Not bChangePeriode AndAlso Not bImpressionBrouillard Then bDemandeConfirmation = True
            Select Case iNum_Edition
                Case 1121, 1127, 1122, 1123, 1124
                    If sTri_Enfant.Length > 0 Then bDemandeConfirmation = True
            End Select

            ' Without confirmation, processing stops before the modal print form opens. With
            ' confirmation, it stops only after the whole follow-up flow has finished.
            If Not bDemandeConfirmation Then
                StopTraitement()
                frmImpress.ShowDialog()
            Else
                frmImpress.ShowDialog()
                ' Nothing that follows runs unless the print form reports that printing actually
                ' happened.
                If frmImpress.ImpressionEffectuee Then
                    ' 1127 is validated as 1121. Because iNum_Edition itself changes, every later
                    ' test in this branch sees 1121.
                    If iNum_Edition = 1127 Then iNum_Edition = 1121
                    modFonctions.GererValidationAvisFamille(iNum_Edition, sTri_Enfant)
                    If (iNum_Edition = 1111 Or iNum_Edition = 1112) AndAlso Not bChangePeriode AndAlso Not bImpressionBrouillard Then
                        ' demande de création d'un fichier de transfert
                        Dim frmValiderBordereauELRETRA As New frmValiderBordereauELRETRA
                        If frmValiderBordereauELRETRA.ShowDialog() = DialogResult.OK Then
                            Dim rmGlob As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_Global", GetType(Ressources.Ressources).Assembly)
                            ' Both the transfer file and bordereau validation need read-write
                            ' access to edition changes; any other access level only shows the
                            ' rights message.
                            If Autorisation.TypeAcces(Droit.Bo_Edition_Modif) = TypeAcces.RW Then
                                ' Création du fichier de transfert des créances
                                If frmValiderBordereauELRETRA.bTransfererCreances AndAlso msgBox.Show("Voulez-vous créer le fichier de transfert des créances ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                    Dim bCreationFichierOK As Boolean = False
                                    ' The bRolmre configuration key, False by default, chooses
                                    ' between the ROLMRE format and the GFC format. Both are built
                                    ' from the same printed DataSet and the selected period.
                                    If ConfigTS.Value("bRolmre", False) Then
                                        '  génération fichier format Rolmre
                                        bCreationFichierOK = modFonctions.CreationFichierROLMRE(cboEditionConstatPeriode.Value, iNum_Quotient, Nothing, ds, False)
                                    Else
                                        '  génération fichier gfc
                                        If IsDBNull(ds.Tables(0).Rows(0)("EtabInfos_Num_Etab")) OrElse (ds.Tables(0).Rows(0)("EtabInfos_Num_Etab").ToString.Length = 0) Then
                                            ' Impossible de créer le fichier de transfert car le numéro d'établissement n'est pas renseigné
                                            msgBox.Show("Le numéro d'établissement n'est pas renseigné dans la configuration de celui-ci." & vbCrLf & _
                                                        "Génération du fichier impossible" & IIf(frmValiderBordereauELRETRA.bCreerConstatation, vbCrLf & "Il est conseillé de ne pas valider le bordereau dans l'étape suivante", ""), _
                                                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            bCreationFichierOK = False
                                        Else
                                            ' GFC generation takes the establishment number from
                                            ' the first row. A DBNull or empty value blocks
                                            ' generation, and the message then advises against
                                            ' validating the bordereau if that step was requested.
                                            bCreationFichierOK = modFonctions.CreationFichierGFC(cboEditionConstatPeriode.Value, _
                                                iNum_Quotient, CStr(ds.Tables(0).Rows(0)("EtabInfos_Num_Etab")), Nothing, ds)
                                        End If
                                    End If

                                    ' The result message covers both formats. On failure, it adds
                                    ' the same advice about validation when bCreerConstatation is
                                    ' set.
                                    If bCreationFichierOK Then
                                        msgBox.Show("Génération du fichier réalisée avec succès", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Else
                                        msgBox.Show("Une erreur est survenue lors de la génération du fichier." & IIf(frmValiderBordereauELRETRA.bCreerConstatation, vbCrLf & "Il est conseillé de ne pas valider le bordereau dans l'étape suivante", ""), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                                End If

                                ' Validation is offered whether or not the transfer file was
                                ' requested or succeeded; it depends only on the choice made in
                                ' frmValiderBordereauELRETRA.
                                If frmValiderBordereauELRETRA.bCreerConstatation Then
                                    If msgBox.Show("Un bordereau vient d'être édité." & vbCrLf & vbCrLf & _
                                        "L'édition est-elle satisfaisante ?", Application.ProductName, MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question) = DialogResult.Yes Then

                                        ' A closed period for the selected establishment blocks
                                        ' validation entirely, after the user has already
                                        ' confirmed the print was satisfactory.
                                        If VELRELIA.Global.ELRETRA.IsPeriodeCloturee(cboEditionConstatEtab.Value, cboEditionConstatPeriode.Value) Then
                                            msgBox.Show("Cette période est cloturée." & vbCrLf & vbCrLf & _
                                                        "Aucune constatation/reconstatation ne peut être" & vbCrLf & _
                                                        "validée pour cet établissement sur cette période.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Else
                                            If msgBox.Show("L'étape qui va suivre va valider ce bordereau." & vbCrLf & vbCrLf & _
                                                            "A partir de ce moment, toute opération sur un élève fera l'objet d'une reconstatation" & vbCrLf & vbCrLf & _
                                                            "Confirmez-vous la validation (l'édition est-elle satisfaisante) ?", Application.ProductName, MessageBoxButtons.YesNo, _
                                                            MessageBoxIcon.Question) = DialogResult.Yes Then
                                                ' The bordereau totals table and the filter text
                                                ' ("Sans filtre" when the filter is unchecked) are
                                                ' passed to CreationConstatation. After a success,
                                                ' the duplicate list is reloaded so it includes the
                                                ' new statement.
                                                If CreationConstatation(sTri_Enfant, cboEditionConstatPeriode.Value, cboEditionConstatEtab.Value, bEditDetailELRETRA, _
                                                                        ds.Tables("TotauxBordereauConstat"), IIf(filterGlobal.Checked, filterGlobal.WhereValueToText, "Sans filtre")) Then
                                                    msgBox.Show("Validation du bordereau réalisée avec succès", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                    SelectListeDuplicata()
                                                Else
                                                    msgBox.Show("Une erreur est survenue lors de la validation du bordereau", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Else
                                msgBox.Show(rmGlob.GetString("Droit.MsgBoxAcces"), Application.ProductName, MessageBoxButtons.OK)
                            End If
                        End If
                    End If
                End If

                StopTraitement()
            End If
            ' The print form is released only after every dialog that reads ImpressionEffectuee
            ' has finished.
            frmImpress.Dispose()

        Catch ex As Exception
            ' Any exception in the file writing, printing or follow-up steps ends processing,
            ' shows its message and clears the pending-validation flag.
            StopTraitement()
            msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ConstatEnAttenteValidation = False
            Exit Sub
        End Try

        ConstatEnAttenteValidation = False

    End Sub
#End Region

    ''' <summary>
    ''' The text id is stored in idEditionTexte before the modal editor opens, so the SaveRTF
    ''' handler knows which row to update.
    ''' </summary>
    Private Sub EditerRtf(ByVal iNum_Rtf As Integer)
        idEditionTexte = iNum_Rtf

        fEditeurRTF = New frmEditeurRTF(VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(iNum_Rtf))

        fEditeurRTF.ShowDialog()
    End Sub


    ''' <summary>
    ''' The edited RTF is passed through Convert.ToTxtBDD before it goes into the UPDATE. The row
    ''' updated is the one whose id EditerRtf recorded. A failed update shows the database error
    ''' message.
    ''' </summary>
    Private Sub fEditeurRTF_SaveRTF(ByVal textRTF As String) Handles fEditeurRTF.SaveRTF
        Dim sSql As String = String.Empty

        sSql = "UPDATE ELRETRA_EditionTexte "
        sSql += " SET EditionTexte_ContenuRTF = " & Convert.ToTxtBDD(textRTF)
        sSql += " WHERE EditionTexte_Id = " & idEditionTexte

        If Not BDD.ExecuteUpdate(sSql) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Decides whether the print button reads "Brouillard" or "Imprimer". Draft mode applies only
    ''' on the Constat tab with the BordereauConstat option and its filter checked, and then either
    ''' when no establishment is selected or when a statement already exists for the selected period
    ''' and establishment while global edition is ticked.
    ''' </summary>
    Private Sub BoutonImpressionBrouillard()

        bImpressionBrouillard = False

        Select Case Me.tabEdition.SelectedTab.Key
            Case "Constat"
                If Not Me.optEditionConstat.Value Is Nothing Then
                    Select Case Me.optEditionConstat.Value.ToString.ToLower
                        Case "BordereauConstat".ToLower
                            If filterEditionBordereauConstat.Checked Then
                                If IsDBNull(cboEditionConstatEtab.Value) OrElse _
                                   cboEditionConstatEtab.Value Is Nothing Then
                                    bImpressionBrouillard = True
                                Else
                                    Dim ds As New DataSet
                                    Dim sSelect As String = " SELECT Constat_Id "
                                    sSelect += " FROM ELRETRA_Constat "
                                    sSelect += " WHERE Periode_Id = " & cboEditionConstatPeriode.Value
                                    sSelect += "   AND Etab_Id = " & cboEditionConstatEtab.Value
                                    ' If the query fails, draft mode is set and the routine
                                    ' returns before the button label is updated.
                                    If Not BDD.ExecuteSelect(sSelect, "AncienneConstat", ds) Then
                                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        bImpressionBrouillard = True
                                        Exit Sub
                                    End If
                                    Dim bExisteConstat As Boolean = ds.Tables("AncienneConstat").Rows.Count > 0

                                    If bExisteConstat AndAlso chkEditionGlobale.Checked Then
                                        bImpressionBrouillard = True
                                    End If
                                End If
                            End If
                    End Select
                End If

            ' The other tabs keep draft mode False, so the button reads "Imprimer".
            Case "Avis"

            Case "BourSubvRap"

            Case "GestionFinance"

            Case "Contentieux"

        End Select

        If bImpressionBrouillard Then
            Me.cmdImprimer.SetText = "Brouillard"
        Else
            Me.cmdImprimer.SetText = "Imprimer"
        End If
    End Sub

    ''' <summary>
    ''' Prepares the Constat tab. Each filter gets the ELRETRA application and a file under
    ''' FilterDir named after its edition number: 1111, 1113, 1114 and 1115.
    ''' </summary>
    Private Sub ChargeTabPageEditionConstat()
        cmdEditerVisa.AccesBoutons(Droit.Ca_Edit_Rtf)

        Dim editCriteres As XMLEdit
        Dim itemTemp As Item
        Dim arr As ArrayList
        Dim sSql As String = ""

        filterEditionBordereauConstat.Appli = Appli.ELRETRA
        filterEditionStatistiquesConstat.Appli = Appli.ELRETRA
        filterEditionRemisesPrincipe.Appli = Appli.ELRETRA
        filterEditionRemisesOrdre.Appli = Appli.ELRETRA

        filterEditionBordereauConstat.Fichier = FilterDir & "\" & CStr(1111)
        filterEditionStatistiquesConstat.Fichier = FilterDir & "\" & CStr(1113)
        filterEditionRemisesPrincipe.Fichier = FilterDir & "\" & CStr(1114)
        filterEditionRemisesOrdre.Fichier = FilterDir & "\" & CStr(1115)

        ' One ValueList instance is shared by the five sort combos. Its first entry, -1 shown as a
        ' blank, is the value EditionImpression treats as "no sort".
        Dim vlTri As New Infragistics.Win.ValueList
        Dim rmTri As New System.Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(Ressources.Ressources).Assembly)
        vlTri.ValueListItems.Add(-1, " ")
        vlTri.ValueListItems.Add(Tri.CodeChrono, rmTri.GetString(CStr(Tri.CodeChrono)))
        vlTri.ValueListItems.Add(Tri.CodeAlpha, rmTri.GetString(CStr(Tri.CodeAlpha)))
        triEditionBordereauConstat.ValueList = vlTri
        triEditionStatistiquesConstat.ValueList = vlTri
        triEditionRemisesPrincipe.ValueList = vlTri
        triEditionRemisesOrdre.ValueList = vlTri
        triEditionControleCoherence.ValueList = vlTri

        cboEditionConstatEtab.Init()
        cboEditionConstatPeriode.Init(Appli.ELRETRA)

        ' The visa combo starts with a blank item whose code is -1, followed by the query rows.
        arr = New ArrayList
        itemTemp = New Item
        itemTemp.Code = -1
        itemTemp.Libelle = ""
        arr.Add(itemTemp)

        ' Only texts that are not deleted, belong to edition number 1111 and sit at position 3 are
        ' listed, sorted by label.
        sSql = "SELECT EditionTexte_Id, EditionTexte_Lib FROM Elretra_EditionTexte As Et"
        sSql &= " INNER JOIN Elretra_Edition As E ON Et.Edition_Id = E.Edition_Id" & _
             " WHERE EditionTexte_Supprime = False" & _
             " AND Edition_num = " & 1111 & _
             " And EditionTexte_Position = " & 3 & _
             " Order by EditionTexte_Lib"

        VELRELIA.Global.Controls.RempliCombo(sSql, Me.cboEditionVisa, "EditionTexte_Id", "EditionTexte_Lib", arr)

        ' The saved criteria for the tab's controls are read from file 1110 in EditionDir.
        editCriteres = New XMLEdit(EditionDir & "\" & CStr(1110))
        editCriteres.ReadSelect(tabPageEditionConstat)

        chkEditionGlobale.Checked = False

        SelectListeDuplicata()

        SelectListeROMotif()

        ' The establishment title is shown only when more than one establishment is configured.
        Me.lblTitreEditionConstatEtab.Visible = ListEtabConfig.Count > 1 ' TS_36
    End Sub
    ''' <summary>
    ''' Fills the bordereau headcount grid with one row per Hote_Mode. Each row holds the mode
    ''' label, the count of pupils, of initialised records, of records still to be recorded and of
    ''' uninitialised records, each paired with its list of pupil ids. Mode labels come from
    ''' resources and are written into the SQL as literals.
    ''' </summary>
    Private Sub SelectListeEffectifBordereauELRETRA()
        Dim ds As New DataSet
        Dim rmModeEleve As New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)
        Dim sSQL As String = " SELECT H.Hote_Mode, "
        sSQL += "   CASE H.Hote_Mode "
        sSQL += "     WHEN " & TypeEleve.Interne & " THEN '" & rmModeEleve.GetString(CStr(TypeEleve.Interne)) & "' "
        sSQL += "     WHEN " & TypeEleve.Semi & " THEN '" & rmModeEleve.GetString(CStr(TypeEleve.Semi)) & "' "
        sSQL += "     WHEN " & TypeEleve.Externe & " THEN '" & rmModeEleve.GetString(CStr(TypeEleve.Externe)) & "' "
        sSQL += "   END AS Hote_Mode_Lib, "
        sSQL += "   COUNT(H.Hote_Id) AS NbEleves, "
        ' Each list column is named after its count column with the
        ' LISTE_HOTE_EFFECTIF_BORDEREAU_ELRETRA__ prefix, so each count stays paired with the pupil
        ' ids behind it. COALESCE turns non-matching rows into '', so a list can hold one empty
        ' entry.
        sSQL += "   GROUP_CONCAT(DISTINCT H.Hote_Id::text) AS LISTE_HOTE_EFFECTIF_BORDEREAU_ELRETRA__NbEleves, "
        ' CASE has no ELSE, so rows that do not match add NULL. A mode with no matching pupils
        ' therefore gets NULL rather than 0.
        sSQL += "   SUM(CASE Creance_Id IS NOT Null WHEN True Then 1 END) AS NbFichesInitialisees, "
        sSQL += "   GROUP_CONCAT(DISTINCT COALESCE(CASE Creance_Id IS NOT Null WHEN True Then H.Hote_Id::text END, '')) AS LISTE_HOTE_EFFECTIF_BORDEREAU_ELRETRA__NbFichesInitialisees, " ' MANTIS 0003435
        sSQL += "   SUM(CASE Creance_Id IS NOT Null AND Creance_Constat IS Null WHEN True Then 1 END) AS NbFichesAConstater, "
        sSQL += "   GROUP_CONCAT(DISTINCT COALESCE(CASE Creance_Id IS NOT Null AND Creance_Constat IS Null WHEN True Then H.Hote_Id::text END, '')) AS LISTE_HOTE_EFFECTIF_BORDEREAU_ELRETRA__NbFichesAConstater, "
        sSQL += "   SUM(CASE Creance_Id IS Null WHEN True Then 1 END) AS NbFichesNonInitialisees, "
        sSQL += "   GROUP_CONCAT(DISTINCT COALESCE(CASE Creance_Id IS Null WHEN True Then H.Hote_Id::text END, '')) AS LISTE_HOTE_EFFECTIF_BORDEREAU_ELRETRA__NbFichesNonInitialisees "
        sSQL += " FROM TSF_Hote AS H "
        sSQL += "   LEFT JOIN TSF_Division AS D ON D.Division_Id = H.Division_Id "
        ' The period condition sits in the ON clause, so a pupil with no record for that period
        ' stays in the result with a null Creance_Id instead of being dropped.
        sSQL += "   LEFT JOIN ELRETRA_Creance ON (ELRETRA_Creance.Hote_Id = H.Hote_Id AND ELRETRA_Creance.Periode_Id = " & cboEditionConstatPeriode.Value & " ) " ' MANTIS 0003389
        ' A pupil is kept if they have a record in the selected establishment. Otherwise, they are
        ' kept if they belong to that establishment, are in a non-leaving division, and are not
        ' deleted, hidden or blocked.
        sSQL += " WHERE "
        sSQL += "   ( "
        sSQL += "     ( "
        sSQL += "           Creance_Id IS NOT Null "
        sSQL += "       AND ELRETRA_Creance.Etab_Id = " & cboEditionConstatEtab.Value
        sSQL += "     ) "
        sSQL += "     OR "
        sSQL += "     ( "
        sSQL += "           Creance_Id IS Null "
        sSQL += "       AND H.Etab_Id = " & cboEditionConstatEtab.Value
        sSQL += "       AND (D.Division_Id IS NOT NULL AND D.Division_Sortante = False) "
        sSQL += "       AND H.Hote_Supprime = " & False
        sSQL += "       AND H.Hote_Cache = " & False
        sSQL += "       AND H.Hote_Fiche_Bloque = " & False
        sSQL += "     ) "
        sSQL += "   )"
        ' Both branches are then further restricted to pupils with Elecom.Aucun and no pass card.
        sSQL += vbTab & "  AND H.Hote_Elecom = " & Elecom.Aucun
        sSQL += "   AND H.Hote_Carte_Pass = " & False ' Mantis [#2372] : Exclure les élèves carte PaSS

        If filterEditionBordereauConstat.Checked Then
            ' The filter's subquery is correlated with the outer query by replacing its
            ' always-true id test with a match on H.Hote_Id.
            sSQL += " AND H.Hote_Id IN " & filterEditionBordereauConstat.WhereValue.Substring(24).Replace("WHERE TSF_Hote.Hote_Id IS NOT Null", "WHERE TSF_Hote.Hote_Id = H.Hote_Id")
        End If

        sSQL += " GROUP BY H.Hote_Mode "
        sSQL += " ORDER BY Hote_Mode "

        ' The fill and the column adjustments run between BeginUpdate and EndUpdate, so the grid
        ' is redrawn once.
        grdEffectifBordereauELRETRA.BeginUpdate()
        grdEffectifBordereauELRETRA.RempliGrid(sSQL, True, False, False, False)
        ModifGridEffectifBordereauELRETRA()
        grdEffectifBordereauELRETRA.EndUpdate()

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.wait)


        Me.grdEffectifBordereauELRETRA.Visible = True
        Me.cmdListeHoteEffectifBordereauELRETRA.Visible = True
    End Sub
End Class
