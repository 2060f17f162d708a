Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Public Class frm_ShowMarketAnn

    ''' <summary>
    ''' Holds the one shared form for Instance; it is replaced once the form has been disposed, so a
    ''' closed window is rebuilt on next request.
    ''' </summary>
    Private Shared _Instance As frm_ShowMarketAnn = Nothing

    Private m_AnnID As String

    Public Property AnnID As String
        Get
            Return m_AnnID
        End Get
        Set(value As String)
            m_AnnID = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live shared form, creating a new one when none exists or the last was disposed;
    ''' returns Nothing only if construction throws.
    ''' </summary>
    Public Shared Function Instance() As frm_ShowMarketAnn
        Try
            If (_Instance Is Nothing OrElse _Instance.IsDisposed) Then
                _Instance = New frm_ShowMarketAnn()
            End If
            Return _Instance
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return Nothing
    End Function

    Public Sub New()
        'This call is required by the Windows form designer.
        InitializeComponent()

        Try

            Me.Text = ArabizingFormText("Announcement Details", 0)

            If language = "ar" Then
                Me.RightToLeftLayout = True
                Me.RightToLeft = Windows.Forms.RightToLeft.Yes
            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub frm_ChartValues_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' All four stored values equal to -1 means no bounds were saved, so the designer's
            ' position and size stay; otherwise all four saved values are applied together.
            If CInt(RegistryManger.AnnDetailsLeft) = -1 AndAlso CInt(RegistryManger.AnnDetailsTop) = -1 AndAlso _
                CInt(RegistryManger.AnnDetailsWidth) = -1 AndAlso CInt(RegistryManger.AnnDetailsHeight) = -1 Then
            Else
                Me.Location = New Point(RegistryManger.AnnDetailsLeft, RegistryManger.AnnDetailsTop)
                Me.Size = New Size(RegistryManger.AnnDetailsWidth, RegistryManger.AnnDetailsHeight)
            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current bounds so the next Load can restore them.
    ''' </summary>
    Private Sub frm_StatisticWindow_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            RegistryManger.AnnDetailsLeft = Location.X
            RegistryManger.AnnDetailsTop = Location.Y
            RegistryManger.AnnDetailsWidth = Size.Width
            RegistryManger.AnnDetailsHeight = Size.Height
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Sub LoadAnnouncement(annID As String)
        Try
            m_AnnID = annID
            ' A non-numeric ID makes CInt throw here; the error is logged and the browser keeps
            ' its previous page, though m_AnnID has already changed.
            DB_Manager.UpdateMarketAnn(CInt(annID))

            Dim data As DataTable = DB_Manager.GetMarketAnn(annID)

            ' An empty result leaves the displayed page unchanged.
            If data.Rows.Count < 1 Then
                Return
            End If

            Dim row As DataRow = data.Rows.Item(0)

            Dim generalMarketID As String = row("annSymbol")
            ' The symbol "All Market Type" is swapped for the general market ID found from the
            ' announcement's language abbreviation.
            If generalMarketID = "All Market Type" Then
                generalMarketID = DB_Manager.GetGeneralMarketID(CInt(DB_Manager.MarketIDByAbrv(row("annLang"))))
            End If

            ' Always "N" here, so the template's important flag is never set from data.
            Dim important As String = "N"

            Dim html As String = My.Resources.ann_layout

            html = html.Replace("@@IsImportant", important)
            html = html.Replace("@@Subject", System.Net.WebUtility.HtmlEncode(CStr(row("annTitle"))))
            ' The body goes in without encoding so its own markup renders, unlike the title and
            ' attachment name.
            html = html.Replace("@@Body", row("annSource"))
            html = html.Replace("@@CompanyName", DB_Manager.CompanyNameByTicker(generalMarketID))
            html = html.Replace("@@MarketName", DB_Manager.GetMarketName(CInt(DB_Manager.MarketIDByAbrv(row("annLang")))))
            ' @@AttachmentName must be replaced before @@Attachment, because the shorter token is
            ' a prefix of the longer and would otherwise corrupt it.
            html = html.Replace("@@AttachmentName", System.Net.WebUtility.HtmlEncode(CStr(row("annURL"))))

            If Trim(row("annURL")) = "" Then
                html = html.Replace("@@Attachment", "")
            Else
                html = html.Replace("@@Attachment", "<div class=""t11b"">" & ArabizingFormText("Attachment :", 1) & "</div>" & _
                                "<div><a href="""" onclick=""OnAttachmentClick('" & JsAttributeString(pathTickerChartWebsiteAttachment & "/" & CStr(row("annURL"))) & "'); " & _
                                "return false;"" class=""t11b""> " & ArabizingFormText("Download Attachment", 2) & "</a></div>")
            End If

            wbBody.DocumentText = html

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes text fit inside a single-quoted JavaScript string placed in an HTML attribute: a'b
    ''' becomes a\'b, then a\&amp;#39;b; the browser decodes the attribute back to a\'b, which
    ''' script reads as a'b.
    ''' </summary>
    Private Shared Function JsAttributeString(value As String) As String
        ' Backslashes are doubled first so the backslashes added by the later replacements are not
        ' doubled again.
        Dim escaped As String = value.Replace("\", "\\").Replace("'", "\'").Replace(vbCr, "\r").Replace(vbLf, "\n")
        Return System.Net.WebUtility.HtmlEncode(escaped)
    End Function

End Class
