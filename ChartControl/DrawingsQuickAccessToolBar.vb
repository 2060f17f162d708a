' Builds a WinForms tool strip for technical-analysis drawings on the chart control currently
' bound through CurrentActiveChart, and routes its buttons to that chart. InitDrawings turns
' DrawingConfigurations.Drawings into split buttons grouped by GroupName. It then appends fixed
' tools: candle count, lock, hide/show, eraser, remove-all, snap ratio, line color/width and
' selected-object actions. Selecting a drawing object or a drawing type feeds pen and brush edits
' either to that object or to the type's stored defaults. Changing the bound chart detaches
' handlers and resets the outgoing chart's modes before attaching to the incoming one.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports RalreVel
Imports System.Drawing
Imports RalreVel.TickerDrawing.ToolStripCustomItems
#If CERTIFICATE Then
Imports RalreVel.RalreVel
#End If
Imports System.ComponentModel
Imports System.Linq
Imports RalreVel.TickerDrawing

'This toolbar gives quick access to the technical analysis drawings and their tools
Public Class DrawingsQuickAccessToolBar
    Inherits ToolStrip

#Region "Events"
    ''' <summary>
    ''' Carries the ObjectInit (drawing type plus init method name) describing the drawing the user
    ''' picked.
    ''' </summary>
    Public Event DrawingClicked(ByVal init As TickerDrawing.ObjectInit)
    Public Event LockDrawClicked As EventHandler
    Public Event ToggleDrawingsClicked As EventHandler
    Public Event DrawingPropertiesUpdated As EventHandler
    Public Delegate Sub DOREventHandler(ByVal operation As DrawingOperation)

#End Region

#Region "properties"
    'stores mapping between drawing items and their definitions
    Private objects As New Dictionary(Of ToolStripItem, TickerDrawing.ObjectInit)
    ''' <summary>
    ''' Chart that every tool click acts on; most handlers dereference it directly, so it must be
    ''' set before buttons are used.
    ''' </summary>
    Private activeChart As TickerChartChartControl
    Property CurrentActiveChart() As TickerChartChartControl
        Get
            Return activeChart
        End Get
        Set(ByVal value As TickerChartChartControl)
            ' Reassigning the same chart does nothing. Otherwise BeforeActiveChartChanged runs
            ' while activeChart still holds the outgoing chart, so it can detach from it, and
            ' AfterActiveChartChanged runs after the swap to attach to the new one.
            If Not value Is activeChart Then
                BeforeActiveChartChanged()
                activeChart = value
                AfterActiveChartChanged()
            End If
        End Set
    End Property
    'variable denote object selected ... may be null
    Private selObj As Object
    ''' <summary>
    ''' Currently selected drawing object, or Nothing. Setting it clears SelectedType inside
    ''' InitObjectSelect, so an object selection and a type selection never coexist.
    ''' </summary>
    Property SelectedObject() As Object
        Get
            Return selObj
        End Get
        Set(ByVal value As Object)
            ' The expression reduces to a reference-inequality test. Assigning the drawing that is
            ' already selected gives changed = False and skips the quick-editor refresh, while
            ' Nothing to an object or one object to another gives True.
            Dim changed As Boolean = selObj Is Nothing And Not value Is Nothing OrElse Not selObj Is value
            selObj = value
            If changed Then
                InitObjectSelect()
            End If
        End Set
    End Property
    'when no object is selected .. the type is set if and only if toolbar quick 
    'properties add modify current type settings of unborn object
    Private selType As Type
    ''' <summary>
    ''' Drawing class whose defaults are edited when no object is selected. Unlike SelectedObject,
    ''' every assignment reruns InitObjectType even if the value is unchanged, and that clears
    ''' selObj.
    ''' </summary>
    Property SelectedType() As Type
        Get
            Return selType
        End Get
        Set(ByVal value As Type)
            selType = value
            InitObjectType()
        End Set
    End Property
    ''' <summary>
    ''' Mirrors the hide/show button's pressed state; Invalidate repaints it so the new state shows
    ''' immediately.
    ''' </summary>
    Public Property IsDrawingToggleSelected()
        Get
            Return myToggleDrawings.Selected
        End Get
        Set(ByVal value)
            myToggleDrawings.Selected = value
            myToggleDrawings.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the chart's eraser mode, so a chart must be bound first.
    ''' </summary>
    Public Property EraseOnClick()
        Get
            Return activeChart.RemoveOnClick
        End Get
        Set(ByVal value)
            ' Pre-setting the flag to the opposite of value lets the toggle below flip it back
            ' while also applying the matching cursors. For value True: RemoveOnClick becomes
            ' False, the toggle takes its "off" branch, and it sets eraser cursors and
            ' RemoveOnClick True.
            activeChart.RemoveOnClick = Not value
            SwitchToRemoveCursorRequisted(Nothing, Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Shared singleton that schedules showing and hiding of the quick properties form relative to
    ''' a chart.
    ''' </summary>
    Private synctonizer As ChartElementsSyncronizer = ChartElementsSyncronizer.Instance
#End Region


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Items passed here go straight to the ToolStrip base; drawing buttons are added only by
    ''' InitDrawings.
    ''' </summary>
    Public Sub New(ByVal ParamArray items() As ToolStripItem)
        MyBase.New(items)
    End Sub
  
    Private mirr As Boolean
    ''' <summary>
    ''' The lang argument is not read; the right-to-left choice here and in the helpers comes from
    ''' the language value compared with "ENGLISH".
    ''' </summary>
    Public Sub InitDrawings(Optional ByVal lang As String = "ENGLISH")
        Try
            mirr = language <> "ENGLISH"
            ' The type-to-init registry is shared by all toolbars and rebuilt from scratch on each
            ' call; the first button registered for a type wins again.
            inits.Clear()
            ' Show all available drawings

            Dim menu As New Dictionary(Of String, CustomSplitButton)
            ' Each configured entry without an image becomes a separator. Entries with images join
            ' the split button of their GroupName, created on first sight, so entries with the
            ' same GroupName collect under one button in configuration order.
            For Each dr As DrawingConfigurations.Drawing In DrawingConfigurations.Drawings
                If dr.Image Is Nothing Then
                    Items.Add(New ToolStripSeparator)
                Else
                    Dim mainMenu As CustomSplitButton
                    If menu.Count > 0 AndAlso menu.ContainsKey(dr.GroupName) Then
                        mainMenu = menu(dr.GroupName)
                    Else
                        mainMenu = CreateSplitButton(dr.GroupName)
                        menu.Add(dr.GroupName, mainMenu)
                    End If
                    ' Adds the entry to the group's drop-down and records its ObjectInit for click
                    ' handling.
                    CreateTechnicalDrawing(mainMenu, dr.Text, dr.Image, dr.Type, dr.Init)
                End If
            Next
            ' Fixed tools are appended after all configured drawings, so they always sit at the
            ' end of the strip.
            InitExtraTools()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shared across instances: maps a drawing type to the first ObjectInit registered for it. The
    ''' candle-count tool is only in the per-instance objects map, so it is not found here.
    ''' </summary>
    Private Shared inits As New Dictionary(Of Type, TickerDrawing.ObjectInit)
    ''' <summary>
    ''' Returns Nothing for any type not registered by CreateTechnicalDrawing, including before
    ''' InitDrawings has run.
    ''' </summary>
    Public Shared Function GetObjectInit(ByVal objType As Type) As ObjectInit
        If inits.ContainsKey(objType) Then
            Return inits(objType)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds the same grouping as InitDrawings, but as a menu tree under container. Nothing is
    ''' registered in objects or inits; clicks are resolved from each item's Tag instead.
    ''' </summary>
    Public Sub SetMenuDropDown(ByRef container As ToolStripMenuItem)
        Try
            Dim menu As New Dictionary(Of String, ToolStripMenuItem)
            For Each dr As DrawingConfigurations.Drawing In DrawingConfigurations.Drawings
                If dr.Image Is Nothing Then
                    container.DropDownItems.Add(New ToolStripSeparator)
                Else
                    Dim mainMenu As ToolStripMenuItem
                    If menu.Count > 0 AndAlso menu.ContainsKey(dr.GroupName) Then
                        mainMenu = menu(dr.GroupName)
                    Else
                        ' A group menu item is created the first time its GroupName appears and
                        ' then reused for later entries of that group.
                        mainMenu = New ToolStripMenuItem
                        mainMenu.Text = dr.GroupName
                        mainMenu.Size = New Size(197, 22)
                        AddHandler mainMenu.Click, AddressOf OnMenuGroupClicked
                        container.DropDownItems.Add(mainMenu)
                        menu.Add(dr.GroupName, mainMenu)
                    End If
                    Dim menuElement As New ToolStripMenuItem
                    menuElement.Text = dr.Text
                    menuElement.Image = dr.Image
                    menuElement.Tag = dr
                    AddHandler menuElement.Click, AddressOf OnMenuClicked
                    ' The group item takes its image and Tag from the first entry added to it, so
                    ' it shows that drawing until OnMenuClicked replaces the Tag.
                    If mainMenu.DropDownItems.Count = 0 Then
                        mainMenu.Image = dr.Image
                        mainMenu.Tag = dr
                    End If
                    mainMenu.DropDownItems.Add(menuElement)
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
 
    ' creates a default split button for organizing drawings
    Private Function CreateSplitButton(ByVal text As String) As CustomSplitButton
        ' Right-to-left languages also open the drop-down to the left so it unfolds toward the
        ' mirrored layout.
        Try
            Dim split As New CustomSplitButton(Me)
            split.ToolTipText = text
            split.MouseEnterImage = My.Resources.tool_button_mouse_enter
            If language <> "ENGLISH" Then
                split.RightToLeft = RightToLeft.Yes
                split.DropDownDirection = ToolStripDropDownDirection.Left
            Else
                split.RightToLeft = RightToLeft.No
                split.DropDownDirection = ToolStripDropDownDirection.Right
            End If
            split.ImageScaling = ToolStripItemImageScaling.None
            ' The "TECH" tag marks the button as a drawing-group button.
            split.Tag = "TECH"
            split.AutoToolTip = True
            split.ImageAlign = ContentAlignment.MiddleCenter
            Return split
        Catch ex As Exception
            ErrorLog(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Removing before inserting means the button ends up once, at index, even if it was already in
    ''' Items.
    ''' </summary>
    Private Function CreateSplitButton(ByVal text As String, ByVal index As Integer) As CustomSplitButton
        Try
            Dim split As CustomSplitButton = CreateSplitButton(text)
            Items.Remove(split)
            Items.Insert(index, split)
            Return split
        Catch ex As Exception
            ErrorLog(ex)
            Return Nothing
        End Try
    End Function
    ' Creates a drawing and add it to a specified group
    Private Sub CreateTechnicalDrawing(ByRef split As CustomSplitButton, ByVal txt As String, ByRef image As Bitmap, ByVal objectType As Type, ByVal init As String)
        Try
            Dim btn As New CustomToolStripItem
            btn.Text = txt
            btn.Image = image
            btn.ImageScaling = ToolStripItemImageScaling.None
            AddHandler btn.Click, AddressOf OnDrawingClicked
            If language <> "ENGLISH" Then btn.RightToLeft = RightToLeft.Yes
            split.DropDownItems.Add(btn)
            ' The same ObjectInit instance is stored in the per-button map and, for the first
            ' button of its type, in the shared registry.
            Dim definition As New TickerDrawing.ObjectInit(objectType, init)
            objects.Add(btn, definition)
            ' A type listed under several entries keeps the definition of its first entry in the
            ' shared registry.
            If Not inits.ContainsKey(objectType) Then
                inits.Add(objectType, definition)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#Region "Drawings properties manipulation"
    Private WithEvents myLockDrawing As New CustomToolStripButton
    Private WithEvents myToggleDrawings As New CustomToolStripButton
    Private WithEvents myLineWidthTrackBar As New TrackBarToolStripItem
    Private WithEvents myLineColorPick As New ColorPickToolStripItem(False)
    Private WithEvents mySnipToPrice As CustomSplitButton
    Private WithEvents mySelectedObjectProperties As CustomToolStripButton
    Private WithEvents myRemoveSelectedObject As CustomToolStripButton
    Private WithEvents myCloneSelectObject As CustomToolStripButton
    Private WithEvents myRemoveAllDrawingsIcon As New CustomToolStripButton
    Private WithEvents myRemoveCursor As New CustomToolStripButton
    Private eraserCursor As Cursor
    Private eraserOnDrawingCursor As Cursor
    Private Const MAX_STRENGTH As Integer = 3
    Private snap_strength As Integer = 0

    ''' <summary>
    ''' Items are appended in a fixed order: a separator, count, lock, hide/show, eraser, remove
    ''' all, a separator, the snap button, a separator, then color, width and the three object
    ''' actions. The last five start hidden.
    ''' </summary>
    Private Sub InitExtraTools()
        Try
            Items.Add(New ToolStripSeparator)
            ' Show Count Candles
            Dim CountDrawing As New CustomToolStripButton
            CountDrawing.Image = My.Resources.measure
            CountDrawing.ImageScaling = ToolStripItemImageScaling.None
            CountDrawing.ToolTipText = ArabizingFormText("TechnicalDrawingTools", 162)
            AddHandler CountDrawing.Click, AddressOf OnDrawingClicked
            ' The count tool is wired like a configured drawing: OnDrawingClicked finds its
            ' ObjectInit here and creates a CountCandlesObject through the "InitCount" method.
            objects.Add(CountDrawing, New TickerDrawing.ObjectInit(GetType(CountCandlesObject), "InitCount"))
            Items.Add(CountDrawing)

            'Lock all drawings
            myLockDrawing.Image = My.Resources.LockDrawIcon
            myLockDrawing.FoucsImage = My.Resources.tool_button_foucs
            myLockDrawing.ImageScaling = ToolStripItemImageScaling.None
            myLockDrawing.ToolTipText = ArabizingFormText("TechnicalDrawingTools", 217)
            AddHandler myLockDrawing.Click, AddressOf LockDrawRequisted
            Items.Add(myLockDrawing)

            ' Hide / Show drawings
            myToggleDrawings.Image = My.Resources.hidedrawings
            myToggleDrawings.FoucsImage = My.Resources.tool_button_foucs
            myToggleDrawings.ImageScaling = ToolStripItemImageScaling.None
            myToggleDrawings.ToolTipText = ArabizingFormText("TechnicalDrawingTools", 220)
            AddHandler myToggleDrawings.Click, AddressOf ToggleDrawingsRequisted
            Items.Add(myToggleDrawings)

            ' Remove Cursor
            myRemoveCursor.Image = My.Resources.instruments_036389abfb88
            myRemoveCursor.FoucsImage = My.Resources.tool_button_foucs
            myRemoveCursor.ImageScaling = ToolStripItemImageScaling.None
            myRemoveCursor.ToolTipText = ArabizingFormText("TechnicalDrawingTools", 218)
            AddHandler myRemoveCursor.Click, AddressOf SwitchToRemoveCursorRequisted
            Items.Add(myRemoveCursor)

            ' Remove All Drawings
            myRemoveAllDrawingsIcon.Image = My.Resources.DrawingRemoveClosed
            myRemoveAllDrawingsIcon.ImageScaling = ToolStripItemImageScaling.None
            myRemoveAllDrawingsIcon.ToolTipText = ArabizingFormText("TechnicalDrawingTools", 208)
            AddHandler myRemoveAllDrawingsIcon.Click, AddressOf RemoveAllDrawingsRequisted
            Items.Add(myRemoveAllDrawingsIcon)
            Items.Add(New ToolStripSeparator)

            'snap
            mySnipToPrice = CreateSplitButton(ArabizingFormText("TechnicalDrawingTools", 216))
            ' The four snap entries below carry tags "0" to "3" and are added in that order, so an
            ' entry's index in the drop-down equals its tag and the SnapRatio it sets.
            mySnipToPrice.RightToLeftAutoMirrorImage = True

            ' Clicking this entry sets SnapRatio to CInt("0") = 0; the next three give 1, 2 and 3.
            Dim ms0 As New CustomToolStripItem
            ms0.Tag = "0"
            ms0.Text = ArabizingFormText("TechnicalDrawingTools", 212)
            ms0.Image = My.Resources.magnet_new_0
            ms0.ImageScaling = ToolStripItemImageScaling.None
            ms0.RightToLeftAutoMirrorImage = True
            ms0.RightToLeft = RightToLeft.Yes
            AddHandler ms0.Click, AddressOf TSB_SnipGrid_Click
            mySnipToPrice.DropDownItems.Add(ms0)

            Dim ms1 As New CustomToolStripItem
            ms1.Tag = "1"
            ms1.Text = ArabizingFormText("TechnicalDrawingTools", 213)
            ms1.Image = My.Resources.magnet_new_1
            ms1.ImageScaling = ToolStripItemImageScaling.None
            ms1.RightToLeftAutoMirrorImage = True
            ms1.RightToLeft = RightToLeft.Yes
            AddHandler ms1.Click, AddressOf TSB_SnipGrid_Click
            mySnipToPrice.DropDownItems.Add(ms1)

            Dim ms5 As New CustomToolStripItem
            ms5.Tag = "2"
            ms5.Text = ArabizingFormText("TechnicalDrawingTools", 214)
            ms5.Image = My.Resources.magnet_new_2
            ms5.ImageScaling = ToolStripItemImageScaling.None
            ms5.RightToLeftAutoMirrorImage = True
            ms5.RightToLeft = RightToLeft.Yes
            AddHandler ms5.Click, AddressOf TSB_SnipGrid_Click
            mySnipToPrice.DropDownItems.Add(ms5)

            Dim ms15 As New CustomToolStripItem
            ms15.Tag = "3"
            ms15.Text = ArabizingFormText("TechnicalDrawingTools", 215)
            ms15.Image = My.Resources.magnet_new_3
            ms15.ImageScaling = ToolStripItemImageScaling.None
            ms15.RightToLeftAutoMirrorImage = True
            ms15.RightToLeft = RightToLeft.Yes
            AddHandler ms15.Click, AddressOf TSB_SnipGrid_Click
            mySnipToPrice.DropDownItems.Add(ms15)

            ' Shows the icon for the current ratio; it returns early if no chart is bound yet.
            UpdateSnapIconFill()
            Items.Add(New ToolStripSeparator)


            'Line color
            myLineColorPick.AutoSize = False
            myLineColorPick.Width = 25
            myLineColorPick.Height = 25
            myLineColorPick.Visible = False
            AddHandler myLineColorPick.Color1Changed, AddressOf LineColorChanged_Click
            AddHandler myLineColorPick.Color2Changed, AddressOf LineColor2Changed_Click
            Items.Add(myLineColorPick)

            'Line Width
            myLineWidthTrackBar.Image = My.Resources.fullbar_bar_ver
            myLineWidthTrackBar.ImageScaling = ToolStripItemImageScaling.None
            myLineWidthTrackBar.AutoSize = False
            ' Keeps the item's current width but fixes its height at 110 pixels, so the track bar
            ' has vertical room.
            myLineWidthTrackBar.Size = New Size(myLineWidthTrackBar.Width, 110)
            myLineWidthTrackBar.HandleImage = My.Resources.handle
            myLineWidthTrackBar.Visible = False
            AddHandler myLineWidthTrackBar.ValueChanged, AddressOf LineWidthChanged_Click
            Items.Add(myLineWidthTrackBar)

            'modify objects
            mySelectedObjectProperties = New CustomToolStripButton
            mySelectedObjectProperties.Image = My.Resources.editobjicon
            mySelectedObjectProperties.ImageScaling = ToolStripItemImageScaling.None
            mySelectedObjectProperties.ToolTipText = ""
            mySelectedObjectProperties.Visible = False
            AddHandler mySelectedObjectProperties.Click, AddressOf ObjectOperationRequested
            Items.Add(mySelectedObjectProperties)

            'clone
            myCloneSelectObject = New CustomToolStripButton
            myCloneSelectObject.Image = My.Resources.cloneobjicon
            myCloneSelectObject.ImageScaling = ToolStripItemImageScaling.None
            myCloneSelectObject.ToolTipText = ""
            myCloneSelectObject.Visible = False
            AddHandler myCloneSelectObject.Click, AddressOf ObjectOperationRequested
            Items.Add(myCloneSelectObject)

            'remove
            myRemoveSelectedObject = New CustomToolStripButton
            myRemoveSelectedObject.Image = My.Resources.removeobjicon
            myRemoveSelectedObject.ImageScaling = ToolStripItemImageScaling.None
            myRemoveSelectedObject.ToolTipText = ""
            myRemoveSelectedObject.Visible = False
            AddHandler myRemoveSelectedObject.Click, AddressOf ObjectOperationRequested
            Items.Add(myRemoveSelectedObject)


            ' Both eraser cursors share the same hot spot, so the click point stays the same when
            ' the cursor switches between empty chart and drawing.
            Dim eraser As New clsCursor
            eraser.SetHotSpot(3, 20)
            eraserCursor = eraser.CreateCursor(My.Resources.instruments_036389abfb88)

            Dim eraserOnDrawing As New clsCursor
            eraserOnDrawing.SetHotSpot(3, 20)
            eraserOnDrawingCursor = eraserOnDrawing.CreateCursor(My.Resources.eraserOnDrawing)

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Before the snap list opens, every entry is unchecked and only the one at index SnapRatio is
    ''' checked. This relies on the index-equals-tag ordering set up in InitExtraTools, and any cast
    ''' or index failure is logged.
    ''' </summary>
    Private Sub mySnipToPrice_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mySnipToPrice.DropDownOpening
        Try
            For Each tsb As CustomToolStripButton In mySnipToPrice.DropDownItems
                tsb.Checked = False
            Next
            CType(mySnipToPrice.DropDownItems(activeChart.SnapRatio), CustomToolStripButton).Checked = True
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
  
    ''' <summary>
    ''' Looks up the ObjectInit registered for the clicked button; a sender without an entry in
    ''' objects is ignored.
    ''' </summary>
    Private Sub OnDrawingClicked(ByVal sender As System.Object, ByVal args As System.EventArgs)
        Try
            Dim definition As TickerDrawing.ObjectInit = Nothing
            If objects.ContainsKey(sender) Then
                definition = objects(sender)
                ' Recording the type lets the line color and width controls edit this type's
                ' defaults before the object exists.
                SelectedType = definition.BaseType
            End If
            If Not definition Is Nothing Then
                ' Leaves eraser mode first, otherwise the next chart click would delete instead of
                ' place the new drawing.
                If activeChart.RemoveOnClick Then
                    SwitchToRemoveCursorRequisted(Nothing, Nothing)
                End If
                ' Drawings are made visible again before adding, so the new drawing is not created
                ' while hidden.
                If activeChart.IsDrawingsHidden Then
                    ToggleDrawingsRequisted(myToggleDrawings, args)
                End If
                activeChart.AddTechnicalDrawing(definition.BaseType, definition.InitMethod)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    Private Sub TSB_SnipGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The tag string becomes the ratio. For example, tag "2" sets SnapRatio 2, and the
            ' refresh below shows magnet_new_2 with text 214.
            activeChart.SnapRatio = CInt(CType(sender, CustomToolStripItem).Tag)
            UpdateSnapIconFill()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ' Update Icono according the Snap value
    Private Sub UpdateSnapIconFill()
        Try
            ' Needed because it is called during toolbar construction and chart switching, when
            ' the snap button or chart may not exist yet.
            If mySnipToPrice Is Nothing OrElse activeChart Is Nothing Then Return
            ' Ratios outside 0 to 3 leave the previous icon and tooltip in place.
            Select Case activeChart.SnapRatio
                Case 0
                    mySnipToPrice.Image = My.Resources.magnet_new_0
                    mySnipToPrice.ToolTipText = ArabizingFormText("TechnicalDrawingTools", 212)
                Case 1
                    mySnipToPrice.Image = My.Resources.magnet_new_1
                    mySnipToPrice.ToolTipText = ArabizingFormText("TechnicalDrawingTools", 213)
                Case 2
                    mySnipToPrice.Image = My.Resources.magnet_new_2
                    mySnipToPrice.ToolTipText = ArabizingFormText("TechnicalDrawingTools", 214)
                Case 3
                    mySnipToPrice.Image = My.Resources.magnet_new_3
                    mySnipToPrice.ToolTipText = ArabizingFormText("TechnicalDrawingTools", 215)
            End Select
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Sub ShowQuickPropertiesControls()
        Try
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub HideQuickPropertiesControls()
        Try
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the floating quick properties editor for selObj. Only objects exposing a LinePen
    ''' property, found by reflection, get the editor, and only while the chart holds at least one
    ''' drawing.
    ''' </summary>
    Private Sub InitObjectSelect()
        Try
            ' Clears the type selection directly through the field, so SelectedType's setter does
            ' not run and selObj survives.
            selType = Nothing
            ' The editor is hidden when nothing is selected, when the object has no LinePen, or
            ' when the chart has no drawings. The hide is only scheduled if the shared form
            ' already exists.
            If selObj Is Nothing OrElse SelectedObject.GetType.GetProperty("LinePen") Is Nothing OrElse activeChart.ObjectManager.Objects.Count = 0 Then
                If frm_QuickDrawingsPropertiesEditor.GlobalForm IsNot Nothing Then
                    synctonizer.ScheduleToHide(frm_QuickDrawingsPropertiesEditor.GlobalForm)
                End If
                Return
            End If
            ' The shared editor form is pointed at the current chart and drawing before being
            ' shown, so its controls reflect this object.
            With frm_QuickDrawingsPropertiesEditor.GlobalForm
                .Chart = activeChart
                .Drawing = selObj
                .parentControl = activeChart.Chart
                .Refresh()
            End With
            ' Showing goes through the synchronizer so the form is placed relative to the active
            ' chart.
            synctonizer.ScheduleToShow(frm_QuickDrawingsPropertiesEditor.GlobalForm, activeChart, 0)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Counterpart of InitObjectSelect for a type selection. It clears selObj through the field,
    ''' then calls Show or HideQuickPropertiesControls depending on whether the type has a LinePen
    ''' property.
    ''' </summary>
    Private Sub InitObjectType()
        Try
            selObj = Nothing
            If SelectedType Is Nothing OrElse SelectedType.GetProperty("LinePen") Is Nothing Then
                HideQuickPropertiesControls()
                Return
            End If
            ShowQuickPropertiesControls()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The track bar value becomes the pen width. With an object selected, the object's pen
    ''' changes, the new pen is stored as that object's default, and the chart redraws. With only a
    ''' type, the stored default pen is changed without a redraw. It has no Try, so errors reach the
    ''' track bar's event raiser.
    ''' </summary>
    Private Sub LineWidthChanged_Click(ByVal sender As Object, ByVal e As EventArgs)
        If SelectedObject IsNot Nothing Then
            SelectedObject.LinePen.Width = myLineWidthTrackBar.Value
            ' Saving the edited pen as a default means the next drawing of the same kind starts
            ' with this width.
            TechnicalDrawingDefaultsManager.Instance.UpdateDefaults(SelectedObject, "LinePen", SelectedObject.LinePen)
            activeChart.ChartNeedRedraw()
        ElseIf Not SelectedType Is Nothing Then
            ' Assumes defaults for the type already hold a PenMapper under "LinePen"; the same
            ' instance is modified and written back.
            Dim x As RalreVel.PenMapper = CType(TechnicalDrawingDefaultsManager.Instance.GetDefaultValueFromType(SelectedType, "LinePen"), RalreVel.PenMapper)
            x.Width = myLineWidthTrackBar.Value
            TechnicalDrawingDefaultsManager.Instance.UpdateDefaultsT(SelectedType, "LinePen", x)
        End If
    End Sub
    ''' <summary>
    ''' The first color of the picker drives the pen color, following the same object-or-type split
    ''' as the width handler.
    ''' </summary>
    Private Sub LineColorChanged_Click(ByVal sender As Object, ByVal color As Drawing.Color)
        Try
            If SelectedObject IsNot Nothing Then
                SelectedObject.LinePen.Color = color
                TechnicalDrawingDefaultsManager.Instance.UpdateDefaults(SelectedObject, "LinePen", SelectedObject.LinePen)
                activeChart.ChartNeedRedraw()
            ElseIf Not SelectedType Is Nothing Then
                Dim x As RalreVel.PenMapper = CType(TechnicalDrawingDefaultsManager.Instance.GetDefaultValueFromType(SelectedType, "LinePen"), RalreVel.PenMapper)
                x.Color = color
                TechnicalDrawingDefaultsManager.Instance.UpdateDefaultsT(SelectedType, "LinePen", x)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The second picker color drives the fill brush instead of the pen.
    ''' </summary>
    Private Sub LineColor2Changed_Click(ByVal sender As Object, ByVal color As Drawing.Color)
        Try
            If SelectedObject IsNot Nothing Then
                SelectedObject.Brush.Color = color
                TechnicalDrawingDefaultsManager.Instance.UpdateDefaults(SelectedObject, "Brush", SelectedObject.Brush)
                activeChart.ChartNeedRedraw()
            ElseIf Not SelectedType Is Nothing Then
                Dim x As RalreVel.BrushMapper
                ' Unlike the pen handlers, this one checks for stored defaults. When the type has
                ' none, it builds a fresh brush of the chosen color with Alpha 100 instead of
                ' reading a missing value.
                If TechnicalDrawingDefaultsManager.Instance.HasDefaultsT(SelectedType) Then
                    x = CType(TechnicalDrawingDefaultsManager.Instance.GetDefaultValueFromType(SelectedType, "Brush"), RalreVel.BrushMapper)
                    x.Color = color
                Else
                    x = New RalreVel.BrushMapper(color)
                    x.Alpha = 100
                End If
                TechnicalDrawingDefaultsManager.Instance.UpdateDefaultsT(SelectedType, "Brush", x)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Flips the chart's drawing lock and mirrors the new state on the clicked button through late
    ''' binding; any sender without Selected and Invalidate ends in the logged exception.
    ''' </summary>
    Private Sub LockDrawRequisted(ByVal sender As Object, ByVal e As EventArgs)
        Try
            activeChart.TechnicalDrawing_LockDrawing = Not activeChart.TechnicalDrawing_LockDrawing
            sender.Selected = activeChart.TechnicalDrawing_LockDrawing
            sender.Invalidate()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the selection first so the quick editor hides before drawings disappear. Then the
    ''' chart's visibility is toggled and the button's pressed state and tooltip (text 221 when
    ''' hidden, 220 when shown) follow the result.
    ''' </summary>
    Private Sub ToggleDrawingsRequisted(ByVal sender As Object, ByVal e As EventArgs)
        Try
            SelectedObject = Nothing
            activeChart.ShowHideDrawings()
            sender.Selected = activeChart.IsDrawingsHidden
            sender.Invalidate()
            If activeChart.IsDrawingsHidden Then
                sender.ToolTipText = ArabizingFormText("TechnicalDrawingTools", 221)
            Else
                sender.ToolTipText = ArabizingFormText("TechnicalDrawingTools", 220)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Dispatches by which of the three hidden object buttons was clicked; each case delegates
    ''' entirely to the chart, which works on its own current selection.
    ''' </summary>
    Private Sub ObjectOperationRequested(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim op As DrawingOperation = DrawingOperation.None
            If sender Is mySelectedObjectProperties Then
                activeChart.ShowTechnicalDrawingsPropertiesWindow()
                Return
            ElseIf sender Is myCloneSelectObject Then
                activeChart.TechnicalDrawing_Clone()
                Return
            ElseIf sender Is myRemoveSelectedObject Then
                activeChart.RemoveTechnicalDrawingObject()
                Return
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub SwitchToSelectCursorRequisted(ByVal sender As Object, ByVal e As EventArgs)
        activeChart.OnChartDefaultCursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Toggles eraser mode on the chart; the arguments are not read, so callers pass Nothing.
    ''' </summary>
    Private Sub SwitchToRemoveCursorRequisted(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Leaving eraser mode restores the plain arrow over the chart and the hand over
            ' drawings.
            If activeChart.RemoveOnClick Then
                activeChart.Cursor = Cursors.Arrow
                activeChart.OnChartDefaultCursor = Cursors.Arrow
                activeChart.ObjectManagerCursor = Cursors.Hand
                activeChart.RemoveOnClick = False
                myRemoveCursor.Selected = False
                myRemoveCursor.Invalidate()
            Else
                ' Entering eraser mode sets three cursors: eraser over the chart, eraser as the
                ' chart default, and a separate eraser-on-drawing cursor over objects.
                myRemoveCursor.Selected = True
                activeChart.RemoveOnClick = True
                activeChart.Cursor = eraserCursor
                activeChart.OnChartDefaultCursor = eraserCursor
                activeChart.ObjectManagerCursor = eraserOnDrawingCursor
                myRemoveCursor.Invalidate()
                ' Focus moves to the chart so the next click goes to it rather than the tool
                ' strip.
                activeChart.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Called while activeChart still refers to the outgoing chart, so that chart is left with no
    ''' eraser mode and default cursors, and stops sending events here.
    ''' </summary>
    Private Sub BeforeActiveChartChanged()
        Try
            If activeChart IsNot Nothing Then
                UpdateSnapIconFill()
                If Not frm_QuickDrawingsPropertiesEditor.GlobalForm Is Nothing Then
                    synctonizer.ScheduleToHide(frm_QuickDrawingsPropertiesEditor.GlobalForm)
                End If
                activeChart.RemoveOnClick = False
                activeChart.OnChartDefaultCursor = Windows.Forms.Cursors.Arrow
                activeChart.ObjectManagerCursor = Windows.Forms.Cursors.Hand

                ' The handlers are built afresh, but delegates with the same target and method
                ' compare equal, so these calls detach the ones added in AfterActiveChartChanged.
                RemoveHandler activeChart.TechnicalDrawingObject_Changed, New TickerChartChartControl.TechnicalDrawingObject_ChangedEventHandler(AddressOf SelectedDrawingChanged)
                RemoveHandler activeChart.TickerChart_Object_Manager_AfterCreateFinished, New TickerChartChartControl.TickerChart_Object_Manager_AfterCreateFinishedEventHandler(AddressOf DrawingCreationDone)
            End If
            ' The eraser button is released even when there was no previous chart.
            myRemoveCursor.Selected = False
            myRemoveCursor.Invalidate()

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the newly bound chart. Lock and hide/show buttons start released and the chart's
    ''' lock is cleared, so chart and buttons agree; the default cursors are set; and the chart gets
    ''' a back-reference to this strip.
    ''' </summary>
    Private Sub AfterActiveChartChanged()
        Try
            myToggleDrawings.Selected = False
            If activeChart IsNot Nothing Then
                myLockDrawing.Selected = False
                activeChart.TechnicalDrawing_LockDrawing = False
                activeChart.OnChartDefaultCursor = Windows.Forms.Cursors.Arrow
                activeChart.ObjectManagerCursor = Windows.Forms.Cursors.Hand
                activeChart.DrawingToolStrip = Me
                Dim changedHandler As New TickerChartChartControl.TechnicalDrawingObject_ChangedEventHandler(AddressOf SelectedDrawingChanged)


                Dim createdHandler As New TickerChartChartControl.TickerChart_Object_Manager_AfterCreateFinishedEventHandler(AddressOf DrawingCreationDone)


                ' Subscribing here is balanced by the RemoveHandler calls in
                ' BeforeActiveChartChanged; without that pairing, a previously bound chart would
                ' keep pushing selections into this toolbar.
                AddHandler activeChart.TechnicalDrawingObject_Changed, changedHandler
                AddHandler activeChart.TickerChart_Object_Manager_AfterCreateFinished, createdHandler


                UpdateSnapIconFill()
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub SelectedDrawingChanged(ByVal obj As Object)
    End Sub
    ''' <summary>
    ''' Raised by the chart when it finishes creating a drawing. The new object becomes the
    ''' selection, which opens the quick editor through InitObjectSelect.
    ''' </summary>
    Private Sub DrawingCreationDone(ByVal sender As Object, ByVal [Object] As RalreVel.TickerDrawing.BaseObject)
        ' In eraser mode the finished object is not selected, so the editor does not open.
        If Not activeChart.RemoveOnClick Then
            SelectedObject = [Object]
        End If
    End Sub

#End Region
#Region "Remove All Drawings"
    ''' <summary>
    ''' Acts only if the chart has drawings. The selection is cleared first, so the editor hides
    ''' before the confirmation box. Deletion happens only on Yes.
    ''' </summary>
    Private Sub RemoveAllDrawingsRequisted(ByVal sender As Object, ByVal e As EventArgs)
        If activeChart.ObjectManager.Objects.Count > 0 Then
            SelectedObject = Nothing
            If MessageBox.Show(ArabizingFormText("Messages", 2), "", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                activeChart.DeleteThisCompanyTechnicalDrawings()
            End If
        End If
    End Sub
#End Region


    Public Sub NotifyChartChanged()
    End Sub

    ''' <summary>
    ''' Menu counterpart of OnDrawingClicked: the drawing definition comes from the item's Tag, set
    ''' in SetMenuDropDown, rather than from the objects map.
    ''' </summary>
    Private Sub OnMenuClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim definition As DrawingConfigurations.Drawing = CType(sender.Tag, DrawingConfigurations.Drawing)
            ' Copies the chosen drawing onto the group menu item, so the group remembers the last
            ' drawing picked from it.
            CType(sender, ToolStripMenuItem).OwnerItem.Tag = sender.Tag
            ' Same order as the toolbar path: leave eraser mode, then unhide drawings, then start
            ' the new drawing.
            If activeChart.RemoveOnClick Then
                SwitchToRemoveCursorRequisted(Nothing, Nothing)
            End If
            If activeChart.IsDrawingsHidden Then
                ToggleDrawingsRequisted(myToggleDrawings, e)
            End If
            activeChart.AddTechnicalDrawing(definition.Type, definition.Init)
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub OnMenuGroupClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
End Class
