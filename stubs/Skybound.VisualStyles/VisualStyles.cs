// Stand-in for Skybound.VisualStyles (Windows XP visual styles library, not served). This system
// has no visual styles: ThemeInformation says so, and callers then draw the classic look.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Skybound.VisualStyles
{
	public class VisualStyleProvider : Component
	{
		/// <summary>Turns themed drawing of the control on or off; without visual styles the control
		/// keeps its classic drawing either way.</summary>
		public void SetVisualStyleSupport(Control control, bool value)
		{
		}

		public static void EnableVisualStyles()
		{
			Application.EnableVisualStyles();
		}
	}

	public static class ThemeInformation
	{
		public static bool VisualStylesSupported { get { return false; } }
		public static bool VisualStylesEnabled { get { return false; } }
	}

	public static class ThemeClasses
	{
		public const string Status = "Status";
	}

	public static class ThemePaint
	{
		/// <summary>Draws a part of a theme class; with no theme loaded there is nothing to draw.</summary>
		public static void Draw(Graphics graphics, Control control, string themeClass, int part, int state, Rectangle bounds, Rectangle clip)
		{
		}
	}
}
