<%@ Page Inherits="Telerik.MenuExamplesVBNET.Programming.BreadCrumb.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Bread crumb</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radM:RadMenu ID="RadMenu1" runat="server">
			<Items>
				<radM:RadMenuItem Text="Computers">
					<Items>
						<radM:RadMenuItem Text="Laptops">
							<Items>
								<radM:RadMenuItem Text="Ultrabooks" />
								<radM:RadMenuItem Text="Gaming" />
							</Items>
						</radM:RadMenuItem>
						<radM:RadMenuItem Text="Desktops" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Phones">
					<Items>
						<radM:RadMenuItem Text="Smartphones" />
					</Items>
				</radM:RadMenuItem>
			</Items>
		</radM:RadMenu>
		<div id="BreadCrumb" style="margin-top: 100px"><asp:Literal ID="BreadCrumbLiteral" runat="server" /></div>
		<asp:Button ID="Button1" runat="server" Text="Post back" />
	</form>
</body>
</html>
