''' <summary>
''' Keeps an ordered list of TS_BoutonCafet buttons and turns each button's events into events of
''' the list itself, so a consumer subscribes once instead of once per button. Add and AddRange
''' attach the forwarding handlers, and RemoveAt and Clear detach them before a button leaves the
''' list. Click and ContextMenuClick report the clicked button's stored Index, while the mouse and
''' drag events pass the sender and arguments through unchanged. ContentChanged fires on every
''' insert or removal and when a subscribed button reports Changed.
''' </summary>
<Serializable()> _
Public Class ButtonsCafet
    Inherits CollectionBase

    Default ReadOnly Property Item(ByVal index As Integer) As TS_BoutonCafet
        Get
            ' TryCast gives Nothing instead of throwing if the stored element is not a
            ' TS_BoutonCafet, but an index outside 0 to Count-1 still throws from List.
            Return (TryCast(List(index), TS_BoutonCafet))
        End Get
    End Property

    Event ContentChanged As EventHandler

    Event Click(ByVal Index As Integer)
    Event ContextMenuClick(ByVal Index As Integer)
    Event MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
    Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    Event MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
    Event DragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
    Event DragOver(ByVal sender As Object, ByVal e As DragEventArgs)

    Public Sub Add(ByVal item As TS_BoutonCafet)
        ' List.Add runs OnInsertComplete, so ContentChanged is raised before the Index is set and
        ' before the handlers are attached.
        List.Add(item)
        ' Index is the button's position right after appending, e.g. the third button added to an
        ' empty list gets 2, and Click later forwards this number.
        item.Index = List.Count - 1
        AddHandler item.Click, AddressOf ItemClick
        AddHandler item.ContextMenuClick, AddressOf ItemContextMenuClick
        AddHandler item.MouseUp, AddressOf ItemMouseUp
        AddHandler item.MouseDown, AddressOf ItemMouseDown
        AddHandler item.MouseMove, AddressOf ItemMouseMove
        AddHandler item.DragDrop, AddressOf ItemDragDrop
        AddHandler item.DragOver, AddressOf ItemDragOver
        AddHandler item.Changed, AddressOf ItemChanged
    End Sub

    Public Sub AddRange(ByVal items() As TS_BoutonCafet)

        For n As Integer = 0 To items.Length - 1
            List.Add(items(n))
            items(n).Index = n
            AddHandler items(n).Click, AddressOf ItemClick
            AddHandler items(n).ContextMenuClick, AddressOf ItemContextMenuClick
            AddHandler items(n).MouseUp, AddressOf ItemMouseUp
            AddHandler items(n).MouseDown, AddressOf ItemMouseDown
            AddHandler items(n).DragDrop, AddressOf ItemDragDrop
            AddHandler items(n).MouseMove, AddressOf ItemMouseMove
            AddHandler items(n).DragOver, AddressOf ItemDragOver
        Next
        If items.Length > 0 Then AddHandler items(0).Changed, AddressOf ItemChanged
    End Sub

    Public Sub RemoveAt(ByVal index As Integer)
        Dim b As TS_BoutonCafet
        ' Handlers are removed before List.Remove so the removed button can no longer raise this
        ' collection's events.
        b = Item(index)
        RemoveHandler b.Changed, AddressOf ItemChanged
        RemoveHandler b.Click, AddressOf ItemClick
        RemoveHandler b.ContextMenuClick, AddressOf ItemContextMenuClick
        RemoveHandler b.MouseUp, AddressOf ItemMouseUp
        RemoveHandler b.MouseDown, AddressOf ItemMouseDown
        RemoveHandler b.MouseMove, AddressOf ItemMouseMove
        RemoveHandler b.DragDrop, AddressOf ItemDragDrop
        RemoveHandler b.DragOver, AddressOf ItemDragOver
        List.Remove(b)
    End Sub


    Public Sub Clear()
        ' Count is read first because each RemoveAt shrinks it, and removing at position 0
        ' repeatedly empties the list while detaching every handler.
        Dim n As Integer = Me.Count
        For i As Integer = 0 To n - 1
            RemoveAt(0)
        Next
    End Sub

    Private Sub ItemChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ContentChanged(Me, New EventArgs)
    End Sub

    Private Sub ItemClick(ByVal sender As Object, ByVal e As EventArgs)
        ' sender.Index is resolved late-bound at run time, so the sender must expose an Index
        ' member.
        RaiseEvent Click(sender.Index)
    End Sub

    Private Sub ItemMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent MouseUp(sender, e)
    End Sub

    Private Sub ItemMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent MouseDown(sender, e)
    End Sub

    Private Sub ItemMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent MouseMove(sender, e)
    End Sub
    Private Sub ItemDragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
        RaiseEvent DragDrop(sender, e)
    End Sub

    Private Sub ItemDragOver(ByVal sender As Object, ByVal e As DragEventArgs)
        RaiseEvent DragOver(sender, e)
    End Sub

    Private Sub ItemContextMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ContextMenuClick(sender.Index)
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnInsertComplete(index, value)
        ' This runs for each single insert through List, so AddRange raises ContentChanged once
        ' per element.
        RaiseEvent ContentChanged(Me, New EventArgs)
    End Sub


    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnRemoveComplete(index, value)
        RaiseEvent ContentChanged(Me, New EventArgs)
    End Sub


End Class
