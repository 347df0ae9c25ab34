' Moves a host's data from a source grid row onto a destination host record in the database,
' depending on which form checkboxes are ticked. Each method reads the source row's cells and
' builds two comma-separated SET fragments, one for the source record and one for the destination,
' filling only destination values that are not yet set. The source UPDATE runs before the
' destination one. A failed statement shows BDD.ErrorMessage and returns False, so no later write
' happens. The online-space method also generates a login and password for the destination and
' raises the form-level bEspaceNum flag.
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.DataClass
Imports VELRELIA.EspaceNum
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmMain
    Inherits VELRELIA.Forms.PopupTS

#Region "Hote"

    ''' <summary>
    ''' Moves the payment and reservation permissions of the online space from the source host to
    ''' the destination host. It returns False only when a database statement fails, after showing
    ''' the error.
    ''' </summary>
    Private Function Update_HoteEspaceNum(ByVal Hote_Id_Source As Integer, ByVal Hote_Id_Dest As Integer, ByVal rowSource As UltraGridRow, ByVal rowDest As UltraGridRow) As Boolean
        Dim strSQL As String
        Dim strCols_Source, strCols_Dest As String

        strCols_Source = ""
        strCols_Dest = ""

        If chkEspaceNum.Checked Then
            ' Nothing is moved when the helper reports that the destination's online space is
            ' already filled in, so an existing destination setup is never overwritten.
            If IsEspaceNumDestDejaRenseigne(rowDest) = False Then
                ' Only a True source flag is moved; a missing column, DBNull or False leaves both
                ' strings unchanged. The source and destination strings always grow together, so
                ' either both updates below run or neither does.
                If rowSource.Band.Columns.Exists("HoteEspaceNum_AutorisePaiement") AndAlso Not IsDBNull(rowSource.Cells("HoteEspaceNum_AutorisePaiement").Value) AndAlso CType(rowSource.Cells("HoteEspaceNum_AutorisePaiement").Value, Boolean) Then
                    strCols_Source += " HoteEspaceNum_AutorisePaiement = False ,"
                    strCols_Dest += " HoteEspaceNum_AutorisePaiement = True ,"
                End If
                If rowSource.Band.Columns.Exists("HoteEspaceNum_AutoriseReserv") AndAlso Not IsDBNull(rowSource.Cells("HoteEspaceNum_AutoriseReserv").Value) AndAlso CType(rowSource.Cells("HoteEspaceNum_AutoriseReserv").Value, Boolean) Then
                    strCols_Source += " HoteEspaceNum_AutoriseReserv = False ,"
                    strCols_Dest += " HoteEspaceNum_AutoriseReserv = True ,"
                End If
            End If
        End If

        ' The string is non-empty only when at least one permission was True on the source row.
        If strCols_Source.Length > 0 Then
            ' TrimEnd then TrimEnd(",") strips the trailing " ,", e.g. " A = False , B = False ,"
            ' becomes " A = False , B = False".
            strCols_Source = strCols_Source.TrimEnd.TrimEnd(","c)
            ' This statement sets both flags to False for every INT_HoteEspaceNum row of the
            ' source host, whichever of the two was True.
            strSQL = " UPDATE INT_HoteEspaceNum SET HoteEspaceNum_AutorisePaiement = False, HoteEspaceNum_AutoriseReserv = False WHERE Hote_Id = " & Hote_Id_Source
            ' On failure the method returns before the destination is granted anything, so the
            ' permissions end up on neither host rather than on both.
            If Not (BDD.ExecuteUpdate(strSQL, False)) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If
        End If

        If strCols_Dest.Length > 0 Then
            strCols_Dest = strCols_Dest.TrimEnd.TrimEnd(","c)
            ' The derived table builds a login for each host by concatenating EtabInfos_Code_2p5,
            ' the upper-cased first letter of Hote_Elenom, the lower-cased first letter of
            ' Hote_Elepre and the host id. For example, code "X1", Hote_Elenom starting with "d",
            ' Hote_Elepre starting with "J" and id 42 give "X1Dj42". The password comes from the
            ' database function GetValidePwd(8, 'HoteEspaceNum_Pwd'). The inner joins require the
            ' host's establishment to have an INT_EtabEspaceNum row; otherwise no row matches and
            ' nothing is updated.
            strSQL = " UPDATE INT_HoteEspaceNum SET HoteEspaceNum_Login = TabLogin.Login, HoteEspaceNum_Pwd = TabLogin.Pwd, " & strCols_Dest & _
                    " FROM (SELECT GetValidePwd(8, 'HoteEspaceNum_Pwd') As Pwd, " & _
                    " (EtabInfos_Code_2p5 || " & _
                    " upper(substring(Hote_Elenom from 1 for 1)) || " & _
                    "  lower(substring(Hote_Elepre from 1 for 1)) || " & _
                    "TSF_Hote.Hote_Id::varchar) As Login , TSF_Hote.Hote_Id " & _
                    " FROM TSF_Hote INNER JOIN TSF_Etab ON TSF_Hote.Etab_Id = TSF_Etab.Etab_Id" & _
                    " INNER JOIN INT_EtabEspaceNum en ON TSF_Hote.Etab_Id = en.Etab_Id" & _
                    " INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id) AS TabLogin" & _
                    " WHERE TabLogin.Hote_Id = INT_HoteEspaceNum.Hote_Id AND INT_HoteEspaceNum.Hote_Id = " & Hote_Id_Dest
            If Not (BDD.ExecuteUpdate(strSQL, False)) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If
            ' Set only after the destination update succeeded. This method never resets it, so it
            ' stays True for the rest of the form's work.
            bEspaceNum = True
        End If

        ' Also reached when the checkbox is unchecked or nothing was True, in which case no
        ' statement was run.
        Return True
    End Function

    ''' <summary>
    ''' Copies identity and guardian details from the source row to the destination HoteInfos
    ''' record, writing only into destination fields that are empty. The identifier and INE number
    ''' are moved: they are cleared on the source. Every other field is copied and stays on the
    ''' source.
    ''' </summary>
    Private Function Update_HoteInfos(ByVal HoteInfos_Id_Source As Integer, ByVal HoteInfos_Id_Dest As Integer, ByVal rowSource As UltraGridRow, ByVal rowDest As UltraGridRow) As Boolean
        Dim strSQL As String
        Dim strCols_Source, strCols_Dest As String

        strCols_Source = ""
        strCols_Dest = ""

        If chkIdentite.Checked Then
            ' Identifiant
            If rowSource.Band.Columns.Exists("HoteInfos_Identifiant") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_Identifiant").Value) AndAlso rowSource.Cells("HoteInfos_Identifiant").Text.Trim.Length > 0 Then
                ' The destination cell is read without a Columns.Exists check, so the destination
                ' row is expected to carry the same columns as the source.
                If IsDBNull(rowDest.Cells("HoteInfos_Identifiant").Value) OrElse rowDest.Cells("HoteInfos_Identifiant").Text.Trim.Length = 0 Then
                    ' Moved, not copied: with source "A1" and an empty destination, the source
                    ' gets '' and the destination gets the formatted "A1". A destination that
                    ' already has a value keeps it, and the source is left alone.
                    strCols_Source += " HoteInfos_Identifiant = '' ,"
                    strCols_Dest += " HoteInfos_Identifiant = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_Identifiant").Text) & " ,"
                End If
            End If
            ' N° INE
            If rowSource.Band.Columns.Exists("HoteInfos_Ine") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_Ine").Value) AndAlso rowSource.Cells("HoteInfos_Ine").Text.Trim.Length > 0 Then
                If IsDBNull(rowDest.Cells("HoteInfos_Ine").Value) OrElse rowDest.Cells("HoteInfos_Ine").Text.Trim.Length = 0 Then
                    strCols_Source += " HoteInfos_Ine = '' ,"
                    strCols_Dest += " HoteInfos_Ine = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_Ine").Text) & " ,"
                End If
            End If
            ' Site Web
            If rowSource.Band.Columns.Exists("HoteInfos_Web") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_Web").Value) AndAlso rowSource.Cells("HoteInfos_Web").Text.Trim.Length > 0 Then
                ' From the web site onward, identity fields are only copied. Nothing is added to
                ' strCols_Source, so the source keeps its web address, mail and mobile.
                If IsDBNull(rowDest.Cells("HoteInfos_Web").Value) OrElse rowDest.Cells("HoteInfos_Web").Text.Trim.Length = 0 Then
                    strCols_Dest += " HoteInfos_Web = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_Web").Text) & " ,"
                End If
            End If
            ' Mail
            If rowSource.Band.Columns.Exists("HoteInfos_Mail1") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_Mail1").Value) AndAlso rowSource.Cells("HoteInfos_Mail1").Text.Trim.Length > 0 Then
                If IsDBNull(rowDest.Cells("HoteInfos_Mail1").Value) OrElse rowDest.Cells("HoteInfos_Mail1").Text.Trim.Length = 0 Then
                    strCols_Dest += " HoteInfos_Mail1 = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_Mail1").Text) & " ,"
                End If
            End If
            ' Gsm
            If rowSource.Band.Columns.Exists("HoteInfos_Gsm") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_Gsm").Value) AndAlso rowSource.Cells("HoteInfos_Gsm").Text.Trim.Length > 0 Then
                If IsDBNull(rowDest.Cells("HoteInfos_Gsm").Value) OrElse rowDest.Cells("HoteInfos_Gsm").Text.Trim.Length = 0 Then
                    strCols_Dest += " HoteInfos_Gsm = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_Gsm").Text) & " ,"
                End If
            End If
        End If

        ' Guardian fields are only ever copied to the destination; the source record keeps them.
        If chkResponsables.Checked Then
            ' 1er Responsable
            If IsResponsableDestDejaRenseigne(rowDest, True) = False Then
                ' The first-guardian block runs only when the helper says the destination's first
                ' guardian is not filled in. Inside it, each non-empty source field is copied on
                ' its own, and an empty source field leaves the destination value unchanged.
                If rowSource.Band.Columns.Exists("HoteInfos_EreNom") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_EreNom").Value) AndAlso rowSource.Cells("HoteInfos_EreNom").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_EreNom = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_EreNom").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_ErePre") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_ErePre").Value) AndAlso rowSource.Cells("HoteInfos_ErePre").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_ErePre = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_ErePre").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_EreAdr1") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_EreAdr1").Value) AndAlso rowSource.Cells("HoteInfos_EreAdr1").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_EreAdr1 = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_EreAdr1").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_EreAdr2") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_EreAdr2").Value) AndAlso rowSource.Cells("HoteInfos_EreAdr2").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_EreAdr2 = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_EreAdr2").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_ErelCom") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_ErelCom").Value) AndAlso rowSource.Cells("HoteInfos_ErelCom").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_ErelCom = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_ErelCom").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_EreCld") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_EreCld").Value) AndAlso rowSource.Cells("HoteInfos_EreCld").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_EreCld = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_EreCld").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_Tel_Dom") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_Tel_Dom").Value) AndAlso rowSource.Cells("HoteInfos_Tel_Dom").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_Tel_Dom = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_Tel_Dom").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_Tel_Bur") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_Tel_Bur").Value) AndAlso rowSource.Cells("HoteInfos_Tel_Bur").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_Tel_Bur = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_Tel_Bur").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_Gsm_Tuteur") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_Gsm_Tuteur").Value) AndAlso rowSource.Cells("HoteInfos_Gsm_Tuteur").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_Gsm_Tuteur = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_Gsm_Tuteur").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_Mail2") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_Mail2").Value) AndAlso rowSource.Cells("HoteInfos_Mail2").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_Mail2 = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_Mail2").Text) & " ,"
                End If

            End If

            ' 2ème Responsable
            If IsResponsableDestDejaRenseigne(rowDest, False) = False Then
                ' Same rule for the second guardian, whose columns carry the _Bis suffix and whose
                ' check passes False to the helper.
                If rowSource.Band.Columns.Exists("HoteInfos_EreNom_Bis") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_EreNom_Bis").Value) AndAlso rowSource.Cells("HoteInfos_EreNom_Bis").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_EreNom_Bis = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_EreNom_Bis").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_ErePre_Bis") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_ErePre_Bis").Value) AndAlso rowSource.Cells("HoteInfos_ErePre_Bis").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_ErePre_Bis = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_ErePre_Bis").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_EreAdr1_Bis") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_EreAdr1_Bis").Value) AndAlso rowSource.Cells("HoteInfos_EreAdr1_Bis").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_EreAdr1_Bis = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_EreAdr1_Bis").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_EreAdr2_Bis") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_EreAdr2_Bis").Value) AndAlso rowSource.Cells("HoteInfos_EreAdr2_Bis").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_EreAdr2_Bis = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_EreAdr2_Bis").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_ErelCom_Bis") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_ErelCom_Bis").Value) AndAlso rowSource.Cells("HoteInfos_ErelCom_Bis").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_ErelCom_Bis = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_ErelCom_Bis").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_EreCld_Bis") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_EreCld_Bis").Value) AndAlso rowSource.Cells("HoteInfos_EreCld_Bis").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_EreCld_Bis = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_EreCld_Bis").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_Tel_Dom_Bis") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_Tel_Dom_Bis").Value) AndAlso rowSource.Cells("HoteInfos_Tel_Dom_Bis").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_Tel_Dom_Bis = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_Tel_Dom_Bis").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_Tel_Bur_Bis") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_Tel_Bur_Bis").Value) AndAlso rowSource.Cells("HoteInfos_Tel_Bur_Bis").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_Tel_Bur_Bis = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_Tel_Bur_Bis").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_Gsm_Tuteur_Bis") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_Gsm_Tuteur_Bis").Value) AndAlso rowSource.Cells("HoteInfos_Gsm_Tuteur_Bis").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_Gsm_Tuteur_Bis = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_Gsm_Tuteur_Bis").Text) & " ,"
                End If

                If rowSource.Band.Columns.Exists("HoteInfos_Mail2_Bis") AndAlso Not IsDBNull(rowSource.Cells("HoteInfos_Mail2_Bis").Value) AndAlso rowSource.Cells("HoteInfos_Mail2_Bis").Text.Trim.Length > 0 Then
                    strCols_Dest += " HoteInfos_Mail2_Bis = " & Convert.ToTxtBDD(rowSource.Cells("HoteInfos_Mail2_Bis").Text) & " ,"
                End If

            End If
        End If

        ' Only the identifier and INE branches feed this string, so the source record is updated
        ' only when one of those two was moved.
        If strCols_Source.Length > 0 Then
            strCols_Source = strCols_Source.TrimEnd.TrimEnd(","c)
            ' E.g. " UPDATE TSF_HoteInfos SET  HoteInfos_Identifiant = '' WHERE HoteInfos_Id = 7"
            ' after trimming, where 7 stands for the source id.
            strSQL = " UPDATE TSF_HoteInfos SET " & strCols_Source & " WHERE HoteInfos_Id = " & HoteInfos_Id_Source
            ' A failure here returns before the destination update. In that case the moved values
            ' are not written to the destination.
            If Not (BDD.ExecuteUpdate(strSQL, False)) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If
        End If

        ' Carries every copied and moved value. It runs after the source was cleared, so a failure
        ' at this point leaves the moved identifier or INE blank on both records.
        If strCols_Dest.Length > 0 Then
            strCols_Dest = strCols_Dest.TrimEnd.TrimEnd(","c)
            strSQL = " UPDATE TSF_HoteInfos SET " & strCols_Dest & " WHERE HoteInfos_Id = " & HoteInfos_Id_Dest
            If Not (BDD.ExecuteUpdate(strSQL, False)) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If
        End If

        ' Also returned when no checkbox was ticked or no field needed copying, in which case no
        ' statement ran.
        Return True
    End Function

#End Region

End Class
