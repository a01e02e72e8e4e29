' Lists the menu skins and lets the user switch between them. On the first request it collects the
' subfolders of the menu's skins directory, binds them to a radio list and selects the list item
' whose value equals RadMenu1's current skin. A change of selection posts back and copies the
' chosen value into the Skin of both menus. Just before rendering, each list item's text is
' rebuilt from its value, so that a thumbnail image appears beside the skin name.
Imports System
Imports System.IO
Imports System.Collections
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.QuickStart

Namespace MenuExamplesVB.Appearance.Skins
    Partial Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            If Not Me.Page.IsPostBack Then
                ' SkinsPath is resolved to a physical folder, and each subfolder of it counts as
                ' one skin.
                Dim skinsPathOnServer As String = Server.MapPath(Me.RadMenu1.SkinsPath)
                Dim directoryInfo As New DirectoryInfo(skinsPathOnServer)
                Dim directories As New ArrayList()
                For Each subDirectoryInfo As DirectoryInfo In directoryInfo.GetDirectories()
                    directories.Add(subDirectoryInfo)
                Next subDirectoryInfo

                Me.RadioButtonList1.DataSource = directories
                Me.RadioButtonList1.DataBind()

                'now mark the last selected skin
                Dim item As ListItem = Me.RadioButtonList1.Items.FindByValue(Me.RadMenu1.Skin)
                ' An item whose value equals RadMenu1.Skin has to exist, because the result of
                ' FindByValue is used without a check.
                item.Selected = True
            End If
        End Sub

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            'CODEGEN: This call is required by the ASP.NET Web Form Designer.
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub

        Private Sub InitializeComponent()

        End Sub


        Private Sub RadioButtonList1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonList1.SelectedIndexChanged
            'set the new skin for ALL menus on the page
            Me.RadMenu1.Skin = Me.RadioButtonList1.Items(Me.RadioButtonList1.SelectedIndex).Value()
            ' Both menus take the same value, so they always show the same skin after a change.
            Me.RadMenu2.Skin = Me.RadioButtonList1.Items(Me.RadioButtonList1.SelectedIndex).Value()
        End Sub

        Private Sub DefaultVB_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
            'Add thumbnail to item text
            Dim item As ListItem
            For Each item In Me.RadioButtonList1.Items
                ' This runs on every request after the event handlers, so the text is always
                ' rebuilt from the item's value. For a value X it gives thumbnails/X.gif followed
                ' by X. The onclick passes a click on the image to the image's parent element.
                item.Text = String.Format("<img src='thumbnails/{0}.gif' alt='' onclick='if(this.parentNode.click)this.parentNode.click();'/> {0}", item.Value)
            Next
        End Sub

    End Class
End Namespace
