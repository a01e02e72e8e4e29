<%@ Page Inherits="Telerik.MenuExamplesCSharp.Menu.Examples.Design.ServerEvents.DefaultCS" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Server events</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radM:RadMenu ID="Menu1" runat="server">
			<Items>
				<radM:RadMenuItem Text="File">
					<Items>
						<radM:RadMenuItem Text="New" />
						<radM:RadMenuItem Text="Open">
							<Items>
								<radM:RadMenuItem Text="Recent" />
							</Items>
						</radM:RadMenuItem>
						<radM:RadMenuItem Text="Save" Enabled="false" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Edit">
					<Items>
						<radM:RadMenuItem Text="Cut" />
						<radM:RadMenuItem Text="Copy" />
						<radM:RadMenuItem Text="Paste" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Help" />
			</Items>
		</radM:RadMenu>
		<p><asp:Label ID="Message" runat="server" /></p>
		<asp:Button ID="Button1" runat="server" Text="Post back" />
	</form>
</body>
</html>
