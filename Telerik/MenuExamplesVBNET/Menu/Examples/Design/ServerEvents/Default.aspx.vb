Namespace MenuExamplesVBNET.Menu.Examples.Design.ServerEvents
	Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		#Region "Declarations"
		Protected WithEvents Menu1 As Telerik.WebControls.RadMenu
		Protected Button1 As System.Web.UI.WebControls.Button
		Protected Message As System.Web.UI.WebControls.Label
		' Exclude this line from the tutorial
		#End Region


		#Region "Page Load"
		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			' Cleared on every request, so the message shows only on the postback that raised
			' ItemClick, which fires after Load.
			Message.Text = String.Empty
		End Sub
		#End Region

		' Exclude this line from the tutorial
		#Region "Utility"
		''' <summary>
		''' Builds the path from the top down by recursing through owners that are menu items,
		''' stopping at the first owner that is not, for example "File &gt; Open &gt; Recent".
		''' </summary>
		Private Function FullPath(ByVal item As Telerik.WebControls.RadMenuItem) As String

			If TypeOf item.Owner Is Telerik.WebControls.RadMenuItem Then
				Return String.Format("{0} > {1}", FullPath(CType(item.Owner, Telerik.WebControls.RadMenuItem)), item.Text)
			Else
				Return item.Text
			End If
		End Function
		#End Region
		' Exclude this line from the tutorial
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
		' Exclude this line from the tutorial

		#Region "Event Handlers"
		Private Sub Menu1_ItemClick(ByVal sender As Object, ByVal e As Telerik.WebControls.RadMenuEventArgs) Handles Menu1.ItemClick
			' Write code that handles the ItemClick event.
			Dim item As Telerik.WebControls.RadMenuItem = e.Item
			' FullPath is given the clicked item itself, so its own text always ends the message.
			Message.Text = "Server event raised -- you clicked: " + FullPath(item)
		End Sub
		#End Region


	End Class
End Namespace
