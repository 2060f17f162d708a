Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' <para>A base class for defualts properties in charts</para>
''' <para>This class provides the ability to save component properties in file and retrive the properites from file/String</para>
''' </summary>
Public MustInherit Class cls_BaseProperties
#Region "MustOverride"
    ''' <summary>
    ''' A place to save the defualts properites
    ''' </summary>
    Public MustOverride ReadOnly Property DefualtsSavePath() As String
#End Region

#Region "General methods"
    ''' <summary>
    ''' <para>Save all properties as String ins a defined file end as "Component\nproperty:=:value\nEndComponent"</para>
    ''' </summary>
    Public Sub WriteProperties(ByVal path As String)
        Try
            'create a folder if needed
            If Not Directory.Exists(IO.Path.GetDirectoryName(path)) Then
                Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
            End If

            'write all bytes for defualt serialized...
            Dim str = IO.File.CreateText(path)
            ' CreateText replaces any existing file.
            str.Write(Me.ToString)
            str.Close()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' <para>Read all properties stored in file to object</para>
    ''' </summary>
    Public Sub ReadProperties(ByVal path As String)
        Try
            ' A missing file leaves all properties unchanged.
            If Not File.Exists(path) Then Exit Sub
            'crate a streamreader for a file
            Dim reader = IO.File.OpenText(path)

            'get data
            Dim data As String = ""
            data = reader.ReadToEnd
            reader.Close()
            ReadData(data)

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub


    ''' <summary>
    ''' <para>Retrun all properties as a string</para>
    ''' <para>In string pattern : Component\nProperty:=:value\nEnd Component</para>
    ''' </summary>
    Public Overrides Function ToString() As String
        Try
            Dim Strb As New Text.StringBuilder
            Dim value As Object = Nothing

            Strb.Append("Component")
            Strb.Append(vbNewLine)

            ' Every public property is written, including read-only ones like DefualtsSavePath. On
            ' reading, setting those fails and the per-line Catch skips them.
            For Each info As Reflection.PropertyInfo In Me.GetType.GetProperties
                value = MeGetValue(info)
                ' Object comparison with Nothing also matches "" and 0, so empty strings and a
                ' colour whose ARGB value is 0 are not written.
                If value = Nothing Then Continue For

                Strb.Append(info.Name)
                Strb.Append(":=:")
                Strb.Append(value)
                Strb.Append(vbNewLine)
            Next

            Strb.Append("EndComponent")
            Strb.Append(vbNewLine)
            Return Strb.ToString
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' <para>Get all properites from string</para>
    ''' </summary>
    Public Sub ReadData(ByVal data As String)
        Try
            Dim dt As String = ""
            Dim args() As String
            ' Lines are split on CRLF, matching the vbNewLine used by ToString. The "Component"
            ' and "EndComponent" lines have no separator and are skipped.
            Dim str() As String = Regex.Split(data, "\r\n")
            For Each dt In str
                Try
                    args = Regex.Split(dt, ":=:")
                    ' Or evaluates every operand, so a line without ":=:" throws on args(1), and
                    ' the inner Catch skips it just as Continue For would. Values that contain
                    ' ":=:" and blank values are skipped too.
                    If (args.Length <> 2) Or args(1) = Nothing Or Trim(args(1)) = String.Empty Then Continue For
                    ' An unknown name returns Nothing, and the set then fails inside the inner
                    ' Catch, so one bad line never stops the rest.
                    Dim info = Me.GetType.GetProperty(args(0))
                    MeSetValue(info, args(1))
                Catch ex As Exception

                End Try
            Next

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' <para>Load the properties from clone</para>
    ''' </summary>
    Public Sub LoadFromClone(ByRef clone As cls_BaseProperties)
        Try
            Dim info As Reflection.PropertyInfo = Nothing
            Dim infoclone As Reflection.PropertyInfo = Nothing
            Dim value As Object = Nothing

            For Each infoclone In clone.GetType.GetProperties
                Try
                    info = Me.GetType.GetProperty(infoclone.Name)
                    ' Values are assigned as they are, so reference-type properties end up shared
                    ' with the clone. Properties that are missing or read-only here are skipped.
                    info.SetValue(Me, infoclone.GetValue(clone, Nothing), Nothing)
                Catch ex As Exception

                End Try
            Next

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Sub MeSetValue(ByRef prop As Reflection.PropertyInfo, ByVal str_value As String)
        If prop.PropertyType Is GetType(Drawing.Color) Then
            ' Colours are stored as the signed ARGB integer, e.g. Color.Red is stored as -65536.
            prop.SetValue(Me, Drawing.Color.FromArgb(Integer.Parse(str_value)), Nothing)
        ElseIf prop.PropertyType.IsEnum Then
            prop.SetValue(Me, System.Enum.Parse(prop.PropertyType, str_value), Nothing)
        Else
            ' ToString and ChangeType both use the current culture, so numbers written under one
            ' decimal separator may not parse under another.
            prop.SetValue(Me, Convert.ChangeType(str_value, prop.PropertyType), Nothing)
        End If
    End Sub

    Public Function MeGetValue(ByRef prop As Reflection.PropertyInfo) As Object
        Try
            ' Properties of the class's own type are not written.
            If prop.PropertyType.Equals(Me.GetType) Then
                Return Nothing
            End If

            If prop.PropertyType.Equals(GetType(Drawing.Color)) Then
                Dim col As Drawing.Color = prop.GetValue(Me, Nothing)
                Return col.ToArgb
            End If

            ' A property holding Nothing throws here and yields Nothing, so it is not written.
            Return prop.GetValue(Me, Nothing).ToString
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' <para>Load the properties from defualts file</para>
    ''' </summary>
    Public Overridable Sub LoadFromDefualts()
        ReadProperties(DefualtsSavePath)
    End Sub

    ''' <summary>
    ''' <para>Save the properties as defualts file</para>
    ''' </summary>
    Public Overridable Sub SaveAsDefualts()
        WriteProperties(DefualtsSavePath)
    End Sub
#End Region
End Class
