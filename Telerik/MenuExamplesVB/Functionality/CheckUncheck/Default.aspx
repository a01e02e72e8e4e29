<%@ Page Inherits="Telerik.MenuExamplesVB.Functionality.CheckUncheck.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Check and uncheck items</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radM:RadMenu ID="RadMenu1" runat="server">
			<Items>
				<radM:RadMenuItem Text="Mode" Value="mode">
					<Items>
						<radM:RadMenuItem Text="Beginner" ImageUrl="Images\circle.gif" />
						<radM:RadMenuItem Text="Intermediate" />
						<radM:RadMenuItem Text="Expert" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Advanced" Value="advanced">
					<Items>
						<radM:RadMenuItem Text="Toolbar" />
						<radM:RadMenuItem Text="Status bar" />
						<radM:RadMenuItem Text="Rulers" />
						<radM:RadMenuItem Text="Grid lines" />
					</Items>
				</radM:RadMenuItem>
			</Items>
		</radM:RadMenu>
		<table>
			<tr><td>Mode:</td><td><asp:Label ID="Label1" runat="server" Text="Beginner" /></td></tr>
			<tr><td>Toolbar:</td><td><asp:Label ID="Label2" runat="server" Text="OFF" /></td></tr>
			<tr><td>Status bar:</td><td><asp:Label ID="Label3" runat="server" Text="OFF" /></td></tr>
			<tr><td>Rulers:</td><td><asp:Label ID="Label4" runat="server" Text="OFF" /></td></tr>
			<tr><td>Grid lines:</td><td><asp:Label ID="Label5" runat="server" Text="OFF" /></td></tr>
		</table>
	</form>
</body>
</html>
