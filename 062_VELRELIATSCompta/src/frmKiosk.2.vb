' Handles the user events of the kiosk form. Switching tabs loads a tab's data on first view. The
' grdHote grid lets each row's Periode_Creance be set either by automatic spreading or from a
' single chosen claim, and rows ticked in Select can be reset. The kiosk configuration grid
' grdKiosk is driven by create, modify, delete, validate and cancel buttons, with ModeEdit and
' ModeControlKiosk carrying the editing state. A timer refreshes cheques awaiting validation and
' is stopped when the form closes.
#Region " Imports "

Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinTabControl

Imports VELRELIA.Validation
Imports VELRELIA.Affichage
Imports System.Windows.Forms
#End Region

Partial Public Class frmKiosk
    Inherits VELRELIA.Forms.FormTS

#Region " Code généré par le Concepteur Windows Form "

#End Region

    Public Sub New()
        ' appel obligatoire pour Windows Form Designer
        InitializeComponent()

    End Sub

#Region " Membres privés "

    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Ressources.Ressources).Assembly)
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(Ressources.Ressources).Assembly)
    Private ListLieuCompens As New ValueList
    Private ListEtabPayeur As New ValueList
    Private ListCompte As New ValueList
    ''' <summary>
    ''' Declared WithEvents so its Tick calls RefreshChequesAValider; frmKiosk_Ferme stops it before
    ''' closing the form.
    ''' </summary>
    Private WithEvents tmrChequesAValiderRefresh As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Row spacing given back to a grdKiosk row when it is collapsed.
    ''' </summary>
    Private iRowSpace As Integer = 0
    ''' <summary>
    ''' Stays KskAppli.TS until the KioskAppli property is set.
    ''' </summary>
    Private _KioskAppli As KskAppli = KskAppli.TS

#End Region

#Region "Propriétés publiques"
    <Description("Interface différente en fonction de l'appli")> _
    Public Property KioskAppli() As KskAppli
        Get
            Return _KioskAppli
        End Get
        Set(ByVal Value As KskAppli)
            _KioskAppli = Value
        End Set
    End Property

#End Region

#Region " Evènements "

    Private Sub frmKiosk_Ferme() Handles MyBase.Ferme
        ' Stopping first keeps Tick from refreshing data on a form that is closing.
        tmrChequesAValiderRefresh.Stop()
        Me.Close()
    End Sub

    Private Sub tabKiosk_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabKiosk.SelectedTabChanged
        ' The tab's Tag acts as a loaded flag: ChargeTabKiosk runs only when Tag is Nothing or
        ' false.
        If tabKiosk.SelectedTab.Tag Is Nothing Or Not tabKiosk.SelectedTab.Tag Then
            ChargeTabKiosk()
        End If
    End Sub

    Private Sub optELRETRAChoixCreance_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optELRETRAChoixCreance.ValueChanged

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        ' In RepartAuto mode, each row's Periode_Creance list gets an extra "0_0" entry at index
        ' 0, and that entry is selected.
        If optELRETRAChoixCreance.Value = "RepartAuto" Then
            cboELRETRARepartAuto.Enabled = True
            cboELRETRACreanceUnique.Enabled = False

            grdHote.ProgressBar.Visible = True
            Dim dblPercent As Decimal = 0
            Dim objValueList As ValueList
            Dim objRow As UltraGridRow
            For Each objRow In grdHote.Rows
                objValueList = CType(objRow.Cells("Periode_Creance").ValueList, ValueList)
                objValueList.ValueListItems.Insert(0, "0_0", "Répartition Auto.")
                objRow.Cells("Periode_Creance").ValueList = objValueList
                objRow.Cells("Periode_Creance").Value = "0_0"
                ' ProgressBar
                dblPercent = dblPercent + (100 / grdHote.Rows.Count)
                grdHote.ProgressBar.Position = CInt(dblPercent)
                grdHote.ProgressBar.LabelMessage = dblPercent.ToString("0.0")
            Next
            ' Commits the new cell values to the grid's data source before the progress bar is
            ' hidden.
            grdHote.UpdateData()
            grdHote.ProgressBar.Visible = False

        Else
            cboELRETRARepartAuto.Enabled = False
            cboELRETRACreanceUnique.Enabled = True

            Dim objValueList As ValueList
            Dim objRow As UltraGridRow
            For Each objRow In grdHote.Rows
                objValueList = CType(objRow.Cells("Periode_Creance").ValueList, ValueList)
                ' Removes the item at index 0, which is where the RepartAuto branch inserts "0_0".
                ' Each switch back relies on one earlier insert per row.
                objValueList.ValueListItems.Remove(0)
                objRow.Cells("Periode_Creance").ValueList = objValueList
            Next

            SelectionnerCreanceUnique()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    Private Sub cboELRETRACreanceUnique_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboELRETRACreanceUnique.ValueChanged
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        ' The combo only drives the rows while the single-claim option is selected.
        If optELRETRAChoixCreance.Value = "CreanceUnique" Then
            SelectionnerCreanceUnique()
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    Private Sub grdHote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdHote.KeyPress
        If Not grdHote.ActiveCell Is Nothing Then
            ' Only the Encaiss_Mnt column is filtered, and its key is compared case-insensitively.
            If grdHote.ActiveCell.Column.Key.ToLower = "Encaiss_Mnt".ToLower Then
                If e.KeyChar = "." Or e.KeyChar = "," Then
                    ' The first '.' or ',' typed is replaced with the system decimal separator,
                    ' and any later one is swallowed. With "." as the separator, typing "12,5"
                    ' gives "12.5", and a further "," is ignored.
                    If grdHote.ActiveCell.Text.IndexOf(".") = -1 And grdHote.ActiveCell.Text.IndexOf(",") = -1 Then
                        e.KeyChar = Environnement.Environnement.GetDecimalSeparator
                    Else
                        e.Handled = True
                    End If
                Else
                    ' Code 8 is backspace, which is always let through. Every other key must pass
                    ' the NB1 check.
                    If Asc(e.KeyChar) <> 8 Then
                        If Not VELRELIA.Validation.Validate.IsValidKey(Asc(e.KeyChar), VELRELIA.Validation.Validate.TypeSaise.NB1) Then
                            e.Handled = True
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub grdHote_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdHote.CellChange
        If Not grdHote.ActiveRow Is Nothing Then
            Try
                Select Case e.Cell.Column.Key.ToLower
                    ' For Periode_Creance the edit is committed first, then an empty value is
                    ' turned into DBNull so the source stores no empty string.
                    Case "Periode_Creance".ToLower
                        grdHote.UpdateData()
                        If IsDBNull(e.Cell.Value) OrElse e.Cell.Value.ToString.Length = 0 Then
                            e.Cell.Value = DBNull.Value
                        End If
                End Select
                ' Any exception raised while committing is swallowed, so the edit simply does not
                ' reach the source.
                grdHote.UpdateData()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub cmdValiderEncaiss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValiderEncaiss.Click


        ' Input is validated first, and the user must then confirm before ValideEncaiss runs.
        If IsSaisieValideEncaiss() Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxValidEncaiss"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ValideEncaiss()
            End If
        End If


    End Sub

    Private Sub BoutonsSupprimerEncaiss_SupprimerClick() Handles BoutonsSupprimerEncaiss.SupprimerClick
        Dim Row As UltraGridRow
        Dim array As New ArrayList

        ' Collects the rows whose Select cell is true. RazEncaiss is called only if at least one
        ' row was collected and the user confirms.
        For Each Row In grdHote.Rows
            If CBool(Row.Cells("Select").Value) Then
                array.Add(Row)
            End If
        Next

        If array.Count > 0 AndAlso _
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxRazEncaiss"), Application.ProductName, _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
            RazEncaiss(array)

        End If
    End Sub

    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        ' Reloads the accounts and then the host rows for the newly selected establishment.
        SelectListeCompte()
        SelectListeHote()
    End Sub

    ''' <summary>
    ''' Timer qui se déclenche tous les x minutes
    ''' </summary>
    Private Sub tmrChequesAValiderRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrChequesAValiderRefresh.Tick
        RefreshChequesAValider()
    End Sub

    Private Sub cmdAucun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAucun.Click
        ' Sets all seven entries of GrilleKiosk to C_AUCUN; cmdTout does the same with C_TOUT.
        GrilleKiosk.Valeur = New String() {C_AUCUN, C_AUCUN, C_AUCUN, C_AUCUN, C_AUCUN, C_AUCUN, C_AUCUN}
    End Sub

    Private Sub cmdTout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTout.Click
        GrilleKiosk.Valeur = New String() {C_TOUT, C_TOUT, C_TOUT, C_TOUT, C_TOUT, C_TOUT, C_TOUT}
    End Sub

#Region " Boutons KIOSK "
    Private Sub BoutonsConfigKiosk_AjouterClick() Handles BoutonsConfigKiosk.AjouterClick
        Dim Row As UltraGridRow
        Dim editor As OptionSetEditor
        Dim udeos As UltraWinEditors.DefaultEditorOwnerSettings

        grdKiosk.ModeEdit = ControlsLook.ModeEdit.Creation
        ' The new Borne_Num is the last row's number plus one, so a last row numbered 7 gives 8.
        ' It stays 1 when the grid is empty or the read fails.
        Dim iVal As Integer = 1
        Try
            If grdKiosk.Rows.Count > 0 Then
                iVal = grdKiosk.Rows(grdKiosk.Rows.Count - 1).Cells("Borne_Num").Value + 1
            End If
        Catch
        End Try


        Row = grdKiosk.Bands(0).AddNew

        Dim htGrille, htActive As Hashtable
        htGrille = New Hashtable
        htActive = New Hashtable

        ModeControlKiosk(True)
        chkActiver.Enabled = True

        ' SetDefautValue fills the two hashtables, which are then stored in the row's grille and
        ' active cells.
        SetDefautValue(htGrille, htActive)
        ' A new row carries Borne_Id -1.
        Row.Cells("Borne_Id").Value = -1
        Row.Cells("Borne_Num").Value = iVal
        Row.Cells("grille").Value = htGrille
        Row.Cells("active").Value = htActive

        ' An option-set editor built from GetListeTypeRetour makes Monnayeur_RetourType a choice
        ' among those values. The defaults are 1, with 100 for RetourMnt and 250 for FondCaisse.
        udeos = New UltraWinEditors.DefaultEditorOwnerSettings
        udeos.DataType = GetType(String)
        udeos.ValueList = GetListeTypeRetour()
        editor = New OptionSetEditor(New UltraWinEditors.DefaultEditorOwner(udeos))

        Row.Cells("Monnayeur_RetourType").Editor = CType(editor, Infragistics.Win.EmbeddableEditorBase)
        Row.Cells("Monnayeur_RetourType").Value = 1
        Row.Cells("Monnayeur_RetourMnt").Value = 100
        Row.Cells("Monnayeur_FondCaisse").Value = 250

        ' Puts the grid in edit mode and moves the focus to the new row's Borne_Lib cell.
        grdKiosk.PerformAction(UltraGridAction.EnterEditMode, False, False)
        grdKiosk.CellFocus(Row.Index, "Borne_Lib")

    End Sub

    Private Sub BoutonsConfigKiosk_ModifierClick() Handles BoutonsConfigKiosk.ModifierClick
        grdKiosk.ModeEdit = ControlsLook.ModeEdit.Modification
        ModeControlKiosk(True)
        chkActiver.Enabled = True
        grdKiosk.PerformAction(UltraGridAction.EnterEditMode, False, False)
    End Sub

    Private Sub BoutonsConfigKiosk_SupprimerClick() Handles BoutonsConfigKiosk.SupprimerClick
        If grdKiosk.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprKiosk"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                DeleteKiosk()
                ResetTab()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectKiosk"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub BoutonsConfigKiosk_ValiderClick() Handles BoutonsConfigKiosk.ValiderClick
        If IsSaisieValideKiosk() Then
            ' The selected function tab's values are copied into the active row before InsertKiosk
            ' or UpdateKiosk reads it. The mode is taken from BoutonsConfigKiosk.
            RecupGrilleKiosk(grdKiosk.ActiveRow, tabFonctionKiosk.SelectedTab.Key)
            If BoutonsConfigKiosk.ModeEdit = ControlsLook.ModeEdit.Creation Then
                InsertKiosk()
            ElseIf BoutonsConfigKiosk.ModeEdit = ControlsLook.ModeEdit.Modification Then
                UpdateKiosk()
            End If
            grdKiosk.ModeEdit = ControlsLook.ModeEdit.Consultation
            ModeControlKiosk(False)
            chkActiver.Enabled = False
            ResetTab()
        Else
            ' On invalid input the button bar's Cancel flag is set, and none of the
            ' consultation-mode reset above happens.
            Me.BoutonsConfigKiosk.Cancel = True
        End If
    End Sub

    Private Sub BoutonsConfigKiosk_AnnulerClick() Handles BoutonsConfigKiosk.AnnulerClick
        grdKiosk.ModeEdit = ControlsLook.ModeEdit.Consultation
        ModeControlKiosk(False)
        chkActiver.Enabled = False
        ' Reloads the kiosk list through SelectListeKiosk instead of keeping the rows as edited.
        SelectListeKiosk()
    End Sub
#End Region

    Private Sub grdKiosk_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grdKiosk.AfterRowCollapsed
        ' On collapse the function tab is hidden, its values are saved into the collapsed row, and
        ' the row's spacing is reset to iRowSpace.
        tabFonctionKiosk.SendToBack()
        tabFonctionKiosk.Visible = False
        RecupGrilleKiosk(e.Row, tabFonctionKiosk.SelectedTab.Key)
        e.Row.RowSpacingAfter = iRowSpace
    End Sub

#End Region

End Class
