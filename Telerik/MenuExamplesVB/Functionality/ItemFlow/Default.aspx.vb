' Switches the menu's item flow between vertical and horizontal from a radio list that posts back.
Imports System.ComponentModel
Imports Telerik.QuickStart
Imports Telerik.WebControls

Namespace MenuExamplesVB.Functionality.ItemFlow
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


        Private Sub RadioButtonList1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonList1.SelectedIndexChanged
            ' Only the exact value "Vertical" picks vertical flow. Any other selected value gives
            ' horizontal flow.
            If Me.RadioButtonList1.SelectedItem.Value = "Vertical" Then
                Me.RadMenu1.Flow = Telerik.WebControls.ItemFlow.Vertical
            Else
                Me.RadMenu1.Flow = Telerik.WebControls.ItemFlow.Horizontal
            End If
        End Sub
    End Class
End Namespace
