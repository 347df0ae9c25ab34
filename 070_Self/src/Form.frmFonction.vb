#Region "Imports"
Imports Infragistics.Win.UltraWinToolTip
#End Region


Public Class frmFonction

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Subs & Functions"
    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub frmFonction_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' KeyPreview sends every key here first; the main screen's handler runs on it before this
        ' form closes.
        fMain.frmMain_KeyDown(sender, e) : Me.Close()
    End Sub
#End Region

End Class
