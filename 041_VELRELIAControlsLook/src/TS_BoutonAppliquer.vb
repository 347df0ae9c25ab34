''' <summary>
''' A user control that wraps an apply button and a lock label, and exposes the button's caption and
''' clicks as its own. Clicks on the inner button are raised again as this control's Click event.
''' Visible changes are routed to the control's owning thread. AccesBoutons passes the button to an
''' access check and shows the lock label when that check fails.
''' </summary>
Public Class TS_BoutonAppliquer

#Region "Property"

    <System.ComponentModel.Browsable(True)> _
    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            SetVisible(Value)
        End Set
    End Property

    Public Delegate Sub SetVisibleCallback(ByVal Value As Boolean)
    ''' <summary>
    ''' If called from another thread, the method calls itself again through Invoke, so the base
    ''' Visible is set only on the thread that owns the control.
    ''' </summary>
    Private Sub SetVisible(ByVal Value As Boolean)
        If Me.InvokeRequired = True Then
            Dim d As New SetVisibleCallback(AddressOf SetVisible)
            Me.Invoke(d, New Object() {Value})
        Else
            MyBase.Visible = Value
        End If
    End Sub

    <System.ComponentModel.Browsable(True)> _
    Public Property SetText() As String
        Get
            Return Me.cmdAppliquer.Text
        End Get
        Set(ByVal Value As String)
            Me.cmdAppliquer.Text = Value
        End Set
    End Property
#End Region

#Region "Contructeur"

    Public Sub New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

#End Region

#Region "Event"

    Public Event Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Private Sub TS_BoutonAppliquer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblLock.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.lock_ctrl.png")
    End Sub

    Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        ' The sender passed on is the inner button, not this control.
        RaiseEvent Click(sender, e)
    End Sub

#End Region

#Region "PerformClick"
    Public Shadows Sub PerformClick()
        Me.cmdAppliquer.PerformClick()
    End Sub
#End Region

#Region "Fonction"

    Public Overloads Sub AccesBoutons(ByVal Droit As VELRELIA.[Global].Droit)
        ' The lock label is shown exactly when AccesControl returns False for this right and
        ' button.
        lblLock.Visible = Not VELRELIA.[Global].Autorisation.AccesControl(Droit, cmdAppliquer)
    End Sub

#End Region

End Class
