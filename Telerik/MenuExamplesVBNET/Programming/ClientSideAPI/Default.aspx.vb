Imports System
Imports System.ComponentModel
Imports System.Web.UI

Imports Telerik.WebControls
Imports Telerik.QuickStart


Namespace MenuExamplesVBNET.Programming.ClientSideAPI
	''' <summary>
	''' This code-behind adds nothing beyond the designer hooks.
	''' </summary>
	Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		#Region "Declarations"
		Protected RadMenu1 As Telerik.WebControls.RadMenu
		#End Region

		#Region "Page Load"
		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			'Put user code to initialize the page here
		End Sub
		#End Region

		#Region "Web Form Designer Generated Code"
		''' <summary>
		''' InitializeComponent runs before MyBase.OnInit, so designer wiring is in place before the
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
		#End Region

	End Class


End Namespace
