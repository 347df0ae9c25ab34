''' <summary>
''' Wraps an inner button named bouton in a reusable control: Text, Font, Enabled, ImageSize and
''' Appearance all read and write bouton directly, and bouton's clicks come back out as the
''' control's own Click event. The tooltip is stored in a field and also attached to bouton.
''' AccesBoutons turns the lock image on or off from an authorization check on a given right.
''' </summary>
Public Class TS_Bouton
    Public Event Click(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Consumers subscribe to TS_Bouton.Click, not to bouton; the sender passed on is still the
    ''' inner button, not this wrapper.
    ''' </summary>
    Private Sub bouton_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles bouton.Click
        ' Call the handler for a click from another class 
        ' using RaiseEvent.
        RaiseEvent Click(sender, e)
    End Sub
    Public Property Appearance() As Infragistics.Win.Appearance
        Get
            Return bouton.Appearance
        End Get
        Set(ByVal value As Infragistics.Win.Appearance)
            bouton.Appearance = value
        End Set
    End Property
    ''' <summary>
    ''' Overloads hides the inherited Enabled, so this reads and sets only bouton's state and leaves
    ''' the container itself enabled.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible), _
     System.ComponentModel.Browsable(True)> _
    Public Overloads Property Enabled() As Boolean
        Get
            Return Me.bouton.Enabled
        End Get
        Set(ByVal Value As Boolean)
            Me.bouton.Enabled = Value
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible), _
     System.ComponentModel.Browsable(True)> _
    Public Overrides Property Font() As System.Drawing.Font
        Get
            Return Me.bouton.Font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            Me.bouton.Font = Value
        End Set
    End Property
    Public Overloads Property ImageSize() As System.Drawing.Size
        Get
            Return Me.bouton.ImageSize
        End Get
        Set(ByVal Value As System.Drawing.Size)
            Me.bouton.ImageSize = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            Return Me.bouton.Text
        End Get
        Set(ByVal Value As String)
            Me.bouton.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Browsable(False) hides this from the property grid; the getter returns the cached field, not
    ''' what ToolTip currently holds.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property UltraToolTipInfo() As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        Get
            Return (Me._UltraToolTipInfo)
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo)
            Me._UltraToolTipInfo = Value
            ' The tooltip is tied to bouton rather than the container, so it appears while
            ' hovering the inner button.
            Me.ToolTip.SetUltraToolTip(Me.bouton, Value)
        End Set
    End Property
    Private _UltraToolTipInfo As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo

    Public Sub AccesBoutons(ByVal Droit As Global.VELRELIA.Global.Droit)
        ' The lock image is visible exactly when AccesControl returns False for this right and
        ' button.
        Me.imgLock.Visible = Not Global.VELRELIA.Global.Autorisation.AccesControl(Droit, Me.bouton)
    End Sub
    ''' <summary>
    ''' Clicks bouton in code, which goes through bouton_Click and raises this control's Click event
    ''' just like a user click.
    ''' </summary>
    Public Sub PerformClick() 'Run action bouton when event click occured in another class
        Me.bouton.PerformClick()
    End Sub
End Class
