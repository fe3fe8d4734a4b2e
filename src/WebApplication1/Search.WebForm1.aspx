<%@ Page Language="C#" AutoEventWireup="false" Inherits="WebApplication1.Search" %>
<html>
<body>
<form id="Form1" runat="server">
<asp:HyperLink id="HyperLink1" runat="server" NavigateUrl="SignIn.aspx" Text="Sign in" />
<asp:HyperLink id="HyperLink2" runat="server" NavigateUrl="MyAccount.aspx" Text="My Account" />
<p>Card No <asp:Label id="lblCCNo" runat="server" /> Valid up to <asp:Label id="lblValidUpTo" runat="server" /></p>
<p><asp:DropDownList id="lstSearch" runat="server">
<asp:ListItem>Actor</asp:ListItem>
<asp:ListItem>Director</asp:ListItem>
<asp:ListItem>Producer</asp:ListItem>
<asp:ListItem>Movie</asp:ListItem>
</asp:DropDownList>
<asp:TextBox id="txtSearch" runat="server" />
<asp:Button id="CmdSearch" runat="server" Text="Search" />
<asp:Button id="CmdShowAllRecords" runat="server" Text="Show All Records" />
<asp:Button id="Button3" runat="server" Text="Clear" /></p>
<p><asp:Label id="LblSelectMovies" runat="server" Text="Select the movies for your cart" /></p>
<asp:DataGrid id="DataGrid1" runat="server" AllowPaging="True">
<Columns>
<asp:ButtonColumn Text="Add to Cart" CommandName="AddToCart" />
</Columns>
</asp:DataGrid>
<asp:DataGrid id="DataGrid3" runat="server" AutoGenerateColumns="False">
<Columns>
<asp:EditCommandColumn EditText="Edit" UpdateText="Update" CancelText="Cancel" />
<asp:ButtonColumn Text="Remove" CommandName="Delete" />
<asp:BoundColumn DataField="MovId" HeaderText="MovId" ReadOnly="True" />
<asp:BoundColumn DataField="Movie" HeaderText="Movie" ReadOnly="True" />
<asp:BoundColumn DataField="VideoId" HeaderText="VideoId" ReadOnly="True" />
<asp:BoundColumn DataField="Format" HeaderText="Format" ReadOnly="True" />
<asp:BoundColumn DataField="Price" HeaderText="Price" ReadOnly="True" />
<asp:BoundColumn DataField="Quantity" HeaderText="Quantity" />
</Columns>
</asp:DataGrid>
<p><asp:Label id="Label2" runat="server" /></p>
<asp:Button id="CmdPlaceOrder" runat="server" Text="Place Order" />
</form>
</body>
</html>
