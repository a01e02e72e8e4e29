<%@ Page Inherits="Telerik.MenuExamplesVBNET.Menu.Examples.Design.AddRemoveItems.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Add, remove and disable items</title>
</head>
<body>
	<form id="Form1" runat="server">
		<p>The menu comes from Menu.xml. Click the items of each group.</p>
		<radM:RadMenu ID="Menu1" runat="server" />
	</form>
</body>
</html>
