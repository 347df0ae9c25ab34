' Lays out the kiosk form's two cash grids and picks the tab the form opens on. ModifGridMonnayeur
' reads the counts per denomination for each kiosk from KSK_Monnayeur. It adds one unbound column
' per denomination to grdMonnayeur, sorts those columns into coin, note and summary groups, and
' writes totals for each kiosk. ModifGridMonnayeurCaisse only formats grdMonnayeurCaisse, whose
' columns must already be bound. ChargeFeuille opens on the cheque validation tab, loads the tabs,
' fills the cheques at once and then refreshes them every five minutes; Actualiser reloads the
' tabs and the host list on demand.
Imports VELRELIA.[Global]

Partial Public Class frmKiosk
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Identifies the calling application. appliCompta and Cheque are aliases holding the same
    ''' values as TS (1) and ELRETRA (0), so a test written with either name gives the same result.
    ''' </summary>
    Public Enum KskAppli
        ELRETRA
        TS
        ' Nom employé par 072 TS (Comptabilité > Valider les chèques des bornes)
        appliCompta = TS
        ' Nom(s) employé(s) par 005 ELRETRA (autre version de l'énumération)
        Cheque = ELRETRA
    End Enum

#Region "Modifier Grid Monnayeur"
    ''' <summary>
    ''' Rebuilds grdMonnayeur around the rows already bound to it. Each grid row is a kiosk, and its
    ''' denomination cells are filled from KSK_Monnayeur rows with the same Borne_Id.
    ''' </summary>
    Private Sub ModifGridMonnayeur()
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim ds As New DataSet
        Dim grpBillet As Infragistics.Win.UltraWinGrid.UltraGridGroup
        Dim grpBorneNum As Infragistics.Win.UltraWinGrid.UltraGridGroup
        Dim grpPiece As Infragistics.Win.UltraWinGrid.UltraGridGroup
        Dim grpRecap As Infragistics.Win.UltraWinGrid.UltraGridGroup
        Dim MontantBillet As Integer
        Dim MontantMonnayeur As Integer
        Dim MontantPiece As Integer
        Dim par As DataRow()
        Dim sSelect As String
        Dim espType As String
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim dr As DataRow
        Dim Type As String
        Dim TypeFormat As String

        band = grdMonnayeur.Bands(0)


        'Changer les entetes des colonne
        Dim itr As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band.Columns.GetEnumerator
        ' Each header caption is looked up in rmLibelle under the key "<form name>.<column key>".
        While itr.MoveNext
            col = itr.Current
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)

        End While
        'masquer les colonnes
        band.Columns("Borne_Id").Hidden = True
        band.Columns("FondCaisse_Int").Hidden = True
        band.Columns("Monnayeur_FondCaisse").Hidden = True

        sSelect = "  SELECT Monnayeur_Id, Borne_Id, Monnayeur_EspeceType, Monnayeur_EspeceMnt, Monnayeur_EspeceNb"
        sSelect &= " FROM KSK_Monnayeur "
        sSelect &= " ORDER BY Borne_Id, Monnayeur_EspeceType "
        ' If the query fails, captions and hidden columns are already applied but no groups or
        ' denomination columns get built.
        If Not Variables.BDD.ExecuteSelect(sSelect, "Monnayeur", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Couleur et colonne alignée 
        band.Columns("Monnayeur_FondCaisse").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Borne_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

        ' Clearing unbound columns and groups first lets the method run again without duplicating
        ' them, because every column added below is unbound.
        band.Columns.ClearUnbound()
        band.Groups.Clear()
        'Ajout des groupes
        grpBorneNum = band.Groups.Add("grpBorne", "Bornes")
        grpPiece = band.Groups.Add("grpPiece", "Monnayeur")
        grpBillet = band.Groups.Add("grpBillet", "Billets")
        grpRecap = band.Groups.Add("grpRecap", "Récapitulatif")
        grpRecap.Columns.Add(band.Columns("Monnayeur_FondCaisse"))
        grpBorneNum.Columns.Add(band.Columns("Borne_Num"))
        grpBorneNum.Columns.Add(band.Columns("Borne_Lib"))
        If ds.Tables(0).Rows.Count <> 0 Then
            For Each row In grdMonnayeur.Rows

                ' Picks the counts of this kiosk only; the filter is built by concatenating the
                ' Borne_Id cell value.
                par = ds.Tables(0).Select("Borne_Id = " & row.Cells("Borne_Id").Value)

                ' A kiosk with no counts keeps empty cells and gets no totals. The accumulators
                ' are already zero here, since they are reset at the end of every processed row.
                If par.Length <= 0 Then
                    Continue For

                End If
                For Each dr In par
                    ' The denomination value is used as the column key, its AmountToDecimal form
                    ' as the caption, and Type starts as the count.
                    espType = dr("Monnayeur_EspeceType")
                    Type = VELRELIA.Conversion.Convert.ToInt(dr("Monnayeur_EspeceNb")).ToString
                    TypeFormat = VELRELIA.Conversion.Convert.AmountToDecimal(dr("Monnayeur_EspeceType"))
                    If Not band.Columns.Exists(espType) Then
                        ' Denomination 0 stands for the coin bin. Its column holds text in the
                        ' summary group, and its cell shows the bin amount (Monnayeur_EspeceMnt)
                        ' rather than a count.
                        If dr("Monnayeur_EspeceType") = 0 Then
                            band.Columns.Add(espType, TypeFormat)
                            band.Columns(espType).DataType = GetType(String)
                            band.Columns(espType).Header.Caption = "Bac à pièces"
                            band.Columns(espType).Width = 60
                            grpRecap.Columns.Add(band.Columns("0"))
                            Type = VELRELIA.Conversion.Convert.AmountToDecimal(dr("Monnayeur_EspeceMnt"))
                        Else
                            band.Columns.Add(espType, TypeFormat)
                            band.Columns(espType).DataType = GetType(Integer)
                        End If

                    End If
                    ' Values 1 to 499 are coins and add count × denomination to the coin total.
                    ' For example, denomination 200 with count 3 adds 600.
                    If CType(espType, Int32) > 0 AndAlso CType(espType, Int32) < 500 Then
                        MontantMonnayeur += (CType(Type, Int32) * CType(espType, Int32))
                        grpPiece.Columns.Add(band.Columns(espType))
                    ElseIf CType(espType, Int32) > 200 Then
                        MontantBillet += (CType(Type, Int32) * CType(espType, Int32))
                        grpBillet.Columns.Add(band.Columns(espType))

                    ElseIf CType(espType, Int32) = 0 Then
                        ' The bin adds its stored amount directly rather than a count times a
                        ' value.
                        MontantPiece = VELRELIA.Conversion.Convert.ToInt(dr("Monnayeur_EspeceMnt"))
                        Type = VELRELIA.Conversion.Convert.AmountToDecimal(dr("Monnayeur_EspeceMnt"))
                    End If

                    ' The cell receives the count for coins and notes, or the decimal amount for
                    ' the bin. Width 35 is reapplied on every pass, including to column "0".
                    grdMonnayeur.Rows(row.Index).Cells(espType).Value = Type
                    band.Columns(espType).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    band.Columns(espType).Width = 35
                Next
                ' The three total columns are created on the first kiosk that has counts and
                ' reused for the others; only their values change per row.
                espType = "Total_Monnayeur"
                If Not band.Columns.Exists(espType) Then
                    band.Columns.Add(espType, "Total monnayeur")
                    band.Columns(espType).DataType = GetType(String)
                    band.Columns(espType).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    band.Columns(espType).Width = 70
                    grpRecap.Columns.Add(band.Columns(espType))
                End If

                grdMonnayeur.Rows(row.Index).Cells(espType).Value = VELRELIA.Conversion.Convert.AmountToDecimal(MontantMonnayeur)
                espType = "Total_Billet"
                If Not band.Columns.Exists(espType) Then
                    band.Columns.Add(espType, "Total billets")
                    band.Columns(espType).DataType = GetType(String)
                    band.Columns(espType).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    band.Columns(espType).Width = 70
                    grpRecap.Columns.Add(band.Columns(espType))
                End If

                grdMonnayeur.Rows(row.Index).Cells(espType).Value = VELRELIA.Conversion.Convert.AmountToDecimal(MontantBillet)

                espType = "Total_Especes"
                If Not band.Columns.Exists(espType) Then
                    band.Columns.Add(espType, "Total des espèces")
                    band.Columns(espType).DataType = GetType(String)
                    band.Columns(espType).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    grpRecap.Columns.Add(band.Columns(espType))
                End If

                ' The sum is taken in integer amounts before conversion. For example, 600 coins +
                ' 2000 notes + 150 bin = 2750, which is passed to AmountToDecimal.
                grdMonnayeur.Rows(row.Index).Cells(espType).Value = VELRELIA.Conversion.Convert.AmountToDecimal(MontantMonnayeur + MontantBillet + MontantPiece)
                ' A negative total is shown in red; zero and positive totals are green.
                If grdMonnayeur.Rows(row.Index).Cells(espType).Value < 0 Then
                    grdMonnayeur.Rows(row.Index).Cells(espType).Appearance.ForeColor = Color.Red
                Else
                    grdMonnayeur.Rows(row.Index).Cells(espType).Appearance.ForeColor = Color.Green
                End If

                ' Resetting here makes the next kiosk's totals start from zero.
                MontantMonnayeur = 0
                MontantBillet = 0
                MontantPiece = 0
            Next
            ' These widths are set after the loop because the loop keeps resetting column "0" to
            ' 35.
            band.Columns("0").Width = 90
            band.Columns("Total_Monnayeur").Width = 90
            band.Columns("Total_Billet").Width = 90
            'Couleur du Header
            band.Groups("grpPiece").Header.Appearance.BackColor = Color.LightGray
            'couleur des colonnes
            Dim itrGroupCol As Infragistics.Win.UltraWinGrid.GroupColumnEnumerator = band.Groups("grpPiece").Columns.GetEnumerator
            ' Each coin column copies its group header colour onto its own header and cells.
            While itrGroupCol.MoveNext
                col = itrGroupCol.Current
                col.Header.Appearance.BackColor = band.Groups("grpPiece").Header.Appearance.BackColor
                col.CellAppearance.BackColor = band.Groups("grpPiece").Header.Appearance.BackColor
            End While
            'Couleur du Header
            band.Groups("grpBillet").Header.Appearance.BackColor = Color.LightBlue
            'couleur des colonnes
            itrGroupCol = band.Groups("grpBillet").Columns.GetEnumerator
            ' Same colouring for the note columns, in light blue.
            While itrGroupCol.MoveNext
                col = itrGroupCol.Current
                col.Header.Appearance.BackColor = band.Groups("grpBillet").Header.Appearance.BackColor
                col.CellAppearance.BackColor = band.Groups("grpBillet").Header.Appearance.BackColor
            End While

            'Couleur du Header
            band.Groups("grpRecap").Header.Appearance.BackColor = Color.LightSteelBlue
            'couleur des colonnes
            Dim itrGroupCol1 As Infragistics.Win.UltraWinGrid.GroupColumnEnumerator = band.Groups("grpRecap").Columns.GetEnumerator
            ' Same colouring for the summary group: bin, totals and the hidden float column.
            While itrGroupCol1.MoveNext
                col = itrGroupCol1.Current
                col.Header.Appearance.BackColor = band.Groups("grpRecap").Header.Appearance.BackColor
                col.CellAppearance.BackColor = band.Groups("grpRecap").Header.Appearance.BackColor
            End While
        End If
        ' Runs whether or not any counts were found. UpdateData commits the cell values written
        ' above.
        band.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        grdMonnayeur.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        grdMonnayeur.UpdateData()
        grdMonnayeur.Pyjama()
    End Sub
#End Region

#Region "Modif Grid MOnnayeurCaisse"
    ''' <summary>
    ''' Only formats grdMonnayeurCaisse; it loads no data, and every named column must already exist
    ''' in band 0.
    ''' </summary>
    Private Sub ModifGridMonnayeurCaisse()
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand

        band = grdMonnayeurCaisse.Bands(0)
        'Changer les entetes des colonne
        Dim itr As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band.Columns.GetEnumerator
        While itr.MoveNext
            col = itr.Current
            ' Captions use the same "<form name>.<column key>" lookup in rmLibelle as
            ' grdMonnayeur.
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)

        End While
        'masquer les colonnes
        band.Columns("Borne_Id").Hidden = True
        band.Columns("Monnayeur_FondCaisse").Hidden = True
        band.Columns("FondCaisse_Int").Hidden = True
        band.Columns("FondCaisse2_Int").Hidden = True
        band.Columns("MntPiece_Int").Hidden = True
        band.Columns("MntBillet_Int").Hidden = True
        band.Columns("MntBac_Int").Hidden = True

        'Couleur et colonne alignée 
        band.Columns("MonnayeurCaisse_MntPiece").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("MonnayeurCaisse_MntBillet").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("MonnayeurCaisse_MntBac").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("MonnayeurCaisse_MntFondCaisse").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("MonnayeurCaisse_MntPreleve").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("MonnayeurCaisse_DateHeure").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        band.Columns("Borne_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        band.Columns("MonnayeurCaisse_DateHeure").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DateTime
        band.Columns("MonnayeurCaisse_DateHeure").Format = "dd/MM/yy HH:mm:ss"
        ' Amounts taken from the kiosk are shown with two decimals.
        band.Columns("MonnayeurCaisse_MntPreleve").Format = "9999.99"

        band.Columns("MonnayeurCaisse_DateHeure").Width = 120
        ' The date picker button appears only on the active row.
        band.Columns("MonnayeurCaisse_DateHeure").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnRowActivate
        grdMonnayeurCaisse.Pyjama()
        grdMonnayeurCaisse.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
    End Sub
#End Region


    ''' <summary>
    ''' Reloads the tab contents and then the host list.
    ''' </summary>
    Public Overrides Sub Actualiser()
        ChargeTabKiosk()
        SelectListeHote()
    End Sub

    Public Sub AfficheConfig()
        tabKiosk.Tabs("Configuration").Selected = True
    End Sub
    Public Sub AfficheTransaction()
        tabKiosk.Tabs("Transaction").Selected = True
    End Sub

    ''' <summary>
    ''' The cheque validation tab is tagged and selected before ChargeTabKiosk runs, so the form
    ''' opens on that tab.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        tabKiosk.Tabs("ValideChq").Tag = True
        tabKiosk.Tabs("ValideChq").Selected = True

        ChargeTabKiosk()

        Me.Visible = True
        Me.Focus()
        ' 300000 ms is five minutes; the timer's first tick only comes after that delay.
        tmrChequesAValiderRefresh.Interval = 300000 '5 minutes
        tmrChequesAValiderRefresh.Start()

        ' Fills the cheques to validate right away, so the list is not empty until the first timer
        ' tick.
        RefreshChequesAValider()
    End Sub




End Class
