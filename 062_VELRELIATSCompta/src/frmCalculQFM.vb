''' <summary>
''' Dialog that divides a fiscal income by a number of parts and then months, recomputing on every
''' input change; OK keeps a positive result for QFMResultat and closes with DialogResult.OK.
''' </summary>
Public Class frmCalculQFM

    Private _QFMResultat As Double = 0

    Public ReadOnly Property QFMResultat() As Double
        Get
            Return Me._QFMResultat
        End Get
    End Property

    Private Sub frmCalculQFM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Actualiser_ResteDu(Optional ByVal sender As System.Object = Nothing, Optional ByVal e As System.EventArgs = Nothing) Handles mntRevenuFiscal.ValueChanged, spnNbParts.ValueChanged, spnNbMois.ValueChanged
        Try
            ' Example: 24000 / 2 parts / 12 months gives 1000; a zero count makes this fail, so
            ' the Catch shows 0.
            Me.mntQFM.Value = CDec(mntRevenuFiscal.Value / spnNbParts.Value / spnNbMois.Value)
        Catch ex As Exception
            Me.mntQFM.Value = 0
        End Try
        ' OK stays disabled until the quotient is positive, matching the check in cmdOk_Click.
        Me.cmdOk.Enabled = mntQFM.Value > 0
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not IsDBNull(mntQFM.Value) Then
            If Me.mntQFM.Value <= 0 Then
                Exit Sub
            End If
            ' Callers should read QFMResultat only after DialogResult.OK; otherwise it stays 0.
            _QFMResultat = mntQFM.Value
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
End Class
