' Shows a paged grid of records returned by a stored procedure, filtered by the session's account
' and the SGStatus property. On the first request the control runs the query, binds the grid and
' keeps the first result table in view state. Page changes rebind from that saved table instead of
' querying again. SGStatus must be set before Load runs for the filter to take effect.
Imports Pelravia.Bank

Partial Public Class UserControls_TradeFinanceSGGrid
    Inherits System.Web.UI.UserControl
    Private _sgStatus As String
    Private _systemId As Integer
    Public Property SGStatus() As String
        Get
            Return _sgStatus
        End Get
        Set(ByVal value As String)
            _sgStatus = value
        End Set
    End Property

    Public Property SystemId() As Integer
        Get
            Return _systemId
        End Get
        Set(ByVal value As Integer)
            _systemId = value
        End Set
    End Property
    Private _TradeFinanceType As String
    Public Property TradeFinanceType() As String
        Get
            Return _TradeFinanceType
        End Get
        Set(ByVal value As String)
            _TradeFinanceType = value
        End Set
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Only the first request queries the database; postbacks rely on the saved table, so
            ' LoadOngoingTasks must be called explicitly to refresh the data.
            If Not Page.IsPostBack Then
                LoadOngoingTasks()
            End If
        Catch ex As Exception
            ' Any exception raised while loading is shown to the user as a message instead of
            ' propagating.
            Pelravia.UserControls.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub LoadOngoingTasks()
        Dim options As AdDataAccessOptions
        Dim paramList As Dictionary(Of String, Object)
        Dim ds As DataSet
        options = New AdDataAccessOptions
        paramList = New Dictionary(Of String, Object)

        options.StoredProcedureName = "pr_hd_sg_GetSgList"
        options.StoredProcedureParamList = paramList
        paramList.Add("@AccountId", Session("HelpDesk_AccountId"))
        paramList.Add("@SGStatus", SGStatus)
        options.ConnectionInfo = New AdConnectionInfo(SessionHelper.BranchConnectionStringName)
        ds = AdDataAccessComponent.Execute(options)
        uxSGTaskGrid.DataSource = ds
        uxSGTaskGrid.DataBind()
        ' Paging rebinds from this table without another database call; it travels with the page
        ' on every postback.
        Me.ViewState.Add("SearchDataTable", ds.Tables(0))

    End Sub

    Protected Sub uxSGTaskGrid_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles uxSGTaskGrid.PageIndexChanging
        ' Setting PageIndex before DataBind makes the grid render the requested page, so
        ' NewPageIndex 2 shows the third page.
        uxSGTaskGrid.PageIndex = e.NewPageIndex
        uxSGTaskGrid.DataSource = Me.ViewState("SearchDataTable")
        uxSGTaskGrid.DataBind()
    End Sub
End Class
