''' <summary>
''' Panel that, while Mirrored, lays its children out right to left: each child's left edge is
''' reflected across the client width, for the children present when Mirrored changes and for those
''' added later.
''' </summary>
Public Class cntrl_PanleEx
    Inherits Panel

    Private m_Mirrored As Boolean

    Public Property Mirrored() As Boolean
        Get
            Return m_Mirrored
        End Get
        Set(ByVal value As Boolean)
            If value <> m_Mirrored Then MirrorChildren(Me)
            m_Mirrored = value
        End Set
    End Property

    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        If m_Mirrored Then MirrorChild(Me, e.Control)
    End Sub

    Friend Shared Sub MirrorChildren(ByVal parent As Control)
        For Each child As Control In parent.Controls
            MirrorChild(parent, child)
        Next
    End Sub

    Friend Shared Sub MirrorChild(ByVal parent As Control, ByVal child As Control)
        child.Left = parent.ClientSize.Width - child.Right
    End Sub
End Class
