<%@ Page Language="C#" AutoEventWireup="false" Inherits="WebApplication1.ShowReports" %>
<html>
<body>
<form id="Form1" runat="server">
<a href="AdminHomePage.aspx">Home</a>
<p><asp:Button id="CmdSalesReport" runat="server" Text="Sales Report" />
<asp:Button id="CmdMoviesInDemand" runat="server" Text="Movies in Demand" />
<asp:Button id="CmdFrequentCustDetails" runat="server" Text="Frequent Customers" /></p>
<asp:DataGrid id="dgAccountDetails" runat="server" AllowPaging="True" />
</form>
</body>
</html>
