' Builds a property dialog that has a drop shadow, can open on a chosen tab, and has a shared
' table of editable drawing properties. The shadow is added to the window's class style when the
' handle is created. DefaultTab maps a tab kind onto a page of tabBackSettings. The shared
' constructor fills EditableProperties once for the whole class. Each entry pairs a property name
' with a translated caption and the tab kind it belongs to.
Imports RalreVel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Partial Public Class frm_TechnicalDrawingProperties
    Inherits System.Windows.Forms.Form
    Implements ISyncronizable

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            ' Starts from the base parameters and ORs in the flag, so class styles the base
            ' already set are kept.
            Dim cp As CreateParams = MyBase.CreateParams
            ' CS_DROPSHADOW is the Win32 class style for a drop shadow. It applies only when the
            ' window handle is created, so it has no effect on a form that is already shown.
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Write-only, so callers cannot read back which tab was chosen. Kinds without a case, such as
    ''' Size or Booleans, leave the current selection unchanged.
    ''' </summary>
    Public WriteOnly Property DefaultTab() As TabType
        Set(ByVal value As TabType)
            Select Case value
                ' Common and Fill both open the color/style page.
                Case TabType.Common
                    tabBackSettings.SelectedTab = tabColorStyle
                Case TabType.Fill
                    tabBackSettings.SelectedTab = tabColorStyle
                Case TabType.Text
                    tabBackSettings.SelectedTab = tabText
                Case TabType.Image
                    tabBackSettings.SelectedTab = tabImage
                ' TextLabel shares the text page with Text.
                Case TabType.TextLabel
                    tabBackSettings.SelectedTab = tabText
                Case TabType.ControlPoints
                    tabBackSettings.SelectedTab = tabControlPoints
                Case TabType.Splits
                    tabBackSettings.SelectedTab = tabSplits
                Case TabType.ColorSplits
                    tabBackSettings.SelectedTab = tabSplitsColor
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Runs once, before the first shared access or instance of the class, so every form reads the
    ''' same dictionary.
    ''' </summary>
    Shared Sub New()
        EditableProperties = New Dictionary(Of String, cls_DrawingPropertyConfig)()
        ' Dictionary.Add throws on a duplicate key. The Catch only logs the error, so every entry
        ' after the failing one is missing while the entries before it stay.
        Try
            EditableProperties.Add("LinePen", New cls_DrawingPropertyConfig("", TabType.Common, Nothing))
            ' Each caption is fetched by a section name and a numeric index. Entries with an empty
            ' string get no translated caption.
            EditableProperties.Add("Split", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 42)), TabType.Create_Base_On_Object, Nothing))
            EditableProperties.Add("Brush", New cls_DrawingPropertyConfig("", TabType.Fill, Nothing))
            EditableProperties.Add("ObjectFont", New cls_DrawingPropertyConfig("", TabType.Text, Nothing))
            EditableProperties.Add("Width", New cls_DrawingPropertyConfig("", TabType.Size, Nothing))
            EditableProperties.Add("PriceAlignement", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 57)), TabType.TextAlignement, Nothing))
            EditableProperties.Add("LevelsAlignement", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 56)), TabType.TextAlignement, Nothing))
            ' Levels reuses caption index 56 from LevelsAlignement but goes under Booleans rather
            ' than TextAlignement. Price does the same with index 57.
            EditableProperties.Add("Levels", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 56)), TabType.Booleans, Nothing))

            EditableProperties.Add("Price", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 57)), TabType.Booleans, Nothing))
            EditableProperties.Add("ExtendLines", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 60)), TabType.Booleans, Nothing))
            ' The key and tab kind are spelled Transparet. Lookups must use this exact spelling.
            EditableProperties.Add("Transparet", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 54)), TabType.Transparet, Nothing))
            EditableProperties.Add("LeftLable", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 62)), TabType.Booleans, Nothing))
            EditableProperties.Add("RightLable", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 61)), TabType.Booleans, Nothing))
            EditableProperties.Add("TopLable", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 63)), TabType.Booleans, Nothing))
            EditableProperties.Add("BottomLable", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 64)), TabType.Booleans, Nothing))
            EditableProperties.Add("Grid", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 66)), TabType.Booleans, Nothing))
            EditableProperties.Add("ExtendLeft", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 68)), TabType.Booleans, Nothing))
            EditableProperties.Add("ExtendRight", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 67)), TabType.Booleans, Nothing))
            EditableProperties.Add("Labels", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 69)), TabType.Booleans, Nothing))
            EditableProperties.Add("Percentages", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 70)), TabType.Booleans, Nothing))
            ' TimeSplit passes its tab kind as a one-element array, while the other entries pass a
            ' single TabType value.
            EditableProperties.Add("TimeSplit", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 71)), New TabType() {TabType.Create_Base_On_Object}, Nothing))
            EditableProperties.Add("ControlPoints", New cls_DrawingPropertyConfig(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 43)), TabType.ControlPoints, Nothing))
        Catch ex As Exception
            ' The error is logged and not rethrown, so the type still initializes even if the
            ' table is incomplete.
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
End Class
