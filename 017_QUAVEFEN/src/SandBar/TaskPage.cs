/*
 * Provides a panel-based page for a task pane, together with its Visual Studio designer. At run
 * time the page paints its background with the enclosing ContainerBar's renderer when it sits in
 * that bar's client panel, and as a plain panel otherwise. At design time the designer locks the
 * page in place and only accepts a TaskPaneClientPanelDesigner as its parent. When the page is on
 * a TaskPaneClientPanel, the designer shows that panel's verbs, and it draws a dashed outline
 * whenever the page has no border.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.ComponentModel.Design;

namespace QUAVEFEN.SandBar
{
	[ToolboxItem(false)]
	[DesignTimeVisible(false)]
	[DefaultProperty("Text")]
	[Designer(typeof(TaskPageDesigner))]
	public class TaskPage : System.Windows.Forms.Panel
	{
		protected bool beginGroup = false;

		/// <summary>
		/// Collection that refuses TaskPage children, so task pages cannot nest inside one another.
		/// </summary>
		public class TaskPageControlCollection : System.Windows.Forms.Control.ControlCollection 
		{
			public TaskPageControlCollection(TaskPage owner) : base(owner)
			{
			}
 
			public override void Add(Control control)
			{
				if (control is TaskPage)
				{
					throw new ArgumentException("A TaskPage cannot be added to another TaskPage.  TaskPages can only be added to TaskPanes.");
				}
				else
				{
					base.Add (control);
				}
			}
		}
	
		public TaskPage(string text) : base()
		{
			// CacheText keeps the Text value in the control, so it can be read without asking the
			// window handle for it.
			SetStyle(ControlStyles.CacheText, true);
			this.Text = text;
		}

		public TaskPage() : this(null)
		{
		}

		[Description("The text that will be displayed in the TaskPane for this TaskPage"), Category("Appearance")]
		[Browsable(true)]
		public override string Text 
		{ 
			get { return base.Text; } 
			set { base.Text = value; } 
		}

		[DefaultValue(false)]
		[Browsable(true)]
		[Category("Appearance")]
		[Description("Indicates that a separated will preceed this item in the TaskPane menu")]
		public bool BeginGroup
		{
			get { return beginGroup;}
			set	{ beginGroup = value; }
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public override System.Windows.Forms.AnchorStyles Anchor 
		{
			get { return base.Anchor; }
			set { base.Anchor = value; }
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public override System.Windows.Forms.DockStyle Dock 
		{
			get { return base.Dock; }
			set { base.Dock = value; }
		}

		/// <summary>
		/// Declared with new and hidden from the property grid, so the designer does not show
		/// Visible for a page.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public new bool Visible 
		{
			get { return base.Visible; }
			set { base.Visible = value; }
		}

		[Category("Property Changed"), Description("Occurs whenever the 'Text' property for this control changes"), Browsable(true)]
		public new event EventHandler TextChanged
		{
			add	{ base.TextChanged += value; }
			remove { base.TextChanged -= value; }
		}

		#region Overridden methods

		protected override Control.ControlCollection CreateControlsInstance()
		{
			return new Control.ControlCollection(this);
		}

		/// <summary>
		/// Inside a ContainerBar's client panel, the page's background is drawn by that bar's
		/// current renderer, so it matches the bar. Anywhere else, the page paints like an ordinary
		/// panel.
		/// </summary>
		protected override void OnPaintBackground(PaintEventArgs e)
		{
			if (this.Parent is TD.SandBar.ContainerBarClientPanel 
				&& this.Parent.Parent is TD.SandBar.ContainerBar)
			{
				(((TD.SandBar.ContainerBar) this.Parent.Parent).WorkingRenderer as TD.SandBar.IContainerBarRenderer).DrawContainerBarClientBackground(e.Graphics, this.ClientRectangle);
			}
			else
			{
				base.OnPaintBackground (e);
			}
		}


		#endregion
	}

	internal class TaskPageDesigner : System.Windows.Forms.Design.ScrollableControlDesigner
	{
		#region Overridden properties
		public override DesignerVerbCollection Verbs
		{
			get 
			{
				//when on top of the taskpaneclientpanel,
				// return the owner's designer verb...
				if (this.Control.Parent is TaskPaneClientPanel)
				{
					
					IDesignerHost host = (IDesignerHost) this.GetService(typeof(IDesignerHost));
					IDesigner fake = host.GetDesigner(this.Control.Parent);
					return fake.Verbs;
				}
				else
				{
					return base.Verbs;
				}
			}
		}

		public override System.Windows.Forms.Design.SelectionRules SelectionRules
		{
			// Visible lets the page be selected, and Locked stops it from being moved or resized
			// by dragging.
			get { return System.Windows.Forms.Design.SelectionRules.Visible | System.Windows.Forms.Design.SelectionRules.Locked; }
		}

		public override bool CanBeParentedTo(IDesigner parentDesigner)
		{
			// A page can only be dropped into a task pane's client panel.
			return parentDesigner is TaskPaneClientPanelDesigner;
		}

		#endregion
		
		#region Overridden methods

		protected override void OnPaintAdornments(PaintEventArgs e)
		{
			// show dash border while in design mode, if no border has
			// been set by the user.
			TaskPage page = (TaskPage) this.Component;
			// The dashed outline appears only when BorderStyle is None, because any other border
			// is already visible.
			if (page.BorderStyle == BorderStyle.None)
			{
				DrawBorder(e.Graphics);
			}

			base.OnPaintAdornments (e);
		}


		#endregion

		private void DrawBorder(Graphics graphics)
		{
			// create a contrasty colour so we can see the borders
			Color colour;
			Control c = this.Control;
			
			// A dark back colour gets a lighter pen and a light one gets a darker pen. For
			// example, black (brightness 0) gets ControlPaint.Light.
			if (c.BackColor.GetBrightness() < 0.5)
				colour = ControlPaint.Light(c.BackColor);
			else
				colour = ControlPaint.Dark(c.BackColor);
			
			Pen p = new Pen(colour);
			try
			{
				p.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash;
				Rectangle rect = c.ClientRectangle;
				// DrawRectangle covers Width+1 by Height+1 pixels. Shrinking the rectangle first
				// puts the right and bottom edges of a 100x50 client area at x=99 and y=49, so
				// they stay visible.
				rect.Width -= 1;
				rect.Height -= 1;
				graphics.DrawRectangle(p, rect);
			}
			finally
			{
				if (p != null)
					p.Dispose();
			}
		}
	}
}
