// Stand-in for TD.SandBar (commercial toolbar and menu library, not served): the renderer
// interfaces and the Office renderers that the parts name. They draw plainly.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace TD.SandBar
{
	public enum MenuProjection { MenuToLeft }
	public enum SystemButtonType { None }
	public enum ToolBarGlyphType { DownArrow }

	public interface IMenuRenderer
	{
		StringFormat MenuTextStringFormat { get; }
		void DrawMenuActionsButton(Graphics graphics, Rectangle bounds, int marginWidth, DrawItemState state, bool designMode);
		void DrawMenuSeparator(Graphics graphics, Rectangle bounds, int marginWidth, bool rightToLeft);
		void DrawMenuBackground(Graphics graphics, Rectangle bounds, int marginWidth, int breakOffset, int breakSize, MenuProjection menuDirection, bool rightToLeft);
		/// <summary>Draws the item into the graphics' clip area.</summary>
		void DrawMenuItem(Graphics graphics, MenuButtonItem item, IPopupMenuHost host, int marginWidth, DrawItemState state, bool drawSpecial);
		Color ShadowColor { get; }
		StringFormat MenuShortcutStringFormat { get; }
	}

	public interface IContainerBarRenderer
	{
		/// <summary>Splits a container bar's area: the caption (bounds), its item buttons at the left
		/// and the bar text after them; systemButtonSize is kept free at the right.</summary>
		void LayoutContainerBar(Rectangle clientRectangle, Size systemButtonSize, out Rectangle bounds, out SystemButtonType closeButton, out SystemButtonType expandButton, out Rectangle otherButtonsBounds, out Rectangle barTextBounds);
		void DrawContainerBarText(string text, Graphics graphics, Font font, Rectangle bounds);
		void DrawContainerBarClientBackground(Graphics graphics, Rectangle bounds);
	}

	public interface IToolBarRenderer : IMenuRenderer, IContainerBarRenderer
	{
		void StartToolBarRender(ToolBar toolBar, bool designMode, bool rightToLeft);
		void FinishToolBarRender();
		void DrawSystemButton(Graphics graphics, Rectangle bounds, ToolBarGlyphType glyph, DrawItemState state, bool designMode);
		StringFormat LeftStringFormat { get; }
	}

	/// <summary>
	/// Drawing shared by the Office renderers. A bar draws through its own copy (ToolBar.WorkingRenderer),
	/// which knows the bar, so a container bar's caption can be laid out around its items.
	/// </summary>
	public abstract class OfficeRendererBase : IToolBarRenderer
	{
		internal const int CaptionHeight = 25;
		internal ToolBar Bar;
		protected Color HotColor, PressedColor, CheckedColor, HighlightBorderColor;

		internal OfficeRendererBase For(ToolBar bar)
		{
			OfficeRendererBase copy = (OfficeRendererBase)MemberwiseClone();
			copy.Bar = bar;
			return copy;
		}

		/// <summary>Gradient of bars and captions, and the background of menus and client areas.</summary>
		internal abstract Color BarColor1 { get; }
		internal abstract Color BarColor2 { get; }
		internal abstract Color MenuColor { get; }

		public virtual Color ShadowColor { get { return SystemColors.ControlDark; } }

		public StringFormat LeftStringFormat
		{
			get
			{
				StringFormat format = new StringFormat(StringFormatFlags.NoWrap);
				format.LineAlignment = StringAlignment.Center;
				format.Trimming = StringTrimming.EllipsisCharacter;
				return format;
			}
		}

		public StringFormat MenuTextStringFormat { get { return LeftStringFormat; } }

		public StringFormat MenuShortcutStringFormat
		{
			get
			{
				StringFormat format = LeftStringFormat;
				format.Alignment = StringAlignment.Far;
				return format;
			}
		}

		/// <summary>Fills a hot, pressed or checked button and outlines it; other states draw nothing.</summary>
		public void DrawButtonHighlight(Graphics graphics, Rectangle bounds, DrawItemState state, bool drawSpecial)
		{
			Color fill;
			if ((state & DrawItemState.Disabled) != 0) return;
			if ((state & DrawItemState.Selected) != 0) fill = PressedColor;
			else if ((state & DrawItemState.HotLight) != 0) fill = HotColor;
			else if ((state & DrawItemState.Checked) != 0) fill = CheckedColor;
			else return;
			using (Brush brush = new SolidBrush(fill)) graphics.FillRectangle(brush, bounds);
			using (Pen pen = new Pen(HighlightBorderColor)) graphics.DrawRectangle(pen, bounds);
		}

		public void DrawImageCore(Image image, Graphics graphics, DrawItemState state, Rectangle bounds)
		{
			if ((state & DrawItemState.Disabled) != 0)
				ControlPaint.DrawImageDisabled(graphics, image, bounds.X, bounds.Y, SystemColors.Control);
			else
				graphics.DrawImage(image, bounds);
		}

		internal void DrawBarBackground(Graphics graphics, Rectangle bounds)
		{
			if (bounds.Width <= 0 || bounds.Height <= 0) return;
			using (Brush brush = new LinearGradientBrush(bounds, BarColor1, BarColor2, LinearGradientMode.Vertical))
				graphics.FillRectangle(brush, bounds);
		}

		public void DrawMenuActionsButton(Graphics graphics, Rectangle bounds, int marginWidth, DrawItemState state, bool designMode)
		{
			DrawButtonHighlight(graphics, bounds, state, false);
			DrawSystemButton(graphics, bounds, ToolBarGlyphType.DownArrow, state, designMode);
		}

		public void DrawMenuSeparator(Graphics graphics, Rectangle bounds, int marginWidth, bool rightToLeft)
		{
			int y = bounds.Y + bounds.Height / 2;
			using (Pen pen = new Pen(ShadowColor)) graphics.DrawLine(pen, bounds.X + marginWidth, y, bounds.Right, y);
		}

		/// <summary>The top border stays open from breakOffset for breakSize pixels, where the menu
		/// meets the button that opened it.</summary>
		public void DrawMenuBackground(Graphics graphics, Rectangle bounds, int marginWidth, int breakOffset, int breakSize, MenuProjection menuDirection, bool rightToLeft)
		{
			using (Brush brush = new SolidBrush(MenuColor)) graphics.FillRectangle(brush, bounds);
			using (Brush brush = new SolidBrush(BarColor1)) graphics.FillRectangle(brush, bounds.X, bounds.Y, marginWidth, bounds.Height);
			using (Pen pen = new Pen(ShadowColor)) graphics.DrawRectangle(pen, bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1);
			if (breakSize > 0)
				using (Pen pen = new Pen(MenuColor)) graphics.DrawLine(pen, bounds.X + breakOffset, bounds.Y, bounds.X + breakOffset + breakSize - 1, bounds.Y);
		}

		public void DrawMenuItem(Graphics graphics, MenuButtonItem item, IPopupMenuHost host, int marginWidth, DrawItemState state, bool drawSpecial)
		{
			Rectangle bounds = Rectangle.Round(graphics.VisibleClipBounds);
			DrawButtonHighlight(graphics, new Rectangle(bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1), state, false);
			if (item.Image != null)
				DrawImageCore(item.Image, graphics, state, new Rectangle(bounds.X + (marginWidth - 16) / 2, bounds.Y + (bounds.Height - 16) / 2, 16, 16));
			Brush text = (state & DrawItemState.Disabled) != 0 ? SystemBrushes.GrayText : SystemBrushes.MenuText;
			graphics.DrawString(item.Text, host.Font, text, new Rectangle(bounds.X + marginWidth + 4, bounds.Y, bounds.Width - marginWidth - 4, bounds.Height), MenuTextStringFormat);
		}

		public void LayoutContainerBar(Rectangle clientRectangle, Size systemButtonSize, out Rectangle bounds, out SystemButtonType closeButton, out SystemButtonType expandButton, out Rectangle otherButtonsBounds, out Rectangle barTextBounds)
		{
			bounds = new Rectangle(clientRectangle.X, clientRectangle.Y, clientRectangle.Width, CaptionHeight);
			closeButton = expandButton = SystemButtonType.None;
			Size items = Bar == null ? Size.Empty : Bar.MeasureItems();
			otherButtonsBounds = new Rectangle(bounds.X + 2, bounds.Y + 2, items.Width, bounds.Height - 4);
			int textWidth = Bar == null || string.IsNullOrEmpty(Bar.Text) ? 0 : TextRenderer.MeasureText(Bar.Text, Bar.Font).Width;
			int room = bounds.Right - systemButtonSize.Width - otherButtonsBounds.Right - 4;
			barTextBounds = new Rectangle(otherButtonsBounds.Right + 4, bounds.Y, Math.Max(0, Math.Min(textWidth, room)), bounds.Height);
		}

		public void DrawContainerBarText(string text, Graphics graphics, Font font, Rectangle bounds)
		{
			graphics.DrawString(text, font, SystemBrushes.ControlText, bounds, LeftStringFormat);
		}

		public void DrawContainerBarClientBackground(Graphics graphics, Rectangle bounds)
		{
			using (Brush brush = new SolidBrush(MenuColor)) graphics.FillRectangle(brush, bounds);
		}

		public void StartToolBarRender(ToolBar toolBar, bool designMode, bool rightToLeft)
		{
			Bar = toolBar;
		}

		/// <summary>Nothing is held between StartToolBarRender and this call.</summary>
		public void FinishToolBarRender()
		{
		}

		/// <summary>Draws the glyph (a small down arrow) centred in bounds.</summary>
		public void DrawSystemButton(Graphics graphics, Rectangle bounds, ToolBarGlyphType glyph, DrawItemState state, bool designMode)
		{
			int x = bounds.X + bounds.Width / 2, y = bounds.Y + bounds.Height / 2;
			Brush brush = (state & DrawItemState.Disabled) != 0 ? SystemBrushes.GrayText : SystemBrushes.ControlText;
			graphics.FillPolygon(brush, new Point[] { new Point(x - 3, y - 1), new Point(x + 4, y - 1), new Point(x, y + 3) });
		}
	}

	public class Office2002Renderer : OfficeRendererBase
	{
		public Office2002Renderer()
		{
			HotColor = Color.FromArgb(182, 189, 210);
			PressedColor = Color.FromArgb(133, 146, 181);
			CheckedColor = Color.FromArgb(212, 213, 216);
			HighlightBorderColor = SystemColors.Highlight;
		}

		public Color BackgroundColor { get { return SystemColors.Control; } }
		public Color MenuBackgroundColor { get { return SystemColors.Window; } }
		internal override Color BarColor1 { get { return BackgroundColor; } }
		internal override Color BarColor2 { get { return BackgroundColor; } }
		internal override Color MenuColor { get { return MenuBackgroundColor; } }

		public void DrawMenuItemHighlight(Graphics graphics, MenuButtonItem item, Rectangle bounds)
		{
			DrawButtonHighlight(graphics, bounds, DrawItemState.HotLight, false);
		}
	}

	public class Office2003Renderer : OfficeRendererBase
	{
		public enum Office2003ColorScheme { Automatic, Blue, Olive, Silver }

		/// <summary>Per scheme (Automatic as Blue): light and dark background gradient colours, then the
		/// light and dark container bar colours.</summary>
		static readonly Color[][] Schemes = {
			new Color[] { Color.FromArgb(221, 236, 254), Color.FromArgb(129, 169, 226), Color.FromArgb(214, 223, 247), Color.FromArgb(165, 195, 240) },
			new Color[] { Color.FromArgb(244, 247, 222), Color.FromArgb(183, 198, 145), Color.FromArgb(226, 231, 191), Color.FromArgb(190, 205, 150) },
			new Color[] { Color.FromArgb(243, 244, 250), Color.FromArgb(153, 151, 181), Color.FromArgb(225, 226, 236), Color.FromArgb(180, 180, 200) },
		};

		public Office2003Renderer()
		{
			HotColor = Color.FromArgb(255, 238, 194);
			PressedColor = Color.FromArgb(254, 128, 62);
			CheckedColor = Color.FromArgb(255, 192, 111);
			HighlightBorderColor = Color.FromArgb(0, 0, 128);
		}

		public Office2003ColorScheme ColorScheme { get; set; }

		protected virtual Color[] Scheme
		{
			get { return Schemes[Math.Max(0, (int)ColorScheme - 1)]; }
		}

		public Color BackgroundGradientColor1 { get { return Scheme[0]; } }
		public Color BackgroundGradientColor2 { get { return Scheme[1]; } }
		public Color ContainerBarBackgroundColor1 { get { return Scheme[2]; } }
		public Color ContainerBarBackgroundColor2 { get { return Scheme[3]; } }
		public override Color ShadowColor { get { return ControlPaint.Dark(Scheme[1]); } }
		internal override Color BarColor1 { get { return Scheme[0]; } }
		internal override Color BarColor2 { get { return Scheme[1]; } }
		internal override Color MenuColor { get { return Scheme[2]; } }
	}

	/// <summary>The Office 2003 look in neutral colours.</summary>
	public class WhidbeyRenderer : Office2003Renderer
	{
		static readonly Color[] Neutral = { Color.FromArgb(250, 250, 246), Color.FromArgb(225, 223, 212), Color.FromArgb(240, 240, 235), Color.FromArgb(215, 213, 200) };

		protected override Color[] Scheme { get { return Neutral; } }
	}
}
