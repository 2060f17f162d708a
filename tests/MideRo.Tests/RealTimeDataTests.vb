''' <summary>The chart's historical-price page (frm_Chart.parseURLdata) read from an answer in the form its patterns read.</summary>
Partial Public Class MideRoTests

    ''' <summary>Two daily items (Timestamp, Open, High, Low, Close, Value), then the given splits and dividends.</summary>
    Private Shared Function ParsedPage(ByVal isIndex As Boolean, ByVal splits As String) As Double()()
        ' Creates the registry only when no test has yet, so a setting a caller changed
        ' beforehand, as the index test does, is kept.
        If cls_Globals.RegistryManger Is Nothing Then cls_Globals.RegistryManger = New cls_Registry
        Dim page As String = "<SunGardDataHistPrice>" &
            "<HistPriceItem><Timestamp>2024-03-01</Timestamp><Open>20</Open><High>24</High><Low>18</Low><Close>22</Close><Value>1000</Value></HistPriceItem>" &
            "<HistPriceItem><Timestamp>2024-03-05</Timestamp><Open>11</Open><High>12</High><Low>10</Low><Close>11.5</Close><Value>3000</Value></HistPriceItem>" &
            "</SunGardDataHistPrice>" & splits
        Using chart As New frm_Chart
            ' parseURLdata is a non-public instance method, so it is called through reflection,
            ' with the Daily interval passed as its number in text.
            Return GetType(frm_Chart).GetMethod("parseURLdata", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(chart, {page, CStr(CInt(ChartControl.cls_Globals.EnumIntervals.Daily)), isIndex})
        End Using
    End Function

    <Fact>
    Public Sub TheHistoricalPricePageOfAnIndexIsReadWithTheValueOfSharesAsVolume()
        If cls_Globals.RegistryManger Is Nothing Then cls_Globals.RegistryManger = New cls_Registry
        ' The setting is saved here and restored in Finally, so the other tests sharing the
        ' registry see it unchanged even when the assertion fails.
        Dim before As String = cls_Globals.RegistryManger.UseValueOfSharesInCalculatingVolume
        cls_Globals.RegistryManger.UseValueOfSharesInCalculatingVolume = "True"
        Try
            Assert.Equal({1000.0, 3000.0}, ParsedPage(True, "")(1))
        Finally
            cls_Globals.RegistryManger.UseValueOfSharesInCalculatingVolume = before
        End Try
    End Sub

    <Fact>
    Public Sub TheHistoricalPricePageIsAdjustedForASplit()
        ' The split of 2 on 2024-03-04 falls between the two items, so only the first one is
        ' adjusted.
        Dim bars As Double()() = ParsedPage(False, "<SplitsDividents><SplitsDivident Value=""2"">2024-03-04</SplitsDivident></SplitsDividents>")
        ' The first volume doubles (1000 × 2) and the second stays 3000.
        Assert.Equal({2000.0, 3000.0}, bars(1))
        ' The first open halves (20 / 2 = 10) and the second stays 11.
        Assert.Equal({10.0, 11.0}, bars(2))
        Assert.Equal({11.0, 11.5}, bars(5))
    End Sub

End Class
