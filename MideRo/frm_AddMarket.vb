' Lets the user fetch a list of markets from a remote file and add the ones not yet in the local
' database. A button click shows a waiting image and starts the download on a thread-pool thread,
' which stores the text in m_XML_Markets and then marshals back to the UI thread. HideWaitingImage
' parses that text with a regular expression and builds one label per market, plus an add link for
' markets the database lacks. Clicking a link opens frm_AddMarketUpdator with that market's url
' and, on OK, rebuilds the list from the same stored text.
Imports System.Text.RegularExpressions

Public Class frm_AddMarket

#Region "Declarations..."
    ''' <summary>
    ''' Written by DownLoadMarketsXML on the worker thread and read by HideWaitingImage on the UI
    ''' thread; while it is still empty a parse finds no matches and reports that no markets are
    ''' available.
    ''' </summary>
    Dim m_XML_Markets As String = ""
#End Region

#Region "Constructor..."

    ''' <summary>
    ''' InitializeComponent must run before SetCtrlDirection and SetCtrlText because both touch
    ''' designer controls; an exception is logged and the form is still constructed.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Try
            ' This call is required by the Windows Form Designer.
            InitializeComponent()
            SetCtrlDirection()
            SetCtrlText()

        Catch ex As Exception
            Call ErrorLog(ex)
        End Try
    End Sub

#End Region

#Region "SetCtrl Direction..."

    ' ************************************************************************************************
    Private Sub SetCtrlDirection()
        Try
            ' ----------------------------------------
            ' Form Language
            ' ---------------------------------------
            If language = "en" Then
                Exit Sub
            End If

            ' ----------------------------------------
            ' Change cntrls direction to RTL 
            ' ---------------------------------------
            Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
            Me.RightToLeftLayout = True

            pnlAvailableMarkets.Mirrored = True

        Catch ex As Exception
            Call ErrorLog(ex)
        End Try
    End Sub
    ' ************************************************************************************************

#End Region

#Region "SetCtrlText..."

    ' ************************************************************************************************
    Private Sub SetCtrlText()
        ' Each caption goes through ArabizingFormText with its own integer second argument; any
        ' failure is logged and leaves the remaining captions at their designer values.
        Try
            ' ---------------------------------------------------
            ' AddNews Form
            ' ---------------------------------------------------
            Me.Text = ArabizingFormText("Add New Market ØAã ÓæÞ ÌÏíÏÉ ", 0)

            ' --------------------------------------------------
            ' Markets
            ' --------------------------------------------------
            Me.lblSelectMarketsText.Text = ArabizingFormText("Click 'Show Available Markets' button in order to fetch all available markets. Ç ÖÛØ Úáì ÒÑ'Ë ÅÙåÇÑ ÇáÃÓæÇÞ ÇáÊæÇÌÏÉ ÇáÌÏíÏÉ", 3) '^

            Me.btnShowMarkets.Text = ArabizingFormText("Show Available Markets ÅÙåÇÑ ÇáÃÓæÇÞ ÇáÌÏíÏÉ ", 4)     '^

            ' ---------------------------------------------------
            ' Button Ok
            ' ---------------------------------------------------
            Me.btn_OK.Text = ArabizingFormText("OK Èå", 5)

            ' ---------------------------------------------------
            ' Button Cancel
            ' ---------------------------------------------------
            Me.btn_Cancel.Text = ArabizingFormText("Cancel ÇáÛÇÁ", 6)

        Catch ex As Exception
            Call ErrorLog(ex)
        End Try
    End Sub
    ' ************************************************************************************************

#End Region

#Region "Show markets button click ..."

    ' ************************************************************************************************
    Private Delegate Sub DelegateDownLoadMarketsXML()
    ''' <summary>
    ''' Each click clears the panel and starts a new download, so repeated clicks run several
    ''' downloads that all write the same field.
    ''' </summary>
    Private Sub btnShowMarkets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowMarkets.Click
        Try

            ' ----------------------------------------------------
            ' Show Waiting images
            ' ----------------------------------------------------
            Dim DelSWI As New DelegateShowWaitingImage(AddressOf ShowWaitingImage)
            DelSWI.Invoke()
            picWaitingData.Visible = True
            picWaitingData.BringToFront()

            pnlAvailableMarkets.BorderStyle = BorderStyle.None
            pnlAvailableMarkets.Controls.Clear()
            ' Pumps pending messages so the waiting image and the cleared panel are painted before
            ' the download begins.
            Application.DoEvents()

            ' ---------------------------------------------------------------
            ' Thread downloading markets XML
            ' ---------------------------------------------------------------
            Dim del As New DelegateDownLoadMarketsXML(AddressOf DownLoadMarketsXML)
            ' BeginInvoke runs DownLoadMarketsXML on a thread-pool thread with no callback, so the
            ' only signal of completion is that method's own Me.Invoke.
            del.BeginInvoke(Nothing, Nothing)

        Catch ex As Exception
            Call ErrorLog(ex)
        End Try
    End Sub
    ' ************************************************************************************************

    ' ************************************************************************************************
    Private Sub DownLoadMarketsXML()
        Try
            Dim down As New cls_Download
            ' With language "en" the path is pathTickerChartTrendXMLAddMarket followed by
            ' "markets_add_market.en".
            Dim markets_xml_path As String = pathTickerChartTrendXMLAddMarket & "markets_add_market." & language
            m_XML_Markets = down.GetPageContent(markets_xml_path)

            Dim DelSWI As New DelegateHideWaitingImage(AddressOf HideWaitingImage)
            ' Me.Invoke is needed because HideWaitingImage creates controls, which must happen on
            ' the UI thread; the worker waits until parsing finishes. If the download throws, the
            ' catch logs it and HideWaitingImage is not called, so the waiting image stays
            ' visible.
            Me.Invoke(DelSWI)

        Catch ex As Exception
            Call ErrorLog(ex)
        End Try
    End Sub
    ' ************************************************************************************************

    ' ************************************************************************************************
    Private Delegate Sub DelegateShowWaitingImage()
    Private Sub ShowWaitingImage()
        Try
            picWaitingData.Visible = True
            picWaitingData.BringToFront()

            pnlAvailableMarkets.Controls.Clear()
            Application.DoEvents()
        Catch ex As Exception
            Call ErrorLog(ex)
        End Try
    End Sub

    Private Delegate Sub DelegateHideWaitingImage()
    Private Sub HideWaitingImage()
        Try
            pnlAvailableMarkets.Controls.Clear()
            pnlAvailableMarkets.BorderStyle = BorderStyle.FixedSingle

            ' Groups are 1 id, 2 url, 3 Language, 4 the text between the market markers, 5
            ' SourceName, 6 UpdaterName. The captures are lazy and Singleline lets a record span
            ' lines, but each record must contain these literal spaces and the escaped caret
            ' markers exactly.
            Dim objRegEx As Regex = New Regex("<market id=(.*?) url=(.*?) Language=(.*?) < \^ market > (.*?) </ \^ market > SourceName=(.*?) UpdaterName=(.*?) </ \^ market >", RegexOptions.Singleline)
            Dim objMatches As MatchCollection = objRegEx.Matches(m_XML_Markets)

            ' The Finally block still hides the waiting image after this early exit.
            If objMatches.Count < 1 Then
                MsgBox(ArabizingFormText("There is no available markets!", 2), MsgBoxStyle.OkOnly, ArabizingFormText("", 0))
                Exit Sub
            End If

            ' Grows the form to height 319 so the filled panel is visible; the width is kept.
            Me.Size = New System.Drawing.Size(Me.Width, 319)
            Dim pos As Integer = 0
            ' Rows sit 20 pixels apart: the first at y=6, the second at y=26, the third at y=46.
            For Each objMatch As Match In objMatches

                Dim lbl As New Label
                lbl.AutoSize = True
                lbl.Text = objMatch.Groups.Item(2).Value & " : " & objMatch.Groups.Item(4).Value & " Àá ÇáÓæÞ "

                lbl.Location = New Point(6, 6 + pos)
                pnlAvailableMarkets.Controls.Add(lbl)

                ' CInt throws on a non-numeric id; the catch then logs it and the rows after that
                ' market are not added.
                If Not cls_Globals.DB_Manager.IsMarketExist(CInt(objMatch.Groups.Item(1).Value)) Then

                    Dim ll As New LinkLabel
                    ll.AutoSize = True
                    ll.Text = ArabizingFormText("Add åÐÇ ÇáÓæÞ ÇáÌÏíÏÉ ÅÖÇÝå", 1)

                    Dim llnk As New LinkLabel.Link(0, ll.Text.Length)
                    ' Group 2, the zip's url, is handed to frm_AddMarketUpdator when the link is clicked.
                    llnk.LinkData = objMatch.Groups.Item(2).Value
                    ll.Links.Add(llnk)

                    AddHandler ll.LinkClicked, AddressOf LinkLabel_LinkClicked
                    ' x=240 puts the link on the same row as its label, to its right.
                    ll.Location = New Point(240, 6 + pos)

                    pnlAvailableMarkets.Controls.Add(ll)
                    ' Above its label: a long url stretches the label under the link.
                    ll.BringToFront()

                End If

                pos = pos + 20
            Next
            ' Leaving the Try block this way still runs Finally.
            Exit Sub

        Catch ex As Exception
            Call ErrorLog(ex)

        Finally
            ' Runs after success, after the empty-list message and after an error alike.
            picWaitingData.Visible = False
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the updater modally with the url stored in the link. On OK the list is rebuilt from
    ''' the already downloaded text, without downloading again, so a market the database now reports
    ''' as present is shown without an add link.
    ''' </summary>
    Private Sub LinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            Dim frm_AddMarketUpdator As New frm_AddMarketUpdator(e.Link.LinkData.ToString)
            frm_AddMarketUpdator.BringToFront()
            Dim dr As DialogResult = frm_AddMarketUpdator.ShowDialog(Me)
            If dr = Windows.Forms.DialogResult.OK Then
                HideWaitingImage()
                frm_AddMarketUpdator.Close()
                Me.BringToFront()
            End If

        Catch ex As Exception
            Call ErrorLog(ex)
        End Try
    End Sub
    ' ************************************************************************************************

#End Region

#Region "Button OK clisk..."

    ' ************************************************************************************************
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            ' Setting DialogResult lets whoever called ShowDialog on this form read OK, and the
            ' Cancel button does the same with Cancel.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Call ErrorLog(ex)
        End Try
    End Sub
    ' ************************************************************************************************

#End Region

#Region "Button Cancel click..."

    ' ************************************************************************************************
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()

        Catch ex As Exception
            Call ErrorLog(ex)
        End Try
    End Sub
    ' ************************************************************************************************

#End Region


End Class
