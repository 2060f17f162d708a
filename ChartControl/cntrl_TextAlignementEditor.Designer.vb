<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cntrl_TextAlignementEditor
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
        Me.pnlMainContainer = New cntrl_PanleEx()
        Me.lblControlTxt = New System.Windows.Forms.Label()
        Me.Cntl_GroupBoxEx1 = New cntl_GroupBoxEx()
        Me.cmboVerticalAlignement = New System.Windows.Forms.ComboBox()
        Me.cmboHorizantalAlignement = New System.Windows.Forms.ComboBox()
        Me.lblVertical = New System.Windows.Forms.Label()
        Me.lblHorizental = New System.Windows.Forms.Label()
        Me.pnlMainContainer.SuspendLayout()
        Me.Cntl_GroupBoxEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMainContainer
        '
        Me.pnlMainContainer.Controls.Add(Me.lblControlTxt)
        Me.pnlMainContainer.Controls.Add(Me.Cntl_GroupBoxEx1)
        Me.pnlMainContainer.Location = New System.Drawing.Point(3, 0)
        Me.pnlMainContainer.Mirrored = False
        Me.pnlMainContainer.Name = "pnlMainContainer"
        Me.pnlMainContainer.Size = New System.Drawing.Size(421, 43)
        Me.pnlMainContainer.TabIndex = 0
        '
        'lblControlTxt
        '
        Me.lblControlTxt.AutoSize = True
        Me.lblControlTxt.Location = New System.Drawing.Point(3, 13)
        Me.lblControlTxt.Name = "lblControlTxt"
        Me.lblControlTxt.Size = New System.Drawing.Size(58, 13)
        Me.lblControlTxt.TabIndex = 5
        Me.lblControlTxt.Text = "Price Lable"
        '
        'Cntl_GroupBoxEx1
        '
        Me.Cntl_GroupBoxEx1.Controls.Add(Me.cmboVerticalAlignement)
        Me.Cntl_GroupBoxEx1.Controls.Add(Me.cmboHorizantalAlignement)
        Me.Cntl_GroupBoxEx1.Controls.Add(Me.lblVertical)
        Me.Cntl_GroupBoxEx1.Controls.Add(Me.lblHorizental)
        Me.Cntl_GroupBoxEx1.Location = New System.Drawing.Point(67, -3)
        Me.Cntl_GroupBoxEx1.Mirrored = False
        Me.Cntl_GroupBoxEx1.Name = "Cntl_GroupBoxEx1"
        Me.Cntl_GroupBoxEx1.Size = New System.Drawing.Size(353, 40)
        Me.Cntl_GroupBoxEx1.TabIndex = 4
        Me.Cntl_GroupBoxEx1.TabStop = False
        '
        'cmboVerticalAlignement
        '
        Me.cmboVerticalAlignement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboVerticalAlignement.FormattingEnabled = True
        Me.cmboVerticalAlignement.Location = New System.Drawing.Point(81, 13)
        Me.cmboVerticalAlignement.Name = "cmboVerticalAlignement"
        Me.cmboVerticalAlignement.Size = New System.Drawing.Size(78, 21)
        Me.cmboVerticalAlignement.TabIndex = 1
        '
        'cmboHorizantalAlignement
        '
        Me.cmboHorizantalAlignement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboHorizantalAlignement.FormattingEnabled = True
        Me.cmboHorizantalAlignement.Location = New System.Drawing.Point(269, 13)
        Me.cmboHorizantalAlignement.Name = "cmboHorizantalAlignement"
        Me.cmboHorizantalAlignement.Size = New System.Drawing.Size(78, 21)
        Me.cmboHorizantalAlignement.TabIndex = 3
        '
        'lblVertical
        '
        Me.lblVertical.AutoSize = True
        Me.lblVertical.Location = New System.Drawing.Point(4, 16)
        Me.lblVertical.Name = "lblVertical"
        Me.lblVertical.Size = New System.Drawing.Size(71, 13)
        Me.lblVertical.TabIndex = 0
        Me.lblVertical.Text = "Vertical align:"
        '
        'lblHorizental
        '
        Me.lblHorizental.AutoSize = True
        Me.lblHorizental.Location = New System.Drawing.Point(175, 16)
        Me.lblHorizental.Name = "lblHorizental"
        Me.lblHorizental.Size = New System.Drawing.Size(84, 13)
        Me.lblHorizental.TabIndex = 2
        Me.lblHorizental.Text = "Horizantal align:"
        '
        'cntrl_TextAlignementEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlMainContainer)
        Me.Name = "cntrl_TextAlignementEditor"
        Me.Size = New System.Drawing.Size(427, 46)
        Me.pnlMainContainer.ResumeLayout(False)
        Me.pnlMainContainer.PerformLayout()
        Me.Cntl_GroupBoxEx1.ResumeLayout(False)
        Me.Cntl_GroupBoxEx1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMainContainer As ChartControl.cntrl_PanleEx
    Friend WithEvents lblVertical As System.Windows.Forms.Label
    Friend WithEvents cmboVerticalAlignement As System.Windows.Forms.ComboBox
    Friend WithEvents cmboHorizantalAlignement As System.Windows.Forms.ComboBox
    Friend WithEvents lblHorizental As System.Windows.Forms.Label
    Friend WithEvents Cntl_GroupBoxEx1 As ChartControl.cntl_GroupBoxEx
    Friend WithEvents lblControlTxt As System.Windows.Forms.Label

End Class
