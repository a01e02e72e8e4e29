' Clicking an item in Menu1 rebuilds RadMenu1 from that item's subtree: FilterMenu clears RadMenu1
' and adds a clone of each direct child as a root item, and CopyChildItems recursively clones the
' deeper levels beneath those copies.
Namespace MenuExamplesVBNET.Menu.Examples.Programming.MultipleMenus
	Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		#Region "Declarations"

		Protected WithEvents Menu1 As Telerik.WebControls.RadMenu
		Protected RadMenu1 As Telerik.WebControls.RadMenu


		#End Region


		#Region "Page Load"
		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			'Put user code to initialize the page here
		End Sub
		#End Region


		#Region "Utility"
		Private Sub CopyChildItems(ByVal sourceItem As Telerik.WebControls.RadMenuItem, ByVal targetItem As Telerik.WebControls.RadMenuItem)

			Dim i As Integer
			For i = 0 To sourceItem.Items.Count - 1
				' Index i matches the source only if targetItem had no items before this loop.
				targetItem.Items.Add(sourceItem.Items(i).Clone())

				If sourceItem.Items(i).Items.Count > 0 Then
					CopyChildItems(sourceItem.Items(i), targetItem.Items(i))
				End If

			Next i
		End Sub

		Protected Sub FilterMenu(ByVal rootItem As Telerik.WebControls.RadMenuItem)
			Dim i As Integer

			' Clearing first stops earlier clicks' items from piling up and keeps
			' RadMenu1.Items(i) aligned with rootItem.Items(i).
			RadMenu1.Items.Clear()

			For i = 0 To rootItem.Items.Count - 1
				Dim newItem As Telerik.WebControls.RadMenuItem = rootItem.Items(i).Clone()
				RadMenu1.Items.Add(newItem)
				CopyChildItems(rootItem.Items(i), RadMenu1.Items(i))
			Next i

		End Sub
		#End Region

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

		Private Sub Menu1_ItemClick(ByVal sender As Object, ByVal e As Telerik.WebControls.RadMenuEventArgs) Handles Menu1.ItemClick
			' A clicked item with no children leaves RadMenu1 empty.
			FilterMenu(e.Item)
		End Sub
	End Class
End Namespace
