<%@ Page Language="C#" AutoEventWireup="false" Inherits="WebApplication1.SignIn" %>
<html>
<body>
<form id="Form1" runat="server">
<p>Customer ID <asp:TextBox id="txtCustID" runat="server" />
<asp:Button id="CmdSignIn" runat="server" Text="Sign In" /></p>
<asp:Label id="lblError" runat="server" />
</form>
</body>
</html>
