<%@ Page Language="C#" AutoEventWireup="false" Inherits="WebApplication1.Producer1" %>
<html>
<body>
<form id="Form1" runat="server">
<asp:HyperLink id="HyperLink1" runat="server" NavigateUrl="AdminHomePage.aspx" Text="Home" />
<h3><asp:Label id="lblMasters" runat="server" Text="Producers" /></h3>
<asp:DataGrid id="DataGrid1" runat="server" DataSource="<%# DsProducer1 %>" DataMember="Producer" DataKeyField="ProdID" AllowPaging="True">
<Columns>
<asp:EditCommandColumn EditText="Edit" UpdateText="Update" CancelText="Cancel" />
<asp:ButtonColumn Text="Delete" CommandName="Delete" />
</Columns>
</asp:DataGrid>
</form>
</body>
</html>
