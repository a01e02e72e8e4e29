<%@ Page Inherits="Telerik.MenuExamplesVB.Functionality.ExpandDirection.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Expand direction</title>
</head>
<body>
	<form id="Form1" runat="server">
		<table style="margin: 150px 40px; border-spacing: 80px 40px">
			<tr>
				<td>
					<radM:RadMenu ID="RadMenu1" runat="server">
						<Items>
							<radM:RadMenuItem Text="Opens up" GroupSettings-ExpandDirection="Up">
								<Items>
									<radM:RadMenuItem Text="Up 1" />
									<radM:RadMenuItem Text="Up 2" />
								</Items>
							</radM:RadMenuItem>
						</Items>
					</radM:RadMenu>
				</td>
				<td>
					<radM:RadMenu ID="Radmenu2" runat="server">
						<Items>
							<radM:RadMenuItem Text="Opens down" GroupSettings-ExpandDirection="Down">
								<Items>
									<radM:RadMenuItem Text="Down 1" />
									<radM:RadMenuItem Text="Down 2" />
								</Items>
							</radM:RadMenuItem>
						</Items>
					</radM:RadMenu>
				</td>
				<td>
					<radM:RadMenu ID="Radmenu3" runat="server">
						<Items>
							<radM:RadMenuItem Text="Opens left" GroupSettings-ExpandDirection="Left">
								<Items>
									<radM:RadMenuItem Text="Left 1" />
									<radM:RadMenuItem Text="Left 2" />
								</Items>
							</radM:RadMenuItem>
						</Items>
					</radM:RadMenu>
				</td>
				<td>
					<radM:RadMenu ID="Radmenu4" runat="server">
						<Items>
							<radM:RadMenuItem Text="Opens right" GroupSettings-ExpandDirection="Right">
								<Items>
									<radM:RadMenuItem Text="Right 1" />
									<radM:RadMenuItem Text="Right 2" />
								</Items>
							</radM:RadMenuItem>
						</Items>
					</radM:RadMenu>
				</td>
			</tr>
		</table>
	</form>
</body>
</html>
