''' <summary>
''' Loads, shows and saves a host's restaurant rights for one application, using two grids.
''' SelectListeDroitResto fills the rights grid from TSF_DroitResto. It then ticks the rights linked
''' to the host in TSF_HoteDroitResto or, when the host has none, the defaults of its regime from
''' TSF_RegimeDroitResto. Last, it builds a day-by-usage recap grid from the GrilleHebdo function.
''' AppliquerHoteDroitResto writes the ticked rows back as the host's links. Hote_Id and Hote_Regime
''' pick the host and regime, and rmLibelle with ctrlName supplies header captions, so all of them
''' must be set before loading. Any database error is shown in a message box and the method stops
''' there.
''' </summary>
Public Class HoteResto

#Region "Champs"

#End Region

#Region "Propriétés"
    ''' <summary>
    ''' Host read by SelectListeHoteDroitResto and RecapDroitResto; AppliquerHoteDroitResto takes
    ''' its own HoteId argument instead.
    ''' </summary>
    Private _Hote_Id As Integer
    Public Property Hote_Id() As Integer
        Get
            Return Me._Hote_Id
        End Get
        Set(ByVal Value As Integer)
            Me._Hote_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' Source of grid header captions, looked up with keys of the form ctrlName &amp; "." &amp;
    ''' column key; it must be set before either grid is formatted.
    ''' </summary>
    Private _rmLibelle As Resources.ResourceManager
    Public Property rmLibelle() As Resources.ResourceManager
        Get
            Return Me._rmLibelle
        End Get
        Set(ByVal Value As Resources.ResourceManager)
            Me._rmLibelle = Value
        End Set
    End Property

    ''' <summary>
    ''' Prefix of the resource keys used for the column captions of both grids.
    ''' </summary>
    Private _ctrlName As String
    Public Property ctrlName() As String
        Get
            Return Me._ctrlName
        End Get
        Set(ByVal Value As String)
            Me._ctrlName = Value
        End Set
    End Property

    Private _Hote_Elecom As Integer
    Public Property Hote_Elecom() As Integer
        Get
            Return Me._Hote_Elecom
        End Get
        Set(ByVal Value As Integer)
            Me._Hote_Elecom = Value
        End Set
    End Property

    ''' <summary>
    ''' Regime whose TSF_RegimeDroitResto rows act as default rights when the host has no rows of
    ''' its own.
    ''' </summary>
    Private _Hote_Regime As Integer
    Public Property Hote_Regime() As Integer
        Get
            Return Me._Hote_Regime
        End Get
        Set(ByVal Value As Integer)
            Me._Hote_Regime = Value
        End Set
    End Property
#End Region

#Region "Méthodes"

#Region "Méthode SelectListeDroitResto"
    ''' <summary>
    ''' Selectionne tous les régimes
    ''' </summary>
    ''' <param name="grd">Grille donnée</param>
    Public Sub SelectListeDroitResto(ByVal grd As ControlsLook.TS_Grid, ByVal grdRecap As ControlsLook.TS_Grid, ByVal _Appli As [Global].Appli, ByVal _Semaine As Integer)
        Dim myReq As String = String.Empty
        Dim myDs As New DataSet

        ' The wait cursor is restored on the early exit below and at the end; failures inside the
        ' called methods fall through to that final reset.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        ' In edit mode the grid keeps its current rows and layout; only the ticks and the recap
        ' are refreshed.
        If grd.ModeEdit = ControlsLook.ModeEdit.Non Then
            myReq = "SELECT DroitResto_Id, "
            ' Selection is a constant false column cast in PostgreSQL syntax; it is not stored in
            ' TSF_DroitResto, and the user's ticks live only in the grid.
            myReq &= vbTab & "False::boolean AS Selection, "
            myReq &= vbTab & "DroitResto_Lib, "
            myReq &= vbTab & "DroitResto_Borne, "
            myReq &= "   DroitResto_En_Service"
            myReq &= " FROM TSF_DroitResto "
            myReq &= " WHERE Appli_Id = " & _Appli
            myReq &= " ORDER BY DroitResto_Id "
            If Not [Global].Variables.BDD.ExecuteSelect(myReq, "grillepassage", myDs) Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
                Exit Sub
            End If

            grd.BeginUpdate()
            ' The grid is filled by RempliGrid from the same query text; myDs serves only as the
            ' check that the query runs.
            grd.RempliGrid(myReq, True, False, False, False)

            'modif de la grille
            ModifGridDroitResto(grd, _Appli)
        End If
        ' Ticks the host's own rights, or the regime defaults, on the rows just loaded.
        SelectListeHoteDroitResto(grd, _Appli)

        grd.ShowSelect("Selection")
        grd.EndUpdate()

        'prise de la liste des regime à cocher
        'chargement des infomration sur les resto
        RecapDroitResto(grdRecap, _Appli, _Semaine)

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub
#End Region

#Region "Méthode AppliquerHoteDroitResto"

    ''' <summary>
    ''' Saves the ticked rows as the host's rights for Appli, only if they differ from what is
    ''' stored. Example: stored {3}, ticked {3,5}: 5 is not found, so all of the host's links for
    ''' this application are deleted and 3 and 5 are inserted. Ticked {3} with stored {3} finds no
    ''' difference and writes nothing.
    ''' </summary>
    Public Sub AppliquerHoteDroitResto(ByVal grd As ControlsLook.TS_Grid, ByVal Appli As [Global].Appli, ByVal HoteId As Integer)
        Dim NouveautExiste As Boolean
        Dim MyReq As String
        Dim MyDs As DataSet
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim listNewCoupure As String = ""
        Dim listDroitResto() As Data.DataRow
        MyDs = New DataSet

        ' Current links of the host, limited through the join to rights that belong to this
        ' application.
        MyReq = "SELECT TSF_DroitResto.DroitResto_Id "
        MyReq &= "FROM TSF_HoteDroitResto "
        MyReq &= "	INNER JOIN TSF_DroitResto ON TSF_HoteDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id "
        MyReq &= "WHERE TSF_HoteDroitResto.Hote_Id = " & HoteId & " "
        MyReq &= "	AND TSF_DroitResto.Appli_Id = " & Appli & " "
        If Not [Global].Variables.BDD.ExecuteSelect(MyReq, "DroitResto", MyDs, False) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Builds the comma list of ticked ids and flags a change when a ticked id is not stored,
        ' or an unticked id is stored.
        For Each Row In grd.Rows
            If Row.Cells("Selection").Value Then
                If listNewCoupure <> "" Then listNewCoupure &= ","
                listNewCoupure &= Row.Cells("DroitResto_Id").Value
                'recherche si la ligne existe
                listDroitResto = MyDs.Tables("DroitResto").Select("DroitResto_Id = " & Row.Cells("DroitResto_Id").Value)
                If listDroitResto.Length = 0 Then NouveautExiste = True
            Else
                'vérif si coché avnat
                listDroitResto = MyDs.Tables("DroitResto").Select("DroitResto_Id = " & Row.Cells("DroitResto_Id").Value)
                If listDroitResto.Length <> 0 Then NouveautExiste = True
            End If
        Next
        ' The rewrite is delete-then-insert. The subquery limits the delete to this application's
        ' rights, so the host's links for other applications stay.
        If NouveautExiste = True Then
            MyReq = "DELETE "
            MyReq &= "FROM TSF_HoteDroitResto "
            MyReq &= "WHERE Hote_Id = " & HoteId & " "
            MyReq &= "AND DroitResto_Id In (SELECT TSF_DroitResto.DroitResto_Id FROM TSF_DroitResto WHERE TSF_DroitResto.Appli_Id = " & Appli & ")"
            If Not [Global].Variables.BDD.ExecuteDelete(MyReq, False) Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' With nothing ticked, the empty list splits into one empty item. TryParse then fails
            ' below and the method exits after the delete, so the host is left with no links at
            ' all.
            Dim listID() As String = listNewCoupure.Split(","c)
            'si c'est que la coupure qui sert de base on sort
            If listID.Length = 1 Then
                'check si coché pour l'hote ou le régime
                Dim DsCheck As New DataSet
                MyReq = "SELECT TSF_RegimeDroitResto.DroitResto_Id, "
                MyReq &= "Regime_Id "
                MyReq &= "FROM TSF_RegimeDroitResto "
                MyReq &= "INNER JOIN TSF_DroitResto ON TSF_RegimeDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id "
                MyReq &= "WHERE Regime_Id = " & Me._Hote_Regime & " "
                MyReq &= "AND Appli_Id = " & Appli & " "
                If Not [Global].Variables.BDD.ExecuteSelect(MyReq, "RegimeDroitResto", DsCheck, False) Then
                    MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                Dim resultTest As Integer = 0
                If Integer.TryParse(listID(0), resultTest) = False Then Exit Sub
                'on teste que ca changerait quelque chose si sauvegarde dans la base
                'si même données donc on sort de spi
                If DsCheck.Tables("RegimeDroitResto").Rows.Count = 1 AndAlso listID(0) = DsCheck.Tables("RegimeDroitResto").Rows(0)("DroitResto_Id") Then
                    Exit Sub
                End If
            End If

            Dim ii As Integer = 0
            For ii = 0 To listID.Length - 1
                ' Skips empty items so that no INSERT is built without a value.
                If listID(ii) <> "" Then
                    MyReq = "INSERT INTO TSF_HoteDroitResto "
                    MyReq &= vbTab & "(Hote_Id, DroitResto_Id) "
                    MyReq &= "VALUES ("
                    MyReq &= HoteId & ", "
                    MyReq &= listID(ii) & ")"
                    ' Stops at the first failing insert; the delete and any inserts before it have
                    ' already run.
                    If Not [Global].Variables.BDD.ExecuteInsert(MyReq, False) Then
                        MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If
            Next
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Ticks the grid rows for the current host. The host's own links win, and the regime's
    ''' defaults are used only when the host has no link for this application.
    ''' </summary>
    Private Sub SelectListeHoteDroitResto(ByVal grd As ControlsLook.TS_Grid, ByVal Appli As [Global].Appli)
        Dim MyReq As String
        Dim MyDs As New DataSet

        MyReq = "  SELECT     TSF_HoteDroitResto.DroitResto_Id,"
        MyReq &= vbTab & vbTab & vbTab & " Hote_Id"
        MyReq &= " FROM       TSF_HoteDroitResto "
        MyReq &= " INNER JOIN TSF_DroitResto ON TSF_HoteDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id"
        MyReq &= " WHERE" & vbTab & vbTab & vbTab & " Hote_Id = " & Me._Hote_Id
        MyReq &= " AND" & vbTab & vbTab & vbTab & " Appli_Id = " & Appli
        If Not [Global].Variables.BDD.ExecuteSelect(MyReq, "HoteDroitResto", MyDs) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If MyDs.Tables("HoteDroitResto").Rows.Count > 0 Then
            'les périodes de l'hote
            AffectDroitResto(MyDs.Tables("HoteDroitResto"), grd)
        Else
            'check si coché pour l'hote ou le régime
            MyReq = "SELECT TSF_RegimeDroitResto.DroitResto_Id, "
            MyReq &= "Regime_Id "
            MyReq &= "FROM TSF_RegimeDroitResto "
            MyReq &= "INNER JOIN TSF_DroitResto ON TSF_RegimeDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id "
            MyReq &= "WHERE Regime_Id = " & Me._Hote_Regime & " "
            MyReq &= "AND Appli_Id = " & Appli & " "
            ' MyDs is reused, and the regime rows go into a separate table name, so the empty host
            ' table does not get in the way.
            If Not [Global].Variables.BDD.ExecuteSelect(MyReq, "RegimeDroitResto", MyDs) Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If MyDs.Tables("RegimeDroitResto").Rows.Count > 0 Then
                'les périodes par defaut du régime
                AffectDroitResto(MyDs.Tables("RegimeDroitResto"), grd)
            End If
        End If
        ' In view mode the rows are sorted on the Selection column with the descending flag set,
        ' which groups the ticked rights together.
        If grd.ModeEdit = ControlsLook.ModeEdit.Non Then
            grd.Bands(0).SortedColumns.Clear()
            grd.Bands(0).SortedColumns.Add("Selection", True)
        End If
    End Sub

    ''' <summary>
    ''' Ticks every grid row whose DroitResto_Id appears in table. Rows not found keep their current
    ''' Selection value, because this method only ever sets True.
    ''' </summary>
    Private Sub AffectDroitResto(ByVal table As DataTable, ByVal grd As ControlsLook.TS_Grid)
        Dim columpk(0) As DataColumn
        columpk(0) = table.Columns("DroitResto_Id")
        ' The primary key lets Rows.Find look ids up; the ids in table must be unique, or setting
        ' the key throws.
        table.PrimaryKey = columpk
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim ligne As DataRow
        For Each Row In grd.Rows
            ligne = table.Rows.Find(Row.Cells("DroitResto_id").Value)
            If ligne IsNot Nothing Then
                Row.Cells("Selection").Value = True
            End If
        Next
        ' Commits the changed cells to the grid's data source.
        grd.UpdateData()
    End Sub

    ''' <summary>
    ''' Lays out the rights grid. It sets captions from resources, hides technical columns, adds one
    ''' image column per kiosk in use and marks out-of-service rights.
    ''' </summary>
    Private Sub ModifGridDroitResto(ByVal grd As ControlsLook.TS_Grid, ByVal Appli As [Global].Appli)
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Band = grd.Bands(0)

        Dim Column As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each Column In Band.Columns
            ' Example: a ctrlName of X and the column DroitResto_Lib give the resource key
            ' "X.DroitResto_Lib"; the Selection caption is then blanked below.
            Column.Header.Caption = _rmLibelle.GetObject(_ctrlName & "." & Column.Key)
        Next

        band.Columns("DroitResto_Id").Hidden = True
        band.Columns("DroitResto_Borne").Hidden = True
        band.Columns("DroitResto_En_Service").hidden = True

        'largeurs des cols
        band.Columns("DroitResto_Lib").Width = 150
        band.Columns("Selection").Width = 30

        'activation des notsfiaction
        band.Columns("DroitResto_Lib").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

        'mise en place des propriétés d'affichage
        band.Columns("Selection").Header.Caption = String.Empty
        ' Hides row selectors and stretches the last column to the grid width.
        grd.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        grd.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        'ajout des col bornes
        band.Columns.ClearUnbound()

        ' ClearUnbound above removes the kiosk columns left by an earlier call, so reloading does
        ' not duplicate them.
        Dim nbBorneUsed As Integer = 0
        Dim Compteur As Integer = 0
        ' Number of kiosk columns, set per application; with zero, no kiosk column is added.
        nbBorneUsed = [Global].Variables.ListAppli.Item(Appli).Appli_Nb_Bornes_Used
        Dim ColBorneKeyName As String
        Dim ColBorneCaption As String
        If nbBorneUsed > 0 Then
            For Compteur = 1 To nbBorneUsed
                ' Keys run Bornes1..BornesN with captions B1..BN; the tooltip carries the kiosk
                ' label for that index.
                ColBorneKeyName = "Bornes" & Compteur.ToString
                ColBorneCaption = "B" & Compteur.ToString
                band.Columns.Add(ColBorneKeyName, ColBorneCaption)
                band.Columns(ColBorneKeyName).DataType = GetType(Byte())
                band.Columns(ColBorneKeyName).Width = 30
                band.Columns(ColBorneKeyName).Editor = New Infragistics.Win.EmbeddableImageRenderer
                band.Columns(ColBorneKeyName).Header.ToolTipText = [Global].Variables.ListLibBorne.GetLibBorne(Appli, Compteur)
            Next
        End If


        'insertion des valeur bool dans les cellules -> > image
        Dim myRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim myCell As Infragistics.Win.UltraWinGrid.UltraGridCell
        For Each myRow In grd.Rows
            ' Rights not in service stay in the list, but their label gets " (Hors service)" added
            ' so they stand out.
            If Not myRow.Cells("DroitResto_En_Service").Value Then
                'on change le libello pour informer que ca à été supprime ou modifie
                myCell = myRow.Cells("DroitResto_Lib")
                myCell.Value = myCell.Value & " (Hors service)"
            End If

            If nbBorneUsed > 0 Then
                For Compteur = 1 To nbBorneUsed
                    ColBorneKeyName = "Bornes" & Compteur.ToString
                    ' Kiosk Compteur is shown as enabled when IsBitTrue reports position Compteur
                    ' set in the DroitResto_Borne value.
                    If Conversion.Convert.IsBitTrue(myRow.Cells("DroitResto_Borne").Value, Compteur) Then
                        myRow.Cells(ColBorneKeyName).Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        myRow.Cells(ColBorneKeyName).Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle
                        grd.InsertCellImage(myRow.Cells(ColBorneKeyName), Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
                    Else
                        ' A null value leaves the cell without an image.
                        myRow.Cells(ColBorneKeyName).Value = DBNull.Value
                    End If
                Next
            End If
        Next

    End Sub

#Region "Choix des périodes"
    ''' <summary>
    ''' Builds a seven-row table with one row per weekday and one Boolean column per usage, then
    ''' binds it to the recap grid. Example: usages with values 1 and 2 give the columns Jour, "1"
    ''' and "2", and GrilleHebdo is called twice.
    ''' </summary>
    Private Sub RecapDroitResto(ByVal _grdRecap As ControlsLook.TS_Grid, ByVal _Appli As [Global].Appli, ByVal _Semaine As Integer)
        Dim Ldt As New DataTable("Recap")
        Dim vlUsage As Infragistics.Win.ValueList
        Dim i As Integer

        'recup la list des Usage
        vlUsage = [Global].Liste.ListeUsage(_Appli)
        'ajout des col à Ldt
        Ldt.Columns.Add("Jour", GetType(System.String))
        ' Each usage column is named after its DataValue; ModifGridRecapDroitResto finds the
        ' columns again by that same text.
        For i = 0 To vlUsage.ValueListItems.Count - 1
            'as toute les data en booleian on met cette valeur
            Ldt.Columns.Add(vlUsage.ValueListItems(i).DataValue, GetType(Boolean))
        Next

        'creation de chaque ligne pour chaque jour
        Dim RowLun As DataRow = Ldt.NewRow
        ' The rows are created here but added only after every query succeeds.
        Dim RowMar As DataRow = Ldt.NewRow
        Dim RowMer As DataRow = Ldt.NewRow
        Dim RowJeu As DataRow = Ldt.NewRow
        Dim RowVen As DataRow = Ldt.NewRow
        Dim RowSam As DataRow = Ldt.NewRow
        Dim RowDim As DataRow = Ldt.NewRow
        RowLun("Jour") = "Lundi"
        RowMar("Jour") = "Mardi"
        RowMer("Jour") = "Mercredi"
        RowJeu("Jour") = "Jeudi"
        RowVen("Jour") = "Vendredi"
        RowSam("Jour") = "Samedi"
        RowDim("Jour") = "Dimanche"

        Dim DsGrille As DataSet
        Dim MyReq As String
        For i = 0 To vlUsage.ValueListItems.Count - 1
            DsGrille = New DataSet
            MyReq = "SELECT * "
            ' GrilleHebdo returns records, so the AS clause declares its seven day columns. Only
            ' row 0 is read, so the function must return at least one row.
            MyReq &= "FROM GrilleHebdo(" & Me._Hote_Id & ", " & vlUsage.ValueListItems(i).DataValue & ", " & _Appli & ", " & _Semaine & ") "
            MyReq &= "AS (lun bool, mar bool, mer bool, jeu bool, ven bool, sam bool, dim bool) "
            If Not [Global].Variables.BDD.ExecuteSelect(MyReq, "Grille", DsGrille) Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            'on recupere les données de la ligne 0
            RowLun(vlUsage.ValueListItems(i).DataValue.ToString) = Conversion.Convert.SiDbNull(DsGrille.Tables("Grille").Rows(0).Item("lun"), Conversion.Convert.RetourDbNull.Booleen)
            ' SiDbNull turns a null day into a Boolean default, so every cell of the table holds a
            ' Boolean.
            RowMar(vlUsage.ValueListItems(i).DataValue.ToString) = Conversion.Convert.SiDbNull(DsGrille.Tables("Grille").Rows(0).Item("mar"), Conversion.Convert.RetourDbNull.Booleen)
            RowMer(vlUsage.ValueListItems(i).DataValue.ToString) = Conversion.Convert.SiDbNull(DsGrille.Tables("Grille").Rows(0).Item("mer"), Conversion.Convert.RetourDbNull.Booleen)
            RowJeu(vlUsage.ValueListItems(i).DataValue.ToString) = Conversion.Convert.SiDbNull(DsGrille.Tables("Grille").Rows(0).Item("jeu"), Conversion.Convert.RetourDbNull.Booleen)
            RowVen(vlUsage.ValueListItems(i).DataValue.ToString) = Conversion.Convert.SiDbNull(DsGrille.Tables("Grille").Rows(0).Item("ven"), Conversion.Convert.RetourDbNull.Booleen)
            RowSam(vlUsage.ValueListItems(i).DataValue.ToString) = Conversion.Convert.SiDbNull(DsGrille.Tables("Grille").Rows(0).Item("sam"), Conversion.Convert.RetourDbNull.Booleen)
            RowDim(vlUsage.ValueListItems(i).DataValue.ToString) = Conversion.Convert.SiDbNull(DsGrille.Tables("Grille").Rows(0).Item("dim"), Conversion.Convert.RetourDbNull.Booleen)
        Next

        'ajout à la table les infos de la base
        Ldt.Rows.Add(RowLun)
        Ldt.Rows.Add(RowMar)
        Ldt.Rows.Add(RowMer)
        Ldt.Rows.Add(RowJeu)
        Ldt.Rows.Add(RowVen)
        Ldt.Rows.Add(RowSam)
        Ldt.Rows.Add(RowDim)

        'affiche de la table dans le grd
        _grdRecap.BeginUpdate()
        ' The binding happens only when all usages loaded; an earlier failure exits before this,
        ' and the recap grid keeps its previous data.
        _grdRecap.DataSource = Ldt
        ModifGridRecapDroitResto(_grdRecap, _Appli)

        _grdRecap.EndUpdate()
    End Sub
    ''' <summary>
    ''' Formats the recap grid. Each Boolean usage column is hidden and replaced by an image column
    ''' showing a tick on green or a cross.
    ''' </summary>
    Private Sub ModifGridRecapDroitResto(ByVal grd As ControlsLook.TS_Grid, ByVal _Appli As [Global].Appli)
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Band = grd.Bands(0)
        ' Removes the image columns left by a previous call before they are added again.
        Band.Columns.ClearUnbound()
        'réaffectation du lib des col
        Dim Column As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each Column In Band.Columns
            ' Uses GetString here, where the rights grid uses GetObject, with the same key
            ' pattern.
            Column.Header.Caption = _rmLibelle.GetString(_ctrlName & "." & Column.Key)
        Next

        'ajout des col périodes
        Dim vlUsage As Infragistics.Win.ValueList
        Dim i As Integer
        'recup la list des Usage
        vlUsage = [Global].Liste.ListeUsage(_Appli, True)

        Dim ColBorneKeyName As String
        Dim ColBorneCaption As String
        ' For each usage, adds the column "<DataValue>_img" captioned with the display text. This
        ' list (with True) must give the same DataValues as the one used in RecapDroitResto, or
        ' the cell lookups below fail.
        For i = 0 To vlUsage.ValueListItems.Count - 1
            ColBorneKeyName = vlUsage.ValueListItems(i).DataValue.ToString & "_img"
            ColBorneCaption = vlUsage.ValueListItems(i).DisplayText
            band.Columns.Add(ColBorneKeyName, ColBorneCaption)
            band.Columns(ColBorneKeyName).DataType = GetType(Byte())
            band.Columns(ColBorneKeyName).Editor = New Infragistics.Win.EmbeddableImageRenderer
            band.Columns(vlUsage.ValueListItems(i).DataValue.ToString).Hidden = True
        Next

        'insertion des valeur bool dans les cellules -> > image
        Dim myRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        ' Both images are loaded once and shared by every cell.
        Dim imageCoche As Image
        Dim imageCroix As Image
        imageCoche = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif")
        imageCroix = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.annuler2.gif")

        For Each myRow In grd.Rows
            For i = 0 To vlUsage.ValueListItems.Count - 1
                ColBorneKeyName = vlUsage.ValueListItems(i).DataValue.ToString & "_img"
                myRow.Cells(ColBorneKeyName).Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                myRow.Cells(ColBorneKeyName).Appearance.ImageVAlign = Infragistics.Win.VAlign.Bottom
                ' A true day shows the tick on a DarkSeaGreen background; otherwise the value is
                ' cleared and the cross is drawn.
                If myRow.Cells(vlUsage.ValueListItems(i).DataValue.ToString).Value Then
                    grd.InsertCellImage(myRow.Cells(ColBorneKeyName), imageCoche)
                    myRow.Cells(ColBorneKeyName).Appearance.BackColor = Color.DarkSeaGreen
                Else
                    myRow.Cells(ColBorneKeyName).Value = DBNull.Value
                    grd.InsertCellImage(myRow.Cells(ColBorneKeyName), imageCroix)
                End If
            Next
        Next

        Dim myCol As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each myCol In Band.Columns
            If myCol.Key.CompareTo("Jour") = 0 Then

                ' The width is split evenly over Jour and the usages. Example: width 410 with 3
                ' usages gives 400 / 4 = 100, so Jour gets 108 and each other column 99, hidden
                ' ones included.
                band.Columns(myCol.Key).Width = ((grd.Width - 10) / (1 + [Global].Liste.ListeUsage(_Appli).ValueListItems.Count)) + 8
            Else
                band.Columns(myCol.Key).Width = ((grd.Width - 10) / (1 + [Global].Liste.ListeUsage(_Appli).ValueListItems.Count)) - 1
            End If
        Next

        ' Same row-selector and last-column settings as the rights grid.
        grd.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        grd.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        grd.Pyjama()
    End Sub

#End Region

#End Region
End Class
