<%@ Page Inherits="Telerik.MenuExamplesVBNET.Menu.Examples.Design.ProgrammaticCreation.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Items created in code</title>
	<style type="text/css">
		.RadMenu li.MainItem > a.rmLink { font-weight: bold; }
	</style>
</head>
<body>
	<form id="Form1" runat="server">
		<radM:RadMenu ID="RadMenu1" runat="server" />
	</form>
</body>
</html>
