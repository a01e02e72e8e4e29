' Shows the menu's expand directions, with no server-side logic beyond the base page setup.
Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.QuickStart
Imports Telerik.WebControls

Namespace MenuExamplesVB.Functionality.ExpandDirection

    Partial Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        End Sub

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            'CODEGEN: This call is required by the ASP.NET Web Form Designer.
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub

        Private Sub InitializeComponent()

        End Sub


        ''' <summary>
        ''' Item clicks post back, but this handler leaves the menu unchanged.
        ''' </summary>
        Private Sub RadMenu1_ItemClick(ByVal sender As System.Object, ByVal e As Telerik.WebControls.RadMenuEventArgs) Handles RadMenu1.ItemClick

        End Sub

    End Class

End Namespace
