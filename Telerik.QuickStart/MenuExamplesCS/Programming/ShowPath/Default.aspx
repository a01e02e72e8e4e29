<%@ Page Inherits="Telerik.MenuExamplesCS.Programming.ShowPath.DefaultCS" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Show the path of the clicked item</title>
	<style type="text/css">
		.RadMenu li.focused > a.rmLink { color: #c00; font-weight: bold; }
	</style>
</head>
<body>
	<form id="Form1" runat="server">
		<p>Click an item: it and the items above it are marked.</p>
		<radM:RadMenu ID="RadMenu1" runat="server">
			<Items>
				<radM:RadMenuItem Text="Products">
					<Items>
						<radM:RadMenuItem Text="Controls">
							<Items>
								<radM:RadMenuItem Text="Menu" />
								<radM:RadMenuItem Text="Grid" />
								<radM:RadMenuItem Text="Editor" />
							</Items>
						</radM:RadMenuItem>
						<radM:RadMenuItem Text="Reporting" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Support">
					<Items>
						<radM:RadMenuItem Text="Forums" />
						<radM:RadMenuItem Text="Knowledge Base" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Company" />
			</Items>
		</radM:RadMenu>
	</form>
</body>
</html>
