Imports OpenQA.Selenium.Chrome

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The example site started by scripts/test, and one headless Chromium for every test.
''' </summary>
Friend Module Site
    ''' <summary>
    ''' A single driver is created on first use and shared by every test, and parallel test runs are
    ''' turned off for the whole assembly so that no two tests drive it at once.
    ''' </summary>
    Private _browser As ChromeDriver

    Public Const Examples As String = "/Telerik/"

    Public ReadOnly Property Browser As ChromeDriver
        Get
            If _browser Is Nothing Then
                Dim options As New ChromeOptions()
                options.BinaryLocation = "/usr/bin/chromium"
                ' The fixed window size keeps pixel positions, such as the offsets the tests
                ' compare, the same on every run.
                options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-background-networking", "--window-size=1200,900")
                _browser = New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options)
                ' The browser is closed only when the test process exits, not after each test.
                AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() _browser.Quit()
            End If
            Return _browser
        End Get
    End Property

    Public Function Open(ByVal page As String) As ChromeDriver
        Dim root As String = Environment.GetEnvironmentVariable("SITE_URL")
        Browser.Navigate().GoToUrl(If(root, "http://127.0.0.1:8080") + Examples + page)
        Return Browser
    End Function

    Public Function Run(ByVal script As String) As Object
        Return Browser.ExecuteScript(script)
    End Function

    ''' <summary>
    ''' Does what posts the page back and waits until the new page has loaded.
    ''' </summary>
    Public Sub PostBack(ByVal action As Action)
        ' The marker sits on the current document; a newly loaded page has a fresh root element
        ' without it, so its absence proves that the page has been replaced.
        Run("document.documentElement.setAttribute('data-old', '1')")
        action()
        WaitFor("return document.readyState == 'complete' && !document.documentElement.hasAttribute('data-old')")
    End Sub

    Public Sub ClickItem(ByVal menu As String, ByVal text As String)
        ' Root items have no Parent; for any other item, its parent's group is opened first, and
        ' then the link is clicked through the DOM.
        PostBack(Sub() Run("var item = " + menu + ".FindItemByText('" + text + "'); if (item.Parent) item.Parent.Open(); item.LinkElement.click();"))
    End Sub

    Public Sub Click(ByVal id As String)
        PostBack(Sub() Browser.FindElement(By.Id(id)).Click())
    End Sub

    Public Sub WaitFor(ByVal condition As String)
        For i As Integer = 1 To 100
            ' True.Equals treats null or any non-Boolean result as not yet, and the loop gives up
            ' after 100 tries at 100 ms, about ten seconds.
            If True.Equals(Run(condition)) Then Return
            Thread.Sleep(100)
        Next
        ' After the last try, the condition is run once more so that the failure reports its
        ' actual value.
        Assert.Equal(True, Run(condition))
    End Sub

    Public Sub Hover(ByVal text As String)
        Dim actions As New Interactions.Actions(Browser)
        ' The pointer moves onto the span whose whole text matches, which fires the menu's hover
        ' handling.
        actions.MoveToElement(Browser.FindElement(By.XPath("//span[text()='" + text + "']"))).Perform()
    End Sub

    Public Function ItemTexts(ByVal menu As String) As Object
        ' This returns the Text of every item in AllItems, joined with commas.
        Return Run("return " + menu + ".AllItems.map(function (i) { return i.Text; }).join()")
    End Function

    ''' <summary>
    ''' Where the group of an item opened, relative to the item: "left,top" in pixels.
    ''' </summary>
    Public Function GroupOffset(ByVal menu As String, ByVal text As String) As Object
        ' After left and top, it adds the item's width and height and then the group's width and
        ' height, each rounded to whole pixels.
        Return Run("var item = " + menu + ".FindItemByText('" + text + "'); var a = item.Element.getBoundingClientRect(), b = item.SlideElement.getBoundingClientRect(); return Math.round(b.left - a.left) + ',' + Math.round(b.top - a.top) + ',' + Math.round(a.width) + ',' + Math.round(a.height) + ',' + Math.round(b.width) + ',' + Math.round(b.height);")
    End Function
End Module
