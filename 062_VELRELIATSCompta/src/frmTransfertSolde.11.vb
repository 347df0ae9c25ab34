' Drives the multi-row tab of the balance-transfer form and the form's start-up. The multi-row
' methods check the grid entries, fill dropdown lists of accounts and receivables from SQL, and
' refill the debit and credit account combos while keeping the current choice. Queries are limited
' to one establishment, or to the establishments in Autorisation.GetListEtab when the Id is 0.
' ValideTransfertMultiple recomputes the total before it validates, because validation reads the
' total label. ChargeFeuille calls Init while the form is hidden.
Imports VELRELIA.[Global]
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.DataClass
Imports Infragistics.Win

Partial Public Class frmTransfertSolde
    Inherits VELRELIA.Forms.FormTS

#Region "Private"


    ''' <summary>
    ''' Fails at once on an empty grid and skips filtered-out rows. When a visible row fails, the
    ''' grid focus moves to the offending cell and the method returns False. A blank amount stays 0,
    ''' so that row needs no accounts; for example, a row with Montant "" and no debit account still
    ''' passes.
    ''' </summary>
    Private Function IsSaisieValideTransfertMultiple() As Boolean
        If grdMultipleHote.Rows.Count = 0 Then
            Return False
        End If
        Dim Ligne As UltraWinGrid.UltraGridRow
        For Each Ligne In grdMultipleHote.Rows
            If Ligne.IsFilteredOut Then
                Continue For
            End If
            Dim Montant As Double = 0
            ' Only a row with a positive amount must name a debit account. It must also name a
            ' Creance_Id for the Creance transfer type, or a credit account for any other type.
            If Ligne.Cells("Montant").Text.Trim <> String.Empty Then
                If Not IsNumeric(Ligne.Cells("Montant").Text) Then
                    grdMultipleHote.CellFocus(Ligne.Index, "Montant")
                    Return False
                End If
                Double.TryParse(Ligne.Cells("Montant").Text, Montant)
            End If
            If Montant > 0 Then
                If Ligne.Cells("CompteDebit_Id").Text = "" Then
                    grdMultipleHote.CellFocus(Ligne.Index, "CompteDebit_Id")
                    Return False
                End If
                If _TypeTransfert = Journal.TypeTransf.Creance Then
                    If Ligne.Cells("Creance_Id").Text = "" Then
                        grdMultipleHote.CellFocus(Ligne.Index, "Creance_Id")
                        Return False
                    End If
                Else
                    If Ligne.Cells("CompteCredit_Id").Text = "" Then
                        grdMultipleHote.CellFocus(Ligne.Index, "CompteCredit_Id")
                        Return False
                    End If
                End If
            End If
        Next
        ' Even when every row is acceptable, a zero total fails. For example, a grid where every
        ' amount is blank still returns False.
        If CDbl(lblTotalMultiple.Text) = 0 Then
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Lists accounts whose affectation code starts with "4" and whose Appli_Id is null. Each
    ''' account must be linked in TSC_CompteEtab to the given establishment, or to one of the
    ''' authorised ones when _EtabId is 0. The label joins name and code with SQL "||", and the list
    ''' is ordered by code. DISTINCT removes the duplicate rows the LEFT JOIN on TSC_CptAffect can
    ''' produce.
    ''' </summary>
    Private Function SelectListeCompteMultiple(_EtabId As Integer) As ValueList
        Dim Liste As New ValueList

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Dim requete As String = "  SELECT DISTINCT TSC_Compte.Compte_Id, (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Lib, TSC_Compte.Compte_Cpt_Affect "
        requete &= " FROM TSC_Compte "
        requete &= "   LEFT JOIN TSC_CptAffect ON TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id "
        requete &= " WHERE TSC_Compte.Compte_Cpt_Affect LIKE '4%' "
        requete &= "   AND TSC_Compte.Appli_Id IS Null "
        requete &= "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        requete &= "               FROM TSC_CompteEtab "
        requete &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        If _EtabId <> 0 Then
            requete &= "             AND TSC_CompteEtab.Etab_Id = " & _EtabId
        Else
            requete &= "             AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        requete &= "             ) "
        requete &= " ORDER BY TSC_Compte.Compte_Cpt_Affect "
        Liste = [Global].Controls.RempliValueList(requete, "Compte_Id", "Lib")
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
        Return Liste
    End Function

    ''' <summary>
    ''' Lists receivables labelled "civil year : period" and ordered by period start. "WHERE True"
    ''' lets each optional filter be appended with AND. A _HoteId of 0 drops the host filter.
    ''' </summary>
    Private Function ListeCreanceMultiple(_EtabId As Integer, _HoteId As Integer) As ValueList
        Dim Liste As New ValueList

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Dim requete As String = "  SELECT Creance_Id, (AnneeCivile_Lib || ' : ' || Periode_Lib) AS Lib, Periode_Debut "
        requete &= " FROM ELRETRA_Creance "
        requete &= "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = ELRETRA_Creance.Periode_Id "
        requete &= "   INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id"
        requete &= "   INNER JOIN TSC_AnneeSco ON TSC_Periode.AnneeSco_Id = TSC_AnneeSco.AnneeSco_Id"
        requete &= " WHERE True "
        If _HoteId <> 0 Then
            requete &= " AND ELRETRA_Creance.Hote_Id = " & _HoteId
        End If
        If _EtabId <> 0 Then
            requete &= " AND ELRETRA_Creance.Etab_Id = " & _EtabId
        Else
            requete &= " AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        requete &= " ORDER BY Periode_Debut "
        Liste = [Global].Controls.RempliValueList(requete, "Creance_Id", "Lib")
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
        Return Liste
    End Function

    ''' <summary>
    ''' The current value is kept as a string, and "0" means no choice. The combo is refilled from
    ''' ListCompteDebit, and the old code is set back only if an item with that code still exists;
    ''' GoTo leaves the loop at the first match. If the combo still has no value, its first row is
    ''' selected.
    ''' </summary>
    Private Sub SelectListeMultipleCompteDebit()
        Dim _Code As String = "0"
        If cboMultipleCompteDebit.Value IsNot Nothing Then _Code = CStr(cboMultipleCompteDebit.Value)

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        [Global].Controls.RempliCombo(ListCompteDebit, cboMultipleCompteDebit)

        If _Code <> "0" Then
            For Each Item As [Global].Item In cboMultipleCompteDebit.DataSource
                If Item.Code.CompareTo(_Code) = 0 Then
                    cboMultipleCompteDebit.Value = _Code
                    GoTo SelectLigne
                End If
            Next
SelectLigne:
        End If
        If cboMultipleCompteDebit.Value Is Nothing Then
            cboMultipleCompteDebit.Rows(0).Selected = True
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Same steps as the debit combo, but with ListCompteCredit and cboMultipleCompteCredit.
    ''' </summary>
    Private Sub SelectListeMultipleCompteCredit()
        Dim _Code As String = "0"
        If cboMultipleCompteCredit.Value IsNot Nothing Then _Code = CStr(cboMultipleCompteCredit.Value)

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        [Global].Controls.RempliCombo(ListCompteCredit, cboMultipleCompteCredit)

        If _Code <> "0" Then
            For Each Item As [Global].Item In cboMultipleCompteCredit.DataSource
                If Item.Code.CompareTo(_Code) = 0 Then
                    cboMultipleCompteCredit.Value = _Code
                    GoTo SelectLigne
                End If
            Next
SelectLigne:
        End If
        If cboMultipleCompteCredit.Value Is Nothing Then
            cboMultipleCompteCredit.Rows(0).Selected = True
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Returns the Id of the first matching receivable and sets _bContentieux from the same row.
    ''' Period and host filters apply only when their Id is above 0. An establishment Id of 0 or
    ''' less falls back to the authorised list. Returns -1 when no row matches, and also after a
    ''' query error has been shown in a message box; in both cases _bContentieux is left unchanged.
    ''' No ORDER BY is used, so when several rows match, the database decides which comes first.
    ''' </summary>
    Private Function GetCreance(_PeriodeId As Integer, _EtabId As Integer, _HoteId As Integer, ByRef _bContentieux As Boolean) As Integer
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        Dim requete = "  SELECT Creance_Id, Creance_Contentieux "
        requete &= " FROM ELRETRA_Creance "
        requete &= " WHERE True "
        If _PeriodeId > 0 Then requete &= " AND Periode_Id = " & _PeriodeId
        If _EtabId > 0 Then
            requete &= " AND Etab_Id = " & _EtabId
        Else
            requete &= " AND Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        If _HoteId > 0 Then requete &= " AND Hote_Id = " & _HoteId
        Dim _data As New System.Data.DataSet()
        If Not BDD.ExecuteSelect(requete, "Creance", _data) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        If _data.Tables(0).Rows.Count > 0 Then
            _bContentieux = CBool(_data.Tables(0).Rows(0).Item("Creance_Contentieux"))
            Return CInt(_data.Tables(0).Rows(0).Item("Creance_Id"))
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' The button is enabled only when the user has modification rights on TransfertSolde and the
    ''' grid validates. The total must be computed first because the validation reads it.
    ''' </summary>
    Private Sub ValideTransfertMultiple()
        CalculTotalTransfertMultiple()
        cmdTransfererMultiple.Enabled = Autorisation.TypeAcces(Droit.TransfertSolde) = TypeAcces.Modification AndAlso IsSaisieValideTransfertMultiple()
    End Sub
#End Region

    Public Sub Init()
        ' For the Creance type, the host filter is set to the DroitConstate application.
        If _TypeTransfert = Journal.TypeTransf.Creance Then
            filterDonateurs.Appli = Appli.DroitConstate
        End If
        ' The saved filter file is looked up under "\TS" for plain transfers and "\ELRETRA" for every
        ' other type.
        filterDonateurs.Fichier = FilterDir & IIf(_TypeTransfert = Journal.TypeTransf.Transfert, "\TS", "\ELRETRA") & Filtre.des_Hotes

        ' The Simple tab is tagged and selected before ChargeTabTransfert and ResetTab run, so the
        ' form opens on that tab.
        tabTransfert.Tabs("Simple").Tag = True
        tabTransfert.Tabs("Simple").Selected = True
        ChargeTabTransfert()
        ResetTab()
        IdentiteDonateur.Focus()
    End Sub

#Region "Read Only"
#End Region

#Region "Write"
#End Region

#Region "override"

    ' Description : Chargement de la feuille.
    Public Overrides Sub ChargeFeuille()
        ' Init runs while the form is hidden; the form is then shown and given focus.
        Me.Visible = False
        Init()
        Me.Visible = True
        Me.Focus()
    End Sub

#End Region
End Class
