<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AddMarketUpdator
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_AddMarketUpdator))
		Me.lblStatus = New System.Windows.Forms.Label()
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.btnOK = New System.Windows.Forms.Button()
		Me.picError = New System.Windows.Forms.PictureBox()
		Me.picOK = New System.Windows.Forms.PictureBox()
		Me.PictureBox1 = New System.Windows.Forms.PictureBox()
		CType(Me.picError, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picOK, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'lblStatus
		'
		Me.lblStatus.AutoSize = True
		Me.lblStatus.Location = New System.Drawing.Point(22, 60)
		Me.lblStatus.Name = "lblStatus"
		Me.lblStatus.Size = New System.Drawing.Size(25, 13)
		Me.lblStatus.TabIndex = 0
		Me.lblStatus.Text = ""
		Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Location = New System.Drawing.Point(22, 78)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(285, 16)
		Me.ProgressBar1.Step = 1
		Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
		Me.ProgressBar1.TabIndex = 1
		'
		'Timer1
		'
		Me.Timer1.Enabled = True
		Me.Timer1.Interval = 200
		'
		'btnOK
		'
		Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnOK.Location = New System.Drawing.Point(127, 100)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(75, 23)
		Me.btnOK.TabIndex = 0
		Me.btnOK.Text = "OK"
		Me.btnOK.UseVisualStyleBackColor = True
		'
		'picError
		'
		Me.picError.Image = CType(resources.GetObject("picError.Image"), System.Drawing.Image)
		Me.picError.Location = New System.Drawing.Point(142, 0)
		Me.picError.Name = "picError"
		Me.picError.Size = New System.Drawing.Size(48, 50)
		Me.picError.TabIndex = 4
		Me.picError.TabStop = False
		Me.picError.Visible = False
		'
		'picOK
		'
		Me.picOK.Image = CType(resources.GetObject("picOK.Image"), System.Drawing.Image)
		Me.picOK.Location = New System.Drawing.Point(145, 0)
		Me.picOK.Name = "picOK"
		Me.picOK.Size = New System.Drawing.Size(48, 50)
		Me.picOK.TabIndex = 5
		Me.picOK.TabStop = False
		Me.picOK.Visible = False
		'
		'PictureBox1
		'
		Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
		Me.PictureBox1.Location = New System.Drawing.Point(36, 12)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(264, 31)
		Me.PictureBox1.TabIndex = 6
		Me.PictureBox1.TabStop = False
		'
		'frm_ImportStart
		'
		Me.AcceptButton = Me.btnOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.btnOK
		Me.ClientSize = New System.Drawing.Size(334, 132)
		Me.Controls.Add(Me.picOK)
		Me.Controls.Add(Me.picError)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.ProgressBar1)
		Me.Controls.Add(Me.lblStatus)
		Me.Controls.Add(Me.PictureBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frm_ImportStart"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Ticker Chart: Insert Market"
		CType(Me.picError, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picOK, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents lblStatus As System.Windows.Forms.Label
	Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents picError As System.Windows.Forms.PictureBox
	Friend WithEvents picOK As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
