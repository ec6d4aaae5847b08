// Stand-in for TD.SandBar (commercial toolbar and menu library, not served): toolbar buttons,
// menu items and their collection. Menus open as plain Windows Forms drop-downs.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;

namespace TD.SandBar
{
	public enum ToolBarLayout { Horizontal, HorizontalWithText }

	public delegate void ToolBarItemEventHandler(object sender, ToolBarItemEventArgs e);

	public class ToolBarItemEventArgs : EventArgs
	{
		public ToolBarItemEventArgs(ToolbarItemBase item) { Item = item; }
		public ToolbarItemBase Item { get; private set; }
	}

	public delegate void MenuPopupEventHandler(object sender, MenuPopupEventArgs e);

	public class MenuPopupEventArgs : EventArgs
	{
	}

	public interface IPopupMenuHost
	{
		/// <summary>True puts the menu's top right corner at the point it is shown at.</summary>
		bool RightToLeft { get; }
		Font Font { get; }
		TopLevelMenuItemBase.MenuAnimation MenuAnimation { get; }
		ImageList MenuImageList { get; }
		ToolBar ToolBar { get; }
		IMenuRenderer Renderer { get; }
		ToolBarLayout Flow { get; }
	}

	public abstract class ToolbarItemBase : Component
	{
		string text;
		Image image;
		Icon icon;
		bool enabled = true, beginGroup, isChecked;

		public object Tag { get; set; }
		public string ToolTipText { get; set; }
		public string Text { get { return text; } set { text = value; Changed(); } }
		public Image Image { get { return image; } set { image = value; Changed(); } }
		public Icon Icon { get { return icon; } set { icon = value; Changed(); } }
		public bool Enabled { get { return enabled; } set { enabled = value; Changed(); } }
		public bool BeginGroup { get { return beginGroup; } set { beginGroup = value; Changed(); } }
		public bool Checked { get { return isChecked; } set { isChecked = value; Changed(); } }

		/// <summary>The bar the item is on, or null.</summary>
		public ToolBar ToolBar { get; internal set; }

		/// <summary>The menu the item is in, or null.</summary>
		public MenuItemBase Parent { get; internal set; }

		public event EventHandler Activate;

		internal void OnActivate()
		{
			if (Activate != null) Activate(this, EventArgs.Empty);
		}

		void Changed()
		{
			if (ToolBar != null) ToolBar.ItemsChanged();
		}

		/// <summary>Menu bar items show their text; other items show it beside an image only when the
		/// bar's flow asks for it.</summary>
		internal bool ShowsText(ToolBarLayout flow)
		{
			bool picture = image != null || icon != null;
			return !string.IsNullOrEmpty(text) && (!picture || flow == ToolBarLayout.HorizontalWithText || this is MenuBarItem);
		}

		internal Size Measure(Font font, ToolBarLayout flow)
		{
			bool picture = image != null || icon != null;
			int width = 6 + (picture ? 16 : 0) + (this is DropDownMenuItem ? 10 : 0);
			if (ShowsText(flow)) width += TextRenderer.MeasureText(text, font).Width + (picture ? 4 : 0);
			return new Size(width, 22);
		}
	}

	public class ButtonItem : ToolbarItemBase
	{
	}

	public abstract class MenuItemBase : ToolbarItemBase
	{
		protected MenuItemBase()
		{
			Items = new ToolbarItemBaseCollection(this);
		}

		public ToolbarItemBaseCollection Items { get; private set; }

		public event MenuPopupEventHandler BeforePopup;

		/// <summary>
		/// Shows the items at point (client coordinates of control) and returns once the menu is
		/// closed: the item chosen, or null. Its Activate is raised once the menu has closed.
		/// </summary>
		internal MenuButtonItem ShowMenu(Control control, IPopupMenuHost host, Point point)
		{
			ToolbarItemBase chosen = null;
			using (ContextMenuStrip strip = new ContextMenuStrip())
			{
				Fill(strip.Items, this, delegate(ToolbarItemBase item) { chosen = item; });
				MenuBarItem windowMenu = this as MenuBarItem;
				Form form = control.FindForm();
				if (windowMenu != null && windowMenu.MdiWindowList && form != null && form.MdiChildren.Length > 0)
				{
					strip.Items.Add(new ToolStripSeparator());
					foreach (Form child in form.MdiChildren)
					{
						ToolStripMenuItem entry = new ToolStripMenuItem(child.Text);
						entry.Checked = child == form.ActiveMdiChild;
						entry.Click += delegate { child.Activate(); };
						strip.Items.Add(entry);
					}
				}
				if (strip.Items.Count == 0) return null;
				// The menu takes the mouse from whichever control holds it (say, after a click there).
				control.Capture = true;
				control.Capture = false;
				strip.Show(control, point, host != null && host.RightToLeft ? ToolStripDropDownDirection.BelowLeft : ToolStripDropDownDirection.BelowRight);
				MenuCloser closer = new MenuCloser(strip);
				Application.AddMessageFilter(closer);
				// Till the button is up as well: the up of a click that closed the menu is taken too.
				while (strip.Visible || Control.MouseButtons != MouseButtons.None)
				{
					Application.DoEvents();
					Thread.Sleep(10);
				}
				Application.RemoveMessageFilter(closer);
			}
			if (chosen != null) chosen.OnActivate();
			return chosen as MenuButtonItem;
		}

		/// <summary>Under Mono's DoEvents an open menu leaves Escape and clicks outside it to the windows
		/// beneath. Here Escape closes the innermost open drop-down, and a click outside closes them all
		/// and goes no further.</summary>
		class MenuCloser : IMessageFilter
		{
			readonly ToolStripDropDown strip;

			public MenuCloser(ToolStripDropDown strip) { this.strip = strip; }

			public bool PreFilterMessage(ref Message m)
			{
				// WM_KEYDOWN; the button messages from WM_LBUTTONDOWN to WM_MBUTTONDBLCLK.
				bool escape = m.Msg == 0x100 && (int)m.WParam == (int)Keys.Escape;
				bool outside = m.Msg >= 0x201 && m.Msg <= 0x209 && !(Control.FromHandle(m.HWnd) is ToolStripDropDown);
				// A button let go outside (say, of the click that opened the menu) is taken but closes nothing.
				bool pressed = m.Msg != 0x202 && m.Msg != 0x205 && m.Msg != 0x208;
				// Given Escape as Mono's run loop gives it a key, a drop-down closes and lets go of the
				// keyboard (Close leaves Mono's keyboard capture on it).
				Message key = Message.Create(IntPtr.Zero, 0x100, (IntPtr)(int)Keys.Escape, IntPtr.Zero);
				if (escape) Innermost(strip).PreProcessMessage(ref key);
				while (outside && pressed && strip.Visible && Innermost(strip).PreProcessMessage(ref key)) { }
				return escape || outside;
			}

			static ToolStripDropDown Innermost(ToolStripDropDown menu)
			{
				foreach (ToolStripItem item in menu.Items)
				{
					ToolStripMenuItem entry = item as ToolStripMenuItem;
					if (entry != null && entry.HasDropDownItems && entry.DropDown.Visible) return Innermost(entry.DropDown);
				}
				return menu;
			}
		}

		/// <summary>Raises the menu's BeforePopup, then lists its items; a submenu is listed again each
		/// time it opens.</summary>
		static void Fill(ToolStripItemCollection target, MenuItemBase menu, Action<ToolbarItemBase> choose)
		{
			if (menu.BeforePopup != null) menu.BeforePopup(menu, new MenuPopupEventArgs());
			target.Clear();
			foreach (ToolbarItemBase item in menu.Items)
			{
				if (item.BeginGroup && target.Count > 0) target.Add(new ToolStripSeparator());
				ToolStripMenuItem entry = new ToolStripMenuItem(item.Text, item.Image != null ? item.Image : item.Icon != null ? item.Icon.ToBitmap() : null);
				entry.Enabled = item.Enabled;
				entry.Checked = item.Checked;
				entry.ToolTipText = item.ToolTipText;
				MenuItemBase submenu = item as MenuItemBase;
				if (submenu != null && submenu.Items.Count > 0)
				{
					entry.DropDownItems.Add(string.Empty);
					entry.DropDownOpening += delegate { Fill(entry.DropDownItems, submenu, choose); };
				}
				else
				{
					entry.Click += delegate { choose(item); };
				}
				target.Add(entry);
			}
		}
	}

	public class MenuButtonItem : MenuItemBase
	{
		public MenuButtonItem()
		{
		}

		public MenuButtonItem(string text)
		{
			Text = text;
		}
	}

	/// <summary>A toolbar button that opens its items as a menu.</summary>
	public class DropDownMenuItem : MenuItemBase
	{
	}

	public abstract class TopLevelMenuItemBase : MenuItemBase
	{
		public enum MenuAnimation { System }
	}

	public class MenuBarItem : TopLevelMenuItemBase
	{
		/// <summary>Lists the form's MDI child windows at the end of the menu.</summary>
		public bool MdiWindowList { get; set; }
		public bool ShowIconsOnMdiWindowList { get; set; }
	}

	public class ContextMenuBarItem : TopLevelMenuItemBase
	{
		public void Show(Control control, Point point)
		{
			ShowMenu(control, null, point);
		}

		public MenuButtonItem Show(Control control, IPopupMenuHost host, Point point)
		{
			return ShowMenu(control, host, point);
		}
	}

	/// <summary>The items of a bar or a menu; each item learns which bar or menu holds it.</summary>
	public class ToolbarItemBaseCollection : CollectionBase
	{
		readonly object owner;

		internal ToolbarItemBaseCollection(object owner)
		{
			this.owner = owner;
		}

		public ToolbarItemBase this[int index] { get { return (ToolbarItemBase)List[index]; } }

		public int Add(ToolbarItemBase item) { return List.Add(item); }

		public void AddRange(ToolbarItemBase[] items)
		{
			foreach (ToolbarItemBase item in items) List.Add(item);
		}

		public void Remove(ToolbarItemBase item) { List.Remove(item); }

		public int IndexOf(ToolbarItemBase item) { return List.IndexOf(item); }

		void Attach(ToolbarItemBase item, bool added)
		{
			ToolBar bar = owner as ToolBar;
			if (bar != null)
			{
				item.ToolBar = added ? bar : null;
				bar.ItemsChanged();
			}
			else
				item.Parent = added ? (MenuItemBase)owner : null;
		}

		protected override void OnInsertComplete(int index, object value) { Attach((ToolbarItemBase)value, true); }
		protected override void OnRemoveComplete(int index, object value) { Attach((ToolbarItemBase)value, false); }

		protected override void OnClear()
		{
			foreach (ToolbarItemBase item in InnerList) Attach(item, false);
		}

		protected override void OnClearComplete()
		{
			ToolBar bar = owner as ToolBar;
			if (bar != null) bar.ItemsChanged();
		}
	}
}
