' Loads one establishment's self-service operating settings from the TSF_ExploitSelf table into
' the form's checkboxes and counters. SelectExploitSelf builds a SELECT filtered by the
' establishment chosen in cboEtab and runs it through BDD.ExecuteSelect; on failure it shows
' BDD.ErrorMessage. When a row exists, one bit-packed column, ExploitSelf_Autorisations, drives
' every authorisation checkbox, each reading its own bit position. Separate numeric columns fill
' the counter controls. When no row exists, only the counters are reset to zero. The cursor is
' switched at the start and switched again at the end.
Imports VELRELIA.Affichage
Imports VELRELIA.Forms
Imports VELRELIA.Conversion
Imports VELRELIA.Validation
Imports VELRELIA.Config
Imports VELRELIA.Global

Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Reads the settings for the establishment currently selected in cboEtab and pushes them into
    ''' the controls. It writes nothing back to the database.
    ''' </summary>
    Private Sub SelectExploitSelf()
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.CurseurPatientez)

        Dim Szsql As String = "SELECT * "
        Szsql &= "FROM TSF_ExploitSelf "
        ' The establishment id is appended to the query as text, so cboEtab must hold a value
        ' before this runs.
        Szsql &= "WHERE Etab_Id = " & cboEtab.Value & " "

        Dim Ds_ExploitSelf As New DataSet

        ' ExecuteSelect returns False on failure. On success it fills Ds_ExploitSelf with a table
        ' named "Liste", which is then read as Tables(0).
        If Not BDD.ExecuteSelect(Szsql, "Liste", Ds_ExploitSelf) Then
            'Probleme Execution Select
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Only the first row is read; any further rows for the same establishment are ignored.
            If Ds_ExploitSelf.Tables(0).Rows.Count > 0 Then

                Dim Dr_ExploitSelf As DataRow = Ds_ExploitSelf.Tables(0).Rows(0)

                ' IsBitTrue tests one bit position of the same authorisation value for every
                ' checkbox. For example, a value with the bit at position 1 set and position 2
                ' clear checks OublieCarteArg and leaves OublieCarteFor unchecked.
                chkAutorisationElvOublieCarteArg.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 1)
                chkAutorisationElvOublieCarteFor.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 2)
                chkAutorisationElvNonPrevu.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 5)
                chkAutorisationElvNonReserve.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 7)
                chkAutorisationElvSoldeNeg.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 9)
                chkAutorisationElvHorsPlage.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 11)
                chkAutorisationElvPassageMulti.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 13)
                chkAutorisationElvOpp.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 15)
                chkAutorisationElvQuota.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 28)
                chkAutorisationElvBorneInterdit.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 31)

                ' SiDbNull with RetourDbNull.Integer maps a DBNull column to an integer default,
                ' so a missing limit does not raise an error.
                cptExploitSelf_NbMulti_Elv_Arg.Text = Conversion.Convert.SiDbNull(Dr_ExploitSelf.Item("ExploitSelf_NbMulti_Elv_Arg"), Conversion.Convert.RetourDbNull.Integer)
                cptExploitSelf_NbMulti_Elv_For.Text = Conversion.Convert.SiDbNull(Dr_ExploitSelf.Item("ExploitSelf_NbMulti_Elv_For"), Conversion.Convert.RetourDbNull.Integer)


                ' Positions in the Com group interleave with the Elv group (3, 4, then the even
                ' positions 6 to 16), so no group owns a contiguous range. A new flag must use a
                ' position that no line in this method reads yet.
                chkAutorisationComOublieCarteArg.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 3)
                chkAutorisationComOublieCarteFor.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 4)
                chkAutorisationComNonPrevu.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 6)
                chkAutorisationComNonReserve.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 8)
                chkAutorisationComSoldeNeg.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 10)
                chkAutorisationComHorsPlage.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 12)
                chkAutorisationComPassageMulti.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 14)
                chkAutorisationComOpp.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 16)
                chkAutorisationComQuota.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 29)
                chkAutorisationComBorneInterdit.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 32)

                cptExploitSelf_NbMulti_Com_Arg.Text = Conversion.Convert.SiDbNull(Dr_ExploitSelf.Item("ExploitSelf_NbMulti_Com_Arg"), Conversion.Convert.RetourDbNull.Integer)
                cptExploitSelf_NbMulti_Com_For.Text = Conversion.Convert.SiDbNull(Dr_ExploitSelf.Item("ExploitSelf_NbMulti_Com_For"), Conversion.Convert.RetourDbNull.Integer)


                ' The Stg group takes 20 to 27 in a row. Its quota and borne flags sit at 30 and
                ' 33, next to Elv at 28/31 and Com at 29/32.
                chkAutorisationStgOublieCarteArg.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 20)
                chkAutorisationStgOublieCarteFor.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 21)
                chkAutorisationStgNonPrevu.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 22)
                chkAutorisationStgNonReserve.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 23)
                chkAutorisationStgSoldeNeg.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 24)
                chkAutorisationStgHorsPlage.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 25)
                chkAutorisationStgPassageMulti.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 26)
                chkAutorisationStgOpp.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 27)
                chkAutorisationStgQuota.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 30)
                chkAutorisationStgBorneInterdit.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 33)

                cptExploitSelf_NbMulti_Stg_Arg.Text = Conversion.Convert.SiDbNull(Dr_ExploitSelf.Item("ExploitSelf_NbMulti_Stg_Arg"), Conversion.Convert.RetourDbNull.Integer)
                cptExploitSelf_NbMulti_Stg_For.Text = Conversion.Convert.SiDbNull(Dr_ExploitSelf.Item("ExploitSelf_NbMulti_Stg_For"), Conversion.Convert.RetourDbNull.Integer)


                ' One negative-meal counter is read per group, each from its own column rather
                ' than from the bit field.
                cptExploitSelf_NbRepasNeg_Elv.Text = Conversion.Convert.SiDbNull(Dr_ExploitSelf.Item("ExploitSelf_NbRepasNeg_Elv"), Conversion.Convert.RetourDbNull.Integer)
                cptExploitSelf_NbRepasNeg_Com.Text = Conversion.Convert.SiDbNull(Dr_ExploitSelf.Item("ExploitSelf_NbRepasNeg_Com"), Conversion.Convert.RetourDbNull.Integer)
                cptExploitSelf_NbRepasNeg_Stg.Text = Conversion.Convert.SiDbNull(Dr_ExploitSelf.Item("ExploitSelf_NbRepasNeg_Stg"), Conversion.Convert.RetourDbNull.Integer)


                ' These three general flags read positions 19, 17 and 18, so the line order here
                ' does not follow bit order.
                chkAutorisationRepasNonPrevu.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 19)
                chkAutorisationRepasNonReserve.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 17)
                chkAutorisationOpp.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 18)


                ' Position 34 is the highest one read, so the stored authorisation value must be
                ' wide enough to hold it.
                chkControlSoldeReserv.Checked = Conversion.Convert.IsBitTrue(Dr_ExploitSelf.Item("ExploitSelf_Autorisations"), 34)


                ' Save_Tentative is a Boolean column of its own, not a bit of the authorisation
                ' value; DBNull maps through the Boolean default.
                chkExploitSelf_Save_Tentative.Checked = Conversion.Convert.SiDbNull(Dr_ExploitSelf.Item("ExploitSelf_Save_Tentative"), Conversion.Convert.RetourDbNull.Boolean)
                cptExploitSelf_Seuil_Averto.Text = Conversion.Convert.SiDbNull(Dr_ExploitSelf.Item("ExploitSelf_Seuil_Averto"), Conversion.Convert.RetourDbNull.Integer)

            Else
                ' Only the counters are reset here. Every checkbox keeps whatever state it had, so
                ' switching from an establishment with a row to one without one leaves the earlier
                ' checks visible.
                cptExploitSelf_Seuil_Averto.Text = 0
                cptExploitSelf_NbMulti_Com_Arg.Text = 0
                cptExploitSelf_NbMulti_Com_For.Text = 0
                cptExploitSelf_NbMulti_Elv_Arg.Text = 0
                cptExploitSelf_NbMulti_Elv_For.Text = 0
                cptExploitSelf_NbMulti_Stg_Arg.Text = 0
                cptExploitSelf_NbMulti_Stg_For.Text = 0
                cptExploitSelf_NbRepasNeg_Elv.Text = 0
                cptExploitSelf_NbRepasNeg_Com.Text = 0
                cptExploitSelf_NbRepasNeg_Stg.Text = 0

            End If

        End If
        ' Runs after both the error path and the success path, so the cursor set at the start is
        ' replaced either way unless an exception escapes first.
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
    End Sub

End Class
