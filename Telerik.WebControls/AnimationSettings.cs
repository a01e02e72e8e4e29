using System.ComponentModel;
using System.Web.UI;
using Telerik.WebControls.Serialization.Menu;

namespace Telerik.WebControls
{
	/// <summary>
	/// How a group of items is animated when it opens or closes.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class AnimationSettings : MenuObjectWithState
	{
		public AnimationSettings(string name, StateBag viewState)
			: base(name, viewState)
		{
		}

		/// <summary>
		/// The easing of the animation; None shows or hides the group at once.
		/// </summary>
		[ClientSerializable]
		[DefaultValue(AnimationType.None)]
		[NotifyParentProperty(true)]
		public AnimationType Type
		{
			get
			{
				if (ViewState["Type"] == null)
					return AnimationType.None;

				return (AnimationType)ViewState["Type"];
			}
			set
			{
				ViewState["Type"] = value;
			}
		}

		/// <summary>
		/// The length of the animation in milliseconds.
		/// </summary>
		[ClientSerializable]
		[DefaultValue(300)]
		[NotifyParentProperty(true)]
		public int Duration
		{
			get
			{
				if (ViewState["Duration"] == null)
					return 300;

				return (int)ViewState["Duration"];
			}
			set
			{
				ViewState["Duration"] = value;
			}
		}
	}
}
