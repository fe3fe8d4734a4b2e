<%@ Page Language="C#" AutoEventWireup="false" Inherits="WebApplication1.MyAccount" %>
<html>
<body>
<form id="Form1" runat="server">
<asp:HyperLink id="HyperLink1" runat="server" NavigateUrl="Search.WebForm1.aspx" Text="Search Movies" />
<p><asp:Label id="Label1" runat="server" Text="Customer ID" /> <asp:TextBox id="txtCustID" runat="server" />
<asp:RequiredFieldValidator id="RequiredFieldValidator1" runat="server" ControlToValidate="txtCustID" ErrorMessage="Enter your Customer ID" />
<asp:CustomValidator id="CustomValidator1" runat="server" ControlToValidate="txtCustID" />
<asp:Button id="btnGetData" runat="server" Text="Get Data" /></p>
<asp:DataGrid id="dgAccountDetails" runat="server" DataKeyField="OrderID">
<Columns>
<asp:ButtonColumn Text="Details" CommandName="Select" />
</Columns>
</asp:DataGrid>
<asp:DataGrid id="DataGrid1" runat="server" />
</form>
</body>
</html>
