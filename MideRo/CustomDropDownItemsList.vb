''' <summary>
''' Routes items added through this collection into the held split button's DropDownItems rather
''' than into this collection, then raises ItemAdded. Because Add is Shadows, a call made through a
''' ToolStripItemCollection reference bypasses it.
''' </summary>
Public Class CustomDropDownItemsList
    Inherits ToolStripItemCollection


    Private list As ToolStripSplitButton

    Public Sub New(ByVal owner As ToolStrip, ByVal values() As ToolStripItem, ByVal col As ToolStripSplitButton)
        MyBase.New(owner, values)
        list = col
    End Sub

    Public Event ItemAdded(ByVal sender As Object, ByVal item As ToolStripItem)

    Public Shadows Sub Add(ByVal value As ToolStripItem)
        list.DropDownItems.Add(value)
        Me.OnItemAdded(value)
    End Sub

    Protected Overridable Sub OnItemAdded(ByVal item As ToolStripItem)
        RaiseEvent ItemAdded(Me, item)
    End Sub

End Class
