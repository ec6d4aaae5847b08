/*
 * Gives design-time support to TaskPane. When a pane is created, it adds a TaskPaneClientPanel
 * through the designer host, lets only such panels be children and forwards verbs to the panel's
 * designer. It enables the navigation buttons, turns the grid off while adornments are painted,
 * makes the drop-button clickable in the designer and hides bar properties.
 */
using System;
using System.Collections;
using System.ComponentModel.Design;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace QUAVEFEN.SandBar
{
	internal class TaskPaneDesigner : ParentControlDesigner
	{
		/// <summary>
		/// Set by Initialize; the other members expect Initialize to have run.
		/// </summary>
		private TaskPane taskPane = null;
		private bool disableDrawGrid = false;

		public TaskPaneDesigner() : base()
		{
		}

		public override ICollection AssociatedComponents
		{
		  get
		  {
			// The client panel is added so design-time operations on the pane take the panel with
			// it.
			ArrayList list = new ArrayList(base.AssociatedComponents);

			if (taskPane.ClientPanel != null)
			  list.Add(taskPane.ClientPanel);
			return list;
		  }
		}

		public override DesignerVerbCollection Verbs
		{
			get
			{
				// if there is a client panel forward the request onto the panel designer...
				if (taskPane.ClientPanel != null)
				{
					IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));
					System.ComponentModel.Design.IDesigner panelDesigner = host.GetDesigner(taskPane.ClientPanel);
					return panelDesigner.Verbs;
				}

				return base.Verbs;
			}
		}

		public override bool CanParent(Control control)
		{
			if (control is TaskPaneClientPanel)
				return true;
			return false;
		}

		protected override bool DrawGrid
		{
			get {
				// True only during OnPaintAdornments, so the grid is left out of that paint.
				return (disableDrawGrid ? false : base.DrawGrid);
			}
		}

		public override void Initialize(IComponent component)
		{
			base.Initialize(component);
			taskPane = (TaskPane)component;

			// Enabled so they stay clickable; HistoryChanged skips design mode and leaves them on.
			taskPane.backButton.Enabled = true;
			taskPane.foreButton.Enabled = true;
		}

		public override void OnSetComponentDefaults()
		{
			base.OnSetComponentDefaults();
			IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));
			TaskPaneClientPanel panel = (TaskPaneClientPanel)host.CreateComponent(typeof(TaskPaneClientPanel));
			taskPane.Controls.Add(panel);
		}

		protected override void OnPaintAdornments(PaintEventArgs e)
		{
			try {
				disableDrawGrid = true;
				base.OnPaintAdornments(e);
			} finally {
				disableDrawGrid = false;
			}
		}

		protected override bool GetHitTest(Point pt)
		{
			// pt is in screen coordinates. Returning true lets clicks in the drop-button reach the
			// control, so the page menu works in the designer when pages exist.
			Rectangle r = taskPane.dropButtonRect;
			if (r.Contains(taskPane.PointToClient(pt)) == true && taskPane.TaskPaneClientPanel != null && taskPane.TaskPaneClientPanel.TaskPages.Count > 0) {
				return true;
			}
			// Clears a hover state left over from a drop-button hit.
			if (taskPane.highlighted == true) {
				taskPane.highlighted = false;
				taskPane.Invalidate();
			}
			return base.GetHitTest(pt);
		}

		protected override void PostFilterProperties(System.Collections.IDictionary props)
		{
			base.PostFilterProperties (props);

			// Hides bar properties that the pane fixes or has no use for.
			props.Remove("ImageList");
			props.Remove("AllowRightToLeft");
			props.Remove("FlipLastItem");
			props.Remove("Overflow");
			props.Remove("StretchItem");

			props.Remove("DrawGrid");
			props.Remove("GridSize");
			props.Remove("SnapToGrid");
			props.Remove("AddRemoveButtonsVisible");
			props.Remove("DrawActionsButton");
		}
	}
}
