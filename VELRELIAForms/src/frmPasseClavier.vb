''' <summary>
''' Mot de passe qui déverrouille le clavier d'une borne : PassWordValide est levé quand le mot
''' saisi est PassWord. Avec ClavierVisuel, un pavé de touches à l'écran permet la saisie
''' sans clavier.
''' </summary>
Public Class frmPasseClavier
    Inherits PopupTS

    ''' <summary>Levé quand le mot de passe saisi est le bon.</summary>
    Public Event PassWordValide()

    Private _PassWord As String = ""

    Friend WithEvents txtPasse As TextBox
    Friend WithEvents pnlClavier As FlowLayoutPanel
    Friend WithEvents cmdOk As Button
    Friend WithEvents cmdAnnuler As Button

    Public Sub New()
        MyBase.New()
        txtPasse = New TextBox
        pnlClavier = New FlowLayoutPanel
        cmdOk = New Button
        cmdAnnuler = New Button
        Me.SuspendLayout()
        txtPasse.Location = New Point(12, 12)
        txtPasse.Size = New Size(216, 20)
        txtPasse.PasswordChar = "*"c
        pnlClavier.Location = New Point(12, 40)
        pnlClavier.Size = New Size(216, 176)
        pnlClavier.Visible = False
        For Each Touche As String In New String() {"7", "8", "9", "4", "5", "6", "1", "2", "3", "C", "0", "<"}
            Dim b As New Button With {.Text = Touche, .Size = New Size(64, 38), .TabStop = False}
            AddHandler b.Click, AddressOf Touche_Click
            pnlClavier.Controls.Add(b)
        Next
        cmdOk.Location = New Point(56, 224)
        cmdOk.Size = New Size(80, 26)
        cmdOk.Text = "OK"
        cmdAnnuler.DialogResult = DialogResult.Cancel
        cmdAnnuler.Location = New Point(148, 224)
        cmdAnnuler.Size = New Size(80, 26)
        cmdAnnuler.Text = "Annuler"
        Me.ClientSize = New Size(240, 260)
        Me.Controls.AddRange(New Control() {txtPasse, pnlClavier, cmdOk, cmdAnnuler})
        Me.AcceptButton = cmdOk
        Me.CancelButton = cmdAnnuler
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Clavier verrouillé"
        Me.Titre = "Mot de passe"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>Le mot de passe attendu.</summary>
    Public Property PassWord() As String
        Get
            Return _PassWord
        End Get
        Set(ByVal value As String)
            _PassWord = IIf(value Is Nothing, "", value)
        End Set
    End Property

    ''' <summary>Montre le pavé de touches à l'écran.</summary>
    Public Property ClavierVisuel() As Boolean
        Get
            Return pnlClavier.Visible
        End Get
        Set(ByVal value As Boolean)
            pnlClavier.Visible = value
        End Set
    End Property

    Private Sub Touche_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select Case CType(sender, Button).Text
            Case "C" : txtPasse.Clear()
            Case "<" : If txtPasse.TextLength > 0 Then txtPasse.Text = txtPasse.Text.Substring(0, txtPasse.TextLength - 1)
            Case Else : txtPasse.AppendText(CType(sender, Button).Text)
        End Select
        txtPasse.Focus()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        If txtPasse.Text = _PassWord Then
            txtPasse.Clear()
            RaiseEvent PassWordValide()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            txtPasse.Clear()
            MessageBox.Show("Mot de passe incorrect.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPasse.Focus()
        End If
    End Sub

    Private Sub frmPasseClavier_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        txtPasse.Clear()
        txtPasse.Focus()
    End Sub

End Class
