' Shows the keys lent to one host, the doors each key family opens, and prints a key-loan
' attestation or a key-return request for that host. The caller sets the establishment and host
' properties; changing tabs then calls ChargeClef, which loads a page once and marks it in the
' tab's Tag until ResetTab clears the marks. Selecting a key row reloads the door grid for that
' key's family. Both print buttons build the same query, narrowed to the ticked rows by
' FiltreSelectionPret, and pass the result to EditionHoteClef, which writes an XML file and opens
' the report form.
Imports VELRELIA.Ressources
Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports VELRELIA.DataClass
Imports VELRELIA.Affichage
Imports VELRELIA.Crystal

Public Class TS_HoteClef
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Passed to PrintEtat as the establishment for both printed documents.
    ''' </summary>
    Public Property Etab_Id() As Integer
        Set(ByVal value As Integer)
            _Etab_Id = value
        End Set
        Get
            Return _Etab_Id
        End Get
    End Property

    Public Property Hote_EleCom() As VELRELIA.Global.TypeHote
        Set(ByVal value As VELRELIA.Global.TypeHote)
            _Hote_EleCom = value
        End Set
        Get
            Return _Hote_EleCom
        End Get
    End Property

    ''' <summary>
    ''' Concatenated into every WHERE clause in this control, so it must be set before a tab is
    ''' loaded or a document is printed.
    ''' </summary>
    Public Property Hote_Id() As Integer
        Set(ByVal value As Integer)
            _Hote_Id = value
        End Set
        Get
            Return _Hote_Id
        End Get
    End Property

    ''' <summary>
    ''' Sent to frmAttribuerClef as the holder's name when the loan dialog opens.
    ''' </summary>
    Public Property Hote_NomPrenom() As String
        Set(ByVal value As String)
            _Hote_NomPrenom = value
        End Set
        Get
            Return _Hote_NomPrenom
        End Get
    End Property

    Public Property Hote_Regime() As Integer
        Set(ByVal value As Integer)
            _Hote_Regime = value
        End Set
        Get
            Return _Hote_Regime
        End Get
    End Property

    ''' <summary>
    ''' Read only by ValideControlCles. A new value takes effect the next time a page is loaded, not
    ''' at once.
    ''' </summary>
    Public Property Hote_Fiche_Bloque() As Boolean
        Set(ByVal value As Boolean)
            _Hote_Fiche_Bloque = value
        End Set
        Get
            Return _Hote_Fiche_Bloque
        End Get
    End Property

    ''' <summary>
    ''' Messages and column captions come from named resources in the Ressources assembly. Captions
    ''' are looked up as "TS_HoteClef." followed by the grid column key.
    ''' </summary>
    Dim rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSClef", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSClef", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Private _Etab_Id As Integer
    Private _Hote_EleCom As VELRELIA.Global.TypeHote
    Private _Hote_Id As Integer
    ''' <summary>
    ''' Starts as an empty string, so the loan dialog never receives Nothing when no name was set.
    ''' </summary>
    Private _Hote_NomPrenom As String = ""
    Private _Hote_Regime As Integer
    Private _Hote_Fiche_Bloque As Boolean

    ''' <summary>
    ''' The tab handler is attached only at run time, so the designer never runs database queries.
    ''' </summary>
    Private Sub TS_HoteClef_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            AddHandler tabCle.SelectedTabChanged, AddressOf tabCle_SelectedTabChanged
        End If
    End Sub

    Private Sub tabCle_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' A Tag of Nothing (first visit) or False (after ResetTab) means the page still needs
        ' loading. ChargeClef sets the Tag to True, so returning to a loaded tab does not query
        ' again.
        If tabCle.SelectedTab.Tag Is Nothing Or Not tabCle.SelectedTab.Tag Then
            ChargeClef()
        End If
    End Sub


    ''' <summary>
    ''' The value read is the key's family id, not its key id. With no row selected, -1 is sent, so
    ''' the door grid is refilled for that id instead of still showing the doors of the previous
    ''' key.
    ''' </summary>
    Private Sub grdHoteClef_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdHoteClef.AfterSelectChange
        Dim iClefId As Integer

        If grdHoteClef.Selected.Rows.Count > 0 Then
            iClefId = grdHoteClef.Selected.Rows(0).Cells("FamilleClef_Id").Value
        Else
            iClefId = -1
        End If

        SelectHoteClefPorte(iClefId)
    End Sub

    ''' <summary>
    ''' Preselects the first selected key, if any, in the loan dialog. After the modal dialog
    ''' closes, the key list is reloaded so changes show. That reload also ticks every row again and
    ''' reselects the first row.
    ''' </summary>
    Private Sub cmdHoteClefDetailPret_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHoteClefDetailPret.Click
        Dim frm As frmAttribuerClef

        frm = New frmAttribuerClef(False)
        If grdHoteClef.Selected.Rows.Count > 0 Then
            frm.Clef_Id_Depart = grdHoteClef.Selected.Rows(0).Cells("Clef_Id").Value
        End If

        frm.NomPrenom = _Hote_NomPrenom
        frm.Hote_Id = _Hote_Id

        frm.ShowDialog()

        SelectHoteClef()
    End Sub

    ''' <summary>
    ''' Edition number 704 picks the report and names the files it uses: 704_Attestation.rtf and
    ''' 704_AttestationVisa.rtf for the text blocks, and 704.xml for the data.
    ''' </summary>
    Private Sub cmdEditionHoteClefAttestation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionHoteClefAttestation.Click
        Cursor.Current = Curseur(Curseurs.Sablier)

        Dim dsEdition As DataSet
        Dim sSqlString, sSqlOrderBy As String
        Dim sEditionDir As String
        Dim sEditionFile As String
        Dim sTitre As String
        Dim iNumEdition As Integer
        Dim hTab As Hashtable
        Dim fAttestation As VELRELIA.IO.FileRW
        Dim fVisa As VELRELIA.IO.FileRW

        sEditionDir = Variables.EditionDir & "\"
        sTitre = "ATTESTATION DE PRET DE CLES"

        dsEdition = Nothing
        iNumEdition = 704
        hTab = New Hashtable

        ' Selects one row per loan of this host: holder name and address, key, family, reference
        ' and category. The joins are inner joins, so a loan missing any linked row is left out.
        sSqlString = "  SELECT GCL_Pret.Hote_Id, (Hote_EleNom || ' ' || Hote_ElePre) As Porteur, hoteinfos_ereadr1, hoteinfos_ereadr2, hoteinfos_erecld, hoteinfos_erelcom,"
        sSqlString &= " GCL_Pret.Clef_Id, FamilleClef_Lib, familleclef_reference, CategorieClef_Lib"
        sSqlString &= " FROM GCL_Pret"
        sSqlString &= " INNER JOIN GCL_Clef On GCL_Clef.Clef_Id = GCL_Pret.Clef_Id"
        sSqlString &= " INNER JOIN GCL_FamilleClef On GCL_FamilleClef.FamilleClef_Id = GCL_Clef.FamilleClef_Id"
        sSqlString &= " INNER JOIN GCL_CategorieClef On GCL_CategorieClef.CategorieClef_Id = GCL_FamilleClef.CategorieClef_Id"
        sSqlString &= " INNER JOIN TSF_Hote On TSF_Hote.Hote_Id = GCL_Pret.Hote_Id"
        sSqlString &= " INNER JOIN TSF_HoteInfos On TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id"
        sSqlString &= " WHERE GCL_Pret.Hote_Id = " & _Hote_Id

        ' FiltreSelectionPret always returns text, so the AND clause is always added. With no row
        ' ticked, the query matches no key id of -1.
        Dim sSqlFilters As String = FiltreSelectionPret()

        If sSqlFilters.Length > 0 Then
            sSqlString &= " AND " & sSqlFilters
        End If

        sSqlOrderBy = " ORDER BY GCL_Pret.Hote_Id, FamilleClef_Lib, CategorieClef_Lib"

        sSqlString &= sSqlOrderBy

        ' When the select fails, nothing is shown to the user; only the cursor is restored.
        If Not Variables.BDD.ExecuteSelect(sSqlString, "LettrePretClef", dsEdition) Then
            'Interception erreur
        Else
            ' Both RTF files are read before the empty-result check. Their text goes into the
            ' Hashtable under Content_Rtf and Visa_Rtf for PrintEtat.
            fAttestation = New VELRELIA.IO.FileRW(Variables.EditionDir & "\" & iNumEdition & "_Attestation.rtf")
            hTab.Add("Content_Rtf", fAttestation.ReadText)

            fVisa = New VELRELIA.IO.FileRW(Variables.EditionDir & "\" & iNumEdition & "_AttestationVisa.rtf")
            hTab.Add("Visa_Rtf", fVisa.ReadText)

            sEditionFile = sEditionDir & iNumEdition.ToString & ".xml"

            ' An empty result shows a message and prints nothing.
            If dsEdition Is Nothing OrElse dsEdition.Tables(0).Rows.Count = 0 Then
                MessageBox.Show(rmMessage.GetString("TS_HoteClef.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                EditionHoteClef(iNumEdition, sEditionFile, dsEdition, sTitre, hTab)
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Flèche)
    End Sub

    ''' <summary>
    ''' Same query, ordering and edition number 704 as the attestation, so both documents use one
    ''' report and one 704.xml file. Only the title and the two RTF files differ
    ''' (704_Restitution.rtf, 704_RestitutionVisa.rtf). A change to the query must be made in both
    ''' handlers.
    ''' </summary>
    Private Sub cmdEditionHoteClefRestitution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionHoteClefRestitution.Click
        Cursor.Current = Curseur(Curseurs.Sablier)

        Dim dsEdition As DataSet
        Dim sSqlString, sSqlOrderBy As String
        Dim sEditionDir As String
        Dim sEditionFile As String
        Dim sTitre As String
        Dim iNumEdition As Integer
        Dim hTab As Hashtable
        Dim fRestitution As VELRELIA.IO.FileRW
        Dim fVisa As VELRELIA.IO.FileRW

        sEditionDir = Variables.EditionDir & "\"
        sTitre = "DEMANDE DE RESTITUTION DE CLES"

        dsEdition = Nothing
        iNumEdition = 704
        hTab = New Hashtable

        sSqlString = "  SELECT GCL_Pret.Hote_Id, (Hote_EleNom || ' ' || Hote_ElePre) As Porteur, hoteinfos_ereadr1, hoteinfos_ereadr2, hoteinfos_erecld, hoteinfos_erelcom,"
        sSqlString &= " GCL_Pret.Clef_Id, FamilleClef_Lib, familleclef_reference, CategorieClef_Lib"
        sSqlString &= " FROM GCL_Pret"
        sSqlString &= " INNER JOIN GCL_Clef On GCL_Clef.Clef_Id = GCL_Pret.Clef_Id"
        sSqlString &= " INNER JOIN GCL_FamilleClef On GCL_FamilleClef.FamilleClef_Id = GCL_Clef.FamilleClef_Id"
        sSqlString &= " INNER JOIN GCL_CategorieClef On GCL_CategorieClef.CategorieClef_Id = GCL_FamilleClef.CategorieClef_Id"
        sSqlString &= " INNER JOIN TSF_Hote On TSF_Hote.Hote_Id = GCL_Pret.Hote_Id"
        sSqlString &= " INNER JOIN TSF_HoteInfos On TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id"
        sSqlString &= " WHERE GCL_Pret.Hote_Id = " & _Hote_Id

        Dim sSqlFilters As String = FiltreSelectionPret()

        If sSqlFilters.Length > 0 Then
            sSqlString &= " AND " & sSqlFilters
        End If

        sSqlOrderBy = " ORDER BY GCL_Pret.Hote_Id, FamilleClef_Lib, CategorieClef_Lib"

        sSqlString &= sSqlOrderBy

        If Not Variables.BDD.ExecuteSelect(sSqlString, "LettrePretClef", dsEdition) Then
            'Interception erreur
        Else
            fRestitution = New VELRELIA.IO.FileRW(Variables.EditionDir & "\" & iNumEdition & "_Restitution.rtf")
            hTab.Add("Content_Rtf", fRestitution.ReadText)

            fVisa = New VELRELIA.IO.FileRW(Variables.EditionDir & "\" & iNumEdition & "_RestitutionVisa.rtf")
            hTab.Add("Visa_Rtf", fVisa.ReadText)

            sEditionFile = sEditionDir & iNumEdition.ToString & ".xml"

            If dsEdition Is Nothing OrElse dsEdition.Tables(0).Rows.Count = 0 Then
                MessageBox.Show(rmMessage.GetString("TS_HoteClef.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                EditionHoteClef(iNumEdition, sEditionFile, dsEdition, sTitre, hTab)
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Flèche)
    End Sub

    ''' <summary>
    ''' A double-click runs the loan-dialog button handler, including its reload of the key list.
    ''' </summary>
    Private Sub grdHoteClef_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHoteClef.DoubleClick
        cmdHoteClefDetailPret.PerformClick()
    End Sub

#Region "Cléfs"

#Region "Charge les données"
    Private Sub ChargeTabPageCles()
        SelectHoteClef()
    End Sub
    ''' <summary>
    ''' Lists this host's keys as the UNION of two selects. Loans with Pret_Fin set and on or before
    ''' now get Expire True. Loans with no Pret_Fin, or one later than now, get Expire False. For
    ''' example, an end date of yesterday gives True and a null end date gives False. Selection is
    ''' True in both selects, so every key starts ticked. UNION drops identical rows, so a key with
    ''' two loans in the same state appears once.
    ''' </summary>
    Private Sub SelectHoteClef()
        Cursor.Current = Curseur(Curseurs.Sablier)

        ' Récupération liste des clés du porteur
        Dim sSql As String = "  SELECT True::boolean As Selection, True::Boolean As Expire, GCL_Clef.Clef_Id, GCL_Clef.FamilleClef_Id, FamilleClef_Lib, CategorieClef_Lib"
        sSql &= " FROM GCL_Pret"
        sSql &= vbTab & "INNER JOIN GCL_Clef ON GCL_Pret.Clef_Id = GCL_Clef.Clef_Id"
        sSql &= " " & vbTab & "INNER JOIN GCL_FamilleClef ON GCL_Clef.FamilleClef_Id = GCL_FamilleClef.FamilleClef_Id "
        sSql &= " " & vbTab & "INNER JOIN GCL_CategorieClef ON GCL_CategorieClef.CategorieClef_Id = GCL_FamilleClef.CategorieClef_Id "
        sSql &= " WHERE GCL_Pret.Hote_Id = " & _Hote_Id
        sSql &= " AND (Pret_Fin Is Not Null AND Pret_Fin <= " & VELRELIA.Conversion.Convert.ToDateBDD(Date.Now.ToString) & ")"
        sSql &= " UNION "
        sSql &= " SELECT True::boolean As Selection, False::Boolean As Expire, GCL_Clef.Clef_Id, GCL_Clef.FamilleClef_Id, FamilleClef_Lib, CategorieClef_Lib"
        sSql &= " FROM GCL_Pret"
        sSql &= "   INNER JOIN GCL_Clef ON GCL_Pret.Clef_Id = GCL_Clef.Clef_Id"
        sSql &= "   INNER JOIN GCL_FamilleClef ON GCL_Clef.FamilleClef_Id = GCL_FamilleClef.FamilleClef_Id "
        sSql &= "   INNER JOIN GCL_CategorieClef ON GCL_CategorieClef.CategorieClef_Id = GCL_FamilleClef.CategorieClef_Id "
        sSql &= " WHERE GCL_Pret.Hote_Id = " & _Hote_Id
        sSql &= " AND (Pret_Fin Is Null OR Pret_Fin > " & VELRELIA.Conversion.Convert.ToDateBDD(Date.Now.ToString) & ")"
        sSql &= " ORDER BY FamilleClef_Lib"

        ' Repainting is held off during the fill. Formatting runs only when RempliGrid reports
        ' success.
        grdHoteClef.BeginUpdate()
        If grdHoteClef.RempliGrid(sSql, True, False, False, False) Then
            ModifGridHoteClef()
        End If
        grdHoteClef.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Flèche)
    End Sub
#End Region

#Region "Mise en forme de grid"
    ''' <summary>
    ''' Sets captions from resources and hides the id columns and Expire. It shows expiry as an
    ''' image in an unbound Has_Expired column. Clicks on the text columns select the row, so only
    ''' the Selection check box is edited.
    ''' </summary>
    Private Sub ModifGridHoteClef()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdHoteClef.Bands(0)
        Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Libellés des colonnes
        Dim enumColonne As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band.Columns.GetEnumerator
        Do While enumColonne.MoveNext
            column = enumColonne.Current

            column.Header.Caption = rmLibelle.GetString("TS_HoteClef." & column.Key)
        Loop

        band.ColHeadersVisible = True
        band.Columns("Selection").Header.Caption = ""

        ' Colonnes masquées
        band.Columns("Clef_Id").Hidden = True
        band.Columns("FamilleClef_Id").Hidden = True
        band.Columns("Expire").Hidden = True
        ' The column is created only on the first pass, so a reload does not add a second
        ' Has_Expired column.
        If Not band.Columns.Exists("Has_Expired") Then
            band.Columns.Add("Has_Expired", rmLibelle.GetString("TS_HoteClef.Has_Expired"))
            ' A byte-array column drawn by EmbeddableImageRenderer holds the image that
            ' InsertCellImage places in the cell.
            band.Columns("Has_Expired").DataType = GetType(System.Byte())
            band.Columns("Has_Expired").Width = 60
            band.Columns("Has_Expired").CellAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
            band.Columns("Has_Expired").CellAppearance.ImageVAlign = Infragistics.Win.VAlign.Middle
            band.Columns("Has_Expired").Header.VisiblePosition = 2
            band.Columns("Has_Expired").Editor = New Infragistics.Win.EmbeddableImageRenderer
        End If


        band.Columns("Has_Expired").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        band.Columns("CategorieClef_Lib").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        band.Columns("FamilleClef_Lib").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect


        Dim enumRow As Infragistics.Win.UltraWinGrid.RowEnumerator = grdHoteClef.Rows.GetEnumerator
        Do While enumRow.MoveNext
            row = enumRow.Current

            ' Rows with Expire True show ok2.gif. Other rows get DBNull, which leaves the cell
            ' empty.
            If CBool(row.Cells("Expire").Value) Then
                grdHoteClef.InsertCellImage(row.Cells("Has_Expired"), Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                row.Cells("Has_Expired").Value = DBNull.Value
            End If
        Loop

        ' Commits the image and DBNull values written into the cells above.
        grdHoteClef.UpdateData()

        ' Selecting and activating the first row gives the loan-dialog button a key to read
        ' Clef_Id from.
        If grdHoteClef.Rows.Count > 0 Then
            grdHoteClef.Rows(0).Selected = True
            grdHoteClef.Rows(0).Activate()
        End If

        band.Columns("Selection").Width = 30

        ' EDIT mode lets the user untick keys in Selection; FiltreSelectionPret reads those ticks
        ' when printing.
        grdHoteClef.ModeEdit = VELRELIA.ControlsLook.ModeEdit.EDIT
        grdHoteClef.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        grdHoteClef.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        grdHoteClef.UnSelectRow = False
    End Sub

    ''' <summary>
    ''' Lists the doors that the given key family opens, with each door's building, ordered by door
    ''' and then by building.
    ''' </summary>
    Private Sub SelectHoteClefPorte(ByVal FamilleClef_Id As Integer)

        Cursor.Current = Curseur(Curseurs.Sablier)

        Dim sSql As String

        sSql = " SELECT GCL_Open.Porte_Id, GCL_Porte.Porte_Lib, Batiment_Lib"
        sSql &= " FROM GCL_Open"
        sSql &= vbTab & "INNER JOIN GCL_Porte ON GCL_Open.Porte_Id = GCL_Porte.Porte_Id"
        sSql &= vbTab & "INNER JOIN GCL_Batiment ON GCL_Batiment.Batiment_Id = GCL_Porte.Batiment_Id"
        sSql &= " WHERE GCL_Open.FamilleClef_Id = " & FamilleClef_Id
        sSql &= " ORDER BY Porte_Lib, Batiment_Lib"

        grdHotePorte.BeginUpdate()
        If grdHotePorte.RempliGrid(sSql, True, False, False, False) Then
            ModifGridHotePorte()
        End If
        grdHotePorte.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Flèche)
    End Sub

    ''' <summary>
    ''' Sets the captions from the same resource keys, hides Porte_Id and selects the first door.
    ''' The grid is for display only.
    ''' </summary>
    Private Sub ModifGridHotePorte()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdHotePorte.Bands(0)
        Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing

        ' Libellés des colonnes
        Dim enumColonne As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band.Columns.GetEnumerator
        Do While enumColonne.MoveNext
            column = enumColonne.Current

            column.Header.Caption = rmLibelle.GetString("TS_HoteClef." & column.Key)
        Loop

        band.ColHeadersVisible = True

        ' Colonnes masquées
        band.Columns("Porte_Id").Hidden = True

        If grdHotePorte.Rows.Count > 0 Then
            grdHotePorte.Rows(0).Selected = True
        End If

        grdHotePorte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        grdHotePorte.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        grdHotePorte.UnSelectRow = False
    End Sub

    ''' <summary>
    ''' Deletes any existing XML file, then writes the dataset with its schema to that path. It then
    ''' opens the report form modally for this edition number, establishment, title and RTF blocks.
    ''' Any exception during these steps is shown in a message box and not passed on.
    ''' </summary>
    Private Sub EditionHoteClef(ByVal iNumEdition As Integer, ByVal sEditionFile As String, ByVal dsEdition As DataSet, ByVal sTitre As String, ByVal hTab As Hashtable)
        Try
            If System.IO.File.Exists(sEditionFile) Then
                System.IO.File.Delete(sEditionFile)
            End If

            dsEdition.WriteXml(sEditionFile, System.Data.XmlWriteMode.WriteSchema)

            Dim frmEdition As New VELRELIA.Crystal.frmCrystal

            frmEdition.PrintEtat(iNumEdition, _Etab_Id, sTitre, hTab)

            frmEdition.ShowDialog()

            frmEdition.Dispose()
        Catch exp As Exception
            MessageBox.Show(exp.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an IN list from the rows whose Selection is ticked. bFirst becomes True once one id
    ''' has been added, so later ids are preceded by a comma. For example, ticked keys 12 and 15
    ''' give " (GCL_Pret.Clef_Id) IN (12, 15)". With no key ticked, an "= -1" clause is returned
    ''' instead of an empty IN (), which is not valid SQL.
    ''' </summary>
    Private Function FiltreSelectionPret() As String
        Dim sSql As String = ""
        Dim bFirst As Boolean = False

        sSql &= " (GCL_Pret.Clef_Id) IN ("
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdHoteClef.Rows
            If row.Cells("Selection").Value = True Then
                If bFirst Then sSql &= ", "
                sSql &= row.Cells("Clef_Id").Value
                bFirst = True
            End If
        Next
        sSql &= ")"

        If Not bFirst Then
            Return " GCL_Pret.Clef_Id = -1 "
        Else
            Return sSql
        End If
    End Function

#End Region

#End Region

#Region "Cautions"
    Private Sub ChargeTabPageCautions()
        SelectHoteCautions()
    End Sub
    Private Sub SelectHoteCautions()

    End Sub
#End Region

    ''' <summary>
    ''' The Tag is set before loading, so a page counts as loaded even if its query fails. The page
    ''' is chosen by tab key. ValideControlCles(False) then enables every tab.
    ''' </summary>
    Sub ChargeClef()
        tabCle.SelectedTab.Tag = True

        Select Case tabCle.SelectedTab.Key
            Case "Cles"
                ChargeTabPageCles()
            Case "Cautions"
                ChargeTabPageCautions()
        End Select

        ValideControlCles(False)
    End Sub

    ''' <summary>
    ''' Clearing the flags makes the next tab change reload that page, for example after another
    ''' host is set. The tab shown now is not reloaded by this call.
    ''' </summary>
    Sub ResetTab()
        For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabCle.Tabs
            tab.Tag = False
        Next
    End Sub

    ''' <summary>
    ''' True locks every tab except the selected one; False enables them all. On the Cles tab, the
    ''' loan button is disabled while Hote_Fiche_Bloque is True.
    ''' </summary>
    Sub ValideControlCles(ByVal bValue As Boolean)
        For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabCle.Tabs
            If tab.Selected Then
                tab.Enabled = True
            Else
                tab.Enabled = Not bValue
            End If
        Next

        Select Case tabCle.SelectedTab.Key
            Case "Cles"
                cmdHoteClefDetailPret.Enabled = Not _Hote_Fiche_Bloque
            Case "Cautions"

        End Select

    End Sub

    ''' <summary>
    ''' Selecting Cles raises SelectedTabChanged, which loads the page if it is not marked as
    ''' loaded.
    ''' </summary>
    Sub AfficheCles()
        tabCle.SelectedTab = tabCle.Tabs("Cles")
    End Sub

End Class
