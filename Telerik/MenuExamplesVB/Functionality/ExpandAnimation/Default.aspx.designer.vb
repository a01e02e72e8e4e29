Namespace MenuExamplesVB.Functionality.ExpandAnimation
    Partial Public Class DefaultVB

        '''<summary>
        '''ddlExpandType control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected ddlExpandType As System.Web.UI.WebControls.DropDownList

        '''<summary>
        '''ddlCollapseType control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected ddlCollapseType As System.Web.UI.WebControls.DropDownList

        '''<summary>
        '''editExpandDuration control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected editExpandDuration As System.Web.UI.WebControls.TextBox

        '''<summary>
        '''editCollapseDuration control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected editCollapseDuration As System.Web.UI.WebControls.TextBox

        '''<summary>
        '''editExpandDelay control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected editExpandDelay As System.Web.UI.WebControls.TextBox

        '''<summary>
        '''editCollapseDelay control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected editCollapseDelay As System.Web.UI.WebControls.TextBox

        '''<summary>
        '''btnApplyChanges control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents btnApplyChanges As System.Web.UI.WebControls.Button

        '''<summary>
        '''RadMenu1 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected RadMenu1 As Telerik.WebControls.RadMenu
    End Class
End Namespace
