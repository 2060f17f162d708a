''' <summary>The announcements panel, on the data and helpers of ProgramJobsTests.</summary>
Partial Public Class MideRoTests

    <Fact>
    Public Sub AnArabicTitleWithACommaIsListedAndTheCompanyOnlyOptionSurvivesARestart()
        Using AnswerDialogs()
            Dim main As frm_Main = StartWithQuotes()
            Dim title As String = "أرباح ألفا, الربع الأول"
            cls_Globals.DB_Manager.InsertMarketAnn(String.Format("<row Id=""7101"" Announcement_ID=""{0:yyyy-MM-dd} 10:00:00"" Market_ABBR=""BBB"" Source=""en"" Symbol=""ALF"" Src_CN=""{1}"">نص</row>", Date.Today, title))
            ' Clicking the menu item while the panel is already open could toggle it shut, so it
            ' is clicked only when the panel is closed.
            If Not main.dockMarketAnnouncements.IsOpen Then main.MarketAnnouncementsToolStripMenuItem.PerformClick()
            main.rdoMarketAnnShowSelectedCompany.Checked = True
            ' Closing and restarting the main window shows that the selected-company option is
            ' kept across sessions.
            CloseMain(main)
            main = StartMain()
            Assert.True(main.rdoMarketAnnShowSelectedCompany.Checked)
            ClickRow(main, 0)
            Dim grid As TenTec.Windows.iGridLib.iGrid = main.IGridAnnouncements
            ' The full title, comma included, must appear whole in one col_wave cell.
            Assert.Contains(title, Enumerable.Range(0, grid.Rows.Count).Select(Function(i) CStr(grid.Rows(i).Cells("col_wave").Value)))
            ' The option survives restarts, so it is set back before finishing.
            main.rdoMarketAnnShowLast.Checked = True
            Finish(main)
        End Using
    End Sub

End Class
