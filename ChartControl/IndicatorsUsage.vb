''' <summary>
''' Keeps a usage score for each name in shared dictionaries, saves the scores to a text file and
''' ranks names by score. LoadData fills usage from the file and SaveData writes it back. Add
''' registers each name into tmp. The first time it meets a name missing from usage, it rebuilds
''' usage so it holds only the names registered so far, moving the rest into dropped. AddClick and
''' AddSmallClick raise scores, GetMostUsedNames sorts them in descending order, and RefineCounters
''' overwrites every score from a given ordering and saves.
''' </summary>
Public Class IndicatorsUsage

    Public Shared Function IsDataExist()
        Return IO.File.Exists(SavePath)
    End Function

    Public Shared ReadOnly Property SavePath() As String
        Get
            ' The path is relative, so it resolves against the process's current directory, and
            ' every read of this property creates the folder if it is absent.
            Dim path As String = "Defaults/Usage/lv_indusage.mus"
            If Not (IO.Directory.Exists(IO.Path.GetDirectoryName(path))) Then
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
            End If
            Return path
        End Get
    End Property

    Public Shared usage As New Dictionary(Of String, Double)
    Public Shared tmp As New Dictionary(Of String, Double)
    Public Delegate Sub DataLoadedDelegate()
    Public Shared OnDataLoaded As DataLoadedDelegate

    Public Shared Sub LoadData()
        'reading data file
        If (Not (IsDataExist())) Then Exit Sub
        Dim sr As IO.StreamReader = Nothing
        Try
            usage.Clear()
            sr = New IO.StreamReader(SavePath)
            Dim str As String
            Dim splitted() As String
            While (Not (sr.EndOfStream))
                str = sr.ReadLine
                ' SaveData writes each line as name:=:value, so splitting on the colon gives name,
                ' "=", value and the score sits at index 2, e.g. "RSI:=:1.5" gives 1.5. A
                ' duplicate name or a short line throws, which is logged and stops reading with
                ' usage only partly filled.
                splitted = str.Split(CChar(":"))
                If splitted.Length > 0 Then
                    usage.Add(splitted(0), Double.Parse(splitted(2)))
                End If
            End While
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        Finally
            If (sr IsNot Nothing) Then
                sr.Close()
            End If
        End Try
    End Sub

    Public Shared Sub SaveData()
        Try
            Dim sw As New IO.StreamWriter(SavePath)
            For Each name As String In usage.Keys
                sw.WriteLine("{0}:=:{1}", name, usage.Item(name))
            Next
            sw.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Stays True until the first rebuild in Add, after which Add inserts missing names straight
    ''' into usage.
    ''' </summary>
    Private Shared add_to_tmp As Boolean = True
    Private Shared missed_count As Integer = 0
    ''' <summary>
    ''' Holds scores removed from usage by the rebuild, so a later Add of the same name restores its
    ''' old score rather than the default.
    ''' </summary>
    Private Shared dropped As New Dictionary(Of String, Double)
    Public Shared Sub Add(ByVal name As String, Optional ByVal defualt_value As Double = 0)
        If Not tmp.ContainsKey(name) Then
            tmp.Add(name, defualt_value)
        End If
        If Not usage.ContainsKey(name) Then
            If add_to_tmp Then
                missed_count += 1
            ElseIf dropped.ContainsKey(name) Then
                usage.Add(name, dropped(name))
            Else
                usage.Add(name, defualt_value)
            End If

        End If
        ' Example: usage holds A=3 and B=1 from the file, Add("A") then Add("C", 0.5) triggers the
        ' rebuild. Usage becomes A=3 and C=0.5, and dropped gets B=1, which a later Add("B") puts
        ' back.
        If missed_count > 0 AndAlso add_to_tmp Then
            add_to_tmp = False
            Dim tmp2 As New Dictionary(Of String, Double)
            For Each key As String In tmp.Keys
                If usage.ContainsKey(key) Then
                    tmp2.Add(key, usage.Item(key))
                Else
                    tmp2.Add(key, tmp.Item(key))
                End If
            Next
            For Each key As String In usage.Keys
                If Not tmp2.ContainsKey(key) Then dropped(key) = usage.Item(key)
            Next
            usage.Clear()
            For Each key As String In tmp2.Keys
                usage.Add(key, tmp2(key))
            Next
        End If
    End Sub

    Public Delegate Sub NewMostUsedDelegate(ByVal name As String, ByVal lp As Integer)
    Public Shared Event NewMostUsedIndicator As NewMostUsedDelegate

    Public Shared Sub NotifyNewMostUsed(ByVal name As String, ByVal lp As Integer)
        RaiseEvent NewMostUsedIndicator(name, lp)
    End Sub

    Public Shared Sub AddClick(ByVal name As String, Optional ByVal defaultValue As Double = 0.0)
        ' A full click weighs 0.6, twice a small click, and names not already in usage are
        ' ignored. The callback receives the updated score.
        If usage.ContainsKey(name) Then usage(name) += 0.6
        If OnClickAdded IsNot Nothing AndAlso usage.ContainsKey(name) Then
            OnClickAdded(name, usage(name))
        End If
    End Sub

    Public Shared Sub AddSmallClick(ByVal name As String, Optional ByVal defaultValue As Double = 0.0)
        If usage.ContainsKey(name) Then usage(name) += 0.3
    End Sub

    Private Shared Function PierComparetor(ByVal pier1 As KeyValuePair(Of String, Double), ByVal pier2 As KeyValuePair(Of String, Double)) As Integer
        ' The arguments are compared in reverse, so the sort puts the highest score first.
        Return pier2.Value.CompareTo(pier1.Value)
    End Function

    Private Shared Function NamesComparetor(ByVal name1 As String, ByVal name2 As String) As Integer
        If usage.ContainsKey(name1) And usage.ContainsKey(name2) Then
            Return usage.Item(name1).CompareTo(usage.Item(name2))
        Else
            Return 0
        End If
    End Function
    Public Shared Function GetMostUsedNames() As String()
        Dim lst As New List(Of KeyValuePair(Of String, Double))
        For Each name As String In usage.Keys
            lst.Add(New KeyValuePair(Of String, Double)(name, usage.Item(name)))
        Next
        lst.Sort(AddressOf PierComparetor)
        Dim names(lst.Count - 1) As String
        For i As Integer = 0 To lst.Count - 1
            names(i) = lst(i).Key
        Next
        Return names
    End Function

    Public Shared Function GetMostUsedNames(ByVal elements_count As Integer) As String()
        ' A count of zero, a negative count or one larger than the number of names falls back to
        ' returning every name.
        If elements_count > usage.Count OrElse elements_count < 1 Then elements_count = usage.Count
        Dim lst As New List(Of KeyValuePair(Of String, Double))
        For Each name As String In usage.Keys
            lst.Add(New KeyValuePair(Of String, Double)(name, usage.Item(name)))
        Next
        lst.Sort(AddressOf PierComparetor)
        Dim names(elements_count - 1) As String
        For i As Integer = 0 To elements_count - 1
            names(i) = lst(i).Key
        Next
        Return names
    End Function

    Public Shared Function GetUsageCount(ByVal name As String) As Double
        If usage.ContainsKey(name) Then
            Return usage.Item(name)
        Else
            Return 0
        End If
    End Function

    Public Shared Sub RefineCounters(ByVal names() As String)
        ' Names are scored in the order given, 2.0, 1.9, 1.8 and so on. A name not in usage still
        ' uses up a step, and after twenty steps the scores reach zero and then go negative.
        Dim counter As Double = 2
        ' The keys are copied first because assigning to usage while enumerating its Keys
        ' collection would throw.
        Dim keys(usage.Keys.Count - 1) As String
        usage.Keys.CopyTo(keys, 0)
        For Each key As String In keys
            usage(key) = 0.0
        Next
        For i As Integer = 0 To names.Length - 1
            If usage.ContainsKey(names(i)) Then usage(names(i)) = counter
            counter -= 0.1
        Next
        SaveData()
    End Sub

    ''' <summary>
    ''' Called by AddClick with the name and its new score, and left unset unless a caller assigns
    ''' it.
    ''' </summary>
    Public Shared OnClickAdded As ClickAddedDelegate
    Public Delegate Sub ClickAddedDelegate(ByVal name As String, ByVal count As Double)

End Class
