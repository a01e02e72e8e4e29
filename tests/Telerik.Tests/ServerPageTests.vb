''' <summary>
''' The VB example pages whose jobs run on the server, in Chromium against the site.
''' </summary>
Public Class ServerPageTests

    ''' <summary>
    ''' This joins the first span text of every li with class "focused" in document order, so
    ''' ancestors come before the item, which matches the order of ShowPath's marks.
    ''' </summary>
    Private Shared Function Focused(ByVal menu As String) As Object
        Return Run("return Array.from(document.querySelectorAll('#" + menu + " li.focused')).map(function (li) { return li.querySelector('span').textContent; }).join()")
    End Function

    <Fact>
    Public Sub SkinsListsTheSkinFoldersAndRestylesBothMenus()
        Dim browser = Open("MenuExamplesVB/Appearance/Skins/Default.aspx")
        ' The radio list holds one entry per skin, and Default is selected on the first load.
        Assert.Equal("Default,Outlook", Run("return Array.from(document.querySelectorAll('#RadioButtonList1 input')).map(function (i) { return i.value; }).join()"))
        Assert.Equal(True, browser.FindElement(By.CssSelector("input[value=Default]")).Selected)
        ' RadMenu2's colour is read before the switch so the change can be compared without naming
        ' its new value.
        Dim before = Run("return getComputedStyle(document.querySelector('#RadMenu2 ul')).backgroundColor")
        ' Choosing a radio button posts the page back, so PostBack waits for the new page.
        PostBack(Sub() browser.FindElement(By.CssSelector("input[value=Outlook]")).Click())
        Assert.Equal("RadMenu RadMenu_Outlook", browser.FindElement(By.Id("RadMenu1")).GetAttribute("class"))
        Assert.Equal("RadMenu RadMenu_Outlook", browser.FindElement(By.Id("RadMenu2")).GetAttribute("class"))
        ' After the switch, RadMenu1's root group has this exact computed colour.
        Assert.Equal("rgb(31, 59, 102)", Run("return getComputedStyle(document.querySelector('#RadMenu1 ul')).backgroundColor"))
        Assert.NotEqual(before, Run("return getComputedStyle(document.querySelector('#RadMenu2 ul')).backgroundColor"))
    End Sub

    <Fact>
    Public Sub CheckUncheckMovesTheCircleAndTogglesTheChecks()
        Dim browser = Open("MenuExamplesVB/Functionality/CheckUncheck/Default.aspx")
        ' For each img, this gives its parent's text plus the image's file name; items whose
        ' ImageUrl was set to empty render no img, so they drop out of the list.
        Dim images = "return Array.from(document.querySelectorAll('#RadMenu1 img')).map(function (i) { return i.parentNode.textContent + ':' + i.src.split('/').pop(); }).join()"
        ' Expert is in the "mode" group, so it alone gets the circle and Label1 takes its text.
        ClickItem("RadMenu1", "Expert")
        Assert.Equal("Expert:circle.gif", Run(images))
        Assert.Equal("Expert", browser.FindElement(By.Id("Label1")).Text)
        ClickItem("RadMenu1", "Rulers")
        Assert.Equal("Expert:circle.gif,Rulers:check.gif", Run(images))
        ' Rulers is the third "advanced" item, so the mapping that starts at Label2 sets Label4 to
        ' ON and the others to OFF.
        Assert.Equal("OFF OFF ON OFF", String.Join(" ", {"Label2", "Label3", "Label4", "Label5"}.Select(Function(id) browser.FindElement(By.Id(id)).Text)))
        ' A second click on Rulers clears its image, which turns its label back to OFF.
        ClickItem("RadMenu1", "Rulers")
        Assert.Equal("Expert:circle.gif", Run(images))
        Assert.Equal("OFF", browser.FindElement(By.Id("Label4")).Text)
    End Sub

    <Fact>
    Public Sub ExpandAnimationAppliesTheFormAndRefusesNonNumbers()
        Dim browser = Open("MenuExamplesVB/Functionality/ExpandAnimation/Default.aspx")
        ' The select's value is set by script; only the posted value matters, because the change
        ' is applied by the button's postback.
        Run("document.getElementById('ddlExpandType').value = 'OutBounce'")
        browser.FindElement(By.Id("editExpandDuration")).Clear()
        browser.FindElement(By.Id("editExpandDuration")).SendKeys("2000")
        browser.FindElement(By.Id("editCollapseDelay")).Clear()
        browser.FindElement(By.Id("editCollapseDelay")).SendKeys("50")
        Click("btnApplyChanges")
        ' After the postback, the client-side settings carry the three submitted values in the
        ' order type, duration, delay.
        Assert.Equal("OutBounce,2000,50", Run("var s = RadMenu1.Settings; return [s.ExpandAnimation.Type, s.ExpandAnimation.Duration, s.CollapseDelay].join()"))
        Hover("Animals")
        WaitFor("return RadMenu1.Items[0].IsOpen")
        ' While the group opens, the slide element is clipped with an inset clip path.
        Assert.StartsWith("inset(", Run("return RadMenu1.Items[0].SlideElement.style.clipPath").ToString())

        browser.FindElement(By.Id("editExpandDelay")).Clear()
        browser.FindElement(By.Id("editExpandDelay")).SendKeys("soon")
        ' This is a plain click because a rejected value may not reload the page, and PostBack
        ' would then time out waiting for a new document.
        browser.FindElement(By.Id("btnApplyChanges")).Click()
        WaitFor("var v = document.getElementById('ExpandDelayNumber'); return v != null && v.offsetHeight > 0")
        Assert.Equal("Enter a whole number", browser.FindElement(By.Id("ExpandDelayNumber")).Text)
        ' The refused entry is not applied, so ExpandDelay keeps the value it already had, 100.
        Assert.Equal(100, Convert.ToInt32(Run("return RadMenu1.Settings.ExpandDelay")))
    End Sub

    <Fact>
    Public Sub OffsetingTheGroupsShiftsTheChildGroupsAndRefusesNonNumbers()
        Dim browser = Open("MenuExamplesVB/Functionality/OffsetingTheGroups/Default.aspx")
        browser.FindElement(By.Id("editOffsetX")).Clear()
        browser.FindElement(By.Id("editOffsetX")).SendKeys("30")
        browser.FindElement(By.Id("editOffsetY")).Clear()
        browser.FindElement(By.Id("editOffsetY")).SendKeys("-5")
        Click("btnApplyChanges")
        Hover("Pictures")
        WaitFor("return RadMenu1.Items[1].IsOpen")
        Dim place = GroupOffset("RadMenu1", "Pictures").ToString().Split(","c)
        ' The left offset equals OffsetX exactly.
        Assert.Equal("30", place(0))
        ' The top offset is the item height plus OffsetY, so an item 24 pixels high must give a
        ' top of 19.
        Assert.Equal(CInt(place(3)) - 5, CInt(place(1)))

        browser.FindElement(By.Id("editOffsetY")).Clear()
        browser.FindElement(By.Id("editOffsetY")).SendKeys("1.5")
        browser.FindElement(By.Id("btnApplyChanges")).Click()
        ' A value of 1.5 counts as not whole, so the validator message for OffsetY must become
        ' visible.
        WaitFor("var v = document.getElementById('OffsetYNumber'); return v != null && v.offsetHeight > 0")
        Assert.Equal("Enter a whole number", browser.FindElement(By.Id("OffsetYNumber")).Text)
    End Sub

    <Fact>
    Public Sub ExpandDirectionOpensTheFourMenusTheirFourWays()
        Open("MenuExamplesVB/Functionality/ExpandDirection/Default.aspx")
        ' The ids differ in case, and script globals are case-sensitive, so each name must be
        ' written exactly as it is on the page.
        For Each menu In {"RadMenu1", "Radmenu2", "Radmenu3", "Radmenu4"}
            ' Opening all four by script lets every group be measured while they are open
            ' together, with no hover moving between them.
            Run(menu + ".Items[0].Open()")
        Next
        ' left, top, item width, item height, group width, group height
        Dim up = GroupOffset("RadMenu1", "Opens up").ToString().Split(","c)
        ' Opening up puts the group's top one group height above the item.
        Assert.Equal({"0", "-" + up(5)}, {up(0), up(1)})
        Dim down = GroupOffset("Radmenu2", "Opens down").ToString().Split(","c)
        ' Opening down puts the group's top one item height below the item's top.
        Assert.Equal({"0", down(3)}, {down(0), down(1)})
        Dim left = GroupOffset("Radmenu3", "Opens left").ToString().Split(","c)
        ' Opening left puts the group's left edge one group width before the item.
        Assert.Equal({"-" + left(4), "0"}, {left(0), left(1)})
        Dim right = GroupOffset("Radmenu4", "Opens right").ToString().Split(","c)
        ' Opening right puts the group's left edge one item width after the item's left edge.
        Assert.Equal({right(2), "0"}, {right(0), right(1)})
    End Sub

    <Fact>
    Public Sub ItemFlowSwitchesTheRootItemsLayout()
        Dim browser = Open("MenuExamplesVB/Functionality/ItemFlow/Default.aspx")
        ' True only when the second root item starts at or below the bottom of the first, which
        ' means the root items are stacked vertically.
        Dim below = "return RadMenu1.Items[1].Element.getBoundingClientRect().top >= RadMenu1.Items[0].Element.getBoundingClientRect().bottom"
        Assert.Equal(False, Run(below))
        PostBack(Sub() browser.FindElement(By.CssSelector("input[value=Vertical]")).Click())
        Assert.Equal(True, Run(below))
        PostBack(Sub() browser.FindElement(By.CssSelector("input[value=Horizontal]")).Click())
        Assert.Equal(False, Run(below))
    End Sub

    <Fact>
    Public Sub ShowPathMarksTheClickedItemAndItsAncestors()
        Open("MenuExamplesVB/Programming/ShowPath/Default.aspx")
        ClickItem("RadMenu1", "Editor")
        ' Editor is two levels deep, so it and both of its ancestors are marked, listed from the
        ' root down.
        Assert.Equal("Products,Controls,Editor", Focused("RadMenu1"))
        ClickItem("RadMenu1", "Company")
        ' Company is a root item, so only it is marked, and the marks from the earlier click have
        ' been cleared.
        Assert.Equal("Company", Focused("RadMenu1"))
    End Sub

    <Fact>
    Public Sub ServerEventsShowsThePathOfTheClickedItem()
        Dim browser = Open("MenuExamplesVBNET/Menu/Examples/Design/ServerEvents/Default.aspx")
        ClickItem("Menu1", "Paste")
        ' The message gives the path from the root, joined by " > ".
        Assert.Equal("Server event raised -- you clicked: Edit > Paste", browser.FindElement(By.Id("Message")).Text)
        ClickItem("Menu1", "Help")
        ' A root item's path is just its own text.
        Assert.Equal("Server event raised -- you clicked: Help", browser.FindElement(By.Id("Message")).Text)
    End Sub

    <Fact>
    Public Sub BreadCrumbWritesTheTrailFromTheRoot()
        Dim browser = Open("MenuExamplesVBNET/Programming/BreadCrumb/Default.aspx")
        ClickItem("RadMenu1", "Gaming")
        ' Non-breaking spaces become plain spaces before trimming, and each step of the trail ends
        ' with ">".
        Assert.Equal("Computers > Laptops > Gaming >", browser.FindElement(By.Id("BreadCrumb")).Text.Replace(ChrW(160), " ").Trim())
        ClickItem("RadMenu1", "Phones")
        Assert.Equal("Phones >", browser.FindElement(By.Id("BreadCrumb")).Text.Replace(ChrW(160), " ").Trim())
    End Sub

    <Fact>
    Public Sub MultipleMenusCopiesTheClickedItemsDescendants()
        Open("MenuExamplesVBNET/Menu/Examples/Programming/MultipleMenus/Default.aspx")
        ClickItem("Menu1", "America")
        ' The second menu is filled with the descendants of the clicked item, each followed by its
        ' own children.
        Assert.Equal("Canada,Toronto,Mexico", ItemTexts("RadMenu1"))
        ClickItem("Menu1", "Europe")
        ' Clicking another item replaces the copied items instead of adding to them.
        Assert.Equal("France,Paris,Lyon,Italy,Rome", ItemTexts("RadMenu1"))
    End Sub

    <Fact>
    Public Sub XmlDefinitionLoadsTheFileOnceAndKeepsIt()
        Open("MenuExamplesVBNET/Programming/XmlDefinition/Default.aspx")
        Assert.Equal("Home,Products,Web Controls,Menu,Tree,Desktop Controls,About", ItemTexts("RadMenu1"))
        Click("Button1")
        ' After a postback the list is the same, with no items doubled.
        Assert.Equal("Home,Products,Web Controls,Menu,Tree,Desktop Controls,About", ItemTexts("RadMenu1"))
    End Sub

    <Fact>
    Public Sub AddRemoveItemsChangesTheMenuAndTheChangesLast()
        Dim browser = Open("MenuExamplesVBNET/Menu/Examples/Design/AddRemoveItems/Default.aspx")
        ClickItem("Menu1", "Item 1")
        ClickItem("Menu1", "Item 4")
        ClickItem("Menu1", "Item 6")
        ClickItem("Menu1", "Item 5")
        ClickItem("Menu1", "New Item 1")
        ' After the five clicks, the new items are under Add At Runtime, the clicked Remove At
        ' Runtime children are gone, and all of this survives the later postbacks.
        Assert.Equal("Add At Runtime,Item 1,Item 2,New Item 1,New New Item 1,Remove At Runtime,Item 3,Disable At Runtime,Item 6,Item 7", ItemTexts("Menu1"))
        ' Only the clicked Disable At Runtime child is turned off, and its sibling stays enabled.
        Assert.Equal("false,true", Run("return [Menu1.FindItemByText('Item 6').Enabled, Menu1.FindItemByText('Item 7').Enabled].join()"))
        ' The disabled item's li, two levels above its span, carries the rmDisabled class.
        Assert.Contains("rmDisabled", browser.FindElement(By.XPath("//span[text()='Item 6']/../..")).GetAttribute("class"))
    End Sub

    <Fact>
    Public Sub ProgrammaticCreationShowsTheCurrentTimeAndDate()
        Open("MenuExamplesVBNET/Menu/Examples/Design/ProgrammaticCreation/Default.aspx")
        Dim texts = ItemTexts("RadMenu1").ToString()
        ' The clock is read after the page has been served, so it can be slightly later than the
        ' page's own reading.
        Dim now = DateTime.Now
        Assert.StartsWith("Current Time,Hours : ", texts)
        ' The hour of one minute earlier is also accepted, in case the page read the clock just
        ' before the hour changed; the text is passed as the failure message.
        Assert.True(texts.Contains("Hours : " + now.Hour.ToString() + ",") OrElse texts.Contains("Hours : " + now.AddMinutes(-1).Hour.ToString() + ","), texts)
        Assert.Contains("Current Date,Year : " + now.Year.ToString() + ",Month : " + now.Month.ToString() + ",", texts)
    End Sub
End Class
