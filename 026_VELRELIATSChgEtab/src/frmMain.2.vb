' Sets up and drives a form that works on people between a source and a destination establishment:
' the two combos choose the establishments, cmdVisualiser runs SelectListeTransfertHote in the
' background to fill grdHote, and rows are then checked for cmdExecuter. Any change of source,
' destination or filter calls InitGrid, and the grid's Cleared event brings cmdVisualiser back.
' grdHote.NbSelect is shared state: CellChange moves it by one per click, and grdHote_SelectChange
' recounts it from scratch. Each display checkbox keeps in its Tag the grid filter condition it
' added, and each print button passes Imprimer a title, a column and a value.
Option Strict Off
Option Explicit On

Imports System.Threading
Imports VELRELIA.Forms
Imports VELRELIA.Conversion.Variables
Imports VELRELIA.Config
Imports VELRELIA.ClientWinSock
Imports VELRELIA.Crystal
Imports VELRELIA.Global.Variables
Imports VELRELIA.DataClass
Imports Microsoft.Win32
Imports VELRELIA.Graphisme
Imports VELRELIA.EspaceNum.Variables
Imports VELRELIA.Database.Connection
Imports VELRELIA.Database.Table
Imports VELRELIA.Affichage
Imports Infragistics.Win.UltraWinGrid


Partial Public Class frmMain
	Inherits PopupTS

#Region " Encapsulation"

    ''' <summary>
    ''' The text is read from and written to the label of grdHote's progress bar, so status messages
    ''' appear inside the grid rather than in a separate status bar.
    ''' </summary>
    Public Property StatusBarTexte() As String
        Get
            Return grdHote.ProgressBar.LabelMessage
        End Get
        Set(ByVal Value As String)
            grdHote.ProgressBar.LabelMessage = Value
        End Set
    End Property

#End Region

#Region "Evènement Form"

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cboEtabSource.Init(True)
        cboEtabDest.Init(True)

        ' With one establishment Rows.Count is 1 and the tool stops. Application.Exit alone would
        ' return and let Load carry on, so End follows it to end the process at once.
        If cboEtabSource.Rows.Count < 2 Then
            MessageBox.Show("Votre installation ne comporte qu'un seul établissement." & Chr(13) & Chr(10) & "Cet outil ne vous est pas utile et va donc se terminer.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Application.Exit()
            End
        End If

        ' Both combos start empty so that the user must pick each establishment before anything is
        ' loaded.
        cboEtabSource.Value = Nothing
        cboEtabDest.Value = Nothing

        ' Init le Filter
        filterHote.Fichier = FilterDir & "\" & CStr(22)

        ' On masque les infos non transférables
        MasquerInfosNonTransferables()

        ' Applique l'image
        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.transfert.png")

        ' Corrige un bug d'affichage du focus de la fenêtre
        SelectNextControl(lblDescription, True, True, True, False)
    End Sub

    Private Sub cboEtabSource_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboEtabSource.ValueChanged
        InitGrid()
        ' Option Strict Off lets the Object value be compared with 0 here. Nothing or a value of 0
        ' or less disables the filter and skips CheckEspaceNum.
        If Not cboEtabSource.Value Is Nothing AndAlso cboEtabSource.Value > 0 Then
            filterHote.Enabled = True
            filterHote.Etab_Id = cboEtabSource.Value

            ' On verrifie que les espaces num parts/arrived ont le meme fos
            CheckEspaceNum()
        Else
            filterHote.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The filter is scoped to the source only, so a new destination only calls InitGrid and
    ''' repeats the check between the two establishments.
    ''' </summary>
    Private Sub cboEtabDest_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboEtabDest.ValueChanged
        InitGrid()
        CheckEspaceNum()
    End Sub

    ''' <summary>
    ''' Any change of filter makes the listed people out of date, so InitGrid is called again.
    ''' </summary>
    Private Sub filterHote_SelectChanged() Handles filterHote.SelectChanged
        InitGrid()
    End Sub

    Private Sub chkCarte_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCarte.CheckedChanged
        AppliquerCouleurCarte()
    End Sub

    Private Sub chkIdentite_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIdentite.CheckedChanged
        AppliquerCouleurIdentite()
    End Sub

    Private Sub chkRib_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRib.CheckedChanged
        AppliquerCouleurRib()
    End Sub

    Private Sub chkResponsables_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkResponsables.CheckedChanged
        AppliquerCouleurResponsables()
    End Sub

    Private Sub chkSoldeSelf_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSoldeSelf.CheckedChanged
        AppliquerCouleurSoldeSelf()
    End Sub

    Private Sub chkSoldePhotocopie_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSoldePhotocopie.CheckedChanged
        AppliquerCouleurSoldePhotocopie()
    End Sub

    Private Sub chkSoldeCafeteria_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSoldeCafeteria.CheckedChanged
        AppliquerCouleurSoldeCafeteria()
    End Sub

    Private Sub chkSoldeAcces_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSoldeAcces.CheckedChanged
        AppliquerCouleurSoldeAcces()
    End Sub

    ''' <summary>
    ''' cmdVisualiser is hidden while a list is loaded and shown here again only once the grid is
    ''' cleared.
    ''' </summary>
    Private Sub grdHote_Cleared() Handles grdHote.Cleared
        cmdVisualiser.Visible = True
    End Sub

    Private Sub cmdVisualiser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVisualiser.Click
        ' Nothing is loaded unless IsSaisieValideInfos accepts the current entries.
        If Not IsSaisieValideInfos() Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        cmdVisualiser.Visible = False

        ' SelectListeTransfertHote runs through StartTraitement, which is given the grid's
        ' progress bar to report on.
        StartTraitement(New ThreadStart(AddressOf SelectListeTransfertHote), grdHote.ProgressBar)

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub grdHote_CellChange(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdHote.CellChange
		' The edit is committed before the cell text is read, so the text holds the new check
		' state rather than the old one.
		Call grdHote.UpdateData()
		Call grdHote.Update()
		If e.Cell.Column.Key.ToLower() = "select" Then
			' Under Option Strict Off the cell text ("True" or "False") is converted to Boolean.
			' The counter moves by one per click: checking adds 1, unchecking takes 1 away.
			If e.Cell.Text Then
				Me.grdHote.NbSelect += 1
			Else
				Me.grdHote.NbSelect -= 1
			End If
		End If
		' Execution is offered only while at least one row is selected.
		cmdExecuter.Enabled = (grdHote.NbSelect > 0)
	End Sub

    ''' <summary>
    ''' Recounts the selection over every row instead of trusting the running counter. Duplicate
    ''' rows are unchecked on the way, and only rows that are neither filtered out nor hidden are
    ''' counted. Example: A checked and visible, B checked but filtered out, C a duplicate that was
    ''' checked; C is unchecked and NbSelect becomes 1.
    ''' </summary>
    Private Sub grdHote_SelectChange() Handles grdHote.SelectChange
        Dim Nb As Integer = 0
        Dim uRow As UltraGridRow
        Dim uRows As RowEnumerator = grdHote.Rows.GetEnumerator()
        While uRows.MoveNext()
            uRow = uRows.Current()
            If uRow.Cells("Doublon").Value Then uRow.Cells("Select").Value = False
            Dim visible As Boolean = Not (uRow.IsFilteredOut OrElse uRow.Hidden)
            If visible AndAlso uRow.Cells("Select").Value Then
                Nb += 1
            End If
        End While
        grdHote.UpdateData()
        grdHote.Update()
        grdHote.NbSelect = Nb
        cmdExecuter.Enabled = (grdHote.NbSelect > 0)
    End Sub

    ''' <summary>
    ''' Cancelling activation of every cell in a duplicate row keeps the user from ticking its
    ''' Select box.
    ''' </summary>
    Private Sub grdHote_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdHote.BeforeCellActivate
        ' On doit pas sélectionner sur une ligne doublon
        If e.Cell.Row.Cells("Doublon").Value Then e.Cancel = True
    End Sub

#Region " Checkbox filters "


    ''' <summary>
    ''' Affiche/Masque les personnes jamais transférées
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkAfficherJamaisTransferes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAfficherJamaisTransferes.CheckedChanged
        ' Permet d'afficher ou non les personnes jamais transférées
        If Not grdHote.DataSource Is Nothing Then
            ' Checked removes the condition this box added earlier, and unchecked adds one. The
            ' Tag holds that FilterCondition, so Nothing means this box has no condition in force.
            If chkAfficherJamaisTransferes.Checked Then
                ' Remove filter
                If Not chkAfficherJamaisTransferes.Tag Is Nothing Then
                    grdHote.Rows.ColumnFilters("DejaTransfere").FilterConditions.Remove(chkAfficherJamaisTransferes.Tag)
                    chkAfficherJamaisTransferes.Tag = Nothing
                End If
            Else
                ' Adds filter
                If chkAfficherJamaisTransferes.Tag Is Nothing Then
                    ' The Tag check stops a second identical condition from being added when the
                    ' event fires again while unchecked.
                    Dim u As FilterCondition = Nothing
                    u = grdHote.Rows.ColumnFilters("DejaTransfere").FilterConditions.Add( _
                        FilterComparisionOperator.Equals, _
                        False)
                    ' Conditions on DejaTransfere are joined with And. When this box and
                    ' chkAfficherDejaTransferes are both unchecked, the column holds Equals False
                    ' And Equals True, which no row satisfies.
                    grdHote.Rows.ColumnFilters("DejaTransfere").LogicalOperator = FilterLogicalOperator.And
                    chkAfficherJamaisTransferes.Tag = u
                End If
            End If
            ' Filtering changes which rows are visible, so the selection count is rebuilt to cover
            ' visible rows only.
            grdHote_SelectChange()
        End If
        ' Printing this list is possible only while the box is checked and the grid has a data
        ' source.
        cmdPrintJamaisTransferes.Enabled = chkAfficherJamaisTransferes.Checked AndAlso Not grdHote.DataSource Is Nothing
    End Sub

    ''' <summary>
    ''' Affiche/Masque les personnes déjà transférées
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkAfficherDejaTransferes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAfficherDejaTransferes.CheckedChanged
        ' Permet d'afficher ou non les personnes déjà transférées
        If Not grdHote.DataSource Is Nothing Then
            ' Same Tag-based scheme as the box above, on the same DejaTransfere column, but the
            ' condition it adds is Equals True.
            If chkAfficherDejaTransferes.Checked Then
                ' Remove filter
                If Not chkAfficherDejaTransferes.Tag Is Nothing Then
                    grdHote.Rows.ColumnFilters("DejaTransfere").FilterConditions.Remove(chkAfficherDejaTransferes.Tag)
                    chkAfficherDejaTransferes.Tag = Nothing
                End If
            Else
                ' Adds filter
                If chkAfficherDejaTransferes.Tag Is Nothing Then
                    Dim u As FilterCondition = Nothing
                    u = grdHote.Rows.ColumnFilters("DejaTransfere").FilterConditions.Add( _
                        FilterComparisionOperator.Equals, _
                        True)
                    grdHote.Rows.ColumnFilters("DejaTransfere").LogicalOperator = FilterLogicalOperator.And
                    chkAfficherDejaTransferes.Tag = u
                End If
            End If
            ' The selection count is rebuilt because the set of visible rows has just changed.
            grdHote_SelectChange()
        End If
        ' The print button is enabled only while the box is checked and the grid has a data
        ' source.
        cmdPrintDejaTransferes.Enabled = chkAfficherDejaTransferes.Checked AndAlso Not grdHote.DataSource Is Nothing
    End Sub

    ''' <summary>
    ''' Affiche/Masque les doublons
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkAfficherDoublons_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAfficherDoublons.CheckedChanged
        ' Permet d'afficher ou non les doublons
        If Not grdHote.DataSource Is Nothing Then
            ' Works on the Doublon column. Unchecking adds Doublon Equals True, joined with And to
            ' any other condition on that column.
            If chkAfficherDoublons.Checked Then
                ' Remove filter
                If Not chkAfficherDoublons.Tag Is Nothing Then
                    grdHote.Rows.ColumnFilters("Doublon").FilterConditions.Remove(chkAfficherDoublons.Tag)
                    chkAfficherDoublons.Tag = Nothing
                End If
            Else
                ' Adds filter
                If chkAfficherDoublons.Tag Is Nothing Then
                    Dim u As FilterCondition = Nothing
                    u = grdHote.Rows.ColumnFilters("Doublon").FilterConditions.Add( _
                        FilterComparisionOperator.Equals, _
                        True)
                    grdHote.Rows.ColumnFilters("Doublon").LogicalOperator = FilterLogicalOperator.And
                    chkAfficherDoublons.Tag = u
                End If
            End If
            ' The recount also unchecks duplicate rows, whether they are shown or not.
            grdHote_SelectChange()
        End If
        ' The print button is enabled only while the box is checked and the grid has a data
        ' source.
        cmdPrintDoublons.Enabled = chkAfficherDoublons.Checked AndAlso Not grdHote.DataSource Is Nothing
    End Sub

    ''' <summary>
    ''' Imprime la liste des personnes jamais transférées
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdPrintJamaisTransferes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintJamaisTransferes.Click
        ' Imprimer gets a title, the column DejaTransfere and the value False.
        Imprimer("-- Personnes jamais transférées --", "DejaTransfere", False)
    End Sub

    ''' <summary>
    ''' Imprime la liste des personnes déjà transférées
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdPrintDejaTransferes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintDejaTransferes.Click
        ' Same column as the list above, but with the value True.
        Imprimer("-- Personnes déjà transférées --", "DejaTransfere", True)
    End Sub

    ''' <summary>
    ''' Imprime la liste des personnes dublones
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdPrintDoublons_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintDoublons.Click
        ' Imprimer gets the Doublon column and the value True.
        Imprimer("-- Liste des doublons détectés --", "Doublon", True)
    End Sub

#End Region

    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' An empty title, an empty column name and Nothing as the value are passed, unlike the
        ' three filtered print buttons.
        Imprimer("", "", Nothing)
    End Sub
#End Region

End Class
