''' <summary>
''' Popup that asks the user to choose a host through the IdentiteHote selector and passes its
''' identifiers back to the caller. On load it shows a placeholder silhouette and initialises the
''' selector. OK closes the form with DialogResult.OK only once a host id of at least 1 is selected;
''' after that the caller reads Etab_Id, Hote_EleCom and Hote_Id.
''' </summary>
Public Class frmCMC7Inconnu : Inherits VELRELIA.Forms.PopupTS
#Region "Constructeurs"
#End Region
#Region "Propriétés Evènements"
#End Region
#Region "Propriétés identité"
    Public ReadOnly Property Etab_Id() As Integer
        Get
            Return IdentiteHote.Etab_Id
        End Get
    End Property
    Public ReadOnly Property Hote_EleCom() As VELRELIA.Global.TypeHote
        Get
            Return IdentiteHote.Hote_EleCom
        End Get
    End Property
    Public ReadOnly Property Hote_Id() As Integer
        Get
            Return IdentiteHote.Hote_Id
        End Get
    End Property
#End Region
#Region "Propriétés"
    Public WriteOnly Property NumeroCheque() As String
        Set(ByVal value As String)
            ' Each assignment appends to the current title, so setting it twice adds the number
            ' twice.
            Me.Text += " n°" & value
        End Set
    End Property
#End Region
#Region "Evènements"
    Private Sub frmCMC7Inconnu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.silouetteinconnu.jpg")
        ' Initialising here puts the selector in its starting state before the user can pick a
        ' host.
        IdentiteHote.Init()
    End Sub
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Any id below 1 counts as no selection, and the form stays open.
        If IdentiteHote.Hote_Id < 1 Then
            MessageBox.Show("Veuillez sélectionner un hôte.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            IdentiteHote.Focus()
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
#End Region
#Region "Fonctions"
#End Region
End Class
