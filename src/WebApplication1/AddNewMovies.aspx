<%@ Page Language="C#" AutoEventWireup="false" Inherits="WebApplication1.AddNewMovies" %>
<html>
<body>
<form id="Form1" runat="server">
<asp:HyperLink id="HyperLink1" runat="server" NavigateUrl="AdminHomePage.aspx" Text="Home" />
<h3><asp:Label id="lblMasters" runat="server" Text="Add New Movie" /></h3>
<asp:ValidationSummary id="ValidationSummary1" runat="server" />
<p>Movie <asp:TextBox id="txtMovie" runat="server" />
<asp:RequiredFieldValidator id="RequiredFieldValidator1" runat="server" ControlToValidate="txtMovie" ErrorMessage="Enter the movie title" Text="*" /></p>
<p>Director <asp:DropDownList id="cmbDirector" runat="server" DataSource="<%# DsDirector_New21 %>" DataMember="Director" DataTextField="Director" DataValueField="DirID" /></p>
<p>Producer <asp:DropDownList id="cmbProducer" runat="server" /></p>
<p>Duration <asp:TextBox id="txtDuration" runat="server" /></p>
<p>Description <asp:TextBox id="txtDesc" runat="server" /></p>
<p>Category <asp:TextBox id="txtCat" runat="server" /></p>
<p>Release Year <asp:TextBox id="txtRelYear" runat="server" /></p>
<asp:Button id="CmdAddNewMovies" runat="server" Text="Add Movie" />
<asp:Label id="Label8" runat="server" Visible="False" />
</form>
</body>
</html>
