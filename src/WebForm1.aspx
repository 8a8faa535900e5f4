<%@ Page AutoEventWireup="false" Inherits="vbTextSnippet.WebForm1" %>
<html>
<head><title>WebForm1</title></head>
<body>
<form runat="server">
<asp:Label id="Label1" runat="server" Text="User" />
<asp:TextBox id="txtUser" runat="server" />
<asp:Label id="Label2" runat="server" Text="Password" />
<asp:TextBox id="txtPassword" runat="server" />
<asp:Button id="butOK" runat="server" Text="OK" />
</form>
</body>
</html>
