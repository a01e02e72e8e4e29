/*
 * Carries the RadMenuItem an event concerns, fixed at construction and read-only.
 */
using System;

namespace Telerik.WebControls
{
	public class RadMenuEventArgs : EventArgs
	{
		private RadMenuItem _item;

		public RadMenuEventArgs(RadMenuItem item) : base()
		{
			_item = item;
		}

		#region Properties

		public RadMenuItem Item
		{
			get
			{
				return _item;
			}
		}

		#endregion
	}
}
