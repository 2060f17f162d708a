' Keeps one string of drawings per symbol in a one-table DataSet with Symbol and Drawings columns,
' and stores it as XML. The constructor picks a random file name under the startup path's
' Defaults\Drawings\tmp folder and builds the table. Callers add or replace rows with
' UpdateTechnicalDrawings. SaveToFile then writes the set to that file, or deletes the file when
' no rows remain. Both read methods clear the set, rewrite CompanyID tags in the file as Symbol
' tags, and then load it. Every Sub and Function catches exceptions and logs them through
' cls_Globals.ErrorLog instead of rethrowing, so a failure shows up only as a default result.
Imports System
Imports System.Data
Imports System.IO
Public Class cls_TechnicalDrawings
#Region "Constructor"
    Public Sub New()
        Try
            ' Each instance starts with its own random temp name, so instances normally write to
            ' separate files unless FileName is reassigned.
            m_FileName = RandomFileName()
            CreateTemplatesDataSet()
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "Private members"
    Private dsTechnicalDrawings As New DataSet("TechnicalDrawings")
    Private dtTechnicalDrawing As New DataTable("TechnicalDrawing")
    ''' <summary>
    ''' The path ends in a backslash, so FilePath and the file methods join it directly to the file
    ''' name.
    ''' </summary>
    Private m_BaseFilePath As String = Windows.Forms.Application.StartupPath & "\Defaults\Drawings\tmp\"
    Private m_FileName As String = ""
#End Region

#Region "Properties"
    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal Value As String)
            ' A blank or whitespace-only name is replaced by a new random name, so the file path
            ' always ends in a file name.
            If Value.Trim = "" Then
                m_FileName = RandomFileName()
            Else
                m_FileName = Value
            End If
        End Set
    End Property

    Public ReadOnly Property FilePath() As String
        Get
            Return m_BaseFilePath & m_FileName
        End Get
    End Property

    ''' <summary>
    ''' The other methods reach the table through dsTechnicalDrawings.Tables("TechnicalDrawing"),
    ''' not this field, so the getter returns the set's table only while the setter has not replaced
    ''' the field.
    ''' </summary>
    Public Property TechnicalDrawingTable() As DataTable
        Get
            Return dtTechnicalDrawing
        End Get
        Set(ByVal Value As DataTable)
            dtTechnicalDrawing = Value
        End Set
    End Property
    
#End Region

#Region "Public Methods"
    Public Sub SaveToFile()
        Try
            ' With no rows, any old file is removed instead of being overwritten with an empty
            ' set. A count of -1 from a failed lookup also takes this branch.
            If GetTechnicalDrawingsCount() < 1 Then
                DeleteFile()
                Exit Sub
            End If

            ' WriteXml cannot create missing folders, so the tmp folder is made first.
            If (Not Directory.Exists(m_BaseFilePath)) Then Directory.CreateDirectory(m_BaseFilePath)
            dsTechnicalDrawings.WriteXml(m_BaseFilePath & m_FileName)
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Public Sub SaveToExternalFile(ByVal path As String)
        Try
            ' Unlike SaveToFile, this writes even when the table is empty and does not create the
            ' target folder.
            dsTechnicalDrawings.WriteXml(path)
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Public Sub ReadFromFile()
        Dim drawingsFile As String
        Try
            ' Clearing first stops ReadXml from merging the file's rows with rows already loaded.
            ' When the file is absent, the set is simply left empty.
            dsTechnicalDrawings.Clear()
            drawingsFile = m_BaseFilePath & m_FileName

            If File.Exists(drawingsFile) Then
                ' Rewrites the file on disk before loading, so files that use CompanyID elements
                ' fill the Symbol column.
                ConvertTAG_CompanyIDToSymbol(drawingsFile)
                dsTechnicalDrawings.ReadXml(drawingsFile)
                ' Marks the loaded rows as unchanged, so they do not count as pending additions.
                dsTechnicalDrawings.AcceptChanges()
            End If
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Public Sub ReadFromExternalFile(ByVal path As String)
        Try
            dsTechnicalDrawings.Clear()
            dsTechnicalDrawings.AcceptChanges()
            ConvertTAG_CompanyIDToSymbol(path)
            dsTechnicalDrawings.ReadXml(path)
            dsTechnicalDrawings.AcceptChanges()
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Public Sub UpdateTechnicalDrawings(ByVal symbol As String, ByVal drawings As String)
        Dim drows() As DataRow
        Dim drw As DataRow
        Dim rowCount As Integer
        Try
            'first try to find if drawings for the symbol already exist
            drows = dsTechnicalDrawings.Tables("TechnicalDrawing").Select("Symbol='" & Replace(symbol, "'", "''") & "'")

            ' Only the first matching row is updated, so a symbol keeps at most the one row this
            ' method creates.
            If drows.Length = 0 Then
                drw = dsTechnicalDrawings.Tables("TechnicalDrawing").NewRow
                drw("Symbol") = symbol
                drw("Drawings") = drawings

                dsTechnicalDrawings.Tables("TechnicalDrawing").Rows.Add(drw)
                dsTechnicalDrawings.AcceptChanges()
            Else
                ' IndexOf finds the matched row's position, so the edit lands on the same row that
                ' Select returned.
                rowCount = dsTechnicalDrawings.Tables("TechnicalDrawing").Rows.IndexOf(drows(0))
                With dsTechnicalDrawings.Tables("TechnicalDrawing")
                    .Rows(rowCount).Item("Drawings") = drawings
                End With
                dsTechnicalDrawings.AcceptChanges()
            End If
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Public Sub DeleteTechnicalDrawingsBySymbol(ByVal symbol As String)
        Dim rows() As DataRow
        Dim index As Integer
        Try
            rows = dsTechnicalDrawings.Tables("TechnicalDrawing").Select("Symbol='" & Replace(symbol, "'", "''") & "'")
            ' Only the first matching row is removed, and no AcceptChanges follows here, unlike in
            ' UpdateTechnicalDrawings.
            If rows.Length < 1 Then Exit Sub

            index = dsTechnicalDrawings.Tables("TechnicalDrawing").Rows.IndexOf(rows(0))
            dsTechnicalDrawings.Tables("TechnicalDrawing").Rows.RemoveAt(index)
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Public Sub DeleteTechnicalDrawings()
        Try
            ' Only the in-memory rows go. The file is removed when SaveToFile next runs and finds
            ' no rows.
            dsTechnicalDrawings.Tables("TechnicalDrawing").Rows.Clear()
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Public Sub DeleteFile()
        Dim drawingsFile As String
        Try
            drawingsFile = m_BaseFilePath & m_FileName

            If File.Exists(drawingsFile) Then File.Delete(drawingsFile)
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Public Function GetTechnicalDrawingsCount() As Integer
        Try
            Return dsTechnicalDrawings.Tables("TechnicalDrawing").Rows.Count
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
        ' -1 is reached only after an exception and tells a failed lookup apart from an empty
        ' table.
        Return -1
    End Function

    Public Function GetAllDrawings(ByVal symbol As String) As DataRow()
        Try
            Return dsTechnicalDrawings.Tables("TechnicalDrawing").Select("Symbol='" & Replace(symbol, "'", "''") & "'")
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
        ' Declaring the bound as -1 makes a zero-length array, so callers receive an empty array
        ' rather than Nothing.
        Dim temp(-1) As DataRow
        Return temp
    End Function

    Public Function GetAllDrawings() As DataRow()
        Try
            Return dsTechnicalDrawings.Tables("TechnicalDrawing").Select()
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
        Dim temp(-1) As DataRow
        Return temp
    End Function
#End Region

#Region "Private Methods"
    Private Sub CreateTemplatesDataSet()
        Dim ClmnSymbol As DataColumn
        Dim ClmnDrawings As DataColumn
        Try
            ' Replaces the table created by the field initializer, so the table added to the set
            ' is this new one.
            dtTechnicalDrawing = New DataTable("TechnicalDrawing")
            ClmnSymbol = New DataColumn("Symbol", GetType(System.String))
            ClmnDrawings = New DataColumn("Drawings", GetType(System.String))
            dtTechnicalDrawing.Columns.AddRange(New DataColumn() {ClmnSymbol, ClmnDrawings})
            dsTechnicalDrawings.Tables.Add(dtTechnicalDrawing)

            dsTechnicalDrawings.AcceptChanges()
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Function RandomFileName() As String
        Try
            ' Seeding from a fresh GUID hash gives distinct seeds even to instances created within
            ' the same moment. Next is non-negative, giving names such as Drawings_123456.tcd.
            Dim rnd As New Random(Guid.NewGuid().GetHashCode())
            Return "Drawings_" & rnd.Next & ".tcd"
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
        Return ""
    End Function

    Private Sub ConvertTAG_CompanyIDToSymbol(ByVal filePath As String)
        Try
            If File.Exists(filePath) Then
                Dim contentFile As String = File.ReadAllText(filePath)
                ' A plain text replace matches only the exact bare tags, so a tag that carries
                ' attributes is left unchanged.
                contentFile = contentFile.Replace("<CompanyID>", "<Symbol>")
                contentFile = contentFile.Replace("</CompanyID>", "</Symbol>")
                File.WriteAllText(filePath, contentFile)
            End If
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

#End Region
End Class
