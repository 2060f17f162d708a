''' <summary>
''' A floating, single-instance window that shows one company's chart values as a two-column
''' label/value table with a bold title row. FillChartValues stores the company name and a
''' semicolon-separated "label=value" string, then RefreshData parses it into rows, translates the
''' labels, measures column widths and invalidates the form. The Paint handler then calls PaintTo to
''' draw the table. A Graphics object taken from the form is kept in a field for text measuring and
''' is disposed when the handle is destroyed. Window bounds are read from the registry manager on
''' load and written back on closing.
''' </summary>
Public Class frm_ChartValues
    Inherits System.Windows.Forms.Form
    Private m_Data As String
    ''' <summary>
    ''' One entry per parsed "label=value" pair: index 0 holds the translated label and index 1
    ''' holds the raw value text.
    ''' </summary>
    Private m_LabelValueRows()() As String
    Private m_CurrentG As Graphics

    Public m_RowHeight As Integer = 20
    Public m_RowSpace As Integer = 2
    Public m_ColumnSpace As Integer = 2
    Public m_AutoHeight As Boolean = False
    Public m_AutoWidth As Boolean = True
    ''' <summary>
    ''' Holds the label and value column widths in pixels. When m_AutoWidth is set, RefreshData
    ''' overwrites both from measured text.
    ''' </summary>
    Public m_ColumnWidth() As Integer = {80, 80}
    ''' <summary>
    ''' Table rows cycle through these brushes by row index, so even rows are white and odd rows are
    ''' light gray.
    ''' </summary>
    Public m_RowBrushs() As Brush = {Brushes.White, Brushes.LightGray}
    Public m_FrameColor As Color = Color.LightGray

    Private Shared _Instance As frm_ChartValues = Nothing

    Private m_CompanyName As String = ""

    ''' <summary>
    ''' Reuses the shared window until it is disposed, then builds a new one. Either way it is
    ''' brought to front. It returns Nothing only if an exception is logged.
    ''' </summary>
    Public Shared Function Instance(ByRef parent As System.Windows.Forms.Form) As frm_ChartValues
        Try
            If _Instance Is Nothing OrElse _Instance.IsDisposed Then
                _Instance = New frm_ChartValues
            End If

            _Instance.BringToFront()
            Return _Instance
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return Nothing
    End Function
    Public Sub New()
        Try
            InitializeComponent()
            SetCtrlDirection()
            SetCtrlText()

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Private Sub SetCtrlDirection()
        Try
            ' Only a non-"en" language switches the form to mirrored right-to-left layout.
            If cls_Globals.language = "en" Then Exit Sub
            Me.RightToLeftLayout = True
            Me.RightToLeft = Windows.Forms.RightToLeft.Yes
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Private Sub SetCtrlText()
        Try
            Me.Text = CStr(cls_TextTranslation.ArabizingFormText("Chart Values", 0))
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Private Sub frm_ChartValues_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Stored bounds are applied unless all four values are -1, so -1 in every field leaves
            ' the designer position and size in place.
            If CInt(cls_Globals.RegistryManger.ChartValuesLeft) <> -1 OrElse CInt(cls_Globals.RegistryManger.ChartValuesTop) <> -1 OrElse CInt(cls_Globals.RegistryManger.ChartValuesWidth) <> -1 OrElse CInt(cls_Globals.RegistryManger.ChartValuesHeight) <> -1 Then
                Me.Location = New Point(CInt(cls_Globals.RegistryManger.ChartValuesLeft), CInt(cls_Globals.RegistryManger.ChartValuesTop))
                Me.Size = New Size(CInt(cls_Globals.RegistryManger.ChartValuesWidth), CInt(cls_Globals.RegistryManger.ChartValuesHeight))
            End If
            If frm_Main.m_ActiveChartControl Is Nothing Then Exit Sub
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Public Sub FillChartValues(ByVal lCompanyName As String, ByVal lData As String)
        Try
            m_CompanyName = lCompanyName
            Me.m_Data = lData

            RefreshData()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Public Sub RefreshData()
        Try
            ' With no data, a zeroed placeholder record is built from the same labels, stamped
            ' with the current time. It contains no "|", so the skip step below keeps it whole.
            If m_Data Is Nothing OrElse Trim(m_Data) = "" Then
                Me.m_Data = ArabizeValue("Open") & "=0; " & ArabizeValue("Date Time") & "=" & Now.ToString & "; " & ArabizeValue("High") & "=0; " & ArabizeValue("Low") & "=0; " & _
                                ArabizeValue("Close") & "=0; " & ArabizeValue("No Of Deals") & "=0; " & ArabizeValue("Open Interest") & "=0; " & ArabizeValue("No Of Contracts Traded") & "=0; " & _
                                ArabizeValue("Closing Price") & "=0; " & ArabizeValue("First Price") & "=; " & ArabizeValue("Closing Bid") & "=0;"
            End If

            If m_Data IsNot Nothing Then


                ' Dropping a trailing ";" keeps Split from producing an empty last entry with no
                ' "=" part.
                If m_Data.EndsWith(";") Then
                    m_Data = m_Data.Substring(0, m_Data.Length - 1)
                End If
                ' Everything up to and including the first "|" is discarded. With no "|", IndexOf
                ' gives -1, so the substring starts at 0 and the text is unchanged.
                m_Data = m_Data.Substring((m_Data.IndexOf("|") + 1)) 'Skip First

                Dim entries() As String = m_Data.Split(";"c)

                ReDim m_LabelValueRows(entries.Length - 1)
                For I As Integer = 0 To entries.Length - 1
                    ' "First Price=" splits into {"First Price", ""}, so an empty value still
                    ' yields a two-element row.
                    m_LabelValueRows(I) = entries(I).Split("="c)

                    m_LabelValueRows(I)(0) = ArabizeValue(m_LabelValueRows(I)(0))
                Next

                ' Created lazily and reused for every later measurement. It is released in the
                ' HandleDestroyed handler.
                If m_CurrentG Is Nothing Then
                    m_CurrentG = Me.CreateGraphics()
                End If

                If Me.m_AutoWidth Then
                    ' Starting from MinValue lets Math.Max take the widest measured text in each
                    ' column.
                    m_ColumnWidth(0) = Integer.MinValue
                    m_ColumnWidth(1) = Integer.MinValue
                    For J As Integer = 0 To 1
                        For I As Integer = 0 To entries.Length - 1
                            Dim MySize As SizeF = m_CurrentG.MeasureString(m_LabelValueRows(I)(J), Me.Font)
                            m_ColumnWidth(J) = Math.Max(m_ColumnWidth(J), CInt(Math.Truncate(MySize.Width)))
                        Next
                    Next

                    ' The five column spaces cover the padding around both cells. For example,
                    ' widths 80 and 60 with spacing 2 give 80+60+10 = 150. The form only grows to
                    ' fit and never shrinks here.
                    Dim TotalWidth As Integer = m_ColumnWidth(0) + m_ColumnWidth(1) + (m_ColumnSpace * 5)
                    If TotalWidth > Me.Width Then
                        Me.Width = TotalWidth
                    End If
                End If

                If Me.m_AutoHeight Then
                    ' Row height is taken from the first label only, measured with a 1000-pixel
                    ' wrap width.
                    Me.m_RowHeight = CInt(Math.Truncate(m_CurrentG.MeasureString(m_LabelValueRows(0)(0), Me.Font, 1000).Height))
                End If

                Me.Invalidate()
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Private Sub cntrl_ChartValues_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Try
            PaintTo(e.Graphics, Me.ClientRectangle)
        Catch ex As Exception

        End Try
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        Try
            ' Background erasing is skipped once data exists, because PaintTo fills the whole
            ' client area itself.
            If Me.DesignMode OrElse m_Data Is Nothing Then MyBase.OnPaintBackground(pevent)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub frm_ChartValues_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            Me.Invalidate()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Releases the measuring Graphics so a recreated handle gets a fresh one on the next refresh.
    ''' </summary>
    Private Sub frm_ChartValues_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        If m_CurrentG IsNot Nothing Then
            m_CurrentG.Dispose()
            m_CurrentG = Nothing
        End If
    End Sub

    Private Sub frm_StatisticWindow_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Bounds are saved as strings; the Load handler converts them back with CInt.
            cls_Globals.RegistryManger.ChartValuesLeft = CStr(Me.Location.X)
            cls_Globals.RegistryManger.ChartValuesTop = CStr(Me.Location.Y)
            cls_Globals.RegistryManger.ChartValuesWidth = CStr(Me.Size.Width)
            cls_Globals.RegistryManger.ChartValuesHeight = CStr(Me.Size.Height)

            ' Unchecks the main form's menu item and toolbar button that reflect this window's
            ' visibility.
            frm_Main.ChartValuesToolStripMenuItem.Checked = False
            frm_Main.TSB_ChartValues.Checked = False
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Public Sub PaintTo(ByVal g As Graphics, ByVal Rect As Rectangle)
        Try
            ' An empty data string paints a blank white area and no table.
            If m_Data Is Nothing OrElse m_Data = "" Then
                g.FillRectangle(Brushes.White, Rect)
                Return
            End If

            Using pen As New Pen(m_FrameColor)

                Dim ClientRect As Rectangle = Rect
                ' The frame is drawn one pixel inside the target rectangle. Clipping to that inset
                ' rectangle keeps cells from overdrawing it.
                ClientRect.Inflate(-1, -1)

                Using FramePen As New Pen(Color.Black, 2)
                    g.DrawRectangle(FramePen, ClientRect)
                End Using
                ClientRect.Height -= 1

                Dim RowTop As Integer

                g.SetClip(ClientRect)

                ' The title row takes the first m_RowHeight pixels. Table rows therefore start one
                ' row step lower, which is the I + 1 below.
                Dim RowRectangle2 As Rectangle = New Rectangle(Rect.X, Rect.Y, ClientRect.Width, m_RowHeight) 'Title
                RowTop = RowRectangle2.Bottom

                g.DrawRectangle(pen, RowRectangle2)
                g.FillRectangle(Brushes.LightGray, RowRectangle2)

                'Draw Symbol Name
                Using Font1 As New Font(Me.Font.FontFamily, Me.Font.Size, System.Drawing.FontStyle.Bold)
                    TextRenderer.DrawText(g, m_CompanyName, Font1, RowRectangle2, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                End Using

                'Draw Table
                For I As Integer = 0 To m_LabelValueRows.Length - 1 'row
                    For J As Integer = 0 To 1 'col

                        Dim RowRectangle As Rectangle = New Rectangle()
                        ' For the value column, X adds the label width, one more spacing and one
                        ' pixel. With Rect.X = 0, spacing 2 and label width 80, labels start at 2
                        ' and values at 85.
                        RowRectangle.X = (m_ColumnSpace + Rect.X) + (If(J = 1, m_ColumnWidth(0) + m_ColumnSpace, 0)) + (J)
                        ' Rows step by row height plus row spacing. With 20 and 2, row 0 sits at Y
                        ' = 22 and row 1 at Y = 44.
                        RowRectangle.Y = Rect.Y + (m_RowHeight + m_RowSpace) * (I + 1) '+1 to remove title
                        ' The label cell is its width plus one spacing. The value cell takes the
                        ' remaining client width minus three spacings.
                        RowRectangle.Width = If(J = 0, m_ColumnWidth(J) + m_ColumnSpace, ClientRect.Width - m_ColumnWidth(0) - (m_ColumnSpace * 3))
                        RowRectangle.Height = m_RowHeight + m_RowSpace - 1
                        ' RowTop ends as the bottom of the last cell drawn, which marks where the
                        ' blank fill below begins.
                        RowTop = RowRectangle.Bottom
                        g.DrawRectangle(pen, RowRectangle)

                        g.FillRectangle(m_RowBrushs(I Mod m_RowBrushs.Length), RowRectangle)

                        If J = 1 Then
                            ' Formatting is chosen by row position, not by label. Rows 0 and 9 are
                            ' drawn as given, row 7 goes through convertIntegerData and all other
                            ' rows through convertDoubleData, so the incoming entries must keep
                            ' this order.
                            Select Case I
                                Case 0, 9
                                    'time
                                    TextRenderer.DrawText(g, m_LabelValueRows(I)(J), Me.Font, RowRectangle, Color.Black, TextFormatFlags.RightToLeft Or TextFormatFlags.VerticalCenter)
                                Case 7
                                    'ints
                                    TextRenderer.DrawText(g, cls_Globals.convertIntegerData(m_LabelValueRows(I)(J)), Me.Font, RowRectangle, Color.Black, TextFormatFlags.RightToLeft Or TextFormatFlags.VerticalCenter)
                                Case Else
                                    'doubles
                                    TextRenderer.DrawText(g, cls_Globals.convertDoubleData(m_LabelValueRows(I)(J)), Me.Font, RowRectangle, Color.Black, TextFormatFlags.RightToLeft Or TextFormatFlags.VerticalCenter)
                            End Select

                        Else
                            TextRenderer.DrawText(g, m_LabelValueRows(I)(J), Me.Font, RowRectangle, Color.Black, TextFormatFlags.RightToLeft Or TextFormatFlags.VerticalCenter)
                        End If

                    Next

                Next

                'Fill Lower region
                g.FillRectangle(Brushes.White, 2, RowTop + 1, Me.Width - 4, Me.Height - RowTop - 1)

            End Using

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Trims and upper-cases the label, then swaps known labels for their translated text using
    ''' fixed indexes. An unknown label comes back trimmed and upper-cased. If translation throws,
    ''' the text as transformed so far is returned.
    ''' </summary>
    Private Function ArabizeValue(ByVal val As String) As String
        Try
            val = Trim(val).ToUpper
            Select Case val
                Case "OPEN"
                    val = CStr(cls_TextTranslation.ArabizingFormText("OPEN", 1))
                Case "HIGH"
                    val = CStr(cls_TextTranslation.ArabizingFormText("HIGH", 2))
                Case "LOW"
                    val = CStr(cls_TextTranslation.ArabizingFormText("LOW", 3))
                Case "CLOSE"
                    val = CStr(cls_TextTranslation.ArabizingFormText("CLOSE", 4))
                Case "DATE TIME"
                    val = CStr(cls_TextTranslation.ArabizingFormText("DATE TIME", 5))
                Case "NO OF DEALS"
                    val = CStr(cls_TextTranslation.ArabizingFormText("NO OF DEALS", 6))
                Case "OPEN INTEREST"
                    val = CStr(cls_TextTranslation.ArabizingFormText("OPEN INTEREST", 7))
                Case "NO OF CONTRACTS TRADED"
                    val = CStr(cls_TextTranslation.ArabizingFormText("NO OF CONTRACTS TRADED", 8))
                Case "CLOSING PRICE"
                    val = CStr(cls_TextTranslation.ArabizingFormText("CLOSING PRICE", 9))
                Case "FIRST PRICE"
                    val = CStr(cls_TextTranslation.ArabizingFormText("FIRST PRICE", 10))
                Case "CLOSING BID"
                    val = CStr(cls_TextTranslation.ArabizingFormText("CLOSING BID", 11))
            End Select

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return val
    End Function
End Class
