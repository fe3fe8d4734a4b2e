<%@ Page Language="C#" AutoEventWireup="false" Inherits="WebApplication1.AddNewVideo" %>
<html>
<body>
<form id="Form1" runat="server">
<asp:HyperLink id="HyperLink1" runat="server" NavigateUrl="AdminHomePage.aspx" Text="Home" />
<h3><asp:Label id="lblMasters" runat="server" Text="Add New Video" /></h3>
<p><asp:Label id="Label3" runat="server" Text="Movie" /> <asp:DropDownList id="cmbMovie" runat="server" /></p>
<p><asp:Label id="Label4" runat="server" Text="Format" /> <asp:TextBox id="txtFormat" runat="server" /></p>
<p><asp:Label id="Label5" runat="server" Text="Price" /> <asp:TextBox id="txtPrice" runat="server" />
<asp:CompareValidator id="CompareValidator1" runat="server" ControlToValidate="txtPrice" Operator="DataTypeCheck" Type="Currency" ErrorMessage="Enter a price" /></p>
<asp:Button id="CmdAddNewVideo" runat="server" Text="Add Video" />
<asp:Label id="lblError" runat="server" Visible="False" />
</form>
</body>
</html>
