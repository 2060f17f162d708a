' Keeps default settings for technical drawings in one shared dictionary and stores it as XML in a
' file at a relative path. AnalyzeObject and CreateDefaults turn selected properties of a drawing
' into nested XmlDictionary and XmlArray values. CreateObject and ApplyDefaults rebuild real
' objects from those values by reflection and assign them back. Entries are keyed by type name,
' with "_" and the ObjectID added when the type has an ObjectID property. The dictionary is loaded
' once when the singleton is built and is written out only by SaveDefaults; only loading and
' saving take the shared lock.
Imports RalreVel.Drawings

Public NotInheritable Class TechnicalDrawingDefaultsManager

    ''' <summary>
    ''' Guards only LoadDefaults and SaveDefaults. The get, update and apply methods read and change
    ''' the dictionary without taking it.
    ''' </summary>
    Private Shared LOCK As New Object
    ''' <summary>
    ''' Created by the shared initializers, so the first use of Instance also loads the defaults
    ''' file.
    ''' </summary>
    Private Shared _INSTANCE As New TechnicalDrawingDefaultsManager
    Public Shared ReadOnly Property Instance() As TechnicalDrawingDefaultsManager
        Get
            Return _INSTANCE
        End Get
    End Property

    ''' <summary>
    ''' Relative path, so it is resolved against the process's current directory when the file is
    ''' read or written.
    ''' </summary>
    Private Const FILE_PATH As String = "Defaults/drawingsStyle.xml"
    Private Shared xml_settings As New System.Xml.XmlWriterSettings()

    ''' <summary>
    ''' Maps a key such as "Line_3" (a type named Line with ObjectID 3) to an XmlDictionary of
    ''' property name to stored value.
    ''' </summary>
    Private defaults As New XmlDictionary

    ''' <summary>
    ''' Instance field initializers, including lookForProperties declared further down, run before
    ''' this body, so the list exists when it is filled here.
    ''' </summary>
    Private Sub New()

        ' Only these property names are captured by AnalyzeObject; each one the drawing type lacks
        ' is skipped.
        lookForProperties.Add("LinePen")
        lookForProperties.Add("Split")
        lookForProperties.Add("Pens")
        lookForProperties.Add("Brush")
        lookForProperties.Add("Transparet")
        lookForProperties.Add("ObjectFont")
        lookForProperties.Add("Width")
        lookForProperties.Add("Levels")
        lookForProperties.Add("Price")
        lookForProperties.Add("PriceAlignement")
        lookForProperties.Add("LevelsAlignement")
        lookForProperties.Add("ExtendLines")
        lookForProperties.Add("LeftLable")
        lookForProperties.Add("RightLable")
        lookForProperties.Add("TopLable")
        lookForProperties.Add("BottomLable")
        lookForProperties.Add("Grid")
        lookForProperties.Add("ExtendLeft")
        lookForProperties.Add("ExtendRight")
        lookForProperties.Add("Percentages")
        lookForProperties.Add("Labels")
        lookForProperties.Add("TimeSplit")
        lookForProperties.Add("TimePens")

        Try
            LoadDefaults()

        Catch ex As Exception
            ' A failed load leaves the manager usable with no defaults rather than failing the
            ' singleton's construction.
            defaults.Clear()
        End Try

    End Sub

    Shared Sub New()
        xml_settings.Indent = True
    End Sub

    ''' <summary>
    ''' Does nothing itself; calling it through Instance forces the singleton to be built and the
    ''' file loaded ahead of first real use.
    ''' </summary>
    Public Sub PreInit()
    End Sub

    ''' <summary>
    ''' Some defaults needs to be parsed before we can save them ( example, SolidBrush objects that are used in TicherChartLib.BrushMapper)
    ''' </summary>
    Private Function CreateDefaults(ByRef obj As Object) As Object

        ' Members are read late bound, so the type checks below decide which members are read.
        Dim prop As New XmlDictionary
        ' Mapper objects become XmlDictionary entries that CreateObject can later turn back into a
        ' new instance of the property's type.
        If TypeOf obj Is RalreVel.PenMapper Then
            prop.Add("Width", obj.Width)
            prop.Add("Alpha", obj.Alpha)
            prop.Add("Color", obj.Color)
            prop.Add("DashStyle", obj.DashStyle)
            prop.Add("StartCap", obj.StartCap)
            prop.Add("EndCap", obj.EndCap)

        ElseIf TypeOf obj Is RalreVel.BrushMapper Then
            prop.Add("Color", obj.Color)
            prop.Add("Alpha", obj.Alpha)
            prop.Add("BrushStyle", obj.BrushStyle)

        ElseIf TypeOf obj Is RalreVel.FontMapper Then
            prop.Add("XmlTextFont", obj.XmlTextFont)
            ' The font's brush is converted by recursion, giving a nested dictionary inside the
            ' font's dictionary.
            prop.Add("TextBrush", CreateDefaults(obj.TextBrush))
            prop.Add("Alignment", obj.Alignment)
            prop.Add("LineAlignment", obj.LineAlignment)

        ElseIf TypeOf obj Is RalreVel.PenMapper() Then
            Dim PenMappers As RalreVel.PenMapper() = obj
            Dim arr As New XmlArray
            For Each penM As RalreVel.PenMapper In PenMappers
                arr.Add(CreateDefaults(penM))
            Next
            ' Arrays return early as XmlArray, so they never reach the final Return of prop.
            Return arr

        ElseIf TypeOf obj Is Single() Then
            Dim fl_arr As Single() = obj
            Dim fl_arr_xml As New XmlArray
            For Each singleValue As Single In fl_arr
                fl_arr_xml.Add(singleValue)
            Next
            Return fl_arr_xml
        Else
            ' Scalars and any other type are stored unchanged and later written with their full
            ' type name.
            Return obj
        End If

        Return prop

    End Function

    ''' <summary>
    ''' For a drawing with LinePen and Width, yields {"LinePen": {Width, Alpha, Color, DashStyle,
    ''' StartCap, EndCap}, "Width": value}; names in the list that the type lacks are left out.
    ''' </summary>
    Public Function AnalyzeObject(ByRef obj As Object) As XmlDictionary

        Dim prop As XmlDictionary = New XmlDictionary
        Dim pi As System.Reflection.PropertyInfo
        Dim type As Type
        type = obj.GetType
        For Each s As String In lookForProperties

            pi = type.GetProperty(s)
            If pi Is Nothing Then
                Continue For
            End If

            prop.Add(s, CreateDefaults(pi.GetValue(obj, Nothing)))

        Next

        Return prop

    End Function

    Private lookForProperties As New List(Of String)

    ''' <summary>
    ''' Inverse of CreateDefaults. A dictionary becomes a new instance of type, made with its
    ''' parameterless constructor, and each key is expected to name a public property of that type.
    ''' Arrays become typed arrays; anything else is returned as stored.
    ''' </summary>
    Private Function CreateObject(ByVal type As Type, ByVal def As Object) As Object

        If TypeOf def Is XmlDictionary Then
            Dim obj As Object = Activator.CreateInstance(type)
            Dim dic As XmlDictionary = def
            For Each propName As String In dic.Keys
                Dim pi As System.Reflection.PropertyInfo = type.GetProperty(propName)
                pi.SetValue(obj, CreateObject(pi.PropertyType, dic(propName)), Nothing)
            Next
            Return obj
        ElseIf TypeOf def Is XmlArray Then

            Dim arr As XmlArray = def
            Dim result_array As New XmlArray
            ' Type must be an array type here, because its element type drives both the recursive
            ' calls and the typed array.
            Dim elem_type As Type = type.GetElementType

            For Each subObj As Object In arr
                result_array.Add(CreateObject(elem_type, subObj))
            Next

            Dim objs As Object() = result_array.ToArray()
            ' Builds a typed array from the Object list, so a stored XmlArray of three Single
            ' values becomes a Single array of length 3 that can be assigned to the property.
            Dim t_result_array As Array = Array.CreateInstance(elem_type, objs.Length)
            Array.Copy(objs, t_result_array, objs.Length)
            Return t_result_array

        Else
            Return def
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Sets one named property from a stored value; names the object's type lacks are ignored. For
    ''' array properties def must be an XmlArray, and each element is rebuilt with the property's
    ''' element type.
    ''' </summary>
    Private Sub ApplyDefaults(ByRef obj As Object, ByVal prop As String, ByRef def As Object)

        Dim type As Type
        Dim pi As System.Reflection.PropertyInfo
        type = obj.GetType
        pi = type.GetProperty(prop)
        If pi Is Nothing Then Return

        If pi.PropertyType.IsArray Then

            Dim arr As XmlArray = def
            Dim result_array As New List(Of Object)
            Dim t_result_array As Array
            Dim t_tipo As Type

            t_tipo = pi.PropertyType.GetElementType

            For Each subObj As Object In arr
                result_array.Add(CreateObject(t_tipo, subObj))
            Next
            ' Built as a typed array with the element type, because assigning an Object array to a
            ' typed array property would fail.
            t_result_array = Array.CreateInstance(t_tipo, result_array.Count)

            For i As Integer = 0 To result_array.Count - 1
                t_result_array(i) = result_array(i)
            Next
            pi.SetValue(obj, t_result_array, Nothing)
        Else
            pi.SetValue(obj, CreateObject(pi.PropertyType, def), Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Applies the saved defaults to a technical drawing
    ''' </summary>
    Public Sub ApplyDefaults(ByRef obj As Object)

        Dim def_type_name As String
        def_type_name = obj.GetType.Name

        ' Types with an ObjectID get one entry per ID, so two objects of the same type can hold
        ' different defaults.
        If (Not obj.GetType.GetProperty("ObjectID") Is Nothing) Then
            def_type_name = def_type_name & "_" & obj.ObjectID
        End If
        If defaults.ContainsKey(def_type_name) Then

            Dim def As Object = defaults(def_type_name)
            ' Only entries that are a Dictionary(Of String, Object) are applied; other stored
            ' values are ignored.
            If TypeOf def Is Dictionary(Of String, Object) Then
                Dim xml_dic As Dictionary(Of String, Object) = def
                ' Keys are copied into an array first, so the loop does not run over the live key
                ' collection.
                Dim m(xml_dic.Keys.Count - 1) As String
                xml_dic.Keys.CopyTo(m, 0)
                For Each s As String In m
                    ApplyDefaults(obj, s, xml_dic(s))
                Next

            End If

        End If

    End Sub

    ''' <summary>
    ''' Replaces the whole stored entry with a fresh snapshot of the object, dropping any values set
    ''' earlier for it.
    ''' </summary>
    Public Sub UpdateDefaults(ByRef obj As Object)

        Dim def_type_name As String
        def_type_name = obj.GetType.Name
        If (Not obj.GetType.GetProperty("ObjectID") Is Nothing) Then
            def_type_name = def_type_name & "_" & obj.ObjectID
        End If

        If defaults.ContainsKey(def_type_name) Then
            defaults(def_type_name) = AnalyzeObject(obj)
        Else
            defaults.Add(def_type_name, AnalyzeObject(obj))
        End If

    End Sub

    ''' <summary>
    ''' Changes only a property that already exists in an existing entry; it never creates an entry
    ''' or a key.
    ''' </summary>
    Public Sub UpdateDefaults(ByRef obj As Object, ByVal propertyName As String, ByVal val As Object)
        'if there is no property with this value , it won't save the property
        Dim def_type_name As String
        def_type_name = obj.GetType.Name
        If (Not obj.GetType.GetProperty("ObjectID") Is Nothing) Then
            def_type_name = def_type_name & "_" & obj.ObjectID
        End If
        Dim xml_dic As XmlDictionary

        If defaults.ContainsKey(def_type_name) Then
            xml_dic = defaults(def_type_name)
            If xml_dic.ContainsKey(propertyName) Then
                xml_dic.Item(propertyName) = CreateDefaults(val)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keys by the bare type name, with no ObjectID suffix. A missing entry is created with just
    ''' this property; an existing entry changes only a property it already has.
    ''' </summary>
    Public Sub UpdateDefaultsT(ByVal Type As Type, ByVal propertyName As String, ByVal val As Object)

        Dim def_type_name As String
        def_type_name = Type.Name

        Dim xml_dic As XmlDictionary
        If Not defaults.ContainsKey(def_type_name) Then
            xml_dic = New XmlDictionary
            xml_dic.Add(propertyName, CreateDefaults(val))
            defaults.Add(def_type_name, xml_dic)
        Else
            xml_dic = defaults(def_type_name)
            If Not xml_dic.ContainsKey(propertyName) Then
                Exit Sub
            End If
            xml_dic.Item(propertyName) = CreateDefaults(val)
        End If

    End Sub

    ''' <summary>
    ''' Removes the whole entry for this object's key; does nothing if there is none.
    ''' </summary>
    Public Sub DeleteDefaults(ByVal obj As Object)

        Dim def_type_name As String
        def_type_name = obj.GetType.Name
        If (Not obj.GetType.GetProperty("ObjectID") Is Nothing) Then
            def_type_name = def_type_name & "_" & obj.ObjectID
        End If

        If defaults.ContainsKey(def_type_name) Then
            defaults.Remove(def_type_name)
        End If

    End Sub

    Public Function GetDefaultValueFromType(ByVal type As Type, ByVal propertyName As String) As Object

        If type.GetProperty(propertyName) Is Nothing Then
            Return Nothing
        End If

        Dim name As String = type.Name
        ' For a type with an ObjectID, the first key that starts with "Name_" in the dictionary's
        ' enumeration order is used, whichever ID that is.
        If Not type.GetProperty("ObjectID") Is Nothing Then
            For Each s As String In defaults.Keys
                If s.StartsWith(name & "_") Then
                    name = s
                    Exit For
                End If
            Next
        End If
        If Not defaults.ContainsKey(name) Then
            Return Nothing
        End If

        Dim xml_dic As XmlDictionary
        xml_dic = defaults(name)
        If Not xml_dic.ContainsKey(propertyName) Then
            Return Nothing
        End If
        ' Returns a newly built value, not the stored one, so callers can change it without
        ' touching the dictionary.
        Return CreateObject(type.GetProperty(propertyName).PropertyType, xml_dic(propertyName))

    End Function

    ''' <summary>
    ''' Returns Nothing when the object's type lacks the property, has no entry under its key, or
    ''' the entry lacks the property.
    ''' </summary>
    Public Function GetDefaultValue(ByRef obj As Object, ByVal propertyName As String) As Object

        If obj.GetType.GetProperty(propertyName) Is Nothing Then
            Return Nothing
        End If

        Dim def_type_name As String
        def_type_name = obj.GetType.Name
        If (Not obj.GetType.GetProperty("ObjectID") Is Nothing) Then
            def_type_name = def_type_name & "_" & obj.ObjectID
        End If

        Dim xml_dic As XmlDictionary
        If defaults.ContainsKey(def_type_name) Then
            xml_dic = defaults(def_type_name)
            If Not xml_dic.ContainsKey(propertyName) Then
                Return Nothing
            End If
            Return CreateObject(obj.GetType.GetProperty(propertyName).PropertyType, xml_dic(propertyName))
        End If

        Return Nothing

    End Function

    Public Function HasDefaults(ByVal obj As Object) As Boolean

        Dim def_type_name As String

        def_type_name = obj.GetType.Name
        If (Not obj.GetType.GetProperty("ObjectID") Is Nothing) Then
            def_type_name = def_type_name & "_" & obj.ObjectID
        End If

        Return defaults.ContainsKey(def_type_name)

    End Function

    ''' <summary>
    ''' For a type with an ObjectID, any key starting with the type name and "_" counts; otherwise
    ''' the bare type name must be a key.
    ''' </summary>
    Public Function HasDefaultsT(ByVal type As Type) As Boolean

        Dim def_type_name As String

        def_type_name = type.Name
        If Not type.GetProperty("ObjectID") Is Nothing Then
            For Each s As String In defaults.Keys
                If s.StartsWith(def_type_name & "_") Then
                    def_type_name = s
                    Return True
                End If
            Next
        End If

        Return defaults.ContainsKey(def_type_name)

    End Function

    Public Sub LoadDefaults()

        Dim sr As System.IO.StreamReader
        Dim fs As System.IO.Stream
        Dim xml_s As String

        SyncLock LOCK
            Try

                ' A missing file leaves the current defaults unchanged.
                If Not System.IO.File.Exists(FILE_PATH) Then Exit Sub

                fs = System.IO.File.OpenRead(FILE_PATH)
                sr = New System.IO.StreamReader(fs)

                xml_s = sr.ReadToEnd

                Me.defaults.Clear()
                ' The parsed dictionary replaces the old one, so nothing loaded earlier remains
                ' after a successful read.
                Me.defaults = XmlDictionary.FromXml(xml_s)

                fs.Close()

            Catch ex As Exception

            Finally
                ' Closes the stream even when reading or parsing throws; exceptions are not passed
                ' on.
                If fs IsNot Nothing Then fs.Close()
            End Try

        End SyncLock


    End Sub

    Public Sub SaveDefaults()

        SyncLock LOCK

            Try
                ' XmlWriter.Create overwrites any existing file, and Using disposes the writer
                ' even if writing fails.
                Using writer As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(FILE_PATH, xml_settings)
                    writer.WriteStartDocument()
                    ' Entries are wrapped in a single "Drawing" root element around what the
                    ' dictionary writes.
                    writer.WriteStartElement("Drawing")
                    defaults.ToXml(writer)
                    writer.WriteEndElement()
                    writer.WriteEndDocument()
                    writer.Close()
                End Using
            Catch ex As Exception
                ' Save errors are sent to cls_Globals.ErrorLog and not passed to the caller.
                cls_Globals.ErrorLog(ex)
            End Try

        End SyncLock

    End Sub

End Class

''' <summary>
''' List of stored values used for arrays; it can nest inside an XmlDictionary and hold dictionaries
''' or further arrays.
''' </summary>
Public Class XmlArray
    Inherits List(Of Object)

    Public Overloads ReadOnly Property Count As Object
        Get
            Return MyBase.Count()
        End Get
    End Property

    ''' <summary>
    ''' Writes each element as a "value" element with a Type attribute: "Object" for a dictionary,
    ''' "Array" for a nested list, and otherwise the full type name, so 1.5 as Single gives Type
    ''' "System.Single" with text 1.5.
    ''' </summary>
    Public Sub ToXml(ByRef writer As System.Xml.XmlWriter)

        Try
            Dim o As Object
            Dim type As String
            Dim v As Object
            For Each o In Me
                v = o
                type = o.GetType.FullName
                If TypeOf o Is XmlDictionary Then
                    type = "Object"
                ElseIf TypeOf o Is XmlArray Then
                    type = "Array"
                End If
                writer.WriteStartElement("value")
                writer.WriteAttributeString("Type", type)
                If TypeOf o Is XmlDictionary Then
                    o.ToXml(writer)
                ElseIf TypeOf o Is XmlArray Then
                    o.ToXml(writer)
                Else
                    ' Scalars are converted to text by late binding when passed to WriteString.
                    writer.WriteString(v)
                End If
                writer.WriteEndElement()
            Next

        Catch ex As Exception
            ' The loop sits inside the Try, so the first error stops the remaining elements from
            ' being written, and the error is sent to cls_Globals.ErrorLog.
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

End Class
