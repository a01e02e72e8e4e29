using System;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace Telerik.WebControls.Design.Menu
{
	/// <summary>
	/// Converts a Bitmap into a Region by scanning each pixel just like the Windows API does
	/// </summary>
	internal class BitmapToRegion
	{
		private BitmapToRegion()
		{			
		}

		/// <summary>
		/// Converts a Bitmap into a Region by scanning each pixel just like the Windows API does
		/// </summary>
		/// <param name="bitmap">The source bitmap</param>
		/// <returns>A Region equivalent of the Bitmap</returns>
		public static Region Convert(Bitmap bitmap)
		{
			if (bitmap == null)
			{
				throw new ArgumentNullException("Bitmap", "Bitmap cannot be null!");                
			}
            
			Color transparentColor = bitmap.GetPixel(0,0);
			GraphicsUnit graphicsUnit = GraphicsUnit.Pixel;
			RectangleF imageBounds = bitmap.GetBounds(ref graphicsUnit);
			int width = (int)imageBounds.Width, height = (int)imageBounds.Height;
			using (GraphicsPath graphicsPath = new GraphicsPath())
			{
			
				if (transparentColor != Color.FromArgb(255, 0, 255))
				{
					graphicsPath.AddRectangle(new Rectangle(0, 0, width, height));
					return new Region(graphicsPath);
				}
			
				//scan each pixel, grouping same color pixels in a region
				for( int y = 0; y < height; y++)
				{
					for( int x = 0; x < width; x++ )
					{
						//if not transparentColor, try to group a region from that pixel
						if (bitmap.GetPixel(x, y) != transparentColor)
						{
							int gX = x; //remeber the position of group start
							//search the rectangular border of a color region
							while (x < width && bitmap.GetPixel(x, y) != transparentColor) 
							{
								x++;
							}

							//add found region to graph
							graphicsPath.AddRectangle(new Rectangle(gX, y, x - gX, 1));
						}
					}
				}
			
				return new Region(graphicsPath);
			}
		}		
	}
}
