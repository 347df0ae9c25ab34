' A maintenance form that lets a user purge selected categories of stored data, most of them
' limited to the hosts of the establishment chosen in cboEtab. Pressing OK first checks that the
' user may access every establishment. It then builds a confirmation list from the checked boxes
' using localized strings and, after a Yes, calls ViderTable once per checked box in a fixed
' order. Each purged box is unchecked and disabled until the establishment selection changes,
' which re-enables all of them. ViderTable builds one DELETE statement per table and passes it to
' the shared database object, showing that object's error message if the call fails.
Imports System.Resources
Imports VELRELIA.[Global]
Imports VELRELIA.Affichage
Imports VELRELIA.Graphisme

Public Class frmDeleteData

    ''' <summary>
    ''' Localized message texts are looked up in this resource set; every key is the form's Name
    ''' followed by a suffix such as ".MsgBoxDeleteQuota", so renaming the form changes which keys
    ''' are read.
    ''' </summary>
    Private rmMessage As New ResourceManager("VELRELIA.Ressources.Message_TSMaintenance", GetType(Ressources.Ressources).Assembly)

#Region "Evenement de la Fiche"

    Private Sub frmDeleteData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.corbeille.png")
        ' The selector is initialized at load; its Value is later pasted into every
        ' establishment-filtered DELETE built by ViderTable.
        cboEtab.Init()
    End Sub

    Private Sub frmDeleteData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            ' Escape has the same effect as the Annuler button: the form closes without deleting
            ' anything.
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

#End Region

#Region "Demande de Suppression"

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' This gate runs before any message is built, so a user without access to all
        ' establishments never sees the confirmation or reaches ViderTable.
        If Not Autorisation.HasAccessAllEtab Then
            MessageBox.Show("Ces suppressions de données étant appliquées à tous les établissements," + ControlChars.CrLf + _
                            "seul un utilisateur étant autorisé à tous les afficher peut modifier ces informations." + _
                            ControlChars.CrLf + ControlChars.CrLf + _
                            "Vos droits d'utilisateur ne vous permettent pas d'avoir accès à cette fonction.", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Each checked box adds one line made of three spaces, its localized text and a newline.
        ' For example, with Quota and Planning checked, the list becomes "   <Quota text>" and "
        ' <Planning text>", each on its own line.
        Dim Message As String = ""
        If chkDeleteOpposition.Checked = True Then Message &= Space(3) & rmMessage.GetString(Me.Name & ".MsgBoxDeleteOpposition") & ControlChars.NewLine
        If chkDeleteQuota.Checked = True Then Message &= Space(3) & rmMessage.GetString(Me.Name & ".MsgBoxDeleteQuota") & ControlChars.NewLine
        If chkDeleteMajoration.Checked = True Then Message &= Space(3) & rmMessage.GetString(Me.Name & ".MsgBoxDeleteMajoration") & ControlChars.NewLine
        If chkDeletePlanning.Checked = True Then Message &= Space(3) & rmMessage.GetString(Me.Name & ".MsgBoxDeletePlanning") & ControlChars.NewLine
        If chkDeleteMessage.Checked = True Then Message &= Space(3) & rmMessage.GetString(Me.Name & ".MsgBoxDeleteMessage") & ControlChars.NewLine
        If chkDeleteHistoAcces.Checked = True Then Message &= Space(3) & rmMessage.GetString(Me.Name & ".MsgBoxDeleteHistoAcces") & ControlChars.NewLine
        If chkDeleteEventFiche.Checked = True Then Message &= Space(3) & rmMessage.GetString(Me.Name & ".MsgBoxDeleteEventFiche") & ControlChars.NewLine
        If chkDeleteEventSoft.Checked = True Then Message &= Space(3) & rmMessage.GetString(Me.Name & ".MsgBoxDeleteEventSoft") & ControlChars.NewLine
        If chkDeleteTentativePassageSelf.Checked = True Then Message &= Space(3) & rmMessage.GetString(Me.Name & ".MsgBoxDeleteTentativePassageSelf") & ControlChars.NewLine
        If chkDeleteHistoRetard.Checked = True Then Message &= Space(3) & rmMessage.GetString(Me.Name & ".MsgBoxDeleteHistoRetard") & ControlChars.NewLine
        If chkDeleteHistoReserv.Checked = True Then Message &= Space(3) & rmMessage.GetString(Me.Name & ".MsgBoxDeleteHistoReserv") & ControlChars.NewLine

        ' Si un ou plusieur élément sont à supprimer
        If Message <> "" Then
            ' An empty Message means no box is checked, so no prompt appears and nothing is
            ' deleted. Otherwise the header text and the list are shown together, and only a Yes
            ' answer continues.
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxDeleteData") & ControlChars.NewLine & Message, _
                               Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then

                ' The deletions run in the same order as the list and do not depend on each other.
                ' Each box is cleared and disabled right after its ViderTable call returns,
                ' whether or not that call reported an error.
                If chkDeleteOpposition.Checked = True Then
                    ViderTable("TSF_Opposition")
                    chkDeleteOpposition.Checked = False
                    chkDeleteOpposition.Enabled = False
                End If

                If chkDeleteQuota.Checked = True Then
                    ViderTable("TSF_Quota")
                    chkDeleteQuota.Checked = False
                    chkDeleteQuota.Enabled = False
                End If

                If chkDeleteMajoration.Checked = True Then
                    ViderTable("TSC_HoteMajoration")
                    chkDeleteMajoration.Checked = False
                    chkDeleteMajoration.Enabled = False
                End If

                If chkDeletePlanning.Checked = True Then
                    ViderTable("TSF_PlanningPresence")
                    chkDeletePlanning.Checked = False
                    chkDeletePlanning.Enabled = False
                End If

                If chkDeleteMessage.Checked = True Then
                    ViderTable("TSF_Message")
                    chkDeleteMessage.Checked = False
                    chkDeleteMessage.Enabled = False
                End If

                If chkDeleteHistoAcces.Checked = True Then
                    ViderTable("ACC_Passage")
                    chkDeleteHistoAcces.Checked = False
                    chkDeleteHistoAcces.Enabled = False
                End If

                If chkDeleteEventFiche.Checked = True Then
                    ViderTable("TSF_EventFiche")
                    chkDeleteEventFiche.Checked = False
                    chkDeleteEventFiche.Enabled = False
                End If

                If chkDeleteEventSoft.Checked = True Then
                    ViderTable("TSF_EventSoft")
                    chkDeleteEventSoft.Checked = False
                    chkDeleteEventSoft.Enabled = False
                End If

                If chkDeleteTentativePassageSelf.Checked = True Then
                    ViderTable("TSC_Journal")
                    chkDeleteTentativePassageSelf.Checked = False
                    chkDeleteTentativePassageSelf.Enabled = False
                End If

                If chkDeleteHistoRetard.Checked = True Then
                    ViderTable("RTD_Retard")
                    chkDeleteHistoRetard.Checked = False
                    chkDeleteHistoRetard.Enabled = False
                End If

                If chkDeleteHistoReserv.Checked = True Then
                    ViderTable("RSV_Passage")
                    chkDeleteHistoReserv.Checked = False
                    chkDeleteHistoReserv.Enabled = False
                End If

                ' This completion notice is shown once, after all the checked tables have been
                ' processed.
                MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxFinDelete"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

#End Region

#Region "Evenement des Controles"

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Choosing another establishment re-enables every box, including those disabled by an earlier
    ''' purge, so the same categories can then be purged for the new selection.
    ''' </summary>
    Private Sub cboEtab_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEtab.ValueChanged
        chkDeleteOpposition.Enabled = True
        chkDeleteQuota.Enabled = True
        chkDeleteMajoration.Enabled = True
        chkDeletePlanning.Enabled = True
        chkDeleteMessage.Enabled = True
        chkDeleteHistoAcces.Enabled = True
        chkDeleteEventFiche.Enabled = True
        chkDeleteEventSoft.Enabled = True
        chkDeleteTentativePassageSelf.Enabled = True
        chkDeleteHistoRetard.Enabled = True
        chkDeleteHistoReserv.Enabled = True
    End Sub

#End Region

#Region "Methode"

    ''' <summary>
    ''' Builds a DELETE for the given table, mostly keeping only rows whose Hote_Id belongs to a
    ''' TSF_Hote row of the selected establishment, then runs it through the shared database object.
    ''' </summary>
    Private Sub ViderTable(ByVal Table As String)
        ' The hourglass cursor stays on while the statement is built and executed, and it is reset
        ' to the default at the end.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim SQL As String
        ' Both sides are upper-cased, so the table name matches its case regardless of
        ' capitalization. For example, "tsf_quota" and "TSF_Quota" both become "TSF_QUOTA".
        Select Case Table.ToUpper
            Case "TSF_Quota".ToUpper
                SQL = " DELETE FROM " & Table
                SQL &= " WHERE "
                ' Quota rows with a null Hote_Id are left in place; only rows tied to a host of
                ' the selected establishment are removed.
                SQL &= "  TSF_Quota.Hote_Id Is Not Null  "
                SQL &= "   AND Exists ("
                SQL &= "    SELECT 1 FROM TSF_Hote "
                SQL &= "       WHERE Etab_Id = " & cboEtab.Value
                SQL &= "            AND TSF_Hote.Hote_Id = " & Table & ".Hote_Id);"
            Case "TSF_EventSoft".ToUpper
                ' This table is emptied completely, with no establishment filter.
                SQL = " DELETE FROM " & Table & ";"
            Case "TSC_Journal".ToUpper
                SQL = "  DELETE FROM " & Table
                ' Only journal rows with act code 1006 and Journal_Passage_Ok false are removed,
                ' and only for hosts of the selected establishment.
                SQL &= "   WHERE Journal_Acte = " & 1006
                SQL &= " AND Journal_Passage_Ok = False "
                SQL &= " AND Exists ("
                SQL &= "    SELECT 1 FROM TSF_Hote "
                SQL &= "       WHERE Etab_Id = " & cboEtab.Value
                SQL &= "            AND TSF_Hote.Hote_Id = " & Table & ".Hote_Id);"
            Case Else
                ' Default filter. For example, ViderTable("TSF_Opposition") with cboEtab.Value 3
                ' gives "DELETE FROM TSF_Opposition WHERE Exists (SELECT 1 FROM TSF_Hote WHERE
                ' Etab_Id = 3 AND TSF_Hote.Hote_Id = TSF_Opposition.Hote_Id);".
                SQL = " DELETE FROM " & Table
                SQL &= " WHERE Exists ("
                SQL &= "    SELECT 1 FROM TSF_Hote "
                SQL &= "       WHERE Etab_Id = " & cboEtab.Value
                SQL &= "            AND TSF_Hote.Hote_Id = " & Table & ".Hote_Id);"
        End Select
        ' ExecuteDelete returns False on failure, and the reason is then read from the same
        ' object's ErrorMessage.
        If Not [Global].Variables.BDD.ExecuteDelete(SQL) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

#End Region

End Class
