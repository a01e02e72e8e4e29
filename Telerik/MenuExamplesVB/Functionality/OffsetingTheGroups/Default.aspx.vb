' Applies the X and Y offsets entered by the user to the child groups of the menu's items when the
' Apply button is clicked.
Imports Telerik.QuickStart

Namespace MenuExamplesVB.Functionality.OffsetingTheGroups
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


        Private Sub btnApplyChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyChanges.Click
            ' The page must be valid before the text boxes are converted to integers.
            If Not Me.Page.IsValid Then
                Return
            End If

            Dim item As Telerik.WebControls.RadMenuItem
            ' Every item in RadMenu1.Items gets the same two offsets. The text boxes are parsed
            ' again for each item.
            For Each item In Me.RadMenu1.Items
                item.GroupSettings.OffsetX = Convert.ToInt32(Me.editOffsetX.Text)
                item.GroupSettings.OffsetY = Convert.ToInt32(Me.editOffsetY.Text)
            Next
        End Sub
    End Class
End Namespace
