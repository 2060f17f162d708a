' Converts between JSON text and .NET collections. One method parses a JSON object into a
' dictionary and recurses into nested objects. The other writes a Hashtable as a flat JSON object
' of string values and returns its bytes.
Imports System.IO
Imports Newtonsoft.Json


Public Class JsonUtil
    Friend Shared Function deserializeToDictionary(ByVal jo As String) As Dictionary(Of String, Object)
        ' This runs outside the Try, so malformed JSON reaches the caller. The text "null" yields
        ' Nothing, which the loop then turns into a logged error and an empty result.
        Dim values = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(jo)
        Dim values2 As New Dictionary(Of String, Object)
        Try
            For Each d As KeyValuePair(Of String, Object) In values
                ' A null value is kept as Nothing. Nested JSON objects arrive as JObject
                ' tokens and are parsed again into dictionaries.
                If d.Value IsNot Nothing AndAlso (TypeOf d.Value Is Newtonsoft.Json.Linq.JObject OrElse d.Value.GetType().FullName.Contains("Dictionary")) Then
                    values2.Add(d.Key, deserializeToDictionary(d.Value.ToString()))
                Else
                    values2.Add(d.Key, d.Value)
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return values2
    End Function

    Friend Shared Function ToByteJsonObject(ByRef table As Hashtable) As Byte()
        Dim mStream As New MemoryStream()
        Dim mStreamWriter As New System.IO.StreamWriter(mStream)

        Dim writer As JsonWriter = New JsonTextWriter(mStreamWriter)


        writer.WriteStartObject()

        Dim key As Object
        For Each key In table.Keys
            writer.WritePropertyName(key.ToString())
            ' Every value is written as a JSON string, so 5 becomes "5". A Nothing value fails
            ' here and the error reaches the caller.
            writer.WriteValue(table(key).ToString())
        Next

        writer.WriteEndObject()
        ' Flushed from the writer inward so every byte reaches the MemoryStream before ToArray
        ' copies it.
        writer.Flush()
        mStreamWriter.Flush()
        mStream.Flush()

        Dim outputPostData() As Byte = mStream.ToArray()

        Try
            writer.Close()
            mStreamWriter.Close()
            mStream.Close()


        Catch ex As Exception

        End Try
        Return outputPostData
    End Function

End Class
