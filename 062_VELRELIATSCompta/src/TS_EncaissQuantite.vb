' Lets a user enter quantities against a host's price list in a grid shown inside a drop-down,
' totals the amount and shows the account balance after that amount. Init fills the grid, either
' from a query or from a table passed in, restyles it, then reads the balance of a default account
' chosen by host type. Each quantity change, typed or made with the +/- buttons, rewrites that
' row's amount and rebuilds the total over every row. It then raises ChangeMontant and refreshes
' the labels. Hote_Id, Hote_Elecom, Etab_Id and Appli_Id must be set before Init, because the
' query and the account lookup both read them.
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Global.Data
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Environnement.Environnement
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Public Class TS_EncaissQuantite

#Region "Déclaration"

    Private _Hote_Id As Integer
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property

    Private _Hote_Elecom As VELRELIA.Global.TypeHote
    Public Property Hote_Elecom() As VELRELIA.Global.TypeHote
        Get
            Return _Hote_Elecom
        End Get
        Set(ByVal Value As VELRELIA.Global.TypeHote)
            _Hote_Elecom = Value
        End Set
    End Property

    Private _Etab_Id As Integer
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            _Etab_Id = Value
        End Set
    End Property

    Private _Appli_Id As Integer
    Public Property Appli_Id() As Integer
        Get
            Return _Appli_Id
        End Get
        Set(ByVal Value As Integer)
            _Appli_Id = Value
        End Set
    End Property

    Private _LocationSouhaitee As System.Drawing.Point
    Public Property LocationSouhaitee() As System.Drawing.Point
        Get
            Return _LocationSouhaitee
        End Get
        Set(ByVal Value As System.Drawing.Point)
            _LocationSouhaitee = Value
        End Set
    End Property

    ''' <summary>
    ''' Sum of price times quantity over the grid rows, in the same integer units as Prix_Montant;
    ''' Init seeds it with the carried-over amount, and the first cell change recomputes it from the
    ''' rows.
    ''' </summary>
    Private _Montant As Integer
    Public ReadOnly Property Montant() As Integer
        Get
            Return _Montant
        End Get
    End Property

    ''' <summary>
    ''' Raised after every recalculation with the new total, so the host can follow the amount as it
    ''' changes.
    ''' </summary>
    Public Event ChangeMontant(ByVal Montant As Integer)

    ''' <summary>
    ''' Supplies the column header captions in ModifGridTarif, looked up by "TS_EncaissQuantite."
    ''' followed by the column key.
    ''' </summary>
    Dim rmLibelle As Resources.ResourceManager

#End Region

#Region "Evènement du controle"

    ''' <summary>
    ''' The parent is moved only when its X is 0, so a drop-down already placed elsewhere stays
    ''' where it is.
    ''' </summary>
    Private Sub TS_EncaissQuantite_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged

        If Me.Visible Then                                          ' Si c'est à l'affichage, 
            If Me.Parent.Location.X = 0 Then                        ' et qu'il est affiché dans le coin à 0,0 
                Me.Parent.Location = LocationSouhaitee              ' Alors je la bouge.
            End If

        End If
    End Sub

    Private Sub grdTarif_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdTarif.CellChange
        Try
            ' Commits the pending edit so the cell text and values read below reflect what was
            ' just entered.
            grdTarif.UpdateData()
            _Montant = 0

            Dim szText As String = String.Empty
            Dim iQte As Integer = 0

            ' The "_" prompt characters of the mask are removed; empty text counts as 0, otherwise
            ' the string is converted implicitly to Integer.
            szText = e.Cell.Text.Replace("_", "")
            iQte = IIf(szText.Length > 0, szText, 0)
            ' Only the edited row's Montant cell is rewritten. Example: Prix_Montant 350 and
            ' quantity 2 give "= " followed by AmountToDecimal(700) padded to 8 characters.
            e.Cell.Row.Cells("Montant").Value = "= " & AmountToDecimal(ToInt(e.Cell.Row.Cells("Prix_Montant").Value) * iQte).PadLeft(8)
            grdTarif.UpdateData()

            Dim row As UltraGridRow
            ' The total is rebuilt from scratch over all rows rather than adjusted by the change.
            ' Example: rows 350×2 and 200×1 give _Montant 900.
            For Each row In grdTarif.Rows
                szText = row.Cells("Quantite").Text.Replace("_", "")
                iQte = IIf(szText.Length > 0, szText, 0)
                _Montant += ToInt(row.Cells("Prix_Montant").Value) * iQte

            Next
            ' Any exception in this handler, such as a missing column, is swallowed, so the event
            ' and the labels keep their earlier values.
            RaiseEvent ChangeMontant(_Montant)
            CalculSoldeRestant()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Attached in ModifGridTarif to the Quantite editor's buttons, where Context is the grid cell
    ''' the button belongs to. The "plus" key adds one and any other key subtracts one, stopping at
    ''' 0 so this path never goes below zero.
    ''' </summary>
    Private Sub btnNbRepas_Click(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs)

        Try
            If TypeOf e.Context Is Infragistics.Win.UltraWinGrid.UltraGridCell Then
                Dim cellNbRepas As Infragistics.Win.UltraWinGrid.UltraGridCell = e.Context
                ' Prompt characters become "0", so an untouched "___" reads as 0.
                Dim iQte As Integer = cellNbRepas.Text.Replace("_", "0")

                If e.Button.Key = "plus" Then
                    iQte += 1
                Else
                    If iQte = 0 Then
                        Exit Sub
                    End If
                    iQte -= 1

                End If
                cellNbRepas.Value = iQte

                ' Calls the CellChange handler directly so the row amount, total, event and labels
                ' update as they would after a typed edit.
                grdTarif_CellChange(cellNbRepas, New Infragistics.Win.UltraWinGrid.CellEventArgs(cellNbRepas))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Fermer()
    End Sub

    Private Sub grdTarif_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdTarif.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Marking the key handled keeps the grid from also acting on Escape.
                e.Handled = True
                Fermer()

        End Select
    End Sub

#End Region

#Region "Méthodes"

    ''' <summary>
    ''' Picks the host type's default account for the establishment through GetDefaultCompte; a host
    ''' type other than the three listed leaves IdCpt at 0. The raw balance is kept in
    ''' lblSoldeSelf.Tag for CalculSoldeRestant, while lblSoldeSelfAvant keeps showing the balance
    ''' before the amount.
    ''' </summary>
    Private Sub AffichSoldeSelf()
        Dim IdCpt As Integer
        Select Case _Hote_Elecom
            Case VELRELIA.Global.TypeHote.Eleve : IdCpt = GetDefaultCompte(_Etab_Id, VELRELIA.Global.CompteAffecte.PA_eleve, 4)
            Case VELRELIA.Global.TypeHote.Resp : IdCpt = GetDefaultCompte(_Etab_Id, VELRELIA.Global.CompteAffecte.PA_Resp, 4)
            Case VELRELIA.Global.TypeHote.Commerc : IdCpt = GetDefaultCompte(_Etab_Id, VELRELIA.Global.CompteAffecte.Pa_commerc, 4)
        End Select

        lblSoldeSelf.Tag = VELRELIA.Global.Journal.GetSoldeCompte(IdCpt, _Hote_Id)
        lblSoldeSelfAvant.Text = AmountToDecimal(lblSoldeSelf.Tag) & " " & Environnement.GetCurrencySymbol

        CalculSoldeRestant()
    End Sub

    ''' <summary>
    ''' Example: Tag 1200 and _Montant 700 make lblSoldeSelf show AmountToDecimal(1900). This relies
    ''' on Tag holding a number, which Init and AffichSoldeSelf set before any call.
    ''' </summary>
    Private Sub CalculSoldeRestant()
        lblMontantEncaisse.Text = AmountToDecimal(_Montant) & " " & Environnement.GetCurrencySymbol
        lblSoldeSelf.Text = AmountToDecimal(lblSoldeSelf.Tag + _Montant) & " " & Environnement.GetCurrencySymbol
    End Sub

    ''' <summary>
    ''' Requires the control to sit directly in an Infragistics DropDownForm; with any other parent
    ''' the cast fails.
    ''' </summary>
    Private Sub Fermer()

        CType(Me.Parent, Infragistics.Win.DropDownManager.DropDownForm).Hide()

    End Sub

    ''' <summary>
    ''' Must run after binding, since columns are addressed by key: the data needs Prix_Id,
    ''' Prix_Borne, Prix_Montant, Prix_Usage, Montant, Prix_1Passage and Quantite, or the lookup
    ''' throws.
    ''' </summary>
    Private Sub ModifGridTarif()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand

        Dim iColumn As Integer = 0
        band = grdTarif.Bands(0)
        For iColumn = 0 To band.Columns.Count - 1
            band.Columns(iColumn).Header.Caption = rmLibelle.GetObject("TS_EncaissQuantite." & band.Columns(iColumn).Key)
        Next

        band.Columns("Prix_Id").Hidden = True
        band.Columns("Prix_Borne").Hidden = True
        ' Hidden but still read by the CellChange handler as the unit price.
        band.Columns("Prix_Montant").Hidden = True

        band.Columns("Prix_Usage").ValueList = VELRELIA.Global.Liste.ListeUsage(_Appli_Id)

        ' With these display columns disabled and the others hidden, Quantite is the column left
        ' for the user to edit.
        band.Columns("Prix_Usage").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        band.Columns("Prix_Montant").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        band.Columns("Montant").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        band.Columns("Prix_1Passage").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

        ' Entry is limited to three digits from 0 to 999, with "_" as the prompt, which is why
        ' both handlers strip or replace "_".
        band.Columns("Quantite").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.IntegerNonNegative
        band.Columns("Quantite").MaxValue = 999
        band.Columns("Quantite").MinValue = 0
        band.Columns("Quantite").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
        band.Columns("Quantite").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        band.Columns("Quantite").PromptChar = "_"c
        band.Columns("Quantite").MaskInput = "nnn"

        band.Columns("Prix_Usage").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
        band.Columns("Quantite").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

        band.Columns("Prix_Usage").Width = 90
        band.Columns("Quantite").Width = 80
        band.Columns("Prix_1Passage").Width = 60
        band.Columns("Montant").Width = 60

        grdTarif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Switch
        grdTarif.Appearance.BackColor = Color.White

        grdTarif.Selected.Rows.Clear()
        grdTarif.ActiveRow = Nothing

        band.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        band.Override.RowSpacingAfter = 2
        band.Override.RowSpacingBefore = 1

        grdTarif.RowAppearance.BorderColor = Color.DarkGray
        grdTarif.RowAlternateAppearance.BorderColor = Color.DarkGray

        band.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid

        ' One numeric editor, with the minus button then the plus button on its right, serves
        ' every Quantite cell, and its button clicks go to btnNbRepas_Click.
        Dim nb As New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Dim btnplus As New Infragistics.Win.UltraWinEditors.EditorButton("plus")
        Dim btnMoins As New Infragistics.Win.UltraWinEditors.EditorButton("moins")

        AddHandler nb.EditorButtonClick, AddressOf btnNbRepas_Click
        btnplus.Text = "+"
        btnMoins.Text = "-"

        btnMoins.Width = 18
        btnplus.Width = btnMoins.Width

        btnplus.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        btnMoins.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

        btnplus.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
        btnplus.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle

        btnMoins.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
        btnMoins.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle

        nb.ButtonsRight.Add(btnMoins)
        nb.ButtonsRight.Add(btnplus)

        band.Columns("Quantite").EditorControl = nb
        band.Columns("Quantite").ButtonDisplayStyle = ButtonDisplayStyle.Always

    End Sub

    ''' <summary>
    ''' Without dtReprise, loads the host's prices for the current application with SQL in
    ''' PostgreSQL syntax; with it, binds that table instead. The cursor is restored on both the
    ''' success and failure paths.
    ''' </summary>
    Private Sub SelectTarif(ByVal dtReprise As DataTable)
        Dim szQry As String
        Dim _Deduction As String = ""
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attendre)
        grdTarif.BeginUpdate()      ' Indispensable afin d'être sur d'initialiser les élèenments de la grille
        If dtReprise Is Nothing Then
            ' For application 1, each price is reduced by the sum of the host's aids with the same
            ' usage whose dates cover today, a null bound counting as open. COALESCE makes the
            ' reduction 0 when no aid matches. Example: price 400 and aid 150 give Prix_Montant
            ' 250 and Prix_1Passage "x" with 2.50 formatted.
            If _Appli_Id = 1 Then
                _Deduction = " - COALESCE((SELECT SUM(HoteAide.Aide_Mnt_Aide)  "
                _Deduction &= " FROM HoteAide "
                _Deduction = _Deduction & " WHERE HoteAide.Hote_Id = " & _Hote_Id
                _Deduction &= "   AND HoteAide.Aide_Usage = TSC_Prix.Prix_Usage "

                _Deduction &= "   AND (HoteAide.HoteAide_Date_Debut IS Null OR HoteAide.HoteAide_Date_Debut <= " & ToDateBDD(Now.ToShortDateString) & ") "
                _Deduction &= "   AND (HoteAide.HoteAide_Date_Fin   IS Null OR HoteAide.HoteAide_Date_Fin   >= " & ToDateBDD(Now.ToShortDateString) & ") "
                _Deduction &= " ), 0) "
            End If
            ' Quantite starts at 0 and Montant at "= " with 0 formatted. Prix_1Passage divides by
            ' 100, so amounts are held in integer hundredths. Rows come from HoteTarif, then
            ' Tarif, then Prix, sorted by usage.
            szQry = "  SELECT	Prix_Id, Prix_Usage, (Prix_Montant " & _Deduction & _
                                ") AS Prix_Montant, " & _
                                "0::int2 As Quantite, " & _
                                "'x' || To_Char(FLOAT4(Prix_Montant " & _Deduction & _
                                ") / 100, '990D99') As Prix_1Passage, " & _
                                "'= ' || To_Char(0, '9990D99') As Montant, " & _
                                "Prix_Borne"
            szQry = szQry & " FROM		TSC_HoteTarif"
            szQry = szQry & " INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id"
            szQry = szQry & " INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id"
            szQry = szQry & " WHERE		TSC_HoteTarif.Hote_Id = " & _Hote_Id
            szQry = szQry & " AND		Appli_Id = " & _Appli_Id
            szQry = szQry & " ORDER BY  Prix_Usage"
            If Not grdTarif.RempliGrid(szQry, True, False, False, False) Then
                MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Afficher)
                Exit Sub
            End If
        Else
            Dim ds As New DataSet
            ' A DataTable can belong to only one DataSet, so dtReprise must not already be in
            ' another one, or Add throws.
            ds.Tables.Add(dtReprise)
            If Not grdTarif.RempliGrid(ds, True, False, False, False) Then
                MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Afficher)
                Exit Sub
            End If
        End If

        ' Styling happens inside the BeginUpdate/EndUpdate pair, so the grid redraws once.
        ModifGridTarif()
        grdTarif.EndUpdate()

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Afficher)
    End Sub

#End Region

    ''' <summary>
    ''' The carried-over amount becomes the total and a first Tag value. SelectTarif has to run
    ''' before AffichSoldeSelf, which replaces Tag with the account balance and fills the labels.
    ''' _Montant stays at iMontantReprise until a cell change recomputes it from the grid rows.
    ''' </summary>
    Public Sub Init(ByVal dtReprise As DataTable, ByVal iMontantReprise As Integer)
        _Montant = iMontantReprise
        lblSoldeSelf.Tag = _Montant

        SelectTarif(dtReprise)
        AffichSoldeSelf()

    End Sub
End Class
