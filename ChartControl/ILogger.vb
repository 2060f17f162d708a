''' <summary>
''' Logs a message with two optional string parameters, or an exception.
''' </summary>
Public Interface ILogger
	Sub SendLog(ByVal message As Object, Optional ByVal param1 As String = "", Optional ByVal param2 As String = "")
	Sub SendException(ByVal ex As Exception)
End Interface
