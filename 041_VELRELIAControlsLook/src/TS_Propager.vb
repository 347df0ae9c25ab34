''' <summary>
''' A check box with a small "Propager" link beside it: the link raises PropagerClick with the
''' box's place on screen, where the screen opens its spreading of the setting to other hosts.
''' </summary>
Public Class TS_CheckPropager
    Inherits System.Windows.Forms.CheckBox

    Public Event PropagerClick(ByVal sender As Object, ByVal rec As System.Drawing.Rectangle)

    Private WithEvents lnkPropager As System.Windows.Forms.LinkLabel

    Public Sub New()
        lnkPropager = New System.Windows.Forms.LinkLabel With {.Text = "»", .AutoSize = True, .Dock = System.Windows.Forms.DockStyle.Right}
        Me.Controls.Add(lnkPropager)
    End Sub

    Private Sub lnkPropager_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPropager.LinkClicked
        RaiseEvent PropagerClick(Me, Me.RectangleToScreen(Me.ClientRectangle))
    End Sub

End Class

''' <summary>The "Propager" link of the screens, locked by the user's right (AccesBoutons).</summary>
Public Class TS_LinkPropager
    Inherits System.Windows.Forms.LinkLabel

    Private ToolTip As New System.Windows.Forms.ToolTip

    Public Sub New()
        Me.Text = "Propager"
        Me.AutoSize = True
    End Sub

    Public Property ToolTipText() As String
        Get
            Return ToolTip.GetToolTip(Me)
        End Get
        Set(ByVal Value As String)
            ToolTip.SetToolTip(Me, Value)
        End Set
    End Property

    Public Sub AccesBoutons(ByVal Droit As VELRELIA.[Global].Droit)
        VELRELIA.[Global].Autorisation.AccesControl(Droit, Me)
    End Sub

End Class
