''' <summary>
''' Edits one sub-claim as a tab: a regime chosen in cboQualite, a day count, the lump-sum amount
''' derived from the matching forfait, and a grid of remise d'ordre (RO) rows. Init loads the regime
''' list, then the stored sub-claim and its RO rows, then sets entry or view mode. While the user
''' edits, AppliqueForfait and the grid handlers keep per-day rates, amounts and the trailing blank
''' grid row consistent, and events tell the host to refresh totals, rename or drop the tab. Saving
''' is expected to follow IsSaisieValideHoteTabQualiteCorrection: SauveSousCreance writes the
''' sub-claim, then SauveListeRO syncs the RO rows and logs each change as an event.
''' </summary>
Public Class TS_HoteTabQualiteCorrection

    ''' <summary>
    ''' Forfait amount per day in display units, set by AppliqueForfait or SelectSousCreance and 0
    ''' when no forfait matches; multiplied by 100 and by the day count to rebuild the integer
    ''' _MontantForfait.
    ''' </summary>
    Private MntForfaitParJour As Double = 0
    ''' <summary>
    ''' Per-day RO rate in decimal display units; when it is 0 or below, the grid stops deriving
    ''' days from amounts and amounts from days.
    ''' </summary>
    Private MntForfait1JourRO As Double = 0

    Private rmMessage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Passed back in every tab event so the host can tell which tab raised it.
    ''' </summary>
    Private _NumOnglet As Integer = -1

    ''' <summary>
    ''' -1 means the sub-claim has never been saved, which sends SauveSousCreance down its creation
    ''' branch.
    ''' </summary>
    Private _SousCreance_Num As Integer = -1
    ''' <summary>
    ''' Used as the filter in SelectSousCreance and SelectListeRO; with -1 both queries return no
    ''' rows, so a new tab starts empty.
    ''' </summary>
    Private _SousCreance_Id As Integer = -1
    Private _Creance_Id As Integer = -1
    Private _Hote_Id As Integer = -1
    Private _Periode_Id As Integer = -1
    Private _Categorie_Id As Char = ControlChars.NullChar

    Private _Etab_Id As Integer = -1
    Private _NbJoursOrigine As Integer = 0
    ''' <summary>
    ''' Last forfait id that was not -1. It starts at -1, so the first forfait applied never
    ''' triggers a rescale of the RO amounts; after that, a different forfait id does.
    ''' </summary>
    Private Forfait_Id_Precedent As Integer = -1
    Private _Forfait_Id As Integer = -1

    ''' <summary>
    ''' Integer lump sum: the per-day amount times 100 times the day count, rounded to a whole
    ''' number. It is recomputed whenever the forfait or the day count changes.
    ''' </summary>
    Private _MontantForfait As Integer = 0
    ''' <summary>
    ''' Values read at load time by SelectSousCreance; SauveSousCreance compares the day count and
    ''' regime with them to build the "before -&gt; after" event text.
    ''' </summary>
    Private _MontantForfaitOrigine As Integer = 0
    Private _Regime_IdOrigine As Integer = -1
    ''' <summary>
    ''' Set by every edit handler and cleared at the end of Init, because loading data fires the
    ''' same handlers.
    ''' </summary>
    Private bSousCreanceModifiee As Boolean = False

    ''' <summary>
    ''' Reentrancy guard. It is raised while code writes grid cells, so grdRO_AfterCellUpdate
    ''' ignores those writes. Without it, setting ro_mnt_ro from ro_jour would fire the handler
    ''' again and write ro_jour back.
    ''' </summary>
    Private bAfterCellUpdateEnCours As Boolean = False

    ''' <summary>
    ''' Raised for the host form, which owns the tabs and the overall totals; each handler here
    ''' passes Nothing for sender and e where the signature has them.
    ''' </summary>
    Event SupprimerQualiteCorrection(ByVal NumOnglet As Integer)
    Event RenommerQualiteCorrection(ByVal NumOnglet As Integer, ByVal Qualite As String)
    Event ActualiserTotalForfait(ByVal sender As Object, ByVal e As System.EventArgs)
    Event ActualiserTotalRemiseOrdre(ByVal sender As Object, ByVal e As System.EventArgs)
    Event ctrlELRETRA_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

#Region " Code Windows Form Designer"

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

#End Region

#Region " Propriétés "

    Public Property NumOnglet() As Integer
        Get
            Return _NumOnglet
        End Get
        Set(ByVal Value As Integer)
            _NumOnglet = Value
        End Set
    End Property

    Public Property SousCreance_Num() As Integer
        Get
            Return _SousCreance_Num
        End Get
        Set(ByVal Value As Integer)
            _SousCreance_Num = Value
        End Set
    End Property

    Public Property SousCreance_Id() As Integer
        Get
            Return _SousCreance_Id
        End Get
        Set(ByVal Value As Integer)
            _SousCreance_Id = Value
        End Set
    End Property

    Public Property Creance_Id() As Integer
        Get
            Return _Creance_Id
        End Get
        Set(ByVal Value As Integer)
            _Creance_Id = Value
        End Set
    End Property

    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property

    Public Property Periode_Id() As Integer
        Get
            Return _Periode_Id
        End Get
        Set(ByVal Value As Integer)
            _Periode_Id = Value
        End Set
    End Property

    Public Property Categorie_Id() As Char
        Get
            Return _Categorie_Id
        End Get
        Set(ByVal Value As Char)
            _Categorie_Id = Value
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

    ReadOnly Property NbJours() As Integer
        Get
            Return txtNbJours.Value
        End Get
    End Property

    ReadOnly Property NbJoursOrigine() As Integer
        Get
            Return _NbJoursOrigine
        End Get
    End Property

    ''' <summary>
    ''' Sums RO_Jour over the stored rows only. The Supprimer column is visible only in entry mode,
    ''' and only then does a trailing blank row exist, so that row is left out. Example: entry mode
    ''' with rows of 1.5 and 2 days plus the blank row gives 3.5.
    ''' </summary>
    ReadOnly Property NbJoursRO() As Double
        Get
            Dim iNbJoursRO As Double = 0
            Dim iNbLignes As Integer = grdRO.Rows.Count

            '-- On enlève la ligne 'nouvelle'
            If Not grdRO.Bands(0).Columns("Supprimer").Hidden Then
                iNbLignes = iNbLignes - 1
            End If

            Dim i As Integer
            For i = 0 To iNbLignes - 1
                iNbJoursRO += grdRO.Rows(i).Cells("RO_Jour").Value
            Next

            Return iNbJoursRO
        End Get
    End Property

    ReadOnly Property Forfait_Id() As Integer
        Get
            Return _Forfait_Id
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 when no forfait matched, even if _MontantForfait still holds an older value.
    ''' </summary>
    ReadOnly Property MontantForfait() As Integer
        Get
            If _Forfait_Id = -1 Then
                Return 0
            Else
                Return _MontantForfait
            End If
        End Get
    End Property

    ReadOnly Property MontantForfaitOrigine() As Integer
        Get
            Return _MontantForfaitOrigine
        End Get
    End Property

    ''' <summary>
    ''' Uses the same rule as NbJoursRO to skip the trailing blank row, and converts each decimal
    ''' grid amount back to the integer form with AmountToInteger before adding it up.
    ''' </summary>
    ReadOnly Property MontantTotalRemiseOrdre() As Integer
        Get
            Dim MontantRemiseOrdre As Integer = 0
            Dim iNbLignes As Integer = grdRO.Rows.Count

            '-- On enlève la ligne 'nouvelle'
            If Not grdRO.Bands(0).Columns("Supprimer").Hidden Then
                iNbLignes = iNbLignes - 1
            End If

            Dim i As Integer
            For i = 0 To iNbLignes - 1
                MontantRemiseOrdre += VELRELIA.Conversion.Convert.AmountToInteger(grdRO.Rows(i).Cells("RO_Mnt_Ro").Value)
            Next

            Return MontantRemiseOrdre
        End Get
    End Property

    ReadOnly Property QualiteCorrection() As String
        Get
            Return cboQualite.Text
        End Get
    End Property

    ''' <summary>
    ''' The combo is filled with Regime_Id as its value column, so this is the regime of the
    ''' selected row.
    ''' </summary>
    ReadOnly Property Regime_Id() As Integer
        Get
            Return cboQualite.Value
        End Get
    End Property

    ReadOnly Property Regime_IdOrigine() As Integer
        Get
            Return _Regime_IdOrigine
        End Get
    End Property

    ReadOnly Property SousCreanceModifiee() As Boolean
        Get
            Return bSousCreanceModifiee
        End Get
    End Property

#End Region

#Region " Actions "

    Private Sub BoutonsQualiteCorrection_SupprimerClick() Handles BoutonsQualiteCorrection.SupprimerClick
        RaiseEvent SupprimerQualiteCorrection(_NumOnglet)
    End Sub

    ''' <summary>
    ''' The combo value is a Regime_Id, even though the local variable is named iForfaitId.
    ''' AppliqueForfait runs before the events so that host handlers of ActualiserTotalForfait read
    ''' the new MontantForfait.
    ''' </summary>
    Private Sub cboQualite_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboQualite.RowSelected

        Dim iForfaitId As Integer = cboQualite.Value
        AppliqueForfait(iForfaitId)

        bSousCreanceModifiee = True

        RaiseEvent RenommerQualiteCorrection(_NumOnglet, cboQualite.Text)
        RaiseEvent ActualiserTotalForfait(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Recomputes the lump sum from the current per-day amount. Example: per-day 100 and 12 days
    ''' gives 100*100*12 = 120000. This handler also fires when SelectSousCreance loads the day
    ''' count, which is why Init clears the modified flag afterwards.
    ''' </summary>
    Private Sub txtNbJours_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNbJours.ValueChanged
        _MontantForfait = Convert.ToInt32(VELRELIA.Conversion.Convert.Arrondi((MntForfaitParJour * 100 * txtNbJours.Value), 0))
        txtMontant.Value = VELRELIA.Conversion.Convert.AmountToDecimal(_MontantForfait)


        bSousCreanceModifiee = True

        RaiseEvent ActualiserTotalForfait(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Filters keystrokes in the RO_Jour column only, so the day count stays a number with at most
    ''' one decimal separator.
    ''' </summary>
    Private Sub grdRO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdRO.KeyPress

        If grdRO.ActiveCell Is Nothing Then Return
        If grdRO.ActiveCell.Column.Key.ToLower <> "RO_Jour".ToLower Then Return

        'Remplace le point par la virgule, en fonction du contexte
        '-------------------------------------------------
        If e.KeyChar = "." Or e.KeyChar = "," Then
            If grdRO.ActiveCell.Text.IndexOf(".") = -1 And grdRO.ActiveCell.Text.IndexOf(",") = -1 Then
                e.KeyChar = VELRELIA.Environnement.Environnement.GetDecimalSeparator
            Else
                e.Handled = True
            End If
            'Bloque la saisie des autres caractères qui ne sont pas des chiffres
            '-------------------------------------------------
        ElseIf Asc(e.KeyChar) <> 8 Then
            If Not VELRELIA.Validation.Validate.IsValidKey(Asc(e.KeyChar), 5) Then
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reacts to a user edit in the RO grid: it links days and amount through the per-day RO rate,
    ''' and it turns the blank row into a stored one once it is used.
    ''' </summary>
    Private Sub grdRO_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdRO.AfterCellUpdate


        ' Cell writes made below, in AppliqueForfait or in ModifGridRO set the guard first, so
        ' they end here.
        If bAfterCellUpdateEnCours Then Exit Sub


        If grdRO.ActiveRow Is Nothing Then Exit Sub

        bAfterCellUpdateEnCours = True

        '--- Calculs en temps réel pour la ligne saisie
        Try
            Select Case e.Cell.Column.Key.ToLower
                Case "ro_motif_ro"
                    '--- Ajout motif de RO à la base
                    If e.Cell.Text.Trim.Length > 0 Then
                        If Not IsMotifExistant(e.Cell.Text) Then
                            If modMain.msgBox.Show("Voulez-vous ajouter ce nouveau motif à la liste des motifs existants ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                InsertMotif(e.Cell.Text)
                                grdRO.Bands(0).Columns("RO_Motif_Ro").ValueList = ListMotif()
                            End If
                        End If
                    End If

                ' Amount = days * rate, rounded to 2 decimals. Example: 2.5 days at 34.20 gives
                ' 85.50. A non-numeric day value throws to the empty Catch, which skips only this
                ' first block.
                Case "ro_jour"
                    '--- Montant RO = JourRO * Forfait
                    If MntForfait1JourRO <= 0 Then Exit Select
                    If Not IsNumeric(e.Cell.Value) Then Throw New Exception
                    e.Cell.Row.Cells("ro_mnt_ro").Value = VELRELIA.Conversion.Convert.Arrondi(e.Cell.Value * MntForfait1JourRO, 2)

                ' The inverse: days = amount / rate, left unrounded. Example: 85.50 / 34.20 gives
                ' 2.5.
                Case "ro_mnt_ro"
                    '--- JourRO = MontantRO / Forfait
                    If MntForfait1JourRO <= 0 Then Exit Select
                    e.Cell.Row.Cells("ro_jour").Value = e.Cell.Value / MntForfait1JourRO

            End Select
        Catch ex As Exception
        End Try

        Try
            ' An edit in the last row means the blank row is now in use. It gets the "X" delete
            ' button, and a fresh blank row is added whose Supprimer cell is plain Edit style, so
            ' it shows no button. Only rows marked "X" count as stored rows for
            ' ModeSaisieQualiteCorrection.
            If e.Cell.Row.Index = grdRO.Rows.Count - 1 Then
                e.Cell.Row.Cells("Supprimer").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                e.Cell.Row.Cells("Supprimer").Value = "X"

                grdRO.Bands(0).AddNew()
                grdRO.Rows(grdRO.Rows.Count - 1).Cells("Supprimer").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
            End If
            RaiseEvent ActualiserTotalRemiseOrdre(Nothing, Nothing)

        Catch ex As Exception
        End Try


        bSousCreanceModifiee = True

        bAfterCellUpdateEnCours = False

    End Sub

    ''' <summary>
    ''' Only the "X" button cells raise this event. Delete(False) removes the row without the grid's
    ''' own confirmation prompt, and only outside consultation mode.
    ''' </summary>
    Private Sub grdRO_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdRO.ClickCellButton

        Try
            If grdRO.ModeEdit <> VELRELIA.ControlsLook.ModeEdit.Consultation Then
                e.Cell.Row.Delete(False)
                RaiseEvent ActualiserTotalRemiseOrdre(Nothing, Nothing)
            End If

        Catch ex As Exception
        End Try

        bSousCreanceModifiee = True

    End Sub

    ''' <summary>
    ''' Forwards mouse-downs on the control and its grid to the host, with no sender or arguments.
    ''' </summary>
    Private Sub CtrlTab_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, grdRO.MouseDown
        RaiseEvent ctrlELRETRA_MouseDown(Nothing, Nothing)
    End Sub

#End Region

#Region " Données "

    ''' <summary>
    ''' Fills cboQualite from TSF_Regime sorted by label, with Regime_Id as the value, and selects
    ''' the first row if there is one.
    ''' </summary>
    Public Sub SelectListeRegime()

        Dim sSqlRegime As String
        sSqlRegime = "SELECT Regime_Id, Regime_Lib "
        sSqlRegime += "FROM TSF_Regime "
        sSqlRegime += "ORDER BY Regime_Lib "

        Global.VELRELIA.Global.Controls.RempliCombo(sSqlRegime, cboQualite, "Regime_Id", "Regime_Lib")

        If cboQualite.Rows.Count > 0 Then cboQualite.Rows(0).Selected = True

    End Sub

    ''' <summary>
    ''' Récupère et affiche les données du forfait correspondant aux infos de la créance
    ''' </summary>
    Private Sub AppliqueForfait(ByVal Regime_Id As Integer)

        ' Without a match, drwForfait stays Nothing and the Else branch below clears the forfait.
        Dim drwForfait As DataRow = Nothing

        Dim dsForfait As DataSet = modFonctions.SelectForfait(_Periode_Id, _Categorie_Id, _Etab_Id, Regime_Id)

        '-- Si le Regime_Id est correct, une seule ligne sera retournée pour le forfait  !
        If dsForfait.Tables(0).Rows.Count > 0 Then
            drwForfait = dsForfait.Tables(0).Rows(0)

            ' For a forfait flagged Forfait_Avec_Bareme, the lookup is repeated with the bareme id
            ' of the claim's household, and that first row replaces the first one. Any failure,
            ' including an empty second result, is swallowed by the empty Catch, so the first row
            ' is kept.
            If drwForfait("Forfait_Avec_Bareme") Then
                Try
                    Dim infosFoyer As Global.VELRELIA.Global.Bareme.InfosFoyer = Global.VELRELIA.Global.ELRETRA.GetInfosFoyerCreance(_Creance_Id)
                    If infosFoyer.iBaremeId <> -1 Then
                        dsForfait = Global.VELRELIA.Global.ELRETRA.SelectForfaitSelonInfosFoyer(_Periode_Id, _Categorie_Id, _Etab_Id, Regime_Id, infosFoyer.iBaremeId)
                        drwForfait = dsForfait.Tables(0).Rows(0)
                    End If

                Catch
                End Try
            End If
        End If

        If Not drwForfait Is Nothing Then
            _Forfait_Id = drwForfait("Forfait_Id")

            ' Per-day amount in display units. Example: Forfait_Mnt_Forfait 300000 over
            ' Forfait_Nb_Jour 30 gives 300000 / 3000 = 100.
            MntForfaitParJour = drwForfait("Forfait_Mnt_Forfait") / (drwForfait("Forfait_Nb_Jour") * 100)
            MntForfait1JourRO = VELRELIA.Conversion.Convert.AmountToDecimal(drwForfait("Forfait_Mnt_1jRO"))

            ' Count > 1 means at least one row besides the blank one exists. Rows are rescaled
            ' only when a known earlier forfait is replaced by a different one with a positive RO
            ' rate. The guard keeps AfterCellUpdate from firing for each cell written, and the
            ' loop stops at Count - 2 to leave the blank row alone.
            If grdRO.Rows.Count > 1 Then
                If Forfait_Id_Precedent <> -1 AndAlso Forfait_Id_Precedent <> _Forfait_Id Then
                    If MntForfait1JourRO > 0 Then
                        modMain.msgBox.Show("Les montants des remises d'ordre vont être adaptés à ce nouveau forfait.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Dim drwRO As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
                        Dim i As Integer

                        bAfterCellUpdateEnCours = True
                        For i = 0 To grdRO.Rows.Count - 2
                            drwRO = grdRO.Rows(i)
                            drwRO.Cells("RO_Mnt_Ro").Value = VELRELIA.Conversion.Convert.Arrondi(drwRO.Cells("RO_Jour").Value * MntForfait1JourRO, 2)
                        Next
                        bAfterCellUpdateEnCours = False

                    End If
                End If
            End If

            If _Forfait_Id <> -1 Then Forfait_Id_Precedent = _Forfait_Id

        Else
            ' With no forfait, MontantForfait returns 0, the grid no longer links days and
            ' amounts, and validation rejects the tab.
            _Forfait_Id = -1

            MntForfaitParJour = 0
            MntForfait1JourRO = 0

        End If

        ' Runs on both paths, so the displayed amount always follows the current per-day value and
        ' the current day count.
        _MontantForfait = Convert.ToInt32(VELRELIA.Conversion.Convert.Arrondi((MntForfaitParJour * 100 * txtNbJours.Value), 0))
        txtMontant.Value = VELRELIA.Conversion.Convert.AmountToDecimal(_MontantForfait)

    End Sub

    ''' <summary>
    ''' Loads the stored sub-claim with its forfait. MontantParJour is computed in SQL with the same
    ''' formula AppliqueForfait uses. When no row matches, the fields keep their defaults. The RO
    ''' grid is loaded in every case.
    ''' </summary>
    Private Sub SelectSousCreance()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim sSQL As String
        sSQL = "  SELECT SousCreance_Id, Regime_Lib, SousCreance_Nb_Jour, ELRETRA_SousCreance.Forfait_Id, "
        sSQL += " (Forfait_Mnt_Forfait/(Forfait_Nb_Jour*100))::Numeric As MontantParJour, Forfait_Mnt_1jRO "
        sSQL += " FROM ELRETRA_SousCreance "
        sSQL += "	INNER JOIN ELRETRA_Forfait ON ELRETRA_Forfait.Forfait_Id = ELRETRA_SousCreance.Forfait_Id "
        sSQL += " WHERE SousCreance_Id = " & _SousCreance_Id

        Dim ds As DataSet
        ds = New DataSet
        If Not Global.VELRELIA.Global.Variables.BDD.ExecuteSelect(sSQL, "SousCreance", ds) Then
            modMain.msgBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        If ds.Tables(0).Rows.Count > 0 Then
            ' Setting the combo text selects the matching regime, and _Regime_IdOrigine is then
            ' read back from the combo value. Assigning txtNbJours fires txtNbJours_ValueChanged,
            ' which recomputes the amount with the per-day value held at that moment.
            cboQualite.Text = ds.Tables(0).Rows(0)("Regime_Lib").ToString()
            txtNbJours.Value = ds.Tables(0).Rows(0)("SousCreance_Nb_Jour")
            _Forfait_Id = ds.Tables(0).Rows(0)("Forfait_Id")
            MntForfaitParJour = ds.Tables(0).Rows(0)("MontantParJour")
            MntForfait1JourRO = VELRELIA.Conversion.Convert.AmountToDecimal(ds.Tables(0).Rows(0)("Forfait_Mnt_1jRO"))

            _Regime_IdOrigine = cboQualite.Value
            _NbJoursOrigine = ds.Tables(0).Rows(0)("SousCreance_Nb_Jour")
            ' Original amount, built the same way as _MontantForfait. Example: per-day 100 and 12
            ' stored days gives 120000.
            _MontantForfaitOrigine = Convert.ToInt32(VELRELIA.Conversion.Convert.Arrondi((MntForfaitParJour * 100 * _NbJoursOrigine), 0))
        End If

        SelectListeRO()

    End Sub

    ''' <summary>
    ''' Loads only the RO rows of this sub-claim with a positive amount, ordered by number. Amounts
    ''' are divided by 100 into decimals for editing, and AmountToInteger converts them back on
    ''' save. The grid is frozen during the fill and the column setup, and the cursor set here is
    ''' also restored here.
    ''' </summary>
    Private Sub SelectListeRO()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim sSQL As String
        sSQL = "  SELECT RO_Num, RO_Motif_Ro, RO_Jour, FLOAT4(RO_Mnt_Ro)/100 AS RO_Mnt_Ro, RO_Constat "
        sSQL += " FROM ELRETRA_RO "
        sSQL += " WHERE SousCreance_Id = " & _SousCreance_Id
        sSQL += " AND ELRETRA_RO.RO_Mnt_Ro > 0 "
        sSQL += " ORDER BY RO_Num "

        grdRO.BeginUpdate()
        grdRO.RempliGrid(sSQL, True, False, False, False)
        ModifGridRO()
        grdRO.EndUpdate()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Sets up the grid columns after each fill. Headers come from the resources under "frmHote."
    ''' plus the column key. RO_Num and RO_Constat are loaded but hidden.
    ''' </summary>
    Private Sub ModifGridRO()

        Dim ugBand0 As Infragistics.Win.UltraWinGrid.UltraGridBand = grdRO.Bands(0)
        Dim ugColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim ugRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each ugColumn In ugBand0.Columns
            ugColumn.Header.Caption = rmLibelle.GetString("frmHote." & ugColumn.Key)
        Next

        ugBand0.Columns("RO_Num").Hidden = True
        ugBand0.Columns("RO_Constat").Hidden = True

        ugBand0.Columns("RO_Motif_Ro").ValueList = ListMotif()
        ugBand0.Columns("RO_Motif_Ro").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDown
        ugBand0.Columns("RO_Motif_Ro").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnter

        ugBand0.Columns("RO_Mnt_Ro").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CurrencyNonNegative

        '--- Ajout de la colonne des suppressions
        '--------------------------------------------------------
        ugBand0.Columns.Add("Supprimer", "")
        ugBand0.Columns("Supprimer").Width = 30
        ugBand0.Columns("Supprimer").DataType = GetType(String)
        ugBand0.Columns("Supprimer").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        ugBand0.Columns("Supprimer").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        ugBand0.Columns("Supprimer").CellButtonAppearance.ForeColor = Color.Red
        ugBand0.Columns("Supprimer").CellButtonAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        ugBand0.Columns("Supprimer").CellButtonAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        ugBand0.Columns("Supprimer").CellButtonAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        ugBand0.Columns("Supprimer").Hidden = True       'Mod en update
        ugBand0.Columns("Supprimer").Header.VisiblePosition = ugBand0.Columns.Count - 1
        ugBand0.Columns("Supprimer").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

        ' Every loaded row is marked "X" as a stored row, and the guard keeps these writes out of
        ' AfterCellUpdate.
        For Each ugRow In grdRO.Rows
            bAfterCellUpdateEnCours = True
            ugRow.Cells("Supprimer").Value = "X"
            bAfterCellUpdateEnCours = False
        Next

        '--- Alignement
        '----------------------------------------------------
        grdRO.Bands(0).Columns("RO_Jour").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        grdRO.Bands(0).Columns("RO_Mnt_Ro").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        grdRO.Bands(0).Columns("RO_Motif_Ro").Width = 120
        grdRO.Bands(0).Columns("RO_Jour").Width = 80
        grdRO.Bands(0).Columns("RO_Mnt_Ro").Width = 80

        grdRO.UpdateData()
        grdRO.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        grdRO.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

    End Sub

    ''' <summary>
    ''' Brings the ELRETRA_RO rows of sub-claim ssc_Id in line with the grid, and logs an event for
    ''' each added, changed or removed RO. The stored list is read first so that removed rows can
    ''' still be described. Any failure returns False straight away.
    ''' </summary>
    Private Function SauveListeRO(ByVal ssc_Id As Integer, ByVal ssc_Num As Integer, ByVal Creance_Id As Integer) As Boolean

        Dim sSQL As String = ""
        Dim sRoNums As String = ""
        Dim sEventComplet As String = ""

        '--- Récupération au préalable de la liste des RO existantes :
        '----------------------------------------------------------------
        Dim dsRemiseOrdre As DataSet = SelectListeRemiseOrdre(ssc_Id)

        If dsRemiseOrdre Is Nothing Then Return False

        '--- Parcours des remises d'ordre :
        '---------------------------------------------------------------
        Dim drwRO As Infragistics.Win.UltraWinGrid.UltraGridRow
        ' The loop stops at Count - 2 to skip the trailing blank row. sRoNums collects the number
        ' of every RO that is kept, as a comma list.
        For i As Integer = 0 To grdRO.Rows.Count - 2
            sEventComplet = ""
            drwRO = grdRO.Rows(i)

            ' A null RO_Num means the row was added in this session. It gets the next number from
            ' GetNextRoNum, is created, and is logged as "Ajout RO".
            If IsDBNull(drwRO.Cells("RO_Num").Value) Then
                '--- Création de la remise d'ordre
                Dim iRoNumNouvelle As Integer = GetNextRoNum(ssc_Num, Creance_Id)
                If iRoNumNouvelle = -1 Then Return False

                If sRoNums.Length > 0 Then sRoNums += ","
                sRoNums += iRoNumNouvelle.ToString

                sEventComplet = "Ajout RO '" & _
                    Global.VELRELIA.Global.Data.GetRegimeLib(Regime_Id) & _
                    "' : " & drwRO.Cells("RO_Jour").Text & _
                    " j pour '" & _
                    drwRO.Cells("RO_Motif_Ro").Text & "'"

                Dim iRoIdNouvelle As Integer = Global.VELRELIA.Global.ELRETRA.CreationRO( _
                                        ssc_Id, _
                                        drwRO.Cells("RO_Jour").Value, _
                                        VELRELIA.Conversion.Convert.AmountToInteger(drwRO.Cells("RO_Mnt_Ro").Value), _
                                        drwRO.Cells("RO_Motif_Ro").Text, _
                                        iRoNumNouvelle)


                If iRoIdNouvelle <= 0 Then Return False

                If Not Global.VELRELIA.Global.Evenement.SetEvenFicheELRETRA(_Hote_Id, sEventComplet, _Periode_Id) Then Return False

            Else
                '--- Mise à jour de la remise d'ordre
                '-----------------------------------------

                If sRoNums.Length > 0 Then sRoNums += ","
                sRoNums += drwRO.Cells("RO_Num").Value.ToString

                ' Existing rows are overwritten as a whole: motif, integer amount and days. The
                ' filter RO_Mnt_Ro > 0 matches the load query, so rows never loaded into the grid
                ' are not touched. An event is written only when IsRemiseOrdreModifiee reports a
                ' difference against the stored list.
                sSQL = "  UPDATE ELRETRA_RO "
                sSQL += " SET "
                sSQL += " RO_Motif_Ro = " & VELRELIA.Conversion.Convert.ToTxtBDD(drwRO.Cells("RO_Motif_Ro").Text)
                sSQL += ",RO_Mnt_Ro = " & VELRELIA.Conversion.Convert.AmountToInteger(drwRO.Cells("RO_Mnt_Ro").Value)
                sSQL += ",RO_Jour = " & VELRELIA.Conversion.Convert.ToRealBDD(drwRO.Cells("RO_Jour").Value)
                sSQL += " WHERE RO_Num = " & drwRO.Cells("RO_Num").Value
                sSQL += " AND SousCreance_Id = " & ssc_Id
                sSQL += " AND RO_Mnt_Ro > 0"
                If Not Global.VELRELIA.Global.Variables.BDD.ExecuteUpdate(sSQL, False) Then
                    modMain.msgBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                '-Trace des modifs de RO sur fiche ELRETRA :
                '---------------------------------------------------
                If modFonctions.IsRemiseOrdreModifiee(dsRemiseOrdre, drwRO.Cells("RO_Num").Value, drwRO.Cells("RO_Jour").Value, drwRO.Cells("RO_Motif_Ro").Text, _
                    Global.VELRELIA.Global.Data.GetRegimeLib(Regime_Id), sEventComplet) Then

                    If Not Global.VELRELIA.Global.Evenement.SetEvenFicheELRETRA(_Hote_Id, sEventComplet, _Periode_Id) Then Return False
                End If
            End If

        Next

        '--- Trace des suppressions de R.O. sur la fiche :
        '------------------------------------------------------------
        Dim aRoNums() As String = sRoNums.Split(CChar(","))
        Dim bRoAVerifier As Boolean
        For Each drwRoTraite As DataRow In dsRemiseOrdre.Tables(0).Rows

            bRoAVerifier = True
            For Each sRoNum As String In aRoNums
                If Integer.TryParse(sRoNum, 0) = True AndAlso sRoNum = drwRoTraite("RO_Num") Then
                    bRoAVerifier = False
                    Exit For
                End If
            Next

            If bRoAVerifier Then
                sEventComplet = "Suppr RO '" & _
                    Global.VELRELIA.Global.Data.GetRegimeLib(Regime_Id) & _
                    "' : " & drwRoTraite("RO_Jour") & _
                    " j pour '" & _
                    drwRoTraite("RO_Motif_Ro") & "'"

                If Not Global.VELRELIA.Global.Evenement.SetEvenFicheELRETRA(_Hote_Id, sEventComplet, _Periode_Id) Then Return False
            End If
        Next

        '--- Suppressions de la base de données
        '------------------------------------------------------------
        sSQL = "  DELETE"
        sSQL += " FROM ELRETRA_RO"
        sSQL += " WHERE SousCreance_Id = " & ssc_Id
        If sRoNums.Length > 0 Then
            sSQL += " AND RO_Num NOT IN (" & sRoNums & ")"
        End If
        sSQL += " AND RO_Mnt_Ro > 0"

        '--- Suppression de la base de données
        If Not Global.VELRELIA.Global.Variables.BDD.ExecuteDelete(sSQL, False) Then
            modMain.msgBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True

    End Function

#End Region

#Region " Méthodes "

    ''' <summary>
    ''' The order matters. The regime list must be filled before SelectSousCreance sets the combo
    ''' text. The Supprimer column created by ModifGridRO must exist before the mode is applied. The
    ''' modified flag is cleared last because loading fires the edit handlers.
    ''' </summary>
    Public Sub Init(ByVal bSaisie As Boolean)

        SelectListeRegime()
        SelectSousCreance()

        ModeSaisieQualiteCorrection(bSaisie)

        bSousCreanceModifiee = False

    End Sub

    ''' <summary>
    ''' Switches between entry and view mode. Entry mode keeps exactly one blank row at the end: one
    ''' is added when the grid is empty or its last row is marked "X". View mode removes a trailing
    ''' row that is not marked "X".
    ''' </summary>
    Public Sub ModeSaisieQualiteCorrection(ByVal bSaisie As Boolean)

        txtNbJours.Enabled = bSaisie
        cboQualite.Enabled = bSaisie

        BoutonsQualiteCorrection.Enabled = bSaisie

        If bSaisie Then
            grdRO.ModeEdit = Global.VELRELIA.ControlsLook.ModeEdit.Saisie
            grdRO.Bands(0).Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select

            If grdRO.Rows.Count = 0 OrElse grdRO.Rows(grdRO.Rows.Count - 1).Cells("Supprimer").Value = "X" Then
                grdRO.Bands(0).AddNew()
                grdRO.Rows(grdRO.Rows.Count - 1).Cells("Supprimer").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
            End If
        Else
            grdRO.ModeEdit = Global.VELRELIA.ControlsLook.ModeEdit.Consultation
            grdRO.Bands(0).Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Default
            If grdRO.Rows.Count > 0 AndAlso grdRO.Rows(grdRO.Rows.Count - 1).Cells("Supprimer").Value <> "X" Then
                grdRO.Rows(grdRO.Rows.Count - 1).Delete(False)
            End If
        End If

        grdRO.Bands(0).Columns("Supprimer").Hidden = (Not bSaisie)

    End Sub

    ''' <summary>
    ''' Stops at the first problem, sets focus and shows a message on the control concerned. It
    ''' checks that a forfait is set, that the day count is positive, and that each RO row has
    ''' numeric days, a motif and a positive amount. The RO totals must not exceed the sub-claim's
    ''' days or amount.
    ''' </summary>
    Public Function IsSaisieValideHoteTabQualiteCorrection(ByRef ErrorProviderHote As System.Windows.Forms.ErrorProvider) As Boolean

        If _Forfait_Id = -1 Then
            cboQualite.Focus()
            ErrorProviderHote.SetIconAlignment(cboQualite, ErrorIconAlignment.MiddleLeft)
            ErrorProviderHote.SetError(cboQualite, "Un forfait existant doit être sélectionné")
            Return False
        End If

        If txtNbJours.Value <= 0 Then
            txtNbJours.Focus()
            ErrorProviderHote.SetIconAlignment(txtNbJours, ErrorIconAlignment.MiddleLeft)
            ErrorProviderHote.SetError(txtNbJours, "Le nombre de jours d'une sous créance doit être strictement positif")
            Return False
        End If

        Dim iTotalJoursRO As Double = 0
        Dim iTotalMontantRO As Double = 0
        ' Count - 2 leaves out the trailing blank row of entry mode.
        For i As Integer = 0 To grdRO.Rows.Count - 2    'Enlève la ligne 'nouvelle'

            Dim drwRO As Infragistics.Win.UltraWinGrid.UltraGridRow = grdRO.Rows(i)

            If Not IsNumeric(drwRO.Cells("RO_Jour").Value) Then
                grdRO.CellFocus(drwRO.Cells("RO_Jour"), "Veuillez saisir un nombre de jours (à virgule si nécessaire)")
                Return False
            End If

            If drwRO.Cells("RO_Motif_Ro").Text = String.Empty Then
                grdRO.CellFocus(drwRO.Cells("RO_Motif_Ro"), "Un motif de remise d'ordre doit être saisi")
                Return False
            End If

            If IsDBNull(drwRO.Cells("RO_Mnt_Ro").Value) OrElse _
             drwRO.Cells("RO_Mnt_Ro").Value <= 0 Then
                grdRO.CellFocus(drwRO.Cells("RO_Mnt_Ro"), "Un montant positif doit être saisi")
                Return False
            End If

            iTotalJoursRO = iTotalJoursRO + drwRO.Cells("RO_Jour").Value
            iTotalMontantRO = iTotalMontantRO + drwRO.Cells("RO_Mnt_Ro").Value


        Next

        ' Example: a 10-day sub-claim with RO rows of 4 and 7 days totals 11, so it fails here.
        If iTotalJoursRO > txtNbJours.Value Then
            txtNbJours.Focus()
            ErrorProviderHote.SetIconAlignment(txtNbJours, ErrorIconAlignment.MiddleLeft)
            ErrorProviderHote.SetError(txtNbJours, "Le nombre de jours de remise d'ordre ne doit pas dépasser le nombre de jours de la sous-créance")

            Return False
        End If

        If iTotalMontantRO > txtMontant.Value Then
            txtMontant.Focus()
            ErrorProviderHote.SetIconAlignment(txtMontant, ErrorIconAlignment.MiddleLeft)
            ErrorProviderHote.SetError(txtMontant, "Le montant total des remises d'ordre ne doit pas dépasser le montant de la sous-créance")
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Saves the sub-claim in one of three ways, then always saves its RO list against the
    ''' resulting id and number. An unsaved tab creates a new sub-claim. A constatée one is
    ''' cancelled and recreated with the same number, and its RO rows are copied over. Any other
    ''' existing one is modified in place.
    ''' </summary>
    Public Function SauveSousCreance(ByVal CreanceId As Integer, ByVal Hote_Mode As Global.VELRELIA.Global.Mode, ByVal Division_Divcod As String) As Boolean

        Dim iSousCreanceNum As Integer

        Dim iSousCreanceId As Integer

        Dim sSQL As String

        If _SousCreance_Num = -1 Then
            '--- Création de la sous-créance :
            '-------------------------------------------------------------------

            '--- Get Max SousCreance_Num
            sSQL = "SELECT Max(SousCreance_Num) FROM ELRETRA_SousCreance WHERE Creance_Id = " & CreanceId
            Dim ds As DataSet = New DataSet()
            If Not Global.VELRELIA.Global.Variables.BDD.ExecuteSelect(sSQL, "SousCreanceNum", ds, False) Then
                modMain.msgBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' Example: existing numbers 2 and 3 give 4; with none yet, numbering starts at 2.
            If IsDBNull(ds.Tables(0).Rows(0).Item(0)) Then
                iSousCreanceNum = 2 'si aucune SousCreance num : on démarre à 2 car 1 = créance (historique)
            Else
                iSousCreanceNum = ds.Tables(0).Rows(0).Item(0) + 1
            End If

            '--- Création de la sous créance
            iSousCreanceId = Global.VELRELIA.Global.ELRETRA.CreationSousCreance(CreanceId, _
                                        Forfait_Id, _
                                        Hote_Mode, _
                                        _Categorie_Id, _
                                        Division_Divcod, _
                                        cboQualite.Text, _
                                        txtNbJours.Value, _
                                        iSousCreanceNum)

            If iSousCreanceId = -1 Then Return False

            '--- Evènement "Création Sous Creance" :
            '------------------------------------------------------------------
            Dim sEvent As String = "Ajout Qualité Correction : " & _
                NbJours & " j " & _
                "'" & Global.VELRELIA.Global.Data.GetRegimeLib(Regime_Id) & "' (" & _
                VELRELIA.Conversion.Convert.AmountToDecimal(MontantForfait) & " " & _
                VELRELIA.Environnement.Environnement.GetCurrencySymbol & ")"
            If Not Global.VELRELIA.Global.Evenement.SetEvenFicheELRETRA(_Hote_Id, sEvent, _Periode_Id) Then Return False

        Else
            If _SousCreance_Id = -1 Then
                modFonctions.Erreur("")
            End If

            iSousCreanceNum = _SousCreance_Num

            ' The recreated sub-claim gets a new id, and the old RO rows are copied to it first.
            ' SauveListeRO then syncs the grid against that new id.
            If modFonctions.IsSousCreanceConstatee(_SousCreance_Id) Then
                '--- Annulation de la sous créance précédente :
                '-------------------------------------------------------------------
                If Not Global.VELRELIA.Global.ELRETRA.AnnulationSousCreance(_SousCreance_Id) Then Return False

                '--- Création de la sous créance
                iSousCreanceId = Global.VELRELIA.Global.ELRETRA.CreationSousCreance(CreanceId, _
                                            Forfait_Id, _
                                            Hote_Mode, _
                                            _Categorie_Id, _
                                            Division_Divcod, _
                                            cboQualite.Text, _
                                            txtNbJours.Value, _
                                            _SousCreance_Num)

                If iSousCreanceId = -1 Then Return False

                '--- Recopie les motifs de la sous créance précédente :
                '-------------------------------------------------------------------
                If Not Global.VELRELIA.Global.ELRETRA.RecopieAnciennesRO(_SousCreance_Id, iSousCreanceId) Then Return False

            Else
                '--- Modification de la sous créance en cours :
                '-------------------------------------------------------------------
                iSousCreanceId = _SousCreance_Id
                If Not Global.VELRELIA.Global.ELRETRA.ModificationSousCreance( _
                                    _SousCreance_Id, _
                                    Forfait_Id, _
                                    Hote_Mode, _
                                    _Categorie_Id, _
                                    Division_Divcod, _
                                    cboQualite.Text, _
                                    txtNbJours.Value) Then Return False
            End If

            '--- Evènement "Modif Sous Creance" :
            '------------------------------------------------------------------
            Dim sEventQualiteCorrectionPrev As String
            Dim sEvent As String
            ' A modification is logged only when the day count or the regime differs from the
            ' values read at load time. A change to the RO rows alone is logged by SauveListeRO.
            If _NbJoursOrigine <> NbJours OrElse _Regime_IdOrigine <> Regime_Id Then
                sEventQualiteCorrectionPrev = "Modif Qualité Correction : " & _
                    _NbJoursOrigine & _
                    " j " & _
                    "'" & Global.VELRELIA.Global.Data.GetRegimeLib(_Regime_IdOrigine) & "'"
                sEvent = sEventQualiteCorrectionPrev & " -> " & _
                    NbJours & _
                    " j " & _
                    "'" & Global.VELRELIA.Global.Data.GetRegimeLib(Regime_Id) & "' (" & _
                    VELRELIA.Conversion.Convert.AmountToDecimal(MontantForfait) & " " & _
                    VELRELIA.Environnement.Environnement.GetCurrencySymbol & ")"

                If Not Global.VELRELIA.Global.Evenement.SetEvenFicheELRETRA(_Hote_Id, sEvent, _Periode_Id) Then Return False
            End If
        End If

        '--- Sauvegarde remise d'ordre
        '--------------------------------------------------------
        If Not SauveListeRO(iSousCreanceId, iSousCreanceNum, CreanceId) Then Return False

        Return True

    End Function

#End Region

End Class
