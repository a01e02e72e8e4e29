<%@ Page Inherits="Telerik.MenuExamplesCS.Programming.HierarchicalBinding.DefaultCS" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Hierarchical data binding</title>
</head>
<body>
	<form id="Form1" runat="server">
		<p><asp:Label ID="Label1" runat="server">The menu is bound to the Links table of data.mdb (Id, ParentId, Text).</asp:Label></p>
		<radM:RadMenu ID="RadMenu1" runat="server" />
	</form>
</body>
</html>
