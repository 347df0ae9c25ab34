' Wraps a combo box as a printer selector in which an item's index is the printer value and its
' display text is the printer type. TypeImprimante and ValueImprimante push a selection into the
' combo. The combo's ValueChanged handler copies the text and index back into both fields and
' re-raises the change as this control's ValueChanged event. IconeVisible shows or hides the icon
' image.
Imports Infragistics.Win.UltraWinEditors
Imports System.Drawing

Public Class TS_ImprimanteTicket

    Private _TypeImprimante As String = "Aucune"
    Private _IconeVisible As Boolean = True

    Private _ValueImprimante As Integer = 0

    Public Sub New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

    Public Delegate Sub ValueChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ValueChanged As ValueChangedEventHandler

#Region " Propriétés "

    Public Property TypeImprimante() As String
        Get
            Return _TypeImprimante
        End Get
        Set(ByVal value As String)
            'Il faut vérifier que la valeur de ce type est bien existante dans la liste
            Dim i As Integer
            For i = 0 To Me.cboImprimanteTicket.Items.Count - 1
                ' The match ignores case, and the caller's string is stored rather than the item's
                ' own text.
                If (value.ToUpper = cboImprimanteTicket.Items(i).DisplayText.ToUpper) Then
                    _TypeImprimante = value
                    cboImprimanteTicket.Value = i
                    Exit Property
                End If
            Next
            ' With no match, the combo goes back to the last stored index and takes its text, so
            ' an unknown type keeps the previous printer.
            cboImprimanteTicket.Value = _ValueImprimante
            _TypeImprimante = Me.cboImprimanteTicket.Text
        End Set
    End Property

    Public Property ValueImprimante() As Integer
        Get
            Return _ValueImprimante
        End Get
        Set(ByVal value As Integer)
            ' With three items, 5 is above the last index 2 and becomes 0.
            If value > Me.cboImprimanteTicket.Items.Count - 1 Then
                value = 0
            End If
            cboImprimanteTicket.Value = value
            _ValueImprimante = value
        End Set
    End Property

    Public Property IconeVisible() As Boolean
        Get
            Return _IconeVisible
        End Get
        Set(ByVal value As Boolean)
            _IconeVisible = value
            imgIcone.Visible = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The fields are refreshed before the event is raised, so listeners read the new type and
    ''' value; the combo is passed on as sender.
    ''' </summary>
    Private Sub cboImprimanteTicket_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboImprimanteTicket.ValueChanged
        _TypeImprimante = Me.cboImprimanteTicket.Text
        _ValueImprimante = CInt(cboImprimanteTicket.Value)
        'Generation de l'evenement
        RaiseEvent ValueChanged(sender, e)
    End Sub
End Class
