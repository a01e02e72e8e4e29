using System;
using System.Threading;
using OpenQA.Selenium;
using OpenQA.Selenium.Chrome;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace RadMenu.Tests
{
	/// <summary>
	/// The example site started by scripts/test, and one headless Chromium for every test.
	/// </summary>
	internal static class Site
	{
		private static ChromeDriver _browser;

		public static string Url(string path)
		{
			return (Environment.GetEnvironmentVariable("SITE_URL") ?? "http://127.0.0.1:8080") + path;
		}

		public static ChromeDriver Browser
		{
			get
			{
				if (_browser == null)
				{
					ChromeOptions options = new ChromeOptions();
					options.BinaryLocation = "/usr/bin/chromium";
					options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-background-networking", "--window-size=1200,900");
					_browser = new ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options);
					AppDomain.CurrentDomain.ProcessExit += delegate { _browser.Quit(); };
				}
				return _browser;
			}
		}

		public static ChromeDriver Open(string path)
		{
			Browser.Navigate().GoToUrl(Url(path));
			return Browser;
		}

		public static object Run(string script)
		{
			return Browser.ExecuteScript(script);
		}

		/// <summary>
		/// Does what posts the page back and waits until the new page has loaded.
		/// </summary>
		public static void PostBack(Action action)
		{
			Run("document.documentElement.setAttribute('data-old', '1')");
			action();
			WaitFor("return document.readyState == 'complete' && !document.documentElement.hasAttribute('data-old')");
		}

		/// <summary>
		/// Clicks a menu item, found by its text, as a user does once its parents are open.
		/// </summary>
		public static void ClickItem(string menu, string text)
		{
			PostBack(delegate { Run("var item = " + menu + ".FindItemByText('" + text + "'); if (item.Parent) item.Parent.Open(); item.LinkElement.click();"); });
		}

		public static void WaitFor(string condition)
		{
			for (int i = 0; i < 100 && !true.Equals(Run(condition)); i++)
				Thread.Sleep(100);
			Assert.Equal(true, Run(condition));
		}

		public static void Hover(IWebElement element)
		{
			new OpenQA.Selenium.Interactions.Actions(Browser).MoveToElement(element).Perform();
		}
	}
}
