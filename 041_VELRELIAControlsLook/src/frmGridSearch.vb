' Modal search prompt that gathers a search text and a matching mode for a grid. OK sets
' DialogResult to OK before closing, and Cancel only closes, so the caller checks the result and
' then reads TextToSearch and CritereRecherche. Enter and Escape route through the same two
' buttons.
Imports Infragistics.Win

Public Class frmGridSearch
    Public Enum Recherche
        CommencePar = 0
        Contient = 1
    End Enum

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public ReadOnly Property CritereRecherche() As frmGridSearch.Recherche
        Get
            Return GetCritereRecherche()
        End Get
    End Property

    Public ReadOnly Property TextToSearch() As String
        Get
            Return txtSearch.Text
        End Get
    End Property

    Private Sub frmGridSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Focus starts in the text box so the user can type straight away.
        txtSearch.Select()
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.Close()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmGridSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter 'lancer la recherche
                ' PerformClick reuses the OK handler, so Enter sets DialogResult exactly as a
                ' mouse click does.
                cmdOk.PerformClick()
            Case Keys.Escape
                cmdAnnuler.PerformClick()
        End Select
    End Sub

    Private Function GetCritereRecherche() As frmGridSearch.Recherche
        Dim rech As frmGridSearch.Recherche
        ' DataValue is lowered before matching, so "Commence" and "commence" both map to
        ' CommencePar.
        Select Case optOption.CheckedItem.DataValue.ToString.ToLower
            Case "commence"
                Return frmGridSearch.Recherche.CommencePar
            Case "contient"
                Return frmGridSearch.Recherche.Contient
        End Select
        ' Any other DataValue returns rech's default 0, which equals CommencePar.
        Return rech
    End Function
End Class
