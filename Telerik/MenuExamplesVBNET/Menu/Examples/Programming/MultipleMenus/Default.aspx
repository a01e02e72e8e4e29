<%@ Page Inherits="Telerik.MenuExamplesVBNET.Menu.Examples.Programming.MultipleMenus.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Multiple menus</title>
</head>
<body>
	<form id="Form1" runat="server">
		<p>Click a root item of the first menu: the second menu shows its items.</p>
		<radM:RadMenu ID="Menu1" runat="server">
			<Items>
				<radM:RadMenuItem Text="Europe">
					<Items>
						<radM:RadMenuItem Text="France">
							<Items>
								<radM:RadMenuItem Text="Paris" />
								<radM:RadMenuItem Text="Lyon" />
							</Items>
						</radM:RadMenuItem>
						<radM:RadMenuItem Text="Italy">
							<Items>
								<radM:RadMenuItem Text="Rome" />
							</Items>
						</radM:RadMenuItem>
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="America">
					<Items>
						<radM:RadMenuItem Text="Canada">
							<Items>
								<radM:RadMenuItem Text="Toronto" />
							</Items>
						</radM:RadMenuItem>
						<radM:RadMenuItem Text="Mexico" />
					</Items>
				</radM:RadMenuItem>
			</Items>
		</radM:RadMenu>
		<br />
		<radM:RadMenu ID="RadMenu1" runat="server" Skin="Outlook" />
	</form>
</body>
</html>
