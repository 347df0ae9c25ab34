' Event handlers for the frmELRETRA form that keep the edition screen in step with the user's
' choices. Each option set (constat, avis, bourses/subventions/rappels, gestion financière) shows
' or hides the group boxes for the selected edition. Changes of period, establishment or filter
' reset the result widgets before the duplicate and motif lists are reloaded. Several handlers end
' with BoutonImpressionBrouillard so the draft-print button follows the new selection. One handler
' queries boarders with no ELRETRA_Creance for the period, writes them to an XML file named after
' the report number under EditionDir, and opens a Crystal report on it; another opens a host list
' for the id list stored beside a clicked effectif cell.
#Region " Imports "
Imports System.IO
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global.Constantes
Imports VELRELIA.Config
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Database
Imports VELRELIA.DataClass
Imports VELRELIA.Edition
Imports VELRELIA.Passe
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports VELRELIA.Environnement
Imports VELRELIA.Message
Imports VELRELIA.Conversion.Tableau
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VELRELIA.Ressources
Imports Iocomp.Instrumentation
Imports VELRELIA.Web
Imports VELRELIA.Validation


#End Region

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

#Region " Code généré par le Concepteur Windows Form "

#End Region

#Region " Code écrit manuellement "

#Region " Private function"


#Region " Initialisation de la feuille"


#End Region

#Region " Déclaration des événements"


    ''' <summary>
    ''' Mise à jour des autres contrôles de la feuille par rapport
    '''  au Type d'Edition sélectionné. 
    '''  Le but est de ne montrer que ce qui concerne 
    '''  l'édition à éditer, et de cacher les autres 
    '''  éléments inutiles.
    ''' </summary>
    ''' <params name="sender, e"></params>
    ''' <remarks>Utilisé comme event</remarks>

    Private Sub optEditionConstat_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEditionConstat.ValueChanged
        ' The current establishment is captured before Init or InitTous reloads the combo, so the
        ' same establishment can be selected again afterwards.
        Dim Etab_Id As Integer
        Etab_Id = cboEditionConstatEtab.Value
        
        ' Both the option value and each case label are lowered, so the match ignores case. A
        ' value that matches no case leaves every control as it was, but the draft button is still
        ' refreshed below.
        Select Case optEditionConstat.Value.ToString.ToLower

            ' The bordereau case is the only one here that shows the effectif button and hides the
            ' effectif grid and its host-list button, so the effectif count has to be requested
            ' again. The other cases leave those three controls as they are.
            Case "BordereauConstat".ToLower

                cboEditionConstatEtab.Init()

                ' Only a positive id is written back. An id of 0, which is what an empty selection
                ' converts to, is not pushed into the reloaded combo.
                If (Etab_Id > 0) Then
                    cboEditionConstatEtab.Value = Etab_Id.ToString
                End If

                grpBordereauConstat.Visible = True
                grpEditionROMotif.Visible = False
                cmdConfigTauxStat.Visible = False
                cmdEffectifBordereauELRETRA.Visible = True
                grdEffectifBordereauELRETRA.Visible = False
                cmdListeHoteEffectifBordereauELRETRA.Visible = False

            Case "StatistiquesConstat".ToLower
                grpBordereauConstat.Visible = False
                grpEditionROMotif.Visible = False
                ' This and the other non-bordereau cases reload with InitTous instead of Init and
                ' write the saved id back unconditionally, including 0. Statistics is the only
                ' case that shows the rate configuration button.
                cboEditionConstatEtab.InitTous()
                cboEditionConstatEtab.Value = Etab_Id
                cmdConfigTauxStat.Visible = True

            Case "RemisesPrincipe".ToLower
                grpBordereauConstat.Visible = False
                grpEditionROMotif.Visible = False
                cboEditionConstatEtab.InitTous()
                cboEditionConstatEtab.Value = Etab_Id
                cmdConfigTauxStat.Visible = False

            ' RemisesOrdre is the only case that shows the motif group used by SelectListeROMotif.
            Case "RemisesOrdre".ToLower
                grpBordereauConstat.Visible = False
                grpEditionROMotif.Visible = True
                cboEditionConstatEtab.InitTous()
                cboEditionConstatEtab.Value = Etab_Id
                cmdConfigTauxStat.Visible = False
            ' Like the bordereau case, this reloads with Init rather than InitTous, but it leaves
            ' the effectif controls untouched.
            Case "DuplicataBordereau".ToLower
                grpBordereauConstat.Visible = False
                grpEditionROMotif.Visible = False
                cboEditionConstatEtab.Init()
                If (Etab_Id > 0) Then
                    cboEditionConstatEtab.Value = Etab_Id.ToString
                End If
                cboEditionConstatEtab.Value = Etab_Id
                cmdConfigTauxStat.Visible = False

            Case "ControleCoherence".ToLower
                grpBordereauConstat.Visible = False
                grpEditionROMotif.Visible = False
                cboEditionConstatEtab.InitTous()
                cboEditionConstatEtab.Value = Etab_Id
                cmdConfigTauxStat.Visible = False
        End Select

        ' Runs after the Select whichever branch was taken, so the draft-print button always
        ' reflects the new edition type.
        BoutonImpressionBrouillard()
    End Sub

    Private Sub cmdVerifierCreancesManquantes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVerifierCreancesManquantes.Click
        ' The button hides itself so the same check is not started twice. Selecting another period
        ' or establishment shows it again.
        cmdVerifierCreancesManquantes.Visible = False
        VerifierCreancesManquantes(cboEditionConstatPeriode.Value)
    End Sub

    Private Sub cmdEffectifBordereauELRETRA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEffectifBordereauELRETRA.Click
        ' Hidden once the effectif list is requested. It reappears on a period, establishment or
        ' filter change, or when the bordereau option is chosen again.
        cmdEffectifBordereauELRETRA.Visible = False
        SelectListeEffectifBordereauELRETRA()

    End Sub

    ''' <summary>
    ''' Handles both the host-list button and a double-click on the effectif grid. A data column
    ''' with key K is paired with a column keyed ENTETE_LISTE_HOTE &amp; K, whose cell holds the
    ''' host id list for that row.
    ''' </summary>
    Private Sub Click_AfficherListehote(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdListeHoteEffectifBordereauELRETRA.Click, grdEffectifBordereauELRETRA.DoubleClick
        ' Nothing opens without an active cell, without a companion column for the active column,
        ' or when the companion value is Nothing or an empty string.
        If (grdEffectifBordereauELRETRA.ActiveCell Is Nothing) Then Exit Sub
        Dim Key As String = grdEffectifBordereauELRETRA.ActiveCell.Column.Key

        If (grdEffectifBordereauELRETRA.Bands(0).Columns.Exists(ENTETE_LISTE_HOTE & Key)) Then
            If (grdEffectifBordereauELRETRA.ActiveCell.Row.Cells(ENTETE_LISTE_HOTE & Key).Value Is Nothing) Then Exit Sub
            If (grdEffectifBordereauELRETRA.ActiveCell.Row.Cells(ENTETE_LISTE_HOTE & Key).Value.ToString.Length <= 0) Then Exit Sub

            ' The host list opens as an MDI child of fMain, not as a modal dialog. HoteId_List and
            ' Titre are set first, so they are in place when ChargeFeuille runs last.
            Dim frm As New TSCompta.frmHoteListe
            frm.MdiParent = fMain
            frm.HoteId_List = CType(grdEffectifBordereauELRETRA.ActiveCell.Row.Cells(ENTETE_LISTE_HOTE & Key).Value, String)
            ' The title is built from three values: the text of cell 1 of the active row, the
            ' caption of the active column's header, and the active cell's own value.
            frm.Titre = GetTitreListeHoteEffectifBordereauELRETRA(grdEffectifBordereauELRETRA.ActiveCell.Row.Cells(1).Text, CType(grdEffectifBordereauELRETRA.ActiveCell.Column.Header, HeaderBase).Caption, grdEffectifBordereauELRETRA.ActiveCell.Value)
            frm.ChargeFeuille()
        End If
    End Sub


    ''' <summary>
    ''' A new period invalidates earlier results. The missing-creance panel and the effectif grid
    ''' are hidden, and their buttons are shown again. The duplicate and motif lists are then
    ''' reloaded for the new period.
    ''' </summary>
    Private Sub cboEditionConstatPeriode_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEditionConstatPeriode.RowSelected
        pnlElevesSansCreance.Visible = False
        cmdVerifierCreancesManquantes.Visible = True
        cmdEffectifBordereauELRETRA.Visible = True
        grdEffectifBordereauELRETRA.Visible = False
        cmdListeHoteEffectifBordereauELRETRA.Visible = False
        SelectListeDuplicata()
        SelectListeROMotif()
        BoutonImpressionBrouillard()
    End Sub

    ''' <summary>
    ''' Same reset as for a period change, except that only the duplicate list is reloaded; the
    ''' motif list is not refreshed on an establishment change.
    ''' </summary>
    Private Sub cboEditionConstatEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEditionConstatEtab.RowSelected
        pnlElevesSansCreance.Visible = False
        cmdVerifierCreancesManquantes.Visible = True
        cmdEffectifBordereauELRETRA.Visible = True
        grdEffectifBordereauELRETRA.Visible = False
        cmdListeHoteEffectifBordereauELRETRA.Visible = False
        SelectListeDuplicata()
        BoutonImpressionBrouillard()
    End Sub

    Private Sub cmdImprimerElevesSansCreance_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimerElevesSansCreance.Click
        ' The normal cursor is restored at the end on the failure, empty and success paths. Errors
        ' while writing the file or showing the report are caught below, so they also reach that
        ' reset.
        Cursor.Current = Curseur(Curseurs.Attente)

        ' Report data is written under EditionDir. The file name is appended only once the query
        ' has succeeded.
        Dim sPathFile As String = EditionDir & "\"
        Dim ds As DataSet = Nothing
        Dim iIdState As Integer
        Dim Titre As String = Constantes.Vide
        Dim ListParams As Hashtable = Nothing

        Dim sSelect As String
        ' The query lists boarders of the selected establishment with no ELRETRA_Creance row for the
        ' selected period. Temporary-mode boarders are excluded, and the mode code is turned into
        ' its resource label for the report.
        sSelect = " SELECT TSF_Hote.Hote_Id, Hote_EleNom, Hote_ElePre, Hote_Carte, Division_Divcod, Regime_Lib, "
        sSelect &= " CASE TSF_Hote.Hote_Mode "
        sSelect &= "   WHEN " & codeMode.Temporaire & " THEN '" & rmMode.GetString(codeMode.Temporaire) & "' "
        sSelect &= "   WHEN " & codeMode.Permanent & " THEN '" & rmMode.GetString(codeMode.Permanent) & "' "
        sSelect &= "   WHEN " & codeMode.Externe & " THEN '" & rmMode.GetString(codeMode.Externe) & "' "
        sSelect &= " END AS Hote_Mode "
        sSelect &= " FROM TSF_Hote"
        sSelect &= " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        sSelect &= " LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        ' The period and establishment ids are read from the combos' Value, so both combos need a
        ' selection for the query to be complete.
        sSelect &= " WHERE Hote_Id NOT IN (SELECT ELRETRA_Creance.Hote_Id FROM ELRETRA_Creance WHERE ELRETRA_Creance.Periode_Id = " & cboEditionConstatPeriode.Value & ")"
        sSelect &= "   AND Hote_Mode <> " & codeMode.Temporaire
        sSelect &= "   AND TSF_Hote.Etab_Id = " & cboEditionConstatEtab.Value

        ' Boarders in outgoing divisions are kept only when bVisuDivisionSortante is on. Otherwise
        ' the IS Null test keeps boarders without a division, whose Division_Sortante the LEFT
        ' JOIN leaves null.
        If (ConfigTS.Value("bVisuDivisionSortante") = False) Then
            sSelect &= "	AND (TSF_Division.Division_Sortante = False "
            sSelect &= "		OR TSF_Division.Division_Sortante IS Null) "
        End If
        ' Boarders with a pass card, deleted boarders, hidden boarders and boarders with a blocked
        ' record are always excluded.
        sSelect &= "   AND TSF_Hote.Hote_Carte_Pass = False "
        sSelect &= "	  AND TSF_Hote.Hote_Supprime = False "
        sSelect &= "	  AND TSF_Hote.Hote_Cache = False "
        sSelect &= "	  AND TSF_Hote.Hote_Fiche_Bloque = False "

        ' When the UseStagiaire parameter is off, boarders whose Hote_Elecom equals the Stagiaire
        ' code are excluded as well.
        If ListParametre("UseStagiaire").Parametre_Valeur = False Then _
               sSelect &= "	AND TSF_Hote.Hote_Elecom <> " & codeHoteEleCom.Stagiaire & " "

        ' Hote_Id breaks ties between boarders with the same surname and first name, so the order
        ' is stable.
        sSelect &= " ORDER BY Hote_EleNom, Hote_ElePre, TSF_Hote.Hote_Id "

        ' ExecuteSelect fills ds under the table name CreancesManquantes. When it returns False,
        ' BDD.ErrorMessage is shown and no report is produced.
        If Not BDD.ExecuteSelect(sSelect, "CreancesManquantes", ds) Then
            MsgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The same number both identifies the report passed to PrintEtat and names the data
            ' file, for example EditionDir & "\1117.xml".
            iIdState = 1117
            ' The title has three lines joined by saut_ligne: the heading, the establishment text
            ' and the period text in single quotes.
            Titre = "LISTE DES HOTES AU FORFAIT SANS CREANCE" & Constantes.saut_ligne
            Titre &= "DANS " & cboEditionConstatEtab.Texte & Constantes.saut_ligne
            Titre &= "POUR LA PERIODE '" & cboEditionConstatPeriode.Texte & "'"

            sPathFile &= iIdState.ToString & ".xml"

            ' With no dataset or no rows, the form's no-data message from rmMessage is shown and
            ' no file is written.
            If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
                MsgBox.Show(CType(rmMessage.GetObject(Name & ".MsgBoxAucuneDonnee"), String), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Try
                    ' Any earlier file with the same name is deleted first. WriteXml with
                    ' WriteSchema stores the schema alongside the rows, so the file carries its
                    ' column types.
                    If (File.Exists(sPathFile)) Then
                        File.Delete(sPathFile)
                    End If
                    ds.WriteXml(sPathFile, XmlWriteMode.WriteSchema)
                    ' The report form prints to the printer chosen in cboImprimante. PrintEtat
                    ' receives the report number, the establishment id and the title, and the form
                    ' is shown modally, then disposed once it is closed.
                    Dim objEtat As New Crystal.frmCrystal(cboImprimante.PrinterName)
                    objEtat.PrintEtat(iIdState, CInt(cboEditionConstatEtab.Value), Titre)
                    objEtat.ShowDialog()
                    objEtat.Dispose()
                Catch ex As Exception
                    MsgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub cmdConfigTauxStat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConfigTauxStat.Click
        ' Opens the statistics rate configuration as a modal dialog owned by this form.
        Dim f As New frmStatELRETRA
        f.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' A filter change makes any displayed effectif list stale, so the grid and its host-list
    ''' button are hidden and the button to recompute it is shown again.
    ''' </summary>
    Private Sub filterEditionBordereauConstat_SelectChanged() Handles filterEditionBordereauConstat.SelectChanged
        BoutonImpressionBrouillard()

        cmdEffectifBordereauELRETRA.Visible = True
        grdEffectifBordereauELRETRA.Visible = False
        cmdListeHoteEffectifBordereauELRETRA.Visible = False
    End Sub

    ''' <summary>
    ''' Only the draft-print button depends on the global edition box.
    ''' </summary>
    Private Sub chkEditionGlobale_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEditionGlobale.CheckedChanged
        BoutonImpressionBrouillard()
    End Sub

    ''' <summary>
    ''' Mise à jour des autres contrôles de la feuille par rapport 
    ''' au Type d'Edition sélectionné. Le but est de ne montrer que 
    ''' ce qui concerne l'édition à éditer, et de cacher les autres 
    ''' éléments inutiles.
    ''' </summary>
    ''' <params name="sender, e"></params>
    ''' <remarks>Utilisé comme event</remarks>
    Private Sub optEditionAvis_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEditionAvis.ValueChanged
        ' At most one of the Relance1, Relance2, Relance3 and Facture groups is visible at a time.
        ' The conditions group shows for every choice except Facture, and the pupil and options
        ' groups show only for AvisDetaille.
        Select Case optEditionAvis.Value.ToString.ToLower
            Case "AvisDetaille".ToLower
                grpAvisDetailleEleves.Visible = True
                grpAvisDetailleConditions.Visible = True
                grpAvisDetailleOptions.Visible = True
                grpRelance1.Visible = False
                grpRelance2.Visible = False
                grpRelance3.Visible = False
                grpFacture.Visible = False

            Case "Relance1".ToLower
                grpAvisDetailleEleves.Visible = False
                grpAvisDetailleConditions.Visible = True
                grpAvisDetailleOptions.Visible = False
                grpRelance1.Visible = True
                grpRelance2.Visible = False
                grpRelance3.Visible = False
                grpFacture.Visible = False

            Case "Relance2".ToLower
                grpAvisDetailleEleves.Visible = False
                grpAvisDetailleConditions.Visible = True
                grpAvisDetailleOptions.Visible = False
                grpRelance1.Visible = False
                grpRelance2.Visible = True
                grpRelance3.Visible = False
                grpFacture.Visible = False

            Case "Relance3".ToLower
                grpAvisDetailleEleves.Visible = False
                grpAvisDetailleConditions.Visible = True
                grpAvisDetailleOptions.Visible = False
                grpRelance1.Visible = False
                grpRelance2.Visible = False
                grpRelance3.Visible = True
                grpFacture.Visible = False

            Case "Facture".ToLower
                grpAvisDetailleEleves.Visible = False
                grpAvisDetailleConditions.Visible = False
                grpAvisDetailleOptions.Visible = False
                grpRelance1.Visible = False
                grpRelance2.Visible = False
                grpRelance3.Visible = False
                grpFacture.Visible = True
        End Select
        BoutonImpressionBrouillard()
    End Sub

    ''' <summary>
    ''' Each of these four check boxes drives its own category of notice. It enables or disables the
    ''' three combos for that category (Haut, Bas, Talon) and the three matching edit buttons
    ''' together, so they can be used only while the category is ticked.
    ''' </summary>
    Private Sub chkAvisDetailleElevesResteDuSsPrelev_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAvisDetailleElevesResteDuSsPrelev.CheckedChanged
        If chkAvisDetailleElevesResteDuSsPrelev.Checked Then
            cboEditionAvisRestDuSsPrelevBas.Enabled = True
            cboEditionAvisRestDuSsPrelevHaut.Enabled = True
            cboEditionAvisRestDuSsPrelevTalon.Enabled = True
            cmdEditerAvisRestDuSsPrelevHaut.Enabled = True
            cmdEditerAvisRestDuSsPrelevBas.Enabled = True
            cmdEditerAvisRestDuSsPrelevTalon.Enabled = True
        Else
            cboEditionAvisRestDuSsPrelevBas.Enabled = False
            cboEditionAvisRestDuSsPrelevHaut.Enabled = False
            cboEditionAvisRestDuSsPrelevTalon.Enabled = False
            cmdEditerAvisRestDuSsPrelevHaut.Enabled = False
            cmdEditerAvisRestDuSsPrelevBas.Enabled = False
            cmdEditerAvisRestDuSsPrelevTalon.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the remaining-due category with direct debit.
    ''' </summary>
    Private Sub chkAvisDetailleElevesResteDuAvecPrelev_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAvisDetailleElevesResteDuAvecPrelev.CheckedChanged
        If chkAvisDetailleElevesResteDuAvecPrelev.Checked Then
            cboEditionAvisRestDuAvecPrelevBas.Enabled = True
            cboEditionAvisRestDuAvecPrelevHaut.Enabled = True
            cboEditionAvisRestDuAvecPrelevTalon.Enabled = True
            cmdEditerAvisRestDuAvecPrelevBas.Enabled = True
            cmdEditerAvisRestDuAvecPrelevHaut.Enabled = True
            cmdEditerAvisRestDuAvecPrelevTalon.Enabled = True
        Else
            cboEditionAvisRestDuAvecPrelevBas.Enabled = False
            cboEditionAvisRestDuAvecPrelevHaut.Enabled = False
            cboEditionAvisRestDuAvecPrelevTalon.Enabled = False
            cmdEditerAvisRestDuAvecPrelevBas.Enabled = False
            cmdEditerAvisRestDuAvecPrelevHaut.Enabled = False
            cmdEditerAvisRestDuAvecPrelevTalon.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the excess category.
    ''' </summary>
    Private Sub chkAvisDetailleElevesExcedent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAvisDetailleElevesExcedent.CheckedChanged
        If chkAvisDetailleElevesExcedent.Checked Then
            cboEditionAvisExcedentBas.Enabled = True
            cboEditionAvisExcedentHaut.Enabled = True
            cboEditionAvisExcedentTalon.Enabled = True
            cmdEditerAvisExcedentHaut.Enabled = True
            cmdEditerAvisExcedentBas.Enabled = True
            cmdEditerAvisExcedentTalon.Enabled = True
        Else
            cboEditionAvisExcedentBas.Enabled = False
            cboEditionAvisExcedentHaut.Enabled = False
            cboEditionAvisExcedentTalon.Enabled = False
            cmdEditerAvisExcedentHaut.Enabled = False
            cmdEditerAvisExcedentBas.Enabled = False
            cmdEditerAvisExcedentTalon.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the settled-claim category.
    ''' </summary>
    Private Sub chkAvisDetailleElevesCreanceSoldee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAvisDetailleElevesCreanceSoldee.CheckedChanged
        If chkAvisDetailleElevesCreanceSoldee.Checked Then
            cboEditionAvisCreanceSoldeeBas.Enabled = True
            cboEditionAvisCreanceSoldeeHaut.Enabled = True
            cboEditionAvisCreanceSoldeeTalon.Enabled = True
            cmdEditerAvisCreanceSoldeeHaut.Enabled = True
            cmdEditerAvisCreanceSoldeeBas.Enabled = True
            cmdEditerAvisCreanceSoldeeTalon.Enabled = True
        Else
            cboEditionAvisCreanceSoldeeBas.Enabled = False
            cboEditionAvisCreanceSoldeeHaut.Enabled = False
            cboEditionAvisCreanceSoldeeTalon.Enabled = False
            cmdEditerAvisCreanceSoldeeHaut.Enabled = False
            cmdEditerAvisCreanceSoldeeBas.Enabled = False
            cmdEditerAvisCreanceSoldeeTalon.Enabled = False
        End If
    End Sub

    Private Sub optEditionBourSubvRap_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEditionBourSubvRap.ValueChanged
        ' All optional groups are hidden first, so each case only has to show what it needs.
        ' BordereauBourse and RappelsAttribues show none of them, and only SubventionsAttribuees
        ' shows the source and motif groups.
        grpEditionBoursePart.Visible = False
        grpEditionBourseTaux.Visible = False
        grpEditionSource.Visible = False
        grpEditionSubvention.Visible = False
        optEditionSubvention.Visible = False
        grpEditionSubventionMotif.Visible = False

        Select Case optEditionBourSubvRap.Value.ToString.ToLower

            Case "BordereauBourse".ToLower

            Case "BoursesAttribuees".ToLower
                grpEditionBoursePart.Visible = True
                grpEditionBourseTaux.Visible = True

            Case "SubventionsAttribuees".ToLower
                grpEditionSource.Visible = True
                grpEditionSubvention.Visible = True
                optEditionSubvention.Visible = True
                grpEditionSubventionMotif.Visible = True

            Case "StatistiquesBoursesSubventions".ToLower
                grpEditionBoursePart.Visible = True
                grpEditionBourseTaux.Visible = True
                grpEditionSubvention.Visible = True

            Case "RappelsAttribues".ToLower
        End Select

        BoutonImpressionBrouillard()
    End Sub

    Private Sub cboEditionGestionFinanceEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEditionGestionFinanceEtab.RowSelected
        ' The establishment is set on the grid before Charger, which then loads payment methods
        ' for that establishment.
        grdEncaissementMoyPaiement.Etab = cboEditionGestionFinanceEtab.Value
        grdEncaissementMoyPaiement.Charger(TS_SelectGrid.TypeGrille.par_Etab)

    End Sub

    Private Sub optEditionGestionFinance_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEditionGestionFinance.ValueChanged
        ' Every case sets all seven groups and the period combo, so the result never depends on
        ' the previous choice. The period combo is enabled only for AppelPaiement and
        ' HistoriqueELRETRA, the two cases that hide grpGestionFinancePeriode.
        Select Case optEditionGestionFinance.Value.ToString.ToLower

            Case "CreancesEnAttente".ToLower
                grpGestionFinancePeriode.Visible = True
                grpMoyenPaiementEncaissement.Visible = False
                grpPeriodeEncaissement.Visible = False
                grpEditionFinanceConditions.Visible = True
                grpAppelPaiement.Visible = False
                grpEditionAppelPmt.Visible = False
                grpAvanceEnAttenteTypeAvance.Visible = False
                cboEditionGestionFinancePeriode.Enabled = False

            Case "AvancesEnAttente".ToLower
                grpGestionFinancePeriode.Visible = True
                grpMoyenPaiementEncaissement.Visible = False
                grpPeriodeEncaissement.Visible = False
                grpEditionFinanceConditions.Visible = False
                grpAppelPaiement.Visible = False
                grpEditionAppelPmt.Visible = False
                grpAvanceEnAttenteTypeAvance.Visible = True
                cboEditionGestionFinancePeriode.Enabled = False

            Case "Encaissement".ToLower
                grpGestionFinancePeriode.Visible = True
                grpMoyenPaiementEncaissement.Visible = True
                grpPeriodeEncaissement.Visible = True
                grpEditionFinanceConditions.Visible = False
                grpAppelPaiement.Visible = False
                grpEditionAppelPmt.Visible = False
                grpAvanceEnAttenteTypeAvance.Visible = False
                cboEditionGestionFinancePeriode.Enabled = False

            Case "AppelPaiement".ToLower
                grpGestionFinancePeriode.Visible = False
                grpMoyenPaiementEncaissement.Visible = False
                grpPeriodeEncaissement.Visible = False
                grpEditionFinanceConditions.Visible = False
                grpAppelPaiement.Visible = True
                grpEditionAppelPmt.Visible = True
                grpAvanceEnAttenteTypeAvance.Visible = False
                cboEditionGestionFinancePeriode.Enabled = True

            Case "HistoriqueELRETRA".ToLower
                grpGestionFinancePeriode.Visible = False
                grpMoyenPaiementEncaissement.Visible = False
                grpPeriodeEncaissement.Visible = False
                grpEditionFinanceConditions.Visible = False
                grpAppelPaiement.Visible = False
                grpEditionAppelPmt.Visible = False
                grpAvanceEnAttenteTypeAvance.Visible = False
                cboEditionGestionFinancePeriode.Enabled = True
        End Select
        ' Refreshed after the visibility changes so the draft-print button matches the chosen
        ' finance edition.
        BoutonImpressionBrouillard()
    End Sub

#End Region


#End Region
#End Region

End Class
