<%@ Page Inherits="Telerik.MenuExamplesVBNET.Programming.ClientSideAPI.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Client-side API</title>
	<script type="text/javascript">
		function CallOnItem(method)
		{
			var text = document.getElementById("ItemText").value;
			var item = RadMenu1.FindItemByText(text);
			if (item == null)
				alert("No item has the text " + text);
			else
				item[method]();
		}
	</script>
</head>
<body>
	<form id="Form1" runat="server">
		<p>
			Item text: <input type="text" id="ItemText" value="Vegetables" />
			<input type="button" id="OpenButton" value="Open" onclick="CallOnItem('Open')" />
			<input type="button" id="CloseButton" value="Close" onclick="CallOnItem('Close')" />
		</p>
		<radM:RadMenu ID="RadMenu1" runat="server">
			<Items>
				<radM:RadMenuItem Text="Food">
					<Items>
						<radM:RadMenuItem Text="Fruit">
							<Items>
								<radM:RadMenuItem Text="Apples" />
								<radM:RadMenuItem Text="Pears" />
							</Items>
						</radM:RadMenuItem>
						<radM:RadMenuItem Text="Vegetables">
							<Items>
								<radM:RadMenuItem Text="Carrots" />
								<radM:RadMenuItem Text="Peas" />
							</Items>
						</radM:RadMenuItem>
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Drinks">
					<Items>
						<radM:RadMenuItem Text="Tea" />
						<radM:RadMenuItem Text="Coffee" />
					</Items>
				</radM:RadMenuItem>
			</Items>
		</radM:RadMenu>
	</form>
</body>
</html>
