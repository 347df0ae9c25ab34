''' <summary>
''' Rapport de fin de traitement : le texte (RTF) du rapport, sous un titre qui dit si le
''' traitement a réussi (Succes). AfficheRapport montre la fenêtre, modale sur demande ; appelé
''' depuis le thread d'un traitement, l'affichage passe par le thread des fenêtres.
''' </summary>
Public Class frmRapport
    Inherits PopupTS

    Private _Succes As Boolean = True
    Friend WithEvents rtbRapport As RichTextBox
    Friend WithEvents cmdFermer As Button

    Public Sub New()
        MyBase.New()
        rtbRapport = New RichTextBox
        cmdFermer = New Button
        Me.SuspendLayout()
        rtbRapport.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        rtbRapport.Location = New Point(12, 12)
        rtbRapport.ReadOnly = True
        rtbRapport.BackColor = Color.White
        rtbRapport.Size = New Size(536, 300)
        cmdFermer.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdFermer.DialogResult = DialogResult.OK
        cmdFermer.Location = New Point(468, 322)
        cmdFermer.Size = New Size(80, 26)
        cmdFermer.Text = "Fermer"
        Me.ClientSize = New Size(560, 358)
        Me.Controls.Add(rtbRapport)
        Me.Controls.Add(cmdFermer)
        Me.AcceptButton = cmdFermer
        Me.CancelButton = cmdFermer
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Rapport"
        Me.ResumeLayout(False)
        MajTitre()
    End Sub

    ''' <summary>Le traitement rapporté a réussi (titre « effectué » ou « erreurs »).</summary>
    Public Property Succes() As Boolean
        Get
            Return _Succes
        End Get
        Set(ByVal value As Boolean)
            _Succes = value
            MajTitre()
        End Set
    End Property

    Private Sub MajTitre()
        If _Succes Then
            Me.Titre = "Traitement effectué"
        Else
            Me.Titre = "Traitement terminé avec des erreurs"
        End If
    End Sub

    ''' <summary>Affiche le rapport (son texte RTF, ou un texte simple).</summary>
    Public Sub AfficheRapport(ByVal Rtf As String, Optional ByVal Modal As Boolean = False)
        Dim f As Form = FenetreDeReference()
        If Not f Is Nothing AndAlso f.InvokeRequired Then
            f.Invoke(New Action(Of String, Boolean)(AddressOf AfficheRapport), Rtf, Modal)
            Exit Sub
        End If
        If Rtf Is Nothing Then Rtf = ""
        If Rtf.StartsWith("{\rtf") Then rtbRapport.Rtf = Rtf Else rtbRapport.Text = Rtf
        If Modal Then
            Me.ShowDialog()
        Else
            Me.Show()
            Me.BringToFront()
        End If
    End Sub

    ''' <summary>Affiche un rapport (clsRapport) par son texte RTF.</summary>
    Public Sub AfficheRapport(ByVal Rapport As Object)
        AfficheRapport(CStr(Rapport.Rtf))
    End Sub

    ' La première fenêtre ouverte donne le thread des fenêtres.
    Private Function FenetreDeReference() As Form
        For Each f As Form In Application.OpenForms
            If Not f Is Me AndAlso f.IsHandleCreated Then Return f
        Next
        Return Nothing
    End Function

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

End Class
