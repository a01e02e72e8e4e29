using System.Web.UI;

namespace Telerik.QuickStart
{
	/// <summary>
	/// The base class of the QuickStart example pages.
	/// </summary>
	public class XhtmlPage : Page
	{
	}
}
