' Lets the user tick surcharge lines (majorations) in a grid, choose a date and debit those lines
' to one or more hosts inside a single database transaction. On load, the date picker starts after
' the establishment's last daily close date and the grid is filled. When Hote_Id is set, the grid
' shows only that host's majorations. Valeur is first seeded with Hote_Id. In multi-debit mode the
' host selection dialog replaces Valeur with a comma-separated id list, and OK stays disabled
' until then. OK runs InsertMajoration and sets DialogResult from its outcome, so Etab_Id, Hote_Id
' and DebitMultiple must be set before the form loads.
Imports System.Resources

Public Class frmHoteMajoration

    ''' <summary>
    ''' Passed to the grid's Charger together with the key "frmHote" when the list is loaded.
    ''' </summary>
    Dim rmLibelle As New ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Filled from the date picker only when InsertMajoration runs, so callers should read it after
    ''' the dialog returns OK.
    ''' </summary>
    Private _Date_Action As Date
    Public ReadOnly Property Date_Action() As Date
        Get
            Return _Date_Action
        End Get
    End Property

    Private _DebitMultiple As Boolean = False
    Public Property DebitMultiple() As Boolean
        Get
            Return _DebitMultiple
        End Get
        Set(ByVal Value As Boolean)
            _DebitMultiple = Value
        End Set
    End Property

    Private _Hote_Elecom As Global.VELRELIA.Global.TypeHote
    Public Property Hote_Elecom() As Global.VELRELIA.Global.TypeHote
        Get
            Return _Hote_Elecom
        End Get
        Set(ByVal Value As Global.VELRELIA.Global.TypeHote)
            _Hote_Elecom = Value
        End Set
    End Property

    Private _Etab_Id As Integer = -1
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            _Etab_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' -1 means no host: the grid then lists every majoration, and Valeur becomes "-1".
    ''' </summary>
    Private _Hote_Id As Integer = -1
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property


    ''' <summary>
    ''' Comma-separated host ids to debit, for example "3,7,9". It starts as Hote_Id converted to
    ''' text, and InsertMajoration splits it.
    ''' </summary>
    Private _Valeur As String
    Public ReadOnly Property Valeur() As String
        Get
            Return _Valeur
        End Get
    End Property

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Setting DialogResult on the modal form closes it, so a failed insert closes it with
        ' Cancel after its error message.
        If InsertMajoration() Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub frmAjouterMajoration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.aideajouter.png")
        '*** Droit de faire la majoration
        cmdOk.AccesBoutons(Global.VELRELIA.Global.Droit.AddMajorationManuel)

        '*** Date de début (pas avant le dernier bilan journalier
        Dim dtBFM As Date
        dtBFM = Global.VELRELIA.Global.Data.GetLastDateBFM(_Etab_Id)
        ' With no close date found, GetLastDateBFM's result equals the default Date, and the
        ' earliest date 1/1/1753 is allowed. Otherwise the first allowed day follows the close, so
        ' a close on the 10th allows the 11th onward.
        If dtBFM = Nothing Then
            dtMajoration.MinDate = #1/1/1753#
        Else
            dtMajoration.MinDate = dtBFM.AddDays(1)
        End If

        pnlDebitMultiple.Visible = _DebitMultiple
        _Valeur = _Hote_Id

        ' Hides the space of the multi-debit panel by shrinking the form by the panel's height
        ' when the panel is not shown.
        Me.Height -= IIf(_DebitMultiple, 0, pnlDebitMultiple.Height)

        SelectListeMajoration()
        ' In multi-debit mode OK stays off until cmdSelectHote_Click picks hosts. In single mode
        ' it depends only on the AddMajorationManuel right.
        cmdOk.Enabled = Not pnlDebitMultiple.Visible AndAlso Global.VELRELIA.Global.Autorisation.TypeAcces(Global.VELRELIA.Global.Droit.AddMajorationManuel) = Global.VELRELIA.Global.TypeAcces.Autorise
    End Sub

    Private Sub grdMajoration_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles grdMajoration.InitializeRow
        ' A DBNull application id is treated as 0 when building this row's drop-down lists.
        Dim Appli_Id As Integer = CInt(IIf(IsDBNull(e.Row.Cells("Appli_Id").Value), 0, e.Row.Cells("Appli_Id").Value))
        e.Row.Cells("Majoration_Usage").ValueList = Global.VELRELIA.Global.Liste.ListeUsage(Appli_Id)
        Dim majoration As Infragistics.Win.ValueList = Global.VELRELIA.Global.Liste.ListeMajorationObjet(Appli_Id)
        ' Adds an empty first entry so a row without an object still has an item to display.
        majoration.ValueListItems.Insert(0, Nothing, String.Empty)
        e.Row.Cells("Majoration_Objet").ValueList = majoration
        ' Each row gets the result of Convert.Clone of the shared ListAppliTarif rather than the
        ' shared list itself.
        e.Row.Cells("Appli_Id").ValueList = Global.VELRELIA.Conversion.Convert.Clone(Global.VELRELIA.Global.Variables.ListAppliTarif)
    End Sub

    Private Sub cmdSelectHote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectHote.Click
        ' sélection des Hote
        Dim frmS As New Global.VELRELIA.Forms.frmHoteSelect
        frmS.FiltreFicheBloque = False
        frmS.FiltreFicheCache = False
        frmS.FiltreFicheSupprime = False
        frmS.Etab_Id = _Etab_Id
        ' On OK the picked ids replace any earlier Valeur, including the Hote_Id seed.
        If frmS.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            _Valeur = frmS.Valeur
            cmdOk.Enabled = _Valeur.Length > 0 AndAlso Global.VELRELIA.Global.Autorisation.TypeAcces(Global.VELRELIA.Global.Droit.AddMajorationManuel) = Global.VELRELIA.Global.TypeAcces.Autorise
            ' The host count is the number of comma-separated pieces, so "3,7,9" shows 3.
            lblNbHote.Text = _Valeur.Split(","c).Length
        Else
            ' A cancelled selection clears the hosts and disables OK, so InsertMajoration cannot
            ' run on a stale list.
            _Valeur = String.Empty
            cmdOk.Enabled = False
            lblNbHote.Text = 0
        End If
        frmS.Dispose()
        frmS = Nothing
    End Sub

    ''' <summary>
    ''' Débite à chaque hôte choisi (Valeur) les majorations cochées, à la date choisie, sur les
    ''' comptes par défaut de l'application de chaque majoration (Resto.SaveMajoration), dans une
    ''' transaction : une erreur n'enregistre rien.
    ''' </summary>
    Private Function InsertMajoration() As Boolean
        Dim BDD As Global.VELRELIA.Database.BddNpgsql = Global.VELRELIA.Global.Variables.BDD
        Dim ds As DataSet
        Dim bOk As Boolean = True

        _Date_Action = CDate(dtMajoration.Value)
        ' If the connection or transaction cannot start, nothing has been written, and the method
        ' returns before the loop.
        If Not BDD.Open() OrElse Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        For Each sHote As String In _Valeur.Split(","c)
            ds = New DataSet
            ' Each host's Etab_Id and Hote_EleCom are read inside the same transaction. An unknown
            ' id, including the "-1" seed, stops the run, and everything is rolled back.
            If Not BDD.ExecuteSelect("SELECT Etab_Id, Hote_EleCom FROM TSF_Hote WHERE Hote_Id = " & CInt(sHote), "Hote", ds, False) _
               OrElse ds.Tables("Hote").Rows.Count = 0 Then
                bOk = False
                Exit For
            End If
            Dim row As DataRow = ds.Tables("Hote").Rows(0)
            For Each ligne As Infragistics.Win.UltraWinGrid.UltraGridRow In grdMajoration.Rows
                ' Only ticked rows are debited. Every ticked row is applied to every host.
                If Not grdMajoration.RowChecked(ligne) Then Continue For
                Dim eAppli As Global.VELRELIA.Global.Appli = CInt(ligne.Cells("Appli_Id").Value)
                ' A DBNull usage is passed as zero to the tariff lookup and to SaveMajoration.
                Dim eUsage As Global.VELRELIA.Global.Usage = CInt(Global.VELRELIA.Conversion.Convert.SiDbNull(ligne.Cells("Majoration_Usage").Value, Global.VELRELIA.Conversion.Convert.RetourDbNull.Zero))
                Dim iTarif, iCompte4, iCompte7 As Integer
                Global.VELRELIA.Global.Data.GetTarif(CInt(sHote), eAppli, eUsage, 1, iTarif)
                ' Default accounts come from the host's own establishment and from the account
                ' assignment for this application and the host's Hote_EleCom value, not from
                ' Etab_Id.
                Global.VELRELIA.Global.Data.GetDefaultCompte(CInt(row("Etab_Id")), Global.VELRELIA.Global.Data.GetCompteAffect(eAppli, CInt(row("Hote_EleCom"))), iCompte4, iCompte7)
                ' The row's object is turned into an anomaly value, which EncodeToBit encodes
                ' before it is saved. Each debit also gets its own serial number from GetNumSerie.
                If Not Global.VELRELIA.Global.Resto.SaveMajoration(CInt(sHote), iTarif, eUsage, _Date_Action, iCompte4, iCompte7, _
                        Global.VELRELIA.Conversion.Convert.EncodeToBit(Global.VELRELIA.Global.Data.GetAnomalie(CInt(ligne.Cells("Majoration_Objet").Value))), "Majoration manuelle", False, _
                        Global.VELRELIA.Global.Utils.GetNumSerie.ToString) Then
                    bOk = False
                    Exit For
                End If
            Next
            ' A failed save in the inner loop must also end the outer host loop, so that no
            ' further hosts are written before the rollback.
            If Not bOk Then Exit For
        Next
        If bOk Then
            ' A failed commit also counts as failure, so the error message is shown and False is
            ' returned.
            bOk = BDD.CommitTransaction(False)
        Else
            BDD.RollbackTransaction(False)
        End If
        If Not bOk Then MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' Reached on every path after the transaction began, so the connection is closed whether
        ' it committed or rolled back.
        BDD.Close()
        Return bOk
    End Function

    Private Sub SelectListeMajoration()
        Dim LeDSMajoration As New DataSet
        Dim Sql As String

        ' The wait cursor covers the query and the grid formatting, and is reset at the end.
        Cursor.Current = Global.VELRELIA.Affichage.Affichage.Curseur(Global.VELRELIA.Affichage.Affichage.Curseurs.Attendre)

        Sql = "SELECT TSC_Majoration.Majoration_Id, Appli_Id, Majoration_Usage, Majoration_Lib," & _
              " Majoration_Objet, Majoration_Montant, Majoration_Type"
        Sql = Sql & " FROM TSC_Majoration "
        ' With a host set, only majorations linked to it through TSC_HoteMajoration are listed.
        ' Otherwise the whole TSC_Majoration table is listed.
        If _Hote_Id > -1 Then
            Sql = Sql & "  INNER JOIN TSC_HoteMajoration ON TSC_Majoration.Majoration_Id = TSC_HoteMajoration.Majoration_Id"
            Sql = Sql & " WHERE Hote_Id = " & _Hote_Id
        End If
        Sql = Sql & " ORDER BY Appli_Id, Majoration_Usage"

        grdMajoration.Charger(Sql, "frmHote", rmLibelle)
        ' Must run after Charger, because it formats the columns and rows that Charger has just
        ' created.
        ModifGridMajoration()

        Cursor.Current = Global.VELRELIA.Affichage.Affichage.Curseur(Global.VELRELIA.Affichage.Affichage.Curseurs.Defaut)
    End Sub

    Private Sub ModifGridMajoration()
        With grdMajoration.Bands(0)
            .Columns("Majoration_Id").Hidden = True
            .Columns("Majoration_Type").Hidden = True
            .Columns("Majoration_Lib").Hidden = True

            .Columns("Majoration_Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

            .Columns("Appli_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            ' Column-level lists are cleared because grdMajoration_InitializeRow assigns per-row
            ' lists that depend on each row's application.
            .Columns("Appli_Id").ValueList = Nothing
            .Columns("Appli_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns("Majoration_Usage").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            .Columns("Majoration_Usage").ValueList = Nothing
            .Columns("Majoration_Usage").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns("Majoration_Objet").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            .Columns("Majoration_Objet").ValueList = Nothing
            .Columns("Majoration_Objet").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

            .Columns("Appli_Id").Width = 70
            .Columns("Majoration_Usage").Width = 110
            .Columns("Majoration_Objet").Width = 179
            .Columns("Majoration_Montant").Width = 50
        End With

        grdMajoration.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Dim ligne As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each ligne In grdMajoration.Rows
            ' The stored amount is converted for display. Percentage rows then get a " %" suffix,
            ' so 5 shows as "5 %".
            ligne.Cells("Majoration_Montant").Value = Global.VELRELIA.Conversion.Convert.AmountToDecimal(ligne.Cells("Majoration_Montant").Value)
            If ligne.Cells("Majoration_Type").Value = Global.VELRELIA.Global.MajorationType.Pourcentage Then
                ligne.Cells("Majoration_Montant").Value &= " %"
            End If
        Next
        ' Pushes these display edits from the cells into the grid's bound data.
        grdMajoration.UpdateData()
    End Sub
End Class
