<%@ Page Inherits="Telerik.MenuExamplesVB.Functionality.RightToLeft.DefaultVB" %>
<!DOCTYPE html>
<html dir="rtl">
<head>
	<meta charset="utf-8" />
	<title>RadMenu - Right to left</title>
</head>
<body>
	<form id="Form1" runat="server">
		<div style="width: 200px; margin-right: 300px">
			<radM:RadMenu ID="RadMenu1" runat="server" Flow="Vertical">
				<Items>
					<radM:RadMenuItem Text="ملف">
						<Items>
							<radM:RadMenuItem Text="جديد" />
							<radM:RadMenuItem Text="فتح" />
						</Items>
					</radM:RadMenuItem>
					<radM:RadMenuItem Text="تحرير">
						<Items>
							<radM:RadMenuItem Text="نسخ" />
							<radM:RadMenuItem Text="لصق" />
						</Items>
					</radM:RadMenuItem>
				</Items>
			</radM:RadMenu>
		</div>
	</form>
</body>
</html>
