' Keeps a score for each indicator name in shared dictionaries and saves it to a text file with
' one "INDICATOR_USED: name: score" line per name. LoadData fills usage from the file. Add
' registers the names the program knows, and the first Add that finds its name missing from usage
' rebuilds usage to match the registered set. AddClick and AddSmallClick raise scores,
' GetMostUsedNames ranks names by score, and RefineCounters resets scores from an ordered list and
' saves them. Loaded scores survive that rebuild only if LoadData ran before it.
Imports System.IO
Public Class IndicatorsUsage
    ''' <summary>
    ''' Score for each name. Only the keys here are ranked, clicked or saved.
    ''' </summary>
    Public Shared usage As New Dictionary(Of String, Double)
    ''' <summary>
    ''' Every name ever passed to Add, with the default value given on its first call.
    ''' </summary>
    Private Shared tmp As New Dictionary(Of String, Double)
    Public Delegate Sub ClickAddedDelegate(ByVal name As String, ByVal count As Double)
    Public Delegate Sub DataLoadedDelegate()
    Public Shared OnClickAdded As ClickAddedDelegate
    Public Shared OnDataLoaded As DataLoadedDelegate
    ''' <summary>
    ''' True until the one-time rebuild in Add has run. After that, Add writes missing names
    ''' straight into usage.
    ''' </summary>
    Private Shared add_to_tmp As Boolean = True
    ''' <summary>
    ''' Counts Add calls whose name was not yet in usage. The first such call starts the rebuild.
    ''' </summary>
    Private Shared missed_count As Integer = 0
    ''' <summary>
    ''' Loaded scores for names that were not yet registered when the rebuild ran, held until Add
    ''' asks for them.
    ''' </summary>
    Private Shared dropped As New Dictionary(Of String, Double)
    ''' <summary>
    ''' The path is relative to the current working directory, and each read creates the config
    ''' folder if it is missing.
    ''' </summary>
    Public Shared ReadOnly Property SavePath() As String
        Get
            Dim fname As String = "config\IndicatorsUsageCount.txt"
            If (Not Directory.Exists(Path.GetDirectoryName(fname))) Then
                Directory.CreateDirectory(Path.GetDirectoryName(fname))
            End If
            Return fname
        End Get
    End Property

    Public Shared Function IsDataExist()
        Return IO.File.Exists(SavePath)
    End Function
    ''' <summary>
    ''' Clears usage before reading. A bad number or a duplicate name logs the error and stops,
    ''' keeping only the lines read so far. For example, "INDICATOR_USED: RSI: 2.4" splits into
    ''' three parts and loads RSI = 2.4.
    ''' </summary>
    Public Shared Sub LoadData()
        If Not (IsDataExist()) Then
            Exit Sub
        End If
        Dim r As StreamReader = Nothing
        Try
            Dim data() As String
            usage.Clear()
            r = New StreamReader(SavePath)
            While Not (r.EndOfStream)
                data = r.ReadLine.Split(":"c)
                If data.Length > 0 Then
                    ' Names may hold ':' themselves ("period:=20"), so the name is everything between
                    ' the label and the last ':', and the score is after it.
                    usage.Add(String.Join(":", data, 1, data.Length - 2).Trim(), Double.Parse(data(data.Length - 1)))
                End If
            End While
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        Finally
            If Not (r Is Nothing) Then
                r.Close()
            End If
        End Try
    End Sub
    Public Shared Sub SaveData()
        Try
            Dim w As New StreamWriter(SavePath)
            For Each key As String In usage.Keys
                Call w.WriteLine("INDICATOR_USED: {0}: {1}", key, usage.Item(key))
            Next
            w.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Duplicate names are ignored. After the rebuild, new names go straight into usage with their
    ''' loaded score, or the default value when the file had none.
    ''' </summary>
    Public Shared Sub Add(ByVal name As String, Optional ByVal defualt_value As Double = 0.0)

        ' Example: the file loaded A=3 and B=1, then Add("A") and Add("C", 0.5) are called. C is
        ' missing, so the rebuild runs and usage becomes {A:3, C:0.5} with dropped = {B:1}. A
        ' later Add("B") restores B=1.
        If Not (tmp.ContainsKey(name)) Then
            Call tmp.Add(name, defualt_value)
        End If

        If Not (usage.ContainsKey(name)) Then
            If add_to_tmp Then
                missed_count += 1
            ElseIf dropped.ContainsKey(name) Then
                Call usage.Add(name, dropped(name))
            Else
                Call usage.Add(name, defualt_value)
            End If
        End If

        ' Runs at most once. It rebuilds usage to hold exactly the names seen by Add so far,
        ' keeping loaded scores; loaded names not added yet are kept aside and get their
        ' scores back when they are added later.
        If (missed_count > 0 AndAlso add_to_tmp) Then

            add_to_tmp = False

            Dim temp As New Dictionary(Of String, Double)
            For Each key As String In tmp.Keys
                If (usage.ContainsKey(key)) Then
                    temp.Add(key, usage.Item(key))
                Else
                    temp.Add(key, tmp.Item(key))
                End If
            Next
            For Each key As String In usage.Keys
                If Not temp.ContainsKey(key) Then dropped(key) = usage.Item(key)
            Next

            usage.Clear()

            For Each key As String In temp.Keys
                usage.Add(key, temp.Item(key))
            Next
        End If

    End Sub
    ''' <summary>
    ''' Names not in usage are ignored and raise no event. A known name gains 0.6 and its new score
    ''' is passed to OnClickAdded.
    ''' </summary>
    Public Shared Sub AddClick(ByVal name As String, Optional ByVal defaultValue As Double = 0.0)
        If (usage.ContainsKey(name)) Then
            usage.Item(name) += 0.6
        End If
        If Not (OnClickAdded Is Nothing) AndAlso usage.ContainsKey(name) Then
            Call OnClickAdded.Invoke(name, usage.Item(name))
        End If
    End Sub
    ''' <summary>
    ''' Raises a known name by half a click, 0.3, without firing OnClickAdded.
    ''' </summary>
    Public Shared Sub AddSmallClick(ByVal name As String, Optional ByVal defaultValue As Double = 0.0)
        If (usage.ContainsKey(name)) Then
            usage.Item(name) += 0.3
        End If
    End Sub

    ''' <summary>
    ''' The arguments are compared in reverse order, so sorting puts the highest score first.
    ''' </summary>
    Private Shared Function PierComparetor(ByVal pier1 As KeyValuePair(Of String, Double), ByVal pier2 As KeyValuePair(Of String, Double)) As Integer
        Return pier2.Value.CompareTo(pier1.Value)
    End Function
    Private Shared Function NamesComparetor(ByVal name1 As String, ByVal name2 As String) As Integer
        If (usage.ContainsKey(name1) And usage.ContainsKey(name2)) Then
            Return usage.Item(name1).CompareTo(usage.Item(name2))
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Returns every name ordered from highest to lowest score. An empty usage gives a zero-length
    ''' array, and names with equal scores come back in no guaranteed order.
    ''' </summary>
    Public Shared Function GetMostUsedNames() As String()
        Dim temp As New List(Of KeyValuePair(Of String, Double))
        For Each key As String In usage.Keys
            temp.Add(New KeyValuePair(Of String, Double)(key, usage.Item(key)))
        Next
        temp.Sort(AddressOf PierComparetor)
        Dim result(temp.Count - 1) As String
        For i As Integer = 0 To temp.Count - 1
            result(i) = temp.Item(i).Key
        Next
        Return result
    End Function

    Public Shared Function GetMostUsedNames(ByVal elements_count As Integer) As String()
        ' A count below 1 or above the number of names means all names, so with 5 names, 0 or 9
        ' both return 5.
        If (elements_count > usage.Count OrElse elements_count < 1) Then
            elements_count = usage.Count
        End If
        Dim temp As New List(Of KeyValuePair(Of String, Double))
        For Each key As String In usage.Keys
            temp.Add(New KeyValuePair(Of String, Double)(key, usage.Item(key)))
        Next
        temp.Sort(AddressOf PierComparetor)
        Dim result(elements_count - 1) As String
        For i As Integer = 0 To elements_count - 1
            result(i) = temp.Item(i).Key
        Next
        Return result
    End Function
    Public Shared Function GetUsageCount(ByVal name As String) As Double
        If (usage.ContainsKey(name)) Then
            Return usage.Item(name)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Keys are copied first because setting values while enumerating Keys would invalidate the
    ''' enumerator. Names in the list get 2.0, 1.9, 1.8 and so on by position, and every other name
    ''' gets 0. A listed name not in usage still uses up its step.
    ''' </summary>
    Public Shared Sub RefineCounters(ByVal names As String())
        Dim defualt_count As Double = 2.0
        Dim array(usage.Keys.Count - 1) As String
        usage.Keys.CopyTo(array, 0)
        For Each key As String In array
            usage.Item(key) = 0
        Next
        For i As Integer = 0 To names.Length - 1
            If (usage.ContainsKey(names(i))) Then
                usage.Item(names(i)) = defualt_count
            End If
            defualt_count -= 0.1
        Next
        SaveData()
    End Sub
End Class
