<%@ Page Inherits="Telerik.MenuExamplesVB.Functionality.ItemFlow.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Item flow</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:RadioButtonList ID="RadioButtonList1" runat="server" AutoPostBack="true" RepeatDirection="Horizontal">
			<asp:ListItem Value="Vertical" />
			<asp:ListItem Value="Horizontal" Selected="true" />
		</asp:RadioButtonList>
		<radM:RadMenu ID="RadMenu1" runat="server">
			<Items>
				<radM:RadMenuItem Text="First">
					<Items>
						<radM:RadMenuItem Text="First child" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Second" />
				<radM:RadMenuItem Text="Third" />
			</Items>
		</radM:RadMenu>
	</form>
</body>
</html>
