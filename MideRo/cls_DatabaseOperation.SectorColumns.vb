Partial Public Class cls_DatabaseOperation

    ''' <summary>The sector name column of GetAllSectorsByMarketID's table.</summary>
    Public ReadOnly Property GET_SECTOR_LT() As String
        Get
            Return "CategoryName"
        End Get
    End Property

    ''' <summary>The sector id column of GetAllSectorsByMarketID's table.</summary>
    Public ReadOnly Property GET_SECTOR_ID() As String
        Get
            Return "CategoryID"
        End Get
    End Property

End Class
