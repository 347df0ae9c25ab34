''' <summary>
''' A host's tile of the trombinoscope (TSGlobal frmPhoto): photo, name and card number. A click
''' on the photo picks an image file, the context menu deletes the photo; both raise SelectPhoto,
''' and the caller saves the choice and sets Photo (the file shown, "" for none).
''' </summary>
Public Class TS_PhotoHote
    Inherits System.Windows.Forms.UserControl

    Public Event SelectPhoto(ByVal sender As Object, ByVal e As SelectPhotoEventArgs)

    Private WithEvents picPhoto As New System.Windows.Forms.PictureBox
    Private lblNom As New System.Windows.Forms.Label
    Private WithEvents mnuSupprimer As New System.Windows.Forms.ToolStripMenuItem("Supprimer la photo")
    Private _EleNom As String = ""
    Private _ElePre As String = ""
    Private _Carte As String = ""
    Private _Photo As String = ""

    Public Property Hote_Id As Integer

    Public Sub New()
        Me.Size = New System.Drawing.Size(100, 140)
        picPhoto.SetBounds(0, 0, 100, 110)
        picPhoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        picPhoto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        picPhoto.Cursor = System.Windows.Forms.Cursors.Hand
        picPhoto.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip
        picPhoto.ContextMenuStrip.Items.Add(mnuSupprimer)
        lblNom.SetBounds(0, 110, 100, 30)
        lblNom.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Controls.Add(picPhoto)
        Me.Controls.Add(lblNom)
    End Sub

    Public Property EleNom As String
        Get
            Return _EleNom
        End Get
        Set(ByVal value As String)
            _EleNom = value
            AfficheNom()
        End Set
    End Property

    Public Property ElePre As String
        Get
            Return _ElePre
        End Get
        Set(ByVal value As String)
            _ElePre = value
            AfficheNom()
        End Set
    End Property

    Public Property Carte As String
        Get
            Return _Carte
        End Get
        Set(ByVal value As String)
            _Carte = value
            AfficheNom()
        End Set
    End Property

    ''' <summary>The photo's file; "" or a file that can't be read shows no photo.</summary>
    Public Property Photo As String
        Get
            Return _Photo
        End Get
        Set(ByVal value As String)
            _Photo = value
            picPhoto.Image = Nothing
            If value <> "" AndAlso System.IO.File.Exists(value) Then
                Try
                    ' Read through a copy so the file stays free to be replaced.
                    picPhoto.Image = System.Drawing.Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(value)))
                Catch ex As Exception
                    picPhoto.Image = Nothing
                End Try
            End If
        End Set
    End Property

    Private Sub AfficheNom()
        lblNom.Text = _EleNom & " " & _ElePre & vbCrLf & _Carte
    End Sub

    Private Sub picPhoto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPhoto.Click
        If CType(e, System.Windows.Forms.MouseEventArgs).Button <> System.Windows.Forms.MouseButtons.Left Then Exit Sub
        Using dlg As New System.Windows.Forms.OpenFileDialog
            dlg.Filter = "Images|*.jpg;*.jpeg;*.bmp;*.gif;*.png|Tous les fichiers|*.*"
            If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                RaiseEvent SelectPhoto(Me, New SelectPhotoEventArgs(Hote_Id, dlg.FileName, False))
            End If
        End Using
    End Sub

    Private Sub mnuSupprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSupprimer.Click
        RaiseEvent SelectPhoto(Me, New SelectPhotoEventArgs(Hote_Id, "", True))
    End Sub

End Class

''' <summary>The host of the tile, the file chosen, or DeletePhoto when the photo is to be removed.</summary>
Public Class SelectPhotoEventArgs
    Inherits System.EventArgs

    Public ReadOnly Hote_Id As Integer
    Public ReadOnly FileName As String
    Public ReadOnly DeletePhoto As Boolean

    Public Sub New(ByVal Hote_Id As Integer, ByVal FileName As String, ByVal DeletePhoto As Boolean)
        Me.Hote_Id = Hote_Id
        Me.FileName = FileName
        Me.DeletePhoto = DeletePhoto
    End Sub

End Class
