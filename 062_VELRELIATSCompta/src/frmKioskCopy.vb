' Copies the function configuration (KSK_Fonction rows) of one source kiosk onto several
' destination kiosks, all with Appli_Id 20. On load, the source combo lists only kiosks that
' already have KSK_Fonction rows and selects the first one. The destination grid lists the other
' kiosks of the same application, and it is re-queried whenever the source changes. When the user
' confirms, CopyKiosk replaces each selected destination's rows with copies of the source's rows
' inside one transaction, then closes the form with OK.
Imports Infragistics.Win.UltraWinGrid

Public Class frmKioskCopy

#Region " Declarations "
    'Ressources
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)   'Gestionnaire de ressources
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)   'Gestionnaire de ressources


#End Region

    ''' <summary>
    ''' The source is filled and selected first, because SelectKioskDestination reads
    ''' cboKioskSource.Value to leave the source kiosk out of the destinations.
    ''' </summary>
    Private Sub frmKioskCopy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Rempli les combos Kiosk
        SelectKioskSource()
        SelectKioskDestination()
    End Sub


    Private Sub SelectKioskSource()
        Dim ds As New DataSet
        Dim cmd As String

        cmd = "SELECT * "
        cmd &= "   FROM TSF_Borne "
        cmd &= " WHERE Borne_Id IN ("
        ' The grouped subquery gives each configured Borne_Id once, so a kiosk with no
        ' KSK_Fonction rows cannot be picked as a source.
        cmd &= "       SELECT Borne_Id FROM KSK_Fonction GROUP BY Borne_Id)"
        cmd &= "   AND Appli_Id = " & 20
        cmd &= " ORDER BY Borne_Lib"
        Global.VELRELIA.Global.Controls.RempliCombo(cmd, cboKioskSource, "Borne_Id", "Borne_Lib")

        'Selectionne la premiere ligne
        If Me.cboKioskSource.Rows.Count > 0 Then
            ' If no kiosk is configured, Value stays Nothing and the destination grid then shows
            ' every kiosk of the application.
            Me.cboKioskSource.SelectedRow = Me.cboKioskSource.Rows(0)
        End If
    End Sub


    Private Sub SelectKioskDestination()
        Dim ds As New DataSet
        Dim cmd As String

        cmd = "SELECT * "
        cmd &= " FROM TSF_Borne "
        cmd &= " WHERE Appli_Id = " & 20
        ' The source id is appended as it stands, so the grid never offers to copy a kiosk onto
        ' itself.
        If Me.cboKioskSource.Value IsNot Nothing Then
            cmd &= " AND Borne_Id <> " & Me.cboKioskSource.Value
        End If
        cmd &= " ORDER BY Borne_Lib"
        ' On failure the error is shown and the grid keeps its previous data source.
        If Not Global.VELRELIA.Global.Variables.BDD.ExecuteSelect(cmd, "Kiosk", ds) Then
            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Me.grdKioskDestination.DataSource = ds
        ' The layout is applied after each rebind, since the band and its columns come from the
        ' new DataSet.
        Call ModifGridKioskDestination()

    End Sub

    Private Sub ModifGridKioskSource()
        Me.cboKioskSource.ValueMember = "Borne_Id"
        Me.cboKioskSource.DisplayMember = "Borne_Lib"
        cboKioskSource.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
    End Sub

    Private Sub ModifGridKioskDestination()
        Dim ugb As UltraGridBand = grdKioskDestination.Bands(0)
        Dim ugc As UltraGridColumn

        'Affiche les libelles
        rmLibelle.IgnoreCase = True
        For Each ugc In ugb.Columns
            ' Headers come from resource keys "frmKiosk." plus the column key, matched without
            ' regard to case because of IgnoreCase.
            ugc.Header.Caption = rmLibelle.GetString("frmKiosk." & ugc.Key)
        Next
        ' Extended selection lets several destinations be chosen, and CopyKiosk turns them into
        ' one id list.
        Me.grdKioskDestination.SelectTypeRow = SelectType.Extended

        'Cache les colonnes 
        ugb.Columns("Borne_Id").Hidden = True
        ugb.Columns("Appli_Id").Hidden = True

        'Aligne a droite
        ugb.Columns("Borne_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        Me.grdKioskDestination.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
    End Sub

    Private Sub CopyKiosk()
        Dim ds As New DataSet
        Dim cmd As String
        Dim lstIdKiosk As String = ""

        'Ouvre la base de données si besoin
        If Not Global.VELRELIA.Global.Variables.BDD.Open() Then
            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not Global.VELRELIA.Global.Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Pour chaque destination sélectionné
        For Each dr As UltraGridRow In Me.grdKioskDestination.Selected.Rows
            If lstIdKiosk <> "" Then lstIdKiosk = lstIdKiosk & ","
            lstIdKiosk = lstIdKiosk & dr.Cells("Borne_Id").Text
        Next

        'Delete des kiosk de la destination
        cmd = " DELETE FROM KSK_Fonction "
        ' Old rows are removed first, so each destination ends up with exactly the source's rows
        ' and not a merge.
        cmd &= " WHERE Borne_Id In (" & lstIdKiosk & ")"
        If Not Global.VELRELIA.Global.Variables.BDD.ExecuteDelete(cmd, False) Then
            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Insert de la configuration
        cmd = " INSERT INTO KSK_Fonction "
        ' The unjoined FROM pairs every source KSK_Fonction row with every selected TSF_Borne row,
        ' so 4 source rows and 3 destinations insert 12 rows. Each row gets a new Fonction_Id and
        ' the destination's Borne_Id.
        cmd &= " SELECT NextId('KSK_Fonction') As Fonction_Id, "
        cmd &= "   Fonction_Lun, Fonction_Mar, Fonction_Mer, Fonction_Jeu,"
        cmd &= "   Fonction_Ven, Fonction_Sam, Fonction_Dim, Fonction_Menu,"
        cmd &= "   TSF_Borne.Borne_Id "
        cmd &= "       FROM TSF_Borne, KSK_Fonction "
        cmd &= " WHERE KSK_Fonction.Borne_Id = " & Me.cboKioskSource.Value
        cmd &= "   AND Appli_Id = " & 20
        cmd &= "   AND TSF_Borne.Borne_Id In (" & lstIdKiosk & ");"
        ' Any failing step shows the error and exits before the commit, leaving the form open.
        If Not Global.VELRELIA.Global.Variables.BDD.ExecuteInsert(cmd, False) Then
            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'COMMIT Transaction
        If Not Global.VELRELIA.Global.Variables.BDD.CommitTransaction(False) Then
            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        'Ferme la base de données 
        If Not Global.VELRELIA.Global.Variables.BDD.Close() Then
            MessageBox.Show(Global.VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' OK is returned only after the commit and the close have both succeeded.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Me.grdKioskDestination.Selected.Rows.Count > 0 Then
            Dim msg As String = rmMessage.GetString("frmKiosk.MsgBoxCopyKiosk")
            ' The [KIOSK] placeholder in the warning is replaced by the source kiosk's displayed
            ' label.
            msg = msg.Replace("[KIOSK]", Me.cboKioskSource.Text)
            If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                Call CopyKiosk()
            End If
        Else
            ' With no destination selected, nothing is copied and only a notice is shown.
            MessageBox.Show(rmMessage.GetString("frmKiosk.MsgBoxSelectKiosk"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.Close()
    End Sub

    Private Sub cboKioskSource_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboKioskSource.ValueChanged
        ' Re-querying rebinds the grid so the new source is excluded, which also drops any current
        ' selection.
        SelectKioskDestination()
    End Sub
End Class
