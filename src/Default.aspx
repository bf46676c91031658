<%@ Page Language="VB" %>
<%@ Register TagPrefix="uc" TagName="SGGrid" Src="~/TradeFinanceSGGrid.ascx" %>
<script runat="server">
    ' Example host page: gives the SG grid its account, connection-string name and status.
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Session("HelpDesk_AccountId") = Request.QueryString("account")
        Session("BranchConnectionStringName") = "Branch"
        uxSGGrid.SGStatus = Request.QueryString("status")
    End Sub
</script>
<html>
<head>
    <script src="node_modules/jquery/dist/jquery.min.js"></script>
    <script>var _sgpage = location.pathname + location.search + "&";</script>
</head>
<body>
    <form runat="server"><uc:SGGrid ID="uxSGGrid" runat="server" /></form>
</body>
</html>
