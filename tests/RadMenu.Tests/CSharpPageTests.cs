/*
 * Opens the C# QuickStart example pages in the shared headless Chromium through Site and checks
 * their menus after clicks and postbacks. It reads state from the page's script objects and DOM.
 * Focused and ItemTexts return page state as comma-joined strings, so each check compares one
 * string.
 */
using OpenQA.Selenium;
using Xunit;

namespace RadMenu.Tests
{
	/// <summary>
	/// The C# example pages, in Chromium against the site started by scripts/test.
	/// </summary>
	public class CSharpPageTests
	{
		private const string Examples = "/Telerik.QuickStart/";

		/// <summary>
		/// Texts of the first span in each li of #RadMenu1 that has the class focused, in document
		/// order, joined by the default comma of join().
		/// </summary>
		private static object Focused()
		{
			return Site.Run("return Array.from(document.querySelectorAll('#RadMenu1 li.focused')).map(function (li) { return li.querySelector('span').textContent; }).join()");
		}

		/// <summary>
		/// Texts of every item in the client object RadMenu1's AllItems list, joined by commas.
		/// </summary>
		private static object ItemTexts()
		{
			return Site.Run("return RadMenu1.AllItems.map(function (i) { return i.Text; }).join()");
		}

		[Fact]
		public void ShowPathMarksTheClickedItemAndItsAncestorsOnly()
		{
			Site.Open(Examples + "MenuExamplesCS/Programming/ShowPath/Default.aspx");
			Site.ClickItem("RadMenu1", "Grid");
			Assert.Equal("Products,Controls,Grid", Focused());
			// This second click checks that the marks from the Grid path are cleared, so only
			// Support and Forums are left.
			Site.ClickItem("RadMenu1", "Forums");
			Assert.Equal("Support,Forums", Focused());
		}

		[Fact]
		public void ServerEventsShowsThePathOfTheClickedItem()
		{
			IWebDriver browser = Site.Open(Examples + "MenuExamplesCSharp/Menu/Examples/Design/ServerEvents/DefaultCS.aspx");
			// The page has three root items and exactly one li inside a third-level group.
			Assert.Equal(3, browser.FindElements(By.CssSelector("#Menu1 > ul > li")).Count);
			Assert.Equal(1, browser.FindElements(By.CssSelector("#Menu1 > ul > li > div.rmSlide > ul > li > div.rmSlide li")).Count);
			// The class is read from the grandparent of the Save span.
			Assert.Equal("rmItem rmDisabled", browser.FindElement(By.XPath("//span[text()='Save']/../..")).GetAttribute("class"));
			Assert.EndsWith("/RadControls/Menu/Skins/Default/styles.css", browser.FindElement(By.CssSelector("link[rel=stylesheet]")).GetAttribute("href"));
			Assert.Equal("RadMenu RadMenu_Default", browser.FindElement(By.Id("Menu1")).GetAttribute("class"));
			Site.ClickItem("Menu1", "Recent");
			Assert.Equal("Server event raised -- you clicked: File > Open > Recent", browser.FindElement(By.Id("Message")).Text);
			// A postback from Button1 must clear the message left by the item click.
			Site.PostBack(delegate { browser.FindElement(By.Id("Button1")).Click(); });
			Assert.Equal("", browser.FindElement(By.Id("Message")).Text);
		}

		[Fact]
		public void MultipleMenusCopiesTheClickedItemsDescendants()
		{
			Site.Open(Examples + "MenuExamplesCSharp/Menu/Examples/Programming/MultipleMenus/DefaultCS.aspx");
			// The click goes to Menu1 but ItemTexts reads RadMenu1, so the expected lists are
			// RadMenu1's items; the second click checks that they are replaced, not appended.
			Site.ClickItem("Menu1", "Europe");
			Assert.Equal("France,Paris,Lyon,Italy,Rome", ItemTexts());
			Site.ClickItem("Menu1", "America");
			Assert.Equal("Canada,Toronto,Mexico", ItemTexts());
		}

		[Fact]
		public void OpenOnPostbackOpensTheTypedItemAndTakesQuotesAndTags()
		{
			IWebDriver browser = Site.Open(Examples + "MenuExamplesCSharp/Programming/OpenOnPostback/Default.aspx");
			browser.FindElement(By.Id("TextBox1")).SendKeys("Options");
			Site.PostBack(delegate { browser.FindElement(By.Id("Button1")).Click(); });
			Assert.True(browser.FindElement(By.XPath("//span[text()='General']")).Displayed);
			Assert.True(browser.FindElement(By.XPath("//span[text()='Macros']")).Displayed);

			browser.FindElement(By.Id("TextBox1")).Clear();
			// The input holds a double quote, a closing script tag and a b tag; it must come back
			// unchanged in the text box, and General must stay hidden.
			browser.FindElement(By.Id("TextBox1")).SendKeys("a\"b</script><b>x");
			Site.PostBack(delegate { browser.FindElement(By.Id("Button1")).Click(); });
			Assert.Equal("a\"b</script><b>x", browser.FindElement(By.Id("TextBox1")).GetAttribute("value"));
			Assert.False(browser.FindElement(By.XPath("//span[text()='General']")).Displayed);
		}

		[Fact]
		public void XmlDefinitionBuildsTheMenuFromTheFileAndKeepsItOnPostback()
		{
			IWebDriver browser = Site.Open(Examples + "MenuExamplesCSharp/Programming/XmlDefinition/DefaultCS.aspx");
			// The first pass checks the page as first loaded, and the second checks it after one
			// postback through Button1.
			for (int i = 0; i < 2; i++)
			{
				Assert.Equal("Home,Products,Web Controls,Menu,Tree,Desktop Controls,About", ItemTexts());
				Assert.Equal("new", Site.Run("return RadMenu1.FindItemByText('Menu').GetAttribute('Tag')"));
				Assert.Equal("Right", Site.Run("return RadMenu1.FindItemByText('Web Controls').GroupSettings.ExpandDirection"));
				Assert.Equal(false, Site.Run("return RadMenu1.FindItemByText('Desktop Controls').Enabled"));
				Site.PostBack(delegate { browser.FindElement(By.Id("Button1")).Click(); });
			}
		}
	}
}
