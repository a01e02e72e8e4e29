Namespace MenuExamplesVB.Programming.HierarchicalBinding
	Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		#Region "Declarations"
		Protected Label1 As System.Web.UI.WebControls.Label
		Protected RadMenu1 As Telerik.WebControls.RadMenu
		#End Region


		#Region "Page Load"
		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			' The menu is bound only on the first request, not on postbacks.
			If Not Me.Page.IsPostBack Then
				' Make the DataAdapter
				Dim dataAdapter As New System.Data.OleDb.OleDbDataAdapter("SELECT * FROM Links", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Server.MapPath("~/Menu/Data/data.mdb"))

				'Fill the DataSet
				Dim linksData As New System.Data.DataSet()
				dataAdapter.Fill(linksData)

				' The Links table must have Text, Id and ParentId columns. Rows are nested by
				' matching ParentId to Id.
				RadMenu1.DataTextField = "Text"
				RadMenu1.DataFieldID = "Id"
				RadMenu1.DataFieldParentID = "ParentId"

				' Bind the Menu to the already filled DataSet.
				' You can omit the DataMember as long as there is just one table in the Data
				RadMenu1.DataSource = linksData
				' Binding builds the item tree from the DataSet filled above.
				RadMenu1.DataBind()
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


	End Class

End Namespace
