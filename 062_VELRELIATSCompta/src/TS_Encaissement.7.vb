' Holds the public entry points of a payment-entry user control: loading its lookup lists, showing
' an existing payment, clearing the form and recording a new payment from the rows of
' grdSaisieEncaiss. ValideEncaissement chooses the insert or update path from ModeEdit and then
' resets the edit state, the shared-payment flag and the bank code. InsertEncaiss turns grid rows
' into a list of credit movements and passes them, with a header built from the form fields, to
' Journal.InsertEncaiss or Journal.InsertEncaissPartage. When a row's credit editor carries an
' article drop-down, it then saves the article sales per host in one database transaction. That
' transaction is committed only if every host succeeds; any failing step, including the commit,
' ends in a rollback at FinArticleAVendre.
Imports VELRELIA.Global

Partial Public Class TS_Encaissement
    Inherits System.Windows.Forms.UserControl

#Region " Variables "

    ''' <summary>
    ''' Horizontal is 0 and Vertical is 1. LineV shares Vertical's value, so a value set through
    ''' either name compares equal to the other.
    ''' </summary>
    Public Enum Disposition
        Horizontal
        Vertical
        ' Nom employé par TSJet (autre version de l'énumération)
        LineV = Vertical
    End Enum

    Private Enum ControleAAjouter
        TS_EncaissQuantite
        TS_EncaissArticleAVendre
    End Enum

#End Region

#Region " Controles "
#End Region

#Region "Public"
    ''' <summary>
    ''' With ModeEdit None the method returns at once, leaving the buttons, flag and bank code
    ''' untouched. Any other mode, including ones not listed, reaches the reset below.
    ''' </summary>
    Public Sub ValideEncaissement()
        Select Case Me.ModeEdit
            Case ControlsLook.ModeEdit.None
                Exit Sub
            Case ControlsLook.ModeEdit.InsertOnly
                Me.InsertEncaiss()
            Case ControlsLook.ModeEdit.UpdateOnly
                Me.UpdateEncaiss()
        End Select
        ' The reset runs after the save call whatever its outcome, because InsertEncaiss reports
        ' errors by message box and returns nothing.
        Me.ModeEdit = ControlsLook.ModeEdit.None
        Me.cmdAjouterHote.Visible = False
        Me.chkToutesLesCreances.Visible = False
        ' Clearing the flag sends the next InsertEncaiss down the single-payer branch unless it is
        ' set again.
        bEncaissementPartage = False
        sCodeBanque = ""
    End Sub

    Public Sub Charger()
        Me.BoutonsValide.AccesBoutons(Droit.Ajout)
        SelectListeCompte()
        ListCreance = VELRELIA.Global.Controls.RempliValueList("SELECT Creance_Id, Creance_Lib FROM ELRETRA_Creance", "Creance_Id", "Creance_Lib")
        SelectListeEtabPayeur()
        SelectListeMoyPaiement()
        SelectListeLieuCompensation()
        InitDate(True)
    End Sub

    ''' <summary>
    ''' The filter stays in sFiltreCompte for later parameterless Charger calls, since that overload
    ''' never resets it.
    ''' </summary>
    Public Sub Charger(ByVal FiltreCompte As String)
        sFiltreCompte = FiltreCompte
        Charger()
    End Sub

    ''' <summary>
    ''' Shows a payment with no particular host by passing 0 as Hote_Id.
    ''' </summary>
    Public Sub DetailEncaissement(ByVal Journal_Id As Integer, ByVal Journal_Piece As Integer)
        DetailEncaissement(Journal_Id, Journal_Piece, 0)
    End Sub

    ''' <summary>
    ''' The identifiers are stored in fields before Clear, SelectEncaiss and CalculTotal run, and
    ''' the total is computed only after the rows have been selected.
    ''' </summary>
    Public Sub DetailEncaissement(ByVal Journal_Id As Integer, ByVal Journal_Piece As Integer, ByVal Hote_Id As Integer)
        dtDateHeureAction.CalendarInfo.ResetMinDate()
        _HoteId = Hote_Id
        _JournalId = Journal_Id
        _JournalPiece = Journal_Piece
        Me.Clear()
        SelectEncaiss()
        CalculTotal()
    End Sub

    Public Sub Clear()

        ' Only the rows of the bound DataTable are removed, so the grid keeps its columns for the
        ' next SelectEncaiss.
        If Not (grdSaisieEncaiss.DataSource Is Nothing) Then
            CType(grdSaisieEncaiss.DataSource, DataTable).Clear()
        End If

        txtTotalEncaiss.Text = String.Format("{0:#0.00}", 0)

        lblTitreTotalArticleAVendre.Visible = False
        txtTotalArticleAVendre.Visible = False
        txtTotalArticleAVendre.Text = 0.ToString("0.00")

        dtDateHeureAction.Value = Now

        cboMoyPaiement.SelectedIndex = -1
        txtNumChq.Text = ""
        cboEtabPayeur.SelectedIndex = -1
        cboLieuCompens.SelectedIndex = -1
        cboTireur.Items.Clear()
        cboTireur.Text = String.Empty
        txtDetail.Text = ""
    End Sub

    Public Sub ClearTitulaire()
        cboTireur.Items.Clear()
        cboTireur.Text = String.Empty
    End Sub

    ''' <summary>
    ''' A Montant of -1 means each row's own Journal_Mnt_Credit is used. Any other value is written
    ''' as the credit of every processed row. DetailVente is used only when txtDetail is empty.
    ''' </summary>
    Public Sub InsertEncaiss(ByVal Montant As Integer, ByVal DetailVente As String)

        Dim listHote As New ArrayList
        Dim bHotePresent As Boolean = False
        Dim ds As New DataSet
        Dim bTraiterEvenement As Boolean = False
        Dim dt As DataTable
        Dim iRow As Integer
        Dim LVSEncaiss As Journal.DetailEncaiss
        Dim LVSHote As Item
        Dim MntCredit As Integer
        Dim TS_EncaissArticleAVendre1 As TS_EncaissArticleAVendre
        Dim z As Integer

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        '   ===== QUAND ARTICLE A VENDRE =====
        Dim lst_LVSMvt As New ArrayList
        Dim bBlocTraitementMvtValide As Boolean = True
        'fin

        Dim iStop As Integer = 0
        ' Caution stops two rows before the end and ELRETRA covers every row; any other type keeps
        ' iStop at 0 and handles row 0 only.
        If _TypeEncaissement = Journal.TypeEncaiss.Caution Then
            iStop = grdSaisieEncaiss.Rows.Count - 2
        ElseIf _TypeEncaissement = Journal.TypeEncaiss.ELRETRA Then
            iStop = grdSaisieEncaiss.Rows.Count - 1
        End If
        ' Worked example with 5 grid rows: Caution handles rows 0 to 3 and ELRETRA handles rows 0
        ' to 4. With a single row, Caution gives iStop -1 and no row is handled.
        For iRow = 0 To iStop

            '   ===== QUAND ARTICLE A VENDRE =====
            bBlocTraitementMvtValide = True
            ' Hidden rows never produce a movement.
            If grdSaisieEncaiss.Rows(iRow).Hidden Then
                bBlocTraitementMvtValide = False
            End If
            ' With Montant -1, a row is skipped when its credit text is blank or its value is
            ' null. When _JetId is -1, it is also skipped when the value is zero or negative.
            If Montant = -1 AndAlso (grdSaisieEncaiss.Rows(iRow).Cells("Journal_Mnt_Credit").Text.Trim = String.Empty OrElse IsDBNull(grdSaisieEncaiss.Rows(iRow).Cells("Journal_Mnt_Credit").Value) OrElse grdSaisieEncaiss.Rows(iRow).Cells("Journal_Mnt_Credit").Value <= 0 AndAlso _JetId = -1) Then
                bBlocTraitementMvtValide = False
            End If
            If bBlocTraitementMvtValide Then

                Dim LVSMvt As New Journal.DetailCredit
                LVSMvt.Compte_Credit_Id = CInt(grdSaisieEncaiss.Rows(iRow).Cells("Compte_Id").Value)
                ' IIf evaluates both branches, so AmountToInteger runs on the cell even when
                ' Montant is supplied.
                LVSMvt.Mnt_Credit = IIf(Montant = -1, Conversion.Convert.AmountToInteger(grdSaisieEncaiss.Rows(iRow).Cells("Journal_Mnt_Credit").Value), Montant)
                LVSMvt.Solde_Avant = Conversion.Convert.AmountToInteger(grdSaisieEncaiss.Rows(iRow).Cells("Journal_Solde_Avant").Value)
                ' A null Hote_Id becomes 0.
                LVSMvt.Hote_Id = IIf(IsDBNull(grdSaisieEncaiss.Rows(iRow).Cells("Hote_Id").Value), 0, grdSaisieEncaiss.Rows(iRow).Cells("Hote_Id").Value)
                ' A Creance_Id is read only for ELRETRA payments.
                If Me._TypeEncaissement = Journal.TypeEncaiss.ELRETRA Then
                    LVSMvt.Creance_Id = CInt(grdSaisieEncaiss.Rows(iRow).Cells("Creance_Id").Value)
                End If
                lst_LVSMvt.Add(LVSMvt)

                '   ===== QUAND ARTICLE A VENDRE =====
                MntCredit += LVSMvt.Mnt_Credit

                ' listHote holds one Item per host: Code is the Hote_Id and Libelle is the running
                ' sum of that host's credits. For example, rows (7, 1000), (7, 500) and (9, 200)
                ' give item 7 with 1500 and item 9 with 200.
                If bEncaissementPartage Then
                    bHotePresent = False
                    For z = 0 To listHote.Count - 1
                        If CType(listHote(z), Item).Code = grdSaisieEncaiss.Rows(iRow).Cells("Hote_Id").Value Then
                            CType(listHote(z), Item).Libelle = CInt(CType(listHote(z), Item).Libelle) + LVSMvt.Mnt_Credit
                            bHotePresent = True
                            Exit For
                        End If
                    Next
                    If Not bHotePresent Then
                        LVSHote = New Item
                        LVSHote.Code = grdSaisieEncaiss.Rows(iRow).Cells("Hote_Id").Value
                        LVSHote.Libelle = LVSMvt.Mnt_Credit
                        listHote.Add(LVSHote)
                    End If
                End If
                ' A copy of the article table from the row's drop-down is named after the row's
                ' host text and merged into ds. Several rows for the same host therefore end up in
                ' one table.
                If Not (grdSaisieEncaiss.Rows(iRow).Cells("Journal_Mnt_Credit").EditorControl Is Nothing) Then
                    If TypeOf DirectCast(DirectCast(grdSaisieEncaiss.Rows(iRow).Cells("Journal_Mnt_Credit").EditorControl, Infragistics.Win.UltraWinEditors.UltraTextEditor).ButtonsRight(0), Infragistics.Win.UltraWinEditors.DropDownEditorButton).Control Is TS_EncaissArticleAVendre Then
                        TS_EncaissArticleAVendre1 = DirectCast(DirectCast(DirectCast(grdSaisieEncaiss.Rows(iRow).Cells("Journal_Mnt_Credit").EditorControl, Infragistics.Win.UltraWinEditors.UltraTextEditor).ButtonsRight(0), Infragistics.Win.UltraWinEditors.DropDownEditorButton).Control, TS_EncaissArticleAVendre)
                        dt = CType(TS_EncaissArticleAVendre1.grdArticle.DataSource, DataTable).Copy
                        dt.TableName = grdSaisieEncaiss.Rows(iRow).Cells("Hote_Id").Text
                        If ds.Tables.Contains(dt.TableName) Then
                            ds.Tables(dt.TableName).Merge(dt)
                        Else
                            ds.Tables.Add(dt)
                        End If
                    End If
                End If

                '   ===== FIN ARTICLE A VENDRE =====

            End If
        Next
        LVSEncaiss = New Journal.DetailEncaiss
        LVSEncaiss.Etab_Payeur = cboEtabPayeur.Text
        LVSEncaiss.Lieu_Compens = cboLieuCompens.Text
        LVSEncaiss.Num_Cheque = txtNumChq.Text
        ' The drawer name is cut to at most 50 characters; Math.Min keeps Substring in range for
        ' shorter text.
        LVSEncaiss.Nom_Tireur = cboTireur.Text.Substring(0, Math.Min(cboTireur.Text.Length, 50))
        LVSEncaiss.Detail_Vente = IIf(txtDetail.Text.Equals(String.Empty), DetailVente, txtDetail.Text)
        LVSEncaiss.Date_Heure = Me.DateAction()
        ' A shared payment with no detail gets "Déposé par" plus the depositor name, also capped
        ' at 50 characters.
        If bEncaissementPartage AndAlso LVSEncaiss.Detail_Vente = String.Empty Then
            LVSEncaiss.Detail_Vente = Strings.Left("Déposé par " & _HoteNomPrenom, 50)
        End If

        If bEncaissementPartage Then

            '   ===== QUAND ARTICLE A VENDRE =====
            If Journal.InsertEncaissPartage(lst_LVSMvt, LVSEncaiss, cboMoyPaiement.Value, listHote, _TypeEncaissement, _HoteId, _CautionId, _JetId, True) Then
                ' After a successful insert, a trailing row with an empty Compte_Id is removed,
                ' but only when it is not the grid's sole row.
                If grdSaisieEncaiss.Rows.Count > 1 AndAlso grdSaisieEncaiss.Rows(grdSaisieEncaiss.Rows.Count - 1).Cells("Compte_Id").Text = "" Then
                    CType(grdSaisieEncaiss.DataSource, DataTable).Rows.RemoveAt(grdSaisieEncaiss.Rows.Count - 1)
                End If
            Else
                MessageBox.Show("Erreur lors de l'insertion de l'encaissement" & IIf(_TypeEncaissement = VELRELIA.Global.Journal.TypeEncaiss.ELRETRA, " ELRETRA", "") & " sur plusieurs personnes", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' The entry is cancelled, yet execution continues to the article section below.
                AnnulerEncaissement()
            End If

        Else

            Dim Journal_Id As Integer = -1
            '   ===== QUAND ARTICLE A VENDRE =====
            If Journal.InsertEncaiss(lst_LVSMvt, LVSEncaiss, cboMoyPaiement.Value, MntCredit, _TypeEncaissement, _HoteId, _CautionId, _JetId, Journal_Id, True) Then
                If grdSaisieEncaiss.Rows.Count > 1 AndAlso grdSaisieEncaiss.Rows(grdSaisieEncaiss.Rows.Count - 1).Cells("Compte_Id").Text = "" Then
                    CType(grdSaisieEncaiss.DataSource, DataTable).Rows.RemoveAt(grdSaisieEncaiss.Rows.Count - 1)
                End If
            Else
                MessageBox.Show("Erreur lors de l'insertion de l'encaissement" & IIf(_TypeEncaissement = VELRELIA.Global.Journal.TypeEncaiss.ELRETRA, " ELRETRA", ""), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                AnnulerEncaissement()
            End If

        End If

        '   ===== QUAND ARTICLE A VENDRE =====
        If Not (ds Is Nothing) AndAlso ds.Tables.Count > 0 Then

            ' ds is always created, so only its table count decides whether this block runs.
            If Not Variables.BDD.Open Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If Not Variables.BDD.BeginTransaction(False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The flag marks an open transaction. It is cleared only after a successful
                ' commit, so a GoTo or a failed commit leads to the rollback at FinArticleAVendre.
                bTraiterEvenement = True

                Dim x, y, ModeHote, Compte_Credit_Id, Compte_Debit_Id, Nb_Article, PU_Vente, Montant_Total As Integer
                For Each vtable As DataTable In ds.Tables

                    ' Columns whose names start with TS_, in any case, are dropped. The loop walks
                    ' backwards so RemoveAt does not shift columns still to be checked.
                    For r As Integer = vtable.Columns.Count - 1 To 0 Step -1
                        If vtable.Columns(r).ColumnName.ToLower.StartsWith("TS_".ToLower) Then
                            vtable.Columns.RemoveAt(r)
                        End If
                    Next
                    Nb_Article = 0
                    PU_Vente = 0
                    Montant_Total = 0
                    ' Rows with no positive quantity or price are removed, and the rest add
                    ' quantity times unit price. For example, 3 articles at 250 and 2 at 100 give
                    ' Montant_Total 950. A row whose values fail to convert stays in the table but
                    ' is not counted.
                    For s As Integer = vtable.Rows.Count - 1 To 0 Step -1
                        Try
                            Nb_Article = vtable.Rows(s).Item("Nb_Article")
                            PU_Vente = Conversion.Convert.AmountToInteger(vtable.Rows(s).Item("Article_Prix_Vente"))
                            If Nb_Article <= 0 OrElse PU_Vente <= 0 Then
                                vtable.Rows.RemoveAt(s)
                            Else
                                Montant_Total += (Nb_Article * PU_Vente)
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                    ' A table with no positive total is neither saved nor logged.
                    If Montant_Total > 0 Then
                        ' The table name, which is the host's Hote_Id text, is converted to the
                        ' Integer y.
                        y = vtable.TableName
                        ' x and ModeHote, read after this call, supply the host type and mode used
                        ' for the accounts and the sale.
                        If Not Data.GetHoteElecomMode(y, x, ModeHote) Then
                            GoTo FinArticleAVendre
                        End If
                        ' The credit and debit accounts for the sale depend on the host type and
                        ' _Etab_Id.
                        ArticleAVendre.GetCompteArticleAVendre(CType(x, TypeHote), _Etab_Id, Compte_Credit_Id, Compte_Debit_Id)
                        If Not ArticleAVendre.SaveConsoArticleAVendre(y, vtable, Montant_Total, Me.DateAction, CType(ModeHote, Mode), Compte_Credit_Id, Compte_Debit_Id, txtDetail.Text, Utils.GetNumSerie, Nothing) Then
                            GoTo FinArticleAVendre
                        End If
                        ' The logged amount is converted back to decimal and followed by the
                        ' currency symbol.
                        Evenement.SetEvenFiche(y, Acte.Article__Achat_Insertion, "Ajout d'une vente d'articles pour le " & DateAction.ToShortDateString & " (" & Conversion.Convert.AmountToDecimal(Montant_Total) & " " & Environnement.Environnement.GetCurrencySymbol & ")")
                    End If
                Next

                If Not Variables.BDD.CommitTransaction(False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    bTraiterEvenement = False
                    If Not Variables.BDD.Close() Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If
            End If
        End If
' Reached normally after the article block or by GoTo from a failed host step.
FinArticleAVendre:
        ' Rollback is needed only while a transaction is still open; the connection is closed
        ' after a successful rollback.
        If bTraiterEvenement Then
            If Not Variables.BDD.RollbackTransaction(False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                If Not Variables.BDD.Close() Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
        End If
        '   ===== FIN ARTICLE A VENDRE =====

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    Public Sub InsertEncaiss()
        ' -1 tells the overload to take each row's own credit, and the empty detail leaves
        ' txtDetail or the default text in charge.
        InsertEncaiss(-1, "")
    End Sub

    ''' <summary>
    ''' PosX sums the widths of visible columns up to and including the active one, adds the row
    ''' selector, then subtracts the drop-down control's width so their right edges align. For
    ''' example, widths 80 and 120, a selector of 20 and a 150-wide control give 70. PosY is two
    ''' header heights plus (row index + 1) times the row height; header 20, row index 2 and height
    ''' 18 give 94. Any exception is ignored and no drop-down appears.
    ''' </summary>
    Private Sub AfficherControlCacheDerriereListeDeroulanteCelluleActive()
        Try
            If Not grdSaisieEncaiss.ActiveCell.EditorControl Is Nothing Then
                Dim PosX As Integer = 0
                Dim PosY As Integer = 0
                For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In grdSaisieEncaiss.Bands(0).Columns
                    If Not col.Hidden AndAlso col.Index <= grdSaisieEncaiss.ActiveCell.Column.Index Then
                        PosX = PosX + col.Width
                    End If
                Next
                If PosX > 0 Then
                    PosX = PosX + grdSaisieEncaiss.Bands(0).RowSelectorWidthResolved
                    PosX = PosX - DirectCast(DirectCast(grdSaisieEncaiss.ActiveCell.EditorControl, Infragistics.Win.UltraWinEditors.UltraTextEditor).ButtonsRight(0), Infragistics.Win.UltraWinEditors.DropDownEditorButton).Control.Width
                End If
                PosY = (grdSaisieEncaiss.Bands(0).Header.Height * 2) + ((grdSaisieEncaiss.ActiveCell.Row.Index + 1) * grdSaisieEncaiss.ActiveCell.Row.Height)
                CObj(DirectCast(DirectCast(grdSaisieEncaiss.ActiveCell.EditorControl, Infragistics.Win.UltraWinEditors.UltraTextEditor).ButtonsRight(0), Infragistics.Win.UltraWinEditors.DropDownEditorButton).Control).LocationSouhaitee = grdSaisieEncaiss.PointToScreen(New Point(PosX, PosY))
                DirectCast(DirectCast(grdSaisieEncaiss.ActiveCell.EditorControl, Infragistics.Win.UltraWinEditors.UltraTextEditor).ButtonsRight(0), Infragistics.Win.UltraWinEditors.DropDownEditorButton).DropDown()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub LireCheque()
        ' Runs the cheque-number button handler directly, passing Nothing as both sender and event
        ' arguments.
        Me.txtNumChq_EditorButtonClick(Nothing, Nothing)
    End Sub
#End Region  'Public

End Class
