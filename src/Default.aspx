<%@ Page Language="vb" EnableEventValidation="false" %>
<%@ Register TagPrefix="uc" TagName="TradeFinanceGrid" Src="~/TradeFinanceGrid.ascx" %>
<script runat="server">
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        ' What a sign-in would have put in the session
        Session("HelpDesk_AccountId") = Request.QueryString("account")
        Pelravia.Bank.SessionHelper.BranchConnectionStringName = "Branch"
        uxGrid.LCStatus = Request.QueryString("status")
        uxGrid.IsImport = Request.QueryString("import") = "1"
    End Sub
</script>
<html>
<head>
    <script src="Scripts/jquery-1.10.2.min.js"></script>
    <script>var _page = "Default.aspx?view=detail";</script>
</head>
<body>
    <form runat="server">
        <uc:TradeFinanceGrid ID="uxGrid" runat="server" />
        Selected: <%= uxGrid.SystemId %>
    </form>
</body>
</html>
