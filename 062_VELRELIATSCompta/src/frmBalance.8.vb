' Adjusts the balance-by-action grid and cleans the grouped balance data set before display.
' MasquerColonnesInutiles sets which amount columns are visible on the first band and, when it
' exists, the second band. It uses the bHas flags when the checkbox is ticked, and module
' activation and parameters otherwise. NettoyerBalanceActionRegroupee merges consecutive
' BalanceAction rows that share a LienDetail, then drops detail rows with no amounts, then drops
' parent rows left without children through the relation "rel". Those three steps must run in that
' order, because the last one depends on the detail rows already removed.
Imports VELRELIA.TS.Utility
Imports VELRELIA.Global.Variables
Imports VELRELIA.Configuration
Imports VELRELIA.Utility
Imports VELRELIA.Global.TS_Setting
Imports VELRELIA.Database.DBFonction
Imports VELRELIA.EspaceNum.gabKeyValueCollection
Imports VELRELIA.EspaceNum.gabKeyValue
Imports VELRELIA.ControlsLook
Imports VELRELIA.Edition.EditionTS
Imports VELRELIA.Ressources
Imports VELRELIA.Validation.Valid
Imports VELRELIA.ControlsLook.TS_Grid.TS_Layout

Partial Public Class frmBalance
    Inherits VELRELIA.Forms.FormTS

#Region "Déclaration des variables privées utilisées"

#End Region

    ''' <summary>
    ''' Every column change is applied twice, once to band 0 and once to band 1, so the parent rows
    ''' and the detail rows stay aligned column by column.
    ''' </summary>
    Private Sub MasquerColonnesInutiles()
        ' Nothing changes unless the grid has the encashment column, looked up here by its
        ' lower-case key; a grid without it keeps its current column visibility.
        If grdBalanceAction.Bands(0).Columns.Exists("MntEncaiss".ToLower) Then
            ' The Ecart column follows bHasEcart whatever the checkbox state, unlike the other
            ' amount columns below.
            grdBalanceAction.Bands(0).Columns("Ecart").Hidden = Not bHasEcart
            ' Band 1 exists only when the bound data carries a child table; without this count
            ' check, indexing Bands(1) would fail on a flat grid.
            If grdBalanceAction.Bands.Count > 1 Then grdBalanceAction.Bands(1).Columns("Ecart").Hidden = Not bHasEcart

            ' When the checkbox is ticked, each amount column is shown only if its matching bHas
            ' flag is True.
            If chkBalanceActionMasquerColonneInutile.Checked Then
                grdBalanceAction.Bands(0).Columns("MntConsoSelf").Hidden = Not bHasConsoSelf
                grdBalanceAction.Bands(0).Columns("MntConsoCafet").Hidden = Not bHasConsoCafet
                grdBalanceAction.Bands(0).Columns("MntConsoPhotocopie").Hidden = Not bHasConsoPhotocopie
                grdBalanceAction.Bands(0).Columns("MntConsoArticleAVendre").Hidden = Not bHasConsoArticleAVendre
                grdBalanceAction.Bands(0).Columns("MntConsoAcces").Hidden = Not bHasConsoAcces
                grdBalanceAction.Bands(0).Columns("MntMajoration").Hidden = Not bHasMajoration
                grdBalanceAction.Bands(0).Columns("MntEncaiss").Hidden = Not bHasEncaiss
                grdBalanceAction.Bands(0).Columns("MntPrelev").Hidden = Not bHasPrelev
                grdBalanceAction.Bands(0).Columns("MntRmb").Hidden = Not bHasRmb
                grdBalanceAction.Bands(0).Columns("MntVir").Hidden = Not bHasVir
                grdBalanceAction.Bands(0).Columns("MntReaffect").Hidden = Not bHasReaffect
                grdBalanceAction.Bands(0).Columns("MntMouvElretra").Hidden = Not bHasMouvElretra
                grdBalanceAction.Bands(0).Columns("MntPaiSep").Hidden = Not bHasPaiSep

                ' Same flags mirrored on the child band so detail columns line up under their
                ' parent columns.
                If grdBalanceAction.Bands.Count > 1 Then
                    grdBalanceAction.Bands(1).Columns("MntConsoSelf").Hidden = Not bHasConsoSelf
                    grdBalanceAction.Bands(1).Columns("MntConsoCafet").Hidden = Not bHasConsoCafet
                    grdBalanceAction.Bands(1).Columns("MntConsoPhotocopie").Hidden = Not bHasConsoPhotocopie
                    grdBalanceAction.Bands(1).Columns("MntConsoArticleAVendre").Hidden = Not bHasConsoArticleAVendre
                    grdBalanceAction.Bands(1).Columns("MntConsoAcces").Hidden = Not bHasConsoAcces
                    grdBalanceAction.Bands(1).Columns("MntMajoration").Hidden = Not bHasMajoration
                    grdBalanceAction.Bands(1).Columns("MntEncaiss").Hidden = Not bHasEncaiss
                    grdBalanceAction.Bands(1).Columns("MntPrelev").Hidden = Not bHasPrelev
                    grdBalanceAction.Bands(1).Columns("MntRmb").Hidden = Not bHasRmb
                    grdBalanceAction.Bands(1).Columns("MntVir").Hidden = Not bHasVir
                    grdBalanceAction.Bands(1).Columns("MntReaffect").Hidden = Not bHasReaffect
                    grdBalanceAction.Bands(1).Columns("MntMouvElretra").Hidden = Not bHasMouvElretra
                    grdBalanceAction.Bands(1).Columns("MntPaiSep").Hidden = Not bHasPaiSep
                End If
            Else
                ' When the checkbox is unticked, visibility no longer depends on the data. The
                ' self, encashment, direct debit, refund and transfer columns are always shown,
                ' and the others depend on which application modules are active and on parameter
                ' values.
                grdBalanceAction.Bands(0).Columns("MntConsoSelf").Hidden = False
                grdBalanceAction.Bands(0).Columns("MntConsoCafet").Hidden = Not ListAppli(3).IsActivate()
                grdBalanceAction.Bands(0).Columns("MntConsoPhotocopie").Hidden = Not ListAppli(8).IsActivate()
                grdBalanceAction.Bands(0).Columns("MntConsoArticleAVendre").Hidden = Not ListAppli(27).IsActivate()
                ' Or is not short-circuiting, so both operands are evaluated. The column is hidden
                ' if the module is inactive or UseAccesPeage converts to False, and it is shown
                ' only when both hold.
                grdBalanceAction.Bands(0).Columns("MntConsoAcces").Hidden = Not ListAppli(6).IsActivate() Or Not CBool(ListParametre("UseAccesPeage").Parametre_Valeur)
                grdBalanceAction.Bands(0).Columns("MntMajoration").Hidden = Not CBool(ListParametre("UseMajoration").Parametre_Valeur)
                grdBalanceAction.Bands(0).Columns("MntEncaiss").Hidden = False
                grdBalanceAction.Bands(0).Columns("MntPrelev").Hidden = False
                grdBalanceAction.Bands(0).Columns("MntRmb").Hidden = False
                grdBalanceAction.Bands(0).Columns("MntVir").Hidden = False
                ' Reallocation, ELRETRA movement and separate payment all depend on the same module.
                grdBalanceAction.Bands(0).Columns("MntReaffect").Hidden = Not ListAppli(11).IsActivate()
                grdBalanceAction.Bands(0).Columns("MntMouvElretra").Hidden = Not ListAppli(11).IsActivate()
                grdBalanceAction.Bands(0).Columns("MntPaiSep").Hidden = Not ListAppli(11).IsActivate()

                ' Mirrors the unticked-checkbox rules on the child band.
                If grdBalanceAction.Bands.Count > 1 Then
                    grdBalanceAction.Bands(1).Columns("MntConsoSelf").Hidden = False
                    grdBalanceAction.Bands(1).Columns("MntConsoCafet").Hidden = Not ListAppli(3).IsActivate()
                    grdBalanceAction.Bands(1).Columns("MntConsoPhotocopie").Hidden = Not ListAppli(8).IsActivate()
                    grdBalanceAction.Bands(1).Columns("MntConsoArticleAVendre").Hidden = Not ListAppli(27).IsActivate()
                    grdBalanceAction.Bands(1).Columns("MntConsoAcces").Hidden = Not ListAppli(6).IsActivate() Or Not CBool(ListParametre("UseAccesPeage").Parametre_Valeur)
                    grdBalanceAction.Bands(1).Columns("MntMajoration").Hidden = Not CBool(ListParametre("UseMajoration").Parametre_Valeur)
                    grdBalanceAction.Bands(1).Columns("MntEncaiss").Hidden = False
                    grdBalanceAction.Bands(1).Columns("MntPrelev").Hidden = False
                    grdBalanceAction.Bands(1).Columns("MntRmb").Hidden = False
                    grdBalanceAction.Bands(1).Columns("MntVir").Hidden = False
                    grdBalanceAction.Bands(1).Columns("MntReaffect").Hidden = Not ListAppli(11).IsActivate()
                    grdBalanceAction.Bands(1).Columns("MntMouvElretra").Hidden = Not ListAppli(11).IsActivate()
                    grdBalanceAction.Bands(1).Columns("MntPaiSep").Hidden = Not ListAppli(11).IsActivate()
                End If
            End If
        End If
    End Sub

    'Regroupe les lignes de même lien de détail et supprime les lignes sans impact financier ou sans détail
    Private Function NettoyerBalanceActionRegroupee(ByVal dsBalanceAction As DataSet)
        ' Any exception, such as a missing column or table, ends the method with False, but
        ' changes already made to the data set are not rolled back. With no declared return type,
        ' the function returns the Boolean boxed as Object.
        Try
            With dsBalanceAction.Tables("BalanceAction")
                ' These four columns are dropped before merging, so rows that differed only by
                ' them collapse into one row per LienDetail.
                .Columns.Remove("Hote_Id") : .Columns.Remove("Jet_Id") : .Columns.Remove("Hote") : .Columns.Remove("Division_Divcod")
                ' The loop walks backwards so that RemoveAt(i) only shifts rows already visited,
                ' and it stops at 1 because each row is compared with the row before it. Only
                ' adjacent rows merge, so rows sharing a LienDetail must already be consecutive.
                For i As Integer = .Rows.Count - 1 To 1 Step -1
                    With .Rows(i)
                        ' Example: LienDetail A, A, B with MntVir 10, 5, 3. At i=2, B differs from
                        ' A. At i=1, A matches, so row 0 gets 15 and row 1 is removed, leaving A
                        ' 15 and B 3. A run of three identical keys folds into its first row the
                        ' same way.
                        If .Item("LienDetail") = .Table.Rows(i - 1).Item("LienDetail") Then
                            ' A null source amount leaves the target unchanged, and a null target
                            ' is treated as 0 before the addition. Each amount column below
                            ' follows this same rule.
                            If Not IsDBNull(.Item("Solde_Avant")) Then .Table.Rows(i - 1).Item("Solde_Avant") = IIf(IsDBNull(.Table.Rows(i - 1).Item("Solde_Avant")), 0, .Table.Rows(i - 1).Item("Solde_Avant")) + .Item("Solde_Avant")
                            If Not IsDBNull(.Item("MntConsoSelf")) Then .Table.Rows(i - 1).Item("MntConsoSelf") = IIf(IsDBNull(.Table.Rows(i - 1).Item("MntConsoSelf")), 0, .Table.Rows(i - 1).Item("MntConsoSelf")) + .Item("MntConsoSelf")
                            If Not IsDBNull(.Item("MntConsoCafet")) Then .Table.Rows(i - 1).Item("MntConsoCafet") = IIf(IsDBNull(.Table.Rows(i - 1).Item("MntConsoCafet")), 0, .Table.Rows(i - 1).Item("MntConsoCafet")) + .Item("MntConsoCafet")
                            If Not IsDBNull(.Item("MntConsoPhotocopie")) Then .Table.Rows(i - 1).Item("MntConsoPhotocopie") = IIf(IsDBNull(.Table.Rows(i - 1).Item("MntConsoPhotocopie")), 0, .Table.Rows(i - 1).Item("MntConsoPhotocopie")) + .Item("MntConsoPhotocopie")
                            If Not IsDBNull(.Item("MntConsoArticleAVendre")) Then .Table.Rows(i - 1).Item("MntConsoArticleAVendre") = IIf(IsDBNull(.Table.Rows(i - 1).Item("MntConsoArticleAVendre")), 0, .Table.Rows(i - 1).Item("MntConsoArticleAVendre")) + .Item("MntConsoArticleAVendre")
                            If Not IsDBNull(.Item("MntConsoAcces")) Then .Table.Rows(i - 1).Item("MntConsoAcces") = IIf(IsDBNull(.Table.Rows(i - 1).Item("MntConsoAcces")), 0, .Table.Rows(i - 1).Item("MntConsoAcces")) + .Item("MntConsoAcces")
                            If Not IsDBNull(.Item("MntMajoration")) Then .Table.Rows(i - 1).Item("MntMajoration") = IIf(IsDBNull(.Table.Rows(i - 1).Item("MntMajoration")), 0, .Table.Rows(i - 1).Item("MntMajoration")) + .Item("MntMajoration")
                            If Not IsDBNull(.Item("MntEncaiss")) Then .Table.Rows(i - 1).Item("MntEncaiss") = IIf(IsDBNull(.Table.Rows(i - 1).Item("MntEncaiss")), 0, .Table.Rows(i - 1).Item("MntEncaiss")) + .Item("MntEncaiss")
                            If Not IsDBNull(.Item("MntPrelev")) Then .Table.Rows(i - 1).Item("MntPrelev") = IIf(IsDBNull(.Table.Rows(i - 1).Item("MntPrelev")), 0, .Table.Rows(i - 1).Item("MntPrelev")) + .Item("MntPrelev")
                            If Not IsDBNull(.Item("MntRmb")) Then .Table.Rows(i - 1).Item("MntRmb") = IIf(IsDBNull(.Table.Rows(i - 1).Item("MntRmb")), 0, .Table.Rows(i - 1).Item("MntRmb")) + .Item("MntRmb")
                            If Not IsDBNull(.Item("MntVir")) Then .Table.Rows(i - 1).Item("MntVir") = IIf(IsDBNull(.Table.Rows(i - 1).Item("MntVir")), 0, .Table.Rows(i - 1).Item("MntVir")) + .Item("MntVir")
                            If Not IsDBNull(.Item("MntReaffect")) Then .Table.Rows(i - 1).Item("MntReaffect") = IIf(IsDBNull(.Table.Rows(i - 1).Item("MntReaffect")), 0, .Table.Rows(i - 1).Item("MntReaffect")) + .Item("MntReaffect")
                            If Not IsDBNull(.Item("MntMouvElretra")) Then .Table.Rows(i - 1).Item("MntMouvElretra") = IIf(IsDBNull(.Table.Rows(i - 1).Item("MntMouvElretra")), 0, .Table.Rows(i - 1).Item("MntMouvElretra")) + .Item("MntMouvElretra")
                            If Not IsDBNull(.Item("MntPaiSep")) Then .Table.Rows(i - 1).Item("MntPaiSep") = IIf(IsDBNull(.Table.Rows(i - 1).Item("MntPaiSep")), 0, .Table.Rows(i - 1).Item("MntPaiSep")) + .Item("MntPaiSep")
                            ' The total, the closing balance and the gap are summed like the other
                            ' columns rather than recomputed from them.
                            If Not IsDBNull(.Item("MntTotalActions")) Then .Table.Rows(i - 1).Item("MntTotalActions") = IIf(IsDBNull(.Table.Rows(i - 1).Item("MntTotalActions")), 0, .Table.Rows(i - 1).Item("MntTotalActions")) + .Item("MntTotalActions")
                            If Not IsDBNull(.Item("Solde_Apres")) Then .Table.Rows(i - 1).Item("Solde_Apres") = IIf(IsDBNull(.Table.Rows(i - 1).Item("Solde_Apres")), 0, .Table.Rows(i - 1).Item("Solde_Apres")) + .Item("Solde_Apres")
                            If Not IsDBNull(.Item("Ecart")) Then .Table.Rows(i - 1).Item("Ecart") = IIf(IsDBNull(.Table.Rows(i - 1).Item("Ecart")), 0, .Table.Rows(i - 1).Item("Ecart")) + .Item("Ecart")
                            'Suppression de la ligne
                            .Table.Rows.RemoveAt(i)
                        End If
                    End With
                Next

                'Suppression des lignes de détails sans impact financier uniquement lors du regroupement du détail
                With dsBalanceAction.Tables("BalanceActionDetail")
                    ' Backward iteration again keeps the removal of row i from disturbing indices
                    ' not yet checked.
                    For i As Integer = .Rows.Count - 1 To 0 Step -1
                        With .Rows(i)
                            ' A detail row is removed only when every listed amount and
                            ' Solde_Avant is null or zero. MntTotalActions, Solde_Apres and Ecart
                            ' are not part of this test.
                            If (IsDBNull(.Item("MntConsoSelf")) OrElse .Item("MntConsoSelf") = 0) AndAlso (IsDBNull(.Item("MntConsoCafet")) OrElse .Item("MntConsoCafet") = 0) AndAlso (IsDBNull(.Item("MntConsoPhotocopie")) OrElse .Item("MntConsoPhotocopie") = 0) AndAlso (IsDBNull(.Item("MntConsoArticleAVendre")) OrElse .Item("MntConsoArticleAVendre") = 0) AndAlso (IsDBNull(.Item("MntConsoAcces")) OrElse .Item("MntConsoAcces") = 0) AndAlso (IsDBNull(.Item("MntMajoration")) OrElse .Item("MntMajoration") = 0) AndAlso (IsDBNull(.Item("MntEncaiss")) OrElse .Item("MntEncaiss") = 0) AndAlso (IsDBNull(.Item("MntPrelev")) OrElse .Item("MntPrelev") = 0) AndAlso (IsDBNull(.Item("MntRmb")) OrElse .Item("MntRmb") = 0) AndAlso (IsDBNull(.Item("MntVir")) OrElse .Item("MntVir") = 0) AndAlso (IsDBNull(.Item("MntReaffect")) OrElse .Item("MntReaffect") = 0) AndAlso (IsDBNull(.Item("MntMouvElretra")) OrElse .Item("MntMouvElretra") = 0) AndAlso (IsDBNull(.Item("MntPaiSep")) OrElse .Item("MntPaiSep") = 0) AndAlso (IsDBNull(.Item("Solde_Avant")) OrElse .Item("Solde_Avant") = 0) Then .Table.Rows.RemoveAt(i)
                        End With
                    Next
                End With

                ' This runs after the detail cleanup, so a parent whose detail rows were all
                ' removed above is removed here as well.
                For i As Integer = dsBalanceAction.Tables("BalanceAction").Rows.Count - 1 To 0 Step -1
                    ' GetChildRows("rel") returns the detail rows linked to this parent through
                    ' the data set relation named "rel"; an empty result means the parent has no
                    ' remaining detail.
                    If dsBalanceAction.Tables("BalanceAction").Rows(i).GetChildRows("rel").Length = 0 Then dsBalanceAction.Tables("BalanceAction").Rows.RemoveAt(i)
                Next
            End With
        Catch ex As Exception
            ' Failure is reported only through this False result; the exception itself is
            ' discarded.
            Return False
        End Try

        ' Reached only when all three passes complete without an exception.
        Return True
    End Function

End Class
