''' <summary>
''' One check box per meal usage of a list (Liste.ListeUsage): Valeur is the checked usages'
''' values separated by ',', ValeurToText their texts, AllValeurs tells that all are checked.
''' </summary>
Public Class TS_ChkUsage
    Inherits System.Windows.Forms.Panel

    Public Event CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ''' <summary>Space between two boxes.</summary>
    Public Property Interval As Integer = 5

    Public Sub Init()
        Init(VELRELIA.[Global].Liste.ListeUsage(VELRELIA.[Global].Appli.Self))
    End Sub

    Public Sub Init(ByVal ListeUsage As Infragistics.Win.ValueList)
        Me.Controls.Clear()
        Dim Y As Integer = 0
        For Each Item As Infragistics.Win.ValueListItem In ListeUsage.ValueListItems
            ' 0 is the "all usages" entry of the lists; all boxes unchecked say the same.
            If CInt(Item.DataValue) = 0 Then Continue For
            Dim chk As New System.Windows.Forms.CheckBox
            chk.Text = Item.DisplayText
            chk.Tag = Item.DataValue
            chk.AutoSize = True
            chk.Location = New System.Drawing.Point(0, Y)
            AddHandler chk.CheckedChanged, AddressOf chk_CheckedChanged
            Me.Controls.Add(chk)
            Y += chk.PreferredSize.Height + Interval
        Next
    End Sub

    Private Sub chk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent CheckedChanged(Me, e)
    End Sub

    Public Property Valeur() As String
        Get
            Dim Liste As New List(Of String)
            For Each chk As System.Windows.Forms.CheckBox In Me.Controls
                If chk.Checked Then Liste.Add(CStr(CInt(chk.Tag)))
            Next
            Return String.Join(",", Liste)
        End Get
        Set(ByVal Value As String)
            Dim Liste As New List(Of String)(If(Value, "").Split(","c))
            For Each chk As System.Windows.Forms.CheckBox In Me.Controls
                chk.Checked = Liste.Contains(CStr(CInt(chk.Tag)))
            Next
        End Set
    End Property

    Public ReadOnly Property ValeurToText() As String
        Get
            Dim Liste As New List(Of String)
            For Each chk As System.Windows.Forms.CheckBox In Me.Controls
                If chk.Checked Then Liste.Add(chk.Text)
            Next
            Return String.Join(", ", Liste)
        End Get
    End Property

    Public ReadOnly Property AllValeurs() As Boolean
        Get
            For Each chk As System.Windows.Forms.CheckBox In Me.Controls
                If Not chk.Checked Then Return False
            Next
            Return True
        End Get
    End Property

End Class
