<%@ Page Inherits="Telerik.MenuExamplesVBNET.Menu.Examples.Design.ClientEvents.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Client events</title>
	<script type="text/javascript">
		function Report(eventName, eventArgs)
		{
			var log = document.getElementById("Label1");
			log.appendChild(document.createTextNode(eventName + ": " + eventArgs.Item.Text));
			log.appendChild(document.createElement("br"));
		}
		function OnMouseOver(menu, eventArgs) { Report("MouseOver", eventArgs); }
		function OnMouseOut(menu, eventArgs) { Report("MouseOut", eventArgs); }
		function OnClicking(menu, eventArgs) { Report("ItemClicking", eventArgs); }
		function OnClicked(menu, eventArgs) { Report("ItemClicked", eventArgs); }
		function OnOpen(menu, eventArgs) { Report("ItemOpen", eventArgs); }
		function OnClose(menu, eventArgs) { Report("ItemClose", eventArgs); }
		function OnFocus(menu, eventArgs) { Report("ItemFocus", eventArgs); }
		function OnBlur(menu, eventArgs) { Report("ItemBlur", eventArgs); }
	</script>
</head>
<body>
	<form id="Form1" runat="server">
		<p>Choose the client events to report:
			<asp:CheckBox ID="MouseOver" runat="server" AutoPostBack="true" Text="MouseOver" />
			<asp:CheckBox ID="MouseOut" runat="server" AutoPostBack="true" Text="MouseOut" />
			<asp:CheckBox ID="ItemClicking" runat="server" AutoPostBack="true" Text="ItemClicking" />
			<asp:CheckBox ID="ItemClicked" runat="server" AutoPostBack="true" Text="ItemClicked" />
			<asp:CheckBox ID="ItemOpen" runat="server" AutoPostBack="true" Text="ItemOpen" />
			<asp:CheckBox ID="ItemClose" runat="server" AutoPostBack="true" Text="ItemClose" />
			<asp:CheckBox ID="ItemFocus" runat="server" AutoPostBack="true" Text="ItemFocus" />
			<asp:CheckBox ID="ItemBlur" runat="server" AutoPostBack="true" Text="ItemBlur" />
		</p>
		<radM:RadMenu ID="RadMenu1" runat="server">
			<Items>
				<radM:RadMenuItem Text="Music">
					<Items>
						<radM:RadMenuItem Text="Rock" />
						<radM:RadMenuItem Text="Jazz" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Movies">
					<Items>
						<radM:RadMenuItem Text="Drama" />
						<radM:RadMenuItem Text="Comedy" />
					</Items>
				</radM:RadMenuItem>
			</Items>
		</radM:RadMenu>
		<p style="margin-top: 80px">Events:<br /><asp:Label ID="Label1" runat="server" /></p>
	</form>
</body>
</html>
