''' <summary>
''' Tracks the latest minute bar as six strings: date-time, open, high, low, close and volume.
''' Unlike clsDataRecord, its values are replaced in place through Update, so one instance can
''' follow each new minute. Every holder of the same reference sees the new values. The properties
''' are read-only, so the constructor and Update are the only writers.
''' </summary>
Public Class clsLastHistoricalMinuteRecord

#Region "Member Variables"

    Private m_DateTime, m_Open, m_High, m_Low, m_Close, m_Volume As String

#End Region

#Region "Properties"

    Public ReadOnly Property LastDateTime() As String
        Get
            Return m_DateTime
        End Get
    End Property

    Public ReadOnly Property LastOpen() As String
        Get
            Return m_Open
        End Get
    End Property

    Public ReadOnly Property LastHigh() As String
        Get
            Return m_High
        End Get
    End Property

    Public ReadOnly Property LastLow() As String
        Get
            Return m_Low
        End Get
    End Property

    Public ReadOnly Property LastClose() As String
        Get
            Return m_Close
        End Get
    End Property

    Public ReadOnly Property LastVolume() As String
        Get
            Return m_Volume
        End Get
    End Property

#End Region

#Region "Constructor"

    Public Sub New(ByVal dDateTime As String, ByVal dOpen As String, ByVal dHigh As String, _
                   ByVal dLow As String, ByVal dClose As String, ByVal dVolume As String)
        ' Exceptions are caught and discarded here without being logged.
        Try
            m_DateTime = dDateTime
            m_Open = dOpen
            m_High = dHigh
            m_Low = dLow
            m_Close = dClose
            m_Volume = dVolume
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Overwrites all six fields from its arguments, so no value from the previous minute survives
    ''' a call. A field cannot be updated on its own.
    ''' </summary>
    Public Sub Update(ByVal dDateTime As String, ByVal dOpen As String, ByVal dHigh As String, _
                      ByVal dLow As String, ByVal dClose As String, ByVal dVolume As String)
        ' The assignments mirror the constructor one for one, so both paths leave the object in
        ' the same shape.
        Try
            m_DateTime = dDateTime
            m_Open = dOpen
            m_High = dHigh
            m_Low = dLow
            m_Close = dClose
            m_Volume = dVolume
        Catch ex As Exception

        End Try

    End Sub

#End Region


End Class
