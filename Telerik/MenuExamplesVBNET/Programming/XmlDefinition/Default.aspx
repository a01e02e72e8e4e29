<%@ Page Inherits="Telerik.MenuExamplesVBNET.Programming.XmlDefinition.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Menu defined in XML</title>
</head>
<body>
	<form id="Form1" runat="server">
		<p>The items come from Menu/Examples/Programming/XmlDefinition/Menu.xml.</p>
		<radM:RadMenu ID="RadMenu1" runat="server" />
		<p><asp:Button ID="Button1" runat="server" Text="Post back" /></p>
	</form>
</body>
</html>
