using System.Drawing;
using System.Windows.Forms;

namespace Telerik.WebControls.Design.Menu
{
	public partial class ControlBuilderForm
	{
		/// <summary>
		/// Remembers where the borderless form was grabbed, so that MouseMove drags it from there.
		/// </summary>
		private void ControlBuilderForm_MouseDown(object sender, MouseEventArgs e)
		{
			mouseOffset = new Point(-e.X, -e.Y);
		}
	}
}
