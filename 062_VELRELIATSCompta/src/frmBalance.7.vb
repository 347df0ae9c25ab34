' Formats the two-level balance grid (header accounts in band 0, their detail rows in band 1),
' then walks every row to compute action totals and check each balance. It also blanks zero
' amounts and appends a pinned TOTAUX summary row. Column layout has to be set before the row
' pass. The row pass reads every amount cell before blanking its zeros, and it sets the form-level
' bHas… flags and bAnomalieDetectee. MasquerColonnesInutiles, the totals row and the final styling
' all run only after that pass has finished.
Option Explicit On
Imports VELRELIA.Global
Imports VELRELIA.DataClass
Imports VELRELIA.Database
Imports VELRELIA.Environnement
Imports VELRELIA.Config
Imports VELRELIA.Edition
Imports VELRELIA.Graphisme
Imports VELRELIA.Affichage
Imports VELRELIA.Ressources
Imports VELRELIA.Validation
Imports VELRELIA.Passe
Imports VELRELIA.Conversion
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.DateTime
Imports VELRELIA.Crystal
Imports VELRELIA.IO.IO
Imports VELRELIA.DriverPIC
Imports VELRELIA.LecteurCheque
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.Win.UltraWinEditors
Partial Public Class frmBalance
    Inherits VELRELIA.Forms.FormTS

#Region "Méthodes privées"


    ''' <summary>
    ''' Runs after grdBalanceAction has been bound to a DataSet whose first table feeds band 0. It
    ''' both restyles the grid and changes its data: it writes MntTotalActions and Ecart values,
    ''' turns zero amounts into DBNull and adds a TOTAUX row to that table.
    ''' </summary>
    Private Sub ModifGridBalanceAction()
        ' Bands.Item(0) holds the top-level account rows and Bands.Item(1) holds their child
        ' detail rows. Every column key used below must exist in the band it is looked up in, or
        ' the indexer fails.
        Dim bndEntete As UltraGridBand = Me.grdBalanceAction.Bands.Item(0)
        Dim bndDetail As UltraGridBand = Me.grdBalanceAction.Bands.Item(1)
        Dim col As UltraGridColumn

        ' Captions come from rmLibelle using the key "<form name>.<column key>". The key
        ' comparisons are lower-cased, so "Solde_Avant" and "solde_avant" both match.
        For Each col In bndEntete.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name + "." + col.Key)
            ' The opening and closing balance captions get a second line with the period bounds.
            ' For example, the caption becomes the label, a newline, then DateDebut's short date
            ' for Solde_Avant, and DateFin's short date for Solde_Apres.
            If col.Key.ToLower = "solde_avant" Then
                col.Header.Caption = col.Header.Caption + ControlChars.NewLine + Me.tsPeriodeBalance.DateDebut.ToShortDateString
            End If
            If col.Key.ToLower = "solde_apres" Then
                col.Header.Caption = col.Header.Caption + ControlChars.NewLine + Me.tsPeriodeBalance.DateFin.ToShortDateString
            End If
        Next

        ' This repeats the header-band captioning for the detail band, so both bands show the same
        ' labels and dates.
        For Each col In bndDetail.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name + "." + col.Key)
            If col.Key.ToLower = "solde_avant" Then
                col.Header.Caption = col.Header.Caption + ControlChars.NewLine + Me.tsPeriodeBalance.DateDebut.ToShortDateString
            End If
            If col.Key.ToLower = "solde_apres" Then
                col.Header.Caption = col.Header.Caption + ControlChars.NewLine + Me.tsPeriodeBalance.DateFin.ToShortDateString
            End If
        Next

        ' Two header lines leave room for the date that was appended to the two balance captions.
        bndEntete.ColHeaderLines = 2
        bndDetail.ColHeaderLines = 2


        'Groupe Entete - masquage colonnes
        bndEntete.Columns("Hote_Elecom").Hidden = True
        bndEntete.Columns("LienDetail").Hidden = True
        bndEntete.Columns("Appli_Id").Hidden = True
        bndEntete.Columns("MntTotalActions").Hidden = True
        ' MntTotalActions is hidden in both bands even though the row pass below fills it and sets
        ' its width, format and bold style.
        bndDetail.Columns("MntTotalActions").Hidden = True

        'Groupe Detail - masquage colonnes
        bndDetail.Columns("Hote_Id").Hidden = True
        bndDetail.Columns("Jet_Id").Hidden = True
        bndDetail.Columns("LienDetail").Hidden = True
        bndDetail.Columns("Appli_Id").Hidden = True
        bndDetail.Columns("Compte_Lib").Hidden = True
        bndDetail.Columns("Hote_EleCom").Hidden = True
        bndDetail.Columns("Hote_EleCom_Lib").Hidden = True
        bndDetail.Columns("Compte_Id").Hidden = True

        bndEntete.Columns("Compte_Id").Hidden = True

        'Masquage colonnes si Balance ELRETRA + DRF
        If Me.chkBalanceActionELRETRA.Checked Then
            ' The period label shows only when the ELRETRA balance is checked and ListAppli(11) is
            ' active. In every other case it stays hidden.
            bndEntete.Columns("Periode_Lib").Hidden = Not ListAppli(11).IsActivate
        Else
            ' When the ELRETRA balance box is unchecked, the period label is hidden whatever
            ' ListAppli(11) says.
            bndEntete.Columns("Periode_Lib").Hidden = True
        End If

        ' In the detail band the period label is hidden in every case.
        bndDetail.Columns("Periode_Lib").Hidden = True


        'Gras sur les colonnes Solde avant, apres...
        bndEntete.Columns("Solde_Avant").Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        ' Solde_Avant, MntTotalActions, Solde_Apres and Ecart are bolded in both header and cells,
        ' in both bands, so they stand out from the action amounts.
        bndEntete.Columns("Solde_Avant").CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        
        bndDetail.Columns("Solde_Avant").Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        bndDetail.Columns("Solde_Avant").CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        
        bndEntete.Columns("MntTotalActions").Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        bndEntete.Columns("MntTotalActions").CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        bndDetail.Columns("MntTotalActions").Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        bndDetail.Columns("MntTotalActions").CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        
        bndEntete.Columns("Solde_Apres").Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        bndEntete.Columns("Solde_Apres").CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        bndDetail.Columns("Solde_Apres").Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        bndDetail.Columns("Solde_Apres").CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        
        bndEntete.Columns("Ecart").Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        bndEntete.Columns("Ecart").CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        bndDetail.Columns("Ecart").Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        bndDetail.Columns("Ecart").CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

        bndEntete.Columns("Hote_EleCom_Lib").Width = 80
        bndEntete.Columns("Compte_Lib").Width = 150
        ' The detail band's Hote column starts at 151 and may be widened below.
        bndDetail.Columns("Hote").Width = 151

        bndDetail.Columns("Division_Divcod").Width = 60

        ' With ELRETRA checked, the header shows Periode_Lib at 155. The detail Hote column then
        ' grows by the same amount, from 151 to 306, which keeps the detail amounts aligned under
        ' the header amounts.
        If Me.chkBalanceActionELRETRA.Checked Then
            bndEntete.Columns("Periode_Lib").Width = 155
            bndDetail.Columns("Hote").Width += bndEntete.Columns("Periode_Lib").Width
        End If


        bndEntete.Columns("Solde_Avant").Width = 80
        
        bndEntete.Columns("MntConsoSelf").Width = 80
        bndEntete.Columns("MntConsoCafet").Width = 80
        bndEntete.Columns("MntConsoPhotocopie").Width = 80
        bndEntete.Columns("MntConsoArticleAVendre").Width = 80
        bndEntete.Columns("MntConsoAcces").Width = 80
        bndEntete.Columns("MntMajoration").Width = 80
        bndEntete.Columns("MntEncaiss").Width = 80
        bndEntete.Columns("MntPrelev").Width = 80
        bndEntete.Columns("MntRmb").Width = 90
        bndEntete.Columns("MntVir").Width = 80
        bndEntete.Columns("MntReaffect").Width = 85
        bndEntete.Columns("MntMouvElretra").Width = 85

        bndEntete.Columns("MntTotalActions").Width = 80    'Montant total actions
        bndEntete.Columns("Solde_Apres").Width = 80
        
        bndEntete.Columns("Ecart").Width = 65


        bndDetail.Columns("Solde_Avant").Width = 80
        
        bndDetail.Columns("MntConsoSelf").Width = 80
        bndDetail.Columns("MntConsoCafet").Width = 80
        bndDetail.Columns("MntConsoPhotocopie").Width = 80
        bndDetail.Columns("MntConsoArticleAVendre").Width = 80
        bndDetail.Columns("MntConsoAcces").Width = 80
        bndDetail.Columns("MntMajoration").Width = 80
        bndDetail.Columns("MntEncaiss").Width = 80
        bndDetail.Columns("MntPrelev").Width = 80
        bndDetail.Columns("MntRmb").Width = 90
        bndDetail.Columns("MntVir").Width = 80
        bndDetail.Columns("MntReaffect").Width = 85
        bndDetail.Columns("MntMouvElretra").Width = 85

        bndDetail.Columns("MntTotalActions").Width = 80    'Montant total actions

        bndDetail.Columns("Solde_Apres").Width = 80
        
        bndDetail.Columns("Ecart").Width = 65

        'Ici on centre la cellule et le mask = calcul des colonnes impossible sur les bands child donc astuce laide
        bndEntete.Columns("Solde_Avant").CellAppearance.TextHAlign = HAlign.Center
        ' Each action amount column is centred the same way in both bands, so header and child
        ' values line up.
        bndEntete.Columns("MntConsoSelf").CellAppearance.TextHAlign = HAlign.Center
        bndEntete.Columns("MntConsoCafet").CellAppearance.TextHAlign = HAlign.Center
        bndEntete.Columns("MntConsoPhotocopie").CellAppearance.TextHAlign = HAlign.Center
        bndEntete.Columns("MntConsoArticleAVendre").CellAppearance.TextHAlign = HAlign.Center
        bndEntete.Columns("MntConsoAcces").CellAppearance.TextHAlign = HAlign.Center
        bndEntete.Columns("MntMajoration").CellAppearance.TextHAlign = HAlign.Center
        bndEntete.Columns("MntEncaiss").CellAppearance.TextHAlign = HAlign.Center
        bndEntete.Columns("MntPrelev").CellAppearance.TextHAlign = HAlign.Center
        bndEntete.Columns("MntRmb").CellAppearance.TextHAlign = HAlign.Center
        bndEntete.Columns("MntVir").CellAppearance.TextHAlign = HAlign.Center
        bndEntete.Columns("MntReaffect").CellAppearance.TextHAlign = HAlign.Center
        bndEntete.Columns("MntMouvElretra").CellAppearance.TextHAlign = HAlign.Center
        bndEntete.Columns("MntPaiSep").CellAppearance.TextHAlign = HAlign.Center

        bndEntete.Columns("MntTotalActions").CellAppearance.TextHAlign = HAlign.Center 'Montant total actions

        bndEntete.Columns("Solde_Apres").CellAppearance.TextHAlign = HAlign.Center

        bndEntete.Columns("Ecart").CellAppearance.TextHAlign = HAlign.Center

        'Ici on centre la cellule et le mask = calcul des colonnes impossible sur les bands child donc astuce laide
        bndDetail.Columns("Solde_Avant").CellAppearance.TextHAlign = HAlign.Center

        bndDetail.Columns("MntConsoSelf").CellAppearance.TextHAlign = HAlign.Center
        bndDetail.Columns("MntConsoCafet").CellAppearance.TextHAlign = HAlign.Center
        bndDetail.Columns("MntConsoPhotocopie").CellAppearance.TextHAlign = HAlign.Center
        bndDetail.Columns("MntConsoArticleAVendre").CellAppearance.TextHAlign = HAlign.Center
        bndDetail.Columns("MntConsoAcces").CellAppearance.TextHAlign = HAlign.Center
        bndDetail.Columns("MntMajoration").CellAppearance.TextHAlign = HAlign.Center
        bndDetail.Columns("MntEncaiss").CellAppearance.TextHAlign = HAlign.Center
        bndDetail.Columns("MntPrelev").CellAppearance.TextHAlign = HAlign.Center
        bndDetail.Columns("MntRmb").CellAppearance.TextHAlign = HAlign.Center
        bndDetail.Columns("MntVir").CellAppearance.TextHAlign = HAlign.Center
        bndDetail.Columns("MntReaffect").CellAppearance.TextHAlign = HAlign.Center
        bndDetail.Columns("MntMouvElretra").CellAppearance.TextHAlign = HAlign.Center
        bndDetail.Columns("MntPaiSep").CellAppearance.TextHAlign = HAlign.Center

        bndDetail.Columns("MntTotalActions").CellAppearance.TextHAlign = HAlign.Center

        bndDetail.Columns("Solde_Apres").CellAppearance.TextHAlign = HAlign.Center
        
        bndDetail.Columns("Ecart").CellAppearance.TextHAlign = HAlign.Center

        ' The mask "-nnnnnnnnnn.nn" allows an optional minus sign, up to ten integer digits and
        ' two decimals.
        bndEntete.Columns("Solde_Avant").MaskInput = "-nnnnnnnnnn.nn"

        bndEntete.Columns("MntConsoSelf").MaskInput = "-nnnnnnnnnn.nn"
        bndEntete.Columns("MntConsoCafet").MaskInput = "-nnnnnnnnnn.nn"
        bndEntete.Columns("MntConsoPhotocopie").MaskInput = "-nnnnnnnnnn.nn"
        bndEntete.Columns("MntConsoArticleAVendre").MaskInput = "-nnnnnnnnnn.nn"
        bndEntete.Columns("MntConsoAcces").MaskInput = "-nnnnnnnnnn.nn"
        bndEntete.Columns("MntMajoration").MaskInput = "-nnnnnnnnnn.nn"
        ' MntEncaiss is the one amount whose mask has no leading minus. Its header and detail
        ' columns both use "nnnnnnnnnn.nn".
        bndEntete.Columns("MntEncaiss").MaskInput = "nnnnnnnnnn.nn"
        bndEntete.Columns("MntPrelev").MaskInput = "-nnnnnnnnnn.nn"
        bndEntete.Columns("MntRmb").MaskInput = "-nnnnnnnnnn.nn"
        bndEntete.Columns("MntVir").MaskInput = "-nnnnnnnnnn.nn"
        bndEntete.Columns("MntReaffect").MaskInput = "-nnnnnnnnnn.nn"
        bndEntete.Columns("MntMouvElretra").MaskInput = "-nnnnnnnnnn.nn"
        bndEntete.Columns("MntPaiSep").MaskInput = "-nnnnnnnnnn.nn"
        bndEntete.Columns("MntTotalActions").MaskInput = "-nnnnnnnnnn.nn"     'Montant total actions

        bndEntete.Columns("Solde_Apres").MaskInput = "-nnnnnnnnnn.nn"
        
        bndEntete.Columns("Ecart").MaskInput = "-nnnnnnnnnn.nn"
        
        bndDetail.Columns("Solde_Avant").MaskInput = "-nnnnnnnnnn.nn"

        bndDetail.Columns("MntConsoSelf").MaskInput = "-nnnnnnnnnn.nn"
        bndDetail.Columns("MntConsoCafet").MaskInput = "-nnnnnnnnnn.nn"
        bndDetail.Columns("MntConsoPhotocopie").MaskInput = "-nnnnnnnnnn.nn"
        bndDetail.Columns("MntConsoArticleAVendre").MaskInput = "-nnnnnnnnnn.nn"
        bndDetail.Columns("MntConsoAcces").MaskInput = "-nnnnnnnnnn.nn"
        bndDetail.Columns("MntMajoration").MaskInput = "-nnnnnnnnnn.nn"
        bndDetail.Columns("MntEncaiss").MaskInput = "nnnnnnnnnn.nn"
        bndDetail.Columns("MntPrelev").MaskInput = "-nnnnnnnnnn.nn"
        bndDetail.Columns("MntRmb").MaskInput = "-nnnnnnnnnn.nn"
        bndDetail.Columns("MntVir").MaskInput = "-nnnnnnnnnn.nn"
        bndDetail.Columns("MntReaffect").MaskInput = "-nnnnnnnnnn.nn"
        bndDetail.Columns("MntMouvElretra").MaskInput = "-nnnnnnnnnn.nn"
        bndDetail.Columns("MntPaiSep").MaskInput = "-nnnnnnnnnn.nn"
        bndDetail.Columns("MntTotalActions").MaskInput = "-nnnnnnnnnn.nn"

        bndDetail.Columns("Solde_Apres").MaskInput = "-nnnnnnnnnn.nn"
        
        bndDetail.Columns("Ecart").MaskInput = "-nnnnnnnnnn.nn"


        ' These running totals cover the top-level rows only, since the detail loop does not add
        ' to them. They feed the bHas… flags and the TOTAUX row appended after the pass.
        Dim mntSoldeAvant As Decimal = 0
        Dim mntSoldeSelf As Decimal = 0
        Dim mntSoldeCaf As Decimal = 0
        Dim mntSoldePho As Decimal = 0
        Dim mntSoldeArt As Decimal = 0
        Dim mntSoldeAcc As Decimal = 0
        Dim mntMajo As Decimal = 0
        Dim mntEncaiss As Decimal = 0
        Dim mntPrelev As Decimal = 0
        Dim mntRmb As Decimal = 0
        Dim mntVir As Decimal = 0
        Dim mntReaffect As Decimal = 0
        Dim mntMouvELRETRA As Decimal = 0
        Dim mntPaiSep As Decimal = 0
        Dim mntTotalActions As Decimal = 0
        Dim mntSoldeFinal As Decimal = 0
        Dim mntEcart As Decimal = 0

        ' The visibility flags are reset before each pass. Afterwards each one is True only if
        ' some column total became non-zero at some point in the pass.
        bHasConsoSelf = False
        bHasConsoCafet = False
        bHasConsoPhotocopie = False
        bHasConsoArticleAVendre = False
        bHasConsoAcces = False
        bHasMajoration = False
        bHasEncaiss = False
        bHasPrelev = False
        bHasRmb = False
        bHasVir = False
        bHasReaffect = False
        bHasMouvElretra = False
        bHasPaiSep = False
        bHasEcart = False

        Dim rowAction As UltraGridRow
        ' Me.grdBalanceAction.Rows yields the band-0 rows only. Their children are handled by the
        ' nested loop further down.
        For Each rowAction In Me.grdBalanceAction.Rows
            Dim mntAction As Decimal = 0

            ' The action total for a row is the sum of the thirteen action amount columns,
            ' including MntPaiSep. These reads happen before the same cells are blanked to DBNull
            ' further down in this loop.
            mntAction += rowAction.Cells("MntConsoSelf").Value
            mntAction += rowAction.Cells("MntConsoCafet").Value
            mntAction += rowAction.Cells("MntConsoPhotocopie").Value
            mntAction += rowAction.Cells("MntConsoArticleAVendre").Value
            mntAction += rowAction.Cells("MntConsoAcces").Value
            mntAction += rowAction.Cells("MntMajoration").Value
            mntAction += rowAction.Cells("MntEncaiss").Value
            mntAction += rowAction.Cells("MntPrelev").Value
            mntAction += rowAction.Cells("MntRmb").Value
            mntAction += rowAction.Cells("MntVir").Value
            mntAction += rowAction.Cells("MntReaffect").Value
            mntAction += rowAction.Cells("MntMouvElretra").Value
            mntAction += rowAction.Cells("MntPaiSep").Value

            ' The total is stored via Arrondi(…, 2). The balance check below uses the unrounded
            ' mntAction.
            rowAction.Cells("MntTotalActions").Value = Arrondi(mntAction, 2)     'Montant total actions

            ' The balances go through SiDbNull with RetourDbNull.Zero. The action columns are
            ' added to the running totals as they are.
            mntSoldeAvant += SiDbNull(rowAction.Cells("Solde_Avant").Value, RetourDbNull.Zero)
            mntSoldeSelf += rowAction.Cells("MntConsoSelf").Value
            mntSoldeCaf += rowAction.Cells("MntConsoCafet").Value
            mntSoldePho += rowAction.Cells("MntConsoPhotocopie").Value
            mntSoldeArt += rowAction.Cells("MntConsoArticleAVendre").Value
            mntSoldeAcc += rowAction.Cells("MntConsoAcces").Value
            mntMajo += rowAction.Cells("MntMajoration").Value
            mntEncaiss += rowAction.Cells("MntEncaiss").Value
            mntPrelev += rowAction.Cells("MntPrelev").Value
            mntRmb += rowAction.Cells("MntRmb").Value
            mntVir += rowAction.Cells("MntVir").Value
            mntReaffect += rowAction.Cells("MntReaffect").Value
            mntMouvELRETRA += rowAction.Cells("MntMouvElretra").Value
            mntPaiSep += rowAction.Cells("MntPaiSep").Value
            mntSoldeFinal += SiDbNull(rowAction.Cells("Solde_Apres").Value, RetourDbNull.Zero)


            ' Rows whose Appli_Id equals Appli.ParticipationCompteCourant are never checked, so
            ' they can never be flagged red or get an Ecart.
            If SiDbNull(rowAction.Cells("Appli_Id").Value, RetourDbNull.Zero) <> Appli.ParticipationCompteCourant Then
                'Si les soldes avant + action ne concorde pas avec le solde apres -- Alerte rouge 
                If Math.Abs(SiDbNull(rowAction.Cells("Solde_Avant").Value, RetourDbNull.Zero) + mntAction - SiDbNull(rowAction.Cells("Solde_Apres").Value, RetourDbNull.Zero)) > 0.001 Then
                    ' A 0.001 tolerance absorbs rounding. For example, Solde_Avant 100, actions
                    ' −30 and Solde_Apres 75 give |100 − 30 − 75| = 5, so the row turns red.
                    rowAction.Appearance.BackColor = Color.Red
                    ' bAnomalieDetectee is only ever set to True here, so a pass with no
                    ' mismatches leaves whatever value it held before.
                    bAnomalieDetectee = True
                    ' The gap is closing balance minus expected balance. In the example above that
                    ' is 75 − (100 − 30) = 5, rounded to two places.
                    rowAction.Cells("Ecart").Value = Arrondi(SiDbNull(rowAction.Cells("Solde_Apres").Value, RetourDbNull.Zero) - (SiDbNull(rowAction.Cells("Solde_Avant").Value, RetourDbNull.Zero) + mntAction), 2)
                    ' Only gaps on top-level rows add to mntEcart, which becomes the Ecart value
                    ' in the TOTAUX row.
                    mntEcart += rowAction.Cells("Ecart").Value
                End If
            End If
            ' The flags test cumulative totals, and OrElse keeps a flag True once it is set. If
            ' MntConsoSelf is +5 on one row and −5 on the next, the total returns to 0, but
            ' bHasConsoSelf stays True.
            bHasConsoSelf = (bHasConsoSelf OrElse mntSoldeSelf <> 0)
            bHasConsoCafet = (bHasConsoCafet OrElse mntSoldeCaf <> 0)
            bHasConsoPhotocopie = (bHasConsoPhotocopie OrElse mntSoldePho <> 0)
            bHasConsoArticleAVendre = (bHasConsoArticleAVendre OrElse mntSoldeArt <> 0)
            bHasConsoAcces = (bHasConsoAcces OrElse mntSoldeAcc <> 0)
            bHasMajoration = (bHasMajoration OrElse mntMajo <> 0)
            bHasEncaiss = (bHasEncaiss OrElse mntEncaiss <> 0)
            bHasPrelev = (bHasPrelev OrElse mntPrelev <> 0)
            bHasRmb = (bHasRmb OrElse mntRmb <> 0)
            bHasVir = (bHasVir OrElse mntVir <> 0)
            bHasReaffect = (bHasReaffect OrElse mntReaffect <> 0)
            bHasMouvElretra = (bHasMouvElretra OrElse mntMouvELRETRA <> 0)
            bHasPaiSep = (bHasPaiSep OrElse mntPaiSep <> 0)
            ' bHasEcart can also become True from a detail row. That happens in the nested loop
            ' without mntEcart changing.
            bHasEcart = (bHasEcart OrElse mntEcart <> 0)

            ' Zero amounts are replaced with DBNull so the cell shows empty. This must come after
            ' the sums above, which read these cells.
            If rowAction.Cells("MntConsoSelf").Value = 0 Then
                rowAction.Cells("MntConsoSelf").Value = System.DBNull.Value
            End If

            If rowAction.Cells("MntConsoCafet").Value = 0 Then
                rowAction.Cells("MntConsoCafet").Value = System.DBNull.Value
            End If

            If rowAction.Cells("MntConsoPhotocopie").Value = 0 Then
                rowAction.Cells("MntConsoPhotocopie").Value = System.DBNull.Value
            End If

            If rowAction.Cells("MntConsoArticleAVendre").Value = 0 Then
                rowAction.Cells("MntConsoArticleAVendre").Value = System.DBNull.Value
            End If

            If rowAction.Cells("MntConsoAcces").Value = 0 Then
                rowAction.Cells("MntConsoAcces").Value = System.DBNull.Value
            End If

            If rowAction.Cells("MntMajoration").Value = 0 Then
                rowAction.Cells("MntMajoration").Value = System.DBNull.Value
            End If

            If rowAction.Cells("MntEncaiss").Value = 0 Then
                rowAction.Cells("MntEncaiss").Value = System.DBNull.Value
            End If

            If rowAction.Cells("MntPrelev").Value = 0 Then
                rowAction.Cells("MntPrelev").Value = System.DBNull.Value
            End If

            If rowAction.Cells("MntRmb").Value = 0 Then
                rowAction.Cells("MntRmb").Value = System.DBNull.Value
            End If

            If rowAction.Cells("MntVir").Value = 0 Then
                rowAction.Cells("MntVir").Value = System.DBNull.Value
            End If

            If rowAction.Cells("MntReaffect").Value = 0 Then
                rowAction.Cells("MntReaffect").Value = System.DBNull.Value
            End If

            If rowAction.Cells("MntMouvElretra").Value = 0 Then
                rowAction.Cells("MntMouvElretra").Value = System.DBNull.Value
            End If

            If rowAction.Cells("MntPaiSep").Value = 0 Then
                rowAction.Cells("MntPaiSep").Value = System.DBNull.Value
            End If


            ' When Hote_Elecom is null, six action columns are blanked even if they hold non-zero
            ' values. Those values have already been counted in mntAction and in the running
            ' totals.
            If IsDBNull(rowAction.Cells("Hote_Elecom").Value) Then
                rowAction.Cells("MntMajoration").Value = System.DBNull.Value
                rowAction.Cells("MntPrelev").Value = System.DBNull.Value
                rowAction.Cells("MntRmb").Value = System.DBNull.Value
                rowAction.Cells("MntReaffect").Value = System.DBNull.Value
                rowAction.Cells("MntMouvElretra").Value = System.DBNull.Value
                rowAction.Cells("MntPaiSep").Value = System.DBNull.Value
            End If

            Dim rowDetail As UltraGridRow
            ' Each top-level row's first child band holds its detail rows. These are processed
            ' like their parent, except nothing here adds to the running totals.
            For Each rowDetail In rowAction.ChildBands(0).Rows
                ' The detail action total is built from the same thirteen columns as the parent
                ' row, and it too is read before any of them is blanked.
                Dim mntDetail As Decimal = 0
                mntDetail += rowDetail.Cells("MntConsoSelf").Value
                mntDetail += rowDetail.Cells("MntConsoCafet").Value
                mntDetail += rowDetail.Cells("MntConsoPhotocopie").Value
                mntDetail += rowDetail.Cells("MntConsoArticleAVendre").Value
                mntDetail += rowDetail.Cells("MntConsoAcces").Value
                mntDetail += rowDetail.Cells("MntMajoration").Value
                mntDetail += rowDetail.Cells("MntEncaiss").Value
                mntDetail += rowDetail.Cells("MntPrelev").Value
                mntDetail += rowDetail.Cells("MntRmb").Value
                mntDetail += rowDetail.Cells("MntVir").Value
                mntDetail += rowDetail.Cells("MntReaffect").Value
                mntDetail += rowDetail.Cells("MntMouvElretra").Value
                mntDetail += rowDetail.Cells("MntPaiSep").Value

                rowDetail.Cells("MntTotalActions").Value = Arrondi(mntDetail, 2)    'Montant total actions

                ' The same ParticipationCompteCourant exemption and the same 0.001 tolerance apply
                ' to detail rows.
                If SiDbNull(rowDetail.Cells("Appli_Id").Value, RetourDbNull.Zero) <> Appli.ParticipationCompteCourant Then
                    'Si les soldes avant + action ne concorde pas avec le solde apres -- Alerte rouge 
                    If Math.Abs(SiDbNull(rowDetail.Cells("Solde_Avant").Value, RetourDbNull.Zero) + mntDetail - SiDbNull(rowDetail.Cells("Solde_Apres").Value, RetourDbNull.Zero)) > 0.001 Then
                        rowDetail.Appearance.BackColor = Color.Red
                        bAnomalieDetectee = True
                        ' A detail gap is written to its own Ecart cell using the same
                        ' closing-minus-expected formula, but it is not added to mntEcart.
                        rowDetail.Cells("Ecart").Value = Arrondi(SiDbNull(rowDetail.Cells("Solde_Apres").Value, RetourDbNull.Zero) - (SiDbNull(rowDetail.Cells("Solde_Avant").Value, RetourDbNull.Zero) + mntDetail), 2)
                        ' Setting the flag directly makes the Ecart column count as used, even
                        ' when no top-level row has a gap.
                        Me.bHasEcart = True
                    End If
                End If

                ' This blanks zeros in the detail row the same way as in the parent row, after the
                ' detail sum has read them.
                If rowDetail.Cells("MntConsoSelf").Value = 0 Then
                    rowDetail.Cells("MntConsoSelf").Value = System.DBNull.Value
                End If

                If rowDetail.Cells("MntConsoCafet").Value = 0 Then
                    rowDetail.Cells("MntConsoCafet").Value = System.DBNull.Value
                End If

                If rowDetail.Cells("MntConsoPhotocopie").Value = 0 Then
                    rowDetail.Cells("MntConsoPhotocopie").Value = System.DBNull.Value
                End If

                If rowDetail.Cells("MntConsoArticleAVendre").Value = 0 Then
                    rowDetail.Cells("MntConsoArticleAVendre").Value = System.DBNull.Value
                End If

                If rowDetail.Cells("MntConsoAcces").Value = 0 Then
                    rowDetail.Cells("MntConsoAcces").Value = System.DBNull.Value
                End If

                If rowDetail.Cells("MntMajoration").Value = 0 Then
                    rowDetail.Cells("MntMajoration").Value = System.DBNull.Value
                End If

                If rowDetail.Cells("MntEncaiss").Value = 0 Then
                    rowDetail.Cells("MntEncaiss").Value = System.DBNull.Value
                End If

                If rowDetail.Cells("MntPrelev").Value = 0 Then
                    rowDetail.Cells("MntPrelev").Value = System.DBNull.Value
                End If

                If rowDetail.Cells("MntRmb").Value = 0 Then
                    rowDetail.Cells("MntRmb").Value = System.DBNull.Value
                End If

                If rowDetail.Cells("MntVir").Value = 0 Then
                    rowDetail.Cells("MntVir").Value = System.DBNull.Value
                End If

                If rowDetail.Cells("MntReaffect").Value = 0 Then
                    rowDetail.Cells("MntReaffect").Value = System.DBNull.Value
                End If

                If rowDetail.Cells("MntMouvElretra").Value = 0 Then
                    rowDetail.Cells("MntMouvElretra").Value = System.DBNull.Value
                End If

                If rowDetail.Cells("MntPaiSep").Value = 0 Then
                    rowDetail.Cells("MntPaiSep").Value = System.DBNull.Value
                End If

                ' This is the same Hote_Elecom rule as for the parent row: the six columns are
                ' emptied after being counted in mntDetail.
                If IsDBNull(rowDetail.Cells("Hote_Elecom").Value) Then
                    rowDetail.Cells("MntMajoration").Value = System.DBNull.Value
                    rowDetail.Cells("MntPrelev").Value = System.DBNull.Value
                    rowDetail.Cells("MntRmb").Value = System.DBNull.Value
                    rowDetail.Cells("MntReaffect").Value = System.DBNull.Value
                    rowDetail.Cells("MntMouvElretra").Value = System.DBNull.Value
                    rowDetail.Cells("MntPaiSep").Value = System.DBNull.Value
                End If
            Next
        Next

        ' This runs once every bHas… flag has its final value for this pass, and before the TOTAUX
        ' row is added.
        MasquerColonnesInutiles()
        ' The grid's DataSource is cast to a DataSet, and the TOTAUX row is added to its first
        ' table. That table backs the top-level band.
        Dim ds As DataSet = CType(Me.grdBalanceAction.DataSource, DataSet)
        Dim dr As DataRow

        ' The summary row is identified by the label "TOTAUX" in Hote_EleCom_Lib. Compte_Id −100
        ' is placed in the hidden Compte_Id column.
        dr = ds.Tables(0).NewRow
        dr("Hote_EleCom_Lib") = "TOTAUX"
        dr("Compte_Id") = -100
        dr("Compte_Lib") = DBNull.Value
        ' These totals are shown only when their absolute value exceeds 0.001. A total such as
        ' 0.0004 becomes DBNull, which displays an empty cell.
        dr("MntConsoSelf") = IIf(Math.Abs(mntSoldeSelf) > 0.001, mntSoldeSelf, System.DBNull.Value)
        dr("MntConsoCafet") = IIf(Math.Abs(mntSoldeCaf) > 0.001, mntSoldeCaf, System.DBNull.Value)
        dr("MntConsoPhotocopie") = IIf(Math.Abs(mntSoldePho) > 0.001, mntSoldePho, System.DBNull.Value)
        dr("MntConsoArticleAVendre") = IIf(Math.Abs(mntSoldeArt) > 0.001, mntSoldeArt, System.DBNull.Value)
        dr("MntConsoAcces") = IIf(Math.Abs(mntSoldeAcc) > 0.001, mntSoldeAcc, System.DBNull.Value)
        ' MntMajoration, MntEncaiss, MntPrelev, MntRmb and MntPaiSep are written unconditionally,
        ' so a total of 0 appears as 0 rather than as an empty cell.
        dr("MntMajoration") = mntMajo
        dr("MntEncaiss") = mntEncaiss
        dr("MntPrelev") = mntPrelev
        dr("MntRmb") = mntRmb
        dr("MntVir") = IIf(Math.Abs(mntVir) > 0.001, mntVir, System.DBNull.Value)
        dr("MntReaffect") = IIf(Math.Abs(mntReaffect) > 0.001, mntReaffect, System.DBNull.Value)
        dr("MntMouvElretra") = IIf(Math.Abs(mntMouvELRETRA) > 0.001, mntMouvELRETRA, System.DBNull.Value)
        dr("MntPaiSep") = mntPaiSep
        ' The Ecart total holds top-level gaps only, under the same 0.001 display threshold as the
        ' conditional columns.
        dr("Ecart") = IIf(Math.Abs(mntEcart) > 0.001, mntEcart, System.DBNull.Value)
        ' Inserting at Rows.Count places the TOTAUX row after every existing row of the table.
        ds.Tables(0).Rows.InsertAt(dr, ds.Tables(0).Rows.Count)

        ' The DataSet is assigned back as the DataSource and UpdateData is called so the grid
        ' picks up the new row before it is searched for below.
        Me.grdBalanceAction.DataSource = ds
        Me.grdBalanceAction.UpdateData()

        Dim rowEntete As UltraGridRow
        ' The TOTAUX row is found by comparing Hote_EleCom_Lib with "TOTAUX". Any data row
        ' carrying that exact label would get the same styling.
        For Each rowEntete In Me.grdBalanceAction.Rows
            If rowEntete.Cells("Hote_EleCom_Lib").Value.CompareTo("TOTAUX") = 0 Then
                ' Fixed pins the row, and it is also bolded and shaded bisque to set it apart from
                ' the red anomaly rows.
                rowEntete.Fixed = True
                rowEntete.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                rowEntete.Appearance.BackColor = Color.Bisque
            End If
        Next
        ' Pyjama is called last, after all row colours above have been applied.
        Me.grdBalanceAction.Pyjama()
    End Sub


#End Region

End Class
