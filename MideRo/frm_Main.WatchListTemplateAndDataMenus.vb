' Adds frm_Main's handlers for watch-list commands, chart templates, data updates and account
' menus. The watch-list menu items forward to the toolbar handlers, and
' EnableDisableWatchListOperations switches both sets on or off together. The template handlers
' share m_CurrentChartTemplatePath and the queue m_LastLoadedChartTemplatesStack, which holds at
' most five paths; Maintain_LastLoadedChartTemplates copies the queue into the five
' recent-template menu slots. The data and activation commands read the stored credentials, and
' the data commands open Login instead when either one is missing. Every handler catches its own
' exceptions and passes them to ErrorLog.
#Region "Imports"

Imports System.IO
Imports System.Collections.Generic
Imports TenTec.Windows.iGridLib

#End Region


Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

#Region "Watch List Operations"

    ''' <summary>
    ''' Removes the selected companies from the watch list named by
    ''' RegistryManger.SelectedWatchList, both in the database and in IGrid1.
    ''' </summary>
    Private Sub TSB_RemoveCompanyFromWatchList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSB_RemoveCompanyFromWatchList.Click
        Try
            Dim FromWatchList As String = ""
            Dim rowsToRemove As New List(Of iGRow)
            ' Only the last selected row's code is kept in FromWatchList after this loop, so it
            ' serves only to show whether any row was selected.
            For Each row As iGRow In IGrid1.SelectedRows
                ' The selected rows are collected first and removed below. CInt throws on a
                ' non-numeric code, and the Catch below logs it.
                FromWatchList = CInt(row.Cells(cls_IGridColorManager.InstrumentCode).Value)
                rowsToRemove.Add(row)
            Next
            ' FromWatchList is still empty only when no row was selected, so with nothing selected
            ' the method returns before touching the database.
            If FromWatchList = "" Then Return
            For Each row As iGRow In rowsToRemove
                ' The code is read again for each row, because the first loop kept only the last
                ' one.
                FromWatchList = CInt(row.Cells(cls_IGridColorManager.InstrumentCode).Value)
                DB_Manager.RemoveCompanyFromWatchList(RegistryManger.SelectedWatchList, FromWatchList)

                ' The index is read just before each removal, because removing one row shifts the
                ' indexes of the rows after it. For example, with rows 2 and 5 selected, removing
                ' row 2 makes the second row index 4.
                Dim index As Integer = row.Index
                ' The grid row is removed only after the database call returns, so if that call
                ' throws, the grid still shows the company. Each selected row is removed after
                ' its own database call.
                IGrid1.Rows.RemoveAt(index)
            Next

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each watch-list menu item forwards its sender and arguments to the matching toolbar handler,
    ''' so the menu and the toolbar behave the same. Inside the forwarded call, the sender is the
    ''' menu item, not the button.
    ''' </summary>
    Private Sub NewWatchListToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewWatchListToolStripMenuItem.Click
        Try
            TSB_NewWatchList_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub RenameWatchListToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RenameWatchListToolStripMenuItem.Click
        Try
            TSB_RenameSelectedWatchList_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub DeleteSelectedWatchListToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteSelectedWatchListToolStripMenuItem.Click
        Try
            TSB_DeleteSelectedWatchList_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub AddCompanyToWatchListToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddCompanyToWatchListToolStripMenuItem.Click
        Try
            TSB_AddCompanyToWatchList_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub RemoveCompanyToWatchListToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveCompanyToWatchListToolStripMenuItem.Click
        Try
            TSB_RemoveCompanyFromWatchList_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Turns on the rename, delete, add and remove commands, both toolbar and menu, only when the
    ''' selected market value is longer than three characters and its first three characters equal
    ''' intWatchList. In every other case all eight commands are turned off.
    ''' </summary>
    Private Sub EnableDisableWatchListOperations()
        Try
            ' If this test throws, none of the assignments below run, so the commands keep their
            ' previous states and the error is logged.
            If cmboMarkets.SelectedValue.Length > 3 Then
                If cmboMarkets.SelectedValue.Substring(0, 3) = intWatchList Then

                    TSB_RenameSelectedWatchList.Enabled = True
                    TSB_DeleteSelectedWatchList.Enabled = True
                    TSB_AddCompanyToWatchList.Enabled = True
                    TSB_RemoveCompanyFromWatchList.Enabled = True

                    RenameWatchListToolStripMenuItem.Enabled = True
                    DeleteSelectedWatchListToolStripMenuItem.Enabled = True
                    AddCompanyToWatchListToolStripMenuItem.Enabled = True
                    RemoveCompanyToWatchListToolStripMenuItem.Enabled = True

                    Exit Sub
                End If
            End If
            TSB_RenameSelectedWatchList.Enabled = False
            TSB_DeleteSelectedWatchList.Enabled = False
            TSB_AddCompanyToWatchList.Enabled = False
            TSB_RemoveCompanyFromWatchList.Enabled = False

            RenameWatchListToolStripMenuItem.Enabled = False
            DeleteSelectedWatchListToolStripMenuItem.Enabled = False
            AddCompanyToWatchListToolStripMenuItem.Enabled = False
            RemoveCompanyToWatchListToolStripMenuItem.Enabled = False
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region

#Region "ChartTemplate "

#Region "Open/Save/SaveAs"

    ''' <summary>
    ''' Runs each time the chart template menu opens. Save and Save As start disabled and are
    ''' enabled only when at least one dock control exists and a chart is active. The recent list is
    ''' rebuilt here as well, so changes made by the recent-template click handler appear the next
    ''' time the menu opens.
    ''' </summary>
    Private Sub ChartTemplateToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartTemplateToolStripMenuItem.DropDownOpening
        Try
            SaveChartTemplateToolStripMenuItem.Enabled = False
            SaveChartTemplateAsToolStripMenuItem.Enabled = False
            If ChartDockManager1.GetDockControls.Length > 0 Then
                If m_ActiveChartControl IsNot Nothing Then
                    SaveChartTemplateToolStripMenuItem.Enabled = True
                    SaveChartTemplateAsToolStripMenuItem.Enabled = True
                End If
            End If
            Maintain_LastLoadedChartTemplates()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a .ttc file in pathTemplates, loads it into the active chart and records it as the
    ''' current template and in the recent queue.
    ''' </summary>
    Private Sub OpenChartTemplateToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenChartTemplateToolStripMenuItem.Click
        Try
            Dim OFD1 As New OpenFileDialog
            OFD1.Filter = "Chart Template(*.ttc)|*.ttc"
            OFD1.FilterIndex = 1
            OFD1.Title = "Open Chart Template File"
            OFD1.CheckFileExists = True
            OFD1.CheckPathExists = True
            OFD1.ValidateNames = True
            OFD1.DereferenceLinks = True
            OFD1.InitialDirectory = pathTemplates
            ' Without an active chart, the method returns before the dialog is shown.
            If m_ActiveChartControl Is Nothing Then Exit Sub
            If OFD1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' The template is loaded before the path is stored. If loading throws, the current
                ' path and the recent list stay unchanged.
                m_ActiveChartControl.TickerChartChartControl1.OpenChartTemplate(OFD1.FileName)
                m_CurrentChartTemplatePath = OFD1.FileName
                'add to recent stack
                If Not m_LastLoadedChartTemplatesStack.Contains(OFD1.FileName) Then
                    m_LastLoadedChartTemplatesStack.Enqueue(OFD1.FileName)
                End If
                ' Only one path is added per call, so removing one oldest entry keeps the queue at
                ' five. For example, with A–E queued, opening F gives six entries, A is removed,
                ' and B–F remain.
                If m_LastLoadedChartTemplatesStack.Count > 5 Then
                    m_LastLoadedChartTemplatesStack.Dequeue()
                End If
                Maintain_LastLoadedChartTemplates()
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves over the current template when a non-blank path is known; otherwise it goes through
    ''' Save As so the user picks a file.
    ''' </summary>
    Private Sub SaveChartTemplateToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveChartTemplateToolStripMenuItem.Click
        Try
            If Not Trim(m_CurrentChartTemplatePath) = "" Then
                m_ActiveChartControl.TickerChartChartControl1.SaveChartTemplate(m_CurrentChartTemplatePath)
            Else
                SaveChartTemplateAsToolStripMenuItem_Click(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Logs the action to the server, asks for a .ttc file name and saves the active chart's
    ''' template there. The chosen file becomes the current template and is added to the recent
    ''' queue.
    ''' </summary>
    Private Sub SaveChartTemplateAsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveChartTemplateAsToolStripMenuItem.Click
        Try
            cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_save_template_as)
            Dim FileDialog1 As New System.Windows.Forms.SaveFileDialog()
            FileDialog1.InitialDirectory = pathTemplates
            FileDialog1.Filter = "Chart Templates (*.ttc)|*.ttc"
            FileDialog1.FilterIndex = 1
            FileDialog1.RestoreDirectory = True
            If m_CurrentChartTemplatePath = "" Then
                FileDialog1.FileName = "New Chart Template"
            Else
                ' Suggests the current file's name without its folder or extension. For example,
                ' C:\T\Daily.ttc has Name "Daily.ttc" and Extension ".ttc", so the suggestion is
                ' "Daily".
                FileDialog1.FileName = Replace(New FileInfo(m_CurrentChartTemplatePath).Name, New FileInfo(m_CurrentChartTemplatePath).Extension, "")
            End If
            If FileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The path is stored before saving, so if the save throws, the current path
                ' already points to the newly chosen file.
                m_CurrentChartTemplatePath = FileDialog1.FileName
                m_ActiveChartControl.TickerChartChartControl1.SaveChartTemplate(m_CurrentChartTemplatePath)
                If Not m_LastLoadedChartTemplatesStack.Contains(FileDialog1.FileName) Then
                    m_LastLoadedChartTemplatesStack.Enqueue(FileDialog1.FileName)
                End If
                If m_LastLoadedChartTemplatesStack.Count > 5 Then
                    Dim str As String = m_LastLoadedChartTemplatesStack.Dequeue()
                End If
                Maintain_LastLoadedChartTemplates()
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the queued template paths in the five recent slots, newest first, and hides the slots
    ''' that are left over.
    ''' </summary>
    Public Sub Maintain_LastLoadedChartTemplates()
        Try
            RecentChartTemplatesToolStripMenuItem.Enabled = False
            Dim templateArr() As Object
            ' ToArray returns the queue oldest first, and the reverse puts the most recent entry
            ' into slot 1. For example, queue B,C,D,E,F fills slots 1–5 with F,E,D,C,B.
            templateArr = m_LastLoadedChartTemplatesStack.ToArray
            Array.Reverse(templateArr)
            Dim counterValue As Integer = 1
            For Each template As String In templateArr
                ' A blank entry is skipped without moving the counter, so it leaves no gap between
                ' the slots.
                If Trim(template) = "" Then Continue For
                Select Case counterValue
                    Case 1
                        TSMI_ChartTemplateLastLoaded1.Tag = template
                        TSMI_ChartTemplateLastLoaded1.Text = New FileInfo(template).Name
                        TSMI_ChartTemplateLastLoaded1.Visible = True
                        RecentChartTemplatesToolStripMenuItem.Enabled = True
                    Case 2
                        TSMI_ChartTemplateLastLoaded2.Tag = template
                        TSMI_ChartTemplateLastLoaded2.Text = New FileInfo(template).Name
                        TSMI_ChartTemplateLastLoaded2.Visible = True
                        RecentChartTemplatesToolStripMenuItem.Enabled = True
                    Case 3
                        TSMI_ChartTemplateLastLoaded3.Tag = template
                        TSMI_ChartTemplateLastLoaded3.Text = New FileInfo(template).Name
                        TSMI_ChartTemplateLastLoaded3.Visible = True
                        RecentChartTemplatesToolStripMenuItem.Enabled = True
                    Case 4
                        TSMI_ChartTemplateLastLoaded4.Tag = template
                        TSMI_ChartTemplateLastLoaded4.Text = New FileInfo(template).Name
                        TSMI_ChartTemplateLastLoaded4.Visible = True
                        RecentChartTemplatesToolStripMenuItem.Enabled = True
                    Case 5
                        TSMI_ChartTemplateLastLoaded5.Tag = template
                        TSMI_ChartTemplateLastLoaded5.Text = New FileInfo(template).Name
                        TSMI_ChartTemplateLastLoaded5.Visible = True
                        RecentChartTemplatesToolStripMenuItem.Enabled = True
                End Select
                ' After the loop, counterValue is one more than the number of filled slots.
                counterValue += 1
            Next
            'clear rest of items so duplicate view wont happen
            For index As Integer = counterValue To 5
                Select Case index
                    Case 1
                        TSMI_ChartTemplateLastLoaded1.Tag = Nothing
                        TSMI_ChartTemplateLastLoaded1.Text = ""
                        TSMI_ChartTemplateLastLoaded1.Visible = False
                    Case 2
                        TSMI_ChartTemplateLastLoaded2.Tag = Nothing
                        TSMI_ChartTemplateLastLoaded2.Text = ""
                        TSMI_ChartTemplateLastLoaded2.Visible = False
                    Case 3
                        TSMI_ChartTemplateLastLoaded3.Tag = Nothing
                        TSMI_ChartTemplateLastLoaded3.Text = ""
                        TSMI_ChartTemplateLastLoaded3.Visible = False
                    Case 4
                        TSMI_ChartTemplateLastLoaded4.Tag = Nothing
                        TSMI_ChartTemplateLastLoaded4.Text = ""
                        TSMI_ChartTemplateLastLoaded4.Visible = False
                    Case 5
                        TSMI_ChartTemplateLastLoaded5.Tag = Nothing
                        TSMI_ChartTemplateLastLoaded5.Text = ""
                        TSMI_ChartTemplateLastLoaded5.Visible = False
                End Select
            Next
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared handler for all five recent slots. It opens the path stored in the clicked item's Tag
    ''' and makes it the current template. Cleared slots have a Nothing Tag and are ignored.
    ''' </summary>
    Private Sub TSMI_ChartTemplateLastLoaded_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_ChartTemplateLastLoaded1.Click, TSMI_ChartTemplateLastLoaded2.Click, TSMI_ChartTemplateLastLoaded3.Click, TSMI_ChartTemplateLastLoaded4.Click, TSMI_ChartTemplateLastLoaded5.Click
        Try
            If m_ActiveChartControl Is Nothing Then Exit Sub
            If Not CType(sender, ToolStripMenuItem).Tag Is Nothing Then
                cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_open_recent_template)
                m_ActiveChartControl.TickerChartChartControl1.OpenChartTemplate(CType(sender, ToolStripMenuItem).Tag)
                m_CurrentChartTemplatePath = CType(sender, ToolStripMenuItem).Tag
                If Not Trim(m_CurrentChartTemplatePath) = "" Then
                    m_ActiveChartControl.TickerChartChartControl1.OpenChartTemplate(m_CurrentChartTemplatePath)
                End If
                'add to recent stack
                If Not m_LastLoadedChartTemplatesStack.Contains(m_CurrentChartTemplatePath) Then
                    m_LastLoadedChartTemplatesStack.Enqueue(m_CurrentChartTemplatePath)
                End If
                ' Keeps the queue at five entries, as in the open and save handlers. The menu
                ' slots are refreshed the next time the template menu opens.
                If m_LastLoadedChartTemplatesStack.Count > 5 Then
                    m_LastLoadedChartTemplatesStack.Dequeue()
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' With no stored user name or password, or with either one blank, this shows the login dialog
    ''' and stops, so the user has to start the update again after logging in.
    ''' </summary>
    Private Sub TSMI_UpdateDataViaInternet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_UpdateDataViaInternet.Click
        Try
            Dim UserName As String = RegistryManger.UserName
            Dim UserPassword As String = RegistryManger.UserPassword
            If UserName Is Nothing OrElse UserPassword Is Nothing OrElse Trim(UserName) = "" OrElse Trim(UserPassword) = "" Then
                Login()
                Exit Sub
            End If
            Dim frm_DU_Obj As frm_DataUpdater
            ' The updater receives this form, a title and OnStartProgressBarTimer as a callback.
            frm_DU_Obj = frm_DataUpdater.Instance(Me, "Update Data Via Internet",,, AddressOf OnStartProgressBarTimer)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Logs the action, checks the credentials in the same way as the internet update, then lets
    ''' the user pick a .txt or .c1zip source, starting from the desktop.
    ''' </summary>
    Private Sub TSMI_ImportDataFromFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_ImportDataFromFile.Click
        Try
            cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_load_data_from_file)
            Dim UserName As String = RegistryManger.UserName
            Dim UserPassword As String = RegistryManger.UserPassword
            If UserName Is Nothing OrElse UserPassword Is Nothing OrElse Trim(UserName) = "" OrElse Trim(UserPassword) = "" Then
                Login()
                Exit Sub
            End If
            Dim OFD1 As New OpenFileDialog
            OFD1.Filter = "Ticker Datasets Sources(*.txt)|*.txt|C1Zip Sources(*.c1zip)|*.c1zip"
            OFD1.FilterIndex = 1
            OFD1.Title = "Select the a Ticker Datasets Source File"
            OFD1.CheckFileExists = True
            OFD1.CheckPathExists = True
            OFD1.ValidateNames = True
            OFD1.DereferenceLinks = True
            OFD1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            If OFD1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' Processes pending window messages after the file dialog closes and before the
                ' import dialog opens.
                Application.DoEvents()
                Dim importForm As New frm_ImportFromFile(OFD1.FileName)
                importForm.ShowDialog(Me)
                ' After the import dialog closes, the first grid row is selected, if there is one,
                ' before LoadChart runs.
                If IGrid1.Rows.Count > 0 Then
                    IGrid1.Rows(0).Selected = True
                End If
                LoadChart("TSMI_UpdateDataViaInternet_Click")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#Region "Add New Market / New WatchList"

    Private Sub AddMarketToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddMarketToolStripMenuItem.Click
        Try
            Dim frm As New frm_AddMarket
            frm.StartPosition = FormStartPosition.CenterParent
            frm.ShowDialog(Me)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region

    Private Sub TSMI_EnterPinNumber_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_EnterPinNumber.Click
        Try
            Login()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the login dialog modally over this form. The data commands call it when credentials
    ''' are missing, and the PIN menu item calls it directly.
    ''' </summary>
    Sub Login()
        Try
            Dim LoginF As New frm_Login()
            LoginF.ShowDialog(Me)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the activation address from pathTickerChartWebsiteActivateSubscription. The
    ''' [UserName], [Password] and [Language] placeholders are replaced with the trimmed,
    ''' upper-cased stored values, and the address is then opened through the shell.
    ''' </summary>
    Private Sub TSMI_ProcessActivationCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_ProcessActivationCode.Click
        Try
            Dim url As String = pathTickerChartWebsiteActivateSubscription
            url = Replace(url, "[UserName]", Trim(RegistryManger.UserName).ToUpper)
            url = Replace(url, "[Password]", Trim(RegistryManger.UserPassword).ToUpper)
            url = Replace(url, "[Language]", Trim(language).ToUpper)
            System.Diagnostics.Process.Start(url)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub TSMI_RegisterOnline_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_RegisterOnline.Click
        Try
            System.Diagnostics.Process.Start(pathTickerChartWebsiteRegistration)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The menu command always asks for an update that is not full; UpdateMetaStockData receives
    ''' this flag as isFullUpdate.
    ''' </summary>
    Private Sub TSMI_UpdateMetaStockData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_UpdateMetaStockData.Click
        Try
            UpdateMetaStockData(False)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the credentials in the same way as the other data commands, then starts the updater
    ''' with the given full-update flag and the progress-bar callback.
    ''' </summary>
    Sub UpdateMetaStockData(ByVal isFullUpdate As Boolean)
        Try
            Dim UserName As String = RegistryManger.UserName
            Dim UserPassword As String = RegistryManger.UserPassword
            If UserName Is Nothing OrElse UserPassword Is Nothing OrElse Trim(UserName) = "" OrElse Trim(UserPassword) = "" Then
                Login()
                Exit Sub
            End If
            Dim frm_DU_Obj As frm_DataUpdater
            frm_DU_Obj = frm_DataUpdater.Instance(Me, "Update Metastock Data", isFullUpdate,, AddressOf OnStartProgressBarTimer)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reapplies the automatic-update timer only when the settings dialog returns OK.
    ''' </summary>
    Private Sub TSMI_Settings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Settings.Click
        Try
            Dim settingobj As New frm_settings()
            If settingobj.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' Enabled is set before the interval is parsed. If the parse throws, the timer
                ' keeps this new enabled state with its old interval, and the error is logged.
                Timer3.Enabled = RegistryManger.IUseAutomaticUpdate
                ' The stored interval is in minutes and is turned into milliseconds. For example,
                ' "5" gives 5 * 1000 * 60 = 300000.
                Timer3.Interval = Integer.Parse(RegistryManger.AutomaticUpdateInterval) * 1000 * 60
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

End Class
