' Lets the user tune the menu's expand and collapse animations. On the first request, both
' drop-down lists are filled with the names of every AnimationType value. On later requests they
' keep their items across postbacks. When the Apply button is clicked and the page is valid, the
' four text boxes set the durations and delays as whole numbers. The selected names are then
' parsed back into AnimationType values.
Imports System.ComponentModel
Imports Telerik.QuickStart
Imports Telerik.WebControls

Namespace MenuExamplesVB.Functionality.ExpandAnimation
    Partial Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            If Not Me.Page.IsPostBack Then
                For Each animation As String In System.Enum.GetNames(GetType(Telerik.WebControls.AnimationType))
                    Me.ddlExpandType.Items.Add(animation)
                Next

                For Each animation As String In System.Enum.GetNames(GetType(Telerik.WebControls.AnimationType))
                    Me.ddlCollapseType.Items.Add(animation)
                Next
            End If
        End Sub

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            'CODEGEN: This call is required by the ASP.NET Web Form Designer.
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub

        Private Sub InitializeComponent()

        End Sub


        Private Sub btnApplyChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyChanges.Click
            If Not Me.Page.IsValid Then
                ' The Convert.ToInt32 calls below depend on the page's validators having passed
                ' the text boxes.
                Return
            End If

            Me.RadMenu1.ExpandAnimation.Duration = Convert.ToInt32(Me.editExpandDuration.Text)
            Me.RadMenu1.CollapseAnimation.Duration = Convert.ToInt32(Me.editCollapseDuration.Text)
            Me.RadMenu1.ExpandDelay = Convert.ToInt32(Me.editExpandDelay.Text)
            Me.RadMenu1.CollapseDelay = Convert.ToInt32(Me.editCollapseDelay.Text)

            ' Parsing the item text works because the items were added from Enum.GetNames, so each
            ' text is an exact enum name.
            Me.RadMenu1.ExpandAnimation.Type = CType([Enum].Parse(GetType(AnimationType), Me.ddlExpandType.SelectedItem.Text), Telerik.WebControls.AnimationType)
            Me.RadMenu1.CollapseAnimation.Type = CType([Enum].Parse(GetType(AnimationType), Me.ddlCollapseType.SelectedItem.Text), Telerik.WebControls.AnimationType)
        End Sub
    End Class
End Namespace
