<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AddMarket
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_AddMarket))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.picWaitingData = New System.Windows.Forms.PictureBox
        Me.lblSelectMarketsText = New System.Windows.Forms.Label
        Me.btnShowMarkets = New System.Windows.Forms.Button
        Me.pnlAvailableMarkets = New MideRo.cntrl_PanleEx
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.picWaitingData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.picWaitingData)
        Me.GroupBox1.Controls.Add(Me.lblSelectMarketsText)
        Me.GroupBox1.Controls.Add(Me.btnShowMarkets)
        Me.GroupBox1.Controls.Add(Me.pnlAvailableMarkets)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(406, 134)
        Me.GroupBox1.TabIndex = 36
        Me.GroupBox1.TabStop = False
        '
        'picWaitingData
        '
        Me.picWaitingData.BackColor = System.Drawing.Color.Transparent
        Me.picWaitingData.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picWaitingData.Image = CType(resources.GetObject("picWaitingData.Image"), System.Drawing.Image)
        Me.picWaitingData.Location = New System.Drawing.Point(93, 90)
        Me.picWaitingData.Name = "picWaitingData"
        Me.picWaitingData.Padding = New System.Windows.Forms.Padding(0, 20, 0, 0)
        Me.picWaitingData.Size = New System.Drawing.Size(220, 39)
        Me.picWaitingData.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picWaitingData.TabIndex = 33
        Me.picWaitingData.TabStop = False
        Me.picWaitingData.Visible = False
        Me.picWaitingData.WaitOnLoad = True
        '
        'lblSelectMarketsText
        '
        Me.lblSelectMarketsText.AutoSize = True
        Me.lblSelectMarketsText.Location = New System.Drawing.Point(6, 16)
        Me.lblSelectMarketsText.Name = "lblSelectMarketsText"
        Me.lblSelectMarketsText.Size = New System.Drawing.Size(385, 39)
        Me.lblSelectMarketsText.TabIndex = 6
        Me.lblSelectMarketsText.Text = "Click 'Show Available Markets' button in order to fetch all available markets."
        '
        'btnShowMarkets
        '
        Me.btnShowMarkets.Location = New System.Drawing.Point(117, 61)
        Me.btnShowMarkets.Name = "btnShowMarkets"
        Me.btnShowMarkets.Size = New System.Drawing.Size(168, 23)
        Me.btnShowMarkets.TabIndex = 8
        Me.btnShowMarkets.Text = "Show Available Markets"
        Me.btnShowMarkets.UseVisualStyleBackColor = True
        '
        'pnlAvailableMarkets
        '
        Me.pnlAvailableMarkets.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAvailableMarkets.AutoScroll = True
        Me.pnlAvailableMarkets.Location = New System.Drawing.Point(9, 90)
        Me.pnlAvailableMarkets.Name = "pnlAvailableMarkets"
        Me.pnlAvailableMarkets.Size = New System.Drawing.Size(386, 40)
        Me.pnlAvailableMarkets.TabIndex = 0
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_OK.Location = New System.Drawing.Point(262, 154)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 37
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(343, 154)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 38
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_AddMarket
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(433, 187)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_AddMarket"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Add New Market"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picWaitingData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents picWaitingData As System.Windows.Forms.PictureBox
    Friend WithEvents lblSelectMarketsText As System.Windows.Forms.Label
    Friend WithEvents btnShowMarkets As System.Windows.Forms.Button
    Friend WithEvents pnlAvailableMarkets As cntrl_PanleEx
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
