''' <summary>
''' Stores indicator formulas per chart area as strings: areas are joined by ";" and formulas within
''' an area by "#". For example, "MAIN#RSI;MACD" means area 0 holds MAIN and RSI, and area 1 holds
''' MACD. The add and remove methods split an area's string, edit it, and join it back in place.
''' </summary>
Public Class cls_ChartFormulas
    Private m_Areas As New ArrayList

    Public Property DefaultFormulas() As Object
        Get
            Try
                Return Join(m_Areas.ToArray, ";")
            Catch ex As Exception
                ErrorLog(ex)
            End Try
            ' Returned only if joining throws.
            Return "MAIN"
        End Get
        Set(ByVal value As Object)
            Try
                m_Areas.Clear()
                m_Areas.AddRange(Split(value, ";"))
            Catch ex As Exception
                ErrorLog(ex)
            End Try
        End Set
    End Property

    Public Function GetAllFormulas(ByVal areaID As Integer) As String()
        Try
            ' Any areaID past the end yields an empty array, and so does a negative one, through
            ' the caught exception.
            If m_Areas.Count <= areaID Then
                Return New String() {}
            End If
            Return Split(m_Areas.Item(areaID), "#")
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return New String() {}
    End Function

    Public Sub AddIndicator(ByVal indicatorName As String, ByVal areaID As Integer, ByVal formulaID As Integer)
        Try
            Dim areacount As Integer = m_Areas.Count - 1
            ' An areaID past the end appends one new area at the next index. For example, with 2
            ' areas, areaID 5 creates area 2.
            If areacount < areaID Then
                m_Areas.Add(indicatorName)
                Exit Sub
            End If
            Dim args As String() = Split(m_Areas.Item(areaID), "#")
            Dim argcount As Integer = args.Length - 1
            ' A formulaID past the end appends a formula. For example, "MAIN#RSI" with formulaID 4
            ' and "MACD" becomes "MAIN#RSI#MACD", while formulaID 1 would give "MAIN#MACD".
            If argcount < formulaID Then
                m_Areas.Item(areaID) &= "#" & indicatorName
            Else
                args(formulaID) = indicatorName
                m_Areas.Item(areaID) = Join(args, "#")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Sub RemoveArea(ByVal areaID As Integer)
        Try
            Dim areacount = m_Areas.Count - 1
            If areacount < areaID Then
                Exit Sub
            End If
            ' Later areas shift down one index, so callers' areaIDs for them change.
            m_Areas.RemoveAt(areaID)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Sub RemoveIndicator(ByVal areaID As Integer, ByVal formulaID As Integer)
        Try
            Dim areacount = m_Areas.Count - 1
            If areacount < areaID Then
                Exit Sub
            End If
            Dim args() As String = Split(m_Areas.Item(areaID), "#")
            Dim temp As New ArrayList(args)
            Dim argcount = temp.Count - 1
            If argcount < formulaID Then
                Exit Sub
            End If
            ' Removing an area's only formula leaves an empty string for that area rather than
            ' removing the area.
            temp.RemoveAt(formulaID)
            Me.m_Areas.Item(areaID) = Join(temp.ToArray, "#")
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
End Class
