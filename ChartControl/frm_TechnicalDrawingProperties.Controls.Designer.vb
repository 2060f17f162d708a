#Region "ImportsStatements"


Imports System.Drawing.Drawing2D
#End Region

Partial Class frm_TechnicalDrawingProperties
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tabBackSettings As System.Windows.Forms.TabControl
    Friend WithEvents tabColorStyle As System.Windows.Forms.TabPage
    Friend WithEvents groupBoxFill As ChartControl.cntl_GroupBoxEx
    Friend WithEvents tabText As System.Windows.Forms.TabPage
    Friend WithEvents chkFill As System.Windows.Forms.CheckBox
    Friend WithEvents txtTextLabel As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tabImage As System.Windows.Forms.TabPage
    Friend WithEvents trackImageTransparancy As System.Windows.Forms.TrackBar
    Friend WithEvents lblImageTransparancy As System.Windows.Forms.Label
    Friend WithEvents btnImageFile As System.Windows.Forms.Button
    Friend WithEvents ImageList_style As System.Windows.Forms.ImageList
    Friend WithEvents ImageList_weight As System.Windows.Forms.ImageList
    Friend WithEvents groupBoxImage As ChartControl.cntl_GroupBoxEx
    Friend WithEvents tabControlPoints As System.Windows.Forms.TabPage
    Friend WithEvents tabSplits As System.Windows.Forms.TabPage
    Friend WithEvents txtValue1 As System.Windows.Forms.TextBox
    Friend WithEvents lblValue1 As System.Windows.Forms.Label
    Friend WithEvents lblDate1 As System.Windows.Forms.Label
    Friend WithEvents lblPoint1 As System.Windows.Forms.Label
    Friend WithEvents grpControlPoints As ChartControl.cntl_GroupBoxEx
    Friend WithEvents grpSplits As ChartControl.cntl_GroupBoxEx
    Friend WithEvents DTPValue1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPValue2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPoint2 As System.Windows.Forms.Label
    Friend WithEvents lblDate2 As System.Windows.Forms.Label
    Friend WithEvents lblValue2 As System.Windows.Forms.Label
    Friend WithEvents txtValue2 As System.Windows.Forms.TextBox
    Friend WithEvents DTPValue9 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPoint9 As System.Windows.Forms.Label
    Friend WithEvents lblDate9 As System.Windows.Forms.Label
    Friend WithEvents lblValue9 As System.Windows.Forms.Label
    Friend WithEvents txtValue9 As System.Windows.Forms.TextBox
    Friend WithEvents DTPValue8 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPoint8 As System.Windows.Forms.Label
    Friend WithEvents lblDate8 As System.Windows.Forms.Label
    Friend WithEvents lblValue8 As System.Windows.Forms.Label
    Friend WithEvents txtValue8 As System.Windows.Forms.TextBox
    Friend WithEvents DTPValue7 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPoint7 As System.Windows.Forms.Label
    Friend WithEvents lblDate7 As System.Windows.Forms.Label
    Friend WithEvents lblValue7 As System.Windows.Forms.Label
    Friend WithEvents txtValue7 As System.Windows.Forms.TextBox
    Friend WithEvents DTPValue6 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPoint6 As System.Windows.Forms.Label
    Friend WithEvents lblDate6 As System.Windows.Forms.Label
    Friend WithEvents lblValue6 As System.Windows.Forms.Label
    Friend WithEvents txtValue6 As System.Windows.Forms.TextBox
    Friend WithEvents DTPValue5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPoint5 As System.Windows.Forms.Label
    Friend WithEvents lblDate5 As System.Windows.Forms.Label
    Friend WithEvents lblValue5 As System.Windows.Forms.Label
    Friend WithEvents txtValue5 As System.Windows.Forms.TextBox
    Friend WithEvents DTPValue4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPoint4 As System.Windows.Forms.Label
    Friend WithEvents lblDate4 As System.Windows.Forms.Label
    Friend WithEvents lblValue4 As System.Windows.Forms.Label
    Friend WithEvents txtValue4 As System.Windows.Forms.TextBox
    Friend WithEvents DTPValue3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPoint3 As System.Windows.Forms.Label
    Friend WithEvents lblDate3 As System.Windows.Forms.Label
    Friend WithEvents lblValue3 As System.Windows.Forms.Label
    Friend WithEvents txtValue3 As System.Windows.Forms.TextBox
    Friend WithEvents btnRemoveSplit As System.Windows.Forms.Button

End Class
