' Saves a derived class's public properties as text and restores them by reflection. ToString
' walks each public property and uses MeGetValue to turn it into a string, with colors stored as
' ARGB integers. It writes each result as name<|-->value<-->|> between section markers, and
' WriteProperties saves that text to a file. ReadProperties reads the whole file and passes it to
' ReadData, which splits on the same delimiters and uses MeSetValue to convert each value back to
' the property's type. LoadFromClone copies matching property values straight from another
' instance, and the default methods route through the path that derived classes supply.
Namespace ComponentsProperties

Public MustInherit Class cls_BaseProperties
#Region "Comparable & Copyable"


    ''' <summary>
    ''' Derived classes supply the file used by LoadFromDefualts and SaveAsDefualts.
    ''' </summary>
    Public MustOverride ReadOnly Property DefualtsSavePath() As String

    Public Sub WriteProperties(ByVal path As String)
        Try
            ' The parent folder is created first so CreateText can write to a new path; any
            ' failure is logged rather than thrown.
            If Not IO.Directory.Exists(System.IO.Path.GetDirectoryName(path)) Then
                IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(path))
            End If

            Dim sw As System.IO.StreamWriter = IO.File.CreateText(path)
            sw.Write(Me.ToString())
            sw.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Public Sub ReadProperties(ByVal path As String)
        Try
            ' A missing file returns quietly and leaves every property unchanged.
            If Not IO.File.Exists(path) Then Exit Sub

            Dim sr As System.IO.StreamReader = IO.File.OpenText(path)
            Dim line As String = ""
            line = sr.ReadToEnd()
            sr.Close()
            ReadData(line)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub


    Public Overrides Function [ToString]() As String
        Try
            Dim MySB As New Text.StringBuilder
            Dim str_Buf As Object = Nothing
            MySB.Append("#Section_ ---------------------------------------- ")
            ' The header ends in a carriage return; ReadData keeps only the text after the last CR
            ' as the property name, so the header never becomes part of the first name.
            MySB.Append("#Type:" & vbCr)
            For Each PInfo As System.Reflection.PropertyInfo In Me.GetType.GetProperties()
                str_Buf = MeGetValue(PInfo)
                ' Properties for which MeGetValue yields Nothing are left out of the output.
                If str_Buf <> Nothing Then
                    MySB.Append(PInfo.Name)
                    MySB.Append("<|-->")
                    MySB.Append(str_Buf)
                    MySB.Append("<-->|>")
                End If
            Next
            MySB.Append("#End_Section_ ---------------------------------------- ")
            MySB.Append("#EndType:")
            Return MySB.ToString
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

        Return ""
    End Function

    Public Sub ReadData(ByVal data As String)
        Try
            Dim line As String = ""
            For Each line In System.Text.RegularExpressions.Regex.Split(data, "<-->\|>")
                Try
                    Dim splitted = System.Text.RegularExpressions.Regex.Split(line, "<\|-->")
                    ' For example, the chunk "Width<|-->12" splits into two parts and sets Width
                    ' from "12". Chunks without exactly one separator or with a blank value, such
                    ' as the trailing end-section marker, are skipped.
                    If splitted.Length <> 2 Or splitted(1) = Nothing Or Trim(splitted(1)) = String.Empty Then Continue For
                    ' When the chunk has no CR, LastIndexOf returns -1, so the +1 makes Substring
                    ' keep the whole name.
                    Dim pinfo As System.Reflection.PropertyInfo = Me.GetType.GetProperty(splitted(0).Substring(splitted(0).LastIndexOf(ControlChars.Cr) + 1))
                    ' Errors for a single entry, such as an unknown name or a failed conversion,
                    ' are swallowed so that the remaining entries still load.
                    MeSetValue(pinfo, splitted(1))
                Catch ex As Exception
                End Try
            Next line
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Public Sub LoadFromClone(ByRef clone As cls_BaseProperties)
        Try
            Dim MyPInfo As System.Reflection.PropertyInfo
            Dim value As Object = Nothing
            ' The loop walks the clone's properties, so only names that also exist on this type
            ' are copied; a property that fails to copy is skipped on its own.
            For Each cpinfo As System.Reflection.PropertyInfo In clone.GetType.GetProperties()
                Try
                    MyPInfo = Me.GetType.GetProperty(cpinfo.Name)
                    MyPInfo.SetValue(Me, cpinfo.GetValue(clone, Nothing), Nothing)
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Public Sub MeSetValue(ByRef prop As System.Reflection.PropertyInfo, ByVal str_value As String)
        If prop.PropertyType Is GetType(System.Drawing.Color) Then
            ' MeGetValue stores colors as ARGB integers, so they are parsed back with FromArgb.
            prop.SetValue(Me, System.Drawing.Color.FromArgb(Integer.Parse(str_value)), Nothing)
        ElseIf prop.PropertyType.IsEnum Then
            prop.SetValue(Me, [Enum].Parse(prop.PropertyType, str_value), Nothing)
        Else
            prop.SetValue(Me, System.Convert.ChangeType(str_value, prop.PropertyType), Nothing)
        End If
    End Sub
    Public Function MeGetValue(ByRef prop As System.Reflection.PropertyInfo) As Object
        Try
            ' Properties typed as this same class return Nothing and are therefore not serialized.
            If prop.PropertyType.Equals(Me.GetType) Then
                Return Nothing
            End If
            If prop.PropertyType.Equals(GetType(System.Drawing.Color)) Then
                Return CType(prop.GetValue(Me, Nothing), System.Drawing.Color).ToArgb

            End If
            ' A property whose value is Nothing throws here; the exception is caught, and the
            ' method returns Nothing.
            Return prop.GetValue(Me, Nothing).ToString
        Catch ex As Exception

        End Try
        Return Nothing
    End Function
#End Region

    Public Overridable Sub LoadFromDefualts()
        ReadProperties(DefualtsSavePath)
    End Sub

    Public Overridable Sub SaveAsDefualts()
        WriteProperties(DefualtsSavePath)
    End Sub

End Class

End Namespace
