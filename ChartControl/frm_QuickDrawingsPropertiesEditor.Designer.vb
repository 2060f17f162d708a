Imports RalreVel
Imports RalreVel.TickerDrawing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_QuickDrawingsPropertiesEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_QuickDrawingsPropertiesEditor))
        Me.pnlFormHandle = New System.Windows.Forms.Panel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList_style = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlShowProperties = New System.Windows.Forms.Panel
        Me.pnlCloneObject = New System.Windows.Forms.Panel
        Me.pnlRemoveObject = New System.Windows.Forms.Panel
        Me.cmboLineSize = New CustomComboBox
        Me.cmboLineStyle = New CustomComboBox
        Me.cciTextColor = New cntrl_ChooseColorIcon
        Me.cciLinePenColor = New cntrl_ChooseColorIcon
        Me.cciFillColor = New cntrl_ChooseColorIcon
        Me.SuspendLayout()
        '
        'pnlFormHandle
        '
        Me.pnlFormHandle.Location = New System.Drawing.Point(8, 6)
        Me.pnlFormHandle.Name = "pnlFormHandle"
        Me.pnlFormHandle.Size = New System.Drawing.Size(17, 26)
        Me.pnlFormHandle.TabIndex = 1
        '
        'ImageList_style
        '
        Me.ImageList_style.ImageStream = CType(resources.GetObject("ImageList_style.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_style.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_style.Images.SetKeyName(0, "1.gif")
        Me.ImageList_style.Images.SetKeyName(1, "2.gif")
        Me.ImageList_style.Images.SetKeyName(2, "3.gif")
        Me.ImageList_style.Images.SetKeyName(3, "4.gif")
        Me.ImageList_style.Images.SetKeyName(4, "5.gif")
        Me.ImageList_style.Images.SetKeyName(5, "1-over.gif")
        Me.ImageList_style.Images.SetKeyName(6, "2-over.gif")
        Me.ImageList_style.Images.SetKeyName(7, "3-over.gif")
        Me.ImageList_style.Images.SetKeyName(8, "4-over.gif")
        Me.ImageList_style.Images.SetKeyName(9, "5-over.gif")
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'pnlShowProperties
        '
        Me.pnlShowProperties.BackgroundImage = My.Resources.Resources.editobjicon
        Me.pnlShowProperties.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlShowProperties.Location = New System.Drawing.Point(271, 6)
        Me.pnlShowProperties.Name = "pnlShowProperties"
        Me.pnlShowProperties.Size = New System.Drawing.Size(30, 26)
        Me.pnlShowProperties.TabIndex = 197
        Me.pnlShowProperties.Tag = "1"
        '
        'pnlCloneObject
        '
        Me.pnlCloneObject.BackgroundImage = My.Resources.Resources.cloneobjicon
        Me.pnlCloneObject.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlCloneObject.Location = New System.Drawing.Point(307, 6)
        Me.pnlCloneObject.Name = "pnlCloneObject"
        Me.pnlCloneObject.Size = New System.Drawing.Size(30, 26)
        Me.pnlCloneObject.TabIndex = 200
        Me.pnlCloneObject.Tag = "2"
        '
        'pnlRemoveObject
        '
        Me.pnlRemoveObject.BackgroundImage = My.Resources.Resources.instruments_036389abfb88
        Me.pnlRemoveObject.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlRemoveObject.Location = New System.Drawing.Point(343, 6)
        Me.pnlRemoveObject.Name = "pnlRemoveObject"
        Me.pnlRemoveObject.Size = New System.Drawing.Size(30, 26)
        Me.pnlRemoveObject.TabIndex = 199
        Me.pnlRemoveObject.Tag = "3"
        '
        'cmboLineSize
        '
        Me.cmboLineSize.BackColor = System.Drawing.Color.Gainsboro
        Me.cmboLineSize.Location = New System.Drawing.Point(204, 6)
        Me.cmboLineSize.Name = "cmboLineSize"
        Me.cmboLineSize.SelectedIndex = -1
        Me.cmboLineSize.SelectedItem = Nothing
        Me.cmboLineSize.Size = New System.Drawing.Size(61, 26)
        Me.cmboLineSize.TabIndex = 202
        '
        'cmboLineStyle
        '
        Me.cmboLineStyle.BackColor = System.Drawing.Color.Gainsboro
        Me.cmboLineStyle.Location = New System.Drawing.Point(139, 6)
        Me.cmboLineStyle.Name = "cmboLineStyle"
        Me.cmboLineStyle.SelectedIndex = -1
        Me.cmboLineStyle.SelectedItem = Nothing
        Me.cmboLineStyle.Size = New System.Drawing.Size(61, 26)
        Me.cmboLineStyle.TabIndex = 201
        '
        'cciTextColor
        '
        Me.cciTextColor.Color = System.Drawing.Color.Lime
        Me.cciTextColor.Image = My.Resources.Resources.textColor
        Me.cciTextColor.Location = New System.Drawing.Point(31, 6)
        Me.cciTextColor.MouseOverImage = My.Resources.Resources.textColorFill
        Me.cciTextColor.Name = "cciTextColor"
        Me.cciTextColor.Size = New System.Drawing.Size(30, 26)
        Me.cciTextColor.TabIndex = 8
        '
        'cciLinePenColor
        '
        Me.cciLinePenColor.Color = System.Drawing.Color.Lime
        Me.cciLinePenColor.Image = My.Resources.Resources.lineColor
        Me.cciLinePenColor.Location = New System.Drawing.Point(67, 6)
        Me.cciLinePenColor.MouseOverImage = My.Resources.Resources.lineColorOver
        Me.cciLinePenColor.Name = "cciLinePenColor"
        Me.cciLinePenColor.Size = New System.Drawing.Size(30, 26)
        Me.cciLinePenColor.TabIndex = 0
        '
        'cciFillColor
        '
        Me.cciFillColor.Color = System.Drawing.Color.Lime
        Me.cciFillColor.Image = My.Resources.Resources.fillColor
        Me.cciFillColor.Location = New System.Drawing.Point(103, 6)
        Me.cciFillColor.MouseOverImage = My.Resources.Resources.fillColorOver
        Me.cciFillColor.Name = "cciFillColor"
        Me.cciFillColor.Size = New System.Drawing.Size(30, 26)
        Me.cciFillColor.TabIndex = 2
        '
        'frm_QuickDrawingsPropertiesEditor
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.cmboLineSize)
        Me.Controls.Add(Me.cmboLineStyle)
        Me.Controls.Add(Me.pnlFormHandle)
        Me.Controls.Add(Me.cciTextColor)
        Me.Controls.Add(Me.cciLinePenColor)
        Me.Controls.Add(Me.cciFillColor)
        Me.Controls.Add(Me.pnlShowProperties)
        Me.Controls.Add(Me.pnlCloneObject)
        Me.Controls.Add(Me.pnlRemoveObject)
        Me.Location = New System.Drawing.Point(-10000, -10000)
        Me.Name = "frm_QuickDrawingsPropertiesEditor"
        Me.Size = New System.Drawing.Size(384, 38)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cciLinePenColor As ChartControl.cntrl_ChooseColorIcon
    Friend WithEvents pnlFormHandle As System.Windows.Forms.Panel
    Friend WithEvents cciFillColor As ChartControl.cntrl_ChooseColorIcon
    Friend WithEvents pnlShowProperties As System.Windows.Forms.Panel
    Friend WithEvents pnlCloneObject As System.Windows.Forms.Panel
    Friend WithEvents pnlRemoveObject As System.Windows.Forms.Panel
    Friend WithEvents cciTextColor As ChartControl.cntrl_ChooseColorIcon
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList_style As System.Windows.Forms.ImageList
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmboLineStyle As CustomComboBox
    Friend WithEvents cmboLineSize As CustomComboBox

End Class
