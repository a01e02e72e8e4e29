Namespace MenuExamplesVBNET.Programming.OpenOnPostback
	Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		#Region "Declarations"
		Protected WithEvents Button1 As System.Web.UI.WebControls.Button
		Protected TextBox1 As System.Web.UI.WebControls.TextBox
		Protected RadMenu1 As Telerik.WebControls.RadMenu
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


		#Region "Event Handlers"

		Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
			' Backslashes are escaped first, so the backslashes added by the later replacements
			' are not doubled. "<" becomes \x3c so typed text cannot close the script tag. For
			' example, a"b becomes a\"b.
			Dim itemText As String = TextBox1.Text.Replace("\", "\\").Replace("""", "\""").Replace("<", "\x3c").Replace(vbCr, "\r").Replace(vbLf, "\n")
			' The fixed key registers this script only once per page.
			Page.RegisterStartupScript("OpenOnPostback", String.Format("<script>ExpandItemByText(""{0}"")</script>", itemText))
		End Sub
		#End Region


	End Class


End Namespace
