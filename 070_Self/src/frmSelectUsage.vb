' A dialog for choosing a usage value from a combo filled from a shared list, plus a test-mode
' flag. The caller can set Usage beforehand to seed the selection. On load, Aucun is replaced by
' Autre and the combo is filled with that value preselected. OK stores the chosen value and sets
' ModeTest to True. The quit-test button sets ModeTest to False, and Escape closes the form.
Imports VELRELIA

Public Class frmSelectUsage

#Region "Champs"
    Private _usage As [Global].Usage = [Global].Usage.Aucun
    Private _modeTest As Boolean = False
#End Region

#Region "Property"
    Public Property Usage() As [Global].Usage
        Get
            Return _usage
        End Get
        Set(ByVal value As [Global].Usage)
            _usage = value
        End Set
    End Property

    Public Property ModeTest() As Boolean
        Get
            Return _modeTest
        End Get
        Set(ByVal value As Boolean)
            _modeTest = value
        End Set
    End Property
#End Region

#Region "Evt"

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        _usage = CType(cboUsage.SelectedValue, [Global].Usage)
        ' Confirming a choice is what switches test mode on.
        _modeTest = True
    End Sub

    Private Sub cmdQuitterModeTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdQuitterModeTest.Click
        _modeTest = False
    End Sub

    Private Sub frmSelectUsage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub frmSelectUsage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' With no usage set, Autre becomes the value the combo preselects.
        If _usage = [Global].Usage.Aucun Then _usage = [Global].Usage.Autre

        InitComboUsage()
    End Sub

    Private Sub cmdOpenCombo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenCombo.Click
        cboUsage.DroppedDown = True
    End Sub
#End Region

#Region "Fonction"

    Private Sub InitComboUsage()
        Dim ListTmp As Infragistics.Win.ValueList = [Global].Liste.ListeUsage([Global].Appli.Stupefiant)
        Dim listeValeurs As New List(Of Infragistics.Win.ValueListItem)
        Dim index As Integer = 0

        Try
            For Each val As Infragistics.Win.ValueListItem In ListTmp.ValueListItems
                ' Count before Add is the position this item will take. Without a match, index
                ' stays 0 and the first item is selected.
                If val.DataValue = _usage Then index = listeValeurs.Count
                listeValeurs.Add(val)
            Next

            cboUsage.ValueMember = "DataValue"
            cboUsage.DisplayMember = "DisplayText"
            ' Value and display members are set before binding, so the binding uses them.
            cboUsage.DataSource = listeValeurs

            cboUsage.SelectedIndex = index
        Catch
        End Try

    End Sub

#End Region

End Class
