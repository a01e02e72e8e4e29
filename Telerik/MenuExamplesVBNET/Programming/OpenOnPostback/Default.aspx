<%@ Page Inherits="Telerik.MenuExamplesVBNET.Programming.OpenOnPostback.DefaultVB" ValidateRequest="false" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Open an item after a postback</title>
	<script type="text/javascript">
		function ExpandItemByText(text)
		{
			var item = RadMenu1.FindItemByText(text);
			if (item)
				item.Open();
		}
	</script>
</head>
<body>
	<form id="Form1" runat="server">
		<p>Type the text of an item (e.g. Tools or Options) and post back: the item opens.</p>
		<asp:TextBox ID="TextBox1" runat="server" />
		<asp:Button ID="Button1" runat="server" Text="Open after postback" />
		<radM:RadMenu ID="RadMenu1" runat="server">
			<Items>
				<radM:RadMenuItem Text="File">
					<Items>
						<radM:RadMenuItem Text="New" />
						<radM:RadMenuItem Text="Close" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Tools">
					<Items>
						<radM:RadMenuItem Text="Options">
							<Items>
								<radM:RadMenuItem Text="General" />
								<radM:RadMenuItem Text="Advanced" />
							</Items>
						</radM:RadMenuItem>
						<radM:RadMenuItem Text="Macros" />
					</Items>
				</radM:RadMenuItem>
			</Items>
		</radM:RadMenu>
	</form>
</body>
</html>
