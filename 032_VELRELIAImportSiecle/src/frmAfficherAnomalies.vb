' Shows the anomalies found while importing a Siècle file, in a read-only two-band grid bound to
' the shared oImport.DataSetHotesNonTraites. Loading binds the grid and then sets its captions,
' widths and styles. Printing copies the HotesNonTraites and Doublon tables into a new DataSet,
' writes it with its schema to an XML file named after report 5600, and opens the Crystal form for
' that report with a title built from the source file name.
Imports VELRELIA.Affichage
Imports VELRELIA.Global.Variables

Public Class frmAfficherAnomalies
    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

#Region "Imprimer"
    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        Dim Ds_Impr As DataSet = New DataSet

        'on prend toutes les lignes du grid, impression de toutes les lignes
        'pour cela il faut garder la structure du grid
        Ds_Impr.Tables.Add(CType(Me.grdHotesNonTraites.DataSource, DataSet).Tables("HotesNonTraites").Copy) 'il faut le COPY sinon, ca supprime la table du dataset.
        ' Copy gives detached tables, since a DataTable already owned by the grid's DataSet cannot
        ' be added to a second DataSet.
        Ds_Impr.Tables.Add(CType(Me.grdHotesNonTraites.DataSource, DataSet).Tables("Doublon").Copy) 'il faut le COPY sinon, ca supprime la table du dataset.

        Dim NumEtat As Integer
        Dim FichierXml As String
        Dim PromptEdit As String

        'l'impression est inscrire puis mise à jour dans Promptedit
        '#IMPRESSION INSCRIPTION
        PromptEdit = String.Empty

        '#IMPRESSION TABLEAU
        NumEtat = 5600
        ' The file name comes from the report number, so this gives EditionDir\5600.xml.
        FichierXml = EditionDir & "\" & NumEtat.ToString & ".xml"

        'Titre01 Etab Annee Incription
        PromptEdit = "Liste des anomalies du fichier Siècle" & ControlChars.NewLine
        PromptEdit = PromptEdit & oImport.FichierEleves_Source

        ' A failure in deleting, writing or opening the report lands in the Catch and only shows
        ' its message, so no report is displayed.
        Try
            ' Any earlier export is removed first, so the report never sees data from a previous
            ' run.
            If System.IO.File.Exists(FichierXml) Then System.IO.File.Delete(FichierXml)
            ' WriteSchema stores the column definitions with the rows, so their types are kept
            ' when the XML is read.
            Ds_Impr.WriteXml(FichierXml, XmlWriteMode.WriteSchema)

            Dim Frm As New Crystal.frmCrystal
            Frm.PrintEtat(NumEtat, oImport.Etab_Id, PromptEdit)
            Frm.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    Private Sub frmAfficherAnomalies_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SelectListeHotesNonTraites()

    End Sub

    Private Sub grdHotesNonTraites_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdHotesNonTraites.BeforeCellActivate
        ' Cancelling every activation keeps cells from being edited, while single row selection
        ' still works.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' oImport.DataSetHotesNonTraites must be filled before the form loads, because the layout code
    ''' that follows needs both bands and their named columns.
    ''' </summary>
    Private Sub SelectListeHotesNonTraites()
        Me.grdHotesNonTraites.DataSource = oImport.DataSetHotesNonTraites

        ModifGridListeHotesNonTraites()

        Cursor.Current = Curseur(Curseurs.Flèche) 'on reinitialise le curseur.
    End Sub

    Private Sub ModifGridListeHotesNonTraites()
        Dim BandH As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.grdHotesNonTraites.Bands(0)
        Dim BandE As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.grdHotesNonTraites.Bands(1)

        Dim i As Integer = 0

        'libellé ds la langue
        For i = 0 To BandH.Columns.Count - 1
            ' The caption key is the form name plus the lower-cased column key, for example
            ' "frmAfficherAnomalies.raison".
            BandH.Columns(i).Header.Caption = rmLibelle.GetObject(Me.Name & "." & BandH.Columns(i).Key.ToLower)
        Next
        For i = 0 To BandE.Columns.Count - 1
            BandE.Columns(i).Header.Caption = rmLibelle.GetObject(Me.Name & "." & BandE.Columns(i).Key.ToLower)
        Next

        BandE.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        Me.grdHotesNonTraites.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        Me.grdHotesNonTraites.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        Me.grdHotesNonTraites.Pyjama(BandH, "Hote_Elenom")
        Me.grdHotesNonTraites.Pyjama(BandE, "Hote_Elenom")

        ' NumLigneHNT is only hidden on screen, so it stays in the data and in the printed copy.
        BandH.Columns("NumLigneHNT").Hidden = True
        BandE.Columns("NumLigneHNT").Hidden = True

        BandH.Columns("hoteInfos_Elenoet").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandE.Columns("hoteInfos_Elenoet").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        BandH.Columns("Hote_Elenom").Width = 130
        BandH.Columns("Hote_Elepre").Width = 130
        BandH.Columns("Hote_Naissance").Width = 60
        BandH.Columns("HoteInfos_Ine").Width = 85
        BandH.Columns("HoteInfos_Elenoet").Width = 60
        ' Raison exists only in the first band and Source only in the second, so each column key
        ' must match its own table.
        BandH.Columns("Raison").Width = 350

        BandE.Columns("Hote_Elenom").Width = 130
        BandE.Columns("Hote_Elepre").Width = 130
        BandE.Columns("Hote_Naissance").Width = 60
        BandE.Columns("HoteInfos_Ine").Width = 85
        BandE.Columns("HoteInfos_Elenoet").Width = 60
        BandE.Columns("Source").Width = 100

        BandH.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        BandH.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        BandE.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        BandE.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

        BandH.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
        BandH.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        BandE.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
        BandE.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted

    End Sub
End Class
