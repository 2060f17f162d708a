''' <summary>
''' Holds one price row as nine strings (type, ticker, date, open, high, low, close, volume and
''' value), set once through the constructor and exposed only through read-only properties. The
''' values are stored exactly as passed, with no parsing, conversion or range check. Callers must
''' therefore interpret numbers and dates themselves, and a Nothing argument is kept as Nothing.
''' </summary>
Public Class clsDataRecord

#Region "Member Variables"

    ''' <summary>
    ''' Each field is written only in the constructor, so a record's contents cannot change after it
    ''' is built.
    ''' </summary>
    Private m_Type, m_Ticker, m_Date, m_Open, m_High, m_Low, m_Close, m_Volume, m_Value As String

#End Region

#Region "Properties"

    Public ReadOnly Property Type() As String
        Get
            Return m_Type
        End Get
    End Property

    Public ReadOnly Property Ticker() As String
        Get
            Return m_Ticker
        End Get
    End Property

    ''' <summary>
    ''' This property is named Ddate, but its backing field is m_Date.
    ''' </summary>
    Public ReadOnly Property Ddate() As String
        Get
            Return m_Date
        End Get
    End Property

    Public ReadOnly Property Open() As String
        Get
            Return m_Open
        End Get
    End Property

    Public ReadOnly Property High() As String
        Get
            Return m_High
        End Get
    End Property

    Public ReadOnly Property Low() As String
        Get
            Return m_Low
        End Get
    End Property

    Public ReadOnly Property Close() As String
        Get
            Return m_Close
        End Get
    End Property

    Public ReadOnly Property Volume() As String
        Get
            Return m_Volume
        End Get
    End Property

    Public ReadOnly Property Value() As String
        Get
            Return m_Value
        End Get
    End Property

#End Region

#Region "Constructor"

    Public Sub New(ByVal type As String, ByVal ticker As String, ByVal ddate As String, _
                   ByVal open As String, ByVal high As String, ByVal low As String, _
                   ByVal close As String, ByVal volume As String, ByVal value As String)
        Try
            m_Type = type
            m_Ticker = ticker
            m_Date = ddate
            m_Open = open
            m_High = high
            m_Low = low
            m_Close = close
            m_Volume = volume
            m_Value = value
        Catch ex As Exception
            ' Any exception raised while assigning is passed to the shared error log instead of
            ' reaching the caller.
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

#End Region

End Class
