' Shows, for one host, the per-account balances over a chosen period for accounts whose assigned
' code starts with 4, and prints them as a Crystal report. The containing code sets Hote_Id (and
' Etab_Id for printing) and then calls ChargeSituationCompte. After that, each change of the
' period control reloads the grid, as long as a host is set. SelectListeSituationCompte builds and
' runs the SQL query, then ModifGridSituationCompte adds computed columns and works out the
' opening and closing balances row by row. Printing copies the grid rows into a DataSet, writes it
' to an XML file the report reads, and passes host details and totals as report parameters.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.[Global]
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports System.Resources

Public Class TS_HoteSituationCompte

#Region "Déclaration des variables générales"
    ''' <summary>
    ''' Host key injected into every query filter; zero means no host is loaded, and the period
    ''' handler then skips the reload.
    ''' </summary>
    Private _Hote_Id As Integer 'hote_id
    ''' <summary>
    ''' Only passed to the report as the establishment when printing.
    ''' </summary>
    Private _Etab_Id As Integer 'etablissement
    Private _NomPrenom As String 'Nom et prenom de l'hote pour editer le titre d'entete 
    ''' <summary>
    ''' Label keys are built as "TS_HoteSituationCompte." followed by a grid column key, so every
    ''' grid column needs a matching resource entry.
    ''' </summary>
    Private rmLibelle As New ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(Ressources.Ressources).Assembly)
    Private rmMessage As New ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Ressources.Ressources).Assembly)

    Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property
    Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            _Etab_Id = Value
        End Set
    End Property
    Property NomPrenom() As String
        Get
            Return _NomPrenom
        End Get
        Set(ByVal Value As String)
            _NomPrenom = Value
        End Set
    End Property

#End Region

#Region "Actions de la dateperiode et des boutons, grille"
    Private Sub TS_HoteSituationCompte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not (Me.DesignMode) Then
            ' Runs only at run time, since the designer also raises Load.
            Me.dtSituationCompte.InitPeriode(ControlsLook.TS_Periode.InitDate.SemaineEnCoursMois)
        End If
    End Sub

    Private Sub dtSituationCompte_ValueChanged() Handles dtSituationCompte.ValueChanged
        ' Without a host, the query would match no account, so the reload is skipped.
        If _Hote_Id <> 0 Then
            SelectListeSituationCompte()
        End If
    End Sub

    Private Sub cmdPrintSituation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintSituation.Click
        Dim ds As DataSet
        Dim xmlFile As String
        Dim Edition As Crystal.frmCrystal
        Dim TitreEntete As String
        Dim edi_id As Integer

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        xmlFile = Variables.EditionDir & "\"
        ds = EditionSituationCompte()
        ' The report identifier also names the XML file, for example EditionDir\5009.xml.
        edi_id = 5009
        xmlFile &= edi_id.ToString & ".xml"
        ' An empty grid gives an informational message instead of an empty report.
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetObject("TS_HoteSituationCompte.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            'écriture du fichier xml servant de source de données à Crystal et affichage de l'état
            Try
                ' Any file left from a previous print is removed before writing the new one.
                If System.IO.File.Exists(xmlFile) Then
                    System.IO.File.Delete(xmlFile)
                End If

                ' The schema is written with the data, so the reader gets the table name
                ' "Situation" and its column definitions.
                ds.WriteXml(xmlFile, XmlWriteMode.WriteSchema)

                Edition = New Crystal.frmCrystal
                TitreEntete = "SITUATION DE COMPTE"
                TitreEntete = TitreEntete & vbCrLf & "Période du " & dtSituationCompte.DateDebut.ToShortDateString & " au " & dtSituationCompte.DateFin.ToShortDateString
                ' EditionParamHote returns Nothing after showing its own error, and that Nothing
                ' is passed on as is.
                Edition.PrintEtat(edi_id, _Etab_Id, TitreEntete, EditionParamHote())
                Edition.ShowDialog()
                ' The report form is disposed only after its modal dialog closes.
                Edition.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        ' Restored after both the no-data branch and the exception branch.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

#End Region

#Region "Private sub Grid"

    ''' <summary>renplit la grille avec les comptes ayant à la fois enregistré des mouvements et presentant un solde actuel</summary>
    ''' <remarks></remarks>
    Private Sub SelectListeSituationCompte()
        Dim requete As String
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        'requete permettant d'afficher les comptes du hote dont le solde ou l'un des mouvements est different de 0
        requete = "(SELECT TSC_Compte.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Lib, 0 AS Solde_Avant, SUM(Journal_Mnt_Debit) AS Debit, SUM(Journal_Mnt_Credit) AS Credit "
        requete &= "FROM TSC_Journal "
        requete &= "INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        ' The same account filter (code starting with 4, no Appli_Id, this host) is repeated in
        ' all three SELECTs, so both branches cover the same accounts.
        requete &= "WHERE Compte_Cpt_Affect LIKE '4%' "
        requete &= "AND TSC_Compte.Appli_Id IS Null "
        requete &= "AND Hote_Id = " & _Hote_Id & " "
        requete &= "AND Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(dtSituationCompte.DateDebut.ToShortDateString) & " "
        ' The end bound is the day after DateFin with a strict "<", so every movement on the last
        ' day counts; a period ending on day 7 keeps actions up to midnight starting day 8.
        requete &= "AND Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(dtSituationCompte.DateFin.AddDays(1).ToShortDateString) & " "
        requete &= "GROUP BY TSC_Compte.Compte_Id, Compte_Cpt_Affect, Compte_Lib) "
        requete &= "UNION "
        'ajout de la liste des comptes ayant un solde actuel et ne possedant pas des mouvements durant la période indiquée (solde à 0)
        requete &= "(SELECT DISTINCT TSC_HoteCompteSolde.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Lib, 0 AS Solde_Avant, 0 AS Debit, 0 AS Credit "
        requete &= "FROM TSC_HoteCompteSolde "
        requete &= "INNER JOIN TSC_Compte ON TSC_HoteCompteSolde.Compte_Id = TSC_Compte.Compte_Id "
        requete &= "WHERE Compte_Cpt_Affect LIKE '4%' "
        requete &= "AND TSC_Compte.Appli_Id IS Null "
        requete &= "AND Hote_Id = " & _Hote_Id & " "
        requete &= "AND TSC_HoteCompteSolde.Compte_ID NOT IN ("
        requete &= "SELECT DISTINCT TSC_Journal.Compte_Id "
        requete &= "FROM TSC_Journal "
        requete &= "INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        requete &= "WHERE Compte_Cpt_Affect LIKE '4%' "
        requete &= "AND TSC_Compte.Appli_Id IS Null "
        requete &= "AND Hote_Id = " & _Hote_Id & " "
        requete &= "AND Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(dtSituationCompte.DateDebut.ToShortDateString) & " "
        requete &= "AND Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(dtSituationCompte.DateFin.AddDays(1).ToShortDateString) & " "
        requete &= ") "
        requete &= ") "
        ' Sorts the whole union result, not only the second branch.
        requete &= " ORDER BY Compte_Lib "

        grdSituationCompte.BeginUpdate()
        ' Filling and reformatting happen between BeginUpdate and EndUpdate, so the grid redraws
        ' once.
        grdSituationCompte.RempliGrid(requete, True, False, False, False)
        ModifGridSituationCompte()
        grdSituationCompte.EndUpdate()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>permet de modifier l'affichage de la grille, de rajouter et ordonner les colonnes, puis de calculer les soldes, mouvements,...</summary>
    ''' <remarks></remarks>
    Private Sub ModifGridSituationCompte()
        Dim oBand As UltraGridBand = grdSituationCompte.Bands(0)
        Dim oCol As UltraGridColumn
        Dim dtDateDebut As Date
        Dim oRow As UltraGridRow
        Dim intTotalSoldeAvant As Integer
        Dim dbSolde As Integer

        grdSituationCompte.Bands(0).ColHeaderLines = 2

        ' Unbound columns from an earlier load are dropped first, so each reload starts from the
        ' same column set.
        oBand.Columns.ClearUnbound()
        oBand.Columns.Add("solde_apres")
        oBand.Columns.Add("solde_actuel")

        oBand.Columns("Compte_Lib").Width = 254
        oBand.Columns("solde_avant").Width = 90
        oBand.Columns("debit").Width = 60
        oBand.Columns("credit").Width = 60
        oBand.Columns("solde_apres").Width = 90
        oBand.Columns("solde_actuel").Width = 90
        grdSituationCompte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        For Each oCol In oBand.Columns
            oCol.Header.Caption = rmLibelle.GetObject("TS_HoteSituationCompte." & oCol.Key)
        Next
        ' The two balance headers are overridden after the loop so they show the start and end
        ' dates on a second line.
        oBand.Columns("solde_avant").Header.Caption = String.Format("{0}" & vbCrLf & "{1}", rmLibelle.GetObject("TS_HoteSituationCompte.solde_avant"), dtSituationCompte.DateDebut.ToString("d"))
        oBand.Columns("solde_apres").Header.Caption = String.Format("{0}" & vbCrLf & "{1}", rmLibelle.GetObject("TS_HoteSituationCompte.solde_apres"), dtSituationCompte.DateFin.ToString("d"))
        oBand.Columns("Compte_Id").Hidden = True
        oBand.Columns("solde_actuel").Hidden = True

        oBand.Columns("debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("solde_avant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("solde_apres").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("solde_actuel").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        grdSituationCompte.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        ' The time part is dropped, so the opening balance is taken at the start of the first day.
        dtDateDebut = New Date(dtSituationCompte.DateDebut.Year, dtSituationCompte.DateDebut.Month, dtSituationCompte.DateDebut.Day, 0, 0, 0)
        For Each oRow In grdSituationCompte.Rows
            'determination du solde avant la période définie, en retranchant la somme (debit-credit) effectuée entre la date de début de la période et du jour.
            oRow.Cells("Solde_Avant").Value = [Global].Journal.GetSoldeCompte(CType(oRow.Cells("Compte_Id").Value, Integer), Me._Hote_Id, dtDateDebut)
            ' Rows from the second query branch (0 and 0) are blanked; since IsNumeric("") is
            ' False, the steps below then skip their debit and credit.
            If Not IsDBNull(oRow.Cells("Debit").Value) And Not IsDBNull(oRow.Cells("Credit").Value) Then
                If oRow.Cells("Debit").Value = 0 And oRow.Cells("Credit").Value = 0 Then
                    oRow.Cells("Debit").Value = ""
                    oRow.Cells("Credit").Value = ""
                End If
            End If
            ' The raw numeric value must be read into dbSolde before the cell is replaced by its
            ' AmountToDecimal form; the same order holds for Debit and Credit.
            If IsNumeric(oRow.Cells("Solde_Avant").Value) Then
                dbSolde = oRow.Cells("Solde_Avant").Value
                oRow.Cells("Solde_Avant").Value = Convert.AmountToDecimal(oRow.Cells("Solde_Avant").Value)
            End If
            If IsNumeric(oRow.Cells("Debit").Value) Then
                ' Closing balance = opening − debit + credit; for example, 1500 − 300 + 100 =
                ' 1300.
                dbSolde = dbSolde - oRow.Cells("Debit").Value
                oRow.Cells("Debit").Value = Convert.AmountToDecimal(oRow.Cells("Debit").Value)
            End If
            If IsNumeric(oRow.Cells("Credit").Value) Then
                dbSolde = dbSolde + oRow.Cells("Credit").Value
                oRow.Cells("Credit").Value = Convert.AmountToDecimal(oRow.Cells("Credit").Value)
            End If
            oRow.Cells("Solde_Apres").Value = Convert.AmountToDecimal(dbSolde)
            ' Accumulates each row's closing balance, which is shown as the total at the end date.
            intTotalSoldeAvant += dbSolde
        Next
        ' Commits the cell values written above to the grid's data source.
        grdSituationCompte.UpdateData()
        grdSituationCompte.ColorColonne("Solde_Actuel", System.Drawing.Color.LavenderBlush)
        txtTotalSolde.Text = Convert.AmountToDecimal(intTotalSoldeAvant)
        lblTotalSoldeAu.Text = lblTotalSoldeAu.Tag & " " & dtSituationCompte.DateFin.ToString("d")

    End Sub
#End Region

#Region "Function"

    ''' <summary>remplit la datatable qui sera mise en source de données pour l'edition</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EditionSituationCompte() As DataSet
        ' Copies the values as displayed, already formatted by AmountToDecimal. Columns added
        ' without a type are String, so only Hote_Id is typed.
        Dim ds As New DataSet
        Dim dt As New DataTable("Situation")
        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim dr As DataRow

        dt.Columns.Add("Compte_Id")             'Identifiant du compte
        dt.Columns.Add("Compte_Lib")            'Code+libelle du compte
        dt.Columns.Add("Solde_Avant")           'solde avant une date
        dt.Columns.Add("Credit")
        dt.Columns.Add("Debit")
        dt.Columns.Add("solde_apres")
        dt.Columns.Add("solde_actuel")
        dt.Columns.Add("Hote_Id", GetType(Integer)) 'Identifiant hote

        For Each oRow In grdSituationCompte.Rows
            dr = dt.NewRow
            dr("Compte_Id") = oRow.Cells("Compte_Id").Value
            dr("Compte_Lib") = oRow.Cells("Compte_Lib").Value
            dr("Solde_Avant") = oRow.Cells("Solde_Avant").Value
            dr("Credit") = oRow.Cells("Credit").Value
            dr("Debit") = oRow.Cells("Debit").Value
            dr("solde_apres") = oRow.Cells("solde_apres").Value
            dr("solde_actuel") = oRow.Cells("solde_actuel").Value
            ' Every row carries the same host key for the report.
            dr("Hote_Id") = _Hote_Id
            dt.Rows.Add(dr)
        Next

        ds.Tables.Add(dt)
        Return ds
    End Function

    ''' <summary>permet de recuperer l'identifiant et le nom de l'hote en bdd pour un passage de paramètres lors de l'edition</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EditionParamHote() As Hashtable
        ' Hashtable.Add throws if GetHoteInfos already returned one of these keys, or if it
        ' returned Nothing; either way the Catch shows the error and returns Nothing.
        Dim hashHote As Hashtable = Nothing
        Try
            'recupere les informations de l'hote et de l'etablissement
            hashHote = [Global].Data.GetHoteInfos(_Hote_Id)
            ' The total is read from the text box, so it reflects the last
            ' ModifGridSituationCompte run.
            hashHote.Add("TotalSolde", txtTotalSolde.Text())
            hashHote.Add("DateSoldeAvant", dtSituationCompte.DateDebut.ToString("d"))
            hashHote.Add("DateSoldeApres", dtSituationCompte.DateFin.ToString("d"))
            Return hashHote
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Public entry point to reload. Unlike the period handler it does not check Hote_Id, so
    ''' callers set the host first.
    ''' </summary>
    Public Sub ChargeSituationCompte()
        Call SelectListeSituationCompte()
    End Sub

End Class
