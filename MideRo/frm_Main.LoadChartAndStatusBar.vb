' Drives the main form's chart area and status bar. LoadChart is the hub: it first makes sure at
' least one chart document exists in the dock manager. Then, depending on the name of the event
' that called it, it pushes company, interval, period and adjust settings into one or all docked
' chart forms and reloads them. The active chart form in m_ActiveChartControl is the shared state
' most paths read and write. The status bar helpers turn a semicolon-delimited data string into
' display text, swap status items as the progress bar shows or hides, show subscription expiry
' text, and let the user reopen or cancel the data updater.
Imports ChartControl.ChartControl
Imports RalreVel.TickerChartControl
Imports RalreVel.TickerMovingAverage
Imports RalreVel.TickerOscillator
Imports RalreVel.TickerFilters
Imports RalreVel.TickerQueryProxy
Imports RalreVel.TickerDrawing
Imports RalreVel.TickerForm
Imports System.Data.OleDb
Imports System.Management
Imports TenTec.Windows.iGridLib
Imports TickerSearch.TickerSearch.cls_TickerSearch
Imports ChartControl.ChartControl.cls_Globals


Partial Public Class frm_Main
  Inherits System.Windows.Forms.Form

#Region "Vars"


#End Region

#Region "Api"

#End Region

#Region "Enums "

#End Region

#Region "Functions"

  ''' <summary>
  ''' callerName picks the branch by exact string match, so an unknown name only runs the setup
  ''' step. Exceptions are logged and swallowed, so a failure partway through a branch silently
  ''' skips the steps after it.
  ''' </summary>
  Public Sub LoadChart(ByVal callerName As String, Optional ByVal UseRowIndex As Boolean = False, Optional ByVal currentCompanyID As Integer = -1, Optional ByVal nextCompanyID As Integer = -1)

    Try

      ' Creating a chart document when the dock is empty guarantees that m_ActiveChartControl is
      ' set before any branch below uses it. It also binds the drawing toolstrip to that chart so
      ' drawing tools target it.
      If ChartDockManager1.GetDockControls.Length < 1 Then
        Dim frmChart As New frm_Chart
        Dim chartDocument As New TD.SandDock.TabbedDocument(ChartDockManager1, frmChart, "Chart")
        m_ActiveChartControl = frmChart
        DrawingToolStrip.CurrentActiveChart = m_ActiveChartControl.TickerChartChartControl1
        chartDocument.OpenDocument(TD.SandDock.WindowOpenMethod.OnScreenActivateFocus)
      End If

      Select Case callerName
        Case "TSMI_UpdateDataViaInternet_Click"

          Dim doc As TD.SandDock.TabbedDocument
          For Each doc In ChartDockManager1.GetDockControls()
            If doc.Controls.Count > 0 Then
              ' The first control of each docked document is cast to frm_Chart. Any other type
              ' makes DirectCast throw, and the catch then abandons the remaining documents.
              DirectCast(doc.Controls(0), frm_Chart).LoadData()
            End If
          Next

          GetSubscriptionExpireDate()

          FillMarketAnnouncements("TSMI_UpdateDataViaInternet_Click")


        Case "IGrid1_SelectionChanged"
          Dim companyID As Integer

          ' With UseRowIndex, the row stored in Grid1RowIndex is used instead of the grid's
          ' current row.
          If UseRowIndex Then
            companyID = CInt(IGrid1.Rows(Grid1RowIndex).Cells("ID").Value)
          Else
            'this sub called when IGrid row changed that is due to fill the data for the company
            companyID = CInt(IGrid1.Rows(IGrid1.CurRow.Index).Cells("ID").Value)
          End If

          ' A supplied nextCompanyID overrides the grid row. The interval and period combos are
          ' also reset to daily and three years.
          If nextCompanyID <> -1 Then
            companyID = nextCompanyID
            cmboIntervals.ComboBox.SelectedValue = ChartControl.cls_Globals.EnumIntervals.Daily

            cmboPeriods.ComboBox.SelectedValue = ChartControl.cls_Globals.EnumPeriods.ThreeYears

          End If

          Dim doc As TD.SandDock.TabbedDocument
          For Each doc In ChartDockManager1.GetDockControls()
            If doc.Controls.Count > 0 Then
              Dim frmChart As frm_Chart = DirectCast(doc.Controls(0), frm_Chart)

              'If linked to gridview then reset all the autolink grids to the the selected grid ID
              If Not frmChart.TickerChartChartControl1.AutoLink Then

                If frmChart Is m_ActiveChartControl Then

                  'it has been defined due to load new chart on wole grid not pannel or tab

                  m_ActiveChartControl.CompanyID = companyID
                  m_ActiveChartControl.LoadData()
                End If

              Else
                frmChart.CompanyID = companyID
                frmChart.LoadData()
              End If
            End If
          Next

          ' This passes the double-click caller name, not the selection-changed one, to
          ' FillMarketAnnouncements.
          FillMarketAnnouncements("IGrid1_CellDoubleClick")

        Case "IGrid1_CellDoubleClick", "cmboIntervals_SelectedIndexChanged", "cmboPeriods_SelectedIndexChanged"

          ' The combo and adjust settings go to the active chart only; other docked charts keep
          ' their own.
          m_ActiveChartControl.CompanyInterval = CType(cmboIntervals.ComboBox.SelectedValue, ChartControl.cls_Globals.EnumIntervals)

          m_ActiveChartControl.CompanyPeriod = CType(cmboPeriods.ComboBox.SelectedValue, ChartControl.cls_Globals.EnumPeriods)
          m_ActiveChartControl.TickerChartChartControl1.AdjustedData = TSB_AdjustData.Checked
          m_ActiveChartControl.LoadData()

        Case "AdvMDITabStrip_SelectedChanged"
          ' The company comes only from nextCompanyID, so callers must pass it; the default of -1
          ' is passed through unchanged.
          m_ActiveChartControl.CompanyID = nextCompanyID
          m_ActiveChartControl.LoadData()
          FillMarketAnnouncements("AdvMDITabStrip_SelectedChanged")
      End Select


    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try
  End Sub

#End Region

#Region "Events"

  Private Sub ToolStripProgressBar1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripProgressBar1.VisibleChanged
    Try
      ' While the download progress bar is shown, the data label is hidden and the Esc hint and
      ' status item are shown; when it hides, they swap back.
      SBIData.Visible = Not ToolStripProgressBar1.Visible

      SBIEscNote.Visible = ToolStripProgressBar1.Visible

      SBIStatus.Visible = ToolStripProgressBar1.Visible

    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try
  End Sub


  ''' <summary>
  ''' This handles two events. Hiding the progress bar fires the VisibleChanged handler above, which
  ''' restores SBIData and hides SBIStatus. After that, the updater window is reopened in normal
  ''' state if an instance exists.
  ''' </summary>
  Public Sub StatusStrip1_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles StatusStrip1.MouseDoubleClick, ToolStripProgressBar1.MouseUp
    Try

      ToolStripProgressBar1.Visible = False
      SBIEscNote.Visible = False

      Dim frmDataUpdater As frm_DataUpdater = frm_DataUpdater.GetInstance
      If frmDataUpdater IsNot Nothing Then
        frmDataUpdater.Visible = True
        frmDataUpdater.Bounds = frmDataUpdater.Bounds
        frmDataUpdater.WindowState = FormWindowState.Normal
      End If
    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Shows parsed name=value pairs from companyData in the status bar and also forwards the raw
  ''' data to the chart values window when that window is open.
  ''' </summary>
  Public Sub FillChartValues(ByVal companyName As String, ByVal companyData As String)


    ' This forwarding happens before parsing and outside the Try, so an exception raised here
    ' reaches the caller.
    If cls_Globals.ChartValuesScreen IsNot Nothing AndAlso Not cls_Globals.ChartValuesScreen.IsDisposed Then
      cls_Globals.ChartValuesScreen.FillChartValues(companyName, companyData)
    End If

    Dim arrTemp As String()
    Dim array As String()()
    Dim i As Integer

    Dim j As Integer
    Try

      ' Null or blank data is replaced with placeholder text built from translated labels and the
      ' current time, so the status bar still shows something.
      If companyData Is Nothing OrElse Trim(companyData) = "" Then
        companyData = ArabizeValue("ERRR:") & vbCrLf & ArabizeValue("Date ") & "" & DateTime.Now.ToString & vbCrLf & ArabizeValue("LO") & vbCrLf & ArabizeValue("LC") & vbCrLf & ArabizeValue("DA") & vbCrLf & ArabizeValue("CO") & vbCrLf & ArabizeValue("") & "" & ArabizeValue("") & "" & ArabizeValue("") & "" & ArabizeValue("") & "" & ArabizeValue("") & ""

      End If


      If companyData IsNot Nothing Then

        If companyData.EndsWith(";") Then

          ' Removing the trailing ";" keeps Split from producing an empty last entry.
          companyData = companyData.Substring(0, companyData.Length - 1)

        End If

        ' If "DA" is absent, the whole string is kept.
        companyData = companyData.Substring(Math.Max(companyData.IndexOf("DA"), 0))

        ' Example: "DA=100;LO=5" splits into "DA=100" and "LO=5", then into pairs {label for DA,
        ' "100"} and {"LO", "5"}.
        arrTemp = companyData.Split(";"c)

        ' Divide the array elements into elements 
        ' consisting of a variable name (Name [i] [0]) and a value (Name [i] [1])
        array = New String(arrTemp.Length - 1)() {}
        For i = 0 To arrTemp.Length - 1
          array(i) = arrTemp(i).Split("="c)
          ' Names are translated because the Case labels below also pass through ArabizeValue, so
          ' both sides compare the same form. Values are left untouched.
          array(i)(0) = ArabizeValue(array(i)(0))
        Next

        Dim sb As New System.Text.StringBuilder()

        For j = 0 To 1
          For i = 0 To arrTemp.Length - 1
            ' An entry with no part after index j is skipped, so a segment lacking "=" is never
            ' indexed past its end.
            If array(i).Length <= j + 1 Then Continue For
            Select Case array(i)(j)
              Case ArabizeValue("DA")
                If cls_Globals.convertDoubleData(array(i)(j + 1).ToString.Equals("0")) Then
                  Continue For
                Else
                  sb.Append(array(i)(j).ToString & ":" & array(i)(j + 1) & vbCrLf)
                End If
              Case ArabizeValue("LO")
                If cls_Globals.convertDoubleData(array(i)(j + 1).ToString.Equals("0")) Then
                  Continue For
                Else
                  sb.Append(array(i)(j).ToString & " is closed at : " & cls_Globals.convertDoubleData(array(i)(j + 1).ToString) & vbCrLf)
                End If
              Case ArabizeValue("HI")
                If cls_Globals.convertDoubleData(array(i)(j + 1).ToString.Equals("0")) Then
                  Continue For
                Else
                  sb.Append(array(i)(j).ToString & " is high at : " & cls_Globals.convertDoubleData(array(i)(j + 1).ToString) & vbCrLf)
                End If
              Case ArabizeValue("LC")
                If cls_Globals.convertDoubleData(array(i)(j + 1).ToString.Equals("0")) Then
                  Continue For
                Else
                  sb.Append(array(i)(j).ToString & " is open at : " & cls_Globals.convertDoubleData(array(i)(j + 1).ToString) & vbCrLf)
                End If
              Case ArabizeValue("CO")
                If cls_Globals.convertDoubleData(array(i)(j + 1).ToString.Equals("0")) Then
                  Continue For
                Else
                  sb.Append(array(i)(j).ToString & ": " & cls_Globals.convertDoubleData(array(i)(j + 1).ToString) & vbCrLf)
                End If
              Case ArabizeValue("ERRR")
                If cls_Globals.convertDoubleData(array(i)(j + 1).ToString.Equals("0")) Then
                  Continue For
                Else
                  ' The ERRR value is formatted as an integer and is appended without a trailing
                  ' line break.
                  sb.Append(array(i)(j).ToString & " : " & cls_Globals.convertIntegerData(array(i)(j + 1).ToString))
                End If

            End Select
          Next


          ' The builder is not cleared between passes of j, so the final text holds what both
          ' passes appended.
          SBIData.Text = sb.ToString()
        Next
      End If



    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try

  End Sub

  ''' <summary>
  ''' Trims and uppercases the input, then maps known codes to translated labels through
  ''' ArabizingFormText. Any other input, such as "LO", "LC" or "HI", comes back only trimmed and
  ''' uppercased, e.g. " lo " becomes "LO". If an exception occurs, val is returned as it stood at
  ''' that point.
  ''' </summary>
  Private Function ArabizeValue(ByVal val As String) As String
    Try
      val = Trim(val).ToUpper
      Select Case val
        Case "DA"
          val = cls_TextTranslation.ArabizingFormText("Volume", 1)
        Case "VO"
          val = cls_TextTranslation.ArabizingFormText("Volatility", 2)
        Case "TN"
          val = cls_TextTranslation.ArabizingFormText("Ton", 3)
        Case "RI"
          val = cls_TextTranslation.ArabizingFormText("Risk", 4)
        Case "BL"
          val = cls_TextTranslation.ArabizingFormText("Base Line", 5)
        Case "VA"
          val = cls_TextTranslation.ArabizingFormText("Value", 6)
        Case "MF"
          val = cls_TextTranslation.ArabizingFormText("Money Flow", 7)
        Case "CO"
          val = cls_TextTranslation.ArabizingFormText("Coefficient", 8)
        Case "SD"
          val = cls_TextTranslation.ArabizingFormText("Standard Deviation", 9)
        Case "AD"
          val = cls_TextTranslation.ArabizingFormText("Accumulate/Distribute", 10)
        Case "ERRR"
          val = cls_TextTranslation.ArabizingFormText("Error ", 12)
      End Select
    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try

    Return val
  End Function

  Private Sub frm_Main_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    Try
      ' Releasing any key clears isCtrlDown, including keys the code below ignores.
      isCtrlDown = False

      If Not e.KeyCode = Keys.Escape And Not e.KeyCode = Keys.F5 Then
        Return
      End If

      Select Case e.KeyCode
        Case Keys.Escape
          ' Esc acts only while the progress bar is visible. If no updater instance exists, the
          ' method returns and leaves the bar shown.
          If ToolStripProgressBar1.Visible Then

            Dim frmDataUpdater As frm_DataUpdater = frm_DataUpdater.GetInstance
            If frmDataUpdater Is Nothing Then Return

            frmDataUpdater.CancelRequest()

            ToolStripProgressBar1.Visible = False
            SBIStatus.Visible = False
            SBIEscNote.Visible = False

          End If
        Case Keys.F5
          ' F5 reuses the update menu handler, passing the KeyEventArgs as its EventArgs.
          TSMI_UpdateDataViaInternet_Click(sender, e)
      End Select
    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try
  End Sub

#End Region

#Region "Subroutne"


  Private Sub GetSubscriptionExpireDate()
    Try

      Dim expireDate As String = cls_Globals.RegistryManger.SubscriptionExpires
      SBISubscriptionExpire.Visible = True
      ' An empty value hides the label, and the two sentinel strings map to fixed trial messages.
      ' Any other value is treated as a day count.
      Select Case expireDate
        Case ""
          SBISubscriptionExpire.Visible = False
        Case "Unlimited"
          'Language
          SBISubscriptionExpire.Text = cls_TextTranslation.ArabizingFormText("Trial is disabled.", 207)
        Case "Not Available"
          'Language
          SBISubscriptionExpire.Text = cls_TextTranslation.ArabizingFormText("Trial is Available.", 206)


        Case Else
          SBISubscriptionExpire.Text = cls_TextTranslation.ArabizingFormText("Sunscription will expire in ", 204)

          ' Example: a value of "30" gives the translated prefix followed by " day 30".
          SBISubscriptionExpire.Text += " day "

          ' This reads the value from the registry manager again rather than reusing expireDate.
          SBISubscriptionExpire.Text += cls_Globals.RegistryManger.SubscriptionExpires

      End Select
    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try

  End Sub

  ''' <summary>
  ''' Walks the string and toggles an inside flag whenever either delimiter is seen, keeping only
  ''' characters read while outside. The flag is toggled before the check, so an opening delimiter
  ''' is dropped and a closing one is kept. Example: "a(b)c" with '(' and ')' gives "a)c".
  ''' </summary>
  Private Function RemoveString(ByVal str As String, ByVal start_char As Char, ByVal end_char As Char) As String
    Dim isInsideDelimiters As Boolean = False
    Dim res As String = ""
    For i As Integer = 0 To str.Length - 1
      If str(i) = start_char OrElse str(i) = end_char Then isInsideDelimiters = Not isInsideDelimiters
      If Not isInsideDelimiters Then res &= str(i)
    Next
    Return res
  End Function

#End Region

End Class
