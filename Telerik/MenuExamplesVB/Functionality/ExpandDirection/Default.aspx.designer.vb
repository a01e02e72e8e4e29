Namespace MenuExamplesVB.Functionality.ExpandDirection
    Partial Public Class DefaultVB

        '''<summary>
        '''RadMenu1 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents RadMenu1 As Telerik.WebControls.RadMenu

        '''<summary>
        '''Radmenu2 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected Radmenu2 As Telerik.WebControls.RadMenu

        '''<summary>
        '''Radmenu3 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected Radmenu3 As Telerik.WebControls.RadMenu

        '''<summary>
        '''Radmenu4 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected Radmenu4 As Telerik.WebControls.RadMenu

    End Class
End Namespace
