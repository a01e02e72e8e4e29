' Lets the user mark menu items either as a group where one item is chosen or as independent
' toggles, and shows the result in labels. On each item click, a child of the item with value
' "mode" becomes the only marked item in that group. A child of "advanced" has its image turned on
' or off. Marking is held in each item's ImageUrl, where a non-empty value means marked. The
' labels are then refreshed from the whole menu, not just from the clicked item.
Imports System.ComponentModel
Imports Telerik.QuickStart
Imports Telerik.WebControls

Namespace MenuExamplesVB.Functionality.CheckUncheck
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


        Private Sub RadMenu1_ItemClick(ByVal sender As System.Object, ByVal e As Telerik.WebControls.RadMenuEventArgs) Handles RadMenu1.ItemClick
            ' Clicks on top-level items change nothing.
            If e.Item.Level = 0 Then
                Return
            End If

            If CType(e.Item.Owner, RadMenuItem).Value = "mode" Then
                Dim item As RadMenuItem
                For Each item In CType(e.Item.Owner, RadMenuItem).Items
                    ' Every sibling is cleared before the clicked item is marked. This is what
                    ' keeps at most one mode marked.
                    item.ImageUrl = ""
                Next

                e.Item.ImageUrl = "Images\circle.gif"

            ElseIf CType(e.Item.Owner, RadMenuItem).Value = "advanced" Then

                ' A second click on the same item undoes the first. An item with no image gets
                ' check.gif, and one that has an image loses it.
                If e.Item.ImageUrl <> String.Empty Then
                    e.Item.ImageUrl = String.Empty
                Else
                    e.Item.ImageUrl = "Images\check.gif"
                End If
            End If

            Dim modeItem As RadMenuItem
            ' Label1 takes the text of the marked mode item. If more than one had an image, the
            ' last of them would win.
            For Each modeItem In e.Item.Menu.FindItemByValue("mode").Items
                If modeItem.ImageUrl <> String.Empty Then
                    Me.Label1.Text = modeItem.Text
                End If
            Next

            ' Advanced items map in order to labels starting at Label2, so the third item sets
            ' Label4; each item needs its label.
            Dim index As Integer = 2
            Dim advancedItem As RadMenuItem
            For Each advancedItem In e.Item.Menu.FindItemByValue("advanced").Items
                If (advancedItem.ImageUrl <> String.Empty) Then
                    CType(FindControl(("Label" + index.ToString())), Label).Text = "ON"
                Else
                    CType(FindControl(("Label" + index.ToString())), Label).Text = "OFF"
                End If

                index += 1
            Next
        End Sub

    End Class
End Namespace
