Namespace MenuExamplesVBNET.Programming.BreadCrumb
	Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		#Region "Declarations"
		Protected WithEvents RadMenu1 As Telerik.WebControls.RadMenu
		Protected BreadCrumbLiteral As System.Web.UI.WebControls.Literal
		Protected Button1 As System.Web.UI.WebControls.Button
		' Exclude that lines from the tutorial
		#End Region

		#Region "Page Load"
		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			'Put user code to initialize the page here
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
		' Exclude that lines from the tutorial

		#Region "Utility"
		''' <summary>
		''' Returns the clicked item first, then each owner up to but not including the menu. A
		''' top-level item gives a list of one.
		''' </summary>
		Protected Function FullPathToTop(ByVal item As Telerik.WebControls.RadMenuItem) As System.Collections.ArrayList
			Dim items As New System.Collections.ArrayList()

			items.Add(item)

			If TypeOf item.Owner Is Telerik.WebControls.RadMenu Then
				Return items
			Else
				Dim owner As Telerik.WebControls.IRadMenuItemContainer = item.Owner

				' Do...Loop runs at least once. That is fine here because item.Owner is known not
				' to be the menu.
				Do
					items.Add(owner)
					owner = owner.Owner
				Loop While Not (TypeOf owner Is Telerik.WebControls.RadMenu)

				Return items
			End If
		End Function
		#End Region
		' Exclude that lines from the tutorial

		#Region "Event Handlers"
		Private Sub RadMenu1_ItemClick(ByVal sender As Object, ByVal e As Telerik.WebControls.RadMenuEventArgs) Handles RadMenu1.ItemClick
			Dim currentItem As Telerik.WebControls.RadMenuItem = e.Item
			Dim itemsPath As System.Collections.ArrayList = FullPathToTop(currentItem)
			'Write Bread Crumb to literal
			Dim sb As New System.Text.StringBuilder()

			sb.Append("<table style=""width:100%;""><tr><td style='font-size: 12px; font-family: Verdana, Arial, Helvetica, sans-serif;'>")

			Dim i As Integer

			' The list runs from the clicked item upward, so it is read backwards for a top-down
			' trail, for example "File > Open > ". Every entry, including the last, is followed by
			' a separator.
			For i = itemsPath.Count - 1 To 0 Step -1
				' Every entry is cast back to RadMenuItem, because the list holds only the
				' containers below the menu.
				sb.Append("<span style='color: #009933'><b>" + (CType(itemsPath(i), Telerik.WebControls.RadMenuItem)).Text + "</b>&nbsp;>&nbsp;</span>")
			Next i

			sb.Append("</td></tr></table>")

			BreadCrumbLiteral.Text = sb.ToString()
		End Sub
		#End Region


	End Class


End Namespace
