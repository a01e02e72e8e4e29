<%@ Page Inherits="Telerik.MenuExamplesVB.Appearance.Skins.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Skins</title>
</head>
<body>
	<form id="Form1" runat="server">
		<p>Choose a skin for both menus:</p>
		<asp:RadioButtonList ID="RadioButtonList1" runat="server" AutoPostBack="true" DataTextField="Name" DataValueField="Name" RepeatDirection="Horizontal" />
		<radM:RadMenu ID="RadMenu1" runat="server">
			<Items>
				<radM:RadMenuItem Text="Home" />
				<radM:RadMenuItem Text="Products">
					<Items>
						<radM:RadMenuItem Text="Menu" />
						<radM:RadMenuItem Text="Grid" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Contact" />
			</Items>
		</radM:RadMenu>
		<br />
		<radM:RadMenu ID="RadMenu2" runat="server" Flow="Vertical">
			<Items>
				<radM:RadMenuItem Text="Inbox" />
				<radM:RadMenuItem Text="Calendar">
					<Items>
						<radM:RadMenuItem Text="Today" />
						<radM:RadMenuItem Text="This week" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Contacts" />
			</Items>
		</radM:RadMenu>
	</form>
</body>
</html>
