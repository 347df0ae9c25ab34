' Partial form for a self-service canteen screen: it resets and optionally shows its tabs, records
' manual meal passages and formats chart tooltips. ChargeFeuille clears the Historique tab's page
' marker and tab selection, then shows and focuses the form only when asked. InsertSelfPassage
' reads the host row, resolves account and tariff, and then saves one passage per unit in the DMM
' member, which must be filled before the call.
#Region "Imports"
Imports System.Data.SqlClient
Imports System.Text


Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Edition
Imports VELRELIA.Affichage
Imports VELRELIA.Validation

Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
#End Region


Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Explicit values 0 to 11 name the report kinds this form can print.
    ''' </summary>
    Private Enum EditionSelf As Integer
        JournalPassage = 0
        JournalAnomalie = 1
        JournalOubliCarte = 2
        TotalRepas = 3
        DetailMois = 4
        RecapMois = 5
        RepasConsomme = 6
        AbsentRepas = 7
        AvisAbsentRepas = 8
        AvisOubliCarte = 9
        TotalRepasBorne = 10
        TotalRepasNiveau = 11
    End Enum

    ''' <summary>
    ''' Holds one manual debit request; InsertSelfPassage reads Date_Action, Usage, Borne, Nombre,
    ''' Detail and Montant from it.
    ''' </summary>
    Public Structure DebitManuelMultiple
        Public Values() As String
        Public Date_Action As Date
        Public Usage As Usage
        Public Borne As Integer
        Public Nombre As Integer
        Public Detail As String
        Public Succes As Boolean
        Public Montant As Integer
    End Structure

    ''' <summary>
    ''' Always reloads and shows the form.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()

        ChargeFeuille(True)

    End Sub

    Public Overloads Sub ChargeFeuille(ByVal Affiche As Boolean)

        'Efface le no de page pour provoquer une recharge des listes
        Me.tabSelf.Tabs("Historique").Tag = Nothing

        'Provoque le niveau 1
        Me.tabSelf.SelectedTab = Nothing

        ' When Affiche is False the tabs are still reset, but the form stays hidden.
        If Affiche Then

            Me.Visible = True
            Me.Focus()

        End If

    End Sub

    'Ajout d'un passage manuel
    Public Sub InsertSelfPassage(ByVal _Hote_Id As Integer, ByVal _Rapport As clsRapport)

        Dim Sql As String
        Dim Ds As DataSet
        Dim EleCom As TypeHote
        Dim Etab_Id As Integer
        Dim Regime_Id As Integer
        Dim Cpte_Id As Integer
        Dim Cpte_Rib, i As Integer
        Dim Cont_Id As String
        Dim Anomalie As Anomalie
        Dim AnomalieList As Long
        Dim ListMotifEntry As ArrayList
        Dim oneAnoIsOn As Boolean
        Dim Mode As Mode
        Dim Montant_Rang, Montant_Total As Integer

        'Lecture des eleves court
        Sql = "SELECT Hote_EleCom, Hote_Mode, Hote_Elenom, Hote_Elepre, Etab_Id, Regime_Id "
        Sql &= "FROM TSF_Hote "
        Sql &= "WHERE Hote_Id = " & _Hote_Id & " "

        Ds = New DataSet
        If Not BDD.ExecuteSelect(Sql, "Hote", Ds, False) Then

            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        End If

        EleCom = CType(Ds.Tables(0).Rows(0).Item("Hote_EleCom"), TypeHote)
        Mode = CType(Ds.Tables(0).Rows(0).Item("Hote_Mode"), Mode)
        Etab_Id = CType(Ds.Tables(0).Rows(0).Item("Etab_Id"), Integer)

        Regime_Id = VELRELIA.Conversion.Convert.ToInt(Ds.Tables(0).Rows(0).Item("Regime_Id"))

        ' Fills Cpte_Rib and Cpte_Id from the host type and establishment before the tariff
        ' lookup.
        Resto.GetCompteSelf(EleCom, Etab_Id, Cpte_Rib, Cpte_Id)
        Cont_Id = ""
        Montant_Rang = 0

        VELRELIA.Global.Data.GetTarif(_Hote_Id, Appli.Restauration, DMM.Usage, DMM.Borne, Montant_Rang, Cont_Id, Montant_Total)

        ' A positive requested amount replaces the tariff total; zero or negative keeps the
        ' tariff.
        If DMM.Montant > 0 Then

            Montant_Total = DMM.Montant

        End If

        ListMotifEntry = New ArrayList
        oneAnoIsOn = False

        ' Each manual passage carries the SC anomaly, packed as bits into AnomalieList.
        Anomalie = Anomalie.SC
        ListMotifEntry.Add(Anomalie)

        AnomalieList = VELRELIA.Conversion.Convert.EncodeToBit(ListMotifEntry)

        Dim nbPass As Integer

        ' The day window runs from midnight of Date_Action to the next midnight, to count today's
        ' earlier lunch passages.
        If Variables.ListAppli(4).IsActivate() Then
            Dim S As New Date(Me.DMM.Date_Action.Year, Me.DMM.Date_Action.Month, Me.DMM.Date_Action.Day, 0, 0, 0)
            Dim E As Date = (New Date(Me.DMM.Date_Action.Year, Me.DMM.Date_Action.Month, Me.DMM.Date_Action.Day, 0, 0, 0)).AddDays(1.0R)
            nbPass = Resto.GetNbPassages(_Hote_Id, Acte.DEJ, Me.DMM.Usage, S, E)
            oneAnoIsOn = True
        End If

        ' si plusieurs prises sont effectuées, seule la première est enregistrée si elle n'a pas encore été consommée,
        ' cependant toutes les autres prises sont enregistrées comme en doublon.
        For i = 1 To DMM.Nombre
            ' The flag survives only on the first pass when no passage exists yet: with nbPass 0
            ' and Nombre 3, i=1 gives 0 (True), i=2 and i=3 give False; with nbPass 1, even i=1
            ' gives 1 (False). When the application is inactive the flag starts False and stays
            ' False.
            oneAnoIsOn = oneAnoIsOn And (i + nbPass - 1) = 0
            ' The account balance and serial number are evaluated again on every iteration, so
            ' each save reads them at call time.
            Resto.SavePassageSelf(_Hote_Id, Acte.DEJ, DMM.Usage, Montant_Total, DMM.Date_Action, Mode, Regime_Id, DMM.Borne, Cpte_Rib, Cpte_Id, Journal.GetSoldeCompte(Cpte_Rib, _Hote_Id), Montant_Rang.ToString(), Cont_Id, AnomalieList, DMM.Detail, False, VELRELIA.Global.Utils.GetNumSerie.ToString(), oneAnoIsOn, _Rapport)

            Evenement.SetEvenFiche(_Hote_Id, VELRELIA.Global.Acte.DEJ, "Ajout d'un passage manuel pour le " & Me.DMM.Date_Action.ToShortDateString)

        Next

    End Sub

    Private Delegate Sub delegateMiseEnForme()

    Public Delegate Sub SetChartStatVisibleCallback(ByVal Value As Boolean)


    Private Class CustomToolTipChart
        Implements Infragistics.UltraChart.Resources.IRenderLabel

        Private _dtData As DataTable
        Public Sub New(ByVal dtData As DataTable)
            MyBase.New()
            _dtData = dtData
        End Sub

        ''' <summary>
        ''' Builds "label: value / accumulated"; for example, label Lundi, a cell of 12 in the Lundi
        ''' column and an accumulated 40 give "Lundi: 12 / 40".
        ''' </summary>
        Public Function ToString(ByVal Context As System.Collections.Hashtable) As String Implements Infragistics.UltraChart.Resources.IRenderLabel.ToString

            Dim formattedText As New StringBuilder()
            Try
                Dim dataRowIndex As Integer = CType(Context("DATA_ROW"), Integer)
                Dim row As DataRow = Me._dtData.Rows(dataRowIndex)
                If row IsNot Nothing Then

                    formattedText.Append(Context("ITEM_LABEL") & ": ")
                    ' The item label is used as the column name in the stored table row.
                    formattedText.Append(row.Item(Context("ITEM_LABEL")) & " / ")
                    formattedText.Append(Context("DATA_VALUE_ACCUMULATED_ELEMENT"))

                End If
            Catch

                ' Any failure, such as a bad row index or missing column, yields an empty tooltip.
                Return String.Empty

            End Try
            Return formattedText.ToString
        End Function

    End Class

End Class
