Namespace MenuExamplesVB.Functionality.OffsetingTheGroups
    Partial Public Class DefaultVB

        '''<summary>
        '''editOffsetX control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected editOffsetX As System.Web.UI.WebControls.TextBox

        '''<summary>
        '''editOffsetY control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected editOffsetY As System.Web.UI.WebControls.TextBox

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
