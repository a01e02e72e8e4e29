<%@ Page Inherits="Telerik.MenuExamplesVB.Functionality.Scrolling.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Scrolling</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radM:RadMenu ID="RadMenu1" runat="server">
			<Items>
				<radM:RadMenuItem Text="Countries" GroupSettings-Height="100px" GroupSettings-Width="150px">
					<Items>
						<radM:RadMenuItem Text="Argentina" />
						<radM:RadMenuItem Text="Brazil" />
						<radM:RadMenuItem Text="Canada" />
						<radM:RadMenuItem Text="Denmark" />
						<radM:RadMenuItem Text="Egypt" />
						<radM:RadMenuItem Text="France" />
						<radM:RadMenuItem Text="Germany" />
						<radM:RadMenuItem Text="Hungary" />
						<radM:RadMenuItem Text="India" />
						<radM:RadMenuItem Text="Japan" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Cities" />
			</Items>
		</radM:RadMenu>
	</form>
</body>
</html>
