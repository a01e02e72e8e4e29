' Highlights the path to a clicked menu item by giving it and each of its ancestors the "focused"
' CSS class.
Namespace MenuExamplesVB.Programming.ShowPath
	Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		Protected WithEvents RadMenu1 As Telerik.WebControls.RadMenu

		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		End Sub
		Overrides Protected Sub OnInit(ByVal e As EventArgs)
			'
			' CODEGEN: This method call is required by the Web Form Designer
			' Do not modify it using the code editor.
			'
			InitializeComponent()
			MyBase.OnInit(e)
		End Sub

		Private Sub InitializeComponent()

		End Sub

		Private Sub RadMenu1_ItemClick(ByVal sender As Object, ByVal e As Telerik.WebControls.RadMenuEventArgs) Handles RadMenu1.ItemClick
			' Clear earlier highlighting first so only the latest click's path stays marked.
			For Each item As Telerik.WebControls.RadMenuItem In e.Item.Menu.GetAllItems()
				item.CssClass = ""
			Next

			e.Item.CssClass = "focused"

			Dim currentItem As Telerik.WebControls.RadMenuItem = e.Item
			Dim i As Integer
			' Runs Level times, stepping one Parent up each pass; Level 2 marks the parent then
			' grandparent, and Level 0 runs no passes.
			For i = 0 To e.Item.Level - 1
				currentItem = currentItem.Parent
				currentItem.CssClass = "focused"
			Next
		End Sub
	End Class

End Namespace
