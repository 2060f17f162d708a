' Runs the split-level list and the action buttons of a dialog that edits a chart drawing object
' while the chart shows the changes. Every edit is written to localSelectedObject, and the chart
' is then asked to refresh or redraw. While isBooting is set, the handlers skip their writes.
' Splits are shown as percentages. Each add, remove or restore ends in checkDefaults, which stores
' them on the object as fractions. Closing with any result other than OK passes the working and
' original objects to CopyObject; OK and the defaults buttons set that result so their edits are
' kept.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Partial Public Class frm_TechnicalDrawingProperties
	Inherits System.Windows.Forms.Form
	Implements ISyncronizable
#Region "Overridable Properties"
	''' <summary>
	''' None is the first member, so it is the value of an unset TabType variable.
	''' </summary>
	Public Enum TabType
		None
		Common
		[Text]
		TextLabel
		Image
		Fill
		ControlPoints
		Splits
		ColorSplits
		Size
		Levels
		Price
		ExtendLines
		Font
		Transparet
		Booleans
		TextAlignement
		Create_Base_On_Object
	End Enum
#End Region
#Region "Local Vars"

#End Region

#Region "Splits"

	''' <summary>
	''' Clearing AcceptButton while this box has focus stops Enter from clicking the form's default
	''' button. That lets the KeyUp handler use Enter to add a split.
	''' </summary>
	Private Sub txtNewSplit_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewSplit.GotFocus
		Try
			Me.AcceptButton = Nothing
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub
	Private Sub txtNewSplit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewSplit.LostFocus
		Try

		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub
	Private Sub txtNewSplit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNewSplit.KeyUp
		Try
			' Enter calls the add handler directly with Nothing as the event args; every other key
			' is ignored.
			If e.KeyCode <> Keys.Enter Then Return
			btnAddNewSplit_Click(sender, Nothing)
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub

	Private Sub btnAddNewSplit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddNewSplit.Click
		Try
			' Input is checked for being numeric first and then for being a duplicate. Each
			' failure shows a localized message and selects the whole text so it can be retyped.
			If Not IsNumeric(Trim(txtNewSplit.Text)) _
			Then
				MsgBox(ArabizingFormText("TechnicalDrawing", 44))
				txtNewSplit.Focus()
				txtNewSplit.SelectionStart = 0
				txtNewSplit.SelectionLength = txtNewSplit.Text.Length
				Return
			End If

			' Find with searchAllSubItems False matches on item Name, which is set to the trimmed
			' text just below. So " 50 " duplicates "50", but "50.0" is a different key and is
			' accepted.
			If lstSplits.Items.Find(Trim(txtNewSplit.Text), False).Length > 0 Then
				MsgBox(ArabizingFormText("TechnicalDrawing", 45))
				txtNewSplit.Focus()
				txtNewSplit.SelectionStart = 0
				txtNewSplit.SelectionLength = txtNewSplit.Text.Length
				Return
			End If

			Dim lvi As ListViewItem = lstSplits.Items.Add(Trim(txtNewSplit.Text))
			lvi.Name = Trim(txtNewSplit.Text)
			' A descending comparer on column 0 is assigned before sorting; the restore handler's
			' later Sort reuses whatever sorter is set at that point.
			lstSplits.ListViewItemSorter = New cls_ListViewComparer(0, SortOrder.Descending, True)
			lstSplits.Sort()

			' The text stays selected after a successful add, so the next value typed replaces it.
			txtNewSplit.Focus()
			txtNewSplit.SelectionStart = 0
			txtNewSplit.SelectionLength = txtNewSplit.Text.Length
			checkDefaults()
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub


	Private Sub lstSplits_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSplits.MouseDoubleClick
		Try
			' A double click acts on the current selection. checkDefaults runs here again after
			' the remove handler already ran it, and since it recomputes from the list the result
			' is the same.
			btnRemoveSplit_Click(sender, e)
			checkDefaults()
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub

	Private Sub btnRemoveSplit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveSplit.Click
		Try
			For Each lvi As ListViewItem In lstSplits.SelectedItems
				' Items are removed by key, using their Text. An item is removed only when exactly
				' one item has that key, so an item whose Name differs from its Text stays.
				If lstSplits.Items.Find(lvi.Text, False).Length = 1 Then
					lstSplits.Items.RemoveByKey(lvi.Text)
				End If
			Next

			checkDefaults()
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub
#End Region
#Region "ButtonsSubs"
	Private Sub btnSetAsDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetDrawingDefault.Click
		Try
			' DialogResult is set to OK before Close so OnClosed keeps the edits. The object's
			' current settings are then stored and saved as the defaults.
			Me.DialogResult = DialogResult.OK
			TechnicalDrawingDefaultsManager.Instance.UpdateDefaults(localSelectedObject)
			TechnicalDrawingDefaultsManager.Instance.SaveDefaults()
			Me.Close()
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub

	Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Try
			' Cancel runs CopyObject here and refreshes the chart. Because the result is Cancel,
			' OnClosed runs the same CopyObject call a second time.
			CopyObject(localSelectedObject, originalSeletedObject)
			ChartWinControl6.NeedRefresh()
			Me.DialogResult = Windows.Forms.DialogResult.Cancel
			Me.Close()
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub

	Private Sub btnSetAsDefaults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetAsDefaults.Click

	End Sub

	Private Sub btnRestoreDefaults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRestoreDefaults.Click
		Try
			Dim default_millover_splits As String()

			Dim default_millover_splits_string As String = ""


			' Presets apply only when the object's ToString equals one of these two type names.
			' For any other object, or a FibonnaciType not listed below, the string stays empty.
			' Splitting "" gives one non-numeric entry, so the list is cleared and left empty, and
			' checkDefaults then leaves the object's Split alone.
			If Me.onMainSelectedObject.ToString = "RalreVel.TickerDrawing.TickerFibonacciLineObject" _
			Or Me.onMainSelectedObject.ToString = "RalreVel.TickerDrawing.TickerFibonacciLineProjectionObject" Then
				' The plain and P variants use identical preset lists.
				Select Case Me.onMainSelectedObject.FibonnaciType
					Case "Fibonacci"
						default_millover_splits_string = "0.0|0.236|0.382|0.5|0.618|1.0"
					Case "Percent"
						default_millover_splits_string = "0.0|0.125|0.25|0.333333343|0.375|0.5|0.625|0.6666667|0.75|0.875|1.0"
					Case "FibonacciA"
						default_millover_splits_string = "0.0|0.236|0.382|0.5|0.618|1.0|1.382|1.5|1.618|1.764|2.0|2.382|2.618|4.236|6.853|11.088|17.941|29.029"
					Case "PercentA"
						default_millover_splits_string = "-3.0|-2.0|-1.0|0.0|1.0|2.0|3.0"
					Case "FibonacciP"
						default_millover_splits_string = "0.0|0.236|0.382|0.5|0.618|1.0"
					Case "PercentP"
						default_millover_splits_string = "0.0|0.125|0.25|0.333333343|0.375|0.5|0.625|0.6666667|0.75|0.875|1.0"
				End Select

			End If

			lstSplits.Items.Clear()
			default_millover_splits = default_millover_splits_string.Split("|"c)
			Dim default_millover_split As String
			For Each default_millover_split In default_millover_splits
				If IsNumeric(default_millover_split) Then
					' Each fraction becomes a percentage that serves as both text and key: "0.5"
					' becomes 50 and "-3.0" becomes -300. Equal values in a preset are added only
					' once.
					If lstSplits.Items.Find(CDbl(default_millover_split) * 100, False).Length <= 0 Then
						Dim lvi As ListViewItem = lstSplits.Items.Add(CDbl(default_millover_split) * 100)
						lvi.Name = CDbl(default_millover_split) * 100
					End If
				End If
			Next
			lstSplits.Sort()
			checkDefaults()
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub

	''' <summary>
	''' This rebuilds the pipe-separated fraction string from the percentages shown, the inverse of
	''' btnRestoreDefaults: 61.8 becomes 0.618. It uses Single precision and skips non-numeric
	''' items. Once the form is loaded the levels go straight into the drawing, as the other settings
	''' do; an empty list keeps the drawing's levels, as the Splits case of
	''' GetFormControlsDefalutProperties does.
	''' </summary>
	Private Sub checkDefaults()
		Try
			Dim default_millover_splits_string As String = ""

			Dim arr As New ArrayList
			Dim lvi As ListViewItem
			For Each lvi In lstSplits.Items
				If IsNumeric(lvi.Text) Then
					arr.Add(CSng(lvi.Text) / 100)
				End If
			Next


			default_millover_splits_string = Join(arr.ToArray, "|")
			If Not Me.isBooting AndAlso arr.Count > 0 Then
				' Every element added above is a Single, which lets ToArray(GetType(Single)) build
				' a typed Single array for Split.
				localSelectedObject.Split = arr.ToArray(GetType(Single))
				ChartWinControl6.NeedRefresh()
			End If
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub
#End Region
#Region "Subs & Suction"

	''' <summary>
	''' Value and TabIndex are read late-bound from sender. Each picker's TabIndex must equal the
	''' index of the control point it edits. X becomes the OLE Automation date of the picked value
	''' and Y is kept. Any exception is swallowed, and the chart is refreshed anyway.
	''' </summary>
	Private Sub DTPValue_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTPValue1.ValueChanged, DTPValue2.ValueChanged, DTPValue3.ValueChanged, DTPValue4.ValueChanged, DTPValue5.ValueChanged, DTPValue6.ValueChanged, DTPValue7.ValueChanged, DTPValue8.ValueChanged, DTPValue9.ValueChanged
		If Me.isBooting Then Return
		Dim p As RalreVel.ObjectPoint
		Try
			p = New RalreVel.ObjectPoint(sender.Value.ToOADate, localSelectedObject.ControlPoints(sender.TabIndex).Y)
			localSelectedObject.ControlPoints(sender.TabIndex) = p
		Catch ex As Exception

		End Try
		ChartWinControl6.NeedRefresh()
	End Sub
	Private Sub TxtValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue1.TextChanged, txtValue2.TextChanged, txtValue3.TextChanged, txtValue4.TextChanged, txtValue5.TextChanged, txtValue6.TextChanged, txtValue7.TextChanged, txtValue8.TextChanged, txtValue9.TextChanged
		If Me.isBooting Then Return
		Dim p As RalreVel.ObjectPoint
		' A parse failure returns before anything is written, so partial input such as "-" or an
		' empty box leaves the point unchanged and skips the refresh. Double.Parse follows the
		' current culture.
		Dim val As Double = localSelectedObject.ControlPoints(sender.TabIndex).Y
		Try
			val = Double.Parse(sender.Text)
		Catch ex As Exception
			Return
		End Try

		p = New RalreVel.ObjectPoint(localSelectedObject.ControlPoints(sender.TabIndex).x, val)
		localSelectedObject.ControlPoints(sender.TabIndex) = p
		ChartWinControl6.NeedRefresh()
	End Sub


	Private Sub DTPValue_GotFoucs(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTPValue1.GotFocus, DTPValue2.GotFocus, DTPValue3.GotFocus, DTPValue4.GotFocus, DTPValue5.GotFocus, DTPValue6.GotFocus, DTPValue7.GotFocus, DTPValue8.GotFocus, DTPValue9.GotFocus
		If Me.isBooting Then Return
		' SelectedControlPointIndex is written one-based (TabIndex 0 gives 1), while ControlPoints
		' is indexed by TabIndex directly. Focus loss writes -1.
		localSelectedObject.SelectedControlPointIndex = sender.TabIndex + 1
		ChartWinControl6.NeedRefresh()
	End Sub
	Private Sub DTPValue_LostFoucs(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTPValue1.LostFocus, DTPValue2.LostFocus, DTPValue3.LostFocus, DTPValue4.LostFocus, DTPValue5.LostFocus, DTPValue6.LostFocus, DTPValue7.LostFocus, DTPValue8.LostFocus, DTPValue9.LostFocus
		If Me.isBooting Then Return
		localSelectedObject.SelectedControlPointIndex = -1
		ChartWinControl6.NeedRefresh()
	End Sub

	Private Sub TxtValue_GotFoucs(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue1.GotFocus, txtValue2.GotFocus, txtValue3.GotFocus, txtValue4.GotFocus, txtValue5.GotFocus, txtValue6.GotFocus, txtValue7.GotFocus, txtValue8.GotFocus, txtValue9.GotFocus
		If Me.isBooting Then Return
		localSelectedObject.SelectedControlPointIndex = sender.TabIndex + 1
		ChartWinControl6.NeedRefresh()
	End Sub

	Private Sub TxtValue_LostFoucs(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue1.LostFocus, txtValue2.LostFocus, txtValue3.LostFocus, txtValue4.LostFocus, txtValue5.LostFocus, txtValue6.LostFocus, txtValue7.LostFocus, txtValue8.LostFocus, txtValue9.LostFocus
		If Me.isBooting Then Return
		localSelectedObject.SelectedControlPointIndex = -1
		ChartWinControl6.NeedRefresh()
	End Sub

#End Region
#Region "Pens&Cols"
	Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
		' Any close whose result is not OK reaches this branch, including the title-bar close box,
		' which leaves a modal dialog with Cancel.
		If Me.DialogResult <> Windows.Forms.DialogResult.OK Then
			CopyObject(Me.localSelectedObject, Me.originalSeletedObject)
		End If
		MyBase.OnClosed(e)
	End Sub

	Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
		MyBase.OnPaint(e)
		Dim g As Graphics = e.Graphics
		' Draws a 1-pixel grey line across the full form width, 1 pixel below Panel1's bottom
		' edge, on every paint.
		Using p As New Pen(Color.FromArgb(200, 200, 200), 1)
			g.DrawLine(p, New Point(0, Me.Panel1.Location.Y + Me.Panel1.Height + 1), New Point(Me.Width, Me.Panel1.Location.Y + Me.Panel1.Height + 1))
		End Using
	End Sub

#End Region

#Region "Subs & Suction"

	Private Sub numericUpDownRadius_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numericUpDownRadius.ValueChanged
		If Me.isBooting Then Return
		Me.localSelectedObject.Width = numericUpDownRadius.Value
		ChartWinControl6.NeedRedraw()
	End Sub
	Private Sub chkVisible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVisible.CheckedChanged
		If Me.isBooting Then Return
		' Visibility is stored as pen alpha: unchecked gives 0 and checked gives 255. Re-checking
		' therefore sets full opacity, not any earlier partial alpha.
		If Me.chkVisible.Checked = False Then
			Me.localSelectedObject.LinePen.Alpha = 0
		Else
			Me.localSelectedObject.LinePen.Alpha = 255
		End If
		ChartWinControl6.NeedRedraw()
	End Sub
	Private Sub BackGroundCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackGroundCheckBox.CheckedChanged
		If Me.isBooting Then Return
		' The track bar is enabled only while the box is checked. A track value of 55 stores
		' Transparet 200, and unchecking stores 0.
		BGTransparncyTrackBar.Enabled = BackGroundCheckBox.Checked
		If Me.BackGroundCheckBox.Checked Then
			Me.localSelectedObject.Transparet = 255 - BGTransparncyTrackBar.Value
		Else
			Me.localSelectedObject.Transparet = 0
		End If
		ChartWinControl6.NeedRedraw()
	End Sub

	Private Sub TransparncyTrackBar3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BGTransparncyTrackBar.ValueChanged
		If Me.isBooting Then Return
		Me.localSelectedObject.Transparet = 255 - BGTransparncyTrackBar.Value
		ChartWinControl6.NeedRedraw()
	End Sub

	Private Sub FontButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontButton.Click
		If Me.isBooting Then Return
		' The dialog opens on the object's current font. Cancelling it keeps that font, but a
		' redraw is still requested.
		FontDialog1.Font = Me.localSelectedObject.ObjectFont.TextFont
		If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
			Me.localSelectedObject.ObjectFont.TextFont = FontDialog1.Font
		End If
		ChartWinControl6.NeedRedraw()
	End Sub

	Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
		' OK is set before Close so OnClosed does not run CopyObject.
		Me.DialogResult = Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub

	''' <summary>
	''' Returns its argument unchanged; with no As clause the return type is Object.
	''' </summary>
	Public Shared Function CCType(ByVal bo As RalreVel.TickerDrawing.BaseObject)
		Return bo
	End Function

	Private Sub btnRestoreDrawingDefautls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreDrawingDefautls.Click
		Try
			' On Yes, the object is reset through DrawingConfigurations, its stored defaults are
			' deleted and saved, and the form closes through the OK path so OnClosed keeps the
			' reset.
			If MessageBox.Show(CStr(ArabizingFormText("Messages", 1)), "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
				DrawingConfigurations.RestoreDefaults(localSelectedObject)

				ChartWinControl6.NeedRedraw()
				TechnicalDrawingDefaultsManager.Instance.DeleteDefaults(localSelectedObject)
				TechnicalDrawingDefaultsManager.Instance.SaveDefaults()
				btnOk_Click(Nothing, Nothing)
			End If
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub
#End Region

	Public ReadOnly Property IsShown() As Boolean Implements ISyncronizable.IsShown
		Get
			' Reports the form's Visible state.
			Return Me.Visible
		End Get
	End Property

	Public Sub OnSchedule() Implements ISyncronizable.OnSchedule

	End Sub

	Public Sub PostHide() Implements ISyncronizable.PostHide

	End Sub


	Public Sub PostShow(ByVal parent As Windows.Forms.Control) Implements ISyncronizable.PostShow
		' The form is shown modally only when it is hidden and not disposed, and the call blocks
		' until the dialog closes.
		If Not Me.Visible Then
			If Me.IsDisposed Then Return
			Me.ShowDialog(parent)
		End If
	End Sub

	'This private sub is used as a worker invoker for the ShowDialog Method
	Private Sub ShowDialogInvoker()
		' Shows the dialog with no owner, unlike PostShow, which passes the parent control.
		Me.ShowDialog()
	End Sub

	Public Sub ReInvalidate() Implements ISyncronizable.ReInvalidate
	End Sub
	Public Sub ReShow() Implements ISyncronizable.ReShow
	End Sub
	Public ReadOnly Property Priority() As Integer Implements ISyncronizable.Priority
		Get
			' A fixed priority of 1.
			Return 1
		End Get
	End Property
End Class
