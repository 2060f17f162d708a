''' <summary>
''' Shows a dialog listing the companies that match a ticker passed to the constructor, and hands
''' back the row the user clicks. The constructor mirrors the layout for non-English use, sets the
''' translated captions and stores the ticker. The Load handler uses that ticker to query DB_Manager
''' and fill the list. A click stores the selected item, sets DialogResult to OK and closes the
''' form. The caller then reads SelectedLstvItem.
''' </summary>
Public Class frm_SelectCompany
    Private companyTicker As String
    Private selectedItem As ListViewItem


    ''' <summary>
    ''' Holds Nothing until a row has been clicked. The property has no declared type, so it returns
    ''' Object and callers must cast it.
    ''' </summary>
    Public ReadOnly Property SelectedLstvItem()
        Get
            Return selectedItem
        End Get
    End Property

    Public Sub New(ByVal companySymbol As String)
        Try
            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.

            SetCtrlDirection()
            SetCtrlText()

            companyTicker = companySymbol
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' Arabizing
    Private Sub SetCtrlDirection()
        Try
            ' Any language value other than "en" gets the right-to-left layout.
            If language = "en" Then
                '########## Normal
            Else
                '########## Arabic
                Me.RightToLeftLayout = True
                Me.RightToLeft = Windows.Forms.RightToLeft.Yes

                lstvSelectCompany.RightToLeftLayout = True
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub SetCtrlText()
        Try
            Text = cls_TextTranslation.ArabizingFormText("FrmSelectCompany_Text", 0)

            ' Only the first three columns get captions. The company id added as a fourth subitem
            ' in Load has none set here.
            lstvSelectCompany.Columns(0).Text = cls_TextTranslation.ArabizingFormText("FrmSelectCompany_CHSymbol", 1)
            lstvSelectCompany.Columns(1).Text = cls_TextTranslation.ArabizingFormText("FrmSelectCompany_CHName", 2)
            lstvSelectCompany.Columns(2).Text = cls_TextTranslation.ArabizingFormText("FrmSelectCompany_CHMarket", 3)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' Form
    Private Sub frmSelectCompany_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            lstvSelectCompany.Items.Clear()

            For Each rowCompany As DataRow In DB_Manager.CompanyInfoByTicker(companyTicker, "")
                Dim lstvItem As ListViewItem = lstvSelectCompany.Items.Add(rowCompany("temp_ticker"))

                If language = "en" Then
                    lstvItem.SubItems.Add(rowCompany("temp_company_name_e"))
                Else
                    lstvItem.SubItems.Add(rowCompany("temp_company_name_c"))
                End If

                lstvItem.SubItems.Add(DB_Manager.MarketAbrv(rowCompany("temp_market_id")))
                lstvItem.SubItems.Add(rowCompany("temp_company_id"))

                ' Keying the item by ticker lets it be found later through Items(ticker).
                lstvItem.Name = rowCompany("temp_ticker")
            Next
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub lstvSelectCompany_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstvSelectCompany.MouseClick
        Try
            ' If the click leaves nothing selected, the loop body never runs, so the dialog stays
            ' open.
            For Each sel As ListViewItem In lstvSelectCompany.SelectedItems
                selectedItem = sel

                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Next
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

End Class
