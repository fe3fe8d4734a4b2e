<%@ Page Language="C#" AutoEventWireup="false" Inherits="MobileWebApplication.MobileWebForm1" %>
<%@ Register TagPrefix="mobile" Namespace="System.Web.UI.MobileControls" Assembly="MobileControls" %>
<mobile:Form id="Form1" runat="server">
  <mobile:Label id="LblWelcomeMsg" runat="server" Text="Welcome to the movie quiz!" /><br />
  <mobile:Label id="LblName" runat="server" Text="Your name:" />
  <mobile:TextBox id="TxtEnterName" runat="server" />
  <mobile:RequiredFieldValidator id="RequiredFieldValidator1" runat="server" ControlToValidate="TxtEnterName" ErrorMessage="Please enter your name." /><br />
  <mobile:Command id="BtnStart" runat="server" Text="Start" />
</mobile:Form>
<mobile:Form id="Form2" runat="server">
  <mobile:Label id="LblQuestion1Stem" runat="server" Text="1. Who directed Jaws?" />
  <mobile:SelectionList id="RdForm2" runat="server">
    <asp:ListItem>Steven Spielberg</asp:ListItem>
    <asp:ListItem>George Lucas</asp:ListItem>
  </mobile:SelectionList>
  <mobile:Command id="CmdForm2" runat="server" Text="Next" />
</mobile:Form>
<mobile:Form id="Form3" runat="server">
  <mobile:Label id="LblQuestion2Stem" runat="server" Text="2. In which year did Titanic come out?" />
  <mobile:SelectionList id="RdForm3" runat="server">
    <asp:ListItem>1995</asp:ListItem>
    <asp:ListItem>1997</asp:ListItem>
  </mobile:SelectionList>
  <mobile:Command id="cmdForm3" runat="server" Text="Next" />
</mobile:Form>
<mobile:Form id="Form4" runat="server">
  <mobile:Label id="LblQuestion3Stem" runat="server" Text="3. Which film says &quot;May the Force be with you&quot;?" />
  <mobile:SelectionList id="RdForm4" runat="server">
    <asp:ListItem>Star Wars</asp:ListItem>
    <asp:ListItem>Star Trek</asp:ListItem>
  </mobile:SelectionList>
  <mobile:Command id="CmdForm4" runat="server" Text="Next" />
</mobile:Form>
<mobile:Form id="Form5" runat="server">
  <mobile:Label id="LblQuestion4Stem" runat="server" Text="4. Who played Forrest Gump?" />
  <mobile:SelectionList id="RdForm5" runat="server">
    <asp:ListItem>Tom Hanks</asp:ListItem>
    <asp:ListItem>Tom Cruise</asp:ListItem>
  </mobile:SelectionList>
  <mobile:Command id="CmdForm5" runat="server" Text="Next" />
</mobile:Form>
<mobile:Form id="Form6" runat="server">
  <mobile:Label id="LblQuestion5Stem" runat="server" Text="5. Which studio made Toy Story?" />
  <mobile:SelectionList id="RdForm6" runat="server">
    <asp:ListItem>Pixar</asp:ListItem>
    <asp:ListItem>DreamWorks</asp:ListItem>
  </mobile:SelectionList>
  <mobile:Command id="CmdForm6" runat="server" Text="Finish" />
</mobile:Form>
<mobile:Form id="Form7" runat="server">
  <mobile:Label id="LblDisplay" runat="server" /><br />
  <mobile:Label id="LblDisplay1" runat="server" /><br />
  <mobile:Command id="cmdStartAgain" runat="server" Text="Start again" />
</mobile:Form>
