using System;
using System.ComponentModel;
using System.Web.UI.WebControls;
using System.Web.UI;

using Telerik.WebControls.Serialization.Menu;

namespace Telerik.WebControls
{
	public class RadMenuItemGroupSettings : MenuObjectWithState
	{
		public RadMenuItemGroupSettings(StateBag viewState)
			: base("Group", viewState)
		{

		}

		/// <summary>
		/// Gets or sets the orientation of child items. May be either Horizontal or Vertical.
		/// </summary>
		[ClientSerializable]
		[Description("Orientation of child items")]
		[DefaultValue(ItemFlow.Vertical)]
		public ItemFlow Flow
		{
			get
			{
				if (ViewState["Flow"] == null)
					return ItemFlow.Vertical;

				return (ItemFlow)ViewState["Flow"];
			}
			set
			{
				ViewState["Flow"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the direction in which the child items expands. May be Up,Down,Left and Right.
		/// Use Auto for automatic detection.
		/// </summary>
		[ClientSerializable]
		[DefaultValue(ExpandDirection.Auto)]
		[NotifyParentProperty(true)]
		[Description("Direction in which the child items expands")]
		public ExpandDirection ExpandDirection
		{
			get
			{
				if (ViewState["ExpandDirection"] == null)
					return ExpandDirection.Auto;

				return (ExpandDirection)ViewState["ExpandDirection"];
			}
			set
			{
				ViewState["ExpandDirection"] = value;
			}
		}

		/// <summary>
		/// Offset along x-axis from child items normal expand positions.
		/// </summary>
		[Description("Offset along x-axis from child items normal expand positions")]
		[DefaultValue(0)]
		[NotifyParentProperty(true)]
		[ClientSerializable]
		public int OffsetX
		{
			get
			{
				if (ViewState["OffsetX"] == null)
					return 0;

				return (int)ViewState["OffsetX"];
			}
			set
			{
				ViewState["OffsetX"] = value;
			}
		}

		/// <summary>
		/// Offset along y-axis from child items normal expand positions.
		/// </summary>
		[Description("Offset along x-axis from child items normal expand positions")]
		[DefaultValue(0)]
		[NotifyParentProperty(true)]
		[ClientSerializable]
		public int OffsetY
		{
			get
			{
				if (ViewState["OffsetY"] == null)
					return 0;

				return (int)ViewState["OffsetY"];
			}
			set
			{
				ViewState["OffsetY"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the width of child items. If this value is not set, 
		/// the minimum width that is required to fit all children is calculated.
		/// May be in pixels.
		/// </summary>
		[Description("Width of child items")]
		[DefaultValue(typeof(System.Web.UI.WebControls.Unit), "")]
		[NotifyParentProperty(true)]
		public Unit Width
		{
			get
			{
				if (ViewState["Width"] == null)
					return Unit.Empty;

				return (Unit)ViewState["Width"];
			}
			set
			{
				if (value.Value < 0)
					throw new ArgumentOutOfRangeException("value");

				ViewState["Width"] = value;
			}
		}

		/// <summary>
		/// Gets or sets the height ot child items. If this value is not set, 
		/// the height of the item is used. May be in pixels.
		/// </summary>
		[Description("Height ot child items")]
		[DefaultValue(typeof(System.Web.UI.WebControls.Unit), "")]
		[NotifyParentProperty(true)]
		public Unit Height
		{
			get
			{
				if (ViewState["Height"] == null)
					return Unit.Empty;

				return (Unit)ViewState["Height"];
			}
			set
			{
				if (value.Value < 0)
					throw new ArgumentOutOfRangeException("Height");

				ViewState["Height"] = value;
			}
		}
	}

	public enum AnimationType
	{
		None,
		Linear,
		InQuad,
		OutQuad,
		InOutQuad,
		InCubic,
		OutCubic,
		InOutCubic,
		InQuart,
		OutQuart,
		InOutQuart,
		InQuint,
		OutQuint,
		InOutQuint,
		InSine,
		OutSine,
		InOutSine,
		InExpo,
		OutExpo,
		InOutExpo,
		InBack,
		OutBack,
		InOutBack,
		InBounce,
		OutBounce,
		InOutBounce,
		InElastic,
		OutElastic,
		InOutElastic
	}

	/// <summary>
	/// Possible orientations of child items.
	/// </summary>
	public enum ItemFlow
	{
		/// <summary>
		/// Vertical orientation.
		/// </summary>
		Vertical,

		/// <summary>
		/// Horizontal orientation. 
		/// </summary>
		Horizontal
	}

	public enum ExpandDirection
	{
		/// <summary>
		/// Automatic detection of expand direction. Usefull if the Flow and Location settings are properly set.
		/// </summary>
		Auto,

		/// <summary>
		/// Always expand the menu above the item i.e. in vertical direction.
		/// </summary>
		Up,

		/// <summary>
		/// Always expand the menu below the item i.e. in vertical direction.
		/// </summary>
		Down,

		/// <summary>
		/// Always expand the menu on the left side of the item i.e. in horizontal direction.
		/// </summary>
		Left,

		/// <summary>
		/// Alwayes expand the menu on the right side of the item i.e. in horizontal direction.
		/// </summary>
		Right
	}
}
