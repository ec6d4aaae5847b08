// Stand-in for TD.SandBar (commercial toolbar and menu library, not served): the bars, the
// docking containers that stack them and the manager that keeps their renderer and layout.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Text;
using System.Windows.Forms;

namespace TD.SandBar
{
	/// <summary>
	/// A row of buttons (a column on a left or right dock). A button raises its Activate and the bar's
	/// ButtonClick; a menu item or drop-down button opens its menu.
	/// </summary>
	public class ToolBar : Control
	{
		static readonly IToolBarRenderer DefaultRenderer = new Office2003Renderer();
		readonly ToolTip toolTip = new ToolTip();
		OfficeRendererBase working;
		int hot = -1, pressed = -1, opened = -1;
		bool shown = true;

		public ToolBar()
		{
			Items = new ToolbarItemBaseCollection(this);
			SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
		}

		public ToolbarItemBaseCollection Items { get; private set; }
		public bool AddRemoveButtonsVisible { get; set; }
		public bool Closable { get; set; }
		public int DockLine { get; set; }
		public Guid Guid { get; set; }
		public virtual ToolBarLayout Flow { get; set; }

		public event ToolBarItemEventHandler ButtonClick;

		/// <summary>The renderer of the manager of the bar's container (an Office 2003 one without).</summary>
		public IToolBarRenderer WorkingRenderer
		{
			get
			{
				if (working == null)
				{
					ToolBarContainer container = Parent as ToolBarContainer;
					IToolBarRenderer renderer = container != null && container.Manager != null ? container.Manager.Renderer : DefaultRenderer;
					working = ((OfficeRendererBase)renderer).For(this);
				}
				return working;
			}
		}

		protected virtual void OnRendererChanged()
		{
			working = null;
			PerformLayout();
			Invalidate(true);
		}

		internal void RendererChanged()
		{
			OnRendererChanged();
		}

		protected override void OnParentChanged(EventArgs e)
		{
			working = null;
			base.OnParentChanged(e);
		}

		/// <summary>The bar's own visibility, whatever its parent's.</summary>
		internal bool Shown { get { return shown; } }

		protected override void SetVisibleCore(bool value)
		{
			shown = value;
			base.SetVisibleCore(value);
			if (Parent != null) Parent.PerformLayout();
		}

		internal void ItemsChanged()
		{
			if (Parent != null) Parent.PerformLayout();
			Invalidate();
		}

		internal virtual bool Vertical
		{
			get { return Parent is ToolBarContainer && (Parent.Dock == DockStyle.Left || Parent.Dock == DockStyle.Right); }
		}

		internal virtual Point ItemsOrigin { get { return new Point(2, 2); } }

		internal Size MeasureItems()
		{
			Size total;
			ItemBounds(Point.Empty, out total);
			return total;
		}

		/// <summary>Each item's rectangle in a row or column from origin; a context menu gets an empty
		/// one, and a group starts 6 pixels further on.</summary>
		List<Rectangle> ItemBounds(Point origin, out Size total)
		{
			List<Rectangle> bounds = new List<Rectangle>();
			bool vertical = Vertical;
			int along = 0, across = 22;
			foreach (ToolbarItemBase item in Items)
			{
				if (item is ContextMenuBarItem)
				{
					bounds.Add(Rectangle.Empty);
					continue;
				}
				if (item.BeginGroup && along > 0) along += 6;
				Size size = item.Measure(Font, Flow);
				bounds.Add(vertical ? new Rectangle(origin.X, origin.Y + along, size.Width, size.Height) : new Rectangle(origin.X + along, origin.Y, size.Width, size.Height));
				along += vertical ? size.Height : size.Width;
				across = Math.Max(across, vertical ? size.Width : size.Height);
			}
			total = vertical ? new Size(across, along) : new Size(along, across);
			return bounds;
		}

		int HitTest(Point point)
		{
			Size total;
			List<Rectangle> bounds = ItemBounds(ItemsOrigin, out total);
			return bounds.FindIndex(delegate(Rectangle r) { return r.Contains(point); });
		}

		public override Size GetPreferredSize(Size proposedSize)
		{
			Size total = MeasureItems();
			return new Size(total.Width + 4, total.Height + 4);
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			PaintBar(e.Graphics);
			base.OnPaint(e);
		}

		internal virtual void PaintBar(Graphics graphics)
		{
			((OfficeRendererBase)WorkingRenderer).DrawBarBackground(graphics, ClientRectangle);
			PaintItems(graphics);
		}

		internal void PaintItems(Graphics graphics)
		{
			OfficeRendererBase renderer = (OfficeRendererBase)WorkingRenderer;
			Size total;
			List<Rectangle> bounds = ItemBounds(ItemsOrigin, out total);
			for (int i = 0; i < Items.Count; i++)
			{
				ToolbarItemBase item = Items[i];
				Rectangle b = bounds[i];
				if (b.IsEmpty) continue;
				if (item.BeginGroup && i > 0)
					using (Pen pen = new Pen(renderer.ShadowColor))
						if (Vertical) graphics.DrawLine(pen, b.X + 2, b.Y - 4, b.Right - 2, b.Y - 4);
						else graphics.DrawLine(pen, b.X - 4, b.Y + 2, b.X - 4, b.Bottom - 2);
				DrawItemState state = !item.Enabled ? DrawItemState.Disabled : i == pressed || i == opened ? DrawItemState.Selected : i == hot ? DrawItemState.HotLight : item.Checked ? DrawItemState.Checked : DrawItemState.None;
				renderer.DrawButtonHighlight(graphics, new Rectangle(b.X, b.Y, b.Width - 1, b.Height - 1), state, false);
				int x = b.X + 3;
				if (item.Image != null || item.Icon != null)
				{
					Rectangle picture = new Rectangle(x, b.Y + 3, 16, 16);
					if (item.Image != null) renderer.DrawImageCore(item.Image, graphics, state, picture);
					else graphics.DrawIcon(item.Icon, picture);
					x += 20;
				}
				if (item.ShowsText(Flow))
					TextRenderer.DrawText(graphics, item.Text, Font, new Rectangle(x, b.Y, b.Right - x, b.Height), item.Enabled ? ForeColor : SystemColors.GrayText, TextFormatFlags.Left | TextFormatFlags.VerticalCenter);
				if (item is DropDownMenuItem)
					renderer.DrawSystemButton(graphics, new Rectangle(b.Right - 10, b.Y, 10, b.Height), ToolBarGlyphType.DownArrow, state, false);
			}
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			int i = HitTest(e.Location);
			if (i != hot)
			{
				hot = i;
				toolTip.SetToolTip(this, i < 0 ? null : Items[i].ToolTipText);
				Invalidate();
			}
			base.OnMouseMove(e);
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			hot = -1;
			Invalidate();
			base.OnMouseLeave(e);
		}

		/// <summary>A menu item opens its menu; a drop-down button opens it from its arrow and is a
		/// button elsewhere.</summary>
		protected override void OnMouseDown(MouseEventArgs e)
		{
			int i = HitTest(e.Location);
			if (e.Button == MouseButtons.Left && i >= 0 && Items[i].Enabled)
			{
				Size total;
				Rectangle b = ItemBounds(ItemsOrigin, out total)[i];
				MenuItemBase menu = Items[i] as MenuItemBase;
				if (menu != null && (!(menu is DropDownMenuItem) || e.X >= b.Right - 10))
				{
					opened = i;
					Invalidate();
					Update();
					menu.ShowMenu(this, null, Vertical ? new Point(b.Right, b.Top) : new Point(b.Left, b.Bottom));
					opened = -1;
				}
				else
					pressed = i;
				Invalidate();
			}
			base.OnMouseDown(e);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			int i = pressed;
			pressed = -1;
			if (i >= 0 && i == HitTest(e.Location))
			{
				Invalidate();
				ToolbarItemBase item = Items[i];
				item.OnActivate();
				if (ButtonClick != null) ButtonClick(this, new ToolBarItemEventArgs(item));
			}
			base.OnMouseUp(e);
		}
	}

	public class MenuBar : ToolBar
	{
		public Form OwnerForm { get; set; }
	}

	/// <summary>A bar with a caption (its items, then its text) above a client panel.</summary>
	public class ContainerBar : ToolBar
	{
		public bool AllowVerticalDock { get; set; }
		public bool DrawActionsButton { get; set; }
		public Size MinimumFloatingSize { get; set; }

		public ContainerBarClientPanel ClientPanel
		{
			get
			{
				foreach (Control control in Controls)
					if (control is ContainerBarClientPanel) return (ContainerBarClientPanel)control;
				return null;
			}
		}

		internal override bool Vertical { get { return false; } }

		Rectangle Caption(out Rectangle buttons, out Rectangle text)
		{
			Rectangle bounds;
			SystemButtonType close, expand;
			WorkingRenderer.LayoutContainerBar(ClientRectangle, Size.Empty, out bounds, out close, out expand, out buttons, out text);
			return bounds;
		}

		internal override Point ItemsOrigin
		{
			get
			{
				Rectangle buttons, text;
				Caption(out buttons, out text);
				return buttons.Location;
			}
		}

		public override Size GetPreferredSize(Size proposedSize)
		{
			return Size;
		}

		internal override void PaintBar(Graphics graphics)
		{
			OfficeRendererBase renderer = (OfficeRendererBase)WorkingRenderer;
			Rectangle buttons, text;
			Rectangle caption = Caption(out buttons, out text);
			renderer.DrawContainerBarClientBackground(graphics, ClientRectangle);
			renderer.DrawBarBackground(graphics, caption);
			PaintItems(graphics);
			renderer.DrawContainerBarText(Text, graphics, Font, text);
		}

		protected override void OnLayout(LayoutEventArgs levent)
		{
			ContainerBarClientPanel panel = ClientPanel;
			int top = OfficeRendererBase.CaptionHeight + 2;
			if (panel != null) panel.Bounds = new Rectangle(2, top, Width - 4, Height - top - 2);
			base.OnLayout(levent);
		}
	}

	public class ContainerBarClientPanel : Panel
	{
	}

	public class FlatComboBox : ComboBox
	{
	}

	/// <summary>A docked strip that stacks its visible bars in the order they were added: rows on a
	/// top or bottom dock, columns on a left or right one, and takes their total size.</summary>
	public class ToolBarContainer : Control
	{
		SandBarManager manager;

		public Guid Guid { get; set; }

		public SandBarManager Manager
		{
			get { return manager; }
			set
			{
				manager = value;
				if (value != null) value.Containers.Add(this);
			}
		}

		protected override void OnLayout(LayoutEventArgs levent)
		{
			bool vertical = Dock == DockStyle.Left || Dock == DockStyle.Right;
			int along = 0;
			foreach (Control control in Controls)
			{
				ToolBar bar = control as ToolBar;
				if (bar != null && !bar.Shown) continue;
				Size size = control.GetPreferredSize(Size.Empty);
				control.Bounds = vertical ? new Rectangle(along, 0, size.Width, Height) : new Rectangle(0, along, Width, size.Height);
				along += vertical ? size.Width : size.Height;
			}
			if (vertical) Width = along;
			else Height = along;
			base.OnLayout(levent);
		}
	}

	/// <summary>Keeps the renderer of the bars in its containers, and their layout as a string.</summary>
	public class SandBarManager : Component
	{
		internal readonly List<ToolBarContainer> Containers = new List<ToolBarContainer>();
		IToolBarRenderer renderer = new Office2003Renderer();

		public Form OwnerForm { get; set; }
		public bool EnableContextMenu { get; set; }

		public IToolBarRenderer Renderer
		{
			get { return renderer; }
			set
			{
				renderer = value;
				foreach (ToolBarContainer container in Containers)
					foreach (Control control in container.Controls)
						if (control is ToolBar) ((ToolBar)control).RendererChanged();
			}
		}

		/// <summary>One entry per bar, "bar guid,container guid,position,visible;"; hidden bars only
		/// when includeHidden is set.</summary>
		public string GetLayout(bool includeHidden)
		{
			StringBuilder layout = new StringBuilder();
			foreach (ToolBarContainer container in Containers)
				for (int i = 0; i < container.Controls.Count; i++)
				{
					ToolBar bar = container.Controls[i] as ToolBar;
					if (bar != null && (bar.Shown || includeHidden))
						layout.AppendFormat("{0},{1},{2},{3};", bar.Guid, container.Guid, i, bar.Shown);
				}
			return layout.ToString();
		}

		/// <summary>Puts each bar named in a GetLayout string back into its container, position and
		/// visibility; bars and containers it does not know are left alone.</summary>
		public void SetLayout(string layout)
		{
			foreach (string entry in layout.Split(new char[] { ';' }, StringSplitOptions.RemoveEmptyEntries))
			{
				string[] field = entry.Split(',');
				ToolBarContainer target = Containers.Find(delegate(ToolBarContainer c) { return c.Guid == new Guid(field[1]); });
				ToolBar bar = null;
				foreach (ToolBarContainer container in Containers)
					foreach (Control control in container.Controls)
						if (control is ToolBar && ((ToolBar)control).Guid == new Guid(field[0])) bar = (ToolBar)control;
				if (target == null || bar == null) continue;
				target.Controls.Add(bar);
				target.Controls.SetChildIndex(bar, Math.Min(int.Parse(field[2]), target.Controls.Count - 1));
				bar.Visible = bool.Parse(field[3]);
			}
		}
	}
}
