Imports System
Imports System.ComponentModel
Imports System.Web.UI

Imports Telerik.WebControls
Imports Telerik.QuickStart

Namespace MenuExamplesVBNET.Programming.XmlDefinition
	Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		Protected RadMenu1 As Telerik.WebControls.RadMenu

		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			' The XML file is read only on the first request; postbacks do not reload it.
			If Not Me.Page.IsPostBack Then
				' The ~ prefix makes the path relative to the application root, so the page can
				' move without changing it.
				RadMenu1.LoadContentFile("~/Menu/Examples/Programming/XmlDefinition/Menu.xml")
			End If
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


	End Class

End Namespace
