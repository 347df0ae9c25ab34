Imports System.Windows.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global
Imports VELRELIA.Crystal
Imports VELRELIA.Config
Imports VELRELIA.Database
Imports VELRELIA.Config.XmlConfig
Imports VELRELIA.DataClass
Imports VELRELIA.Affichage
Imports VELRELIA.Graphisme
Imports System.IO
Imports System.Xml

''' <summary>
''' Shows one guest's journal lines on accounts whose Compte_Cpt_Affect starts with '4', filtered by
''' date range, account and, in ELRETRA mode, period. Hote_Id, Etab_Id and ELRETRA must be set before the
''' control loads and before ChargeExtraitCompte is called.
''' </summary>
Public Class TS_HoteExtraitCompte

    'UserControl parent
    Private _Hote_Id As Integer
    Private _Etab_Id As Integer
    Private _NomPrenom As String
    'Variables paramétrage composants
    Private _ELRETRA As Boolean = False
    'Variables gérant les ressources
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(Ressources.Ressources).Assembly)
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Ressources.Ressources).Assembly)
    'Composants BDD
    Private Convert As New VELRELIA.Conversion.Convert


#Region "Propriétés"
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            _Etab_Id = Value
        End Set
    End Property
    Public Property NomPrenom() As String
        Get
            Return _NomPrenom
        End Get
        Set(ByVal Value As String)
            _NomPrenom = Value
        End Set
    End Property
    Public Property ELRETRA() As Boolean
        Get
            Return _ELRETRA
        End Get
        Set(ByVal Value As Boolean)
            _ELRETRA = Value
        End Set
    End Property
#End Region

    Public Sub New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The resize is applied only at load, so ELRETRA set afterwards does not change the layout.
    ''' </summary>
    Private Sub TS_HoteExtraitCompte_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Skipped in the designer so no database access happens while the form is edited.
        If Not Me.DesignMode Then

            'Initalisation de la période
            dtExtraitCompte.InitPeriode(VELRELIA.ControlsLook.TS_Periode.InitDate.CurrentYear)

            If _ELRETRA = True Then
                Me.Height = Me.Height - 20
                Me.Width = Me.Width + 185
            End If

        End If

    End Sub

#Region "Méthodes"
    ''' <summary>
    ''' Every filter change reruns both the list query and the totals query.
    ''' </summary>
    Private Sub dtExtraitCompte_ValueChanged() Handles dtExtraitCompte.ValueChanged

        SelectListeExtraitCompte()

    End Sub
    Private Sub cboExtraitCompte_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)

        SelectListeExtraitCompte()

    End Sub
    Private Sub cboExtraitComptePeriode_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboExtraitComptePeriode.ValueChanged

        SelectListeExtraitCompte()

    End Sub
#End Region

#Region "Boutons"
    ''' <summary>
    ''' Writes the statement as XML with its schema and opens report 5008 on it. The same constant
    ''' names the file and selects the report, so both must stay equal. An empty grid shows a
    ''' message and writes nothing.
    ''' </summary>
    Private Sub cmdPrintExtraitCompte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintExtraitCompte.Click

        '**********
        'Déclarations
        '**********
        Dim ds As DataSet
        Dim sPath As String
        Dim sPathEdition As String
        Dim IdEdition As Integer
        Const GRD_EXTRAIT_COMPTE As Integer = 5008
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        '**********
        'Chemin création impression XML
        '**********
        sPathEdition = Variables.EditionDir & "\"

        '***********
        'Chargement du DS de l'état à imprimer
        '***********
        ds = EditionExtraitCompte()

        '***********
        'Suppression du fichier temporaire s'il existe
        '***********
        IdEdition = GRD_EXTRAIT_COMPTE
        sPath = sPathEdition & IdEdition.ToString & ".xml"

        '***********
        'Ecriture du XML
        '***********
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetObject("TS_HoteExtraitCompte.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else

            Try

                ' The fixed file name is reused on every print, so any earlier copy is removed
                ' before writing.
                If System.IO.File.Exists(sPath) Then System.IO.File.Delete(sPath)
                ds.WriteXml(sPath, XmlWriteMode.WriteSchema)

                '***********
                'Passage des paramètres à Crystal et affichage de l'état
                '***********
                Dim frmCr As New frmCrystal
                Dim strSousTitre As String = "EXTRAIT DE COMPTE" & IIf(_ELRETRA = True, " ELRETRA", "")
                strSousTitre += Chr(13) & Chr(10) & "Période du " & dtExtraitCompte.DateDebut.ToShortDateString & " au " & dtExtraitCompte.DateFin.ToShortDateString
                ' The account is named in the subtitle only when a specific account is selected.
                If cboExtraitCompte.Value > 0 Then
                    strSousTitre += Chr(13) & Chr(10) & "Compte : '" & cboExtraitCompte.Text & "'"
                End If
                frmCr.PrintEtat(IdEdition, _Etab_Id, strSousTitre, EditionParamHote())
                frmCr.ShowDialog()
                frmCr.Dispose()

            Catch ex As Exception

                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try


        End If

        '***********
        'Curseur normal
        '***********
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)

    End Sub
#End Region

#Region "Grid"
    ''' <summary>
    ''' Banding alternates colours by piece, so it only makes sense while the first sort column is
    ''' Journal_Piece. Any other sort removes it.
    ''' </summary>
    Private Sub grdExtraitCompte_AfterSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles grdExtraitCompte.AfterSortChange
        ' On résume le tri par pyjama que si celui si porte sur la piece
        If e.Band.SortedColumns(0).Key.ToUpper = "Journal_Piece".ToUpper Then
            grdExtraitCompte.Pyjama(e.Band, e.Band.SortedColumns(0).Key)
        Else
            grdExtraitCompte.ResetPyjama(e.Band)
        End If

    End Sub
#End Region

#Region "Sélect. Combos"
    ''' <summary>
    ''' Lists class 4 accounts: ELRETRA accounts carry Appli_Id = AppliCreance, the others have none.
    ''' The list is limited to the current establishment, or to the authorised ones when Etab_Id is
    ''' 0. A leading "all accounts" item with code Appli.CompteTous is always added.
    ''' </summary>
    Public Sub SelectListeCompte()

        ''Déclarations
        Dim selecteur As Item
        Dim strSQL As String
        Dim c As ArrayList
        Dim res As New Resources.ResourceManager("VELRELIA.Ressources.LibelleCombo", GetType(Ressources.Ressources).Assembly)

        'Sélection des données
        strSQL = "SELECT TSC_Compte.Compte_Id, (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib "
        strSQL &= "FROM TSC_Compte "
        strSQL &= "WHERE Compte_Cpt_Affect LIKE '4%' "
        strSQL &= "  AND TSC_Compte.Appli_Id " & (IIf(_ELRETRA = True, " = " & Appli.AppliCreance, " IS NULL "))
        strSQL &= " AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        strSQL &= "             FROM TSC_CompteEtab "
        strSQL &= "             WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        If Not _Etab_Id = 0 Then
            strSQL &= "             AND TSC_CompteEtab.Etab_Id = " & _Etab_Id.ToString
        Else
            strSQL &= "             AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        strSQL &= "            ) "
        strSQL &= "ORDER BY Compte_Cpt_Affect "

        'Remplissage du combo type de compte
        c = New ArrayList
        selecteur = New Item
        selecteur.Code = Appli.CompteTous
        selecteur.Libelle = res.GetObject("CompteTous")
        c.Add(selecteur)
        VELRELIA.Global.Controls.RempliCombo(strSQL, cboExtraitCompte, "Compte_Id", "Compte_Lib", c)

    End Sub
    ''' <summary>
    ''' Fills the grid and the debit and credit totals from the current filters. The totals query
    ''' repeats the list's filters, so a filter added or changed in one must be mirrored in the
    ''' other, or the totals stop matching the rows.
    ''' </summary>
    Private Sub SelectListeExtraitCompte()

        ''Déclarations
        Dim ds As DataSet
        Dim strSQL As String

        'Flèche de sablier
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        '************
        'GRID : sélection des données
        '************
        strSQL = "SELECT DISTINCT J1.Journal_Date_Heure_Action As Journal_Date_Heure, "
        If _ELRETRA = True Then

            strSQL &= "(AC1.AnneeCivile_Lib || ' : ' || P1.Periode_Lib) AS Periode_Lib, "
            strSQL &= "(C1.Compte_Cpt_Affect) AS Compte_Lib, "

        Else

            strSQL &= "(C1.Compte_Lib || ' - ' || C1.Compte_Cpt_Affect) AS Compte_Lib, "

        End If
        strSQL &= " J1.Journal_Acte, "
        ' PostgreSQL folds unquoted aliases to lower case and names an unaliased CAST after its
        ' inner column. The column keys used later (for example "Journal_piece" and
        ' "Compte_Lib_Cp") therefore only work because the grid matches them without regard to
        ' case.
        strSQL &= " CAST(J1.Journal_Mnt_Debit AS varchar) AS Journal_Mnt_Debit, CAST(J1.Journal_Mnt_Credit AS varchar), "
        ' Empty text column that ModifGridExtraitCompte fills with the running balance.
        strSQL &= " J1.Compte_Id, null::varchar AS SoldeApres, "
        ' Counterpart account: the first line of the same piece on a class 5 or 7 account. With no
        ' ORDER BY, which one is returned is not fixed when there are several.
        strSQL &= " (SELECT (C2.Compte_Lib || ' - ' || C2.Compte_Cpt_Affect) AS Compte_Lib_CP "
        strSQL &= "   FROM TSC_Journal AS J2"
        strSQL &= " INNER JOIN TSC_Compte AS C2 ON J2.Compte_Id = C2.Compte_Id"
        strSQL &= " LEFT JOIN TSC_JournalEncaiss ON J2.Journal_Id = TSC_JournalEncaiss.Journal_Id"
        strSQL &= "   WHERE J1.Journal_Piece = J2.Journal_Piece "
        strSQL &= " AND (C2.Compte_Cpt_Affect LIKE '5%' OR C2.Compte_Cpt_Affect LIKE '7%') Limit 1) AS Compte_Lib_CP,"
        strSQL &= " J1.Journal_Detail, JournalEncaiss_Tireur, "
        strSQL &= " J1.Journal_Piece, TSC_Fqe.Fqe_Num, "
        strSQL &= " (SELECT Be_Num FROM TSC_Journal"
        strSQL &= "   INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        strSQL &= "   INNER JOIN TSC_Be ON TSC_JournalEncaiss.Be_Id = TSC_Be.Be_Id "
        strSQL &= "   INNER JOIN TSC_Compte  ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id"
        strSQL &= " WHERE(TSC_Journal.Journal_Piece = J1.Journal_Piece)"
        strSQL &= "   LIMIT 1) As Be_Num"
        strSQL &= " FROM (TSC_Journal AS J1 INNER JOIN TSC_Compte AS C1 ON J1.Compte_Id = C1.Compte_Id) "

        If _ELRETRA = True Then

            strSQL &= "INNER JOIN TSC_JournalCreance AS JC1 ON J1.Journal_Id = JC1.Journal_Id "
            strSQL &= "INNER JOIN ELRETRA_Creance AS Cr1 ON Cr1.Creance_Id = JC1.Creance_Id "
            strSQL &= "INNER JOIN TSC_Periode AS P1 ON Cr1.Periode_Id = P1.Periode_Id "
            strSQL &= "INNER JOIN TSC_AnneeCivile AS AC1 ON AC1.AnneeCivile_Id = P1.AnneeCivile_Id "

        End If

        strSQL &= "LEFT JOIN TSC_JournalEncaiss ON J1.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        strSQL &= "LEFT JOIN TSC_Fqe ON J1.Fqe_Id = TSC_Fqe.Fqe_Id "
        strSQL &= "WHERE C1.Compte_Cpt_Affect LIKE '4%' "
        strSQL &= "AND C1.Appli_Id " & (IIf(_ELRETRA = True, " = " & Appli.AppliCreance, " IS NULL "))
        strSQL &= "AND J1.Hote_Id = " & _Hote_Id.ToString & " "
        strSQL &= "AND J1.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtExtraitCompte.DateDebut.ToShortDateString) & " "
        ' DateFin plus one day with a strict "<" takes in the whole last day. For example, 01/01
        ' to 31/01 becomes >= 01/01 and < 01/02, so 31/01 at 23:59 is included.
        strSQL &= "AND J1.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtExtraitCompte.DateFin.AddDays(1).ToShortDateString) & " "
        If cboExtraitCompte.Value <> Appli.CompteTous Then
            strSQL &= "AND C1.Compte_ID = " & CInt(cboExtraitCompte.Value) & " "
        End If
        If _ELRETRA = True Then

            ' In ELRETRA mode these four act natures are left out of both the list and the totals.
            strSQL &= "AND J1.Journal_Acte NOT IN (" & Acte.Redevance & ", " & _
                                                    Acte.ActionCulturelle & ", " & _
                                                    Acte.Subvention & ", " & _
                                                    Acte.Dotation & ") "
            If cboExtraitComptePeriode.Value <> Appli.PeriodeTous Then
                strSQL &= " AND Cr1.Periode_Id = " & CInt(cboExtraitComptePeriode.Value) & " "
            End If

        End If
        ' The running balance is computed in row order, so this must stay chronological.
        strSQL &= " ORDER BY Journal_Date_Heure "

        'On charge les données triées dans le grid
        grdExtraitCompte.BeginUpdate()
        grdExtraitCompte.RempliGrid(strSQL, True, False, False, False)
        ModifGridExtraitCompte()
        grdExtraitCompte.EndUpdate()


        '*******
        'LES TOTAUX DEBIT ET CREDIT
        '*******

        strSQL = "SELECT SUM(Journal_Mnt_Credit) AS Credit, SUM(Journal_Mnt_Debit) AS Debit "
        strSQL &= "FROM TSC_Journal "
        If _ELRETRA = True Then
            strSQL &= "INNER JOIN TSC_JournalCreance ON TSC_Journal.Journal_Id = TSC_JournalCreance.Journal_Id "
            strSQL &= "INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id "
        End If
        strSQL &= "INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        strSQL &= "WHERE TSC_Journal.Hote_Id = " & _Hote_Id.ToString & " "
        strSQL &= "AND TSC_Compte.Compte_Cpt_Affect LIKE '4%' "
        strSQL &= "AND TSC_Compte.Appli_Id " & (IIf(_ELRETRA = True, " = " & Appli.AppliCreance, " IS NULL "))
        strSQL &= "AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtExtraitCompte.DateDebut.ToShortDateString) & " "
        strSQL &= "AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtExtraitCompte.DateFin.AddDays(1).ToShortDateString) & " "

        If cboExtraitCompte.Value <> Appli.CompteTous Then

            strSQL &= "AND TSC_Compte.Compte_Id = " & CInt(cboExtraitCompte.Value) & " "

        End If
        If _ELRETRA = True Then

            strSQL &= "AND TSC_Journal.Journal_Acte NOT IN (" & Acte.Redevance & ", " & _
                                                             Acte.ActionCulturelle & ", " & _
                                                             Acte.Subvention & ", " & _
                                                             Acte.Dotation & ") "
            If cboExtraitComptePeriode.Value <> Appli.PeriodeTous Then

                strSQL &= " AND ELRETRA_Creance.Periode_Id = " & CInt(cboExtraitComptePeriode.Value) & " "

            End If

        End If

        ds = New DataSet
        ' SUM with no GROUP BY always returns one row, with NULL when nothing matches. Rows(0)
        ' therefore exists, and SiDbNull turns the NULL into zero.
        If Variables.BDD.ExecuteSelect(strSQL, "DebitCredit", ds) = False Then

            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else

            txtTotalCredit.Text = Convert.AmountToDecimal(VELRELIA.Conversion.Convert.SiDbNull(ds.Tables(0).Rows(0).Item("Credit"), VELRELIA.Conversion.Convert.RetourDbNull.Zero))
            txtTotalDebit.Text = Convert.AmountToDecimal(VELRELIA.Conversion.Convert.SiDbNull(ds.Tables(0).Rows(0).Item("Debit"), VELRELIA.Conversion.Convert.RetourDbNull.Zero))

        End If

        'Flèche normale
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)

    End Sub
    ''' <summary>
    ''' Sets captions, widths, styles and the running balance on freshly loaded grid data. It must
    ''' run right after RempliGrid, because it reads the grid's DataTable.
    ''' </summary>
    Private Sub ModifGridExtraitCompte()

        Dim bandIntitule As Infragistics.Win.UltraWinGrid.UltraGridBand = grdExtraitCompte.Bands(0)
        Dim ColIntitule As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim RowIntitule As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim SoldeTrouve As Boolean
        Dim row As DataRow
        Dim Compte As VELRELIA.Global.Item
        Dim ComptesId As ArrayList
        '******
        'LIBELLE DES ENTETES DE COLONNES BDD
        '******
        For Each ColIntitule In bandIntitule.Columns
            ' Captions come from resource keys "TS_HoteExtraitCompte." plus the column key, so a
            ' new query column needs a matching resource entry.
            ColIntitule.Header.Caption = rmLibelle.GetObject("TS_HoteExtraitCompte." & ColIntitule.Key)
        Next

        '*****
        'NOMBRE AU CARACTERE POUR LA LARGEUR DE CHAQUE COLONNE
        '*****
        bandIntitule.Columns("Journal_Date_Heure").Width = 65
        If _ELRETRA = True Then
            bandIntitule.Columns("Periode_Lib").Width = 150
            bandIntitule.Columns("Compte_Lib").Width = 50
        Else
            bandIntitule.Columns("Compte_Lib").Width = 120
        End If
        bandIntitule.Columns("Journal_Acte").Width = 95
        bandIntitule.Columns("Journal_Mnt_Debit").Width = 53
        bandIntitule.Columns("Journal_Mnt_Credit").Width = 53
        bandIntitule.Columns("SoldeApres").Width = 63
        bandIntitule.Columns("Compte_Lib_Cp").Width = 130
        bandIntitule.Columns("Journal_Detail").Width = 112
        bandIntitule.Columns("Journal_piece").Width = 60
        bandIntitule.Columns("Be_Num").Width = 45
        bandIntitule.Columns("Fqe_Num").Width = 45
        grdExtraitCompte.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]

        '****
        'CACHE LES COLONNES NON VISUALISEES
        '****
        bandIntitule.Columns("Compte_Id").Hidden = True
        If _ELRETRA = True Then
            ' No balance is computed in ELRETRA mode, so the column is hidden there.
            bandIntitule.Columns("SoldeApres").Hidden = True
        End If


        '*****
        'COLONNE : COMBO SIMPLE
        '*****
        'Colonne ActeType
        bandIntitule.Columns("Journal_Acte").ValueList = Liste.ListeActe
        ' The value list shows act labels in place of codes; EditionExtraitCompte reads the cell
        ' Text to print those labels.
        bandIntitule.Columns("Journal_Acte").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        bandIntitule.Columns("Journal_Acte").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        '*****
        'COLONNE : ENTIER, POURCENT, DECIMAL
        '*****
        'Alignement à droite
        bandIntitule.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandIntitule.Columns("Journal_Mnt_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandIntitule.Columns("SoldeApres").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandIntitule.Columns("Journal_piece").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandIntitule.Columns("Be_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bandIntitule.Columns("Fqe_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        '******
        'CELLULE TEXTE COMPLETE EN NB DE CARACTERE AVEC ...
        '******
        bandIntitule.Columns("Journal_Detail").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter

        '********
        'COLONNE DATE
        '*********
        grdExtraitCompte.Bands(0).Columns("Journal_Date_Heure").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Date
        ' Two-digit year display only; the stored value is the full date.
        grdExtraitCompte.Bands(0).Columns("Journal_Date_Heure").MaskInput = "dd/mm/yy"
        grdExtraitCompte.Bands(0).Columns("Journal_Date_Heure").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        grdExtraitCompte.Bands(0).Columns("Journal_Date_Heure").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        grdExtraitCompte.Bands(0).Columns("Journal_Date_Heure").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

        grdExtraitCompte.Pyjama(grdExtraitCompte.Bands(0), "Journal_Piece")



        '*********
        'CALCUL DES SOLDES
        '*********
        If _ELRETRA = False Then
            'Si ce n'est pas la ELRETRA, on calcule les soldes. Sinon, on fait rien

            SoldeTrouve = False
            Dim strCompteId As String = ""
            ComptesId = New ArrayList

            'On parcours chaque ligne de résultat
            For Each row In CType(grdExtraitCompte.DataSource, DataTable).Rows

                strCompteId = row.Item("Compte_Id")
                If _ELRETRA = True Then
                    strCompteId &= "_" & cboExtraitComptePeriode.Value
                End If


                'On cherche si on a déjà calculé le solde initial pour la ligne
                SoldeTrouve = False
                For Each Compte In ComptesId

                    If Compte.Code = strCompteId Then

                        SoldeTrouve = True
                        Exit For

                    End If

                Next

                'Si on n'a pas trouvé le solde initial pour cette ligne, on le calcul
                If SoldeTrouve = False Then

                    Compte = New VELRELIA.Global.Item
                    Compte.Code = strCompteId

                    If _ELRETRA = True Then
                        Compte.Libelle = Journal.GetSoldeCompte(row.Item("Compte_Id"), _Hote_Id, dtExtraitCompte.DateDebut.Date, cboExtraitComptePeriode.Value)
                    Else
                        Compte.Libelle = Journal.GetSoldeCompte(row.Item("Compte_Id"), _Hote_Id, dtExtraitCompte.DateDebut.Date)
                    End If

                    ComptesId.Add(Compte)

                End If

            Next

            'On recalcule un par un le solde de la ligne, en fonction du solde initial, de la date de mise 
            'à jour de la ligne et du débit et crédit

            Dim soldeDepart As Integer

            For idLigne As Integer = 0 To CType(grdExtraitCompte.DataSource, DataTable).Rows.Count - 1

                row = CType(grdExtraitCompte.DataSource, DataTable).Rows(idLigne)

                strCompteId = row.Item("Compte_Id")
                If _ELRETRA = True Then
                    strCompteId &= "_" & cboExtraitComptePeriode.Value
                End If

                For Each Compte In ComptesId

                    If Compte.Code = strCompteId Then

                        soldeDepart = Compte.Libelle

                        If IsDBNull(row.Item("Journal_Mnt_debit")) = False Then
                            soldeDepart -= row.Item("Journal_Mnt_debit")
                        End If

                        If IsDBNull(row.Item("Journal_Mnt_credit")) = False Then
                            soldeDepart += row.Item("Journal_Mnt_credit")
                        End If

                        row.Item("SoldeApres") = soldeDepart

                        ' Carried forward so the next row of the same account starts from this
                        ' balance.
                        Compte.Libelle = soldeDepart

                        Exit For

                    End If

                Next

            Next


        End If


        '*****
        'APPLIQUER AUX LIGNES DU GRID LES SPECIFITES DES COLONNES CONVERT
        '*****
        For Each RowIntitule In grdExtraitCompte.Rows

            If IsDBNull(RowIntitule.Cells("Journal_Mnt_Debit").Value) = False Then
                RowIntitule.Cells("Journal_Mnt_Debit").Value = Conversion.Convert.AmountToDecimal(RowIntitule.Cells("Journal_Mnt_Debit").Value)
            End If

            If IsDBNull(RowIntitule.Cells("Journal_Mnt_Credit").Value) = False Then
                RowIntitule.Cells("Journal_Mnt_Credit").Value = Conversion.Convert.AmountToDecimal(RowIntitule.Cells("Journal_Mnt_Credit").Value)
            End If

            If IsDBNull(RowIntitule.Cells("SoldeApres").Value) = False Then
                RowIntitule.Cells("SoldeApres").Value = Conversion.Convert.AmountToDecimal(RowIntitule.Cells("SoldeApres").Value)
            End If

        Next

        ' Commits the rewritten cell values to the underlying DataTable.
        grdExtraitCompte.UpdateData()

    End Sub
#End Region

#Region "Etats"
    ''' <summary>
    ''' Builds the report table from the grid rows in their displayed order and formatting. Column
    ''' names must match the fields the report expects. Periode_Lib is only filled in ELRETRA mode and
    ''' stays empty otherwise.
    ''' </summary>
    Private Function EditionExtraitCompte() As DataSet

        ' Returns a DataSet containing DataTables.
        Dim dataSet As DataSet = New DataSet()

        ' Creates a DataTable.
        Dim dataTable As DataTable = New DataTable("Extrait")

        dataTable.Columns.Add("Journal_Date_Heure", GetType(Date))
        dataTable.Columns.Add("Periode_Lib")
        dataTable.Columns.Add("Compte_Lib")
        dataTable.Columns.Add("Journal_Acte")
        dataTable.Columns.Add("Compte_Lib_CP")
        dataTable.Columns.Add("Journal_Detail")
        dataTable.Columns.Add("Journal_Mnt_Debit")
        dataTable.Columns.Add("Journal_Mnt_Credit")
        dataTable.Columns.Add("SoldeApres")
        dataTable.Columns.Add("JournalEncaiss_Tireur")
        dataTable.Columns.Add("Journal_Piece")
        dataTable.Columns.Add("Fqe_Num")
        dataTable.Columns.Add("Be_Num")
        dataTable.Columns.Add("Hote_Id", GetType(Integer))

        ' Populates a new DataRow from the table, 
        ' and adds the DataRow to the Rows collection.
        Dim Ligne As DataRow
        For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdExtraitCompte.Rows
            Ligne = dataTable.NewRow
            Ligne.Item("Journal_Date_Heure") = Row.Cells("Journal_Date_Heure").Value

            If _ELRETRA = True Then

                Ligne.Item("Periode_Lib") = Row.Cells("Periode_Lib").Value

            End If
            Ligne.Item("Compte_Lib") = Row.Cells("Compte_Lib").Value
            Ligne.Item("Journal_Acte") = Row.Cells("Journal_Acte").Text
            Ligne.Item("Compte_Lib_CP") = Row.Cells("Compte_Lib_CP").Value
            Ligne.Item("Journal_Detail") = Row.Cells("Journal_Detail").Value
            Ligne.Item("Journal_Mnt_Debit") = Row.Cells("Journal_Mnt_Debit").Value
            Ligne.Item("Journal_Mnt_Credit") = Row.Cells("Journal_Mnt_Credit").Value
            Ligne.Item("SoldeApres") = Row.Cells("SoldeApres").Value
            ' Text rather than Value, so the report gets the displayed string.
            Ligne.Item("JournalEncaiss_Tireur") = Row.Cells("JournalEncaiss_Tireur").Text
            Ligne.Item("Journal_Piece") = Row.Cells("Journal_Piece").Value
            Ligne.Item("Fqe_Num") = Row.Cells("Fqe_Num").Value
            Ligne.Item("Be_Num") = Row.Cells("Be_Num").Value
            ' Repeated on every row so the report can link rows to the guest.
            Ligne.Item("Hote_Id") = _Hote_Id
            dataTable.Rows.Add(Ligne)
        Next

        ' Adds the table to the DataSet.
        dataSet.Tables.Add(dataTable)
        Return dataSet

    End Function
    ''' <summary>
    ''' Guest details plus the totals as currently displayed and the ELRETRA flag, for the report
    ''' header. On failure it shows the error and returns Nothing.
    ''' </summary>
    Private Function EditionParamHote() As Hashtable

        '*************
        'Déclarations
        '*************
        Dim htEdition As Hashtable = Nothing

        Try

            '*************
            'Récupération des infos générales de l'hote
            '*************
            htEdition = VELRELIA.Global.Data.GetHoteInfos(_Hote_Id)
            htEdition.Add("Credit", txtTotalCredit.Text)
            htEdition.Add("Debit", txtTotalDebit.Text)
            htEdition.Add("bELRETRA", _ELRETRA)
            Return htEdition

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            Return Nothing

        End Try

    End Function
#End Region

#Region "Chargement du UserControl"
    ''' <summary>
    ''' Entry point for the caller once the properties are set. The RowSelected handler has no
    ''' Handles clause, so this is the only place it gets attached. Removing it first keeps repeated
    ''' calls at a single handler and stops the combo fill and the Value reset from each triggering
    ''' a reload.
    ''' </summary>
    Public Sub ChargeExtraitCompte()

        'Désactive l'evenement RowSelected du combo de sélection des comptes
        RemoveHandler cboExtraitCompte.RowSelected, AddressOf cboExtraitCompte_RowSelected

        'Affichage liste des compte en fonction du type et de l'établissement
        SelectListeCompte()
        cboExtraitCompte.Value = 0

        'Si la ELRETRA est propose, on affiche le filtre périod
        If _ELRETRA = True Then

            lblTitreExtraitComptePeriode.Visible = True
            cboExtraitComptePeriode.Visible = True
            cboExtraitComptePeriode.InitTous(Appli.AppliCreance)
            cboExtraitComptePeriode.Value = 0

        End If

        'Affichage de tous les journaux des comptes en 4
        SelectListeExtraitCompte()

        'Active à nouveau l'evenement RowSelected du combo de sélection des comptes
        AddHandler cboExtraitCompte.RowSelected, AddressOf cboExtraitCompte_RowSelected

    End Sub
#End Region

End Class
