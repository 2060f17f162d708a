''' <summary>
''' Replaces a TabControl with a Panel. Each TabPage's child controls move into a new Panel, and
''' each page gets an auto-sized header Label whose Tag points to that panel. SetActive bolds the
''' chosen header and swaps its panel into view_panel. ArrangeContents lays the headers out and then
''' sizes view_panel and the whole control. OnPaint draws a separator at titleAreaHeight and a bar
''' under the active header.
''' </summary>
Public Class cntrl_TabControl
    Inherits Panel

    ''' <summary>
    ''' Holds the header whose panel is currently inside view_panel; it stays Nothing until the
    ''' first page is processed, or forever with the parameterless constructor.
    ''' </summary>
    Dim active_header As Label
    Dim headers As New List(Of Label)
    Dim tabsContents As New List(Of Panel)

    ''' <summary>
    ''' Uses 20 until ArrangeContents sets it to the tallest header plus 20; OnPaint draws the
    ''' separator at this Y.
    ''' </summary>
    Dim titleAreaHeight As Integer = 20
    Dim view_panel As New Panel

    Sub New()
        MyBase.New()

        Me.Controls.Add(view_panel)
    End Sub

    Sub New(ByVal owner As Control, ByVal cont As TabControl)
        MyBase.New()
        ' Fills the control before view_panel is added to it; the first SetActive still places the
        ' first page's panel into view_panel, which is attached afterwards.
        Me.FillToTabControl(cont)
        owner.Controls.Remove(cont)
        owner.Controls.Add(Me)
        Me.Controls.Add(view_panel)
    End Sub

    Sub New(ByVal owner As Form, ByVal cont As TabControl)
        MyBase.New()
        Me.FillToTabControl(cont)
        owner.Controls.Remove(cont)
        owner.Controls.Add(Me)
        Me.Controls.Add(view_panel)
    End Sub

    Private Sub FillToTabControl(ByVal cont As TabControl)

        ' نقل جميع محتويا التحكم المعبأة الى هذا المتحكم
        Me.BackColor = Color.White
        ' Copying the TabControl's size and location lets this control take its place;
        ' ArrangeContents overwrites the size at the end.
        Me.Size = cont.Size
        Me.Location = cont.Location
        Dim cntrls As New List(Of Control)

        For Each page As TabPage In cont.TabPages
            Dim page_label As Label = CreateLable(page.Text)
            Dim panel As New Panel  ' إنشاء لوحة محتويات جديدة

            ' نقل العناصر من صفحة التبويب الى اللوحة الجديدة
            cntrls.Clear()

            ' Snapshots the children first, because removing them from page.Controls while
            ' enumerating that same collection would change it mid-loop.
            For Each ctr As Control In page.Controls
                cntrls.Add(ctr)
            Next

            For Each ctr As Control In cntrls
                page.Controls.Remove(ctr)
                panel.Controls.Add(ctr)
            Next

            ' The Tag is the only link from a header to its content; SetActive reads it back.
            page_label.Tag = panel
            panel.Size = page.Size
            ' اضافة الترويسة
            tabsContents.Add(panel)
            headers.Add(page_label)

            ' The first page becomes active, so a control with at least one page always shows
            ' content.
            If active_header Is Nothing Then
                SetActive(page_label)
            End If

            Me.Controls.Add(page_label)
        Next

        ArrangeContents()

    End Sub

    Private Sub ArrangeContents()
        ' ترتيب العناصر
        Dim w As Integer = 0
        Dim x As Integer = 10

        Dim maxHeight As Integer = 0
        '---------------------------------

        For Each hdr As Label In headers
            ' Lays headers left to right from x=10 with a 5px gap. For example, widths 40 and 60
            ' go at 10 and 55, leaving x and w at 120.
            hdr.Location = New Point(x, 10)
            x = hdr.Location.X + hdr.Width + 5
            If hdr.Height > maxHeight Then maxHeight = hdr.Height
        Next
        w = x

        titleAreaHeight = maxHeight + 20

        maxHeight = 0
        ' -----------------
        For Each cont As Panel In tabsContents
            ' Every panel sits at the origin of view_panel, because only one is its child at a
            ' time.
            cont.Location = New Point(0, 0)
            ' تثبيت ارتفاع الاحواض أكبر حوض
            If cont.Height > maxHeight Then maxHeight = cont.Height
            ' حساب اكبر عرض
            If w < cont.Width Then w = cont.Width
        Next
        ' ---------------------------------------------------------------------
        view_panel.Location = New Point(10, titleAreaHeight + 10)
        ' View width is the larger of the header row end and the widest panel. For example,
        ' headers 13px tall make the title area 33 and put view_panel at y=43; a 200px panel then
        ' gives it height 210 and the control height 263.
        view_panel.Size = New Size(w, maxHeight + 10)

        ' تحجيم المتحكم
        Me.Size = New Size((w + 10), (view_panel.Location.Y + view_panel.Height + 10))

    End Sub
    Private Function CreateLable(ByVal txt As String) As Label
        Dim lbl As New Label

        lbl.Text = txt.Trim
        ' AutoSize must be on so that Width and Height reflect the text, which ArrangeContents
        ' relies on.
        lbl.Font = New Font(langDic.TrdFnt, 7)
        lbl.Cursor = Cursors.Hand
        lbl.AutoSize = True

        AddHandler lbl.Click, AddressOf lbl_clicked
        Return lbl
    End Function

    Private Sub SetActive(ByVal lbl As Label)
        If active_header IsNot Nothing Then
            ' اعادة الترويسة السابقة لوضعها الطبيعي
            ' وتغيير مكان عرض اللوحة
            Dim oldFont As Font = active_header.Font
            ' Fonts are rebuilt rather than restyled, and each replaced Font is disposed. Clicking
            ' the already-active header works, because it is first reset to regular and then
            ' bolded again.
            active_header.Font = New Font(oldFont.Name, oldFont.Size)
            oldFont.Dispose()
        End If

        active_header = lbl
        Dim prevFont As Font = active_header.Font
        active_header.Font = New Font(prevFont.Name, prevFont.Size, FontStyle.Bold)
        prevFont.Dispose()

        ' Clear only detaches the previous panel; it stays reachable through its header's Tag.
        view_panel.Controls.Clear()
        view_panel.Controls.Add(CType(active_header.Tag, Control))

        ' Forces OnPaint to move the bar to the new header.
        Me.Refresh()
    End Sub

    Private Sub lbl_clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' تنشيط ترويسة معينة والتخليص من البقية
        SetActive(CType(sender, Label))
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Using sepPen As New Pen(Color.FromArgb(200, 200, 200))
            e.Graphics.DrawLine(sepPen, New Point(0, titleAreaHeight), New Point(Me.Width, titleAreaHeight))
        End Using

        If active_header IsNot Nothing Then
            Using barBrush As New SolidBrush(Color.FromArgb(92, 184, 136))
                ' Draws a 3px bar ending at the separator, spanning exactly the active header's X
                ' and width.
                e.Graphics.FillRectangle(barBrush, New Rectangle(active_header.Location.X, titleAreaHeight - 3, active_header.Width, 3))
            End Using
        End If
    End Sub

End Class
