Partial Public Class frm_Chart

    Private m_Properties As New ComponentsProperties.cls_ChartProperties()

    ''' <summary>
    ''' Builds the form, the objects that the data-load thread, the real-time packets and their locks
    ''' use, and the colour drop-downs of the context menus; the chart asks this form for its data.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        postLoadDataObject = New Object
        pushRealTimeDataObject = New Object
        addingNewPacketObject = New Object
        arrListDataPackets = New ArrayList
        m_DelPostLoadData = New DelegatePostLoadData(AddressOf PostLoadData)
        m_threadOnLoadData = New Threading.Thread(AddressOf onLoadData)
        TickerChartChartControl1.DataSourceManager = Me
        InitlblCompanyColors()
        InitLineColors()
        InitChartBackgroundColors()
    End Sub

    Public Property CompanyInterval() As ChartControl.cls_Globals.EnumIntervals
        Get
            Return m_CompanyInterval
        End Get
        Set(ByVal value As ChartControl.cls_Globals.EnumIntervals)
            m_CompanyInterval = value
        End Set
    End Property

    ''' <summary>
    ''' The chart's saved page block: the company, interval and period it shows. Setting it takes
    ''' those three back.
    ''' </summary>
    Public Property Properties() As ComponentsProperties.cls_ChartProperties
        Get
            m_Properties.CompanyID = m_CompanyID
            m_Properties.Interval = m_CompanyInterval
            m_Properties.Period = m_CompanyPeriod
            Return m_Properties
        End Get
        Set(ByVal value As ComponentsProperties.cls_ChartProperties)
            m_Properties = value
            m_CompanyID = value.CompanyID
            m_CompanyInterval = value.Interval
            m_CompanyPeriod = value.Period
        End Set
    End Property

    ''' <summary>The context menu's Symbol item: the company picked in frm_Search is loaded into this chart.</summary>
    Private Sub SymbolToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SymbolToolStripMenuItem.Click
        Try
            Using search As New frm_Search
                If search.ShowDialog(Me) <> DialogResult.OK Then Return
                m_CompanyID = search.selectedCompanyID
            End Using
            LoadData()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>Shows this chart's quotes in the data box when the data box is open.</summary>
    Private Sub RefreshDataBox()
        Try
            If cls_Globals.DataBoxScreen IsNot Nothing AndAlso Not cls_Globals.DataBoxScreen.IsDisposed Then
                cls_Globals.DataBoxScreen.RefreshDataEditorData(cls_Globals.DB_Manager.CompanyName(m_CompanyID), TickerChartChartControl1.ChartDataProvider)
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

End Class
