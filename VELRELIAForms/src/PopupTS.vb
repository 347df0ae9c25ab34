Imports System.Threading

''' <summary>
''' Base des boîtes de dialogue : un bandeau en haut montre l'image (Image) et le titre (Titre)
''' de la boîte ; les contrôles des boîtes dérivées, placés par leur concepteur, sont décalés
''' sous le bandeau au chargement. Elle porte aussi les traitements longs (StartTraitement).
''' </summary>
Public Class PopupTS
    Inherits System.Windows.Forms.Form

    Private Const HAUTEUR_BANDEAU As Integer = 48

    Private WithEvents _Traitement As New GestionTraitement
    Private pnlBandeau As Panel
    Private picImage As PictureBox
    Private lblTitrePopup As Label
    Private _BandeauPlace As Boolean = False
    ' Composants des boîtes dérivées qui n'ont pas les leurs.
    Protected components As System.ComponentModel.IContainer

    Public Sub New()
        pnlBandeau = New Panel
        picImage = New PictureBox
        lblTitrePopup = New Label
        Me.SuspendLayout()
        pnlBandeau.BackColor = Color.White
        pnlBandeau.Dock = DockStyle.Top
        pnlBandeau.Height = HAUTEUR_BANDEAU
        pnlBandeau.Name = "pnlBandeau"
        picImage.Location = New Point(8, 4)
        picImage.Size = New Size(40, 40)
        picImage.SizeMode = PictureBoxSizeMode.Zoom
        lblTitrePopup.Location = New Point(56, 4)
        lblTitrePopup.Size = New Size(400, 40)
        lblTitrePopup.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        lblTitrePopup.Font = New Font("Tahoma", 12.0!, FontStyle.Bold)
        lblTitrePopup.ForeColor = Color.FromArgb(60, 114, 165)
        lblTitrePopup.TextAlign = ContentAlignment.MiddleLeft
        pnlBandeau.Controls.Add(picImage)
        pnlBandeau.Controls.Add(lblTitrePopup)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

#Region " Propriétés "

    ''' <summary>Titre affiché dans le bandeau de la boîte.</summary>
    Public Property Titre() As String
        Get
            Return lblTitrePopup.Text
        End Get
        Set(ByVal value As String)
            lblTitrePopup.Text = value
        End Set
    End Property

    ''' <summary>Image affichée dans le bandeau de la boîte.</summary>
    Public Property Image() As Image
        Get
            Return picImage.Image
        End Get
        Set(ByVal value As Image)
            picImage.Image = value
        End Set
    End Property

    ''' <summary>Vrai quand l'utilisateur a annulé le traitement en cours.</summary>
    Public Property TraitementAnnule() As Boolean
        Get
            Return _Traitement.Annule
        End Get
        Set(ByVal value As Boolean)
            _Traitement.Annule = value
        End Set
    End Property

#End Region

#Region " Traitements "

    ''' <summary>Lance Traitement sur un thread et attend sa fin (voir FormTS.StartTraitement).</summary>
    Public Sub StartTraitement(ByVal Traitement As ThreadStart, ByVal ProgressBar As Object)
        _Traitement.Lancer(Traitement, Nothing, False, ProgressBar)
    End Sub

    ''' <summary>Lance Traitement sur un thread avec son paramètre (voir FormTS.StartTraitement).</summary>
    Public Sub StartTraitement(ByVal Traitement As ParameterizedThreadStart, ByVal Parametre As Object, ByVal ProgressBar As Object)
        _Traitement.Lancer(Traitement, Parametre, True, ProgressBar)
    End Sub

    ''' <summary>Termine le traitement en cours.</summary>
    Public Sub StopTraitement()
        _Traitement.Arreter()
    End Sub

    ''' <summary>Le traitement en cours ne peut plus être annulé.</summary>
    Public Sub StopAnnulation()
        _Traitement.StopAnnulation()
    End Sub

#End Region

#Region " Bandeau "

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        PlacerBandeau()
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Agrandit la boîte de la hauteur du bandeau et décale dessous les contrôles placés par le
    ''' concepteur ; les contrôles ancrés en bas suivent d'eux-mêmes l'agrandissement.
    ''' </summary>
    Private Sub PlacerBandeau()
        If _BandeauPlace Then Exit Sub
        _BandeauPlace = True
        Me.SuspendLayout()
        Dim h As Integer = HAUTEUR_BANDEAU
        If Not Me.MaximumSize.IsEmpty Then Me.MaximumSize = New Size(Me.MaximumSize.Width, Me.MaximumSize.Height + h)
        If Not Me.MinimumSize.IsEmpty Then Me.MinimumSize = New Size(Me.MinimumSize.Width, Me.MinimumSize.Height + h)
        Me.ClientSize = New Size(Me.ClientSize.Width, Me.ClientSize.Height + h)
        For Each c As Control In Me.Controls
            If c.Dock = DockStyle.None AndAlso (c.Anchor And AnchorStyles.Top) = AnchorStyles.Top Then
                If (c.Anchor And AnchorStyles.Bottom) = AnchorStyles.Bottom Then
                    c.SetBounds(c.Left, c.Top + h, c.Width, Math.Max(0, c.Height - h))
                Else
                    c.Top += h
                End If
            End If
        Next
        ' Le bandeau est amarré le premier, au-dessus des contrôles amarrés de la boîte.
        Me.Controls.Add(pnlBandeau)
        Me.Controls.SetChildIndex(pnlBandeau, Me.Controls.Count - 1)
        lblTitrePopup.Width = Math.Max(0, Me.ClientSize.Width - lblTitrePopup.Left - 8)
        Me.ResumeLayout(True)
    End Sub

#End Region

End Class
