''' <summary>
''' Keeps chart indicator layout as a list of areas, each area a single string of indicator names
''' joined by " | ". DefaultFormulas turns the whole list into text, one area per CRLF-separated
''' line, and rebuilds it from such text. The other methods address an area by its list index and an
''' indicator by its position inside that area's string, splitting it, editing it and joining it
''' again. Every member catches exceptions, passes them to ErrorLog and falls back to an empty
''' result or no change.
''' </summary>
Public Class cls_ChartFormulas
    Private m_Areas As New ArrayList
    Public Property DefaultFormulas()
        Get
            Try
                ' Joining on CRLF mirrors the setter, so this text can be assigned back to restore
                ' the same areas.
                Return Join(m_Areas.ToArray, vbCrLf)
            Catch ex As Exception
                ErrorLog(ex)
            End Try
            Return ""
        End Get
        Set(ByVal value)
            Try
                ' The old areas are cleared first, so assigning replaces the layout rather than
                ' appending to it.
                m_Areas.Clear()

                m_Areas.AddRange(Split(CStr(value), vbCrLf))

            Catch ex As Exception
                ErrorLog(ex)
            End Try
        End Set
    End Property
    Public Function GetAllFormulas(ByVal areaID As Integer) As String()
        Try
            ' An area index past the end yields an empty array instead of an exception.
            If m_Areas.Count <= areaID Then Return New String() {}
            Return Split(CStr(m_Areas(areaID)), " | ")
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return New String() {}
    End Function
    Public Sub AddIndicator(ByVal indicatorName As String, ByVal areaID As Integer, ByVal formulaID As Integer)
        Try
            Dim AreasCount As Integer = m_Areas.Count - 1
            ' An out-of-range areaID appends a new area at the end, so with 2 areas, areaID 5
            ' creates area 2.
            If AreasCount < areaID Then
                m_Areas.Add(indicatorName)
                Exit Sub
            End If
            Dim FormulaeList() As String = Split(CStr(m_Areas(areaID)), " | ")
            Dim FormulaeCount As Integer = FormulaeList.Length - 1
            ' With "A | B" and name C, formulaID 5 appends to give "A | B | C", while formulaID 1
            ' replaces B.
            If FormulaeCount < formulaID Then
                m_Areas(areaID) &= " | " & indicatorName
            Else
                FormulaeList(formulaID) = indicatorName
                m_Areas(areaID) = Join(FormulaeList, " | ")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Public Sub RemoveArea(ByVal areaID As Integer)
        Try
            Dim AreasCount As Integer = m_Areas.Count - 1
            If AreasCount < areaID Then
                Exit Sub
            End If

            ' Later areas shift down one index, so saved areaIDs above this one now point
            ' elsewhere.
            m_Areas.RemoveAt(areaID)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Public Sub RemoveIndicator(ByVal areaID As Integer, ByVal formulaID As Integer)
        Try
            Dim AreasCount As Integer = m_Areas.Count - 1
            If AreasCount < areaID Then
                Exit Sub
            End If
            Dim FormulaeList() As String = Split(CStr(m_Areas(areaID)), " | ")
            Dim FormulaeList2 As New ArrayList(FormulaeList)
            Dim FormulaeCount As Integer = FormulaeList2.Count - 1
            If FormulaeCount < formulaID Then
                Exit Sub
            Else
                FormulaeList2.RemoveAt(formulaID)

                ' Removing the only indicator leaves the area as an empty string rather than
                ' deleting the area.
                m_Areas(areaID) = Join(FormulaeList2.ToArray, " | ")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
End Class
