<%@ Page Language="C#" AutoEventWireup="false" Inherits="WebApplication1.AdminHomePage" %>
<html>
<body>
<asp:Label id="lblMasters" runat="server" Text="Staff pages" />
<asp:Panel id="Panel1" runat="server">
<asp:HyperLink id="HyperLink1" runat="server" NavigateUrl="AddNewMovies.aspx" Text="Add Movie" /><br />
<asp:HyperLink id="HyperLink2" runat="server" NavigateUrl="AddNewProducer.aspx" Text="Add Producer" /><br />
<asp:HyperLink id="HyperLink3" runat="server" NavigateUrl="AddNewVideo.aspx" Text="Add Video" /><br />
<asp:HyperLink id="HyperLink4" runat="server" NavigateUrl="Producer1.aspx" Text="Producers" /><br />
<asp:HyperLink id="HyperLink5" runat="server" NavigateUrl="ShowReports.aspx" Text="Reports" /><br />
<asp:HyperLink id="HyperLink7" runat="server" NavigateUrl="Search.WebForm1.aspx" Text="Search Movies" /><br />
<asp:HyperLink id="HyperLink8" runat="server" NavigateUrl="MyAccount.aspx" Text="My Account" />
</asp:Panel>
</body>
</html>
