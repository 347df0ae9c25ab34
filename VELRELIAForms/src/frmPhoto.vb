''' <summary>
''' Choix de la photo d'un hôte (ou de plusieurs photos avec MultiPhotos) : l'image est
''' cherchée dans Repertoire et montrée avant d'être retenue ; OK rend son chemin dans Fichier.
''' </summary>
Public Class frmPhoto
    Inherits PopupTS

    Private _Fichiers As String() = New String() {}
    Private _Repertoire As String = ""
    Private _Nom As String = ""

    Friend WithEvents picPhoto As PictureBox
    Friend WithEvents cmdParcourir As Button
    Friend WithEvents cmdOk As Button
    Friend WithEvents cmdAnnuler As Button
    Private lblFichier As Label

    Public Sub New()
        MyBase.New()
        picPhoto = New PictureBox
        lblFichier = New Label
        cmdParcourir = New Button
        cmdOk = New Button
        cmdAnnuler = New Button
        Me.SuspendLayout()
        picPhoto.BorderStyle = BorderStyle.FixedSingle
        picPhoto.Location = New Point(12, 12)
        picPhoto.Size = New Size(180, 220)
        picPhoto.SizeMode = PictureBoxSizeMode.Zoom
        lblFichier.Location = New Point(204, 12)
        lblFichier.Size = New Size(200, 60)
        cmdParcourir.Location = New Point(204, 80)
        cmdParcourir.Size = New Size(110, 26)
        cmdParcourir.Text = "Parcourir..."
        cmdOk.Enabled = False
        cmdOk.Location = New Point(232, 206)
        cmdOk.Size = New Size(80, 26)
        cmdOk.Text = "OK"
        cmdAnnuler.DialogResult = DialogResult.Cancel
        cmdAnnuler.Location = New Point(324, 206)
        cmdAnnuler.Size = New Size(80, 26)
        cmdAnnuler.Text = "Annuler"
        Me.ClientSize = New Size(416, 244)
        Me.Controls.AddRange(New Control() {picPhoto, lblFichier, cmdParcourir, cmdOk, cmdAnnuler})
        Me.AcceptButton = cmdOk
        Me.CancelButton = cmdAnnuler
        Me.Text = "Photo"
        Me.Titre = "Intégration d'une photo"
        Me.ResumeLayout(False)
    End Sub

#Region " Propriétés "

    ''' <summary>Plusieurs photos peuvent être choisies à la fois.</summary>
    Public Property MultiPhotos() As Boolean
        Get
            Return _MultiPhotos
        End Get
        Set(ByVal value As Boolean)
            _MultiPhotos = value
        End Set
    End Property
    Private _MultiPhotos As Boolean = True

    ''' <summary>Répertoire où les photos sont cherchées.</summary>
    Public Property Repertoire() As String
        Get
            Return _Repertoire
        End Get
        Set(ByVal value As String)
            _Repertoire = IIf(value Is Nothing, "", value)
        End Set
    End Property

    ''' <summary>Nom de l'hôte dont la photo est choisie.</summary>
    Public Property Nom() As String
        Get
            Return _Nom
        End Get
        Set(ByVal value As String)
            _Nom = IIf(value Is Nothing, "", value)
            Me.Titre = IIf(_Nom = "", "Intégration d'une photo", "Photo de " & _Nom)
        End Set
    End Property

    ''' <summary>Chemin de la photo retenue (la première, avec MultiPhotos).</summary>
    Public ReadOnly Property Fichier() As String
        Get
            Return IIf(_Fichiers.Length = 0, "", _Fichiers(0))
        End Get
    End Property

#End Region

#Region " Evènements "

    Private Sub cmdParcourir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdParcourir.Click
        Using dlg As New OpenFileDialog
            dlg.Filter = "Images (*.jpg;*.jpeg;*.bmp;*.png;*.gif)|*.jpg;*.jpeg;*.bmp;*.png;*.gif|Tous les fichiers (*.*)|*.*"
            dlg.Multiselect = _MultiPhotos
            If _Repertoire <> "" AndAlso System.IO.Directory.Exists(_Repertoire) Then dlg.InitialDirectory = _Repertoire
            If dlg.ShowDialog(Me) = DialogResult.OK Then Choisir(dlg.FileNames)
        End Using
    End Sub

    ' Montre la photo choisie ; une image illisible est refusée.
    Private Sub Choisir(ByVal Fichiers As String())
        If Not picPhoto.Image Is Nothing Then picPhoto.Image.Dispose()
        picPhoto.Image = Nothing
        _Fichiers = New String() {}
        If Fichiers.Length > 0 Then
            Try
                Using img As Image = Image.FromFile(Fichiers(0))
                    picPhoto.Image = New Bitmap(img)
                End Using
                _Fichiers = Fichiers
            Catch ex As Exception
                MessageBox.Show("Le fichier " & Fichiers(0) & " n'est pas une image valide.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
        lblFichier.Text = String.Join(vbCrLf, _Fichiers.Select(Function(f) System.IO.Path.GetFileName(f)))
        cmdOk.Enabled = _Fichiers.Length > 0
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
