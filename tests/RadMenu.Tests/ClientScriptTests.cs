/*
 * Runs RadMenu's client script in the shared headless Chromium. One test hovers items and checks
 * that groups open at once and close only after a delay. The other installs an
 * OnClientItemClicking handler and checks that its false return keeps the page from posting back.
 */
using System.Threading;
using OpenQA.Selenium;
using Xunit;

namespace RadMenu.Tests
{
	/// <summary>
	/// RadMenu's client script in Chromium: groups opening and closing, and ItemClicking.
	/// </summary>
	public class ClientScriptTests
	{
		[Fact]
		public void PointingOpensNestedGroupsAndLeavingClosesThemAfterTheDelay()
		{
			IWebDriver browser = Site.Open("/Telerik.QuickStart/MenuExamplesCS/Programming/ShowPath/Default.aspx");
			IWebElement grid = browser.FindElement(By.XPath("//span[text()='Grid']"));
			Site.Hover(browser.FindElement(By.XPath("//span[text()='Products']")));
			Site.WaitFor("return RadMenu1.Items[0].IsOpen");
			Site.Hover(browser.FindElement(By.XPath("//span[text()='Controls']")));
			Site.WaitFor("return RadMenu1.FindItemByText('Controls').IsOpen");
			Assert.True(grid.Displayed);

			// Pointing at a p element leaves the menu; 200 ms later Grid is still shown, so
			// closing is delayed, and WaitFor then polls for up to about ten seconds until the
			// group closes.
			Site.Hover(browser.FindElement(By.TagName("p")));
			Thread.Sleep(200);
			Assert.True(grid.Displayed);
			Site.WaitFor("return !RadMenu1.Items[0].IsOpen");
			Assert.False(grid.Displayed);
			Assert.False(browser.FindElement(By.XPath("//span[text()='Reporting']")).Displayed);
		}

		[Fact]
		public void ItemClickingHandlerThatReturnsFalseStopsThePostBack()
		{
			IWebDriver browser = Site.Open("/Telerik.QuickStart/MenuExamplesCSharp/Menu/Examples/Design/ServerEvents/DefaultCS.aspx");
			Site.Run("window.Refuse = function (menu, eventArgs) { window.refused = eventArgs.Item.Text; return false; }; Menu1.Settings.OnClientItemClicking = 'Refuse';");
			// A reload would drop this attribute, so finding it still present afterwards shows
			// that the page was not replaced.
			Site.Run("document.documentElement.setAttribute('data-old', '1')");
			browser.FindElement(By.XPath("//span[text()='Help']")).Click();
			// A fixed wait is used because no new page is expected.
			Thread.Sleep(1000);
			Assert.Equal("Help", Site.Run("return window.refused"));
			Assert.Equal(true, Site.Run("return document.documentElement.hasAttribute('data-old')"));
			Assert.Equal("", browser.FindElement(By.Id("Message")).Text);
		}
	}
}
