''' <summary>One option per meal usage of a list (Liste.ListeUsage): Valeur is the chosen usage's value.</summary>
Public Class TS_OptUsage
    Inherits System.Windows.Forms.Panel

    Public Event ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Public Sub Init()
        Init(VELRELIA.[Global].Liste.ListeUsage(VELRELIA.[Global].Appli.Self))
    End Sub

    Public Sub Init(ByVal ListeUsage As Infragistics.Win.ValueList)
        Me.Controls.Clear()
        Dim Y As Integer = 0
        For Each Item As Infragistics.Win.ValueListItem In ListeUsage.ValueListItems
            Dim opt As New System.Windows.Forms.RadioButton
            opt.Text = Item.DisplayText
            opt.Tag = Item.DataValue
            opt.AutoSize = True
            opt.Location = New System.Drawing.Point(0, Y)
            AddHandler opt.CheckedChanged, AddressOf opt_CheckedChanged
            Me.Controls.Add(opt)
            Y += opt.PreferredSize.Height + 5
        Next
        If Me.Controls.Count > 0 Then CType(Me.Controls(0), System.Windows.Forms.RadioButton).Checked = True
    End Sub

    Private Sub opt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CType(sender, System.Windows.Forms.RadioButton).Checked Then RaiseEvent ValueChanged(Me, e)
    End Sub

    Public Property Valeur() As String
        Get
            For Each opt As System.Windows.Forms.RadioButton In Me.Controls
                If opt.Checked Then Return CStr(CInt(opt.Tag))
            Next
            Return ""
        End Get
        Set(ByVal Value As String)
            For Each opt As System.Windows.Forms.RadioButton In Me.Controls
                opt.Checked = (CStr(CInt(opt.Tag)) = Value)
            Next
        End Set
    End Property

End Class
