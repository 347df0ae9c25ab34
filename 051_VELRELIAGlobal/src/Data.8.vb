' Sets up accounting links for articles sold to hosts and settles existing balances through sales
' of a badge article. The first routine links two given account ids to every establishment for
' each article-sale application. The second routine reads each host's balance on the first account
' and, when it is positive, records a sale for that amount through
' ArticleAVendre.SaveConsoArticleAVendre. Both routines run their queries on Variables.BDD and
' stop at the first failed statement, returning False.
Option Strict Off
Option Explicit On

Imports VELRELIA.Conversion.Convert
Imports System.Data.SqlClient

Partial Public Class Data

#Region "Data Access Methods"

#Region "Comptabilité"

#Region "Plan comptable"

    ''' <summary>
    ''' Returns True only when every insert succeeds; on the first failure it shows the database
    ''' error in a message box and returns False.
    ''' </summary>
    Private Shared Function AjouterLiaisonCpt_ArticleAVendre(ByVal iCpt4 As Integer, ByVal iCpt7 As Integer) As Boolean

        Dim sSQL As String
        Dim drEtab As DataRow
        Dim ds As New DataSet

        ' Loads every establishment id into the "Etab" table of ds; the loop below inserts rows
        ' for each of them.
        sSQL = "  SELECT Etab_Id "
        sSQL += " FROM TSF_Etab "
        If Not Variables.BDD.ExecuteSelect(sSQL, "Etab", ds, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Dim buseStagiaire As Boolean = False
        ' The CASE turns the text value 'True' into a boolean, and any other value into False.
        sSQL = "  SELECT CASE Parametre_Valeur WHEN 'True' THEN True ELSE False END "
        sSQL += " FROM ZZZ_Parametre "
        sSQL += " WHERE Parametre_Nom = 'UseStagiaire' "
        If Not Variables.BDD.ExecuteSelect(sSQL, "bUseStagiaire", ds, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' The flag is set only when exactly one parameter row comes back; a missing parameter
        ' leaves it False.
        If ds.Tables("bUseStagiaire").Rows.Count = 1 Then
            buseStagiaire = CBool(ds.Tables("bUseStagiaire").Rows(0)(0))
        End If

        ' Each establishment gets account iCpt4 and account iCpt7 assigned to each application
        ' code, giving 6 rows, or 8 when trainees are enabled; for example 3 establishments with
        ' the flag on give 24 inserts.
        For Each drEtab In ds.Tables("Etab").Rows

            sSQL = "  INSERT INTO TSC_CptAffect "
            sSQL += " (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) "
            sSQL += " VALUES "
            ' The key comes from NextId evaluated in the database, and the establishment id,
            ' account id and application code are concatenated straight into the SQL text.
            sSQL += " (NextId('TSC_CptAffect'), " & drEtab("Etab_Id") & ", " & iCpt4 & ", " & CompteAffecte.ArticleAVendreEleves & ") "
            If Not Variables.BDD.ExecuteInsert(sSQL, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            sSQL = "  INSERT INTO TSC_CptAffect "
            sSQL += " (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) "
            sSQL += " VALUES "
            sSQL += " (NextId('TSC_CptAffect'), " & drEtab("Etab_Id") & ", " & iCpt7 & ", " & CompteAffecte.ArticleAVendreEleves & ") "
            If Not Variables.BDD.ExecuteInsert(sSQL, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If


            sSQL = "  INSERT INTO TSC_CptAffect "
            sSQL += " (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) "
            sSQL += " VALUES "
            sSQL += " (NextId('TSC_CptAffect'), " & drEtab("Etab_Id") & ", " & iCpt4 & ", " & CompteAffecte.ArticleAVendreCommensaux & ") "
            If Not Variables.BDD.ExecuteInsert(sSQL, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            sSQL = "  INSERT INTO TSC_CptAffect "
            sSQL += " (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) "
            sSQL += " VALUES "
            sSQL += " (NextId('TSC_CptAffect'), " & drEtab("Etab_Id") & ", " & iCpt7 & ", " & CompteAffecte.ArticleAVendreCommensaux & ") "
            If Not Variables.BDD.ExecuteInsert(sSQL, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' The trainee pair is written only when the UseStagiaire parameter was read as True.
            If buseStagiaire = True Then
                sSQL = "  INSERT INTO TSC_CptAffect "
                sSQL += " (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) "
                sSQL += " VALUES "
                sSQL += " (NextId('TSC_CptAffect'), " & drEtab("Etab_Id") & ", " & iCpt4 & ", " & CompteAffecte.ArticleAVendreStagiaires & ") "
                If Not Variables.BDD.ExecuteInsert(sSQL, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                sSQL = "  INSERT INTO TSC_CptAffect "
                sSQL += " (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) "
                sSQL += " VALUES "
                sSQL += " (NextId('TSC_CptAffect'), " & drEtab("Etab_Id") & ", " & iCpt7 & ", " & CompteAffecte.ArticleAVendreStagiaires & ") "
                If Not Variables.BDD.ExecuteInsert(sSQL, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If

            sSQL = "  INSERT INTO TSC_CptAffect "
            sSQL += " (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) "
            sSQL += " VALUES "
            sSQL += " (NextId('TSC_CptAffect'), " & drEtab("Etab_Id") & ", " & iCpt4 & ", " & CompteAffecte.ArticleAVendreJetables & ") "
            If Not Variables.BDD.ExecuteInsert(sSQL, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            sSQL = "  INSERT INTO TSC_CptAffect "
            sSQL += " (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) "
            sSQL += " VALUES "
            sSQL += " (NextId('TSC_CptAffect'), " & drEtab("Etab_Id") & ", " & iCpt7 & ", " & CompteAffecte.ArticleAVendreJetables & ") "
            If Not Variables.BDD.ExecuteInsert(sSQL, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Next

        ' Also reached when there are no establishments, in which case nothing is inserted.
        Return True

    End Function
    ''' <summary>
    ''' Returns False at the first failed query or save and True otherwise, including when no host
    ''' has a positive balance.
    ''' </summary>
    Private Shared Function ConsommerSoldesPositifs_ArticleAVendre(ByVal iCpt4 As Integer, ByVal iCpt7 As Integer, ByVal iArticleBadge As Integer) As Boolean

        Dim sSQL As String
        Dim drHote As DataRow
        Dim ds As New DataSet
        Dim iSolde As Integer
        Dim dtArticle As DataTable

        ' Hote_Mode is read here so that it can be passed on to the sale record for each host.
        sSQL = "  SELECT Hote_Id, Hote_Mode "
        sSQL += " FROM TSF_Hote "
        If Not Variables.BDD.ExecuteSelect(sSQL, "Hote", ds, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Builds a one-row article list in the shape SaveConsoArticleAVendre takes; only
        ' Article_Id, Nb_Article and Article_Prix_Vente are ever filled, and the cost and VAT
        ' columns stay null.
        dtArticle = New DataTable
        dtArticle.Columns.Add("Article_Id", GetType(System.Int32))
        dtArticle.Columns.Add("Article_Prix_Vente", GetType(System.Double))
        dtArticle.Columns.Add("Article_Prix_Revient", GetType(System.Int32))
        dtArticle.Columns.Add("Tva_Taux", GetType(System.Int32))
        dtArticle.Columns.Add("Nb_Article", GetType(System.Int32))

        Dim drArticle As DataRow = dtArticle.NewRow
        drArticle("Article_Id") = iArticleBadge
        drArticle("Nb_Article") = 1
        dtArticle.Rows.Add(drArticle)
        iSolde = 0
        For Each drHote In ds.Tables("Hote").Rows

            ' The balance is an integer amount on account iCpt4 for this host; AmountToDecimal
            ' converts it for the price column.
            iSolde = Journal.GetSoldeCompte(iCpt4, drHote("Hote_Id"))

            ' Zero and negative balances are skipped. A balance of 1250 sets the price to
            ' AmountToDecimal(1250) and passes 1250 as the sale amount.
            If iSolde > 0 Then
                ' The same row is reused for every host, so its price is overwritten on each pass.
                dtArticle.Rows(0)("Article_Prix_Vente") = AmountToDecimal(iSolde)

                ' The sale is dated Now and takes both account ids, the label, a serial number
                ' from Utils.GetNumSerie and Nothing for the last argument; unlike the queries, a
                ' failure here shows no message box in this method.
                If Not ArticleAVendre.SaveConsoArticleAVendre(drHote("Hote_Id"), dtArticle, iSolde, Now, drHote("Hote_Mode"), iCpt4, iCpt7, "Vente pour régularisation initiale du compte", Utils.GetNumSerie(), Nothing) Then
                    Return False
                End If
            End If

        Next

        ' Reached once every host with a positive balance has had its sale saved.
        Return True

    End Function

#End Region

#End Region

#End Region

End Class
