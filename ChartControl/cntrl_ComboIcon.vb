''' <summary>
''' Owner-drawn combo box that shows each ComboBoxIconItem as its icon from ImageList followed by its
''' text. Items of other types, and icons outside the list, are drawn as text only.
''' </summary>
Public Class cntrl_ComboIcon
    Inherits ComboBox

    Public Property ImageList As ImageList

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        e.DrawBackground()
        e.DrawFocusRectangle()
        If e.Index < 0 OrElse e.Index >= Items.Count Then Return
        Dim x As Integer = e.Bounds.X + 2
        Dim item As ComboBoxIconItem = TryCast(Items(e.Index), ComboBoxIconItem)
        If item IsNot Nothing AndAlso ImageList IsNot Nothing AndAlso item.ImageIndex >= 0 AndAlso item.ImageIndex < ImageList.Images.Count Then
            ImageList.Draw(e.Graphics, x, e.Bounds.Y + (e.Bounds.Height - ImageList.ImageSize.Height) \ 2, item.ImageIndex)
            x += ImageList.ImageSize.Width + 2
        End If
        Using textBrush As New SolidBrush(e.ForeColor)
            e.Graphics.DrawString(Items(e.Index).ToString(), e.Font, textBrush, x, e.Bounds.Y + 1)
        End Using
    End Sub
End Class
