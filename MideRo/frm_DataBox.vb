' Shows one company's price history in a grid window that is kept as a single shared instance. The
' constructor builds the controls, mirrors them for non-English languages and sets translated
' captions. Callers then push data through RefreshDataEditorData, which writes one grid row per
' usable bar, with the highest series index at the top. Header clicks toggle a column's sort
' order, and the custom sort compares cell values as dates. On close, the window's bounds are
' saved and the matching menu item and toolbar button on frm_Main are unchecked.
Imports TenTec.Windows.iGridLib

Public Class frm_DataBox

#Region "Singleton Implementation"

    ''' <summary>
    ''' Holds the window that Instance hands out. It is replaced only when it is Nothing or
    ''' disposed, so a closed form is rebuilt on the next request.
    ''' </summary>
    Private Shared _Instance As frm_DataBox = Nothing
    ''' <summary>
    ''' Setup exceptions are logged, not thrown, so the form can come back only partly initialised.
    ''' </summary>
    Public Sub New()

        Try
            InitializeComponent()
            SetCtrlDirection()
            SetCtrlText()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reuses the live window or creates a new one, then raises it in the z-order. On an exception
    ''' it logs the error and returns Nothing.
    ''' </summary>
    Public Shared Function Instance(ByRef parent As Form) As frm_DataBox
        Try
            If _Instance Is Nothing OrElse _Instance.IsDisposed Then
                _Instance = New frm_DataBox()
            End If
            _Instance.BringToFront()
            Return _Instance
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return Nothing

    End Function

#End Region

    Private Sub SetCtrlDirection()
        Try
            ' Only "en" keeps left-to-right. Every other language mirrors the form and the
            ' grid.
            If language = "en" Then
                Exit Sub
            End If
            'Arabizing
            Me.RightToLeftLayout = True
            Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
            IGrid1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The second argument of each ArabizingFormText call is the translation index for that key.
    ''' RefreshDataEditorData fills grid columns 0 to 5 with date, open, high, low, close and
    ''' volume, in that order.
    ''' </summary>
    Private Sub SetCtrlText()
        Try
            Me.Text = cls_TextTranslation.ArabizingFormText("frm_DataBox", 0)
            Me.IGrid1.Cols.Item(0).Text = cls_TextTranslation.ArabizingFormText("Ticker", 1)
            Me.IGrid1.Cols.Item(1).Text = cls_TextTranslation.ArabizingFormText("Open", 2)
            Me.IGrid1.Cols.Item(2).Text = cls_TextTranslation.ArabizingFormText("High", 3)
            Me.IGrid1.Cols.Item(3).Text = cls_TextTranslation.ArabizingFormText("Low", 4)
            Me.IGrid1.Cols.Item(4).Text = cls_TextTranslation.ArabizingFormText("Close", 5)
            Me.IGrid1.Cols.Item(5).Text = cls_TextTranslation.ArabizingFormText("Volume", 6)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub frm_DataBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the window's position and size through RegistryManger, then unchecks the frm_Main menu
    ''' item and toolbar button tied to this window.
    ''' </summary>
    Private Sub frm_DataBox_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try


            RegistryManger.DataBoxLeft = Me.Location.X
            RegistryManger.DataBoxTop = Me.Location.Y
            RegistryManger.DataBoxWidth = Me.Size.Width
            RegistryManger.DataBoxHeight = Me.Size.Height

            frm_Main.DataBoxToolStripMenuItem.Checked = False
            frm_Main.TSB_DataBox.Checked = False

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The title is set before the null check, so a Nothing provider changes only the caption and
    ''' leaves the grid as it was. Each series must be at least as long as Date; a shorter one
    ''' raises an index error, which is logged and leaves the rows written so far.
    ''' </summary>
    Public Sub RefreshDataEditorData(ByVal companyName As String, ByRef dp As RalreVel.DataProvider.IDataProvider)
        Try
            Me.Text = cls_TextTranslation.ArabizingFormText("DataBoxTitle", 0) & " " & companyName

            If dp Is Nothing Then Exit Sub
            Dim date_() As Double = dp("Date")
            Dim open_() As Double = dp("Open")
            Dim high_() As Double = dp("High")
            Dim low_() As Double = dp("Low")
            Dim close_() As Double = dp("Close")
            Dim volume_() As Double = dp("Volume")

            Me.IGrid1.Rows.Clear()

            ' Rows are preallocated, one per date, so that cells can be written by index. Empty
            ' series give x = -1, zero rows and no loop passes.
            Dim x As Integer = date_.Length - 1

            Me.IGrid1.Rows.Count = x + 1

            ' v walks the series down from the last index while rowCount walks the grid down from
            ' the top. With 3 dates, row 0 gets index 2, row 1 index 1, and row 2 index 0. v drops
            ' by one on every pass, so each index is visited exactly once.
            Dim v As Integer = x
            Dim rowCount As Integer = 0
            Dim rowsAdded As Integer = 0
            For i As Integer = 0 To x
                ' Skips bars whose close is not numeric or whose converted high is the text NaN,
                ' and such bars use no grid row.
                If Not IsNumeric(close_(v)) Or convertDoubleData(high_(v)).Equals("NaN") Then
                    v -= 1
                Else
                    Me.IGrid1.Rows(rowCount).Cells(0).Value = Date.FromOADate(date_(v)).ToString("yyyy-MM-dd")
                    Me.IGrid1.Rows(rowCount).Cells(0).Value = Replace(Me.IGrid1.Rows(rowCount).Cells(0).Value, " 00:00:00", "")
                    Me.IGrid1.Rows(rowCount).Cells(1).Value = convertDoubleData(open_(v))
                    Me.IGrid1.Rows(rowCount).Cells(2).Value = convertDoubleData(high_(v))
                    Me.IGrid1.Rows(rowCount).Cells(3).Value = convertDoubleData(low_(v))
                    Me.IGrid1.Rows(rowCount).Cells(4).Value = convertDoubleData(close_(v))
                    Me.IGrid1.Rows(rowCount).Cells(5).Value = convertIntegerData(volume_(v))

                    rowsAdded += 1
                    rowCount += 1
                    v -= 1
                End If
            Next i
            ' Trims unused preallocated rows down to rowsAdded; for example, 10
            ' dates with 3 skipped leave 7 rows. When nothing is skipped, Count already equals
            ' rowsAdded and nothing is removed.
            While rowsAdded < Me.IGrid1.Rows.Count
                Me.IGrid1.Rows.RemoveAt(Me.IGrid1.Rows.Count - 1)
            End While
            Me.IGrid1.Refresh()
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' A column not yet in the sort object starts ascending; an already sorted column flips between
    ''' ascending and descending.
    ''' </summary>
    Private Sub IGrid1_ColHdrMouseUp(ByVal sender As Object, ByVal e As TenTec.Windows.iGridLib.iGColHdrMouseUpEventArgs) Handles IGrid1.ColHdrMouseUp
        Try


            Dim colKey As [String] = IGrid1.Cols(e.ColIndex).Key
            Dim so As iGSortObject = IGrid1.SortObject
            If so.Count < 1 OrElse so.IndexOf(e.ColIndex) = -1 Then
                IGrid1.Cols(e.ColIndex).SortOrder = iGSortOrder.Ascending
            ElseIf (so(so.IndexOf(e.ColIndex)).SortOrder = iGSortOrder.Ascending) Then
                IGrid1.Cols(e.ColIndex).SortOrder = iGSortOrder.Descending
            ElseIf (so(so.IndexOf(e.ColIndex)).SortOrder = iGSortOrder.Descending) Then
                IGrid1.Cols(e.ColIndex).SortOrder = iGSortOrder.Ascending
            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Parses both values as dates using the invariant culture. Nothing, empty, NULL and - become
    ''' MaxValue when ascending and MinValue when descending, so those cells sort after every real
    ''' date in both directions. A value that fails to parse throws, and the error is logged with
    ''' e.Result left unset.
    ''' </summary>
    Private Sub IGrid1_CustomSort(ByVal sender As Object, ByVal e As TenTec.Windows.iGridLib.iGCustomSortEventArgs) Handles IGrid1.CustomSort
        Try

            Dim colKey As [String] = IGrid1.Cols(e.ColIndex).Key
            Dim so As iGSortObject = IGrid1.SortObject
            If (so(so.IndexOf(e.ColIndex)).SortOrder = iGSortOrder.Ascending) Then
                Dim val1 As DateTime = DateTime.MaxValue
                Dim val2 As DateTime = DateTime.MaxValue
                If (Not e.Value1 Is Nothing) And e.Value1 <> "" And e.Value1 <> "NULL" And e.Value1 <> "-" Then
                    val1 = Convert.ToDateTime(e.Value1, System.Globalization.CultureInfo.InvariantCulture)
                End If
                If (Not e.Value2 Is Nothing) And e.Value2 <> "" And e.Value2 <> "NULL" And e.Value2 <> "-" Then
                    val2 = Convert.ToDateTime(e.Value2, System.Globalization.CultureInfo.InvariantCulture)
                End If
                e.Result = val1.CompareTo(val2)
            Else
                Dim val1 As DateTime = DateTime.MinValue
                Dim val2 As DateTime = DateTime.MinValue
                If (Not e.Value1 Is Nothing) And e.Value1 <> "" And e.Value1 <> "NULL" And e.Value1 <> "-" Then
                    val1 = Convert.ToDateTime(e.Value1, System.Globalization.CultureInfo.InvariantCulture)
                End If
                If (Not e.Value2 Is Nothing) And e.Value2 <> "" And e.Value2 <> "NULL" And e.Value2 <> "-" Then
                    val2 = Convert.ToDateTime(e.Value2, System.Globalization.CultureInfo.InvariantCulture)
                End If
                e.Result = val1.CompareTo(val2)
            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

End Class
