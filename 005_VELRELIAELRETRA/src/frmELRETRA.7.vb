' Lays out the two-band grid of past constatations, marks reconstatations with an image, and from
' the selected row either reprints a duplicata or regenerates the transfer file. Both of those
' actions move from a detail row up to its header row and read the establishment, period and
' constat number there. They then call EditionBordereauConstat to rebuild the data set. The
' reprint writes that data set to an XML file in Variables.EditionDir, named after the report id,
' before frmCrystal prints it. ChargeTabEdition sets defaults on the edition sub-tabs, loads the
' printer list and re-enables the tabs through ModeControlEdition.
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Crystal
Imports VELRELIA.Database
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.DataClass.ELRETRA
Imports VELRELIA.Graphisme
Imports VELRELIA.Message
Imports VELRELIA.Passe
Imports VELRELIA.Ressources
Imports VELRELIA.Validation
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports System.IO
Imports VELRELIA.Conversion
Imports Infragistics.Win

Partial Public Class frmELRETRA
	Inherits FormTS

#Region "Declaration des variables"

#Region "Onglet Edition"

       ''' <summary>
       ''' Must run after grdHistoConstat has a DataSet with a "Constatations" table bound, since
       ''' the first step casts the DataSource and reads that table by name; the column keys below
       ''' must all exist in bands 0 and 1 or the indexer throws.
       ''' </summary>
       Private Sub ModifGridHistoConstat()

           ' DataColumnCollection.Contains ignores case, so the guard also matches a column
           ' already named "Is_Reconstat"; the added column is typed as a byte array so it can
           ' hold the image that the loop below inserts, and the guard keeps a second call from
           ' adding it twice.
           If CType(grdHistoConstat.DataSource, DataSet).Tables("Constatations").Columns.Contains("is_reconstat") = False Then
               CType(grdHistoConstat.DataSource, DataSet).Tables("Constatations").Columns.Add("is_reconstat", GetType(Byte()))
           End If

           Dim UltraGridBandHeader As UltraGridBand = grdHistoConstat.Bands(0) 'entete
           Dim UltraGridBandDetail As UltraGridBand = grdHistoConstat.Bands(1) 'detail (non deductible)
           Dim UltraGridColumn As UltraGridColumn
           Dim UltraGridRow As UltraGridRow


           ' Each caption is looked up in the label resources under "<form name>.<column key>", so
           ' renaming a column key also needs a matching resource entry.
           For Each UltraGridColumn In UltraGridBandHeader.Columns
               UltraGridColumn.Header.Caption = rmLibelle.GetString(Me.Name & "." & UltraGridColumn.Key)
           Next

           For Each UltraGridColumn In UltraGridBandDetail.Columns
               UltraGridColumn.Header.Caption = rmLibelle.GetString(Me.Name & "." & UltraGridColumn.Key)
           Next

           ' These columns stay in the data because later code reads them from the selected row:
           ' the establishment number and date for the print title, Constat_Reconstat for the
           ' image and report choice, and Constat_Filtre for the report filter.
           UltraGridBandHeader.Columns("EtabInfos_Num_Etab").Hidden = True
           UltraGridBandHeader.Columns("Constat_Id").Hidden = True
           UltraGridBandHeader.Columns("Constat_Date_Heure").Hidden = True
           UltraGridBandHeader.Columns("Constat_Reconstat").Hidden = True

           ' The establishment column is shown only when the history establishment combo offers
           ' more than one row; with one row or none it is hidden.
           UltraGridBandHeader.Columns("Etab_Id").Hidden = (cboHistoEtab.Rows.Count <= 1)
           UltraGridBandHeader.Columns("Constat_Filtre").Hidden = True
           UltraGridBandDetail.Columns("Constat_Id").Hidden = True

           UltraGridBandHeader.Columns("Is_Reconstat").CellAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
           UltraGridBandHeader.Columns("Is_Reconstat").CellAppearance.ImageVAlign = Infragistics.Win.VAlign.Middle
           UltraGridBandHeader.Columns("Is_Reconstat").Editor = New Infragistics.Win.EmbeddableImageRenderer
           ' Gives the image column the visible position held by Total_Arrete, so the reconstat
           ' marker appears just before the totals.
           UltraGridBandHeader.Columns("Is_Reconstat").Header.VisiblePosition = UltraGridBandHeader.Columns("Total_Arrete").Header.VisiblePosition


           ' Both id columns show their text through shared value lists, and the drop-down button
           ' appears only on the active cell; the print title later reads their Text, which is the
           ' displayed label, not the id.
           UltraGridBandHeader.Columns("Etab_Id").ValueList = modFonctions.ListEtab
           UltraGridBandHeader.Columns("Etab_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
           UltraGridBandHeader.Columns("Etab_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
           UltraGridBandHeader.Columns("Periode_Id").ValueList = modFonctions.ListPeriode
           UltraGridBandHeader.Columns("Periode_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
           UltraGridBandHeader.Columns("Periode_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

           UltraGridBandHeader.Columns("Constat_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

           UltraGridBandHeader.Columns("Total_Arrete").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
           UltraGridBandHeader.Columns("Total_A_Verser").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
           UltraGridBandHeader.Columns("Total_Du_Par").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

           UltraGridBandDetail.Columns("Constat_Total_Forfait").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
           UltraGridBandDetail.Columns("Constat_Total_RO").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
           UltraGridBandDetail.Columns("Constat_Total_Bourse").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
           UltraGridBandDetail.Columns("Constat_Total_Aide_Avant_RP").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
           UltraGridBandDetail.Columns("Constat_Total_RP").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
           UltraGridBandDetail.Columns("Constat_Total_Aide_Apres_RP").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
           UltraGridBandDetail.Columns("Constat_Total_A_Verser").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
           UltraGridBandDetail.Columns("Constat_Total_Du_Par").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
           UltraGridBandDetail.Columns("Constat_Total_Non_Deductible").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

           ' The mask takes an optional minus sign, up to eight integer digits and two decimals,
           ' so a value such as -12345678.90 fits and a ninth integer digit does not.
           UltraGridBandHeader.Columns("Total_Arrete").MaskInput = "-nnnnnnnn.nn"
           UltraGridBandHeader.Columns("Total_A_Verser").MaskInput = "-nnnnnnnn.nn"
           UltraGridBandHeader.Columns("Total_Du_Par").MaskInput = "-nnnnnnnn.nn"

           UltraGridBandDetail.Columns("Constat_Total_Forfait").MaskInput = "-nnnnnnnn.nn"
           UltraGridBandDetail.Columns("Constat_Total_RO").MaskInput = "-nnnnnnnn.nn"
           UltraGridBandDetail.Columns("Constat_Total_Bourse").MaskInput = "-nnnnnnnn.nn"
           UltraGridBandDetail.Columns("Constat_Total_Aide_Avant_RP").MaskInput = "-nnnnnnnn.nn"
           UltraGridBandDetail.Columns("Constat_Total_RP").MaskInput = "-nnnnnnnn.nn"
           UltraGridBandDetail.Columns("Constat_Total_Aide_Apres_RP").MaskInput = "-nnnnnnnn.nn"
           UltraGridBandDetail.Columns("Constat_Total_A_Verser").MaskInput = "-nnnnnnnn.nn"
           UltraGridBandDetail.Columns("Constat_Total_Du_Par").MaskInput = "-nnnnnnnn.nn"
           UltraGridBandDetail.Columns("Constat_Total_Non_Deductible").MaskInput = "-nnnnnnnn.nn"

           grdHistoConstat.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

           UltraGridBandHeader.Columns("Constat_Date_Heure_Lib").Width = 100
           UltraGridBandHeader.Columns("Etab_Id").Width = 160
           UltraGridBandHeader.Columns("Periode_Id").Width = 190
           UltraGridBandHeader.Columns("Constat_Num").Width = 90
           UltraGridBandHeader.Columns("Is_Reconstat").Width = 95

           UltraGridBandHeader.Columns("Total_Arrete").Width = 80
           UltraGridBandHeader.Columns("Total_A_Verser").Width = 140
           UltraGridBandHeader.Columns("Total_Du_Par").Width = 123

           UltraGridBandDetail.Columns("Constat_Total_Forfait").Width = 86
           UltraGridBandDetail.Columns("Constat_Total_RO").Width = 82
           UltraGridBandDetail.Columns("Constat_Total_Bourse").Width = 82
           UltraGridBandDetail.Columns("Constat_Total_Aide_Avant_RP").Width = 82
           UltraGridBandDetail.Columns("Constat_Total_RP").Width = 88
           UltraGridBandDetail.Columns("Constat_Total_Aide_Apres_RP").Width = 82
           UltraGridBandDetail.Columns("Constat_Total_A_Verser").Width = 110
           UltraGridBandDetail.Columns("Constat_Total_Du_Par").Width = 100
           UltraGridBandDetail.Columns("Constat_Total_Non_Deductible").Width = 85

           grdHistoConstat.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
           grdHistoConstat.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
           ' Only top-level header rows are visited. A row whose Constat_Reconstat converts to
           ' True gets the resource image in its Is_Reconstat cell; every other row has the cell
           ' cleared to DBNull so no stale image remains after a reload.
           For Each UltraGridRow In grdHistoConstat.Rows
               If CBool(UltraGridRow.Cells.Item("Constat_Reconstat").Value) Then
                   grdHistoConstat.InsertCellImage(UltraGridRow.Cells("Is_Reconstat"), Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
               Else
                   UltraGridRow.Cells("Is_Reconstat").Value = DBNull.Value
               End If
           Next
           ' Commits the cell values just written back to the bound DataSet before the grid is
           ' restyled.
           grdHistoConstat.UpdateData()
           grdHistoConstat.Pyjama()
       End Sub

       Private Sub InitGridHisto()
           grdHistoConstat.Clear()
       End Sub


       'Permet de generer l'impression du constat sélectionné en duplicata
       Private Sub ImprimeDuplicataConstat()
           Dim UG_Row As UltraGridRow
           Dim Valide As Boolean
           Dim iNumConstat_Etab As Integer
           Dim hConstat As DataSet = Nothing
           Dim htParameterValue As Hashtable
           Dim iIdProgammeEtat As Integer
           Dim sNumFacture As String
           Dim sTitre As String
           Dim imageName As String

           ' Needs at least one selected row, otherwise indexing Selected.Rows throws; selecting a
           ' detail row is accepted and replaced by its header row, which carries all the cells
           ' read below.
           UG_Row = grdHistoConstat.Selected.Rows(0)
           If UG_Row.HasParent Then UG_Row = UG_Row.ParentRow

           System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

           htParameterValue = New Hashtable

           ' The two flags are read from the parameter list and converted to Boolean; the same
           ' hashtable goes both to EditionBordereauConstat and to the report, so both see the
           ' same settings.
           htParameterValue.Add("bUseStagiaire", CBool(Variables.ListParametre.Item("UseStagiaire").Parametre_Valeur))
           htParameterValue.Add("bUseCJ", CBool(Variables.ListParametre.Item("UseCarteJetable").Parametre_Valeur))
           imageName = Variables.EditionDir & "\" & (1116).ToString & ".xml"

           ' Report 1111 is the ordinary constatation; the branch below switches to 1112 for a
           ' reconstatation, and that id also names the XML file and picks the report printed.
           iIdProgammeEtat = 1111

           sTitre = UG_Row.Cells("EtabInfos_Num_Etab").Value & " - "
           sTitre &= VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iIdProgammeEtat)
           If CBool(UG_Row.Cells("Constat_Reconstat").Value) Then
               iIdProgammeEtat = 1112
               iNumConstat_Etab = 1
               ' The title shows the stored constat number minus one, so a row whose Constat_Num
               ' reads 3 is titled "Reconstatation n°2".
               Integer.TryParse(UG_Row.Cells("Constat_Num").Text, iNumConstat_Etab)
               sTitre = sTitre & vbCrLf & "Reconstatation n°" & CStr(iNumConstat_Etab - 1) & " du " & UG_Row.Cells("Constat_Date_Heure").Text
           Else
               sTitre = sTitre & vbCrLf & "Constatation du " & UG_Row.Cells("Constat_Date_Heure").Text
           End If
           sTitre = sTitre & vbCrLf & "-- DUPLICATA --"

           sTitre = sTitre & vbCrLf & "Période " & UG_Row.Cells("Periode_Id").Text
           sTitre = sTitre & vbCrLf & UG_Row.Cells("Etab_Id").Text

           sNumFacture = ""


           ' The number passed to the edition is the stored Constat_Num itself, not the reduced
           ' value shown in the title.
           iNumConstat_Etab = CInt(UG_Row.Cells("Constat_Num").Value)
           Valide = False
           Variables.fMain.ProgressBar.Visible = True

           ' Runs with Valide set to False and an empty invoice number; the progress bar is shown
           ' only for the length of this call.
           hConstat = EditionBordereauConstat(CInt(UG_Row.Cells("Etab_Id").Value), CInt(UG_Row.Cells("Periode_Id").Value), sTitre, sNumFacture, iNumConstat_Etab, Valide, htParameterValue)

           Variables.fMain.ProgressBar.Visible = False

           ' A null result or an empty first table ends with an information message, and no XML
           ' file is written and no report is opened.
           If hConstat Is Nothing OrElse hConstat.Tables(0).Rows.Count = 0 Then
               MsgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
           Else

               Try
                   imageName = Variables.EditionDir & "\"

                   imageName = imageName & iIdProgammeEtat.ToString & ".xml"
                   ' Any previous file for the same report id is removed first, so the report
                   ' never reads data left over from an earlier print.
                   If File.Exists(imageName) Then
                       File.Delete(imageName) ' delete any existing file
                   End If
                   ' WriteSchema stores the table structure and column types along with the rows,
                   ' so the file can be read back without a separate schema.
                   hConstat.WriteXml(imageName, XmlWriteMode.WriteSchema)
                   Dim editor As New frmCrystal(cboImprimante.PrinterName)

                   ' The report gets its id, the establishment, the built title, the row's
                   ' Constat_Filtre text and the parameter hashtable; the printer chosen in
                   ' cboImprimante is passed when the viewer is created.
                   editor.PrintEtat(iIdProgammeEtat, CInt(UG_Row.Cells("Etab_Id").Value), sTitre, CStr(UG_Row.Cells("Constat_Filtre").Value), htParameterValue)

                   ' The viewer is modal, so Dispose runs only after the user closes it.
                   editor.ShowDialog()
                   editor.Dispose()


               Catch ex As Exception

                   ' A failure while writing the file or printing is shown to the user and not
                   ' rethrown, so the cursor is still reset afterwards.
                   MsgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               End Try
           End If


           System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.FlecheClassique)

       End Sub



       'Permet de générer le fichier de transfert en GFC
       'Pour une seule facture seulement (celle qui est sélectionné)
       Private Sub RegenererDiskTransfert()
           Dim UG_Row As UltraGridRow
           Dim Valide, bFichierRolmreCree As Boolean
           Dim iNumConstat_Etab As Integer
           Dim hConstat As DataSet = Nothing
           Dim sNumFacture As String
           Dim htParameterValue As Hashtable

           ' Same row rules as the duplicata print: a selected row is required, and a detail row
           ' is replaced by its header row.
           UG_Row = grdHistoConstat.Selected.Rows(0)
           If UG_Row.HasParent Then UG_Row = UG_Row.ParentRow

           System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

           sNumFacture = ""

           iNumConstat_Etab = CInt(UG_Row.Cells("Constat_Num").Value)
           Valide = False

           htParameterValue = New Hashtable
           Variables.fMain.ProgressBar.Visible = True


           ' Rebuilds the data set with an empty title and an empty parameter hashtable, since no
           ' report is printed here; only the data set is needed.
           hConstat = EditionBordereauConstat(CInt(UG_Row.Cells("Etab_Id").Value), CInt(UG_Row.Cells("Periode_Id").Value), "", sNumFacture, iNumConstat_Etab, Valide, htParameterValue)


           Variables.fMain.ProgressBar.Visible = False
           If hConstat Is Nothing OrElse hConstat.Tables(0).Rows.Count = 0 Then
               MsgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
           Else

               bFichierRolmreCree = False
               ' The "bRolmre" setting, False when absent, chooses the format: ROLMRE when set,
               ' otherwise GFC, which also takes the establishment number from the first row of
               ' the first returned table.
               If CBool(Variables.ConfigTS.Value("bRolmre", False)) Then
                   bFichierRolmreCree = modFonctions.CreationFichierROLMRE(CInt(UG_Row.Cells("Periode_Id").Value), CInt(UG_Row.Cells("Etab_Id").Value), CStr(UG_Row.Cells("Constat_Num").Value), hConstat, True)
               Else
                   bFichierRolmreCree = modFonctions.CreationFichierGFC(CInt(UG_Row.Cells("Periode_Id").Value), CInt(UG_Row.Cells("Etab_Id").Value), CStr(hConstat.Tables(0).Rows(0).Item("EtabInfos_Num_Etab")), CStr(UG_Row.Cells("Constat_Num").Value), hConstat)
               End If

               ' Both creators return a Boolean, and only that result decides between the success
               ' message and the error message.
               If bFichierRolmreCree Then
                   MsgBox.Show("Regénération du fichier réalisée avec succès", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
               Else
                   MsgBox.Show("Une erreur est survenue lors de la regénération du fichier.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               End If
           End If


           System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.FlecheClassique)


       End Sub
#End Region

       ''' <summary>
       ''' With Saisie True every tab except the selected one is disabled so the user cannot leave
       ''' the tab during entry; with False every tab is enabled again. The selected tab is always
       ''' enabled.
       ''' </summary>
       Private Sub ModeControlEdition(ByVal Saisie As Boolean)
           Dim Tab As UltraTab
           For Each Tab In tabEdition.Tabs
               If Tab.Selected Then
                   Tab.Enabled = True
               Else
                   Tab.Enabled = Not Saisie
               End If
           Next

           ' The branches are keyed by sub-tab and hold no statements, so only the enabling above
           ' has any effect.
           Select Case tabEdition.SelectedTab.Key
               Case "Constat"

               Case "Avis"

               Case "BourSubvRap"

               Case "GestionFinanciere"

               Case "Contentieux"

           End Select

       End Sub

       ''' <summary>
       ''' Loads whichever edition sub-tab is selected and leaves all tabs enabled.
       ''' </summary>
       Private Sub ChargeTabEdition()
           ' Marks the selected sub-tab through its Tag before its page is loaded.
           tabEdition.SelectedTab.Tag = True

           ' Applies the Visu_Information right to the whole Editions tab of tabELRETRA before any
           ' sub-page is filled.
           Autorisation.AccesTab(Droit.Visu_Information, tabELRETRA.Tabs("Editions"))

           ' Any option group with nothing checked (index -1) gets its first option, so each page
           ' starts with one edition chosen.
           If Me.optEditionConstat.CheckedIndex = -1 Then optEditionConstat.CheckedIndex = 0
           If Me.optEditionAvis.CheckedIndex = -1 Then optEditionAvis.CheckedIndex = 0
           If Me.optEditionBourSubvRap.CheckedIndex = -1 Then Me.optEditionBourSubvRap.CheckedIndex = 0
           If Me.optEditionGestionFinance.CheckedIndex = -1 Then Me.optEditionGestionFinance.CheckedIndex = 0
           If Me.optEditionContentieux.CheckedIndex = -1 Then Me.optEditionContentieux.CheckedIndex = 0

           Select Case tabEdition.SelectedTab.Key
               ' Only the Constat case leaves the print button caption unchanged here; each other
               ' case sets it to "Imprimer" before loading its page.
               Case "Constat"
                   ChargeTabPageEditionConstat()

               Case "Avis"
                   cmdImprimer.SetText = "Imprimer"
                   ChargeTabPageEditionAvis()

               Case "BourSubvRap"
                   cmdImprimer.SetText = "Imprimer"
                   ChargeTabPageEditionBourSubvRap()

               Case "GestionFinance"
                   cmdImprimer.SetText = "Imprimer"
                   ChargeTabPageEditionGestionFinance()

               Case "Contentieux"
                   cmdImprimer.SetText = "Imprimer"
                   ChargeTabPageEditionContentieux()

           End Select


           ' The printer list is loaded after the page is filled, and ModeControlEdition(False)
           ' then enables every edition tab again.
           cboImprimante.Charger()
           ModeControlEdition(False)

       End Sub

#End Region

   End Class
