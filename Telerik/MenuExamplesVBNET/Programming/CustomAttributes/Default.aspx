<%@ Page Inherits="Telerik.MenuExamplesVBNET.Programming.CustomAttributes.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Custom attributes</title>
	<style type="text/css">
		.RadMenu li.checked > a.rmLink:before { content: "\2714 "; }
	</style>
	<script type="text/javascript">
		// Shows an item's State attribute as a check mark.
		function ShowState(item)
		{
			item.Element.className = item.Element.className.replace(/ checked/g, "") + (item.GetAttribute("State") == "checked" ? " checked" : "");
		}
		function ToggleState(menu, eventArgs)
		{
			var item = eventArgs.Item;
			if (item.GetAttribute("State") == null)
				return;
			item.SetAttribute("State", item.GetAttribute("State") == "checked" ? "unchecked" : "checked");
			ShowState(item);
		}
	</script>
</head>
<body>
	<form id="Form1" runat="server">
		<radM:RadMenu ID="RadMenu1" runat="server" OnClientItemClicked="ToggleState">
			<Items>
				<radM:RadMenuItem Text="Format">
					<Items>
						<radM:RadMenuItem Text="Bold" State="unchecked" />
						<radM:RadMenuItem Text="Italic" State="unchecked" />
						<radM:RadMenuItem Text="Underline" State="unchecked" />
					</Items>
				</radM:RadMenuItem>
			</Items>
		</radM:RadMenu>
		<script type="text/javascript">
			for (var i = 0; i < RadMenu1.AllItems.length; i++)
				ShowState(RadMenu1.AllItems[i]);
		</script>
		<asp:Panel ID="Paragraph" runat="server" style="margin-top: 100px">
			Check the styles in the Format menu, then Apply them to this paragraph.
		</asp:Panel>
		<asp:Button ID="ApplyButton" runat="server" Text="Apply" />
	</form>
</body>
</html>
