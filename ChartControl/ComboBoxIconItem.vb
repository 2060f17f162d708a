''' <summary>
''' Entry of a cntrl_ComboIcon: the icon at ImageIndex in the combo's ImageList, followed by Text.
''' </summary>
Public Class ComboBoxIconItem
    Public Property ImageIndex As Integer = -1
    Public Property Text As String = ""

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class
