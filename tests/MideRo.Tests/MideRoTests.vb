''' <summary>
''' The program (MideRo) on a flat database and a registry in a temp folder: the program's folders (cls_Globals' paths
''' under the start-up folder) and Mono's registry store are pointed there before anything is read.
''' </summary>
Public Class MideRoTests

    Private Shared ReadOnly Root As String = IO.Path.Combine(IO.Path.GetTempPath(), "MideRo.Tests." & Guid.NewGuid().ToString("N"))

    Shared Sub New()
        GetType(Object).Assembly.GetType("Microsoft.Win32.KeyHandler").GetField("user_store", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, Root & "/registry")
        Dim app As String = cls_Globals.pathTickerChart
        For Each field As FieldInfo In GetType(cls_Globals).GetFields(BindingFlags.Static Or BindingFlags.NonPublic)
            Dim value As String = TryCast(field.GetValue(Nothing), String)
            If Not field.IsLiteral AndAlso value IsNot Nothing AndAlso value.StartsWith(app) Then field.SetValue(Nothing, Root & value.Substring(app.Length))
        Next
        IO.Directory.CreateDirectory(Root & "/Resources")
        IO.File.Copy(AppDomain.CurrentDomain.BaseDirectory & "/Resources/_FlatFiles_.zip", Root & "/Resources/_FlatFiles_.zip")
    End Sub

    ''' <summary>Points the program at a new, empty flat database and returns the folder it used before.</summary>
    Private Shared Function UseOwnDatabase() As String
        UseOwnDatabase = cls_Globals.flatDBPath
        cls_Globals.flatDBPath = Root & "/DB" & Guid.NewGuid().ToString("N") & "/"
    End Function

    ''' <summary>Answers the first-start dialogs as a user does: English in the language choice, Cancel in the PIN login.</summary>
    Private Shared Function AnswerDialogs() As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each form As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If TypeOf form Is frm_DefaultLanguage Then DirectCast(form, frm_DefaultLanguage).btnOK.PerformClick()
                                       If TypeOf form Is frm_Login Then DirectCast(form, frm_Login).btnCancel.PerformClick()
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>Starts the main window as the program does: the form's default instance (My.Forms), which the other windows reach.</summary>
    Private Shared Function StartMain() As frm_Main
        Dim main As frm_Main = Global.MideRo.My.MyProject.Forms.frm_Main
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>
    ''' Closes the window as the user does. The single-instance mutex is freed for the next start and an unowned one
    ''' put in its place, so the close handler's release fails (logged) before its Environment.Exit.
    ''' </summary>
    Private Shared Sub CloseMain(ByVal main As frm_Main)
        Dim field As FieldInfo = GetType(frm_Main).GetField("myRunningApplication", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim mutex As Threading.Mutex = field.GetValue(main)
        mutex.ReleaseMutex()
        mutex.Close()
        field.SetValue(main, New Threading.Mutex())
        main.Close()
        Application.DoEvents()
    End Sub

    ''' <summary>A market as an imported market file holds it: ten lines in a folder of its own, scrambled like the flat database (the last two: it has intraday data).</summary>
    Private Shared Function MarketFolder(ByVal id As String, ByVal abrv As String, Optional ByVal intraday As Boolean = False) As String
        Dim folder As String = IO.Path.Combine(Root, "import" & id)
        IO.Directory.CreateDirectory(folder)
        Dim flat As New cls_FlatDB
        Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes(Join({id, abrv, abrv & " c", abrv & " market", "", "", "", "", CStr(intraday), CStr(intraday)}, vbCrLf))
        flat.EncryptDecryptData(bytes)
        IO.File.WriteAllBytes(IO.Path.Combine(folder, flat.MD5("DBmarket")), bytes)
        Return folder
    End Function

    <Fact>
    Public Sub MainWindowListsTheChosenMarketsCompaniesAndRestoresItsLayout()
        Using AnswerDialogs()
            cls_Globals.RegistryManger = New cls_Registry
            cls_Globals.DB_Manager = New cls_DatabaseOperation
            Assert.True(IO.Directory.Exists(cls_Globals.flatDBPath))
            Assert.Equal("1", cls_Globals.DB_Manager.ImportMarket(MarketFolder("1", "AAA")))
            Assert.Equal("2", cls_Globals.DB_Manager.ImportMarket(MarketFolder("2", "BBB")))
            cls_Globals.DB_Manager.InsertCompany(Join({"11|0|ALF|1|Alpha|Alpha|5|N|Y", "12|0|BET|1|Beta|Beta|5|N|Y", "21|0|GAM|2|Gamma|Gamma|6|N|Y"}, vbNewLine))
            cls_Globals.RegistryManger.SelectedWatchList = "1"

            Dim main As frm_Main = StartMain()
            Assert.Equal("en", cls_Globals.RegistryManger.TickerChartLanguage)
            Assert.True(main.Visible)
            Assert.Equal({"AAA market", "BBB market"}, main.cmboMarkets.Items.Cast(Of DataRowView).Select(Function(r) CStr(r(1))).ToArray())
            Assert.Equal({"11", "12"}, Enumerable.Range(0, main.IGrid1.Rows.Count).Select(Function(i) CStr(main.IGrid1.Rows(i).Cells("ID").Value)).ToArray())
            Assert.Equal({"ALF", "Alpha"}, {main.IGrid1.Rows(0).Cells("Symbol").Value, main.IGrid1.Rows(0).Cells("Quotes").Value})
            Assert.False(main.dockIndicators.IsOpen)
            ' The companies grid's column defaults, one row a column, accepted as the baseline.
            Dim columns As Data.DataSet = Field(main, "m_dsColumns")
            Assert.Equal({"Quotes", "TrendChart", "News", "Announcements", "Fundamentals"}, columns.Tables("Display").Rows.Cast(Of Data.DataRow).Select(Function(r) CStr(r("colName"))))
            Assert.False(columns.HasChanges())

            main.dockIndicators.Open()
            main.Size = New Drawing.Size(1000, 700)
            CloseMain(main)

            main = StartMain()
            Assert.True(main.dockIndicators.IsOpen)
            Assert.Equal(New Drawing.Size(1000, 700), main.Size)
            Assert.Equal({"11", "12"}, Enumerable.Range(0, main.IGrid1.Rows.Count).Select(Function(i) CStr(main.IGrid1.Rows(i).Cells("ID").Value)).ToArray())
            CloseMain(main)
        End Using
    End Sub

    <Fact>
    Public Sub RegistryValuesAreWrittenAndReadBack()
        Dim registry As New cls_Registry
        registry.MainWidth = "1234"
        registry.ChartCenterPort = 61300
        Assert.Equal("1234", New cls_Registry().MainWidth)
        Assert.Equal(61300, New cls_Registry().ChartCenterPort)
        Assert.Equal("1234", Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings", "MainWidth", ""))
    End Sub

    <Fact>
    Public Sub EveryFormIsCreated()
        If cls_Globals.RegistryManger Is Nothing Then cls_Globals.RegistryManger = New cls_Registry
        If cls_Globals.DB_Manager Is Nothing Then cls_Globals.DB_Manager = New cls_DatabaseOperation
        Dim failed As New List(Of String)
        For Each type As Type In GetType(frm_Main).Assembly.GetTypes().Where(Function(t) GetType(Form).IsAssignableFrom(t) AndAlso t IsNot GetType(frm_Main))
            Try
                Dim constructor As ConstructorInfo = type.GetConstructors(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)(0)
                Dim args() As Object = constructor.GetParameters().Select(Function(p) If(p.ParameterType Is GetType(String), "1", If(p.ParameterType.IsValueType, Activator.CreateInstance(p.ParameterType), Nothing))).ToArray()
                DirectCast(constructor.Invoke(args), Form).Dispose()
            Catch ex As Exception
                failed.Add(type.Name & ": " & ex.GetBaseException().Message)
            End Try
        Next
        Assert.Empty(failed)
    End Sub

End Class
