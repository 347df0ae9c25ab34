' Builds the dataset for a report of pupils who received a chosen variable subsidy in the selected
' period and establishment. One query returns each claim with its summed attributed amount.
' CalculerMntSubventionVar then recomputes each claim, and the report stops with a message on any
' error or mismatch. The claim's quality rows from that computation are spread over the original
' row plus inserted copies, sharing out the attributed total in order. A per-tranche summary table
' from GetTableRecapParTranche is added last, using the same filter.
#Region "Options"

Option Strict Off
#End Region

#Region "Imports"
Imports VELRELIA.Ressources
Imports VELRELIA.Affichage
Imports VELRELIA.Message
Imports VELRELIA.Global
Imports VELRELIA.Global.ELRETRA
Imports VELRELIA.Conversion
Imports VELRELIA.Environnement
Imports VELRELIA.Edition
Imports VELRELIA.Validation
Imports VELRELIA.ControlsLook

#End Region

Partial Class frmSubventionVar
    Inherits VELRELIA.Forms.FormTS

#Region "Methodes"

#End Region

#Region "Edition"
    ''' <summary>
    ''' Returns Nothing, after showing a message, if the query fails, a recomputation fails, or a
    ''' stored amount differs from its recomputed value. Otherwise it returns table "Hote" plus the
    ''' recap table.
    ''' </summary>
    Private Function EditionElevesAides() As DataSet
        Dim ds As New DataSet
        Dim dr As DataRow
        Dim drQual As DataRow
        Dim MntAideTotalAttrib As Integer
        Dim MntAide As Integer
        Dim dsCreance As DataSet
        Dim Err As String
        ' The subsidy id is concatenated into the join below and passed to the per-claim
        ' computation.
        Dim Subvention_Id As Integer = CInt(Me.cboSubventionVarEdition.Value)
        Dim sqlTri As String
        Dim sql As String

        sql = "  SELECT ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Hote_Id, Creance_Nb_Enfants_Charge, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, "
        ' The summed rate is divided by 100 and formatted with '999', so a rate of 1500 shows as
        ' 15.
        sql += "   TO_CHAR((RMVar_Taux::float8 / 100.0), '999') As RemisePrincipe, "
        sql += "   SUM(SubventionAttrib_Mnt) As SubventionAttrib_Mnt, "
        ' These typed null columns only reserve space in the DataTable; the loop below fills them
        ' from the computed quality rows.
        sql += "   null::numeric AS Regime_Id, "
        sql += "   null::text AS Regime_Lib, "
        sql += "   null::float8 AS NbJours, "
        sql += "   null::float8 AS NbJoursForfait, "
        sql += "   null::float8 AS NbJoursRO, "
        sql += "   null::float8 AS MntAideRetenu, "
        sql += "   null::numeric AS TrancheRetenue, "
        sql += "   null::text AS TrancheRetenue_Lib, "
        sql += "   null::boolean AS BaseSurJour, "
        sql += "   null::float8 As MntSubventionAttrib "
        sql += " FROM ELRETRA_Creance"
        sql += "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id"
        sql += "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        ' Only rates with RMVar_Num = 1 are summed per claim; the LEFT JOIN keeps claims that have
        ' none, with a null rate.
        sql += "   LEFT JOIN (SELECT Creance_Id, SUM(RMVar_Taux) AS RMVar_Taux FROM ELRETRA_RMVar WHERE RMVar_Num = 1 GROUP BY Creance_Id) AS RMVAR ON RMVAR.Creance_Id = ELRETRA_Creance.Creance_Id"
        ' The INNER JOIN keeps only claims that have at least one attribution for this subsidy.
        sql += "   INNER JOIN ELRETRA_SubventionAttrib ON (ELRETRA_SubventionAttrib.Creance_Id = ELRETRA_Creance.Creance_Id AND ELRETRA_SubventionAttrib.Subvention_Id = " & Subvention_Id & ")"
        sql &= " WHERE ELRETRA_Creance.Periode_Id = " & cboPeriodeEdition.Value
        sql &= "   AND TSF_Hote.Etab_Id = " & cboEtabEdition.Value
        ' WhereValue is appended as is after the establishment condition, so it has to supply its
        ' own leading connector.
        If Me.filterElevesAides.Checked = True Then
            sql &= filterElevesAides.WhereValue & " "
        End If
        ' Restricts rows to the establishments returned by Autorisation.GetListEtab.
        sql &= "   AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab() & ") "
        ' RMVar_Taux must be grouped because the selected RemisePrincipe expression uses it
        ' without an aggregate.
        sql &= " GROUP BY ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Hote_Id, Creance_Nb_Enfants_Charge, Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, RMVar_Taux "
        ' Claims whose attributions sum to zero or less are dropped.
        sql &= " HAVING (SUM(ELRETRA_SubventionAttrib.SubventionAttrib_Mnt) > 0)"

        ' The chosen direction applies only to the first sort key; the first-name tiebreak always
        ' sorts in the default order.
        Select Case CType(Me.triElevesAides.DataValue, VELRELIA.Global.Tri)
            Case VELRELIA.Global.Tri.Classe
                sqlTri = " ORDER BY TSF_Division.Division_Divcod " & Me.triElevesAides.Ordre.ToString & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Else
                sqlTri = " ORDER BY TSF_Hote.Hote_EleNom " & Me.triElevesAides.Ordre.ToString & ", TSF_Hote.Hote_ElePre "
        End Select
        sql &= sqlTri

        If Variables.BDD.ExecuteSelect(sql, "Hote", ds) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        dsCreance = Nothing

        ' The loop walks backwards so that rows inserted after row i never shift rows that have
        ' not been visited yet.
        For i As Integer = ds.Tables("Hote").Rows.Count - 1 To 0 Step -1
            ' The dataset is reset before each call so the check below sees Nothing if the call
            ' leaves it unset.
            dsCreance = Nothing

            dr = ds.Tables("Hote").Rows(i)

            MntAide = CalculerMntSubventionVar(dr("Creance_Id"), Subvention_Id, dsCreance)

            ' A negative amount, a missing dataset or an empty QualiteCreance table aborts the
            ' whole report, not just this pupil.
            If MntAide < 0 OrElse dsCreance Is Nothing OrElse dsCreance.Tables("QualiteCreance").Rows.Count = 0 Then
                Err = "Une erreur est survenue lors du calcul du détail de l'attribution"
                Err &= vbCrLf & "de cette aide à " & dr("Hote_Elenom") & " " & dr("Hote_Elepre")
                msgBox.Show(Err, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If

            ' The stored sum must equal the recomputed amount exactly; any difference asks the
            ' user to correct it and stops the report.
            If MntAide <> dr("SubventionAttrib_Mnt") Then
                Err = dr("Hote_Elenom") & " " & dr("Hote_Elepre") & " a actuellement une attribution de " & Convert.AmountToDecimal(dr("SubventionAttrib_Mnt")) & Environnement.Environnement.GetCurrencySymbol
                Err &= vbCrLf & "Pourtant ses droits actuels semblent lui donner plutôt " & Convert.AmountToDecimal(MntAide) & Environnement.Environnement.GetCurrencySymbol
                Err &= vbCrLf & ""
                Err &= vbCrLf & "Vous devez modifier son montant d'aide ou simplement relancer un"
                Err &= vbCrLf & "calcul d'attribution de cette aide pour corriger ce problème."
                msgBox.Show(Err, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If

            ' MntAideTotalAttrib holds what remains to share among the claim's quality rows, taken
            ' in their returned order.
            MntAideTotalAttrib = MntAide

            drQual = dsCreance.Tables("QualiteCreance").Rows(0)
            dr("Regime_Id") = drQual("Regime_Id")
            dr("Regime_Lib") = drQual("Regime_Lib")
            dr("NbJours") = drQual("NbJours")
            dr("NbJoursForfait") = drQual("NbJoursForfait")
            dr("NbJoursRO") = drQual("NbJoursRO")
            dr("MntAideRetenu") = Convert.AmountToDecimal(drQual("MntAideRetenu"))
            dr("TrancheRetenue") = drQual("TrancheRetenue")
            dr("TrancheRetenue_Lib") = drQual("TrancheRetenue_Lib")
            dr("BaseSurJour") = drQual("BaseSurJour")

            ' Each quality row gets MntAideRetenu × NbJours, capped by what remains. Example: with
            ' a total of 1000, a row of 40×10 gets 400, leaving 600. A next row of 50×20 gets only
            ' 600, leaving 0, and any later row then gets 0.
            If drQual("MntAideRetenu") * drQual("NbJours") > MntAideTotalAttrib Then
                dr("MntSubventionAttrib") = Convert.AmountToDecimal(MntAideTotalAttrib)
                MntAideTotalAttrib = 0
            Else
                dr("MntSubventionAttrib") = Convert.AmountToDecimal(drQual("MntAideRetenu") * drQual("NbJours"))
                MntAideTotalAttrib = MntAideTotalAttrib - (drQual("MntAideRetenu") * drQual("NbJours"))
            End If

            ' Every extra quality row becomes a new report row that copies the claim columns and
            ' carries its own regime, days and tranche values.
            For j As Integer = 1 To dsCreance.Tables("QualiteCreance").Rows.Count - 1
                drQual = dsCreance.Tables("QualiteCreance").Rows(j)

                Dim drCreance As DataRow = ds.Tables("Hote").NewRow
                drCreance("Creance_Id") = dr("Creance_Id")
                drCreance("Hote_Id") = dr("Hote_Id")
                drCreance("Creance_Nb_Enfants_Charge") = dr("Creance_Nb_Enfants_Charge")
                drCreance("Hote_Elenom") = dr("Hote_Elenom")
                drCreance("Hote_Elepre") = dr("Hote_Elepre")
                drCreance("Division_Divcod") = dr("Division_Divcod")
                drCreance("RemisePrincipe") = dr("RemisePrincipe")
                drCreance("SubventionAttrib_Mnt") = dr("SubventionAttrib_Mnt")
                drCreance("MntSubventionAttrib") = dr("MntSubventionAttrib")

                drCreance("Regime_Id") = drQual("Regime_Id")
                drCreance("Regime_Lib") = drQual("Regime_Lib")
                drCreance("NbJours") = drQual("NbJours")
                drCreance("NbJoursForfait") = drQual("NbJoursForfait")
                drCreance("NbJoursRO") = drQual("NbJoursRO")
                drCreance("MntAideRetenu") = Convert.AmountToDecimal(drQual("MntAideRetenu"))
                drCreance("TrancheRetenue") = drQual("TrancheRetenue")
                drCreance("TrancheRetenue_Lib") = drQual("TrancheRetenue_Lib")
                drCreance("BaseSurJour") = drQual("BaseSurJour")

                If drQual("MntAideRetenu") * drQual("NbJours") > MntAideTotalAttrib Then
                    drCreance("MntSubventionAttrib") = Convert.AmountToDecimal(MntAideTotalAttrib)
                    MntAideTotalAttrib = 0
                Else
                    drCreance("MntSubventionAttrib") = Convert.AmountToDecimal(drQual("MntAideRetenu") * drQual("NbJours"))
                    MntAideTotalAttrib = MntAideTotalAttrib - (drQual("MntAideRetenu") * drQual("NbJours"))
                End If


                ' Inserting at i+j places each copy right after the claim row and its earlier
                ' copies, so a claim's rows stay together in quality order.
                ds.Tables("Hote").Rows.InsertAt(drCreance, i + j)
            Next

        Next

        ' The recap receives the same filter text as the main query, so its totals cover the same
        ' pupils.
        If Me.filterElevesAides.Checked = True Then
            ds.Tables.Add(GetTableRecapParTranche(CInt(cboPeriodeEdition.Value), CInt(cboEtabEdition.Value), Subvention_Id, filterElevesAides.WhereValue & " "))
        Else
            ds.Tables.Add(GetTableRecapParTranche(CInt(cboPeriodeEdition.Value), CInt(cboEtabEdition.Value), Subvention_Id, ""))
        End If
        Return ds
    End Function


#End Region

End Class
