''' <summary>
''' Holds the data of one record from the database
''' </summary>
''' <remarks></remarks>
Public Class FullDataPacket

    ''' <summary>
    ''' Every field holds the record's raw text, so this class does no parsing, validation or
    ''' numeric conversion; callers convert the values as they need.
    ''' </summary>
    Private m_Ticker As String
    Private m_Date As String
    Private m_Open As String
    Private m_High As String
    Private m_Low As String
    Private m_Close As String
    Private m_Volume As String
    Private m_Value As String

    Public Property Ticker() As String
        Get
            Return m_Ticker
        End Get
        Set(ByVal value As String)
            m_Ticker = value
        End Set
    End Property

    ''' <summary>
    ''' DDate exposes m_Date; every getter and setter here passes its value through unchanged, so a
    ''' field that was never set reads as Nothing.
    ''' </summary>
    Public Property DDate() As String
        Get
            Return m_Date
        End Get
        Set(ByVal value As String)
            m_Date = value
        End Set
    End Property

    Public Property Open() As String
        Get
            Return m_Open
        End Get
        Set(ByVal value As String)
            m_Open = value
        End Set
    End Property

    Public Property High() As String
        Get
            Return m_High
        End Get
        Set(ByVal value As String)
            m_High = value
        End Set
    End Property

    Public Property Low() As String
        Get
            Return m_Low
        End Get
        Set(ByVal value As String)
            m_Low = value
        End Set
    End Property

    ''' <summary>
    ''' Close is only a string property here and releases nothing.
    ''' </summary>
    Public Property Close() As String
        Get
            Return m_Close
        End Get
        Set(ByVal value As String)
            m_Close = value
        End Set
    End Property

    Public Property Volume() As String
        Get
            Return m_Volume
        End Get
        Set(ByVal value As String)
            m_Volume = value
        End Set
    End Property

    ''' <summary>
    ''' Value is a separate field from Volume, and both are kept as text.
    ''' </summary>
    Public Property Value() As String
        Get
            Return m_Value
        End Get
        Set(ByVal value As String)
            m_Value = value
        End Set
    End Property

End Class
