' Builds the properties dialog for a selected chart drawing object and prepares its controls
' before it is shown. The constructor keeps the passed object in localSelectedObject and
' onMainSelectedObject and a separately created instance of the same type in
' originalSeletedObject. It then calls, in order, the layout-direction setup, the caption loading
' and the filling of the line-style and alignment combo boxes. Every routine here catches its own
' exceptions and hands them to cls_Globals.ErrorLog, so a failure leaves the form partly set up
' instead of stopping its construction. Captions and combo entries come from
' cls_TextTranslation.ArabizingFormText under the "TechnicalDrawing" key.
#Region "Imports"

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D

Imports RalreVel
Imports RalreVel.TickerForm
Imports RalreVel.TickerConstants
Imports RalreVel.TickerDrawing

#End Region

Partial Public Class frm_TechnicalDrawingProperties
    Inherits System.Windows.Forms.Form
    Implements ISyncronizable

    ''' <summary>
    ''' Takes the drawing object to edit and the chart it belongs to, and keeps the chart in
    ''' ChartWinControl6. All later setup calls touch designer controls, so they must run after
    ''' InitializeComponent has created them.
    ''' </summary>
    Sub New(ByRef sObject As BaseObject, ByVal chart As TickerForm.ChartWinControl)

        ' This call is required by the designer.
        Try
            CopyObject(originalSeletedObject, sObject)
            ' localSelectedObject is assigned sObject here and again further down, so both
            ' references end up as the object the caller passed.
            localSelectedObject = sObject
            InitializeComponent()
            onMainSelectedObject = sObject
            ' Must follow InitializeComponent: SetCtrlDirection, SetCtrlText and the combo fillers
            ' all set properties on controls that InitializeComponent creates.
            SetCtrlDirection()

            SetCtrlText()
            FillCmboStyle()
            FillCmboVerticalAlignHorizontalAlign()
            ' Add any initialization after the InitializeComponent() call.
            ChartWinControl6 = chart
            localSelectedObject = onMainSelectedObject
            ' A new instance of sObject's runtime type is created with Activator.CreateInstance,
            ' which needs an accessible parameterless constructor on that type. The next line
            ' passes it to CopyObject together with sObject, so originalSeletedObject holds its
            ' own instance and not the edited one.
            originalSeletedObject = Activator.CreateInstance(sObject.GetType)
            CopyObject(originalSeletedObject, sObject)
            ' The sorter is attached to lstSplits before FillTechnicalDrawingDescription runs. It
            ' is built with column 0, descending order and a True flag.
            Me.lstSplits.ListViewItemSorter = New cls_ListViewComparer(0, SortOrder.Descending, True)
            FillTechnicalDrawingDescription()
        Catch ex As Exception

            ' The exception is only logged, so the dialog can still open with whatever setup
            ' finished before the failure.
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Changes nothing when language equals "ENGLISH". Otherwise it mirrors the form and then sets
    ''' the direction of individual controls. RightToLeft is an ambient property that child controls
    ''' inherit from their container. The group boxes are set to No, so each control inside them
    ''' that should read right to left has to be set to Yes one by one below.
    ''' </summary>
    Private Sub SetCtrlDirection()
        Try
            If language = "ENGLISH" Then
                Exit Sub
            End If
            ' Form-level mirroring: RightToLeftLayout flips the whole layout only when RightToLeft
            ' is also Yes, so both are set.
            Me.RightToLeftLayout = True
            Me.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.tabBackSettings.RightToLeftLayout = True

            ' These containers are kept left to right and given Mirrored = True instead, which
            ' leaves their children with an inherited No until the children are overridden below.
            Me.groupBoxLine.RightToLeft = Windows.Forms.RightToLeft.No
            Me.groupBoxFill.RightToLeft = Windows.Forms.RightToLeft.No
            Me.groupBoxText.RightToLeft = Windows.Forms.RightToLeft.No
            Me.groupBoxImage.RightToLeft = Windows.Forms.RightToLeft.No
            Me.grpControlPoints.RightToLeft = Windows.Forms.RightToLeft.No
            Me.grpSplits.RightToLeft = Windows.Forms.RightToLeft.No

            Me.groupBoxLine.Mirrored = True
            Me.groupBoxFill.Mirrored = True
            Me.groupBoxText.Mirrored = True
            Me.groupBoxImage.Mirrored = True
            Me.grpControlPoints.Mirrored = True
            Me.grpSplits.Mirrored = True

            ' Controls inside the group boxes above are set to Yes one by one, because otherwise
            ' they would inherit No from their container.
            Me.chkFill.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.btnTextFont.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.cmboLineStyle.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.FillTransparncyTrackBar.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.btnTextFont.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.choserTextColor.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.cmboTextHorizontalAlign.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.cmboTextVerticalAlign.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblTextColor.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblTextHorizontalAlign.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblTextVerticalAlign.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.txtTextLabel.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblTextTransparancy.RightToLeft = Windows.Forms.RightToLeft.Yes

            Me.trackImageTransparancy.RightToLeft = Windows.Forms.RightToLeft.Yes
            ' For the track bar and the date pickers, RightToLeftLayout is set beside RightToLeft
            ' so the control's own drawing is flipped, not only its text.
            Me.trackImageTransparancy.RightToLeftLayout = True
            Me.lblImageTransparancy.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.btnImageFile.RightToLeft = Windows.Forms.RightToLeft.Yes

            ' Each of the nine control-point rows (point label, date label, date picker, value
            ' label, value box) gets the same treatment; a new row added to the dialog needs the
            ' same lines.
            Me.lblPoint1.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblDate1.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue1.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue1.RightToLeftLayout = True
            Me.lblValue1.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.txtValue1.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblPoint2.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblDate2.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue2.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue2.RightToLeftLayout = True
            Me.lblValue2.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.txtValue2.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblPoint3.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblDate3.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue3.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue3.RightToLeftLayout = True
            Me.lblValue3.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.txtValue3.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblPoint4.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblDate4.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue4.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue4.RightToLeftLayout = True
            Me.lblValue4.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.txtValue4.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblPoint5.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblDate5.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue5.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue5.RightToLeftLayout = True
            Me.lblValue5.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.txtValue5.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblPoint6.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblDate6.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue6.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue6.RightToLeftLayout = True
            Me.lblValue6.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.txtValue6.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblPoint7.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblDate7.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue7.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue7.RightToLeftLayout = True
            Me.lblValue7.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.txtValue7.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblPoint8.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblDate8.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue8.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue8.RightToLeftLayout = True
            Me.lblValue8.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.txtValue8.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblPoint9.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblDate9.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue9.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.DTPValue9.RightToLeftLayout = True
            Me.lblValue9.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.txtValue9.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblNewSplit.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.txtNewSplit.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.btnAddNewSplit.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.btnRemoveSplit.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lstSplits.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.btnRestoreDefaults.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lstSplits.RightToLeftLayout = True

            Me.chkVisible.RightToLeft = Windows.Forms.RightToLeft.Yes

            ' groupBoxBackground and grpTextAlignements are set to Yes here and back to No at the
            ' end of this routine, so they finish left to right with Mirrored = True.
            Me.groupBoxBackground.Mirrored = True
            Me.groupBoxBackground.RightToLeft = Windows.Forms.RightToLeft.Yes

            Me.groupBoxSize.Mirrored = True
            Me.groupBoxSize.RightToLeft = Windows.Forms.RightToLeft.Yes

            ' groupBoxSplitSettings is mirrored but stays left to right, like the group boxes at
            ' the top of the routine.
            Me.groupBoxSplitSettings.Mirrored = True
            Me.groupBoxSplitSettings.RightToLeft = Windows.Forms.RightToLeft.No

            Me.grpTextAlignements.Mirrored = True
            Me.grpTextAlignements.RightToLeft = Windows.Forms.RightToLeft.Yes

            Me.ViewSplitsPanel.Mirrored = True
            ' Fixed pixel nudges to the right for the mirrored split panels, for example a
            ' ColumnCaptionPanel at X = 100 moves to X = 140. They run only on the non-English
            ' path and are added each time this routine runs, so calling it twice would shift the
            ' panels twice.
            ColumnCaptionPanel.Location = New System.Drawing.Point(ColumnCaptionPanel.Location.X + 40, ColumnCaptionPanel.Location.Y)
            AddSplitColumnsPanel.Location = New System.Drawing.Point(AddSplitColumnsPanel.Location.X + 43, AddSplitColumnsPanel.Location.Y)
            AddSplitPanel.Location = New System.Drawing.Point(AddSplitPanel.Location.X + 38, AddSplitPanel.Location.Y)

            ' These later assignments override the Yes values set above for the same two
            ' containers, so both end up left to right.
            Me.groupBoxBackground.RightToLeft = Windows.Forms.RightToLeft.No
            Me.grpTextAlignements.RightToLeft = Windows.Forms.RightToLeft.No

        Catch ex As Exception

            cls_Globals.ErrorLog(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Loads every visible caption from the "TechnicalDrawing" text table by number. Where a
    ''' control is assigned twice in this routine, the later assignment is the one that shows. For
    ''' example, tabSplitsColor ends with entry 48 instead of 56, chkFill with 72 instead of 8, and
    ''' groupBoxFill with 65 instead of 7.
    ''' </summary>
    Private Sub SetCtrlText()
        Try
            Me.tabText.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 1)
            Me.tabColorStyle.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 0)
            Me.tabImage.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 2)
            Me.tabSplits.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 42)
            Me.tabControlPoints.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 43)
            Me.tabSplitsColor.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 56)

            Me.groupBoxLine.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 3)
            Me.groupBoxFill.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 7)
            Me.chkFill.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 8)

            Me.groupBoxText.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 11)

            Me.lblTextVerticalAlign.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 12)
            ' These labels are pinned to MiddleLeft, which holds whether or not SetCtrlDirection
            ' mirrored the form.
            Me.lblTextVerticalAlign.TextAlign = Drawing.ContentAlignment.MiddleLeft
            Me.lblTextHorizontalAlign.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 13)
            Me.lblTextHorizontalAlign.TextAlign = Drawing.ContentAlignment.MiddleLeft
            Me.lblTextColor.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 14)
            Me.lblTextColor.TextAlign = Drawing.ContentAlignment.MiddleLeft
            Me.lblTextTransparancy.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 27)

            Me.btnTextFont.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 15)
            Me.btnImageFile.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 16)
            Me.lblImageTransparancy.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 17)
            Me.lblImageTransparancy.TextAlign = Drawing.ContentAlignment.MiddleLeft

            Me.btnOk.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 18)
            Me.btnCancel.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 19)

            ' Each point label uses its own entry, 28 through 36 for points 1 to 9. All nine date
            ' and value labels share entries 37 and 38.
            Me.lblPoint1.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 28)
            Me.lblDate1.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 37)
            Me.lblValue1.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 38)

            Me.lblPoint2.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 29)
            Me.lblDate2.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 37)
            Me.lblValue2.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 38)

            Me.lblPoint3.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 30)
            Me.lblDate3.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 37)
            Me.lblValue3.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 38)

            Me.lblPoint4.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 31)
            Me.lblDate4.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 37)
            Me.lblValue4.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 38)

            Me.lblPoint5.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 32)
            Me.lblDate5.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 37)
            Me.lblValue5.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 38)

            Me.lblPoint6.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 33)
            Me.lblDate6.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 37)
            Me.lblValue6.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 38)

            Me.lblPoint7.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 34)
            Me.lblDate7.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 37)
            Me.lblValue7.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 38)

            Me.lblPoint8.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 35)
            Me.lblDate8.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 37)
            Me.lblValue8.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 38)

            Me.lblPoint9.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 36)
            Me.lblDate9.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 37)
            Me.lblValue9.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 38)

            Me.lblNewSplit.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 39)
            ' The add and remove split buttons get their text only as tooltips, through ToolTip1,
            ' not as captions.
            ToolTip1.SetToolTip(btnAddNewSplit, cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 40))
            ToolTip1.SetToolTip(btnRemoveSplit, cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 41))

            Me.tabSplits.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 42)
            Me.tabControlPoints.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 43)
            Me.btnRestoreDrawingDefautls.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 46)
            Me.btnSetDrawingDefault.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 47)
            Me.tabSplitsColor.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 48)
            Me.chkFill.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 72)
            ' BackGroundCheckBox and chkFill share entry 72, and groupBoxBackground and
            ' groupBoxFill share entry 65, so the fill and background sections carry the same
            ' wording.
            Me.BackGroundCheckBox.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 72)
            Me.groupBoxFill.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 65)
            Me.groupBoxBackground.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 65)
            Me.grpTextAlignements.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 77)
            Me.groupBoxSplitSettings.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 73)
            Me.chkVisible.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 74)

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try


    End Sub
    ''' <summary>
    ''' Fills the line-style combo with five icon-only items whose ImageIndex values are 0 to 4, in
    ''' that order. Each item's position in the list equals its ImageIndex, so SelectedIndex and the
    ''' image index are the same number. Adding to or reordering this list changes that mapping for
    ''' any code that reads the selection by index.
    ''' </summary>
    Private Sub FillCmboStyle()
        Try
            Dim Solid, dot, dash, dashdot, dashdotdot As ComboBoxIconItem
            Solid = New ComboBoxIconItem
            Solid.ImageIndex = 0
            ' Text is left empty so the item shows only the image at that index of the combo's
            ' image list.
            Solid.Text = ""
            dot = New ComboBoxIconItem
            dot.ImageIndex = 1
            dot.Text = ""
            dash = New ComboBoxIconItem
            dash.ImageIndex = 2
            dash.Text = ""
            dashdot = New ComboBoxIconItem
            dashdot.ImageIndex = 3
            dashdot.Text = ""
            dashdotdot = New ComboBoxIconItem
            dashdotdot.ImageIndex = 4
            dashdotdot.Text = ""
            ' AddRange appends to any items already present; it does not clear the list first.
            Me.cmboLineStyle.Items.AddRange(New Object() {Solid, dot, dash, dashdot, dashdotdot})
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the two alignment combos with translated entries. Vertical entries go in key order 20,
    ''' 21, 22, but horizontal entries go in as 23, 25, 24. So horizontal index 1 holds entry 25 and
    ''' index 2 holds entry 24, which matters to any code that maps SelectedIndex to an alignment.
    ''' </summary>
    Private Sub FillCmboVerticalAlignHorizontalAlign()
        Try
            cmboTextVerticalAlign.Items.Add(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 20))
            cmboTextVerticalAlign.Items.Add(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 21))
            cmboTextVerticalAlign.Items.Add(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 22))

            cmboTextHorizontalAlign.Items.Add(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 23))
            cmboTextHorizontalAlign.Items.Add(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 25))
            ' The swapped keys above are the reason entry 24 lands at index 2, not index 1.
            cmboTextHorizontalAlign.Items.Add(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 24))

        Catch ex As Exception
            ' A failure here is only logged and may leave a combo with fewer than three entries,
            ' so code reading these by index could find one missing.
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

End Class
