''' <summary>
''' Choix de la destination d'une impression : tout de suite sur l'imprimante (Immediate), par
''' la centrale (Centrale), sur l'imprimante ticket ou thermique, l'imprimante de bureau, un
''' fichier ou un PDF. Avec AfficheOptions, le nombre d'exemplaires et le numéro du reçu sont
''' saisis aussi. TypeEdition vaut 0 quand la boîte est fermée sans choix.
''' </summary>
Public Class frmImpression
    Inherits PopupTS

    Public Enum Edition
        Immediate = 1
        Centrale = 2
        Ticket = 3
        Thermique = 4
        Bureau = 5
        Fichier = 6
        Pdf = 7
    End Enum

    Private Shared ReadOnly Libelles As String() = {"", "Imprimer immédiatement", "Imprimer par la centrale", "Imprimante ticket", "Imprimante thermique", "Imprimante de bureau", "Fichier", "PDF"}

    Private _TypeEdition As Edition = 0
    Private _Options As New Dictionary(Of Edition, RadioButton)
    Private grpOptions As GroupBox
    Private numNbCopies As NumericUpDown
    Private numNumTicket As NumericUpDown
    Friend WithEvents cmdOk As Button
    Friend WithEvents cmdAnnuler As Button

    Public Sub New()
        MyBase.New()
        grpOptions = New GroupBox
        numNbCopies = New NumericUpDown
        numNumTicket = New NumericUpDown
        cmdOk = New Button
        cmdAnnuler = New Button
        Me.SuspendLayout()
        Dim y As Integer = 8
        For Each e As Edition In [Enum].GetValues(GetType(Edition))
            Dim opt As New RadioButton With {.Text = Libelles(e), .Location = New Point(16, y), .Size = New Size(200, 20), .Tag = e}
            _Options.Add(e, opt)
            Me.Controls.Add(opt)
            y += 22
        Next
        grpOptions.Location = New Point(228, 4)
        grpOptions.Size = New Size(180, 96)
        grpOptions.Text = "Options"
        grpOptions.Visible = False
        grpOptions.Controls.Add(New Label With {.Text = "Exemplaires", .Location = New Point(8, 24), .Size = New Size(80, 20)})
        numNbCopies.Location = New Point(96, 22)
        numNbCopies.Size = New Size(70, 20)
        numNbCopies.Minimum = 0
        numNbCopies.Maximum = 99
        numNbCopies.Value = 1
        grpOptions.Controls.Add(numNbCopies)
        grpOptions.Controls.Add(New Label With {.Text = "N° du reçu", .Location = New Point(8, 56), .Size = New Size(80, 20)})
        numNumTicket.Location = New Point(96, 54)
        numNumTicket.Size = New Size(70, 20)
        numNumTicket.Maximum = 99999999
        grpOptions.Controls.Add(numNumTicket)
        cmdOk.Location = New Point(236, y - 26)
        cmdOk.Size = New Size(80, 26)
        cmdOk.Text = "OK"
        cmdAnnuler.DialogResult = DialogResult.Cancel
        cmdAnnuler.Location = New Point(328, y - 26)
        cmdAnnuler.Size = New Size(80, 26)
        cmdAnnuler.Text = "Annuler"
        Me.ClientSize = New Size(420, y + 8)
        Me.Controls.Add(grpOptions)
        Me.Controls.Add(cmdOk)
        Me.Controls.Add(cmdAnnuler)
        Me.AcceptButton = cmdOk
        Me.CancelButton = cmdAnnuler
        Me.Text = "Impression"
        Me.Titre = "Choix de l'impression"
        Me.ResumeLayout(False)
        _Options(Edition.Immediate).Checked = True
    End Sub

#Region " Propriétés "

    ''' <summary>Montre les options : nombre d'exemplaires et numéro du reçu.</summary>
    Public Property AfficheOptions() As Boolean
        Get
            Return grpOptions.Visible
        End Get
        Set(ByVal value As Boolean)
            grpOptions.Visible = value
        End Set
    End Property

    ''' <summary>La destination proposée à l'ouverture.</summary>
    Public Property DefaultPrinter() As Edition
        Get
            Return _Options.First(Function(o) o.Value.Checked).Key
        End Get
        Set(ByVal value As Edition)
            _Options(value).Checked = True
        End Set
    End Property

    ''' <summary>La destination choisie (0 si la boîte est fermée sans choix).</summary>
    Public ReadOnly Property TypeEdition() As Edition
        Get
            Return _TypeEdition
        End Get
    End Property

    ''' <summary>Nombre d'exemplaires à imprimer.</summary>
    Public Property NbCopies() As Integer
        Get
            Return CInt(numNbCopies.Value)
        End Get
        Set(ByVal value As Integer)
            numNbCopies.Value = Math.Max(numNbCopies.Minimum, Math.Min(numNbCopies.Maximum, value))
        End Set
    End Property

    ''' <summary>Numéro du reçu imprimé (0 : sans numéro).</summary>
    Public ReadOnly Property NumTicket() As Integer
        Get
            Return CInt(numNumTicket.Value)
        End Get
    End Property

#End Region

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        _TypeEdition = DefaultPrinter
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
