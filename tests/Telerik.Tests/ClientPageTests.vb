''' <summary>
''' The VB example pages whose jobs run in the browser.
''' </summary>
Public Class ClientPageTests

    ''' <summary>
    ''' The caption goes into a single-quoted XPath literal and must match a span's whole text;
    ''' FindElement throws when no such span exists, so a False result means the span is in the page
    ''' but hidden.
    ''' </summary>
    Private Shared Function Shown(ByVal text As String) As Boolean
        Return Browser.FindElement(By.XPath("//span[text()='" + text + "']")).Displayed
    End Function

    <Fact>
    Public Sub OverviewOpensAThirdLevelGroupOnHover()
        Open("MenuExamplesVBNET/Menu/Examples/Functionality/Overview/Default.aspx")
        ' Before any hover, a caption below the root level must still be hidden.
        Assert.False(Shown("Football"))
        For Each caption In {"Sports", "Football", "Premier League"}
            Hover(caption)
            ' Each item must report IsOpen before the next caption is hovered, because the next
            ' caption sits in the group that this hover opens.
            WaitFor("return RadMenu1.FindItemByText('" + caption + "').IsOpen")
        Next
        ' Once the whole chain is open, a caption in the deepest group shows, while one outside
        ' the opened chain stays hidden.
        Assert.True(Shown("Fixtures"))
        Assert.False(Shown("World"))
    End Sub

    <Fact>
    Public Sub RightToLeftOpensSubmenusToTheLeft()
        Open("MenuExamplesVB/Functionality/RightToLeft/Default.aspx")
        ' Hovering this caption must open Items[0], which the wait below checks.
        Hover("ملف")
        WaitFor("return RadMenu1.Items[0].IsOpen")
        Dim place = GroupOffset("RadMenu1", "ملف").ToString().Split(","c)
        ' GroupOffset yields left, top, item width, item height, group width, group height, so a
        ' left offset equal to minus the group width means the group's right edge meets the item's
        ' left edge.
        Assert.Equal("-" + place(4), place(0))
    End Sub

    <Fact>
    Public Sub ScrollingGroupIsShorterThanItsItemsAndScrolls()
        Open("MenuExamplesVB/Functionality/Scrolling/Default.aspx")
        Hover("Countries")
        WaitFor("return RadMenu1.Items[0].IsOpen")
        ' The group's visible height must be exactly 100 pixels while its content is taller than
        ' 200, so the group can only show part of its items.
        Assert.Equal(100, Convert.ToInt32(Run("return RadMenu1.Items[0].SlideElement.clientHeight")))
        Assert.True(Convert.ToInt32(Run("return RadMenu1.Items[0].SlideElement.scrollHeight")) > 200)
        ' Asking for a scrollTop far past the end clamps to the largest possible value, which is
        ' above zero only if the group really scrolls.
        Run("RadMenu1.Items[0].SlideElement.scrollTop = 1000")
        Assert.True(Convert.ToInt32(Run("return RadMenu1.Items[0].SlideElement.scrollTop")) > 0)
    End Sub

    <Fact>
    Public Sub TemplatesShowTheMenuWideAndTheItemsOwnTemplate()
        Dim browser = Open("MenuExamplesVB/Functionality/Templates/Default.aspx")
        Assert.Contains("Menu-wide template", browser.FindElement(By.CssSelector("#RadMenu1 li:nth-child(1) .rmTemplate")).Text)
        Assert.Contains("Search:", browser.FindElement(By.CssSelector("#RadMenu1 li:nth-child(2) .rmTemplate")).Text)
        Assert.Equal(1, browser.FindElements(By.CssSelector("#RadMenu1 li:nth-child(2) input[type=text]")).Count)
    End Sub

    <Fact>
    Public Sub ClientEventsReportsTheCheckedEventsOnly()
        Dim browser = Open("MenuExamplesVBNET/Menu/Examples/Design/ClientEvents/Default.aspx")
        Click("MouseOver")
        Click("ItemOpen")
        Hover("Music")
        WaitFor("return RadMenu1.Items[0].IsOpen")
        ' Each checked event adds one line to Label1, joined by a line feed, with MouseOver before
        ' ItemOpen.
        Assert.Equal("MouseOver: Music" + vbLf + "ItemOpen: Music", browser.FindElement(By.Id("Label1")).Text)
        ' Clicking the MouseOver checkbox a second time unchecks it, so for Movies only ItemOpen
        ' is reported, and the label's earlier text is replaced.
        Click("MouseOver")
        Hover("Movies")
        WaitFor("return RadMenu1.Items[1].IsOpen")
        Assert.Equal("ItemOpen: Movies", browser.FindElement(By.Id("Label1")).Text)
    End Sub

    <Fact>
    Public Sub ClientSideApiOpensAndClosesAnItemFoundByText()
        Dim browser = Open("MenuExamplesVBNET/Programming/ClientSideAPI/Default.aspx")
        ' This is a plain click and not Click, because opening and closing happen in the browser
        ' with no postback to wait for.
        browser.FindElement(By.Id("OpenButton")).Click()
        Assert.True(Shown("Carrots"))
        Assert.False(Shown("Apples"))
        browser.FindElement(By.Id("CloseButton")).Click()
        Assert.False(Shown("Carrots"))
        Assert.True(Shown("Fruit"))
    End Sub

    <Fact>
    Public Sub CustomAttributesToggledInTheBrowserStyleTheParagraph()
        Dim browser = Open("MenuExamplesVBNET/Programming/CustomAttributes/Default.aspx")
        ' Before any click, each item's State attribute reads "unchecked".
        Assert.Equal("unchecked", Run("return RadMenu1.FindItemByText('Bold').GetAttribute('State')"))
        ' Format is opened by script so that Bold and Underline are showing before their spans are
        ' clicked.
        Run("RadMenu1.FindItemByText('Format').Open()")
        browser.FindElement(By.XPath("//span[text()='Bold']")).Click()
        browser.FindElement(By.XPath("//span[text()='Underline']")).Click()
        Assert.Equal("checked", Run("return RadMenu1.FindItemByText('Underline').GetAttribute('State')"))
        ' Apply posts the page back, and the paragraph's style is built from the items' states.
        Click("ApplyButton")
        Dim style = browser.FindElement(By.Id("Paragraph")).GetAttribute("style")
        ' Spaces are removed because the browser writes the style with a space after the colon.
        Assert.Contains("font-weight:bold", style.Replace(" ", ""))
        Assert.Contains("underline", style)
        Assert.DoesNotContain("italic", style)
        ' After the postback, the states are still the ones set in the browser: Bold stays checked
        ' and Italic was never touched.
        Assert.Equal("checked,unchecked", Run("return [RadMenu1.FindItemByText('Bold').GetAttribute('State'), RadMenu1.FindItemByText('Italic').GetAttribute('State')].join()"))
    End Sub

    <Fact>
    Public Sub OpenOnPostbackOpensTheTypedItem()
        Dim browser = Open("MenuExamplesVBNET/Programming/OpenOnPostback/Default.aspx")
        browser.FindElement(By.Id("TextBox1")).SendKeys("Options")
        Click("Button1")
        ' The typed text names a root item; after the postback its group is open, so its child
        ' shows while another root item's child stays hidden.
        Assert.True(Shown("Advanced"))
        Assert.False(Shown("New"))
    End Sub
End Class
