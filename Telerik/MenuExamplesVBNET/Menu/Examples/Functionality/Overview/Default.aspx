<%@ Page Inherits="Telerik.MenuExamplesVBNET.Menu.Examples.Functionality.Overview.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Overview</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radM:RadMenu ID="RadMenu1" runat="server">
			<Items>
				<radM:RadMenuItem Text="Sports">
					<Items>
						<radM:RadMenuItem Text="Football">
							<Items>
								<radM:RadMenuItem Text="Premier League">
									<Items>
										<radM:RadMenuItem Text="Fixtures" />
										<radM:RadMenuItem Text="Table" />
									</Items>
								</radM:RadMenuItem>
								<radM:RadMenuItem Text="Champions League" />
							</Items>
						</radM:RadMenuItem>
						<radM:RadMenuItem Text="Tennis" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="News">
					<Items>
						<radM:RadMenuItem Text="World" />
						<radM:RadMenuItem Text="Business" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Weather" />
			</Items>
		</radM:RadMenu>
	</form>
</body>
</html>
