' Keeps the chart-drag setting in step with its checkbox and shows a translated tooltip while the
' pointer is over that box. Each toggle writes the field m_AllowChartDrag, and the tooltip is
' shown on enter and hidden on leave.
Partial Public Class frm_Properties_Chart
    Inherits System.Windows.Forms.Form

#Region " General "


#End Region

#Region "Events"

    ''' <summary>
    ''' Draw setting
    ''' </summary>
    Private Sub CheckBox_Chart_Options_ChartDrag_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_Chart_Options_ChartDrag.CheckedChanged
        ' The field is set on every toggle, so it always matches the checkbox.
        m_AllowChartDrag = CheckBox_Chart_Options_ChartDrag.Checked
    End Sub

    ''' <summary>
    ''' Tooltip
    ''' </summary>
    Private Sub CheckBox_Chart_Options_ChartDrag_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_Chart_Options_ChartDrag.MouseEnter
        ' String.Format puts a line break wherever the translated text has {0}.
        ToolTip1.Show(String.Format(cls_TextTranslation.ArabizingFormText("ChartProperties", 82), _
                      Environment.NewLine), CheckBox_Chart_Options_ChartDrag)
    End Sub

    ''' <summary>
    ''' Tooltip
    ''' </summary>
    Private Sub CheckBox_Chart_Options_ChartDrag_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_Chart_Options_ChartDrag.MouseLeave
        ' Hides the tooltip shown on enter, on the same control.
        ToolTip1.Hide(CheckBox_Chart_Options_ChartDrag)
    End Sub

#End Region

End Class
