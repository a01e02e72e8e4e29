Imports System.Xml

Namespace MenuExamplesVBNET.Menu.Examples.Design.AddRemoveItems
	Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		#Region "Declarations"
		Protected WithEvents Menu1 As Telerik.WebControls.RadMenu
		#End Region


		#Region "Page Load"
		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

			If Not Page.IsPostBack Then
				' Load xml file and populate the Menu
				Dim serverDoc As New XmlDocument()
				' With no resolver, no external DTDs or entities are fetched while loading.
				serverDoc.XmlResolver = Nothing
				' MapPath without ~ resolves relative to this page's folder.
				serverDoc.Load(Server.MapPath("Menu.xml"))
				PopulateMenuFromXml(Menu1, serverDoc)
			End If
		End Sub
		#End Region

		#Region "Web Form Designer Generated Code"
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
		#End Region

		#Region "Event Handlers"
		Private Sub Menu1_ItemClick(ByVal sender As Object, ByVal e As Telerik.WebControls.RadMenuEventArgs) Handles Menu1.ItemClick
			Dim parentItem As Telerik.WebControls.RadMenuItem

			' If the starter item is selected, do nothing
			If TypeOf e.Item.Owner Is Telerik.WebControls.RadMenuItem Then
				parentItem = CType(e.Item.Owner, Telerik.WebControls.RadMenuItem)

				Dim menuItem As Telerik.WebControls.RadMenuItem

				' The group is matched by the parent's exact text; items under any other parent do
				' nothing.
				Select Case parentItem.Text
					' If the item to be clicked is from the group "Add At Runtime"
					Case "Add At Runtime"
						' Add menu item and fill it
						menuItem = New Telerik.WebControls.RadMenuItem()
						menuItem.Text = "New " + e.Item.Text
						' The new item joins the clicked item's group, so clicking "Item 1" adds
						' "New Item 1". Repeated clicks add duplicates.
						e.Item.Owner.Items.Add(menuItem)
						Exit Select

						' If user has chosen group "Remove at runtime"
					Case "Remove At Runtime"
						' Remove selected Item
						e.Item.Owner.Items.Remove(e.Item)
						Exit Select

						' If the item is from the group -> Disable At Runtime
					Case "Disable At Runtime"
						' Disable the selected at runtime menu item

						e.Item.Enabled = False
						Exit Select
				End Select

			End If
		End Sub
		#End Region

		#Region "Utility"
		Private Sub PopulateMenuFromXml(ByVal radMenu As Telerik.WebControls.RadMenu, ByVal source As XmlDocument)


			'we'll manually walk the XML file and populate the menu from it
			FillItems(radMenu.Items, source.DocumentElement)
		End Sub

		''' <summary>
		''' Recurses once per nesting level of the XML, so the menu depth follows the file.
		''' </summary>
		Private Sub FillItems(ByVal itemCollection As Telerik.WebControls.RadMenuItemCollection, ByVal rootElement As XmlElement)
			' Node names in the XML file must be "Item"

			Dim node As XmlNode
			For Each node In rootElement.ChildNodes
				' Comments, text nodes and elements with other names are skipped, along with
				' everything inside them.
				If node.NodeType = XmlNodeType.Element AndAlso node.Name = "Item" Then
					Dim menuItem As New Telerik.WebControls.RadMenuItem()
					' Every Item element needs a Text attribute; without one, Attributes("Text")
					' is Nothing and reading Value throws.
					menuItem.Text = node.Attributes("Text").Value
					itemCollection.Add(menuItem)
					FillItems(menuItem.Items, CType(node, XmlElement))
				End If

			Next node
		End Sub
		#End Region
	End Class
End Namespace
