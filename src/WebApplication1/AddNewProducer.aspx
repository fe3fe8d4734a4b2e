<%@ Page Language="C#" AutoEventWireup="false" Inherits="WebApplication1.AddNewProducer" %>
<html>
<body>
<form id="Form1" runat="server">
<asp:HyperLink id="HyperLink1" runat="server" NavigateUrl="AdminHomePage.aspx" Text="Home" />
<h3><asp:Label id="lblMasters" runat="server" Text="Add New Producer" /></h3>
<asp:ValidationSummary id="ValidationSummary1" runat="server" />
<p><asp:Label id="Label1" runat="server" Text="Name" /> <asp:TextBox id="txtName" runat="server" />
<asp:RequiredFieldValidator id="RequiredFieldValidator1" runat="server" ControlToValidate="txtName" ErrorMessage="Enter the producer's name" Text="*" /></p>
<asp:Button id="CmdAddNewProducer" runat="server" Text="Add Producer" />
<asp:Label id="lblError" runat="server" Visible="False" />
</form>
</body>
</html>
