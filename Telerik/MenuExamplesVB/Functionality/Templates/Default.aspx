<%@ Page Inherits="Telerik.MenuExamplesVB.Functionality.Templates.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Templates</title>
	<style type="text/css">
		.menuTemplate { color: #336; padding: 4px 10px; }
		.searchTemplate { padding: 6px; background: #ffd; }
	</style>
</head>
<body>
	<form id="Form1" runat="server">
		<radM:RadMenu ID="RadMenu1" runat="server">
			<ItemTemplate>
				<span class="menuTemplate">&#9733; Menu-wide template</span>
			</ItemTemplate>
			<Items>
				<radM:RadMenuItem Text="Home" />
				<radM:RadMenuItem Text="Search">
					<ItemTemplate>
						<div class="searchTemplate">Search: <input type="text" size="12" /></div>
					</ItemTemplate>
				</radM:RadMenuItem>
			</Items>
		</radM:RadMenu>
	</form>
</body>
</html>
