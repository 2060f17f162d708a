' Turns a string-keyed dictionary into XML and back, writing each entry as an element named by its
' key with a Type attribute. Nested XmlDictionary values are tagged "Object" and XmlArray values
' "Array" and written through their own ToXml; any other value is tagged with its type's full name
' and written as text. Reading mirrors this: FromXml(String) opens a reader and steps past the
' element tagged "Main", while FromXml(XmlReader) and FromXmlArray take elements until the end tag
' of their own level, recursing on Object and Array and rebuilding leaves through CreateValue.
' Failures are logged through ErrorLog or swallowed, so a bad entry is lost instead of stopping
' the load.
Imports System.Xml

Public Class XmlDictionary
    Inherits Dictionary(Of String, Object)

    ''' <summary>
    ''' Shadows the dictionary's own Count and, with no declared type, returns the key count as
    ''' Object.
    ''' </summary>
    Public ReadOnly Property Count()
        Get
            Return Keys.Count
        End Get
    End Property

    ''' <summary>
    ''' A Nothing value writes no element, so that key is absent after reloading.
    ''' </summary>
    Private Sub GenerateValueXml(ByRef writer As XmlWriter, ByVal key As String, ByVal obj As Object)
        Try
            If obj Is Nothing Then Return
            If TypeOf obj Is XmlDictionary Then
                writer.WriteStartElement(key)
                writer.WriteAttributeString("Type", "Object")
                obj.ToXml(writer)
                writer.WriteEndElement()
                Return
            End If
            If TypeOf obj Is XmlArray Then
                writer.WriteStartElement(key)
                writer.WriteAttributeString("Type", "Array")
                obj.ToXml(writer)
                writer.WriteEndElement()
                Return
            End If
            Dim value = obj
            ' A Color is stored as its ARGB integer while the Type attribute keeps the Color type
            ' name, which CreateValue checks first to rebuild it with FromArgb.
            If TypeOf obj Is Color Then
                value = obj.ToArgb
            ElseIf obj.GetType.IsEnum Then
                value = obj
            End If
            writer.WriteStartElement(key)
            writer.WriteAttributeString("Type", obj.GetType.FullName)
            writer.WriteString(value)
            writer.WriteEndElement()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Sub ToXml(ByRef writer As XmlWriter)
        Try
            For Each key In Keys
                GenerateValueXml(writer, key, Me(key))
            Next
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the type name as given, then qualified with the System.Drawing assembly, then with
    ''' the named application assembly; enums go through Enum.Parse, anything else through
    ''' Convert.ChangeType, e.g. ("12", "System.Int32") gives 12. An unresolved type or a bad value
    ''' ends in Nothing.
    ''' </summary>
    Public Shared Function CreateValue(ByVal value As String, ByVal type As String) As Object
        Select Case type
            Case GetType(Color).FullName
                Return Color.FromArgb(Integer.Parse(value))
        End Select
        Dim t As Type
        Try

            t = System.Type.GetType(type)
            If t Is Nothing Then
                t = System.Type.GetType(String.Format("{0}, System.Drawing,Version=1.0.5000.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", type))
            End If
            If t Is Nothing Then
                t = System.Type.GetType(String.Format("{0}, RalreVel,Version=0, Culture=neutral", type))
            End If
            If t.IsEnum Then
                Return [Enum].Parse(t, value)
            Else
                Return Convert.ChangeType(value, t)
            End If
        Catch
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Items are added in document order and element names are ignored; the first end tag met ends
    ''' this array.
    ''' </summary>
    Public Shared Function FromXmlArray(ByRef reader As XmlReader) As XmlArray
        Dim array As New XmlArray
        While reader.Read
            Dim name As String = reader.Name
            If Trim(name) = "xml" Then
                Continue While
            End If
            If Trim(name) = vbNullString Then
                Continue While
            End If
            ' Empty elements are skipped, so a self-closing entry is not read back even if it has
            ' a Type.
            If Not reader.IsEmptyElement Then
                Dim type = reader.GetAttribute("Type")
                If type Is Nothing Then
                    If reader.NodeType = XmlNodeType.EndElement Then
                        Exit While
                    Else
                        Continue While
                    End If
                ElseIf type.Equals("Object", StringComparison.OrdinalIgnoreCase) Then
                    array.Add(FromXml(reader))
                ElseIf type.Equals("Array", StringComparison.OrdinalIgnoreCase) Then
                    array.Add(FromXmlArray(reader))
                Else ' other object
                    array.Add(CreateValue(reader.ReadString(), type))
                End If
            End If
        End While
        Return array
    End Function

    ''' <summary>
    ''' Keys come from element names; a repeated name makes Add throw, which is logged and the later
    ''' entry dropped.
    ''' </summary>
    Public Shared Function FromXml(ByRef reader As XmlReader) As XmlDictionary
        Dim dict As New XmlDictionary
        While reader.Read
            Dim name As String = reader.Name
            If Trim(name) = "xml" Then
                Continue While
            End If
            If Trim(name) = vbNullString Then
                Continue While
            End If
            If Not reader.IsEmptyElement Then
                Dim type = reader.GetAttribute("Type")
                If type Is Nothing Then
                    If reader.NodeType = XmlNodeType.EndElement Then
                        Exit While
                    Else
                        Continue While
                    End If
                End If
                Try
                    If type.Equals("Object", StringComparison.OrdinalIgnoreCase) Then
                        dict.Add(name, FromXml(reader))
                        Continue While
                    End If
                    If type.Equals("Array", StringComparison.OrdinalIgnoreCase) Then
                        dict.Add(name, FromXmlArray(reader))
                        Continue While
                    End If
                    dict.Add(name, CreateValue(reader.ReadString(), type))
                Catch ex As Exception
                    ErrorLog(ex)
                End Try
            End If
        End While
        Return dict
    End Function

    ''' <summary>
    ''' Blank input gives Nothing instead of an empty dictionary; unlike the nested readers this
    ''' loop does not stop at end tags, so it reads to the end of the document and collects every
    ''' top-level entry under the root.
    ''' </summary>
    Public Shared Function FromXml(ByVal xml As String) As Object
        If Trim(xml) = String.Empty Then Return Nothing
        Dim dict As New XmlDictionary
        Using reader As XmlReader = XmlReader.Create(New IO.StringReader(xml))
            While reader.Read
                Dim name As String = reader.Name
                If Trim(name) = "xml" Then
                    Continue While
                End If
                If Trim(name) = vbNullString Then
                    Continue While
                End If

                If Not reader.IsEmptyElement Then
                    Dim type = reader.GetAttribute("Type")
                    If type Is Nothing Then
                        If reader.NodeType <> XmlNodeType.EndElement Then
                            Continue While
                        End If
                    Else
                        If type.Equals("Main", StringComparison.OrdinalIgnoreCase) Then
                            Continue While
                        End If
                        If type.Equals("Object", StringComparison.OrdinalIgnoreCase) Then
                            dict.Add(name, FromXml(reader))
                        ElseIf type.Equals("Array", StringComparison.OrdinalIgnoreCase) Then
                            dict.Add(name, FromXmlArray(reader))
                        Else
                            dict.Add(name, CreateValue(reader.ReadString(), type))
                        End If
                    End If
                End If
            End While
        End Using
        Return dict
    End Function

End Class
