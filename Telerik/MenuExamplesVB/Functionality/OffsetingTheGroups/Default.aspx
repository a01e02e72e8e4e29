<%@ Page Inherits="Telerik.MenuExamplesVB.Functionality.OffsetingTheGroups.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Offsetting the groups</title>
</head>
<body>
	<form id="Form1" runat="server">
		<p>
			OffsetX: <asp:TextBox ID="editOffsetX" runat="server" Text="0" />
			<asp:RequiredFieldValidator ID="OffsetXRequired" runat="server" ControlToValidate="editOffsetX" Display="Dynamic" ErrorMessage="Enter a whole number" />
			<asp:CompareValidator ID="OffsetXNumber" runat="server" ControlToValidate="editOffsetX" Operator="DataTypeCheck" Type="Integer" Display="Dynamic" ErrorMessage="Enter a whole number" />
			OffsetY: <asp:TextBox ID="editOffsetY" runat="server" Text="0" />
			<asp:RequiredFieldValidator ID="OffsetYRequired" runat="server" ControlToValidate="editOffsetY" Display="Dynamic" ErrorMessage="Enter a whole number" />
			<asp:CompareValidator ID="OffsetYNumber" runat="server" ControlToValidate="editOffsetY" Operator="DataTypeCheck" Type="Integer" Display="Dynamic" ErrorMessage="Enter a whole number" />
			<asp:Button ID="btnApplyChanges" runat="server" Text="Apply" />
		</p>
		<radM:RadMenu ID="RadMenu1" runat="server">
			<Items>
				<radM:RadMenuItem Text="Documents">
					<Items>
						<radM:RadMenuItem Text="Letters" />
						<radM:RadMenuItem Text="Reports" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Pictures">
					<Items>
						<radM:RadMenuItem Text="Holidays" />
						<radM:RadMenuItem Text="Family" />
					</Items>
				</radM:RadMenuItem>
			</Items>
		</radM:RadMenu>
	</form>
</body>
</html>
