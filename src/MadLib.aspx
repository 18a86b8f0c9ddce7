<%@ Page Inherits="Madlib.MadLib" AutoEventWireup="false" %>
<html>
<head><title>Madlib</title></head>
<body>
<form id="frmMadLib" runat="server">
<asp:Image id="imgHead" runat="server" ImageUrl="head.png" AlternateText="Madlib" />
<p><asp:Label id="lblName" runat="server" Text="Your name:" /> <asp:TextBox id="txtName" runat="server" /></p>
<p><asp:Label id="lblDate" runat="server" Text="A day:" /> <asp:TextBox id="txtDate" runat="server" /></p>
<p><asp:Label id="lblNumber" runat="server" Text="A number:" /> <asp:TextBox id="txtNumber" runat="server" /></p>
<p><asp:Label id="lblVerb" runat="server" Text="A verb:" /> <asp:TextBox id="txtVerb" runat="server" /></p>
<p><asp:Label id="lblOccupation" runat="server" Text="An occupation:" /> <asp:TextBox id="txtOccupation" runat="server" /></p>
<p><asp:Label id="lblFruit" runat="server" Text="A fruit:" />
<asp:DropDownList id="cboFruit" runat="server">
<asp:ListItem>Apple</asp:ListItem><asp:ListItem>Banana</asp:ListItem><asp:ListItem>Cherry</asp:ListItem>
</asp:DropDownList></p>
<asp:Label id="lblEmotion" runat="server" Text="Your mood:" />
<asp:RadioButtonList id="rlstEmotion" runat="server">
<asp:ListItem Selected="True">happy</asp:ListItem><asp:ListItem>sad</asp:ListItem><asp:ListItem>angry</asp:ListItem>
</asp:RadioButtonList>
<p><asp:Button id="cmdWrite" runat="server" Text="Write" /> <asp:Button id="cmdClear" runat="server" Text="Clear" /></p>
<p><asp:Label id="lblResult" runat="server" /></p>
</form>
</body>
</html>
