/*
 * Runs a SandBar container bar that works with a TaskPaneClientPanel child and shows one task page
 * at a time. The constructor adds back, forward and home buttons. Their Activate handlers call the
 * panel's history methods or set its selection, and the panel's HistoryChanged and
 * SelectedPageChanged events come back here to enable the buttons and repaint. OnPaint draws a
 * drop-down area in the caption with the selected page's text. A left click there opens a menu of
 * all pages, and the chosen page becomes the panel's SelectedPage. The pane is also that menu's
 * host and renderer: it forwards drawing to WorkingRenderer and changes a few arguments first.
 */
using System;
using System.Drawing;

using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;

using TD.SandBar;

namespace QUAVEFEN.SandBar
{
	[System.Drawing.ToolboxBitmap(typeof(UserControl))]
	[System.ComponentModel.DesignTimeVisible(true)]
	[System.ComponentModel.ToolboxItem(true)]
	[System.ComponentModel.Designer(typeof(TaskPaneDesigner))]
	[Description("")]
	public class TaskPane : ContainerBar, IPopupMenuHost, IMenuRenderer
	{
		/// <summary>
		/// Navigation buttons are kept as fields so ShowNavigationBar can add them again after
		/// Items.Clear, and so TaskPaneDesigner can enable them.
		/// </summary>
		internal TD.SandBar.ButtonItem backButton;
		internal TD.SandBar.ButtonItem foreButton;
		internal TD.SandBar.ButtonItem homeButton;
		/// <summary>
		/// The page whose TextChanged is currently subscribed; it is tracked so the handler can be
		/// detached from the old page before attaching to a new one.
		/// </summary>
		TaskPage selectedPage;
		/// <summary>
		/// Target of the Home button; null means the page at index 0.
		/// </summary>
		TaskPage homePage;
		/// <summary>
		/// Caption area of the page drop-down; it stays empty until the first paint, is recomputed
		/// on every paint, and is read by the mouse handlers and by TaskPaneDesigner hit tests.
		/// </summary>
		internal Rectangle dropButtonRect = Rectangle.Empty;
		/// <summary>
		/// True while the pointer is over dropButtonRect.
		/// </summary>
		internal bool highlighted = false;
		/// <summary>
		/// True only while the page menu is open; OnPaint then draws the pressed background and the
		/// shadow.
		/// </summary>
		internal bool dropped = false;

		public TaskPane()
		{
			backButton = new ButtonItem();
			// Back and Forward start disabled until the client panel reports history through
			// HistoryChanged.
			backButton.Enabled = false;
			backButton.Activate += new EventHandler(backButton_Activate);
			backButton.ToolTipText = "Back";
			foreButton = new ButtonItem();
			foreButton.Enabled = false;
			foreButton.Activate += new EventHandler(foreButton_Activate);
			foreButton.ToolTipText = "Forward";
			homeButton = new ButtonItem();
			homeButton.Enabled = true;
			homeButton.Activate += new EventHandler(homeButton_Activate);
			homeButton.ToolTipText = "Home";
			Items.Add(backButton);
			Items.Add(foreButton);
			Items.Add(homeButton);
			// Turns off container-bar extras; TaskPaneDesigner also hides both properties from the
			// property grid.
			AddRemoveButtonsVisible = false;
			DrawActionsButton		= false;
		}

		[Description("")]
		[DefaultValue(true)]
		[Browsable(true)]
		[Category("Appearance")]
		public bool ShowNavigationBar
		{
			get
			{
				// Visibility is worked out from whether homeButton is attached to a toolbar, not
				// from a stored flag.
				return (homeButton.ToolBar != null);
			}
			set
			{
				// The early return stops the three buttons from being added twice.
				if (value == ShowNavigationBar) {
					return;
				}
				if (value == true) {
					Items.Add(backButton);
					Items.Add(foreButton);
					Items.Add(homeButton);
				} else {
					// Clear removes every item on the bar, not only the three navigation buttons.
					Items.Clear();
				}
			}
		}

		[Browsable(false)]
		[EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
		public override ToolBarLayout Flow
		{
			// Layout is fixed: the getter ignores whatever the setter stores in the base.
			get { return ToolBarLayout.HorizontalWithText; }
			set { base.Flow = value; }
		}

		[Category("Backward Button")]
		[Description("Gets or sets the text that appears on the 'Backward' button.")]
		[DefaultValue("")]
		[Localizable(true)]
		public virtual string BackwardButtonText
		{
			get { return backButton.Text; }
			set { backButton.Text = value; }
		}

		[Category("Backward Button")]
		[Description("Gets or sets the text that appears as a ToolTip for the 'Backward' button.")]
		[DefaultValue("Back")]
		[Localizable(true)]
		public virtual string BackwardButtonToolTip
		{
			get { return backButton.ToolTipText; }
			set { backButton.ToolTipText = value; }
		}

		[Browsable(true)]
		[DefaultValue(typeof(Icon), null)]
		[AmbientValue(typeof(Icon), null)]
		[Category("Backward Button")]
		[Description("The icon to show on the 'Backward' button.")]
		public Icon BackwardButtonIcon
		{
			get { return backButton.Icon; }
			set { backButton.Icon = value; }
		}

		[DefaultValue(typeof(Image), null)]
		[AmbientValue(typeof(Image), null)]
		[Category("Backward Button")]
		[Description("The image to show on the 'Backward' button.")]
		[Browsable(true)]
		public Image BackwardButtonImage
		{
			get { return backButton.Image; }
			set { backButton.Image = value; }
		}

		[Category("Forward Button")]
		[Description("Gets or sets the text that appears on the 'Forward' button.")]
		[DefaultValue("")]
		[Localizable(true)]
		public virtual string ForwardButtonText
		{
			get { return foreButton.Text; }
			set { foreButton.Text = value; }
		}

		[Category("Forward Button")]
		[Description("Gets or sets the text that appears as a ToolTip for the 'Forward' button.")]
		[DefaultValue("Forward")]
		[Localizable(true)]
		public virtual string ForwardButtonToolTip
		{
			get { return foreButton.ToolTipText; }
			set { foreButton.ToolTipText = value; }
		}

		[Browsable(true)]
		[DefaultValue(typeof(Icon), null)]
		[AmbientValue(typeof(Icon), null)]
		[Category("Forward Button")]
		[Description("The icon to show on the 'Forward' button.")]
		public Icon ForwardButtonIcon
		{
			get { return foreButton.Icon; }
			set { foreButton.Icon = value; }
		}

		[Browsable(true)]
		[DefaultValue(typeof(Image), null)]
		[AmbientValue(typeof(Image), null)]
		[Category("Forward Button")]
		[Description("The image to show on the 'Forward' button.")]
		public Image ForwardButtonImage
		{
			get { return foreButton.Image; }
			set { foreButton.Image = value; }
		}

		[Category("Home Button")]
		[Description("The TaskPage to navigate to when the user clicks on the 'Home' button.")]
		[DefaultValue(null)]
		[Browsable(true)]
		public TaskPage HomePage
		{
			get { return homePage; }
			set { homePage = value;	}
		}

		[Category("Home Button")]
		[Description("Gets or sets the text that appears on the 'Home' button.")]
		[DefaultValue("")]
		[Localizable(true)]
		public virtual string HomeButtonText
		{
			get { return homeButton.Text; }
			set { homeButton.Text = value; }
		}

		[Category("Home Button")]
		[Description("Gets or sets the text that appears as a ToolTip for the 'Home' button.")]
		[DefaultValue("Home")]
		[Localizable(true)]
		public virtual string HomeButtonToolTip
		{
			get { return homeButton.ToolTipText; }
			set { homeButton.ToolTipText = value; }
		}

		[Browsable(true)]
		[DefaultValue(typeof(Icon), null)]
		[AmbientValue(typeof(Icon), null)]
		[Category("Home Button")]
		[Description("The icon to show on the 'Home' button.")]
		public Icon HomeButtonIcon
		{
			get { return homeButton.Icon; }
			set { homeButton.Icon = value; }
		}

		[Browsable(true)]
		[DefaultValue(typeof(Image), null)]
		[AmbientValue(typeof(Image), null)]
		[Category("Home Button")]
		[Description("The image to show on the 'Home' button.")]
		public Image HomeButtonImage
		{
			get { return homeButton.Image; }
			set { homeButton.Image = value; }
		}

		[Browsable(false)]
		public TaskPaneClientPanel TaskPaneClientPanel
		{
			// Null when ClientPanel is not a TaskPaneClientPanel, so the handlers below check for
			// null before use.
			get { return ClientPanel as TaskPaneClientPanel; }
		}

		protected override void OnControlAdded(System.Windows.Forms.ControlEventArgs e)
		{
			base.OnControlAdded(e);
			// Hooks the added panel's events and moves the TextChanged subscription to its
			// selected page, so the drop-down text follows renames.
			TaskPaneClientPanel clientPanel = e.Control as TaskPaneClientPanel;
			if (clientPanel != null) {
				clientPanel.SelectedPageChanged += new EventHandler(clientPanel_SelectedPageChanged);
				clientPanel.HistoryChanged += new EventHandler(clientPanel_HistoryChanged);
			}
			if (selectedPage != null) {
				selectedPage.TextChanged -= new EventHandler(selectedPage_TextChanged);
			}
			// If the added control is not a panel, selectedPage is unchanged and gets
			// re-subscribed below.
			if (clientPanel != null) {
				selectedPage = clientPanel.SelectedPage;
			}
			if (selectedPage != null) {
				selectedPage.TextChanged += new EventHandler(selectedPage_TextChanged);
			}
			if (Handle != IntPtr.Zero) {
				OnRendererChanged();
			}
		}

		protected override void OnControlRemoved(System.Windows.Forms.ControlEventArgs e)
		{
			// Events are detached before the base removal; selectedPage keeps its reference but no
			// longer repaints the pane.
			TaskPaneClientPanel clientPanel = e.Control as TaskPaneClientPanel;
			if (clientPanel != null) {
				clientPanel.SelectedPageChanged -= new EventHandler(clientPanel_SelectedPageChanged);
				clientPanel.HistoryChanged -= new EventHandler(clientPanel_HistoryChanged);
			}
			if (selectedPage != null) {
				selectedPage.TextChanged -= new EventHandler(selectedPage_TextChanged);
			}
			base.OnControlRemoved(e);
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			Rectangle bounds, otherButtonsBounds, barTextBounds;
			SystemButtonType closeButtonType, expandButtonType;

			// Gets the caption layout from the renderer; only bounds, otherButtonsBounds and
			// barTextBounds are used.
			WorkingRenderer.LayoutContainerBar(
				ClientRectangle,
				Size.Empty,
				out bounds,
				out closeButtonType,
				out expandButtonType,
				out otherButtonsBounds,
				out barTextBounds
				);
			// The drop-button starts 2px past the caption text or the other buttons, whichever is
			// further right, and ends 20px short of the bar's right edge. Its height is the bar
			// height minus 8, at least Font.Height + 1 and never more than the bar. For example,
			// height 30 and font 13 give min(30, max(14, 22)) = 22, centred at bounds.Y + 4.
			dropButtonRect.X		= Math.Max(barTextBounds.Right, otherButtonsBounds.X) + 2;
			dropButtonRect.Height	= Math.Min(bounds.Height, Math.Max(Font.Height + 1, bounds.Height - 8));
			dropButtonRect.Y		= bounds.Y + (bounds.Height - dropButtonRect.Height) / 2;
			dropButtonRect.Width	= bounds.Right - 20 - dropButtonRect.X;

			// With no panel, or when the invalid area misses the drop-button, the pane paints
			// normally and skips the drop-button.
			if (TaskPaneClientPanel == null || !e.ClipRectangle.IntersectsWith(dropButtonRect)) {
				base.OnPaint(e);
				return;
			}

			// The base paint is kept out of the drop-button area, and then the clip goes back to
			// the invalid region.
			e.Graphics.ExcludeClip(dropButtonRect);
			base.OnPaint(e);
			e.Graphics.SetClip(e.ClipRectangle);

			// paint drop-button...
			Rectangle bgRect = new Rectangle(
				dropButtonRect.X,
				dropButtonRect.Y,
				dropButtonRect.Width - 1,
				dropButtonRect.Height - 1
				);
			IToolBarRenderer renderer = WorkingRenderer;
			renderer.StartToolBarRender(this, false, false);
			// An Office2002Renderer gets its menu-item hover look when the button is only hovered.
			// Otherwise, hovering or an open menu gets the menu background, clipped to the
			// drop-button.
			if (highlighted && dropped == false && renderer is Office2002Renderer) {
				((Office2002Renderer)renderer).DrawMenuItemHighlight(
					e.Graphics,
					new MenuButtonItem(),
					bgRect
				);
			} else if (highlighted || dropped) {
				e.Graphics.IntersectClip(dropButtonRect);
				((IMenuRenderer)renderer).DrawMenuBackground(
					e.Graphics,
					bgRect,
					0,
					0,
					0,
					MenuProjection.MenuToLeft,
					false
					);
				e.Graphics.SetClip(e.ClipRectangle);
			}
			// The arrow goes in a square at the right end whose side equals the height. For
			// example, X 100, width 150 and height 22 put the glyph at X 228 with width 22.
			Rectangle glyphRect = dropButtonRect;
			glyphRect.X = glyphRect.Right - glyphRect.Height;
			glyphRect.Width = glyphRect.Height;
			renderer.DrawSystemButton(
				e.Graphics,
				glyphRect,
				ToolBarGlyphType.DownArrow,
				DrawItemState.Default,
				false
				);
			// The glyph is excluded so the page text is clipped before it reaches the arrow.
			e.Graphics.ExcludeClip(glyphRect);
			if (TaskPaneClientPanel.SelectedPage != null) {
				renderer.DrawContainerBarText(
					TaskPaneClientPanel.SelectedPage.Text,
					e.Graphics,
					Font,
					dropButtonRect
					);
			} else {
				// A red placeholder marks a pane with no selected page.
				e.Graphics.DrawString(
					"No TaskPage Selected",
					Font,
					Brushes.Red,
					dropButtonRect,
					renderer.LeftStringFormat
					);
			}
			e.Graphics.ResetClip();

			//draw round shadow...
			if (dropped) {
				// While the menu is open, four one-pixel lines go below and four to the right,
				// each moving 1px outward and fading from alpha 56 to 8.
				int x1 = dropButtonRect.Left + 4;
				int y1 = dropButtonRect.Bottom;
				int x2 = dropButtonRect.Right - 1;
				int y2 = dropButtonRect.Bottom;
				int x3 = dropButtonRect.Right;
				int y3 = dropButtonRect.Top + 4;
				int x4 = dropButtonRect.Right;
				int y4 = dropButtonRect.Bottom + 6;
				Color shadowColor = renderer.ShadowColor;
				using (Pen pen1 = new Pen(Color.FromArgb(56, shadowColor))) {
					e.Graphics.DrawLine(pen1, x1, y1, x2, y2);
					e.Graphics.DrawLine(pen1, x3, y3, x4, y4);
				}
				using (Pen pen2 = new Pen(Color.FromArgb(40, shadowColor))) {
					e.Graphics.DrawLine(pen2, x1 + 1, y1 + 1, x2, y2 + 1);
					e.Graphics.DrawLine(pen2, x3 + 1, y3 + 1, x4 + 1, y4 + 1);
				}
				using (Pen pen3 = new Pen(Color.FromArgb(24, shadowColor))) {
					e.Graphics.DrawLine(pen3, x1 + 2, y1 + 2, x2, y2 + 2);
					e.Graphics.DrawLine(pen3, x3 + 2, y3 + 2, x4 + 2, y4 + 2);
				}
				using (Pen pen4 = new Pen(Color.FromArgb(8, shadowColor))) {
					e.Graphics.DrawLine(pen4, x1 + 3, y1 + 3, x2, y2 + 3);
					e.Graphics.DrawLine(pen4, x3 + 3, y3 + 3, x4 + 3, y4 + 3);
				}
			}
			renderer.FinishToolBarRender();
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			// Highlighted flips only when the pointer crosses the drop-button edge, so the repaint
			// happens on entry and exit, not on every move.
			if (highlighted != dropButtonRect.Contains(e.X , e.Y)) {
				highlighted = !highlighted;
				Invalidate(dropButtonRect);
			}
			base.OnMouseMove(e);
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			if (highlighted) {
				highlighted = false;
				Invalidate(dropButtonRect);
			}
			base.OnMouseLeave(e);
		}

		/// <summary>
		/// Returned as IPopupMenuHost.RightToLeft. It is true except while
		/// IMenuRenderer.DrawMenuItem runs, and being static it is shared by every TaskPane.
		/// </summary>
		static bool contextMenuTopRightHack = true;
		protected override void OnMouseDown(MouseEventArgs e)
		{
			TaskPaneClientPanel clientPanel = ClientPanel as TaskPaneClientPanel;
			// Only a left press inside the drop-button with a client panel opens the menu; any
			// other press goes to the base handler.
			if (e.Button != MouseButtons.Left || !dropButtonRect.Contains(e.X , e.Y) || clientPanel == null) {
				base.OnMouseDown(e);
				return;
			}

			using (ContextMenuBarItem menu = new ContextMenuBarItem()) {
				TaskPage selectedPage = clientPanel.SelectedPage;
				// One item per page, tagged with the page. In design mode disabled pages can still
				// be chosen, and the current page is checked.
				foreach (TaskPage page in clientPanel.TaskPages) {
					MenuButtonItem item = new MenuButtonItem(page.Text);
					item.BeginGroup = page.BeginGroup;
					item.Enabled = (page.Enabled || DesignMode);
					item.Tag = page;
					item.Checked = (page == selectedPage);
					menu.Items.Add(item);
				}
				if (menu.Items.Count > 0) {
					// The pressed state is painted right away because Show does not return until
					// the menu closes; the base handler is not called on this path.
					dropped = true;
					this.Invalidate();
					this.Update();
					Point pos = new Point(
						dropButtonRect.Right - 1,
						dropButtonRect.Bottom - 1
					);

					MenuButtonItem selectedItem = menu.Show(this, this, pos);
					// A null result means the menu was dismissed without a choice.
					if (selectedItem != null) {
						clientPanel.SelectedPage = (TaskPage)selectedItem.Tag;
					}
					dropped = false;
					this.Invalidate();
				}
			}
		}

		void clientPanel_SelectedPageChanged(object sender, EventArgs e)
		{
			// Events from any panel other than the current client panel are ignored. Then the
			// TextChanged subscription moves to the new page.
			if (sender != TaskPaneClientPanel) {
				return;
			}
			if (selectedPage != null) {
				selectedPage.TextChanged -= new EventHandler(selectedPage_TextChanged);
			}
			selectedPage = TaskPaneClientPanel.SelectedPage;
			if (selectedPage != null) {
				selectedPage.TextChanged += new EventHandler(selectedPage_TextChanged);
			}
			Invalidate(dropButtonRect);
		}

		void clientPanel_HistoryChanged(object sender, EventArgs e)
		{
			// Skipped in design mode so the buttons stay enabled as TaskPaneDesigner.Initialize
			// set them.
			if (sender != TaskPaneClientPanel || DesignMode) {
				return;
			}
			backButton.Enabled = ((TaskPaneClientPanel.BackwardHistoryCount > 0));
			foreButton.Enabled = ((TaskPaneClientPanel.ForwardHistoryCount > 0));
		}

		void selectedPage_TextChanged(object sender, EventArgs e)
		{
			// Text changes from a page that is no longer selected are ignored.
			if (sender == selectedPage) {
				Invalidate(dropButtonRect);
			}
		}

		void backButton_Activate(object sender, EventArgs e)
		{
			if (TaskPaneClientPanel != null) {
				TaskPaneClientPanel.GoBackwardHistory();
			}
			Cursor = System.Windows.Forms.Cursors.Default;
		}

		void foreButton_Activate(object sender, EventArgs e)
		{
			if (TaskPaneClientPanel != null) {
				TaskPaneClientPanel.GoForwardHistory();
			}
			Cursor = System.Windows.Forms.Cursors.Default;
		}

		void homeButton_Activate(object sender, EventArgs e)
		{
			// Does nothing when there are no pages; otherwise it goes to HomePage, or to the first
			// page if HomePage is unset.
			if (TaskPaneClientPanel == null || TaskPaneClientPanel.TaskPages.Count == 0) {
				return;
			}
			if (homePage != null) {
				TaskPaneClientPanel.SelectedPage = homePage;
			} else {
				TaskPaneClientPanel.SelectedIndex = 0;
			}
			Cursor = System.Windows.Forms.Cursors.Default;
		}

		/// <summary>
		/// The pane is its own menu renderer and supplies no image list or toolbar.
		/// </summary>
		bool IPopupMenuHost.RightToLeft { get { return contextMenuTopRightHack; }}
		Font IPopupMenuHost.Font { get { return Font; }}
		TopLevelMenuItemBase.MenuAnimation IPopupMenuHost.MenuAnimation { get { return TopLevelMenuItemBase.MenuAnimation.System; }}
		ImageList IPopupMenuHost.MenuImageList { get { return null; }}
		TD.SandBar.ToolBar IPopupMenuHost.ToolBar { get { return null; }}
		IMenuRenderer IPopupMenuHost.Renderer { get { return this; }}
		ToolBarLayout IPopupMenuHost.Flow { get { return ToolBarLayout.HorizontalWithText; }}
		StringFormat IMenuRenderer.MenuTextStringFormat { get { return WorkingRenderer.MenuTextStringFormat; }}

		void IMenuRenderer.DrawMenuActionsButton(Graphics graphics , Rectangle bounds , int marginWidth , DrawItemState state , bool designMode)
		{
			WorkingRenderer.DrawMenuActionsButton(graphics, bounds, marginWidth, state, designMode);
		}

		void IMenuRenderer.DrawMenuSeparator(Graphics graphics , Rectangle bounds , int marginWidth , bool rightToLeft)
		{
			// The rightToLeft argument is ignored and false is always passed.
			WorkingRenderer.DrawMenuSeparator(graphics, bounds, marginWidth, false);
		}
		
		void IMenuRenderer.DrawMenuBackground(Graphics graphics, Rectangle bounds, int marginWidth, int breakOffset, int breakSize, MenuProjection menuDirection, bool rightToLeft)
		{
			// The caller's break values are replaced so the menu's gap sits at its right end,
			// sized to the drop-button. For example, menu width 200 with a 150px drop-button gives
			// breakSize 149 and breakOffset 51.
			breakSize = Math.Min(dropButtonRect.Width - 1, bounds.Width);
			breakOffset = bounds.Width - breakSize;
			WorkingRenderer.DrawMenuBackground(
				graphics,
				bounds,
				marginWidth,
				breakOffset,
				breakSize,
				menuDirection,
				false
			);
		}

		void IMenuRenderer.DrawMenuItem(Graphics graphics , MenuButtonItem item , IPopupMenuHost host , int marginWidth , DrawItemState state , bool drawSpecial)
		{
			// The static flag is cleared while the item is drawn, so the host reports
			// left-to-right to the item renderer, and then set back.
			contextMenuTopRightHack  = false;
			WorkingRenderer.DrawMenuItem(graphics, item, host, marginWidth, state, drawSpecial);
			contextMenuTopRightHack = true;
		}
		Color IMenuRenderer.ShadowColor { get { return WorkingRenderer.ShadowColor; }}

		StringFormat IMenuRenderer.MenuShortcutStringFormat 
		{ 
			get { return WorkingRenderer.MenuShortcutStringFormat; } 
		}
	 
	}
}
