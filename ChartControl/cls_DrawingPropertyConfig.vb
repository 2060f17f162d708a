''' <summary>
''' Pairs a text with one or more frm_TechnicalDrawingProperties.TabType values and an optional
''' array of conflicting tab types. The single-value constructor wraps its value in a one-element
''' array, so single and multiple tab types are read the same way. ConflictTabTypes stays Nothing
''' unless a conflict array is passed.
''' </summary>
Public Class cls_DrawingPropertyConfig
#Region "Variable"
    Private txt As String
    Private ttype() As frm_TechnicalDrawingProperties.TabType
    Dim ctt() As frm_TechnicalDrawingProperties.TabType
#End Region

    Public Sub New(ByVal txt As String, ByVal tt As frm_TechnicalDrawingProperties.TabType, Optional ByVal conflictTabs() As frm_TechnicalDrawingProperties.TabType = Nothing)
        Me.txt = txt
        Me.ttype = New frm_TechnicalDrawingProperties.TabType() {tt}
        Me.ctt = conflictTabs
    End Sub

    ''' <summary>
    ''' Keeps the caller's array itself rather than a copy, so later changes to that array show
    ''' through TabType.
    ''' </summary>
    Public Sub New(ByVal txt As String, ByVal tt() As frm_TechnicalDrawingProperties.TabType, Optional ByVal conflictTabs() As frm_TechnicalDrawingProperties.TabType = Nothing)
        Me.txt = txt
        Me.ttype = tt
        Me.ctt = conflictTabs
    End Sub

#Region "Propery"
    Public Property Text() As String
        Get
            Return txt
        End Get
        Set(ByVal value As String)
            txt = value
        End Set
    End Property

    Public Property TabType() As frm_TechnicalDrawingProperties.TabType()
        Get
            Return ttype
        End Get
        Set(ByVal value As frm_TechnicalDrawingProperties.TabType())
            ttype = value
        End Set
    End Property

    Public Property ConflictTabTypes() As frm_TechnicalDrawingProperties.TabType()
        Get
            Return ctt
        End Get
        Set(ByVal value As frm_TechnicalDrawingProperties.TabType())
            ctt = value
        End Set
    End Property
#End Region

End Class
