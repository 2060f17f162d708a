' Imports a zipped data archive and shows its progress in this dialog. The constructor stores the
' archive path, and Load starts StartProcess on a thread-pool thread. StartProcess extracts the
' archive into a new folder, then calls ImportData to run the DB_Manager imports in a fixed order,
' and finally refreshes the main form. All control changes made by the worker go through Me.Invoke
' with updateDelegate. UpdateControlValue therefore runs on the UI thread and turns control and
' attribute name strings into property writes. StartProcess ends by enabling btnOK whatever the
' outcome.
Option Explicit On

Imports Microsoft.VisualBasic.Strings
Imports System.Management

Public Class frm_ImportFromFile
    ''' <summary>
    ''' Set once in the constructor and read later by the worker thread in StartProcess.
    ''' </summary>
    Private m_ZippedFilePath As String = ""
    ''' <summary>
    ''' Built fresh for each run in StartProcess, and also the directory removed during clean up.
    ''' </summary>
    Private m_ExtractedFile As String = ""
    ''' <summary>
    ''' The archive path must be stored here, before the Load event starts the worker. Any exception
    ''' is logged rather than raised to the caller.
    ''' </summary>
    Sub New(ByVal zippedFilePath As String)
        Try
            ' This call is required by the Windows Form Designer.
            InitializeComponent()
            m_ZippedFilePath = zippedFilePath
            ' Add any initialization after the InitializeComponent() call.
            SetCtrlDirection()
            SetCtrlText()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' For any language value other than "en", mirrors the form and the progress bar to a
    ''' right-to-left layout.
    ''' </summary>
    Private Sub SetCtrlDirection()
        Try
            If language = "en" Then
                Exit Sub
            End If
            Me.RightToLeftLayout = True
            Me.RightToLeft = Windows.Forms.RightToLeft.Yes
            ProgressBar1.RightToLeftLayout = True

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    Private Sub SetCtrlText()
        Try
            Me.Text = ArabizingFormText("Importing Data ....", 0)
            Me.btnOK.Text = ArabizingFormText("&OK", 1)
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

#Region "Initialization of Control Delegate"
    Private Delegate Sub DelegateStartProcess()
    Private Delegate Sub DelegateUpdateControlValue(ByVal ctrl As String, ByVal attr As String, ByVal value As String)
    ''' <summary>
    ''' A single delegate instance is created per form and reused by every Me.Invoke call below.
    ''' </summary>
    Private updateDelegate As New DelegateUpdateControlValue(AddressOf UpdateControlValue)

#End Region
    Private Sub frm_ImportFromFile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' BeginInvoke runs StartProcess on a thread-pool thread so Load returns at once and
            ' the form can paint. No EndInvoke is called, so StartProcess must catch its own
            ' exceptions.
            Dim call_StartProcess As DelegateStartProcess = AddressOf Me.StartProcess
            call_StartProcess.BeginInvoke(Nothing, Nothing)
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    Private Sub StartProcess()
        Try
            ' Me.Invoke blocks the worker until the UI thread has applied the change, so the
            ' status updates appear in the order they are issued.
            Me.Invoke(updateDelegate, New Object() {"ProgressBar1", "Enabled", "True"})
            Me.Invoke(updateDelegate, New Object() {"ProgressBar1", "Style", "Marquee"})
            '/ Start working
            Me.Invoke(updateDelegate, New Object() {"ProgressBar1", "Enabled", "True"})
            Me.Invoke(updateDelegate, New Object() {"ProgressBar1", "Style", "Marquee"})
            Me.Invoke(updateDelegate, New Object() {"lblStatus", "Text", ArabizingFormText("Extracting Database archive is in progress..", 2)})
            '/ (2) Start extracting database
            m_ExtractedFile = pathTickerChart & "\" & System.Guid.NewGuid.ToString
            If ExtractArchive(m_ZippedFilePath, m_ExtractedFile) = False Then
                Me.Invoke(updateDelegate, New Object() {"lblStatus", "Text", ArabizingFormText("Extracting Database archive is failed", 6)})
                ' Skips the import and clean up, but still reaches Done so the OK button is
                ' enabled.
                GoTo Done
            End If
            '/ (3) Extract Database archive successfully
            Me.Invoke(updateDelegate, New Object() {"ProgressBar1", "Style", "Marquee"})
            Dim ImportResult As String = ImportData(m_ExtractedFile)
            ' ImportData returns "" on any failure. Otherwise it returns the market value from
            ' DB_Manager.ImportMarket.
            If ImportResult = "" Then
                Me.Invoke(updateDelegate, New Object() {"lblStatus", "Text", ArabizingFormText("Import data is failed", 19)})
            Else
                '/ (4) Show message  ImportData successfully
                Me.Invoke(updateDelegate, New Object() {"lblStatus", "Text", ArabizingFormText("Import data is successful", 18)})
                ' Hands the imported market to UpdateControlValue, which refills and selects it on
                ' the main form from the UI thread.
                Me.Invoke(updateDelegate, New Object() {"Main_Form", "UpdateMarketList", ImportResult})
                '/ (5) Update Market Datatable and TreeMarket
                If LiveClient IsNot Nothing Then LiveClient.GetSubscribedMarkets()
                '/ (6) Delete Temp directory
                Try
                    ' Clean up runs only after a successful import. Its errors are swallowed so
                    ' the final success message is still shown.
                    Me.Invoke(updateDelegate, New Object() {"lblStatus", "Text", ArabizingFormText("Clean Up...", 4)})
                    If System.IO.Directory.Exists(m_ExtractedFile) Then
                        System.IO.Directory.Delete(m_ExtractedFile, True)
                    End If
                Catch ex As Exception

                End Try
                Me.Invoke(updateDelegate, New Object() {"lblStatus", "Text", ArabizingFormText("Import of historical data was completed successfully", 5)})
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
Done:
        ' Reached after success, after an extraction failure through GoTo, and after a caught
        ' exception, so the dialog can always be closed.
        Me.Invoke(updateDelegate, New Object() {"btnOK", "Enabled", "True"})
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the Market, Company, Category, Split and Data imports in that order on the extracted
    ''' directory. Any failed step throws to the single Catch, which logs the error and falls
    ''' through to return "". The Finally block resets DataBaseStatus to "False" on every exit,
    ''' including the successful Return.
    ''' </summary>
    Private Function ImportData(ByVal flatDBDirectoryPath As String) As String
        Try
            Dim ImportedMarket As String
            Dim Importedcategory As Boolean
            Dim ImportedCompany As Boolean
            Dim ImportedSplit As Boolean
            Dim ImportedData As Boolean

            ' DataBaseStatus reads "True" only while this import is running.
            RegistryManger.DataBaseStatus = "True"
            '/ (1) import Market
            Me.Invoke(updateDelegate, New Object() {"ProgressBar1", "Enabled", "True"})
            Me.Invoke(updateDelegate, New Object() {"ProgressBar1", "Style", "Marquee"})
            Me.Invoke(updateDelegate, New Object() {"ProgressBar1", "Style", "Marquee"})
            Me.Invoke(updateDelegate, New Object() {"lblStatus", "Text", ArabizingFormText("Importing Market is in progress ...", 17)})
            ImportedMarket = DB_Manager.ImportMarket(flatDBDirectoryPath)
            If ImportedMarket = "" Then Throw New Exception("Importing Market is failed")
            '/ (2)import Company
            Me.Invoke(updateDelegate, New Object() {"ProgressBar1", "Style", "Marquee"})
            ImportedCompany = DB_Manager.ImportCompany(flatDBDirectoryPath)
            If ImportedCompany = False Then Throw New Exception("Importing Company is failed")
            '/ (3)import Category
            Me.Invoke(updateDelegate, New Object() {"ProgressBar1", "Style", "Marquee"})
            Importedcategory = DB_Manager.ImportCategory(flatDBDirectoryPath)
            If Importedcategory = False Then Throw New Exception("Importing Category is failed")
            '/ (4)import Split
            Me.Invoke(updateDelegate, New Object() {"ProgressBar1", "Style", "Marquee"})
            ImportedSplit = DB_Manager.ImportSplit(flatDBDirectoryPath)
            If ImportedSplit = False Then Throw New Exception("Importing Split is failed")
            '/ (5)import Data
            Me.Invoke(updateDelegate, New Object() {"ProgressBar1", "Style", "Marquee"})
            ImportedData = DB_Manager.ImportData(flatDBDirectoryPath)
            If ImportedData = False Then Throw New Exception("Importing Data is failed")
            '/ (5)import finished
            Me.Invoke(updateDelegate, New Object() {"ProgressBar1", "Style", "Marquee"})
            ' This market string is what the main form later selects in its markets combo.
            Return ImportedMarket
        Catch ex As Exception
            ErrorLog(ex)
        Finally
            RegistryManger.DataBaseStatus = "False"
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Dispatches first by control name, then by attribute name. Unknown names change nothing.
    ''' Values arrive as strings and are converted to the property's type on assignment; for
    ''' example, "True" becomes a Boolean for Enabled. A string that cannot be converted throws, and
    ''' the error is logged.
    ''' </summary>
    Private Sub UpdateControlValue(ByVal ctrl As String, ByVal attr As String, ByVal value As String)
        Try
            Select Case ctrl
                Case "ProgressBar1"
                    Select Case attr
                        Case "Maximum"
                            ProgressBar1.Maximum = value
                        Case "Minimum"
                            ProgressBar1.Minimum = value
                        Case "Value"
                            ProgressBar1.Value = value
                        Case "Visible"
                            ProgressBar1.Visible = value
                        Case "Style"
                            ' Only "Marquee" and "Blocks" are recognised. Any other style string
                            ' is ignored.
                            Select Case value
                                Case "Marquee"
                                    ProgressBar1.Style = Windows.Forms.ProgressBarStyle.Marquee
                                Case "Blocks"
                                    ProgressBar1.Style = Windows.Forms.ProgressBarStyle.Blocks
                            End Select
                    End Select
                Case "lblStatus"
                    Select Case attr
                        Case "Text"
                            lblStatus.Text = value
                    End Select
                Case "btnOK"
                    Select Case attr
                        Case "Enabled"
                            btnOK.Enabled = value
                    End Select
                Case "Main_Form"
                    Select Case attr
                        Case "UpdateMarketList"
                            ' The lists are refilled first so the imported market exists in the
                            ' combo before it is selected.
                            frm_Main.FillMarketsAndWatchLists()
                            frm_Main.cmboMarkets.SelectedValue = value
                            ' The combo raises no change when the refill already selected this market (the first one).
                            frm_Main.FillCompaniesGrid(value)
                    End Select
            End Select
            ' Lets the UI thread process pending messages, such as repaints, before the blocked
            ' worker continues.
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

End Class
