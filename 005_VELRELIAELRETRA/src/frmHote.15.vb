' Recomputes the journal transfers for the current host's creance and fills the host's history
' tab. UpdateCreanceJournal reads the establishment and source configuration, works out a target
' balance for each account from the on-screen totals and grant grids, and posts the differences
' through TransfertEntreComptesELRETRA against the creance account. The history code first fills
' the school-year combo, keeping the previous choice when there is one. SelectListeHistorique then
' builds a table with one labelled row per figure and one column per period, fills each period
' through RemplirHistoriquePeriode, adds a totals column and binds it to grdHistorique.
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Affichage
Imports VELRELIA.DateTime
Imports VELRELIA.Ressources
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports VELRELIA.ControlsLook
Imports VELRELIA.Graphisme
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports VELRELIA.Edition
Imports System.Environment

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

#Region "Reprise Comptes"

    ''' <summary>
    ''' Mise à jour du journal pour prendre en compte la reprise de compte
    ''' </summary>
    ''' <returns>True si tout OK</returns>
    ''' <remarks></remarks>
    Private Function UpdateCreanceJournal() As Boolean
        ' bResult stays False on every early exit, so the caller gets False when the creance has
        ' no account, a query or configuration check fails, or any transfer fails; only reaching
        ' the end returns True.
        Dim bResult As Boolean = False

        Dim SQL As String = String.Empty

        Dim compteCreance As Integer

        ' An account below 1 (for example 0) skips all the work and the method returns False
        ' without moving anything.
        compteCreance = GetCompteCreance(Creance.Creance_Id)

        If compteCreance >= 1 Then

            Dim dsEtabConfig As New DataSet

            Dim compteHeberg As Integer = 0
            Dim indexSourceBourse As Integer = 0

            ' The creance join ties the configuration to the creance's establishment, and the
            ' source join fetches the account of the configured bourse source, so a missing source
            ' row gives an empty result just like a missing configuration.
            SQL = "  SELECT EtabConfig_CompteHebergement, EtabConfig_SourceBourse, ELRETRA_Source.Compte_Id "
            SQL &= " FROM ELRETRA_EtabConfig "
            SQL &= "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Etab_Id = ELRETRA_EtabConfig.Etab_Id "
            SQL &= "   INNER JOIN ELRETRA_Source ON ELRETRA_Source.Source_Id = ELRETRA_EtabConfig.EtabConfig_SourceBourse "
            SQL &= " WHERE ELRETRA_Creance.Creance_Id = " & Creance.Creance_Id
            If Not BDD.ExecuteSelect(SQL, "EtabConfig", dsEtabConfig) Then
                Exit Function
            End If
            If dsEtabConfig.Tables(0).Rows.Count = 0 Then
                msgBox.Show("Veuillez vérifier la configuration droits constatés de votre établissement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If

            ' Only the first row is read, and the values are converted implicitly to Integer.
            compteHeberg = dsEtabConfig.Tables(0).Rows(0)("EtabConfig_CompteHebergement")
            indexSourceBourse = dsEtabConfig.Tables(0).Rows(0)("EtabConfig_SourceBourse")
            Dim sourceBourse As Integer = dsEtabConfig.Tables(0).Rows(0)("Compte_Id")
            Dim soldeCreance As Integer = 0

            Dim impayesHeberg As Integer = 0
            Dim impayesSubvBourse As Integer = 0

            Dim compteMvtId As Integer = 0

            ' Calcul du nouveau solde du compte d'hébergement
            soldeCreance = GetSoldeCompte(compteHeberg, _Hote_Id, Nothing, cboFiltrePeriode.Value)
            ' Net hosting amount due: the current forfait minus both kinds of discount, plus the
            ' rappel forfait minus its two discounts.
            impayesHeberg = txtTotalForfait_Num - txtTotalRemiseOrdre_Num - txtTotalRemiseVariable_Num _
                                    + txtRappelForfait_Num - txtRappelRemiseOrdre_Num - txtRappelRemiseVariable_Num
            ' Difference between what is due and what the hosting account already holds. For
            ' example, due 500 with balance 300 gives 200, and due 500 with balance 600 gives
            ' -100.
            impayesSubvBourse = impayesHeberg - soldeCreance

            ' Transfert du compte d'hébergemement si l'impayé sur forfait n'est pas égal au solde du compte hébergement
            If impayesSubvBourse > 0 Then
                ' With a positive difference, the creance account is passed before the hosting
                ' account. For instance, 200 is moved with compteCreance first.
                If Not TransfertEntreComptesELRETRA(compteMvtId, Creance.Creance_Id, Hote_Id, Creance.Hote_Mode, compteCreance, impayesSubvBourse, compteHeberg, Acte.ELRETRA_Creation_Creance, False, 0, 0, 0, 0) Then
                    Exit Function
                End If
            End If

            If impayesSubvBourse < 0 Then
                ' With a negative difference, the two accounts swap places and the amount is
                ' negated, so the transfer amount is always positive. For instance, -100 becomes
                ' 100 with compteHeberg first.
                If Not TransfertEntreComptesELRETRA(compteMvtId, Creance.Creance_Id, Hote_Id, Creance.Hote_Mode, compteHeberg, -impayesSubvBourse, compteCreance, Acte.ELRETRA_Creation_Creance, False, 0, 0, 0, 0) Then
                    Exit Function
                End If
            End If

            ' Traitement des sources
            impayesSubvBourse = 0

            Dim dsSource As New DataSet
            Dim arraySource As New ArrayList
            Dim newSource As Source

            ' Every source is read without a filter, and each one becomes an entry in arraySource
            ' with its own balance.
            SQL = "  SELECT Source_Id, Compte_Id "
            SQL &= " FROM ELRETRA_Source "
            If Not BDD.ExecuteSelect(SQL, "Source", dsSource, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            ElseIf dsSource.Tables("Source").Rows.Count = 0 Then
                msgBox.Show("Veuillez vérifier votre configuration des sources droits constatés", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If


            Dim totalSoldeCreance As Integer = 0
            Dim totalSoldeRappelCreance As Integer = 0

            For Each row As DataRow In dsSource.Tables("Source").Rows
                newSource = New Source

                newSource.Source = row("Source_Id")
                newSource.Compte = row("Compte_Id")
                ' Solde starts from the source account's balance for this host in the period
                ' chosen in cboFiltrePeriode.
                newSource.Solde = GetSoldeCompte(newSource.Compte, Hote_Id, Nothing, cboFiltrePeriode.Value)
                newSource.NewSolde = 0

                ' The two totals are declared once outside the loop, and whatever value the call
                ' leaves in totalSoldeCreance for this source is added to its Solde.
                If Not GetTotauxPaiementSepare(Creance.Creance_Id, totalSoldeCreance, totalSoldeRappelCreance, newSource.Source) Then
                    Exit Function
                End If

                newSource.Solde += totalSoldeCreance

                arraySource.Add(newSource)
            Next

            ' NewSolde starts at 0 and only ever has amounts subtracted, so it holds the negated
            ' target balance for each source.
            If txtTotalBourse.Value <> 0 OrElse txtRappelBourse.Value <> 0 Then
                ' Création de créance sur bourse
                For Each src As Source In arraySource
                    ' Only the first source whose id equals the configured bourse index is
                    ' changed. If no source matches, the bourse amount is not counted.
                    If src.Source = indexSourceBourse Then
                        src.NewSolde -= txtTotalBourse_Num + txtRappelBourse_Num
                        Exit For
                    End If
                Next
            End If

            Dim rowIndex As Integer

            ' The loop ends at Rows.Count - 2, so the grid's last row is never read.
            For rowIndex = 0 To grdSubvention.Rows.Count - 2

                Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = grdSubvention.Rows(rowIndex)

                If row.Cells("SubventionAttrib_Paiement_Separe").Value = False Then
                    ' ce GS n'a pas de paiement séparé : les aides ne doivent pas apparaître sur la ligne de totaux comprenant des aides et des bourses

                    ' Nouveau solde aides
                    For Each src As Source In arraySource
                        ' Only the first source with this id is changed. A grant whose Source_Id
                        ' is not in ELRETRA_Source is silently ignored.
                        If src.Source = row.Cells("Source_Id").Value Then
                            src.NewSolde -= row.Cells("SubventionAttrib_Mnt").Value
                            Exit For
                        End If
                    Next
                End If

            Next

            ' Each of the five rate-based grants (Z, A, B, C, D) is charged to its fixed source id
            ' in the same way, and only when its field is non-zero.
            If txtSubventionTauxZMnt.Value <> 0 Then
                For Each src As Source In arraySource
                    If src.Source = Source_SubvTauxZ Then
                        src.NewSolde -= txtSubventionTauxZMnt_Num
                        Exit For
                    End If
                Next
            End If

            If txtSubventionTauxAMnt.Value <> 0 Then
                For Each src As Source In arraySource
                    If src.Source = Source_SubvTauxA Then
                        src.NewSolde -= txtSubventionTauxAMnt_Num
                        Exit For
                    End If
                Next
            End If

            If txtSubventionTauxBMnt.Value <> 0 Then
                For Each src As Source In arraySource
                    If src.Source = Source_SubvTauxB Then
                        src.NewSolde -= txtSubventionTauxBMnt_Num
                        Exit For
                    End If
                Next
            End If

            If txtSubventionTauxCMnt.Value <> 0 Then
                For Each src As Source In arraySource
                    If src.Source = Source_SubvTauxC Then
                        src.NewSolde -= txtSubventionTauxCMnt_Num
                        Exit For
                    End If
                Next
            End If

            If txtSubventionTauxDMnt.Value <> 0 Then
                For Each src As Source In arraySource
                    If src.Source = Source_SubvTauxD Then
                        src.NewSolde -= txtSubventionTauxDMnt_Num
                        Exit For
                    End If
                Next
            End If

            ' Rappel grants follow the same rule as current grants: the last grid row is skipped,
            ' and only rows without separate payment are counted.
            For rowIndex = 0 To grdRappelSubvention.Rows.Count - 2

                Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = grdRappelSubvention.Rows(rowIndex)

                If row.Cells("Rappel_Paiement_Separe").Value = False Then

                    ' Nouveau solde aides
                    For Each src As Source In arraySource
                        If src.Source = row.Cells("Source_Id").Value Then
                            src.NewSolde -= row.Cells("Rappel_Mnt_Rappel").Value
                            Exit For
                        End If
                    Next

                End If
            Next

            Dim montant As Integer

            ' Transfert entre les sources
            For Each src As Source In arraySource
                ' The amount is the current balance minus the target. For example, Solde 0 and
                ' NewSolde -150 give 150, and Solde 200 with NewSolde -150 gives 350; a result of
                ' 0 posts nothing.
                montant = src.Solde - src.NewSolde
                If montant > 0 Then
                    ' With a positive amount, the source account comes first and the source id
                    ' goes in the tenth argument.
                    If Not TransfertEntreComptesELRETRA(compteMvtId, Creance.Creance_Id, Hote_Id, Creance.Hote_Mode, src.Compte, montant, compteCreance, Acte.ELRETRA_Creation_Creance, False, src.Source, 0, 0, 0) Then
                        Exit Function
                    End If
                ElseIf montant < 0 Then
                    ' With a negative amount, the order is reversed, the amount is negated and the
                    ' source id goes in the eleventh argument.
                    If Not TransfertEntreComptesELRETRA(compteMvtId, Creance.Creance_Id, Hote_Id, Creance.Hote_Mode, compteCreance, -montant, src.Compte, Acte.ELRETRA_Creation_Creance, False, 0, src.Source, 0, 0) Then
                        Exit Function
                    End If
                End If
            Next

            ' Reached only when every transfer has succeeded.
            bResult = True

        End If

        Return bResult
    End Function

#End Region


#Region "Onglet Historique"

    ''' <summary>
    ''' Reloads the school-year combo and chooses its selection: first the previous value, then the
    ''' current school year, then the first row.
    ''' </summary>
    Private Sub SelectListeHistoriqueAnneeScolaire()
        Dim dsAnneeSco As New DataSet
        Dim SQL As String = String.Empty

        SQL = "  SELECT AnneeSco_Id, AnneeSco_Annee_Sco"
        SQL &= " FROM TSC_AnneeSco"
        ' The upper bound is the school year of the date one year ahead, so the following school
        ' year is listed as well.
        SQL &= " WHERE AnneeSco_Annee_Sco <= " & Convert.ToTxtBDD(Data.GetAnneeScolaire(Now.AddYears(1)))
        SQL &= " ORDER BY AnneeSco_Annee_Sco"

        ' The current value is captured before Remplicombo reloads the list, and a null or DBNull
        ' value becomes an empty string.
        Dim LastAnneeScolaire As String = IIf(IsDBNull(cboHistoriqueAnneeScolaire.Value) = False AndAlso cboHistoriqueAnneeScolaire.Value IsNot Nothing, cboHistoriqueAnneeScolaire.Value, "")

        Remplicombo(SQL, cboHistoriqueAnneeScolaire, "AnneeSco_Id", "AnneeSco_Annee_Sco")

        ' A previous selection is restored, and the current school year is looked up only when
        ' there was none.
        If LastAnneeScolaire.Length > 0 Then
            cboHistoriqueAnneeScolaire.Value = LastAnneeScolaire
        Else
            If cboHistoriqueAnneeScolaire.Rows.Count > 0 Then
                SQL = "  SELECT AnneeSco_Id"
                SQL &= " FROM TSC_AnneeSco"
                SQL &= " WHERE AnneeSco_Annee_Sco = " & Convert.ToTxtBDD(Data.GetAnneeScolaire(Now))

                If Not BDD.ExecuteSelect(SQL, "AnneeScolaire", dsAnneeSco) Then
                    Exit Sub
                Else
                    If dsAnneeSco.Tables(0).Rows.Count > 0 Then
                        cboHistoriqueAnneeScolaire.Value = dsAnneeSco.Tables(0).Rows(0).Item("AnneeSco_Id")
                    End If
                    ' If the current school year is not found in TSC_AnneeSco, the first listed
                    ' year is selected instead.
                    If cboHistoriqueAnneeScolaire.Value Is Nothing Then
                        cboHistoriqueAnneeScolaire.Rows(0).Selected = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the history table for one school year and binds it to grdHistorique inside
    ''' BeginUpdate/EndUpdate, with the wait cursor shown meanwhile.
    ''' </summary>
    Private Sub SelectListeHistorique(ByVal iAnneeScolaire As Integer)
        Cursor.Current = Curseur(Curseurs.Patienter)

        grdHistorique.Clear()
        grdHistorique.BeginUpdate()


        Dim i As Integer
        Dim dt As New DataTable
        Dim ds As New DataSet
        Dim y As Integer
        Dim SQL As String

        ' The first column holds the row labels, and the order of rows matters. Index 0 is the
        ' creance number, 10 is "Reste dû constaté", 15 is "Reste dû total", and 16 to 20 are text
        ' or id rows.
        dt.Columns.Add(" ")
        dt.Rows.Add("N° Créance")
        dt.Rows.Add("Forfait")
        dt.Rows.Add("RO")
        dt.Rows.Add("Bourse")
        dt.Rows.Add("Aides avant RP")
        dt.Rows.Add("RP")
        dt.Rows.Add("Aides après RP")
        dt.Rows.Add("Rappels")

        dt.Rows.Add("Bourse (non déductible)")
        dt.Rows.Add("Aides  (non déductible)")

        dt.Rows.Add("Reste dû constaté")
        dt.Rows.Add("Encaissé / Prélevé")
        dt.Rows.Add("Réaffecté")
        dt.Rows.Add("Transféré de TS")
        dt.Rows.Add("Remboursé")

        dt.Rows.Add("Reste dû total")

        dt.Rows.Add("Dernier courrier")
        dt.Rows.Add("S/NS/C")
        dt.Rows.Add("Contentieux ?")
        dt.Rows.Add("Creance_Id")
        dt.Rows.Add("Tranche")

        SQL = "  SELECT Periode_Id, Periode_Lib "
        SQL &= " FROM TSC_Periode "
        SQL &= " WHERE AnneeSco_Id = " & iAnneeScolaire
        SQL &= " ORDER BY Periode_Debut "

        If Not BDD.ExecuteSelect(SQL, "Periode", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        ElseIf ds.Tables("Periode").Rows.Count = 0 Then
        Else

            ' Periods are added in order of their start date, so the columns read left to right in
            ' time.
            For i = 0 To ds.Tables("Periode").Rows.Count - 1
                dt.Columns.Add(ds.Tables("Periode").Rows(i).Item("Periode_Lib"))

                ' The column is added before the call, so dt.Columns.Count - 1 is that period's
                ' column index. On failure the grid update and cursor are restored and nothing is
                ' bound.
                If RemplirHistoriquePeriode(ds.Tables("Periode").Rows(i).Item("Periode_Id"), dt, dt.Columns.Count - 1) = False Then
                    grdHistorique.EndUpdate()
                    Cursor.Current = Curseur(Curseurs.Normal)
                    Exit Sub
                End If
            Next

            dt.Columns.Add("Totaux")
            Dim Total As Double = 0
            Dim nbCreancesTotal As Integer = 0

            ' With 21 label rows, y runs from 0 to 15, so rows 16 to 20 get no total.
            For y = 0 To dt.Rows.Count - 6
                Total = 0

                For i = 0 To dt.Columns.Count - 1

                    ' The label column and the totals column are left out of every sum.
                    If dt.Columns.Item(i).ColumnName.ToLower = "totaux" OrElse dt.Columns.Item(i).ColumnName.ToLower = " " Then
                    Else
                        If y = 0 Then
                            ' Row 0 counts the periods that have a creance number rather than
                            ' summing them, and that count is kept for the rows that follow.
                            nbCreancesTotal += IIf(IsDBNull(dt.Rows(y).Item(i)) OrElse dt.Rows(y).Item(i) = "", 0, 1)
                        Else
                            Total += IIf(CBool(IsDBNull(dt.Rows(y).Item(i)) OrElse dt.Rows(y).Item(i) = ""), 0, dt.Rows(y).Item(i))
                        End If
                    End If
                Next

                If y = 0 Then
                    ' For example, two filled periods give "2 créances", one gives "1 créance" and
                    ' none leaves the cell blank.
                    dt.Rows(y).Item("Totaux") = IIf(nbCreancesTotal = 0, "", nbCreancesTotal & " créance" & IIf(nbCreancesTotal > 1, "s", ""))
                Else
                    ' Zero totals are shown blank except in rows 10 and 15, which show 0.00. Every
                    ' total is blank when the year has no creance, and the others are formatted
                    ' with two decimals.
                    dt.Rows(y).Item("Totaux") = IIf((Total = 0 AndAlso y <> 10 AndAlso y <> 15) OrElse nbCreancesTotal = 0, "", String.Format("{0:0.00}", Total))
                End If
            Next

            grdHistorique.DataSource = dt
            grdHistorique.DataBind()

            ' Runs after DataBind, so the bound rows and columns already exist when the grid is
            ' adjusted.
            ModifGridHistorique()

            grdHistorique.UpdateData()
        End If

        grdHistorique.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

#End Region

End Class
