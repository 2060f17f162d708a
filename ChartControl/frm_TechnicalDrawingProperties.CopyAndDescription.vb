' Fills a properties editor form for the selected drawing object and copies property values
' between objects through reflection. CloneObject makes separate copies of pen, brush and font
' mappers and of some arrays. CopyObject walks the target's properties: it copies enum, primitive
' and string values as they are and sends other values through CloneObject.
' FillTechnicalDrawingDescription clears the tab pages and runs the setup routine for each tab
' type named in EditableProperties by a property that localSelectedObject's type has. It then
' builds one boolean controller and removes the pages left empty. Many member accesses are
' late-bound and resolved at runtime.
Imports System.Reflection
Imports RalreVel
Partial Public Class frm_TechnicalDrawingProperties
    Inherits System.Windows.Forms.Form
    Implements ISyncronizable

#Region "Initialize Drawing Config"

#End Region
    ''' <summary>
    ''' Arrays of any other element type fall through every branch and return Nothing.
    ''' </summary>
    Private Function CloneObject(ByVal obj As Object) As Object
        Dim result As Object = Nothing
        If obj.GetType().IsArray Then
            If TypeOf obj Is PenMapper() Then
                ' Each pen goes back through CloneObject, so a three-pen array yields three new
                ' PenMapper instances in a new array of the same length.
                Dim objCopy As PenMapper() = CType(Array.CreateInstance(GetType(PenMapper), obj.Length), PenMapper())
                For i As Integer = 0 To objCopy.Length - 1
                    objCopy(i) = CType(CloneObject(obj(i)), PenMapper)
                Next
                result = objCopy
            ElseIf TypeOf obj Is Single() Then
                Dim objCopy As Single() = CType(Array.CreateInstance(GetType(Single), obj.Length), Single())
                For i As Integer = 0 To CInt(obj.Length - 1)
                    objCopy(i) = CType(obj(i), Single)
                Next
                result = objCopy
            ElseIf TypeOf obj Is ObjectPoint() Then
                ' Array.Clone is shallow, so the copy holds the same point objects as the source.
                result = obj.Clone()
            ElseIf TypeOf obj Is String() Then
                result = obj.Clone()
            End If


        Else
            'Create Default
            result = obj
            ' Types not matched below return the original reference, so the copy shares that
            ' object.
            If TypeOf obj Is RalreVel.PenMapper Then
                ' CreateInstance keeps the runtime type, including derived types, and needs a
                ' public parameterless constructor. Properties not listed keep their constructor
                ' defaults.
                result = Activator.CreateInstance(obj.GetType())
                result.Width = obj.Width
                result.EndCap = obj.EndCap
                result.StartCap = obj.StartCap
                result.DashPattern = obj.DashPattern
                result.DashStyle = obj.DashStyle
                result.DashCap = obj.DashCap
                result.Color = obj.Color
                result.Alpha = obj.Alpha
            ElseIf TypeOf obj Is RalreVel.BrushMapper Then
                result = Activator.CreateInstance(obj.GetType())
                result.Color = obj.Color
                result.Alpha = obj.Alpha
                result.BrushStyle = obj.BrushStyle
            ElseIf TypeOf obj Is RalreVel.FontMapper Then
                result = Activator.CreateInstance(obj.GetType())
                ' The copy gets its own Font, built only from the source's name, size and style.
                Dim fnt As New System.Drawing.Font(obj.TextFont.Name.ToString(), obj.TextFont.Size, CType(obj.TextFont.Style, System.Drawing.FontStyle))

                result.TextFont = fnt
                result.LineAlignment = obj.LineAlignment
                result.Alignment = obj.Alignment
            End If
        End If

        Return result
    End Function


    ''' <summary>
    ''' The PropertyInfo comes from copyTo's type but is read from copyFrom. If copyFrom is not that
    ''' type or derived from it, GetValue throws, and the catch ends the copy.
    ''' </summary>
    Private Sub CopyObject(ByRef copyTo As Object, ByRef copyFrom As Object)
        Try
            If copyTo Is Nothing OrElse copyFrom Is Nothing Then
                Return
            End If

            Dim properties() As PropertyInfo = copyTo.GetType().GetProperties()
            For Each prop As PropertyInfo In properties

                If prop.CanRead AndAlso prop.CanWrite AndAlso copyFrom.GetType().GetProperty(prop.Name) IsNot Nothing Then

                    ' A Nothing value is skipped, so the target keeps its current value.
                    ' Non-primitive value types such as Decimal go through CloneObject, which
                    ' returns the boxed value unchanged.
                    If prop.PropertyType.IsEnum OrElse prop.PropertyType.IsPrimitive OrElse prop.PropertyType.Equals(GetType(String)) Then
                        Dim val As Object = prop.GetValue(copyFrom, Nothing)
                        If val Is Nothing Then
                            Continue For
                        End If
                        prop.SetValue(copyTo, val, Nothing)
                        Continue For
                    End If

                    Dim objToCopy As Object = prop.GetValue(copyFrom, Nothing)
                    If objToCopy Is Nothing Then
                        Continue For
                    End If
                    ' Unmatched array types come back from CloneObject as Nothing and overwrite
                    ' the target's value.
                    prop.SetValue(copyTo, CloneObject(objToCopy), Nothing)
                End If

            Next
        Catch ex As Exception
            ' An exception stops the remaining properties, and properties already set stay
            ' changed.
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub FillTechnicalDrawingDescription()
        Try
            ' Clear detaches controls without disposing them, so setup routines can add the same
            ' designer controls again. A page's emptiness afterwards then reflects only this pass.
            For Each tp As System.Windows.Forms.TabPage In Me.tabBackSettings.TabPages
                tp.Controls.Clear()
            Next

            Dim frmBooleanProperties As New Dictionary(Of Reflection.PropertyInfo, String)
            Dim usedTabs As New List(Of frm_TechnicalDrawingProperties.TabType)
            Dim objType As Type = localSelectedObject.GetType()


            For Each propName As String In EditableProperties.Keys

                ' Keys with no matching property on the runtime type are skipped, so one config
                ' table can serve several drawing types.
                Dim pi As PropertyInfo = objType.GetProperty(propName)
                If pi Is Nothing Then
                    Continue For
                End If

                Dim propConfig As cls_DrawingPropertyConfig = EditableProperties(propName)
                ' A setup routine runs once for each property that names its tab type, so it may
                ' run several times in one fill.
                For Each tt As TabType In propConfig.TabType
                    Select Case tt
                        Case TabType.Common
                            SetupCommonSettings()
                        Case TabType.Fill
                            SetupFillSettings()
                        Case TabType.Text
                            SetupTextSettings()
                        Case TabType.Image
                            SetupImageSettings()
                        Case TabType.TextLabel
                            SetupTextLabelSettings()
                        Case TabType.ControlPoints
                            SetupControlPointsSettings()
                        Case TabType.Size
                            SetupSizeSettings()
                        Case TabType.Font
                            Me.FontButton.Visible = True
                        Case TabType.Transparet
                            SetupTransparentSettings()
                        Case TabType.TextAlignement
                            If pi.PropertyType IsNot GetType(StringAlignment) Then
                                ' Continue For here moves on to the next tab type of the same
                                ' property, not the next property.
                                Continue For
                            End If
                            If Me.tabText.Controls.Contains(grpTextAlignements) = False Then
                                Me.tabText.Controls.Add(grpTextAlignements)
                            End If
                            CreateTextAlignementControl(propConfig, pi)
                        Case TabType.Booleans
                            If pi.PropertyType IsNot GetType(Boolean) Then
                                Continue For
                            End If
                            ' Dictionary.Add throws if a property lists Booleans twice. The catch
                            ' then logs the error and the rest of the fill is lost.
                            frmBooleanProperties.Add(pi, propConfig.Text)
                        Case TabType.Create_Base_On_Object
                            ' A property such as "LevelsSplit" gets the multi-color editor when a
                            ' "LevelsPens" property also exists, and the plain split settings
                            ' otherwise.
                            If pi.Name.EndsWith("Split") Then
                                If localSelectedObject.GetType().GetProperty(pi.Name.Replace("Split", "Pens")) IsNot Nothing Then
                                    SetupMultiColorLevelsSettings()
                                    CreateSplitPropertyEditor(pi)
                                Else
                                    SetupSplitSettings()
                                End If
                            End If
                    End Select

                Next
            Next


            If frmBooleanProperties.Count > 0 Then
                CreateBooleansController(frmBooleanProperties)

            End If
            ' Pages are collected first because removing from TabPages while enumerating it would
            ' break the enumeration.
            Dim tabsTominimize As New List(Of Object)

            For Each tp As System.Windows.Forms.TabPage In Me.tabBackSettings.TabPages
                If tp.Controls.Count = 0 Then
                    tabsTominimize.Add(tp)

                End If
            Next

            For Each tp As Object In tabsTominimize
                Me.tabBackSettings.TabPages.Remove(tp)
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Acts only while first is True and clears it, so later calls exit at once. For objects
    ''' without AllowFontFullEdit, the alignment and color controls leave the text group. The
    ''' transparency row moves up to the vertical-align row's Y and the font button to the
    ''' horizontal-align row's Y. The group is then cut to 5 px below the font button.
    ''' </summary>
    Public Sub SetupMultiColorLevelsSettings()
        If Not first Then Exit Sub
        first = False
        If localSelectedObject.GetType().GetProperty("AllowFontFullEdit") Is Nothing Then
            groupBoxText.Controls.Remove(lblTextVerticalAlign)
            groupBoxText.Controls.Remove(lblTextHorizontalAlign)
            groupBoxText.Controls.Remove(cmboTextHorizontalAlign)
            groupBoxText.Controls.Remove(cmboTextVerticalAlign)
            groupBoxText.Controls.Remove(lblTextColor)
            groupBoxText.Controls.Remove(choserTextColor)
            ' Removed controls keep their Location, so their Y values can still place the
            ' remaining controls.
            Me.lblTextTransparancy.Location = New Point(Me.lblTextTransparancy.Location.X, Me.lblTextVerticalAlign.Location.Y)
            Me.TransparncyTrackBar2.Location = New Point(Me.TransparncyTrackBar2.Location.X, Me.lblTextVerticalAlign.Location.Y)
            Me.btnTextFont.Location = New Point(Me.btnTextFont.Location.X, Me.lblTextHorizontalAlign.Location.Y)
            Me.groupBoxText.Height = Me.btnTextFont.Location.Y + Me.btnTextFont.Height + 5

        End If
    End Sub


    Private Sub SetupCommonSettings()
        Me.tabColorStyle.Controls.Add(Me.groupBoxLine)
        ' LabelObject is matched by its full type name and takes its color from the label font's
        ' brush rather than the line pen.
        If localSelectedObject.GetType().ToString() = "RalreVel.TickerDrawing.LabelObject" Then
            Me.chooseColorLineColor.Color = CType(localSelectedObject.LabelFont.TextBrush.Color, System.Drawing.Color)
        Else
            Me.chooseColorLineColor.Color = CType(localSelectedObject.LinePen.Color, System.Drawing.Color)
        End If
        ' Widths other than 1 through 4 leave lineSizeBar as it was.
        Select Case localSelectedObject.LinePen.Width
            Case 1
                Me.lineSizeBar.LineSize = 1
            Case 2
                Me.lineSizeBar.LineSize = 2
            Case 3
                Me.lineSizeBar.LineSize = 3
            Case 4
                Me.lineSizeBar.LineSize = 4
        End Select
        ' Only these five dash styles map to combo indexes 0–4; any other style leaves the
        ' selection unchanged.
        Select Case localSelectedObject.LinePen.DashStyle
            Case Drawing2D.DashStyle.Solid
                Me.cmboLineStyle.SelectedIndex = 0
            Case Drawing2D.DashStyle.Dash
                Me.cmboLineStyle.SelectedIndex = 1
            Case Drawing2D.DashStyle.Dot
                Me.cmboLineStyle.SelectedIndex = 2
            Case Drawing2D.DashStyle.DashDot
                Me.cmboLineStyle.SelectedIndex = 3
            Case Drawing2D.DashStyle.DashDotDot
                Me.cmboLineStyle.SelectedIndex = 4

        End Select
        ' A nonzero alpha never sets Checked back to True, so the checkbox keeps its previous
        ' state.
        If Me.localSelectedObject.LinePen.Alpha = 0 Then

            Me.chkVisible.Checked = False
        End If
    End Sub
End Class
