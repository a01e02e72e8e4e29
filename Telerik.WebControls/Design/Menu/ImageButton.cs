/*
 * Provides the design-time pieces of the menu builder: an image-only button and the URL pickers
 * used in property grids. ImageButton loads embedded bitmaps by resource name, but only outside
 * design mode. Mouse and Enabled changes pick which bitmap goes into currentImage, and OnPaint
 * draws that bitmap. UrlEditor finds the component behind the property grid, takes its site, and
 * asks the Web Forms builder service for a URL relative to the current page. ImageUrlEditor only
 * swaps the dialog caption and the file filter.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.Drawing.Design;
using System.Web.UI.Design;
using System.ComponentModel.Design;
using System.Reflection;
using System.IO;
using Telerik.RadMenuUtils;

namespace Telerik.WebControls.Design.Menu
{
	/// <summary>
	/// Outside design mode, OnPaint never calls the base, so no button text or standard chrome is
	/// drawn; the button is just its current bitmap.
	/// </summary>
	[ToolboxItem(false)]
	public class ImageButton: System.Windows.Forms.Button
	{
		Image clickImage;
		Image hoverImage;
		/// <summary>
		/// currentImage is the bitmap OnPaint draws. The mouse handlers and Enabled switch it, and
		/// OnPaint falls back to BackgroundImage whenever it is null.
		/// </summary>
		Image currentImage;
		Image disabledImage;
		string clickImageSrc;
		string hoverImageSrc;
		string backgroundImageSrc;
		string disabledImageSrc;

		public ImageButton()
		{	
		}

		[
		Category("Appearance"),
		DefaultValue(""),
		Localizable(true)
		]
		public string DisabledImageSrc
		{
			get
			{
				return disabledImageSrc;
			}
			set
			{
				disabledImageSrc = value;
				// In design mode only the name is stored. A null name stores null but leaves any
				// previously loaded disabled image in place.
				if(!DesignMode && value != null)
				{
					disabledImage = GetImageFromResource(disabledImageSrc);
				}
			}
		}

		[
		Category("Appearance"),
		DefaultValue(""),
		Localizable(true)
		]
		public string BackgroundImageSrc
		{
			get
			{
				return backgroundImageSrc;
			}
			set
			{
				backgroundImageSrc = value;
				if(!DesignMode)
				{
					// The cast to Bitmap holds because GetImageFromResource always builds a
					// Bitmap. The window region then comes from BitmapToRegion.Convert of that
					// same bitmap.
					this.BackgroundImage = GetImageFromResource(backgroundImageSrc);
									Region = BitmapToRegion.Convert((Bitmap)this.BackgroundImage);				}
			}
		}
		[
		Category("Appearance"),
		DefaultValue(""),
		Localizable(true)
		]
		public string HoverImageSrc
		{
			get
			{
				return hoverImageSrc;
			}
			set
			{
				hoverImageSrc = value;
				if(!DesignMode)
				{
					hoverImage = GetImageFromResource(hoverImageSrc);
				}
			}
		}
		[
		Category("Appearance"),
		DefaultValue(""),
		Localizable(true)
		]
		public string ClickImageSrc
		{
			get
			{
				return clickImageSrc;
			}
			set
			{
				clickImageSrc = value;
				if(!DesignMode)
				{
					clickImage = GetImageFromResource(clickImageSrc);
				}
			}
		}
		internal static Image GetImageFromResource(string name)
		{
			// The manifest name is the name prefixed with the namespace and ControlTitle, for
			// example "x.gif" becomes "Telerik.WebControls." + ControlTitle + "Resources.x.gif".
			name = "Telerik.WebControls."+ControlHelper.ControlTitle + "Resources." + name;
			
			Assembly thisAssembly = Assembly.GetExecutingAssembly();
			Stream stream;
			stream = thisAssembly.GetManifestResourceStream(name);
			if (stream == null)
			{
				// A missing resource surfaces as an exception naming the full manifest name, so a
				// wrong property value fails loudly in the setter.
				throw new NullReferenceException("Cannot find " + name);
			}
			return new Bitmap(stream);
		}
		
		/// <summary>
		/// This hides the base property with new, so the image switch happens only when Enabled is
		/// set through an ImageButton-typed reference.
		/// </summary>
		public new bool Enabled
		{
			get
			{
				return base.Enabled;
			}
			set
			{
				base.Enabled = value;		
				// When no disabled image was loaded, a disabled button keeps showing its
				// background image.
				if(value ==  false && disabledImage != null)
				{
					currentImage = disabledImage;
				}
				else
				{
					currentImage = this.BackgroundImage;
				}
				Invalidate();
			}
		}
		
		protected override void OnMouseDown(MouseEventArgs e)
		{
			// If no click image was loaded, currentImage becomes null and OnPaint falls back to
			// the background image.
			currentImage = clickImage;
			Invalidate();
			base.OnMouseDown (e);
		}
		protected override void OnMouseUp(MouseEventArgs e)
		{
			currentImage = hoverImage;
			Invalidate();
			base.OnMouseUp (e);
		}
		protected override void OnMouseEnter(System.EventArgs e)
		{
			currentImage = hoverImage;
			Invalidate();
			base.OnMouseEnter (e);
		}
		protected override void OnMouseLeave(System.EventArgs e)
		{
			// A disabled button keeps its disabled image when the mouse leaves.
			if(this.Enabled)
			{
				currentImage = this.BackgroundImage;
				Invalidate();
			}
			base.OnMouseLeave (e);
		}
		protected override void OnPaint(PaintEventArgs e)
		{
			if(DesignMode)
			{
				base.OnPaint (e);
			}
			else
			{
				if(currentImage == null && this.BackgroundImage != null)
				{
					currentImage = this.BackgroundImage;
				}
				if(currentImage != null)
				{
					// The image is drawn at its natural size from the top-left corner and is not
					// scaled to the control's bounds.
					e.Graphics.DrawImage(currentImage, new Rectangle(0, 0, currentImage.Width, currentImage.Height));
				}
			}
		}

		protected override void Dispose(bool disposing)
		{
			base.Dispose (disposing);
			if(hoverImage != null)
			{
				hoverImage.Dispose();
			}
			if(clickImage != null)
			{
				clickImage.Dispose();
			}
			if(disabledImage != null)
			{
				disabledImage.Dispose();
			}
			if(this.BackgroundImage != null)
			{
				this.BackgroundImage.Dispose();
			}
		}
	}

	internal class UrlEditor : UITypeEditor
	{
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			// Without the Windows Forms editor service no dialog can be shown, so the value comes
			// back unchanged.
			if ((provider != null) && provider.GetService(typeof(IWindowsFormsEditorService)) != null)
			{
				IComponent component = null;
				if (context.Instance is IComponent)
				{
					component = (IComponent)context.Instance;
				}
				else if (context.Instance is object[])
				{
					// With several components selected, only the first one supplies the site.
					object[] arr = (object[])context.Instance;
					if (arr[0] is IComponent)
						component = (IComponent)arr[0];
				}
				string url = BuildUrl(component, (string)value, this.Caption, this.Filter, this.Options);
				// A null URL (cancelled dialog or unavailable service) keeps the old value.
				if (url != null)
				{
					value = url;
				}
			}
			return value;
		}

		protected virtual string Caption
		{
			get
			{
				return "Select URL";
			}
		}

		protected virtual string Filter
		{
			get
			{
				return "All Files(*.*)|*.*|";
			}
		}

		protected virtual UrlBuilderOptions Options
		{
			get
			{
				return UrlBuilderOptions.None;
			}
		}

		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.Modal;
		}

		public static string BuildUrl(IComponent component, string initialUrl, string caption, string filter, UrlBuilderOptions options)
		{
			string documentUrl = string.Empty;
			string url = null;
			// A component with no site of its own is treated as a RadMenuItem and borrows its
			// menu's site.
			ISite site = (component.Site != null) ? component.Site : ((RadMenuItem)component).Menu.Site;
			if (site == null)
			{
				return null;
			}
			
			IWebFormsDocumentService service = (IWebFormsDocumentService)site.GetService(typeof(IWebFormsDocumentService));
			if (service != null)
			{
				documentUrl = service.DocumentUrl;
			}
			IWebFormsBuilderUIService service2 = (IWebFormsBuilderUIService)site.GetService(typeof(IWebFormsBuilderUIService));
			if (service2 != null)
			{
				// The page's document URL is passed as the base, so the picked file can be
				// expressed relative to the page. Without this service the method returns null.
				url = service2.BuildUrl(null, initialUrl, documentUrl, caption, filter, options);
			}
			return url;
		}
	}

	internal class ImageUrlEditor : UrlEditor
	{		
		protected override string Filter
		{
			get
			{
				return "Image Files(*.gif;*.jpg;*.jpeg;*.bmp;*.wmf;*.png)|*.gif;*.jpg;*.jpeg;*.bmp;*.wmf;*.png|All Files(*.*)|*.*|";
			}
		}
		protected override string Caption
		{
			get
			{
				return "Select Image";
			}
		}
	}
}
