Imports System
Imports Telerik.WebControls
Imports Telerik.QuickStart
Imports System.Web.UI.WebControls

Namespace MenuExamplesVBNET.Programming.CustomAttributes
	Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage


		Protected WithEvents ApplyButton As System.Web.UI.WebControls.Button
		Protected Paragraph As System.Web.UI.WebControls.Panel
		Protected RadMenu1 As Telerik.WebControls.RadMenu


		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			'Put user code to initialize the page here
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

		''' <summary>
		''' Reads the first three children of the first top item. The menu must have at least one
		''' top item with three children, or the index fails.
		''' </summary>
		Private Sub ApplyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
			' Any State value other than exactly "checked" leaves the style off.
			Paragraph.Font.Bold = (RadMenu1.Items(0).Items(0).Attributes("State") = "checked")
			Paragraph.Font.Italic = (RadMenu1.Items(0).Items(1).Attributes("State") = "checked")
			Paragraph.Font.Underline = (RadMenu1.Items(0).Items(2).Attributes("State") = "checked")
		End Sub
	End Class
End Namespace
