' Assigns the display text, captions and tool tips of the main form's menus, tool strip buttons,
' dock panels, status bar items and labels, and hides a few status controls, as part of the
' partial frm_Main class. Every caption comes from cls_TextTranslation.ArabizingFormText, which
' receives a literal text and an integer, and its result is written straight into the control
' property. SetCtrlText and SetCtrlVisability each wrap all their work in a single Try block that
' passes any exception to cls_Globals.ErrorLog instead of letting it reach the caller. Both
' methods read controls through Me, so the form's controls must already be created; otherwise the
' first failing line is logged and the rest are skipped.
Option Explicit On
Imports System.IO
Imports System.Drawing.Bitmap
Imports vb = Microsoft.VisualBasic
Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

#Region "1- Form Controls"


    ''' <summary>
    ''' Sets the text of each listed UI element in one pass, one property per line, so adding a
    ''' control means adding one more line of the same shape with its own literal and integer.
    ''' Because the whole body shares one Try, an exception on any line leaves that element and
    ''' every line after it unset, while the earlier lines keep their new text.
    ''' </summary>
    Private Sub SetCtrlText()
        Try
            ' The window title is the translated text joined by a single space to the string
            ' returned by cls_Globals.DB_Manager.GetTickerChartTrendVersion. This is the first
            ' assignment, so if that database call throws, the catch below is reached and none of
            ' the menus or buttons get their text.
            Me.Text = cls_TextTranslation.ArabizingFormText("To be set in Assembly file", 0) & " " & cls_Globals.DB_Manager.GetTickerChartTrendVersion()
            Me.FileToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("الملف", 1)
            Me.SaveChartAsPictureToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("حفظ الشارت كصورة", 2)
            Me.PrintChartToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("طبع الشارت", 3)
            Me.PrintPreviewToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("معاينه الطباعة", 4)
            Me.ExitToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("خروج", 5)
            Me.ViewToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("عرض", 6)
            Me.WatchListToolStripMenuItem1.Text = cls_TextTranslation.ArabizingFormText("قائمة المتابعة", 7)
            Me.DataBoxToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("صندوق البيانات", 114)
            Me.ChartValuesToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("قيم الشارت", 9)
            Me.SwitchLanguageToArabicToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("تغير اللغة الي الانجليزية", 10)
            Me.WatchListToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("قائمة متابعة", 11)
            Me.NewWatchListToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("قائمة متابعة جديده", 12)
            Me.RenameWatchListToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("تغير اسم قائمة المتابعة", 13)
            Me.DeleteSelectedWatchListToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("حذف قائمة المتابعة", 14)
            Me.AddCompanyToWatchListToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("اضافة شركة لقائمة المتابعة", 15)
            Me.RemoveCompanyToWatchListToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("حذف شركة من قائمة المتابعة", 16)
            Me.ChartTemplateToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("نموزج الشارت", 17)
            Me.OpenChartTemplateToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("فتح الشارت", 115)
            Me.SaveChartTemplateToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("حفظ الشارت", 116)
            Me.SaveChartTemplateAsToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("حفظ الشارت باسم", 117)
            Me.RecentChartTemplatesToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("اخر الشارتات المتعامل عليها", 118)
            Me.DataBankToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("بنك البيانات", 23)
            Me.TSMI_UpdateDataViaInternet.Text = cls_TextTranslation.ArabizingFormText("تحديث البيانات من النت", 24)
            Me.TSMI_ImportDataFromFile.Text = cls_TextTranslation.ArabizingFormText("استيراد البيانات من ملف", 25)
            Me.TSMI_EnterPinNumber.Text = cls_TextTranslation.ArabizingFormText("ادخل رقم التفعيل", 26)
            Me.TSMI_ProcessActivationCode.Text = cls_TextTranslation.ArabizingFormText("تفعيل", 27)
            Me.TSMI_RegisterOnline.Text = cls_TextTranslation.ArabizingFormText("سجل الان من خلال الانترنت", 28)
            Me.TSMI_UpdateMetaStockData.Text = cls_TextTranslation.ArabizingFormText("تحديث بيانات الميتا ستوك", 29)
            Me.TSMI_Settings.Text = cls_TextTranslation.ArabizingFormText("خصائص", 30)
            Me.HelpToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("مساعدة", 31)
            Me.ContentToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("تقديم", 32)
            Me.AboutTickerChartToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("عن النظام", 34)
            Me.TSL_Period.Text = cls_TextTranslation.ArabizingFormText("المدة", 35)
            Me.TSL_Interval.Text = cls_TextTranslation.ArabizingFormText("الحالة", 47)
            Me.TSB_Comparision.Text = cls_TextTranslation.ArabizingFormText("تشغيل المقارنة", 51)
            Me.CompareWithSectorIndexToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("المقارنة بقطاع الشركة", 52)
            Me.CompareWithGeneralIndexToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("المقارنة بمؤشر البورصة", 53)
            Me.TSB_AdjustData.Text = cls_TextTranslation.ArabizingFormText("تعديل البيانات", 54)
            Me.TSP_AddIndicator.Text = cls_TextTranslation.ArabizingFormText("تطبيق مؤشر علي الشارت", 58)
            Me.TSB_MovingAverages.Text = cls_TextTranslation.ArabizingFormText("المتوسطات", 59)
            ' From here on, tool strip buttons and status items get ToolTipText rather than Text,
            ' so the translated string appears on hover and the button's own Text property is left
            ' as it was.
            Me.TSB_DataBox.ToolTipText = cls_TextTranslation.ArabizingFormText("تفعيل صندوق البيانات", 61)
            Me.TSB_UpdateViaInternet.ToolTipText = cls_TextTranslation.ArabizingFormText("تحديث البيانات", 62)
            Me.TSP_Volume.ToolTipText = cls_TextTranslation.ArabizingFormText("احجام التعامل", 113)
            ' Dock panels get their caption through Text, the same way menu items do, so they pass
            ' through the same translation call.
            Me.dockWatchList.Text = cls_TextTranslation.ArabizingFormText("قائمة المتابعة", 63)
            Me.TSB_NewWatchList.ToolTipText = cls_TextTranslation.ArabizingFormText("قائمة متابعة جديده", 64)
            Me.TSB_RenameSelectedWatchList.ToolTipText = cls_TextTranslation.ArabizingFormText("تغيير اسم قائمة متابعة", 65)
            Me.TSB_DeleteSelectedWatchList.ToolTipText = cls_TextTranslation.ArabizingFormText("حذف قائمة المتابعة", 66)
            Me.TSB_AddCompanyToWatchList.ToolTipText = cls_TextTranslation.ArabizingFormText("اضف شركة لقائمة المتابعة", 67)
            Me.TSB_RemoveCompanyFromWatchList.ToolTipText = cls_TextTranslation.ArabizingFormText("حذف شركة من قائمة المتابعة", 68)
            ' Some calls, this one included, pass English literals instead of Arabic ones.
            ' ArabizingFormText receives them the same way, so how they are shown depends entirely
            ' on that method.
            Me.lblConstDays.Text = cls_TextTranslation.ArabizingFormText("Cst Days", 75)
            Me.dockIndicators.Text = cls_TextTranslation.ArabizingFormText("المؤشرات", 81)
            Me.OtherIndicatorsToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("مؤشرات متنوعة", 82)
            Me.PriceStyleToolStripDropDownButton1.Text = cls_TextTranslation.ArabizingFormText("نمط عرض الاسعار", 139)
            Me.LineToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("خطي", 140)
            Me.HighLowCloseToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("اعلي اقل اغلاق", 141)
            Me.OpenHighLowCloseToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("اعلي اقل سعر اغلاق وفتح", 142)
            Me.CandlestickToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("شموعي", 143)
            Me.PeriodsSimpleMAToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("متوسطات بسيطه", 144)
            Me.PeriodsSimpleMAToolStripMenuItem1.Text = cls_TextTranslation.ArabizingFormText("نسبة مئوية", 145)
            Me.PeriodsSimpleMAToolStripMenuItem2.Text = cls_TextTranslation.ArabizingFormText("مرجح", 146)
            Me.PeriodsSimpleMAToolStripMenuItem3.Text = cls_TextTranslation.ArabizingFormText("حجم", 147)
            Me.PeriodsSimpleMAToolStripMenuItem4.Text = cls_TextTranslation.ArabizingFormText("بولينجر", 148)
            Me.PeriodsSimpleMAToolStripMenuItem5.Text = cls_TextTranslation.ArabizingFormText("باراشوت", 149)
            ' The text a menu item shows is fixed by the literal on its line, not by the item's
            ' name; SimpleMAToolStripMenuItem, for one, receives the add-exponential-average
            ' literal. A control that is renamed or repurposed therefore needs its line here
            ' checked by content.
            Me.SimpleMAToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("اضف متوسط أسي", 150)
            Me.ExponentialMAToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("متوسط أسي خاص 32", 151)
            Me.ExponentialMAToolStripMenuItem1.Text = cls_TextTranslation.ArabizingFormText("متوسط أسي خاص 52", 152)
            Me.ExponentialMAToolStripMenuItem2.Text = cls_TextTranslation.ArabizingFormText("متوسط أسي خاص 72", 153)
            Me.ExponentialMAToolStripMenuItem3.Text = cls_TextTranslation.ArabizingFormText("متوسط أسي خاص 89", 154)
            Me.ExponentialMAToolStripMenuItem4.Text = cls_TextTranslation.ArabizingFormText("متوسط أسي خاص 100", 155)
            Me.ExponentialMAToolStripMenuItem5.Text = cls_TextTranslation.ArabizingFormText("متوسط أسي خاص 150", 156)
            Me.CustomExponentialMAToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("متوسط أسي خاص", 157)
            Me.TSB_ChartValues.ToolTipText = cls_TextTranslation.ArabizingFormText("ارقام الشارت", 158)
            Me.TSMI_Open.Text = cls_TextTranslation.ArabizingFormText("فتح", 159)
            Me.TSMI_OpenInNewTab.Text = cls_TextTranslation.ArabizingFormText("فتح في كارت جديد", 160)
            Me.TSMI_AddCompany.Text = cls_TextTranslation.ArabizingFormText("اضف شركة", 161)
            Me.TSMI_RemoveCompany.Text = cls_TextTranslation.ArabizingFormText("حذف شركة", 162)
            Me.MarketAnnouncementsToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("اعلانات السوق", 184)
            ' The menu item above and this dock panel pass the same literal and the same integer,
            ' 184. Both are set by identical calls and show matching captions as long as
            ' ArabizingFormText returns the same result for the same arguments.
            Me.dockMarketAnnouncements.Text = cls_TextTranslation.ArabizingFormText("اعلانات السوق", 184)
            Me.rdoMarketAnnShowLast.Text = cls_TextTranslation.ArabizingFormText("عرض اخر", 185)
            Me.lblAnnDays.Text = cls_TextTranslation.ArabizingFormText("ايام مرت", 186)
            Me.rdoMarketAnnShowSelectedCompany.Text = cls_TextTranslation.ArabizingFormText("عرض اعلانات الشركة المحدده", 187)
            Me.chkShowAllLanguages.Text = cls_TextTranslation.ArabizingFormText("عرض كل اللغات", 189)
            Me.AddMarketToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("اضف سوق", 193)
            ' Assigning Text to the suggestions text box replaces its content rather than a
            ' caption, so whatever the box held is overwritten each time this method runs.
            Me.txtSuggestions.Text = cls_TextTranslation.ArabizingFormText("اقتراحات", 211)
            Me.SBI_Connection.ToolTipText = cls_TextTranslation.ArabizingFormText("توقف عن محاولات الاتصال بالنت", 213)
            Me.SBI_downloading.ToolTipText = cls_TextTranslation.ArabizingFormText("محاولة تحميل الاعلانات من النت", 222)
            Me.SBI_Connection.ToolTipText = cls_TextTranslation.ArabizingFormText("اتصال بالنت", 223)
            Me.ToolStripStatusLabel2.Text = ""
            Me.TSP_MyTechnicalDrawings.Text = cls_TextTranslation.ArabizingFormText("رسوماتي الفنية", 228)
            Me.ImportTechnicalDrawingsToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("استيراد الرسوم الفنية", 224)
            Me.ExportTechnicalDrawingsToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("تصدير الرسوم الفنية", 225)
            Me.RemoveTechnicalDrawingsToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("حذف الرسوم الفنية", 229)
            Me.AllCompaniesDrawingsToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("رسوم شركات بأكملها", 226)
            Me.ThisCompanyDrawingsToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("رسوم هذه الشركة", 227)
            Me.RemoteToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("ارسال رسوم فنية", 232)
            Me.ShrinkToolStripButton.ToolTipText = cls_TextTranslation.ArabizingFormText("التصغير", 234)
            Me.ExpandToolStripButton.ToolTipText = cls_TextTranslation.ArabizingFormText("التكبير", 233)
            ' These three assignments target properties reached through
            ' RalreVel.TickerDrawing.HeadShoulderObject rather than a control of this form. The
            ' labels they set are therefore held outside frm_Main and are not tied to this form
            ' instance.
            RalreVel.TickerDrawing.HeadShoulderObject.LeftShoulderText = cls_TextTranslation.ArabizingFormText("Left S", 235)
            RalreVel.TickerDrawing.HeadShoulderObject.RightShoulderText = cls_TextTranslation.ArabizingFormText("Right S", 236)
            RalreVel.TickerDrawing.HeadShoulderObject.HeadText = cls_TextTranslation.ArabizingFormText("Head", 237)
            Me.WhatsNewToolStripMenuItem.Text = cls_TextTranslation.ArabizingFormText("Whats New", 239)
        Catch ex As Exception
            ' Logging here swallows the exception. SetCtrlText returns normally, and the caller
            ' cannot tell that some captions kept their designer values.
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

   
    ''' <summary>
    ''' Hides the connection log label, the SBI_Connection status item and ToolStripStatusLabel1. It
    ''' only ever sets Visible to False, so nothing here turns these controls back on, and the tool
    ''' tips given to SBI_Connection in SetCtrlText are seen only once something else makes it
    ''' visible.
    ''' </summary>
    Private Sub SetCtrlVisability()
        Try
            lblConnectionLog.Visible = False
            SBI_Connection.Visible = False
            ToolStripStatusLabel1.Visible = False
        Catch ex As Exception
            ' This follows the same pattern as SetCtrlText: the exception is logged, and any hide
            ' placed after the failing line is skipped while the method still returns normally.
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub frm_Main_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub


#End Region
    
End Class
