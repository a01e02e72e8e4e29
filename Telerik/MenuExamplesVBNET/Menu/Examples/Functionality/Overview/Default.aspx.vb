Namespace MenuExamplesVBNET.Menu.Examples.Functionality.Overview
	Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			'Put user code to initialize the page here
		End Sub
		''' <summary>
		''' InitializeComponent runs before MyBase.OnInit, so designer wiring is set up before the
		''' base page's Init.
		''' </summary>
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
	End Class
End Namespace
