' Downloads market data from the link given to the constructor into a temporary file, showing
' progress, and then passes that file to frm_ImportFromFile. Loading the form starts the download,
' and cls_Download's events drive the rest of the UI. The progress and status events update the
' label and the bar. ErrorOccured sets isErrorOccured and shows an error state, and Completed
' reads that flag to either report the failure or open the import dialog. This means ErrorOccured
' must be raised before Completed for a failed download to take the error path.
Imports RalreVel.TickerForm

Friend Class frm_AddMarketUpdator
	''' <summary>
	''' Declared WithEvents so the myDownload_* handlers receive its events; StartUpdate replaces it
	''' with a new instance each run.
	''' </summary>
	Private WithEvents myDownload As cls_Download
	Private m_DownloadLink As String = ""
	Private m_TmpZippedFile As String = ""
	Private isErrorOccured As Boolean = False

	Public Sub New(ByVal downloadLink As String)

		' This call is required by the designer.
		Try
			InitializeComponent()

			' Add any initialization after the InitializeComponent() call.
			m_DownloadLink = downloadLink
			SetCtrlDirection()
			SetCtrlText()

		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub

	Private Sub SetCtrlDirection()
		Try
			' English keeps the designed layout; any other language mirrors the form and progress
			' bar right-to-left.
			If language = "en" Then Return

			Me.RightToLeftLayout = True
			Me.RightToLeft = RightToLeft.Yes
			Me.ProgressBar1.RightToLeftLayout = True
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub

	Private Sub SetCtrlText()
		Try
			Me.Text = ArabizingFormText("Update market data", 0)
      Me.btnOK.Text = ArabizingFormText("Cancel", 1)
      Me.lblStatus.TextAlign = ContentAlignment.MiddleLeft

		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub

	Private Sub frm_DataUpdater_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			StartUpdate()
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub

	Private Sub StartUpdate()
		Try
			' Showing the form and pumping messages makes the dialog visible before the download
			' call, since this runs from Load.
			Me.Show()
			System.Windows.Forms.Application.DoEvents()

			Me.lblStatus.Text = ""
			Me.PictureBox1.Visible = True

			Me.picOK.Visible = False
			Me.ProgressBar1.Visible = True
			ProgressBar1.Value = 0
			btnOK.Enabled = False
			' Reset so an error from an earlier run cannot send Completed down the error path.
			isErrorOccured = False

			myDownload = New cls_Download()

      ' A new GUID gives each run a distinct file name under pathTickerChart.
      m_TmpZippedFile = pathTickerChart & "\" & Guid.NewGuid.ToString
			myDownload.DownloadFile(m_DownloadLink, m_TmpZippedFile, True)

		Catch ex As Exception
			ErrorLog(ex)
			' Re-enables the button so the user can still close the dialog if starting the
			' download failed.
			Me.btnOK.Enabled = True
		End Try
	End Sub

	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		Try
			Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub

	Private Sub myDownload_Completed() Handles myDownload.Completed
		Try
			' This depends on ErrorOccured having already set the flag for the same download.
			If isErrorOccured Then
				Me.lblStatus.Text = ArabizingFormText("An error has occured during update market data.", 8)
				Me.btnOK.Enabled = True
			Else
				Dim frm As New frm_ImportFromFile(m_TmpZippedFile)
				' The import dialog is modal, so the import finishes before this dialog closes
				' with OK.
				frm.ShowDialog(Me)
				Me.DialogResult = System.Windows.Forms.DialogResult.OK
			End If

		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub
	Private Sub myDownload_DownloadingProgress(ByVal downloadingPercent As Integer, ByVal porcessedSize As Integer, ByVal fileSize As Integer) Handles myDownload.DownloadingProgress
		Try
			' Sizes are shown as rounded KB, so 51200 of 102400 bytes displays as 50 of 100.
			Me.lblStatus.Text = ArabizingFormText("Downloading: ", 2) & "(" & ArabizingFormText(" KB", 3) & " " & CInt(porcessedSize / 1024) & " " & ArabizingFormText("of", 4) & " " & CInt(fileSize / 1024) & " " & ArabizingFormText(" KB)", 5)
			Me.ProgressBar1.Value = downloadingPercent
			System.Windows.Forms.Application.DoEvents()
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub
	Private Sub myDownload_ErrorOccured() Handles myDownload.ErrorOccured
		Try
			' Completed reads this flag to choose between the error message and the import.
			isErrorOccured = True
			Me.lblStatus.Text = ArabizingFormText("An error has occured during update market data.", 8)
			Me.PictureBox1.Visible = True
			Me.ProgressBar1.Visible = False
			Me.picError.Visible = True
			Me.btnOK.Enabled = True

			System.Windows.Forms.Application.DoEvents()
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub
	Private Sub myDownload_StatusChanged(ByVal statusText As String) Handles myDownload.StatusChanged
		Try
			Me.lblStatus.Text = statusText
			System.Windows.Forms.Application.DoEvents()
		Catch ex As Exception
			ErrorLog(ex)
		End Try
	End Sub

End Class
