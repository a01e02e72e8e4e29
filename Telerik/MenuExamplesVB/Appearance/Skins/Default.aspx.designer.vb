Namespace MenuExamplesVB.Appearance.Skins
    Partial Public Class DefaultVB

        '''<summary>
        '''RadioButtonList1 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents RadioButtonList1 As System.Web.UI.WebControls.RadioButtonList

        '''<summary>
        '''RadMenu2 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected RadMenu2 As Telerik.WebControls.RadMenu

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
