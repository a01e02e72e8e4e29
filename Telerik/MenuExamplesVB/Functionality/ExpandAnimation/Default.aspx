<%@ Page Inherits="Telerik.MenuExamplesVB.Functionality.ExpandAnimation.DefaultVB" %>
<!DOCTYPE html>
<html>
<head>
	<title>RadMenu - Expand animation</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radM:RadMenu ID="RadMenu1" runat="server">
			<Items>
				<radM:RadMenuItem Text="Animals">
					<Items>
						<radM:RadMenuItem Text="Cats" />
						<radM:RadMenuItem Text="Dogs" />
						<radM:RadMenuItem Text="Birds" />
						<radM:RadMenuItem Text="Fish" />
					</Items>
				</radM:RadMenuItem>
				<radM:RadMenuItem Text="Plants">
					<Items>
						<radM:RadMenuItem Text="Trees" />
						<radM:RadMenuItem Text="Flowers" />
					</Items>
				</radM:RadMenuItem>
			</Items>
		</radM:RadMenu>
		<table style="margin-top: 120px">
			<tr>
				<td>Expand animation:</td>
				<td><asp:DropDownList ID="ddlExpandType" runat="server" /></td>
				<td>Duration (ms):</td>
				<td><asp:TextBox ID="editExpandDuration" runat="server" Text="300" />
					<asp:RequiredFieldValidator ID="ExpandDurationRequired" runat="server" ControlToValidate="editExpandDuration" Display="Dynamic" ErrorMessage="Enter a whole number" />
					<asp:CompareValidator ID="ExpandDurationNumber" runat="server" ControlToValidate="editExpandDuration" Operator="DataTypeCheck" Type="Integer" Display="Dynamic" ErrorMessage="Enter a whole number" /></td>
			</tr>
			<tr>
				<td>Collapse animation:</td>
				<td><asp:DropDownList ID="ddlCollapseType" runat="server" /></td>
				<td>Duration (ms):</td>
				<td><asp:TextBox ID="editCollapseDuration" runat="server" Text="300" />
					<asp:RequiredFieldValidator ID="CollapseDurationRequired" runat="server" ControlToValidate="editCollapseDuration" Display="Dynamic" ErrorMessage="Enter a whole number" />
					<asp:CompareValidator ID="CollapseDurationNumber" runat="server" ControlToValidate="editCollapseDuration" Operator="DataTypeCheck" Type="Integer" Display="Dynamic" ErrorMessage="Enter a whole number" /></td>
			</tr>
			<tr>
				<td>Expand delay (ms):</td>
				<td><asp:TextBox ID="editExpandDelay" runat="server" Text="100" />
					<asp:RequiredFieldValidator ID="ExpandDelayRequired" runat="server" ControlToValidate="editExpandDelay" Display="Dynamic" ErrorMessage="Enter a whole number" />
					<asp:CompareValidator ID="ExpandDelayNumber" runat="server" ControlToValidate="editExpandDelay" Operator="DataTypeCheck" Type="Integer" Display="Dynamic" ErrorMessage="Enter a whole number" /></td>
				<td>Collapse delay (ms):</td>
				<td><asp:TextBox ID="editCollapseDelay" runat="server" Text="500" />
					<asp:RequiredFieldValidator ID="CollapseDelayRequired" runat="server" ControlToValidate="editCollapseDelay" Display="Dynamic" ErrorMessage="Enter a whole number" />
					<asp:CompareValidator ID="CollapseDelayNumber" runat="server" ControlToValidate="editCollapseDelay" Operator="DataTypeCheck" Type="Integer" Display="Dynamic" ErrorMessage="Enter a whole number" /></td>
			</tr>
		</table>
		<asp:Button ID="btnApplyChanges" runat="server" Text="Apply" />
	</form>
</body>
</html>
