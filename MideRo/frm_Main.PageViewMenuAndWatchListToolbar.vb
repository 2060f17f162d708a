' Saves the main window's page to the registry as one marked-up string and rebuilds it at
' start-up. It also handles the menu and toolbar actions for the watch list and market
' announcements panels, the data box and chart values windows, the language switch and watch list
' editing. SavePage writes the chart, watch list and indicator dock layouts, then one properties
' block per chart tab, each wrapped in its own begin and end marker text. LoadPage finds these
' blocks with regular expressions in a fixed order: watch list and indicator layouts, a one-time
' mirroring of panels after a language switch, creation of the chart forms, and finally the chart
' dock layout. The watch list handlers all refill the market combo with FillMarketsAndWatchLists
' before selecting an item, so the item exists when SelectedValue is set.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports MideRo.ComponentsProperties
Imports System.Web
Imports System.Text.RegularExpressions
Imports MideRo.cls_Globals
Imports RalreVel.TickerForm
Imports System.Security.Permissions
Imports System.Windows.Threading
Imports ChartControl.Drawings
Imports RalreVel
Imports System.Text
Imports com.obtavex.splash.screen
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Management
Imports TD.SandDock

Partial Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Save the default page by looping for all opened charts And Get its properties Then translate It To String 
    ''' Also for Selected indicators And all chart specifiec properties like numberof samples, chart value ... etc
    ''' For more details please refer To it's (string) form In regitery 
    ''' </summary>
    Private Sub SavePage()
        Try
            Const FormSplitChar As String = "@!!Form!!@"

            Dim frmObj As TD.SandDock.TabbedDocument
            Dim tabProperties As cls_BaseProperties
            Dim SettingStr As New StringBuilder()
            Dim chartTab As TD.SandDock.TabbedDocument

            ' Each chart tab gets PersistState before the chart dock manager's layout is read on
            ' the next line, so that layout is taken with the flag set on every tab.
            For Each chartTab In ChartDockManager1.GetDockControls()
                chartTab.PersistState = True
            Next
            ' The layout of ChartDockManager1, not the watch list dock manager, goes between the
            ' "dockmanagerwatchlist:" and "dockmanagerend" markers; LoadPage reads it back with
            ' formRgEx. Any "@!!Form!!@" text is stripped from each of the three layouts.
            SettingStr.Append("dockmanagerwatchlist:" + Replace(ChartDockManager1.GetLayout(), "@!!Form!!@", "") + "dockmanagerend")

            SettingStr.Append("Watchlist_layout_begins:" + Replace(dockManagerWatchList.GetLayout(), "@!!Form!!@", "") + "Watchlist_layout_end")

            SettingStr.Append("Indicator_layout_begins:" + Replace(dockManagerIndicator.GetLayout(), "@!!Form!!@", "") + "Indicator_layout_end")
            ' A tab with no child control still writes a block, using a new cls_ChartProperties;
            ' otherwise its first control is cast to frm_Chart and that chart's Properties are
            ' written.
            tabProperties = Nothing
            For Each frmObj In ChartDockManager1.GetDockControls()
                tabProperties = New cls_ChartProperties()
                If frmObj.Controls.Count > 0 Then
                    tabProperties = (CType(frmObj.Controls(0), frm_Chart).Properties)
                End If
                ' Block layout: "Form_properties_begin:@!!!@", then FORM_NAME "@!:!@" FORM_CHART,
                ' then "@!!!@", the properties text and "end of form". LoadPage splits on "@!!!@"
                ' and then on "@!:!@", so the FORM_NAME to FORM_CHART pair is what makes it
                ' rebuild a frm_Chart.
                SettingStr.Append("Form_properties_begin:@!!!@" & TickerChartConstants.FORM_NAME & "@!:!@" & TickerChartConstants.FORM_CHART & "@!!!@" & tabProperties.ToString() & "end of form")
            Next
            ' The whole string replaces the stored page only here, so an exception in any earlier
            ' step leaves the previous page stored and only logs the error.
            RegistryManger.DefaultPage = SettingStr.ToString
        Catch ex As Exception

            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the page from RegistryManger.DefaultPage. The watch list and indicator layouts come
    ''' first, so the language mirroring below reads their restored dock sides. The chart forms are
    ''' created next, and the chart dock layout is applied last. An exception at any step is logged
    ''' and ends the load there.
    ''' </summary>
    Public Sub LoadPage()
        Try
            Dim myStr As String = RegistryManger.DefaultPage

            ' An empty or whitespace-only page gives the default arrangement. The watch list docks
            ' left for "en" and right for any other language, announcements go below it, and
            ' indicators close. Grid row 0 is loaded into a chart, so the grid needs at least one
            ' row. The Return skips the activation and first-time steps at the end.
            If Trim(myStr) = "" Then
                'load default 
                dockWatchList.Close()
                dockWatchList.Open(IIf(language = "en", ContainerDockLocation.Left, ContainerDockLocation.Right))
                dockMarketAnnouncements.Close()
                dockMarketAnnouncements.OpenBeside(dockWatchList, DockSide.Bottom)
                dockIndicators.Close()
                IGrid1.Rows(0).Selected = True
                LoadChart("IGrid1_SelectionChanged", False, -1, -1)
                IGrid1.Rows(0).Selected = True

                Return
            Else
                ' The lazy ".*?" makes each match stop at the first end marker, so several chart
                ' blocks give several matches. Singleline lets a match span line breaks inside a
                ' layout.
                Dim formRgEx As New Regex("dockmanagerwatchlist:.*?dockmanagerend", RegexOptions.Singleline)
                Dim formRgExWatchlist As New Regex("Watchlist_layout_begins:.*?Watchlist_layout_end", RegexOptions.Singleline)
                Dim formRgExIndicator As New Regex("Indicator_layout_begins:.*?Indicator_layout_end", RegexOptions.Singleline)
                Dim regEx As New Regex("Form_properties_begin:.*?end of form", RegexOptions.Singleline)

                Dim formProperties As String = ""
                ' If a marker pair occurs more than once, each match is applied in turn and the
                ' last layout wins. Replace removes every occurrence of a marker, not only the
                ' outer ones.
                For Each m As Match In formRgExWatchlist.Matches(myStr)
                    formProperties = m.Value
                    formProperties = Replace(formProperties, "Watchlist_layout_begins:", "")
                    formProperties = Replace(formProperties, "Watchlist_layout_end", "")
                    dockManagerWatchList.SetLayout(formProperties)

                Next
                For Each m As Match In formRgExIndicator.Matches(myStr)
                    formProperties = m.Value
                    formProperties = Replace(formProperties, "Indicator_layout_begins:", "")
                    formProperties = Replace(formProperties, "Indicator_layout_end", "")
                    dockManagerIndicator.SetLayout(formProperties)

                Next

                ' After a language switch, each of the three panels that is open is redocked on
                ' the opposite side of its LastFixedDockSide: Right becomes Left, and any other
                ' side becomes Right. A collapsed panel is redocked the same way and then
                ' collapsed again. The flag is cleared at the end, so this mirroring runs only on
                ' the first load after the switch.
                If CBool(RegistryManger.TickerChartLanguageIsSwitched) = True Then
                    If dockMarketAnnouncements.IsOpen Then
                        If dockMarketAnnouncements.MetaData.LastFixedDockSide = ContainerDockLocation.Right Then
                            dockMarketAnnouncements.OpenDocked(ContainerDockLocation.Left)
                        Else
                            dockMarketAnnouncements.OpenDocked(ContainerDockLocation.Right)
                        End If
                    End If
                    If dockMarketAnnouncements.Collapsed = True Then
                        If dockMarketAnnouncements.MetaData.LastFixedDockSide = ContainerDockLocation.Right Then
                            dockMarketAnnouncements.OpenDocked(ContainerDockLocation.Left)
                        Else
                            dockMarketAnnouncements.OpenDocked(ContainerDockLocation.Right)
                        End If
                        dockMarketAnnouncements.Collapsed = True
                    End If
                    If dockWatchList.IsOpen Then
                        If dockWatchList.MetaData.LastFixedDockSide = ContainerDockLocation.Right Then
                            dockWatchList.OpenDocked(ContainerDockLocation.Left)
                        Else
                            dockWatchList.OpenDocked(ContainerDockLocation.Right)
                        End If
                    End If
                    If dockWatchList.Collapsed = True Then
                        If dockWatchList.MetaData.LastFixedDockSide = ContainerDockLocation.Right Then
                            dockWatchList.OpenDocked(ContainerDockLocation.Left)
                        Else
                            dockWatchList.OpenDocked(ContainerDockLocation.Right)
                        End If
                        dockWatchList.Collapsed = True
                    End If

                    If dockIndicators.IsOpen Then
                        If dockIndicators.MetaData.LastFixedDockSide = ContainerDockLocation.Right Then
                            dockIndicators.OpenDocked(ContainerDockLocation.Left)
                        Else
                            dockIndicators.OpenDocked(ContainerDockLocation.Right)
                        End If
                    End If
                    If dockIndicators.Collapsed = True Then
                        If (dockIndicators.MetaData.LastFixedDockSide = ContainerDockLocation.Right) Then
                            dockIndicators.OpenDocked(ContainerDockLocation.Left)
                        Else
                            dockIndicators.OpenDocked(ContainerDockLocation.Right)
                        End If
                        dockIndicators.Collapsed = True
                    End If
                    RegistryManger.TickerChartLanguageIsSwitched = False
                End If

                ' Each chart block becomes a Hashtable of key and value pairs. Only pieces with
                ' exactly one "@!:!@" are kept, so "Form_properties_begin:" and piece texts
                ' without a separator are ignored. A key repeated within one block makes
                ' Hashtable.Add throw, which ends the whole load through the outer Catch.
                For Each m As Match In regEx.Matches(myStr)
                    Dim propHt As New Hashtable()
                    Dim propHtValue As String = ""
                    Dim formProps As String() = Regex.Split(m.Value, "@!!!@")
                    Dim Key As String() = Nothing
                    For Each s As String In formProps
                        propHtValue = s
                        Key = Regex.Split(propHtValue, "@!:!@")
                        If (Key.Length = 2) Then
                            propHt.Add(Key(0), Key(1))
                        End If
                    Next


                    ' Only a block whose FORM_NAME value equals FORM_CHART creates a form, and
                    ' other values are skipped. ReadData receives the full matched block, markers
                    ' included, not just the properties piece.
                    Select Case propHt(TickerChartConstants.FORM_NAME)
                        Case TickerChartConstants.FORM_CHART
                            Dim frm As Form = New frm_Chart()
                            frm.MdiParent = Me
                            frm.StartPosition = FormStartPosition.Manual
                            Dim props As New cls_ChartProperties()
                            props.ReadData(m.Value)
                            CType(frm, frm_Chart).Properties = props
                            frm.Show()
                    End Select
                Next
                ' This runs after the chart forms have been created and shown. A layout that is
                ' empty after its markers are removed is not applied.
                For Each m As Match In formRgEx.Matches(myStr)
                    formProperties = m.Value
                    formProperties = Replace(formProperties, "dockmanagerwatchlist:", "")
                    formProperties = Replace(formProperties, "dockmanagerend", "")

                    If Trim(formProperties) <> "" Then
                        ChartDockManager1.SetLayout(formProperties)
                    End If
                Next
            End If
            ' Only the stored-page branch reaches this point. The most recently used chart tab is
            ' activated when any tab exists.
            If ChartDockManager1.GetDockControls.Length > 0 Then
                ChartDockManager1.FindMostRecentlyUsedWindow().Activate()
            End If
            ' On the first load, each chart tab in turn becomes m_ActiveChartControl and the
            ' drawing toolbar's target, and grid row 0 is loaded into it. This assumes each tab
            ' holds a frm_Chart at control index 0, which SavePage does not check. The flag is
            ' then cleared so this happens once.
            If cls_Globals.RegistryManger.FirstTimeLoadingDefaultPage = True Then
                For Each frmObj As TD.SandDock.TabbedDocument In ChartDockManager1.GetDockControls()
                    IGrid1.Rows(0).Selected = True

                    Me.m_ActiveChartControl = CType(frmObj.Controls(0), frm_Chart)
                    DrawingToolStrip.CurrentActiveChart = m_ActiveChartControl.TickerChartChartControl1
                    LoadChart("IGrid1_SelectionChanged", False, -1, -1)
                    IGrid1.Rows(0).Selected = True
                Next
                cls_Globals.RegistryManger.FirstTimeLoadingDefaultPage = False
            End If
        Catch ex As Exception


            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Toggles the watch list panel and logs hide or show. When the announcements panel is open,
    ''' the watch list opens above it. Otherwise it docks left for "en" and right for any other
    ''' language, matching LoadPage's default.
    ''' </summary>
    Private Sub WatchListToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles WatchListToolStripMenuItem1.Click
        Try
            If dockWatchList.IsOpen Then
                dockWatchList.Close()
                cls_Globals.ServerLogger.SendLog(LogMessage.companies_panel_hide, "", "")
            Else
                If Me.dockMarketAnnouncements.IsOpen Then
                    Me.dockWatchList.OpenBeside(Me.dockMarketAnnouncements, DockSide.Top)
                ElseIf language = "en" Then
                    dockWatchList.OpenDocked(ContainerDockLocation.Left)
                Else
                    dockWatchList.OpenDocked(ContainerDockLocation.Right)
                End If
                cls_Globals.ServerLogger.SendLog(LogMessage.companies_panel_show, "", "")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the watch list toggle: when the watch list is open, announcements open below it,
    ''' otherwise on the language side. Nothing is logged here.
    ''' </summary>
    Private Sub MarketAnnouncementsToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles MarketAnnouncementsToolStripMenuItem.Click
        Try
            If dockMarketAnnouncements.IsOpen Then
                Me.dockMarketAnnouncements.Close()
            Else
                If Me.dockWatchList.IsOpen Then
                    Me.dockMarketAnnouncements.OpenBeside(Me.dockWatchList, DockSide.Bottom)
                ElseIf language = "en" Then
                    dockMarketAnnouncements.OpenDocked(ContainerDockLocation.Left)
                Else
                    dockMarketAnnouncements.OpenDocked(ContainerDockLocation.Right)
                End If
            End If


        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The menu item's Checked state decides the action, and the toolbar button is kept in the same
    ''' state. Opening takes the window from frm_DataBox.Instance(Me) and shows it owned by this
    ''' form.
    ''' </summary>
    Public Sub DataBoxToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DataBoxToolStripMenuItem.Click
        Try
            If DataBoxToolStripMenuItem.Checked Then
                DataBoxToolStripMenuItem.Checked = False
                TSB_DataBox.Checked = False
                If DataBoxScreen IsNot Nothing Then DataBoxScreen.Close()
            Else
                DataBoxToolStripMenuItem.Checked = True
                TSB_DataBox.Checked = True
                DataBoxScreen = frm_DataBox.Instance(Me)
                DataBoxScreen.StartPosition = FormStartPosition.CenterScreen
                DataBoxScreen.Show(Me)

            End If

            ' Whenever the window object exists and is not disposed and a chart is active, it is
            ' refreshed with the active chart's company name and data provider. The log entry is
            ' sent for both opening and closing.
            If DataBoxScreen IsNot Nothing AndAlso DataBoxScreen.IsDisposed = False Then
                If Me.m_ActiveChartControl IsNot Nothing Then
                    DataBoxScreen.RefreshDataEditorData(DB_Manager.CompanyName(Me.m_ActiveChartControl.CompanyID), Me.m_ActiveChartControl.TickerChartChartControl1.ChartDataProvider)
                End If
            End If

            cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_data_box, "", "")
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same toggle as the data box, keeping the menu item and TSB_ChartValues in step. No data is
    ''' pushed to the window here.
    ''' </summary>
    Public Sub ChartValuesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ChartValuesToolStripMenuItem.Click
        Try
            If ChartValuesToolStripMenuItem.Checked Then
                ChartValuesToolStripMenuItem.Checked = False
                TSB_ChartValues.Checked = False
                If ChartValuesScreen IsNot Nothing Then ChartValuesScreen.Close()
            Else
                ChartValuesToolStripMenuItem.Checked = True
                TSB_ChartValues.Checked = True
                ChartValuesScreen = frm_ChartValues.Instance(Me)
                ChartValuesScreen.StartPosition = FormStartPosition.CenterScreen
                ChartValuesScreen.Show(Me)
            End If
            cls_Globals.ServerLogger.SendLog(LogMessage.chartceter_chart_values, "", "")
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Logs a hide whenever the panel closes, whatever caused the close.
    ''' </summary>
    Private Sub dockWatchList_Closing(ByVal sender As System.Object, ByVal e As TD.SandDock.DockControlClosingEventArgs) Handles dockWatchList.Closing
        cls_Globals.ServerLogger.SendLog(LogMessage.companies_panel_hide, "", "")

    End Sub
    ''' <summary>
    ''' Keeps the menu check mark in step with the panel, however it was opened or closed.
    ''' </summary>
    Private Sub dockWatchlist_VisibleChanged(sender As System.Object, e As System.EventArgs) Handles dockWatchList.VisibleChanged
        Try
            Me.WatchListToolStripMenuItem1.Checked = dockWatchList.IsOpen

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub SwitchLanguageToArabicToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SwitchLanguageToArabicToolStripMenuItem.Click
        Try
            If language = "en" Then
                RegistryManger.TickerChartLanguage = "ar"
            Else
                RegistryManger.TickerChartLanguage = "en"
            End If
            ' Only the stored setting changes, and the language in use stays the same until
            ' restart. The flag tells LoadPage to mirror the panels once. Any language other than
            ' "en" switches to English.
            RegistryManger.TickerChartLanguageIsSwitched = True
            MsgBox(cls_TextTranslation.ArabizingFormText("You must restart tickerchart to apply the new changes", 15), MsgBoxStyle.Information, cls_TextTranslation.ArabizingFormText("Change language", 0))
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub TSB_NewWatchList_Click(sender As System.Object, e As System.EventArgs) Handles TSB_NewWatchList.Click
        Try
            Dim formWatchList As New frm_WatchList("NULL")
            If formWatchList.ShowDialog(Me) = DialogResult.OK Then
                FillMarketsAndWatchLists()
                ' The stored selection is the "WL:" prefix followed by the ID. The list is
                ' refilled first so that the new item exists when SelectedValue is set.
                RegistryManger.SelectedWatchList = "WL:" + formWatchList.CurrentWatchlistID
                Me.cmboMarkets.SelectedValue = RegistryManger.SelectedWatchList
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub TSB_RenameSelectedWatchList_Click(sender As System.Object, e As System.EventArgs) Handles TSB_RenameSelectedWatchList.Click
        Try

            Dim formWatchList As New frm_WatchList(cls_Globals.RegistryManger.SelectedWatchList)
            If formWatchList.ShowDialog(Me) = DialogResult.OK Then
                FillMarketsAndWatchLists()
                ' Unlike TSB_NewWatchList_Click, CurrentWatchlistID is stored here as returned,
                ' without adding "WL:" in front.
                RegistryManger.SelectedWatchList = formWatchList.CurrentWatchlistID
                Me.cmboMarkets.SelectedValue = RegistryManger.SelectedWatchList
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub TSB_DeleteSelectedWatchList_Click(sender As System.Object, e As System.EventArgs) Handles TSB_DeleteSelectedWatchList.Click
        Try

            ' The starting value 1 is replaced before use, and it only matters if the user answers
            ' Yes.
            Dim mySelectedIndex As Integer = 1
            If MsgBox(cls_TextTranslation.ArabizingFormText("Do Your Realy Want To Delete", 11), MsgBoxStyle.YesNo, cls_TextTranslation.ArabizingFormText("Delete Watchlist", 0)) = MsgBoxResult.Yes Then
                ' The item before the deleted one is selected after the refill, clamped at 0.
                ' Deleting index 3 selects index 2, deleting index 0 selects index 0, and no
                ' selection (-1) also gives 0.
                mySelectedIndex = cmboMarkets.SelectedIndex
                mySelectedIndex -= 1
                If mySelectedIndex < 0 Then
                    mySelectedIndex = 0
                End If

                ' The deleted watch list is the one stored in RegistryManger.SelectedWatchList,
                ' and the list is refilled afterwards so the index is taken from the new items.
                DB_Manager.DeleteWatchList(cls_Globals.RegistryManger.SelectedWatchList)
                FillMarketsAndWatchLists()
                ' The refilled combo may already stand at that item and raise no change, so the item is
                ' selected quietly and then shown once.
                isBooting = True
                Me.cmboMarkets.SelectedValue = Me.cmboMarkets.Items(mySelectedIndex)("ID")
                isBooting = False
                cmboMarkets_SelectedValueChanged(cmboMarkets, EventArgs.Empty)
            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog opens on the selected watch list. After OK, the combo is reselected and the
    ''' companies grid is filled directly, because setting the same SelectedValue again may raise no
    ''' change.
    ''' </summary>
    Private Sub TSB_AddCompanyToWatchList_Click(sender As System.Object, e As System.EventArgs) Handles TSB_AddCompanyToWatchList.Click
        Try
            Dim formWatchList As New frm_WatchList(cls_Globals.RegistryManger.SelectedWatchList)
            If formWatchList.ShowDialog(Me) = DialogResult.OK Then
                FillMarketsAndWatchLists()

                Me.cmboMarkets.SelectedValue = RegistryManger.SelectedWatchList
                Me.FillCompaniesGrid(RegistryManger.SelectedWatchList)
            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub


End Class
