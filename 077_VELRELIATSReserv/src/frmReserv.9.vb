' Loads the reservation settings of the establishment chosen in cboEtab into the form's
' checkboxes, and writes one grid row as a new reservation record. InitChkConfig reads the
' establishment's RSV_Config row and spreads its flag columns over the checkboxes: the meal group,
' then the three tab pages, one column per page. InsertRowReserv builds an INSERT into RSV_Reserv
' from the grid row's cells and a day number supplied by the caller. Both report database errors
' in a message box.
Option Strict Off
Option Explicit On

Imports VELRELIA.Global
Imports VELRELIA.Conversion.Convert
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports VELRELIA.Affichage


Partial Public Class frmReserv
	Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Fills every configuration checkbox from the first RSV_Config row of the selected
    ''' establishment, or unchecks them all when none exists.
    ''' </summary>
    Private Sub InitChkConfig()
        Dim ds As New DataSet
        Dim OneChk As Infragistics.Win.UltraWinEditors.UltraCheckEditor

        ' The cursor is reset to normal at the end on every path, including after a database
        ' error.
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)

        Dim sSQL As String = "SELECT * "
        sSQL = sSQL & "FROM RSV_Config "
        ' cboEtab.Value is placed directly into the SQL text, so it must hold a value when this
        ' runs.
        sSQL = sSQL & "WHERE Etab_Id = " & cboEtab.Value & " "

        If BDD.ExecuteSelect(sSQL, "RSV_Config", ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Only the first returned row is used; any extra rows for the same establishment are
            ' ignored.
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    ' Config_Active holds several flags, and IsBitTrue reads flag 1 to 5 of it,
                    ' one per meal checkbox.
                    chkConfig_Active_Pdj.Checked = IsBitTrue(.Item("Config_Active"), 1)
                    chkConfig_Active_Coll.Checked = IsBitTrue(.Item("Config_Active"), 2)
                    chkConfig_Active_Dej.Checked = IsBitTrue(.Item("Config_Active"), 3)
                    chkConfig_Active_Gout.Checked = IsBitTrue(.Item("Config_Active"), 4)
                    chkConfig_Active_Din.Checked = IsBitTrue(.Item("Config_Active"), 5)

                    ' Each of the Elv, Com and Stg columns maps the same six flag numbers to the
                    ' same six settings, so the three pages stay in step.
                    chkElvFor.Checked = IsBitTrue(.Item("Config_Conf_Elv"), 1)
                    chkElvArg.Checked = IsBitTrue(.Item("Config_Conf_Elv"), 2)
                    chkElvDebitSurReserv.Checked = IsBitTrue(.Item("Config_Conf_Elv"), 3)
                    chkElvAutoriseReservNonPrevu.Checked = IsBitTrue(.Item("Config_Conf_Elv"), 4)
                    chkElvAutoriseReservMulti.Checked = IsBitTrue(.Item("Config_Conf_Elv"), 5)
                    chkElvAutoriseReservSoldeNeg.Checked = IsBitTrue(.Item("Config_Conf_Elv"), 6)

                    chkComFor.Checked = IsBitTrue(.Item("Config_Conf_Com"), 1)
                    chkComArg.Checked = IsBitTrue(.Item("Config_Conf_Com"), 2)
                    chkComDebitSurReserv.Checked = IsBitTrue(.Item("Config_Conf_Com"), 3)
                    chkComAutoriseReservNonPrevu.Checked = IsBitTrue(.Item("Config_Conf_Com"), 4)
                    chkComAutoriseReservMulti.Checked = IsBitTrue(.Item("Config_Conf_Com"), 5)
                    chkComAutoriseReservSoldeNeg.Checked = IsBitTrue(.Item("Config_Conf_Com"), 6)

                    chkStgFor.Checked = IsBitTrue(.Item("Config_Conf_Stg"), 1)
                    chkStgArg.Checked = IsBitTrue(.Item("Config_Conf_Stg"), 2)
                    chkStgDebitSurReserv.Checked = IsBitTrue(.Item("Config_Conf_Stg"), 3)
                    chkStgAutoriseReservNonPrevu.Checked = IsBitTrue(.Item("Config_Conf_Stg"), 4)
                    chkStgAutoriseReservMulti.Checked = IsBitTrue(.Item("Config_Conf_Stg"), 5)
                    chkStgAutoriseReservSoldeNeg.Checked = IsBitTrue(.Item("Config_Conf_Stg"), 6)

                    chkConfig_Save_Tentative.Checked = SiDbNull(.Item("Config_Save_Tentative"), RetourDbNull.FaussePourDbNull)


                End With
            Else
                ' With no configuration row, every control in the three tab pages and the meal
                ' group is treated as a checkbox and cleared.
                For Each OneChk In tabPageElv.Controls
                    OneChk.Checked = False
                Next
                For Each OneChk In tabPageCom.Controls
                    OneChk.Checked = False
                Next
                For Each OneChk In tabPageStg.Controls
                    OneChk.Checked = False
                Next
                For Each OneChk In grpRepas.Controls
                    OneChk.Checked = False
                Next

            End If
        End If

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)

    End Sub


    ''' <summary>
    ''' Returns True when the insert succeeds, and False after showing the database error.
    ''' </summary>
    Private Function InsertRowReserv(ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow, ByVal Jour_Reserv As Integer) As Boolean
        Dim sSQL As String

        ' The column list and the VALUES list must stay in the same order, because values are
        ' matched by position.
        sSQL = "INSERT INTO RSV_Reserv ( "
        sSQL &= "Reserv_Id, "
        sSQL &= "Reserv_Borne_Reserv, "
        sSQL &= "Reserv_Elecom, "
        sSQL &= "Reserv_Jour_Reserv, "
        sSQL &= "Reserv_Debut, "
        sSQL &= "Reserv_Fin, "
        sSQL &= "Reserv_Pour, "
        sSQL &= "Appli_Id, "
        sSQL &= "Reserv_Usage, "
        sSQL &= "Reserv_Borne_Self, "
        sSQL &= "Reserv_Lib "
        sSQL &= ") "
        sSQL &= "VALUES ( "
        ' The new identifier is computed by NextId inside the database, not in this code.
        sSQL &= "NextId('RSV_Reserv'), "
        ' Numeric cells are concatenated as they are, while text cells go through ToTxtBDD.
        sSQL &= row.Cells("Reserv_Borne_Reserv").Value & ", "
        sSQL &= row.Cells("Reserv_Elecom").Value & ", "
        ' The reservation day comes from the caller, not from the row.
        sSQL &= Jour_Reserv.ToString & ", "
        sSQL &= ToTxtBDD(row.Cells("Reserv_Debut").Text) & ", "
        sSQL &= ToTxtBDD(row.Cells("Reserv_Fin").Text) & ", "
        sSQL &= row.Cells("Reserv_Pour").Value & ", "
        sSQL &= row.Cells("Appli_Id").Value & ", "
        sSQL &= row.Cells("Reserv_Usage").Value & ", "
        ' Reserv_Borne_Self is not read from a cell but computed by GetBornes from the row and its
        ' Appli_Id.
        sSQL &= GetBornes(row, row.Cells("Appli_Id").Value) & ", "
        sSQL &= ToTxtBDD(row.Cells("Reserv_Lib").Text) & ") "

        If BDD.ExecuteInsert(sSQL, False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

End Class
