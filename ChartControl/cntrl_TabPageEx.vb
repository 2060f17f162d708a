''' <summary>
''' Tab page that, while Mirrored, lays its children out right to left, as cntrl_PanleEx does.
''' </summary>
Public Class cntrl_TabPageEx
    Inherits TabPage

    Private m_Mirrored As Boolean

    Public Property Mirrored() As Boolean
        Get
            Return m_Mirrored
        End Get
        Set(ByVal value As Boolean)
            If value <> m_Mirrored Then cntrl_PanleEx.MirrorChildren(Me)
            m_Mirrored = value
        End Set
    End Property

    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        If m_Mirrored Then cntrl_PanleEx.MirrorChild(Me, e.Control)
    End Sub
End Class
