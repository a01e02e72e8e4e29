namespace Telerik.RadMenuUtils
{
	internal class ControlHelper
	{
		/// <summary>
		/// The control's part of the names of the resources embedded in this assembly.
		/// </summary>
		public const string ControlTitle = "RadMenu";
	}
}
