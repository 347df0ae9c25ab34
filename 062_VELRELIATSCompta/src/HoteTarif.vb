' Lets a form assign one tariff of an application to a host: it fills a combo with every price row
' of the tariffs, a grid with the prices of the chosen tariff, reads the host's current tariff,
' and rewrites the TSC_HoteTarif link with a logged event. The methods share state through fields,
' so order matters: SelectComboTarif must run before SelectListeHoteTarif, which records the
' previous tariff from the combo. SelectGridTarif then records the new one, and UpdateTarif
' compares the two. Hote_Id, Appli_Id, rmLibelle and ctrlName must be set before any loading
' method runs.
Imports VELRELIA.[Global]
Imports VELRELIA.ControlsLook
Imports VELRELIA.Conversion.Convert
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Resources

Public Class HoteTarif

#Region "Declaration des variables"
    ''' <summary>
    ''' Host whose tariff link is read, rewritten and logged; also passed to the aid computation.
    ''' </summary>
    Private _Hote_Id As Integer
    ''' <summary>
    ''' Application whose tariffs are handled; -1 removes the application filter in SelectComboTarif
    ''' only, while other methods use it as a key or in SQL as is.
    ''' </summary>
    Private _Appli_Id As Integer = -1
    ''' <summary>
    ''' Supplies column captions; ModifComboTarif and ModifGridTarif read it without a null check.
    ''' </summary>
    Private _rmLibelle As ResourceManager
    ''' <summary>
    ''' Prefix of every caption key, e.g. a value "frmX" gives the key "frmX.compta_prix_usage".
    ''' </summary>
    Private _ctrlName As String
    ''' <summary>
    ''' Tariff id the host had when SelectListeHoteTarif last ran, or -1 when it had none.
    ''' </summary>
    Private _OldTarif_Id As Integer = -1
    ''' <summary>
    ''' Tariff id last shown by SelectGridTarif, or -1 while none has been shown.
    ''' </summary>
    Private _Tarif_Id As Integer = -1
    ''' <summary>
    ''' Label of the previous tariff as displayed by the combo, used only in the event text.
    ''' </summary>
    Private _OldTarif_Lib As String
    ''' <summary>
    ''' Label "number - name" of the shown tariff, taken from the grid's first row.
    ''' </summary>
    Private _Tarif_Lib As String

#End Region

#Region "Fonctions des propriétés"

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Nom de la propriété   :   Hote_Id
    '   
    '   Commentaires        :   Id du ressource form
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Nom de la propriété   :   Appli_Id
    '
    '   Commentaires        :   Id de l'application
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Property Appli_Id() As Integer
        Get
            Return _Appli_Id
        End Get
        Set(ByVal Value As Integer)
            _Appli_Id = Value
        End Set
    End Property

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Nom de la propriété   :   rmLibelle
    '
    '   Commentaires        :   Resource manager du parent
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Property rmLibelle() As ResourceManager
        Get
            Return _rmLibelle
        End Get
        Set(ByVal Value As ResourceManager)
            _rmLibelle = Value
        End Set
    End Property

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Nom de la propriété   :   ctrlName
    '
    '   Commentaires        :   Nom de l'objet sans l'ancrage
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Property ctrlName() As String
        Get
            Return _ctrlName
        End Get
        Set(ByVal Value As String)
            _ctrlName = Value
        End Set
    End Property

    ''' <summary>
    ''' Set only by SelectListeHoteTarif; lets callers tell whether the selection changed.
    ''' </summary>
    Public ReadOnly Property OldTarif_Id() As Integer
        Get
            Return _OldTarif_Id
        End Get
    End Property

    ''' <summary>
    ''' Set only by SelectGridTarif, even when that tariff has no price rows.
    ''' </summary>
    Public ReadOnly Property Tarif_Id() As Integer
        Get
            Return _Tarif_Id
        End Get
    End Property

#End Region

#Region "Fonctions Publiques"

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Nom de la fonction    :   UpdateTarif
    '
    '   Commentaires        :   Mise à jour du tarif de la resource form
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function UpdateTarif() As Boolean

        ' Without a prior SelectGridTarif call there is nothing to save, so no database work is
        ' attempted.
        If _Tarif_Id = -1 Then Return False
        Return UpdateTarif(_Tarif_Id, _Hote_Id)

    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Nom de la fonction    :   UpdateTarif
    '
    '   Commentaires        :   Mise à jour du tarif de la resource form
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function UpdateTarif(ByVal Tarif_Id As Integer) As Boolean

        ' Opens and commits its own transaction, since IsConnected keeps its default False.
        Return UpdateTarif(Tarif_Id, _Hote_Id)

    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Nom de la fonction    :   UpdateTarif
    '
    '   Commentaires        :   Mise à jour du tarif de la resource form
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function UpdateTarif(ByVal Tarif_Id As Integer, ByVal Hote_Id_Destination As Integer, Optional ByVal Hote_Id_Source As Integer = -1, Optional ByVal IsConnected As Boolean = False) As Boolean

        Dim sChaine As String

        ' When the target equals the tariff read from the database nothing is written and the
        ' function ends with its default False result; the same default is returned after any
        ' failure.
        If _OldTarif_Id <> Tarif_Id Then
            System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)
            ' With IsConnected True the caller's open connection and transaction are used, and
            ' neither commit nor close happens here, so the caller decides the outcome.
            If Not IsConnected Then
                If Not BDD.Open() Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                End If

                If Not BDD.BeginTransaction(False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Avorte
                End If
            End If

            If Hote_Id_Source = -1 Then Hote_Id_Source = Hote_Id_Destination

            ' Only applications 1, 3 and 8 store a host tariff; for any other id no SQL runs but
            ' the transaction is still committed and True is returned.
            If _Appli_Id = 1 Or _Appli_Id = 3 Or _Appli_Id = 8 Then
                ' Suppression de la liaison hote / tarif
                sChaine = "  DELETE"
                sChaine = sChaine & " FROM	 TSC_HoteTarif "
                sChaine = sChaine & " WHERE	 Hote_Id = " & Hote_Id_Destination
                sChaine = sChaine & " AND	 Tarif_ID IN ("
                sChaine = sChaine & " SELECT Tarif_Id"
                sChaine = sChaine & " FROM	 TSC_Tarif"
                sChaine = sChaine & " WHERE	 Appli_Id = " & _Appli_Id & ")"

                ' Removes every link between the host and a tariff of this application, so a host
                ' keeps at most one tariff per application after the insert below.
                If Not BDD.ExecuteDelete(sChaine, False) Then
                    ' execution de la requete
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Avorte
                End If

                ' A zero or negative id leaves the host without a tariff: the delete above runs
                ' but nothing is inserted.
                If Tarif_Id > 0 Then

                    ' Ajout du tarif sur la resource form
                    sChaine = "  INSERT INTO"
                    sChaine = sChaine & " TSC_HoteTarif (Tarif_Id, Hote_Id"
                    sChaine = sChaine & " ) VALUES ("
                    sChaine = sChaine & Tarif_Id & ","
                    sChaine = sChaine & Hote_Id_Destination
                    sChaine = sChaine & ")"

                    If Not BDD.ExecuteInsert(sChaine, False) Then
                        ' execution de la requete
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Avorte
                    End If

                End If
                ' Logged inside the same transaction, so a failed commit below still jumps to the
                ' abort path.
                WriteEvent()

            End If

            ' Commit and close only when this method opened the connection itself.
            If Not IsConnected Then
                If Not BDD.CommitTransaction(False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Avorte
                End If

                If Not BDD.Close() Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                End If
            End If
            ' The success path returns before the label, so only the failure paths reach the
            ' cursor reset.
            Return True
' Reached by GoTo after an error message has been shown; the function then returns False.
Avorte:
            System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Fleche)
        End If
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Nom de la procédure    :   SelectComboTarif
    '
    '   Commentaires        :   Chargement de la combo des tarifs
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub SelectComboTarif(ByVal cboTarif As UltraWinGrid.UltraCombo, Optional ByVal bCJ As Boolean = False)

        Dim dtsTarif As New DataSet
        Dim sChaine As String

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        ' Chargement de la combo
        ' --------------------------------------
        sChaine = "SELECT (TSC_Tarif.Tarif_Id || ';' || Prix_Usage || ';' || Prix_Borne) As Unique_Id, TSC_Tarif.Appli_Id, TSC_Tarif.Tarif_Id, " _
               & "Tarif_Num_Tarif, Tarif_Lib As Tarif_Libelle, Tarif_Num_Tarif::text || ' - ' || Tarif_Lib As Tarif_Lib, " _
               & " Prix_Usage, CAST(Prix_Montant AS varchar) AS Prix_Montant, Prix_Borne, Tarif_Couleur "
        ' One row per price: a tariff with three prices gives three rows sharing the same
        ' Tarif_Id, told apart by Unique_Id "id;usage;borne mask".
        sChaine = sChaine & "FROM TSC_Tarif"
        sChaine = sChaine & "	INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id "

        ' The constant condition lets each optional filter start with AND.
        sChaine = sChaine & " WHERE True "
        If _Appli_Id <> -1 Then sChaine = sChaine & " AND Appli_Id = " & _Appli_Id & " "

        ' Filtre sur les cycles journaliers CJ
        If bCJ Then
            '** Filtre  !!Attention les CJ n'ont qu'un prix par usage!
            ' n'affiche que le 1° prix par usage
            sChaine = sChaine & " AND NOT EXISTS (SELECT P.Prix_Id "
            ' Keeps a price only if its tariff has no other price with the same usage; a usage
            ' priced twice in a tariff loses both rows.
            sChaine = sChaine & "                 FROM TSC_Prix AS P "
            sChaine = sChaine & "                 WHERE P.Tarif_Id = TSC_Tarif.Tarif_Id "
            sChaine = sChaine & "                   AND P.Prix_Usage = TSC_Prix.Prix_Usage "
            sChaine = sChaine & "                   AND P.Prix_Id <> TSC_Prix.Prix_Id) "
        End If

        ' Rows of one tariff come out adjacent, which the alternating row colours in
        ' ModifComboTarif depend on.
        sChaine = sChaine & "ORDER BY Tarif_Num_Tarif, TSC_Tarif.Tarif_Id"

        ' On failure the combo keeps its previous data source and the cursor is reset.
        If Not BDD.ExecuteSelect(sChaine, "Tarif", dtsTarif) Then
            ' execution de la requete
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Avorte
        End If

        cboTarif.BeginUpdate()
        ' Clearing the source first forces the combo to rebuild its columns from the new table
        ' before ModifComboTarif formats them.
        cboTarif.DataSource = Nothing
        cboTarif.DataSource = dtsTarif.Tables("Tarif")
        ModifComboTarif(cboTarif)
        cboTarif.EndUpdate()

Avorte:
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Fleche)

    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Nom de la procédure    :   SelectGridTarif
    '
    '   Commentaires        :   Chargement de la grille des tarifs
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub SelectGridTarif(ByVal grdTarif As TS_Grid, ByVal Tarif_Id As Integer)

        Dim dttGrid As DataTable
        Dim sChaine As String

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        ' Mnt_Aide and Mnt_ApresAide are empty text columns, filled by AfficheAide only when aid
        ' is shown.
        sChaine = "SELECT TSC_Tarif.Tarif_Id, Tarif_Num_Tarif::text || ' - ' || Tarif_Lib As Tarif_Lib, "
        sChaine = sChaine & "	TSC_Prix.Prix_Usage, CAST(TSC_Prix.Prix_Montant AS varchar) AS Prix_Montant, ''::varchar AS Mnt_Aide, ''::varchar AS Mnt_ApresAide, TSC_Prix.Prix_Borne "
        sChaine = sChaine & "FROM TSC_Tarif"
        sChaine = sChaine & "	INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id "

        ' Selects only the prices of one tariff; an id with no price (such as -1) gives an empty
        ' grid.
        sChaine = sChaine & "WHERE TSC_Tarif.Tarif_Id = " & Tarif_Id & " "
        sChaine = sChaine & "ORDER BY TSC_Tarif.Tarif_Id"

        grdTarif.BeginUpdate()
        ' The grid must hold its rows before ModifGridTarif, which formats each row and sizes
        ' columns by name.
        grdTarif.RempliGrid(sChaine, True, False, False, False)
        ModifGridTarif(grdTarif)
        ' Recorded as the tariff to save, whatever the query returned.
        _Tarif_Id = Tarif_Id
        dttGrid = grdTarif.DataSource
        ' With no price row the label stays empty and WriteEvent later prints "sans tarif" for it.
        If dttGrid.Rows.Count > 0 Then
            _Tarif_Lib = dttGrid.Rows(0).Item("Tarif_LIb")
        Else
            _Tarif_Lib = ""
        End If
        grdTarif.EndUpdate()

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Fleche)

    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Nom de la procédure    :   SelectListeHoteTarif
    '
    '   Commentaires        :   Chargement du tarif de la resource form
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub SelectListeHoteTarif(ByVal cboTarif As UltraWinGrid.UltraCombo, ByVal grdTarif As TS_Grid)

        ' Stays Nothing until ExecuteSelect fills it, so the row checks below run only after a
        ' successful select.
        Dim dtsHoteTarif As DataSet = Nothing
        Dim sChaine As String = String.Empty

        sChaine = "SELECT TSC_HoteTarif.Tarif_Id, TSC_Tarif.Tarif_Couleur "
        sChaine = sChaine & " FROM TSC_HoteTarif"
        sChaine = sChaine & " INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id"
        ' Joined on TSC_Tarif so only the host's link for this application is read; the first row
        ' is the one used.
        sChaine = sChaine & " WHERE	Hote_Id = " & _Hote_Id
        sChaine = sChaine & " AND Appli_Id = " & _Appli_Id

        If Not BDD.ExecuteSelect(sChaine, "HoteTarif", dtsHoteTarif) Then
            ' execution de la requete
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Avorte
        End If

        ' When a link exists, the combo jumps to that tariff and the price grid is shown.
        If dtsHoteTarif.Tables("HoteTarif").Rows.Count > 0 Then
            cboTarif.Value = dtsHoteTarif.Tables("HoteTarif").Rows(0).Item("Tarif_Id")
            grdTarif.Parent.Visible = True
            grdTarif.Visible = True
            ' Read back from the combo, so the previous label is the combo's display text "number
            ' - name" and is empty if the combo was not loaded first.
            _OldTarif_Id = cboTarif.Value
            _OldTarif_Lib = cboTarif.Text

            ' Tarif_Couleur holds a packed ARGB integer; a null keeps the combo's current colour.
            If Not IsDBNull(dtsHoteTarif.Tables("HoteTarif").Rows(0).Item("Tarif_Couleur")) Then
                cboTarif.Appearance.BackColor = Drawing.Color.FromArgb(dtsHoteTarif.Tables("HoteTarif").Rows(0).Item("Tarif_Couleur"))
                cboTarif.Appearance.BackColorDisabled = Drawing.Color.FromArgb(dtsHoteTarif.Tables("HoteTarif").Rows(0).Item("Tarif_Couleur"))
            End If
        Else
            ' Applications 8 and 3 hide only the grid, others hide its whole container, so a later
            ' SelectGridTarif must make them visible again.
            If _Appli_Id = 8 Or _Appli_Id = 3 Then
                grdTarif.Visible = False
            Else
                grdTarif.Parent.Visible = False

            End If

            ' Marks "no previous tariff", so any later choice differs and UpdateTarif will write
            ' it.
            _OldTarif_Id = -1
            _OldTarif_Lib = ""
        End If
        grdTarif.Parent.Refresh()

Avorte:
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Fleche)

    End Sub

#End Region

#Region "Fonctions Privées"

    ''' <summary>
    ''' For each price row, computes the host's aid for that usage and the amount left to pay;
    ''' amounts are handled as integers and shown through AmountToDecimal.
    ''' </summary>
    Private Sub AfficheAide(ByVal grd As TS_Grid)

        Dim Band As UltraGridBand = grd.Bands(0)
        Dim Row As UltraGridRow

        Dim Aide As Integer
        Dim ApresAide As Integer

        For Each Row In grd.Rows

            ' Queried once per row, keyed by host and the row's usage.
            Aide = [Global].Data.GetTotalAide(_Hote_Id, Row.Cells("Prix_Usage").Value)
            Row.Cells("Mnt_Aide").Value = AmountToDecimal(Aide)
            ' Subtraction is done on integer amounts, e.g. a price worth 1500 with aid 400 leaves
            ' 1100 before conversion for display.
            ApresAide = AmountToInteger(Row.Cells("Prix_Montant").Value) - Aide
            Row.Cells("Mnt_ApresAide").Value = AmountToDecimal(ApresAide)

        Next

    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Nom de la procédure    :   ModifComboTarif
    '
    '   Commentaires        :   Modification de la combo des tarifs
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ModifComboTarif(ByVal cboTarif As UltraWinGrid.UltraCombo)

        Dim Band As UltraGridBand
        Dim i As Integer = 0
        Dim Row As UltraGridRow
        Dim gris As Integer
        ' Two alternating back colours for groups of rows that belong to the same tariff.
        Dim Bcolor(1) As Drawing.Color

        ' Label of the previous row, starting as Nothing so the first row always opens a new
        ' colour group.
        Dim TarifLibPrec As Object

        Band = cboTarif.DisplayLayout.Bands(0)

        ' Libelle de colonnes
        Band.Columns("Prix_Usage").Header.Caption = _rmLibelle.GetObject(_ctrlName & ".compta_prix_usage")
        ' Captions come from rmLibelle under keys built from ctrlName, so both must be set first.
        Band.Columns("Tarif_Lib").Header.Caption = _rmLibelle.GetObject(_ctrlName & ".compta_tarif_lib")
        Band.Columns("Prix_Montant").Header.Caption = _rmLibelle.GetObject(_ctrlName & ".compta_prix_montant")

        ' Masquage des colonnes
        Band.Columns("Tarif_Id").Hidden = True
        Band.Columns("Prix_Borne").Hidden = True
        Band.Columns("Tarif_Couleur").Hidden = True
        Band.Columns("Appli_Id").Hidden = True
        Band.Columns("Tarif_Num_Tarif").Hidden = True
        Band.Columns("Tarif_Libelle").Hidden = True
        Band.Columns("Unique_Id").Hidden = True

        ' Largeur de colonnes
        Band.Columns("Prix_Usage").Width = 120
        Band.Columns("Tarif_Lib").Width = 145
        Band.Columns("Prix_Montant").Width = 70

        ' Justification
        Band.Columns("Prix_Montant").CellAppearance.TextHAlign = HAlign.Right

        ' Ajout des bornes
        Dim nbborne As Integer = 0
        ' A positive application id uses that application's count of used bornes; otherwise the
        ' count is computed over every tariff application.
        If _Appli_Id > 0 Then
            nbborne = ListAppli.Item(_Appli_Id).Appli_Nb_Bornes_Used
        Else
            nbborne = GetNbBorneMax(ListAppliTarif)
        End If

        ' Suppressions des colonnes indépendantes
        Band.Columns.ClearUnbound()
        'pour completer la grille, on cree une nouvelle colonne fantôme
        Band.Columns.Add("Tarif_Couleur_Edit", "")
        ' Extra narrow column that shows the tariff colour when bornes exist; ClearUnbound above
        ' removes it and any borne columns from an earlier call, so repeated loads do not add
        ' duplicate keys.
        Band.Columns("Tarif_Couleur_Edit").Width = 30

        ' Ajout des colonnes contrôles
        Dim Libelle As String
        Dim Name As String
        ' One checkbox column "BornesN" captioned "BN" per borne, N from 1 to the count.
        If nbborne > 0 Then
            For i = 1 To nbborne
                Name = "Bornes" & i.ToString
                Libelle = "B" & i.ToString
                Band.Columns.Add(Name, Libelle)
                Band.Columns(Name).DataType = GetType(System.Boolean)
                Band.Columns(Name).Width = 30

                ' With a single borne the column still exists and is filled but stays hidden.
                If nbborne = 1 Then Band.Columns(Name).Hidden = True

            Next
        End If

        ' Chargement des valeurs dans la grille

        ' Init de la couleur de la ligne 
        TarifLibPrec = Nothing
        'Initialisation des couleurs
        Bcolor(0) = System.Drawing.Color.FromArgb(255, 255, 255)
        ' Second colour of the banding; the first group of rows gets this one because gris goes
        ' from 0 to 1 on the first row.
        Bcolor(1) = System.Drawing.Color.FromArgb(236, 243, 249)

        For Each Row In cboTarif.Rows

            ' Price is read as text from SQL and replaced by its decimal display value.
            Row.Cells("Prix_Montant").Value = CType(AmountToDecimal(Row.Cells("Prix_Montant").Value), Object)

            If nbborne > 0 Then
                For i = 1 To nbborne

                    Name = "Bornes" & i.ToString
                    ' Borne i is ticked when bit i of the Prix_Borne mask is set according to
                    ' IsBitTrue.
                    Row.Cells(Name).Value = IsBitTrue(Row.Cells("Prix_Borne").Value, i)

                Next

                'met la cellule de la couleur du tarif
                If Not IsDBNull(Row.Cells("Tarif_Couleur").Value) Then
                    ' The colour cell is only painted when borne columns exist, since this sits
                    ' inside that test.
                    Row.Cells("Tarif_Couleur_Edit").Appearance.BackColor = Drawing.Color.FromArgb(Row.Cells("Tarif_Couleur").Value)
                End If
            End If

            'test si le tarif de la ligne prec est identique au tarif de la ligne courante
            If Row.Cells("Tarif_Lib").Text <> TarifLibPrec Then
                ' A change of label starts a new tariff group, e.g. rows A, A, B, C get colours 1,
                ' 1, 0, 1.
                TarifLibPrec = Row.Cells("Tarif_Lib").Value
                ' XOR with 1 flips gris between 0 and 1, keeping it a valid index into Bcolor.
                gris = gris Xor 1          'bascule de vrai a faux ou inversement
            End If
            ' Each row's usage list depends on its own application, with a null Appli_Id read as
            ' 0.
            Row.Appearance.BackColor = Bcolor(gris)

            ' Chargement de la liste des usages possibles
            Row.Cells("Prix_Usage").ValueList = Liste.ListeUsage(SiDbNull(Row.Cells("Appli_Id").Value, VELRELIA.Conversion.Convert.RetourDbNull.retour_zero))
        Next

        ' Value maps to Tarif_Id, which repeats across price rows, so setting Value selects a row
        ' of that tariff; the displayed text is the "number - name" label.
        cboTarif.DisplayLayout.Bands(0).Columns("Tarif_Lib").MergedCellStyle = UltraWinGrid.MergedCellStyle.Never

        ' Style de liste déroulante (liste normale)
        cboTarif.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList

        ' Champs de valeur
        cboTarif.ValueMember = "Tarif_Id"

        ' Champs de libelle
        cboTarif.DisplayMember = "Tarif_Lib"

    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Nom de la procédure    :   ModifGridTarif
    '
    '   Commentaires        :   Modification de la grille des tarifs
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ModifGridTarif(ByVal grdTarif As TS_Grid)

        Dim Band As UltraGridBand
        Dim i As Integer = 0
        Dim Row As UltraGridRow

        ' Same caption keys as the combo, plus the two aid columns.
        Band = grdTarif.Bands(0)

        ' Libelle de colonnes
        Band.Columns("Prix_Usage").Header.Caption = _rmLibelle.GetObject(_ctrlName & ".compta_prix_usage")
        Band.Columns("Tarif_Lib").Header.Caption = _rmLibelle.GetObject(_ctrlName & ".compta_tarif_lib")
        Band.Columns("Prix_Montant").Header.Caption = _rmLibelle.GetObject(_ctrlName & ".compta_prix_montant")
        Band.Columns("Mnt_Aide").Header.Caption = _rmLibelle.GetObject(_ctrlName & ".mnt_aide")
        Band.Columns("Mnt_ApresAide").Header.Caption = _rmLibelle.GetObject(_ctrlName & ".mnt_apresaide")

        ' Masquage des colonnes
        Band.Columns("Tarif_Id").Hidden = True
        Band.Columns("Prix_Borne").Hidden = True
        Band.Columns("Tarif_Lib").Hidden = True

        ' Largeur de colonnes
        Band.Columns("Prix_Usage").Width = 120
        Band.Columns("Tarif_Lib").Width = 145
        Band.Columns("Prix_Montant").Width = 70
        Band.Columns("Mnt_Aide").Width = 70
        Band.Columns("Mnt_ApresAide").Width = 90

        ' Justification
        Band.Columns("Prix_Montant").CellAppearance.TextHAlign = HAlign.Right
        Band.Columns("Mnt_Aide").CellAppearance.TextHAlign = HAlign.Right
        Band.Columns("Mnt_ApresAide").CellAppearance.TextHAlign = HAlign.Right

        ' Ajout de la liste déroulante
        Band.Columns("Prix_Usage").ValueList = (Liste.ListeUsage(_Appli_Id))
        ' Usage list comes from this instance's application; the nbborne lookup below needs
        ' _Appli_Id to be a key of ListAppli.
        Band.Columns("Prix_Usage").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnMouseEnter

        ' Ajout des bornes
        Dim nbborne As Integer = ListAppli.Item(_Appli_Id).Appli_Nb_Bornes_Used

        ' Suppressions des colonnes indépendantes
        Band.Columns.ClearUnbound()

        ' Ajout des colonnes contrôles
        Dim Libelle As String
        Dim Name As String
        ' Borne columns here hold an image, not a checkbox; ClearUnbound runs first so reloads do
        ' not duplicate them.
        If nbborne > 0 Then
            For i = 1 To nbborne
                Name = "Bornes" & i.ToString
                Libelle = "B" & i.ToString
                Band.Columns.Add(Name, Libelle)
                ' Typed as a byte array so the image renderer can show the picture placed by
                ' InsertCellImage.
                Band.Columns(Name).DataType = GetType(System.Byte())
                Band.Columns(Name).Width = 30
                Band.Columns(Name).Editor = New Infragistics.Win.EmbeddableImageRenderer
                ' Header tooltip shows the borne's label for this application.
                Band.Columns(Name).Header.ToolTipText = ListLibBorne.GetLibBorne(_Appli_Id, i)

            Next
        End If

        ' Chargement des valeurs dans la grille
        For Each Row In grdTarif.Rows

            ' Same text-to-decimal conversion of the price as in the combo.
            Row.Cells("Prix_Montant").Value = CType(AmountToDecimal(Row.Cells("Prix_Montant").Value), Object)

            If nbborne > 0 Then
                For i = 1 To nbborne

                    Name = "Bornes" & i.ToString
                    ' A set bit shows a centred tick image in that borne's cell.
                    If IsBitTrue(Row.Cells("Prix_Borne").Value, i) Then
                        With Row.Cells(Name).Appearance
                            .ImageHAlign = HAlign.Center
                            .ImageVAlign = VAlign.Middle
                        End With
                        grdTarif.InsertCellImage(Row.Cells(Name), Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
                    Else
                        ' A clear bit leaves the cell empty.
                        Row.Cells(Name).Value = DBNull.Value
                    End If
                Next
            End If

        Next

        ' Pas de sélecteurs de ligne
        grdTarif.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        ' Form parent transparent
        grdTarif.BackColor = Drawing.Color.Transparent
        grdTarif.Appearance.BackColor = Drawing.Color.Transparent
        grdTarif.BorderStyle = UIElementBorderStyle.None
        grdTarif.SelectTypeRow = UltraWinGrid.SelectType.None
        grdTarif.Pyjama()

        ' Aid columns are filled only for application 1 while application 4 is active; otherwise
        ' they stay empty and are hidden.
        If _Appli_Id = 1 AndAlso ListAppli.Item(4).IsActivate() Then
            ' Affichage de l'aide
            AfficheAide(grdTarif)
        Else
            Band.Columns("Mnt_Aide").Hidden = True
            Band.Columns("Mnt_ApresAide").Hidden = True
        End If


    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Nom de la fonction    :   WriteEvent
    '
    '   Commentaires        :   Enregistrement de l'événement
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub WriteEvent()

        ' Message and application-name resources both come from the assembly that holds
        ' Ressources.Ressources.
        Dim rmMessage As New ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Ressources.Ressources).Assembly)
        Dim rmAppli As New ResourceManager("VELRELIA.Ressources.Appli", GetType(Ressources.Ressources).Assembly)

        Dim sChaine As String
        Dim sEvenement As String

        ' Connector text placed between the old and new labels, padded with spaces.
        sEvenement = " " & rmMessage.GetString("frmHote.even_new_value") & " "

        ' Compares fields, not the id passed to UpdateTarif, so the label logged is the one
        ' recorded by SelectGridTarif.
        If _OldTarif_Id <> _Tarif_Id Then
            ' Empty labels are replaced in the fields themselves, so they keep "sans tarif" after
            ' this call.
            If _OldTarif_Lib = "" Then
                _OldTarif_Lib = "sans tarif"
            End If
            If _Tarif_Lib = "" Then
                _Tarif_Lib = "sans tarif"
            End If

            ' Gives 'old label' <connector> 'new label' (application name), the name looked up
            ' with the application id as key.
            sChaine = "'" & _OldTarif_Lib & "'" & sEvenement & "'" & _Tarif_Lib & "' (" & rmAppli.GetString(_Appli_Id) & ")"
            ' Logged against the host under the tariff-change event code.
            SetEvenFiche(_Hote_Id, Acte.COMPTA_changement_tarif, sChaine)

        End If
    End Sub

#End Region

End Class
