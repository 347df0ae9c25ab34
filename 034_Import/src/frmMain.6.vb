' Validates each page of the import wizard before it moves on, and exposes lookups that the import
' engine calls back into. The ValideEtape handler runs the current step's checks on oImport and on
' the form's controls. It sets e.Cancel to stay on the page and sets e.NextStep to skip pages that
' do not apply to the chosen file format or data type. The public methods read the association,
' default-value and regime grids that the user fills on earlier pages. The import logic therefore
' depends on those pages having been validated in order.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Data.OleDb
Imports System.Drawing.Printing

Imports Infragistics.Win

Imports VELRELIA.Forms
Imports VELRELIA.Controls
Imports VELRELIA.Data
Imports VELRELIA.Dao
Imports VELRELIA.AccesDB

Imports VELRELIA.Message

Imports VELRELIA.Global
Imports VELRELIA.Affichage

Imports VELRELIA.Conversion
Imports VELRELIA.Conversion.Convert

Imports VELRELIA.Utils
Imports VELRELIA.Compression.zipUnZip
Partial Public Class frmMain
	Inherits VELRELIA.Forms.frmWizard

#Region "Variables locales"

#End Region

#Region "Controles"
#End Region

#Region "Evenements d'une etape"
  ''' <summary>
  ''' Several steps assign e.Cancel directly rather than only setting it to True, so a later
  ''' assignment can overwrite an earlier refusal within the same step.
  ''' </summary>
  Private Sub frmMain_ValideEtape(ByVal sender As Object, ByVal e As VELRELIA.Forms.NextEventArgs) Handles Me.ValideEtape
    Try
      Select Case e.CurrentStep
        Case 0
          'validation de l'étape 1
          If Not ValideEtape0() Then
            ' The step-0 failure is recorded, but the routing and the file read below still run in
            ' the same call.
            e.Cancel = True
          End If
          'on passe outre la definition des délimiteurs pour la SCONET
          If oImport.TypeFile = TypeImport.SCONET OrElse _
          oImport.TypeFile = TypeImport.APLON OrElse _
          oImport.TypeFile = TypeImport.CHARLEMAGNE OrElse _
          oImport.TypeFile = TypeImport.IDENTIFIANTS_PRONOTE OrElse _
          oImport.TypeFile = TypeImport.IDENTIFIANTS_OMT_LVS OrElse _
          oImport.TypeFile = TypeImport.IDENTIFIANTS_CHARLEMAGNE OrElse _
          oImport.TypeFile = TypeImport.ABSENCES_CHARLEMAGNE OrElse _
          oImport.FileExt = TypeExt.DBF OrElse _
          oImport.FileExt = TypeExt.XML Then

            ' These formats carry their own structure, so the delimiter page (step 1) is skipped
            ' and the wizard goes straight to step 2.
            e.NextStep = 2
          End If
          ' Step1.ATraiter acts as a one-shot flag: the text file is read only on the first pass,
          ' and the flag is cleared at the end, so coming back to step 0 does not read it again.
          If Step1.ATraiter = True Then
            If oImport.FileExt = TypeExt.CSV OrElse oImport.FileExt = TypeExt.TXT Then
              Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attendre)
              ' Next is disabled while the file is read; the Catch block turns it back on if the
              ' read throws.
              EnabledSuivant = False
              ' Only the combo value "DOS" selects the DOS encoding; any other value, including an
              ' empty one, falls back to ANSI.
              oImport.TypeEncodage = IIf(cboTypeFichier.Value = "DOS", _
                  TypeEncoding.DOS, TypeEncoding.ANSI)
              oImport.ReadFileTxt()

              ' The vertical scrollbar spans one position per line read, so the user can scroll
              ' the raw file one line at a time.
              scrVertical.Maximum = oImport.Lines.Count
              scrVertical.SmallChange = 1

              Step1.ATraiter = False

            End If
          End If
        Case 1
          ValideEtape1()
        Case 2
          ValideEtape2()
        Case 3
          'validation de l'étape 3
          Select Case oImport.TypeDonnees
            ' No check is needed here, because the Fiche import creates the ELRETRA periods
            ' itself, as the comment below says.
            Case TypeDonnees.Fiche
              'l'import des fiches crée les périodes ELRETRA automatiquement
            Case TypeDonnees.Bourse
              ' Bursary data cannot be imported into a closed ELRETRA period.
              If ELRETRA.IsPeriodeCloturee(oImport.Etab, oImport.BoursePeriode) Then
                e.Cancel = True
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxPeriodeElretraCloturee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
              End If
            Case TypeDonnees.Opposition
              ' The application is checked before the usage, so only the first missing combo is
              ' reported and given focus.
              If cboOppositionAppli.Value Is Nothing Then
                e.Cancel = True
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectOppositionAppli"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cboOppositionAppli.Focus()
                Return
              ElseIf cboOppositionUsage.Value Is Nothing Then
                e.Cancel = True
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectOppositionUsage"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cboOppositionUsage.Focus()
                Return
              End If
            Case TypeDonnees.Encaiss
              If cboEncaissMoyPaiement.Value Is Nothing Then
                e.Cancel = True
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectEncaissMoyPaiement"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cboEncaissMoyPaiement.Focus()
                Return
              ElseIf cboEncaissCompteCredit.Value Is Nothing Then
                e.Cancel = True
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectEncaissCompteCredit"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cboEncaissCompteCredit.Focus()
                Return
              End If
            ' A closed period takes priority. The aid combo is only checked when the period is
            ' still open, and in the closed-period case no control gets focus.
            Case TypeDonnees.AideELRETRA
              If ELRETRA.IsPeriodeCloturee(oImport.Etab, oImport.AideELRETRAPeriode) Then
                e.Cancel = True
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxPeriodeElretraCloturee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
              ElseIf cboImportAideELRETRA.Value Is Nothing Then
                e.Cancel = True
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectAideELRETRA"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cboImportAideELRETRA.Focus()
              End If
            Case TypeDonnees.Revenu
              ' Household data import is refused while the RENMEMEX specificity is in use.
              If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.RENMEMEX) Then
                e.Cancel = True
                MessageBox.Show("L'import des informations du foyer est interdit dans le cas de l'utilisation du module RENMEMEX", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
              End If

               Case TypeDonnees.RevenuELRETRA
                    If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.RENMEMEX) Then
                        e.Cancel = True
                        MessageBox.Show("L'import des informations du foyer est interdit dans le cas de l'utilisation du module RENMEMEX", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ElseIf ELRETRA.IsPeriodeCloturee(oImport.Etab, oImport.RevenuELRETRAPeriode) Then
                        e.Cancel = True
                        MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxPeriodeElretraCloturee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

      End Select
      ' Once step 3 passes, the data-type option and every type-specific panel are locked. Later
      ' pages and the routing in step 4 can then rely on oImport.TypeDonnees and its options
      ' staying fixed.
      If e.Cancel = False Then
        optTypeDonnees.Enabled = False
        pnlBourse.Enabled = False
        pnlOpposition.Enabled = False
        pnlEncaiss.Enabled = False
        pnlAideELRETRA.Enabled = False
        pnlRevenuELRETRA.Enabled = False
        ValideEtape3()
      End If
    Case 4
      ValideEtape4()
      'remplissage de la liste des champs sélectionnés
      oImport.RempliFieldsSelect(grdAssociation)
      Select Case oImport.TypeDonnees
        ' For Fiche imports, the first matching field picks the page. For example, if Groupe_Lib
        ' and Regime_Lib are selected but Division_Divcod is not, the wizard goes to step 6, whose
        ' own check then decides whether step 7 is needed.
        Case TypeDonnees.Fiche
          If oImport.ListFieldsSelect.Contains("Division_Divcod") Then
            e.NextStep = 5
          ElseIf oImport.ListFieldsSelect.Contains("Groupe_Lib") Then
            e.NextStep = 6
          ElseIf oImport.ListFieldsSelect.Contains("Regime_Lib") OrElse _
          oImport.ListFieldsSelect.Contains("HoteInfos_Redoublant") Then
            e.NextStep = 7
          Else
            e.NextStep = 9
          End If
        Case TypeDonnees.Bourse
          e.NextStep = 8
        Case TypeDonnees.Opposition
          e.NextStep = 11
        Case TypeDonnees.Encaiss
          e.NextStep = 11
        Case TypeDonnees.AideELRETRA
          e.NextStep = 11
        Case TypeDonnees.Revenu
          e.NextStep = 11
        Case TypeDonnees.RevenuELRETRA
          e.NextStep = 11
      End Select
      ' This overwrites the cancel flag outright. Every check after it can only add a refusal.
      e.Cancel = Not IsConfigTSOk()

      ' If neither identifier column is mapped, the user must confirm. Answering No keeps the
      ' wizard on this page; answering Yes lets it continue.
      If Not oImport.ListFieldsSelect.Contains("HoteInfos_Identifiant") AndAlso Not oImport.ListFieldsSelect.Contains("HoteInfos_Ine") Then
        If MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxIdentifiantNonSelectionne"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = MsgBoxResult.No Then
          e.Cancel = True
        End If
      End If

      Select Case oImport.TypeDonnees
        Case TypeDonnees.Fiche

        Case TypeDonnees.Bourse
          ' A bursary import needs Bourse_Part, or else both Bourse_Taux and Bourse_NbTaux. For
          ' example, selecting Bourse_Taux alone, without Bourse_Part, is refused.
          If Not oImport.ListFieldsSelect.Contains("Bourse_Part") Then
            If oImport.ListFieldsSelect.Contains("Bourse_Taux") = False OrElse _
            oImport.ListFieldsSelect.Contains("Bourse_NbTaux") = False Then
              MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxBourseNonSelectionne"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
              e.Cancel = True
            End If
          End If

           Case TypeDonnees.Opposition

           Case TypeDonnees.Encaiss
                If Not oImport.ListFieldsSelect.Contains("Encaiss_Montant") Then
                    MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxEncaissMontantNonSelectionne"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True
                End If
           Case TypeDonnees.AideELRETRA
                If Not oImport.ListFieldsSelect.Contains("AideELRETRA_Montant") Then
                    MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxAideELRETRAMontantNonSelectionne"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True
                End If
           Case TypeDonnees.Revenu
                ' The global parameter decides which fields are required. When it is true, both
                ' the fiscal income and the number of dependent children must be mapped. Otherwise
                ' only HoteInfos_Revenu_Fiscal is required, and the message shown differs.
                If CBool(VELRELIA.Global.Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) Then

                    If Not oImport.ListFieldsSelect.Contains("HoteInfos_Revenu_Fiscal") OrElse _
                    Not oImport.ListFieldsSelect.Contains("HoteInfos_Nb_Enfants_Charge") Then
                        MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxRevenuNonSelectionne"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        e.Cancel = True
                    End If
                Else
                    If Not oImport.ListFieldsSelect.Contains("HoteInfos_Revenu_Fiscal") Then
                        MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxQuotientFamilialNonSelectionne"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        e.Cancel = True
                    End If
                End If


            ' This follows the same rule as the Revenu case, applied to the Creance_ fields.
            Case TypeDonnees.RevenuELRETRA
                If CBool(VELRELIA.Global.Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) Then

                    If Not oImport.ListFieldsSelect.Contains("Creance_Revenu_Fiscal") OrElse _
                    Not oImport.ListFieldsSelect.Contains("Creance_Nb_Enfants_Charge") Then
                        MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxRevenuNonSelectionne"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        e.Cancel = True
                    End If
                Else
                    If Not oImport.ListFieldsSelect.Contains("Creance_Revenu_Fiscal") Then
                        MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxQuotientFamilialNonSelectionne"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        e.Cancel = True
                    End If
                End If


            End Select


            ' Non-Fiche imports always update existing records. Steps 9 and 10 are prepared
            ' immediately, and the update option is forced to "Update" and locked, because these
            ' imports jump from here to step 11. For Fiche imports the user keeps the choice.
            If e.Cancel = False Then
                If oImport.TypeDonnees <> TypeDonnees.Fiche Then
                    Etape9()
                    Etape10()
                    optRecupMaj.Value = "Update"
                    optRecupMaj.Enabled = False
                Else
                    optRecupMaj.Enabled = True
                End If
            End If

        Case 5

            ' Step 6 is skipped when the establishment has no divisions, or when
            ' IsImportSiecleDebutAnnee returns True.
            If DivisionExist(oImport.Etab) = False OrElse IsImportSiecleDebutAnnee() Then
                e.NextStep = 7
            End If

        Case 6
            ' The division association must map each value uniquely. Step 7 is then needed only if
            ' Regime_Lib or HoteInfos_Redoublant is selected; otherwise the wizard jumps to step
            ' 9.
            e.Cancel = Not IsAssociationUnique(grdAssociationDivision)
            If Not oImport.ListFieldsSelect.Contains("Regime_Lib") Then
                If Not oImport.ListFieldsSelect.Contains("HoteInfos_Redoublant") Then
                    e.NextStep = 9
                End If
            End If

        Case 7
            e.Cancel = Not IsAssociationOk()
            e.NextStep = 9

        Case 8
            e.Cancel = Not IsAssociationBourseOk()
            e.NextStep = 11

        Case 9
            ValideEtape9()
            ' Default values are only validated in modes other than "Update". In "Update" mode,
            ' unmapped fields are not required to have defaults.
            If optRecupMaj.Value <> "Update" Then
                e.Cancel = Not IsDefautValueOk()
            End If

        Case 10
            ValideEtape10()

        Case 11
            ' At least one previewed row must be visible and selected before anything is imported.
            If grdPreview.Rows.VisibleRowCount = 0 OrElse GetNbSelection() = 0 Then
                e.Cancel = True
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectionHote"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' The preview grid's data source becomes the table that is finally imported. Any
                ' filtering or selection done on the preview therefore carries through.
                oImport._dtImportFinal = grdPreview.DataSource

                ' Each mapped identifying column is checked for uniqueness before import, using a
                ' display label, the field name and, for some fields, extra arguments specific to
                ' that field. Each failing check cancels the step but does not stop the remaining
                ' checks.
                If oImport.ListFieldsSelect.Contains("HoteInfos_Elenoet") Then
                    If IsChampUniqueAvantImport("Id. Sconet/Siècle", "HoteInfos_Elenoet", "00000", True) = False Then e.Cancel = True
                End If

                If oImport.ListFieldsSelect.Contains("HoteInfos_Ine") Then
                    If IsChampUniqueAvantImport("I.N.E.", "HoteInfos_Ine", "00000000000", True) = False Then e.Cancel = True
                End If

                If oImport.ListFieldsSelect.Contains("Hote_Carte") Then
                    If IsChampUniqueAvantImport("Carte", "Hote_Carte", "0") = False Then e.Cancel = True
                End If
                If oImport.ListFieldsSelect.Contains("Hote_Carte2") Then
                    ' The second card is only checked for uniqueness when oImport.Carte2Raz is
                    ' False.
                    If oImport.Carte2Raz = False Then
                        If IsChampUniqueAvantImport("2nde Carte", "Hote_Carte2") = False Then e.Cancel = True
                    End If
                End If

                ' The import types that work on creances must pass IsCreancesExistantes before
                ' they can proceed.
                If oImport.TypeDonnees = TypeDonnees.AideELRETRA OrElse _
                oImport.TypeDonnees = TypeDonnees.Bourse OrElse _
                oImport.TypeDonnees = TypeDonnees.RevenuELRETRA Then
                    If IsCreancesExistantes() = False Then e.Cancel = True
                End If

                ' The same visible-row and selection test is run again after the checks above,
                ' with the same message.
                If grdPreview.Rows.VisibleRowCount = 0 OrElse GetNbSelection() = 0 Then
                    e.Cancel = True
                    MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectionHote"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                ' The shortcut-creation button is hidden for Fiche, Bourse, AideELRETRA and
                ' RevenuELRETRA imports and shown for the other types.
                cmdCreationRaccourci.Visible = Not (oImport.TypeDonnees = TypeDonnees.Fiche OrElse _
                                                  oImport.TypeDonnees = TypeDonnees.Bourse OrElse _
                                                  oImport.TypeDonnees = TypeDonnees.AideELRETRA OrElse _
                                                  oImport.TypeDonnees = TypeDonnees.RevenuELRETRA)

            End If


      End Select
    Catch ex As Exception
      ' Any exception in any step keeps the wizard on the current page and re-enables Next. This
      ' also covers the case where Next was disabled during the step-0 file read.
      MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      e.Cancel = True
      EnabledSuivant = True
    End Try
  End Sub
#End Region

#Region "IfrmMain"
  ''' <summary>
  ''' The labels receive the cptFiche counters as mapped here: NonReconnue goes to the "existing"
  ''' label and Update goes to the "recognised" label.
  ''' </summary>
  Public Sub ActualiserCompteurPreview()
    lblNbFicheExistante.Text = cptFiche.NonReconnue.ToString
    lblNbFicheDoublon.Text = cptFiche.Doublon.ToString
    lblNbFicheNouvelle.Text = cptFiche.Insert.ToString
    lblNbFicheReconnue.Text = cptFiche.Update.ToString

  End Sub

  ''' <summary>
  ''' The method scans the chosen association grid and returns the first row whose Selection text
  ''' equals Valeur, ignoring case. It returns the row's first cell when ReturnId is True and the
  ''' second cell otherwise. For example, with a row ("12", "3A", "3a") and Valeur "3A", it returns
  ''' "12". An empty Valeur, or no match, gives an empty string.
  ''' </summary>
  Public Function GetAssoValue(ByVal eGrille As GrilleAssociation, ByVal Valeur As String, Optional ByVal ReturnId As Boolean = True) As String
        If Valeur = String.Empty Then Return Valeur
        Dim uGrille As UltraWinGrid.UltraGrid = GetGrilleAssociation(eGrille)
        Dim uRow As UltraWinGrid.UltraGridRow = Nothing
        For Each uRow In uGrille.Rows
            If uRow.Cells("Selection").Text.ToLower = Valeur.ToLower Then
                If ReturnId Then
                    Return uRow.Cells(0).Text
                Else
                    Return uRow.Cells(1).Text
                End If
            End If
        Next
        Return String.Empty
  End Function

  ''' <summary>
  ''' This two-key variant needs both Selection and Selection2 to match, ignoring case. If either
  ''' key is empty it returns an empty string without scanning the grid.
  ''' </summary>
  Public Function GetAssoValue(ByVal eGrille As GrilleAssociation, ByVal Valeur As String, ByVal Valeur2 As String, Optional ByVal ReturnId As Boolean = True) As String
        If Valeur = String.Empty OrElse Valeur2 = String.Empty Then Return String.Empty
        Dim uGrille As UltraWinGrid.UltraGrid = GetGrilleAssociation(eGrille)
        Dim uRow As UltraWinGrid.UltraGridRow = Nothing
        For Each uRow In uGrille.Rows
            If uRow.Cells("Selection").Text.ToLower = Valeur.ToLower AndAlso uRow.Cells("Selection2").Text.ToLower = Valeur2.ToLower Then
                If ReturnId Then
                    Return uRow.Cells(0).Text
                Else
                    Return uRow.Cells(1).Text
                End If
            End If
        Next
        Return String.Empty
  End Function

  ''' <summary>
  ''' The method finds the default-value row whose Name matches FieldName, ignoring case. If that
  ''' row's Selection text is empty it returns an empty string; otherwise it returns the cell's
  ''' Value rather than its display text. For example, a combo showing a label returns the
  ''' underlying value, converted to String. It also returns an empty string when no row matches.
  ''' </summary>
  Public Function GetDefautValue(ByVal FieldName As String) As String
    Dim uRow As UltraWinGrid.UltraGridRow = Nothing
    Dim Selection As String = String.Empty

    For Each uRow In grdDefautValue.Rows
      If uRow.Cells("Name").Text.ToLower = FieldName.ToLower Then
        Selection = uRow.Cells("Selection").Text
        Return IIf(Selection = String.Empty, Selection, uRow.Cells("Selection").Value)
      End If
    Next
    Return String.Empty

  End Function

  ''' <summary>
  ''' Mode and Tarif are outputs passed ByRef. They are set from the first row whose Regime_Id text
  ''' equals Regime_Id exactly, a case-sensitive comparison. If no row matches, the caller's values
  ''' are left unchanged.
  ''' </summary>
  Public Sub GetRegimeModeTarif(ByVal Regime_Id As String, ByRef Mode As Integer, ByRef Tarif As Integer)
    Dim uRow As UltraWinGrid.UltraGridRow = Nothing
    For Each uRow In grdRegimeModeTarif.Rows
      If uRow.Cells("Regime_Id").Text = Regime_Id Then
        Mode = uRow.Cells("Mode").Value
        ' The Tarif cell may be DBNull, so it goes through Convert.SiDbNull with
        ' RetourDbNull.Numerique before it is assigned to the Integer.
        Tarif = Convert.SiDbNull(uRow.Cells("Tarif").Value, RetourDbNull.Numerique)
        Exit Sub
      End If
    Next
  End Sub

  Public Sub SetActiveForm(ByVal frm As Object)
  End Sub
  Public Sub SetStatusMessage(ByVal Message As String)
    ' The status text is forwarded to the main form's status bar through fMain.
    fMain.StatusBarTexte = Message
  End Sub

  Public Sub ModeControl(ByVal bSaisie As Boolean)

  End Sub


#End Region

End Class
