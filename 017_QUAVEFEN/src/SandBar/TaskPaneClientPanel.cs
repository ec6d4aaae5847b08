using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using TD.SandBar;

namespace QUAVEFEN.SandBar
{
	#region TaskPaneClientPanel

	/// <summary>
	/// Represents the client panel of a <see cref="TaskPane"/>.
	/// </summary>
	[DefaultProperty("TaskPages")]
	[Designer(typeof(TaskPaneClientPanelDesigner))]
	[DefaultEvent("SelectedPageChanged")]
	public class TaskPaneClientPanel : ContainerBarClientPanel, ISupportInitialize
	{
		#region Public Events

		/// <summary>
		/// Occurs whenever the <see cref="SelectedPage"/> property for this control changes
		/// </summary>
		[Category("Property Changed"), Description("Occurs whenever the 'SelectedPage' property for this control changes")]
		public event EventHandler SelectedPageChanged;

		/// <summary>
		/// Occurs whenever the navigation history changes for this control
		/// </summary>
		[Category("Property Changed"), Description("Occurs whenever the navigation history changes for this control")]
		public event EventHandler HistoryChanged;

		#endregion // Public Events

		#region Public Fields

		internal TaskPage selectedPage = null;
		internal TaskPageCollection taskPageCollection;

		#endregion //Public Fields

		#region Private Fields

		private Stack backwardHistory   = new Stack();
		private Stack forwardHistory    = new Stack();

		#endregion // Private Fields

		#region Constructors

		/// <summary>
		/// Initializes a new instance of the <see cref="TaskPaneClientPanel"/> class.
		/// </summary>
		public TaskPaneClientPanel()
		{
			taskPageCollection = new TaskPageCollection(this);
		}

		#endregion // Constructors

		#region Public Properties

		/// <summary>
		/// Gets the number of entries in the backward history.
		/// </summary>
		/// <value></value>
		[Browsable(false)]
		public int BackwardHistoryCount
		{
			get { return backwardHistory.Count; }
		}

		/// <summary>
		/// Gets the number of entries in the forward history.
		/// </summary>
		/// <value></value>
		[Browsable(false)]
		public int ForwardHistoryCount
		{
			get { return forwardHistory.Count; }
		}

		/// <summary>
		/// Gets the parent <see cref="TaskPane"/> of the client panel.
		/// </summary>
		[Browsable(false)]
		public TaskPane TaskPane
		{
			get { return Parent as TaskPane; }
		}

		/// <summary>
		/// The collection of <see cref="TaskPage">TaskPages</see> in this control.
		/// </summary>
		/// <value></value>
		[Category("Appearance"), Description("The collection of TaskPages in this control"),
		 DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TaskPaneClientPanel.TaskPageCollection TaskPages
		{
			get { return this.taskPageCollection; }
		}

		/// <summary>
		/// The collection of controls contained within the control.
		/// </summary>
		/// <value></value>
		[Browsable(false)]
		[DesignerSerializationVisibility (DesignerSerializationVisibility.Hidden)]
		public new Control.ControlCollection Controls
		{
			get { return base.Controls; }
		}

		/// <summary>
		/// Gets or sets the currently selected <see cref="TaskPage"/>.
		/// </summary>
		/// <value></value>
		[Category("Appearance"), Browsable(true), Description(""), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible),
		DefaultValue(null)]
		public TaskPage SelectedPage
		{
			get { return this.selectedPage; }
			// Each real change pushes the outgoing page onto the back stack. The forward stack is
			// cleared only when the new page is non-null, so setting null keeps the forward
			// entries. Both events fire even when only one stack moved.
			set
			{
				if (selectedPage != value)
				{
					if (selectedPage != null)
					{
						backwardHistory.Push(selectedPage);
						selectedPage.Visible = false;
					}

					selectedPage = value;

					if (selectedPage != null)
					{
						forwardHistory.Clear();
						selectedPage.Visible = true;
					}

					OnSelectedPageChanged(EventArgs.Empty);
					OnHistoryChanged(EventArgs.Empty);
				}
			}
		}

		/// <summary>
		/// Gets or sets the index of the currently selected <see cref="TaskPage"/>.
		/// </summary>
		/// <value></value>
		[Category("Behavior"), Browsable(false), Description(""), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public int SelectedIndex
		{
			// Returns -1 when nothing is selected, since null can never be in the collection.
			get { return this.taskPageCollection.IndexOf(this.selectedPage); }
			// -1 clears the selection. Any other out-of-range index throws from the list indexer.
			set { this.SelectedPage = value == -1 ? null : this.taskPageCollection[value]; }
		}
	
		/// <summary>
		/// Gets or sets which control borders are docked to its parent control and determines
		/// how a control is resized with its parent.
		/// </summary>
		/// <value></value>
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public override AnchorStyles Anchor
		{
			get { return base.Anchor; }
			set { base.Anchor = value; }
		}
	
		/// <summary>
		/// Gets or sets which control borders are docked to its parent control and determines
		/// how a control is resized with its parent.
		/// </summary>
		/// <value></value>
		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public override DockStyle Dock
		{
			get { return base.Dock; }
			set { base.Dock = value; }
		}

		#endregion //Public Properties

		#region Public Methods

		/// <summary>
		/// Changes the <see cref="SelectedPage"/> to the most recently selected <see cref="TaskPage"/>. 
		/// </summary>
		public void GoForwardHistory()
		{
			// Both stacks hold only non-null pages, because every push is guarded by a null check.
			if (forwardHistory.Count == 0)
				return;

			TaskPage newSelection = (TaskPage)forwardHistory.Pop();

			if (selectedPage != null)
			{
				backwardHistory.Push(selectedPage);
				selectedPage.Visible = false;
			}

			selectedPage = newSelection;

			if (selectedPage != null)
				selectedPage.Visible = true;

			OnSelectedPageChanged(EventArgs.Empty);
			OnHistoryChanged(EventArgs.Empty);
		}

		/// <summary>
		/// Changes the <see cref="SelectedPage"/> to the <see cref="TaskPage"/> prior to the 
		/// the current <see cref="TaskPage"/>. 
		/// </summary>
		public void GoBackwardHistory()
		{
			if (backwardHistory.Count == 0)
				return;

			TaskPage newSelection = (TaskPage)backwardHistory.Pop();

			if (selectedPage != null)
			{
				forwardHistory.Push(selectedPage);
				selectedPage.Visible = false;
			}

			selectedPage = newSelection;

			if (selectedPage != null)
				selectedPage.Visible = true;

			OnSelectedPageChanged(EventArgs.Empty);
			OnHistoryChanged(EventArgs.Empty);
		}

		/// <summary>
		/// Clears the navigation history for this <see cref="TaskPaneClientPanel"/>.
		/// </summary>
		public void ClearHistory()
		{
			// HistoryChanged is raised only when there was something to clear.
			if (backwardHistory.Count > 0 || forwardHistory.Count > 0)
			{
				backwardHistory.Clear();
				forwardHistory.Clear();
				OnHistoryChanged(EventArgs.Empty);
			}
		}

		#endregion // Public Methods

		#region Protected Methods

		/// <summary>
		/// Raises the <see cref="TaskPaneClientPanel.SelectedPageChanged"/> event for the 
		/// specified <see cref="TaskPage"/>. This allows you to provide custom processing 
		/// when the <see cref="TaskPaneClientPanel.SelectedPage"/> property changes for this 
		/// control without actually attaching a delegate to the event.
		/// </summary>
		/// <param name="e"></param>
		/// <remarks>
		/// <para>
		/// When overriding <see cref="TaskPaneClientPanel.OnSelectedPageChanged"/> in a derived class, be sure 
		/// to call the base class's method
		/// so that registered delegates receive the event.
		/// </para>
		/// </remarks>
		protected virtual void OnSelectedPageChanged(EventArgs e)
		{
			if (SelectedPageChanged != null)
				SelectedPageChanged(this, e);
		}

		/// <summary>
		/// Raises the <see cref="TaskPaneClientPanel.HistoryChanged"/> event for the 
		/// specified <see cref="TaskPage"/>. This allows you to provide custom processing 
		/// when a navigation event occurs for this control without actually attaching 
		/// a delegate to the event.
		/// </summary>
		/// <param name="e"></param>
		/// <remarks>
		/// <para>
		/// When overriding <see cref="TaskPaneClientPanel.OnHistoryChanged"/> in a derived class, be sure 
		/// to call the base class's method
		/// so that registered delegates receive the event.
		/// </para>
		/// </remarks>
		protected virtual void OnHistoryChanged(EventArgs e)
		{
			if (HistoryChanged != null)
				HistoryChanged(this, e);
		}

		/// <summary>
		/// Raises the System.Windows.Forms.Control.Layout event.
		/// </summary>
		/// <param name="levent"></param>
		protected override void OnLayout(LayoutEventArgs levent)
		{
			// The cast holds because ControlCollection accepts only TaskPages. Every page fills
			// the panel, and visibility decides which one is shown.
			foreach (TaskPage page in Controls)
				page.Bounds = ClientRectangle;
		}

		/// <summary>
		/// Creates a new instance of the control collection for the panel.
		/// </summary>
		/// <returns></returns>
		/// <remarks>
		/// The control collection for this class forwards <see cref="ControlCollection.Add">Add</see>
		/// and <see cref="ControlCollection.Remove">Remove</see> calls to the <see cref="TaskPages"/>
		/// property.
		/// </remarks>
		protected override Control.ControlCollection CreateControlsInstance()
		{
			return new ControlCollection (this);
		}

		#endregion // Protected Methods

		#region ISupportInitialize Members

		void ISupportInitialize.BeginInit()
		{
		}

		void ISupportInitialize.EndInit()
		{
			// This check runs only after initialization, when the properties and pages have all
			// been applied.
			if (selectedPage != null && selectedPage.Parent != this)
				throw new ArgumentException("SelectedPage is not a child of this control", "SelectedPage");

			// Any history built up while properties were applied during initialization is
			// discarded.
			ClearHistory();
		}

		#endregion //ISupportInitialize Members

		#region TaskPageCollection inner class

		/// <summary>
		/// Represents the collection of <see cref="TaskPage"/> objects in a <see cref="TaskPaneClientPanel"/>.
		/// </summary>
		public class TaskPageCollection : CollectionBase
		{
			private TaskPaneClientPanel owner;

			/// <summary>
			/// Creates a new <see cref="TaskPaneClientPanel.TaskPageCollection"/> containing <see cref="TaskPage">TaskPages</see>.
			/// </summary>
			/// <param name="owner">The <see cref="TaskPaneClientPanel"/> the <see cref="TaskPage">TaskPages</see> belong to.</param>
			public TaskPageCollection(TaskPaneClientPanel owner)
			{
				this.owner = owner;
			}

			private ControlCollection Controls
			{
				get { return (ControlCollection)this.owner.Controls; }
			}

			/// <summary>
			/// Gets the <see cref="TaskPage"/> at the specified index.
			/// </summary>
			/// <value></value>
			public TaskPage this[int index]
			{
				get { return (TaskPage)this.List[index]; }
			}

			/// <summary>
			/// Adds the specified page to the end of the collection.
			/// </summary>
			/// <param name="page"></param>
			public void Add(TaskPage page)
			{
				this.List.Add(page);
			}
		
			/// <summary>
			/// Removes the specified page to the collection.
			/// </summary>
			/// <param name="page"></param>
			public void Remove(TaskPage page)
			{
				this.List.Remove(page);
			}

			/// <summary>
			/// Returns the index of the specified page.
			/// </summary>
			/// <param name="page"></param>
			/// <returns></returns>
			public int IndexOf(TaskPage page)
			{
				return this.List.IndexOf(page);
			}

			/// <summary>
			/// Determines whether the specified page is in the collection.
			/// </summary>
			/// <param name="page"></param>
			/// <returns></returns>
			public bool Contains(TaskPage page)
			{
				return this.List.Contains(page);
			}

			protected override void OnClear()
			{
				// Deselecting first hides the page and raises SelectedPageChanged while the pages
				// are still children. The back-stack push this makes is dropped by the
				// ClearHistory below.
				owner.SelectedPage = null;

				foreach (TaskPage page in this)
					Controls.BaseRemove(page);

				owner.ClearHistory();
			}

			protected override void OnInsertComplete(int index, object obj)
			{
				TaskPage page = (TaskPage)obj;
				// BaseAdd skips the overriding Add, which would route back into this collection
				// and add the page a second time.
				Controls.BaseAdd(page);

				// A newly inserted page stays hidden unless it is already the selected one.
				page.Visible = (owner.SelectedPage == page);

				// Bounds are set here only when the handle exists. Otherwise they are left for
				// OnLayout.
				if (owner.IsHandleCreated)
					page.Bounds = owner.ClientRectangle;

				ISite site = owner.Site;
				// Adding the page to the designer container gives it a site. A page that already
				// has a site is left as it is.
				if (site != null && page.Site == null)
					site.Container.Add(page);

				// The first page added becomes the selection, so it is shown.
				if (owner.SelectedPage == null)
					owner.SelectedPage = page;

				// Any insert empties both stacks, including the push made by selecting the page
				// just above. History therefore only refers to pages present now.
				owner.ClearHistory();
			}

			protected override void OnRemove(int index, object obj)
			{
				TaskPage page = (TaskPage)obj;
				Controls.BaseRemove(page);
				// History is cleared before the removal completes, so no stack can still hold the
				// page being removed.
				owner.ClearHistory();
			}

			/// <summary>
			/// If the removed page was selected, the page now at its index takes over, or the last
			/// one if it was at the end. For example, removing index 2 of three pages leaves two,
			/// and Min(2, 1) selects index 1. Removing index 0 selects the new index 0.
			/// </summary>
			protected override void OnRemoveComplete(int index, object obj)
			{
				TaskPage page = (TaskPage)obj;
				if (owner.SelectedPage == page)
				{
					if (this.Count > 0)
						owner.SelectedPage = this[Math.Min(index, this.Count - 1)];
					else
						owner.SelectedPage = null;

					owner.ClearHistory();
				}
			}

			protected override void OnValidate(object obj)
			{
				if (!(obj is TaskPage))
					throw new ArgumentException("Only TaskPages can be added to TaskPaneClientPanels.");
			}
		}

		#endregion // TaskPageCollection inner class

		#region ControlCollection inner class

		/// <summary>
		/// Provides a <see cref="Control.ControlCollection"/> for a <see cref="TaskPaneClientPanel"/>.
		/// </summary>
		public class ControlCollection : Control.ControlCollection
		{
			private TaskPaneClientPanel owner;

			/// <summary>
			/// Creates a new <see cref="TaskPaneClientPanel.ControlCollection"/> containing controls for a <see cref="TaskPaneClientPanel"/>.
			/// </summary>
			/// <param name="owner">The <see cref="TaskPaneClientPanel"/> the controls belong to.</param>
			public ControlCollection(TaskPaneClientPanel owner)
				: base(owner)
			{
				this.owner = owner;
			}

			/// <summary>
			/// Adds the specified control to the control collection.
			/// </summary>
			/// <param name="control"></param>
			public override void Add(Control control)
			{
				TaskPage page = control as TaskPage;

				if (page == null)
					throw new ArgumentException("Only TaskPages can be children of TaskPaneClientPanels.");

				// Adding goes through TaskPages so the page list and the child controls stay in
				// step. The collection's insert hook performs the real add.
				owner.TaskPages.Add(page);
			}

			/// <summary>
			/// Clears the control collection.
			/// </summary>
			public override void Clear()
			{
				owner.TaskPages.Clear();
			}
		
			/// <summary>
			/// Removes the specified control from the control collection.
			/// </summary>
			/// <param name="control"></param>
			public override void Remove(Control control)
			{
				TaskPage page = control as TaskPage;

				if (page == null)
					throw new ArgumentException("Only TaskPages can be children of TaskPaneClientPanels.");

				owner.TaskPages.Remove(page);
			}

			internal void BaseAdd(TaskPage page)
			{
				base.Add(page);
			}

			internal void BaseRemove(TaskPage page)
			{
				base.Remove(page);
			}
		}

		#endregion // ControlCollection inner class
	}

	#endregion // TaskPaneClientPanel

	#region TaskPaneClientPanelDesigner

	/// <summary>
	/// Provides a design-time experience for the <see cref="TaskPaneClientPanel"/> class.
	/// </summary>
	public class TaskPaneClientPanelDesigner : ParentControlDesigner, IWindowsFormsEditorService, IServiceProvider
	{
		#region Static Public Methods

		/// <summary>
		/// Walks up the parent chain, so selecting a control inside a page resolves to that page.
		/// Returns null when no ancestor is a TaskPage.
		/// </summary>
		internal static TaskPage GetTaskPageOfComponent(object component)
		{
			Control control = component as Control;

			while (control != null && ! (control is TaskPage))
				control = control.Parent;

			return control as TaskPage;
		}

		#endregion // Static Public Methods

		#region Public Constructors

		/// <summary>
		/// Initializes a new instance of the <see cref="TaskPaneClientPanelDesigner"/> class.
		/// </summary>
		public TaskPaneClientPanelDesigner() : base()
		{
		}

		#endregion // Public Constructors

		#region Public Properties

		/// <summary>
		/// Listing the pages lets designer operations on the panel, such as copy, take in its pages
		/// as well.
		/// </summary>
		public override ICollection AssociatedComponents
		{
			get
			{
				ArrayList list = new ArrayList(base.AssociatedComponents);

				foreach (TaskPage page in clientPanel.TaskPages)
                    list.Add(page);

				return list;
			}
		}

		public override DesignerVerbCollection Verbs
		{
			get
			{
				if (verbs == null)
				{
					removeVerb = new DesignerVerb("Remove TaskPage", new EventHandler(Verb_RemoveTaskPage));
					verbs = new DesignerVerbCollection();
					verbs.Add(new DesignerVerb("Add TaskPage", new EventHandler(Verb_AddTaskPage)));
					verbs.Add(removeVerb);
					verbs.Add(new DesignerVerb("Edit TaskPages", new EventHandler(Verb_EditTaskPaneItems)));
				}
				// The remove verb's Enabled state is refreshed each time the verbs are read.
				CheckRemoveVerbStatus();
				return verbs;
			}
		}

		public override SelectionRules SelectionRules
		{
			get
			{
				// Prevent the whole client panel from being moved around
				return SelectionRules.Locked;
			}
		}

		#endregion // Public Properties

		#region Protected Properties

		protected override bool DrawGrid
		{
			get
			{
				if (disableDrawGrid)
					return false;

				return base.DrawGrid;
			}
		}

		#endregion // Protected Properties

		#region Protected Methods

		/// <summary>
		/// The grid is suppressed only for the adornment pass. The finally block restores it even
		/// if the base painting throws.
		/// </summary>
		protected override void OnPaintAdornments(PaintEventArgs e)
		{
			try
			{
				disableDrawGrid = true;
				base.OnPaintAdornments(e);
			}
			finally
			{
				disableDrawGrid = false;
			}
		}

		public override void Initialize(IComponent component)
		{
			base.Initialize (component);

			clientPanel = (TaskPaneClientPanel)component;

			ISelectionService selSvc = (ISelectionService)GetService(typeof(ISelectionService));

			if (selSvc != null)
				selSvc.SelectionChanged += new EventHandler(SelectionService_SelectionChanged);

			IComponentChangeService changeSvc = (IComponentChangeService)GetService(typeof(IComponentChangeService));

			if (changeSvc != null)
			{
				changeSvc.ComponentChanging += new ComponentChangingEventHandler(ComponentChangeService_ComponentChanging);
				changeSvc.ComponentChanged += new ComponentChangedEventHandler(ComponentChangeService_ComponentChanged);
			}

			// Handlers attached here are detached in Dispose with new delegates. Delegate equality
			// on target and method lets those remove the originals.
			clientPanel.SelectedPageChanged += new EventHandler(ClientPanel_SelectedPageChanged);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				ISelectionService selSvc = (ISelectionService)GetService(typeof(ISelectionService));

				if (selSvc != null)
					selSvc.SelectionChanged -= new EventHandler(SelectionService_SelectionChanged);

				IComponentChangeService changeSvc = (IComponentChangeService)GetService(typeof(IComponentChangeService));

				if (changeSvc != null)
				{
					changeSvc.ComponentChanging -= new ComponentChangingEventHandler(ComponentChangeService_ComponentChanging);
					changeSvc.ComponentChanged -= new ComponentChangedEventHandler(ComponentChangeService_ComponentChanged);
				}

				if (clientPanel != null)
					clientPanel.SelectedPageChanged -= new EventHandler(ClientPanel_SelectedPageChanged);
			}

			base.Dispose (disposing);
		}

		public override void OnSetComponentDefaults()
		{
			// A panel newly created in the designer starts with one page, already selected.
			base.OnSetComponentDefaults ();

			IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));

			TaskPage page = (TaskPage)host.CreateComponent(typeof(TaskPage));

			clientPanel.TaskPages.Add(page);
			clientPanel.SelectedPage = page;
		}

		#endregion // Protected Methods

		#region Public Methods

		public override bool CanParent(Control control)
		{
			return control is TaskPage;
		}

		public override bool CanBeParentedTo(IDesigner parentDesigner)
		{
			return parentDesigner is TaskPaneDesigner;
		}

		#endregion // Public Methods

		#region Event Handlers

		private void SelectionService_SelectionChanged(object sender, EventArgs e)
		{
			ISelectionService selSvc = (ISelectionService)GetService(typeof(ISelectionService));

			if (selSvc == null)
				return;

			foreach (object selComponent in selSvc.GetSelectedComponents())
			{
				TaskPage page = GetTaskPageOfComponent(selComponent);

				// Only pages owned directly by this panel count, and the first match wins. Setting
				// the page that is already selected does nothing, so this handler and
				// ClientPanel_SelectedPageChanged do not keep triggering each other.
				if (page != null && page.Parent == Control)
				{
					clientPanel.SelectedPage = page;
					break;
				}
			}
		}

		private void ComponentChangeService_ComponentChanging(object sender, ComponentChangingEventArgs e)
		{
			// A change to TaskPages is also reported as a change to Controls, because the pages
			// are the panel's child controls.
			if (e.Component != Component || e.Member == null || e.Member.Name != "TaskPages")
				return;

			PropertyDescriptor controlsProp = TypeDescriptor.GetProperties(Component)["Controls"];

			if (controlsProp != null)
				RaiseComponentChanging(controlsProp);
		}

		private void ComponentChangeService_ComponentChanged(object sender, ComponentChangedEventArgs e)
		{
			if (e.Component != Component || e.Member == null || e.Member.Name != "TaskPages")
				return;

			PropertyDescriptor controlsProp = TypeDescriptor.GetProperties(Component)["Controls"];

			if (controlsProp != null)
				RaiseComponentChanged(controlsProp, null, null);

			CheckRemoveVerbStatus();
		}

		private void ClientPanel_SelectedPageChanged(object sender, EventArgs e)
		{
			ISelectionService selSvc = (ISelectionService)GetService(typeof(ISelectionService));

			if (selSvc == null)
				return;

			// With no page selected, the panel itself becomes the selection.
			if (clientPanel.SelectedPage == null)
				selSvc.SetSelectedComponents(new object[] { clientPanel });
			else
				selSvc.SetSelectedComponents(new object[] { clientPanel.SelectedPage });
		}

		#endregion // Event Handlers

		#region Private Methods

		private void CheckRemoveVerbStatus()
		{
			if (removeVerb != null)
				removeVerb.Enabled = clientPanel.TaskPages.Count > 0;
		}

		private void Verb_AddTaskPage(object sender, EventArgs e)
		{
			TaskPaneClientPanel panel = (TaskPaneClientPanel)Component;

			MemberDescriptor controlsPropDesc = TypeDescriptor.GetProperties(Component)["Controls"];
			MemberDescriptor selProp = TypeDescriptor.GetProperties (Component)["SelectedPage"];

			IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));

			if (host == null)
				return;

			DesignerTransaction trans = null;

			try
			{
				try
				{
					// The transaction groups the add and the selection change into one undoable
					// step.
					trans = host.CreateTransaction("Add TaskPage");
					RaiseComponentChanging(controlsPropDesc);
				}
				catch (CheckoutException exc)
				{
					// A cancelled checkout ends the command without a change. Any other checkout
					// failure propagates.
					if (exc == CheckoutException.Canceled)
						return;

					throw exc;
				}

				TaskPage page = (TaskPage)host.CreateComponent(typeof(TaskPage));

				string name = null;

				PropertyDescriptor nameProp = TypeDescriptor.GetProperties(page)["Name"];

				if (nameProp != null && nameProp.PropertyType == typeof(string))
					name = (string)nameProp.GetValue(page);

				// The generated component name is copied into Text so the new page shows a
				// caption.
				if (name != null)
					page.Text = name;

				// This goes through the panel's ControlCollection, which forwards to TaskPages.
				panel.Controls.Add(page);

				RaiseComponentChanged(controlsPropDesc, null, null);

				// The selection is reported as its own change, with old and new values.
				RaiseComponentChanging(selProp);

				TaskPage oldSelection = panel.SelectedPage;
				panel.SelectedPage = page;

				RaiseComponentChanged(selProp, oldSelection, page);

				ISelectionService selSvc = (ISelectionService)GetService(typeof(ISelectionService));
				selSvc.SetSelectedComponents(new object[] { page }, SelectionTypes.Replace);
			}
			finally
			{
				if (trans != null)
					trans.Commit();
			}
		}

		private void Verb_RemoveTaskPage(object sender, EventArgs e)
		{
			// Only the selected page can be removed. Nothing happens when there is none.
			TaskPage page = ((TaskPaneClientPanel)Component).SelectedPage;

			if (page == null || ! clientPanel.TaskPages.Contains(page))
				return;

			MemberDescriptor controlsPropDesc = TypeDescriptor.GetProperties(Component)["Controls"];

			IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));

			if (host == null)
				return;

			DesignerTransaction trans = null;

			try
			{
				try
				{
					trans = host.CreateTransaction("Remove TaskPage");
					RaiseComponentChanging(controlsPropDesc);
				}
				catch (CheckoutException exc)
				{
					if (exc == CheckoutException.Canceled)
						return;

					throw exc;
				}

				host.DestroyComponent(page);

				RaiseComponentChanged(controlsPropDesc, null, null);
			}
			finally
			{
				if (trans != null)
					trans.Commit();
			}
		}

		private void Verb_EditTaskPaneItems(object sender, EventArgs e)
		{
			PropertyDescriptor prop = TypeDescriptor.GetProperties(clientPanel)["TaskPages"];

			UITypeEditor uiEditor = (UITypeEditor)TypeDescriptor.GetEditor(prop.PropertyType, typeof(UITypeEditor));
			// The designer passes itself as the service provider, so the editor gets
			// IWindowsFormsEditorService from it.
			uiEditor.EditValue(new TypeDescriptorContextImpl (this, prop), this, prop.GetValue(clientPanel));
		}

		#endregion // Private Methods

		#region Private Members

		private TaskPaneClientPanel clientPanel = null;
		private DesignerVerbCollection verbs = null;
		private DesignerVerb removeVerb = null;

		private bool disableDrawGrid = false;

		#endregion // Private Members

		#region IWindowsFormsEditorService Members

		/// <summary>
		/// Drop-down editors get no UI here. Only modal dialogs are shown.
		/// </summary>
		void IWindowsFormsEditorService.DropDownControl(Control control)
		{
		}

		void IWindowsFormsEditorService.CloseDropDown() { }

		DialogResult IWindowsFormsEditorService.ShowDialog(Form dialog)
		{
			return dialog.ShowDialog();
		}

		#endregion

		#region IServiceProvider Members

		object IServiceProvider.GetService(Type serviceType)
		{
			// Only the editor service is answered here. Every other request goes to the
			// component's site.
			if (serviceType == typeof(IWindowsFormsEditorService))
				return this;

			return ((IServiceProvider)Component.Site).GetService(serviceType);
		}

		#endregion // IServiceProvider Members

		#region TypeDescriptorContextImpl inner class

		private class TypeDescriptorContextImpl : ITypeDescriptorContext
		{
			public TypeDescriptorContextImpl(TaskPaneClientPanelDesigner designer, PropertyDescriptor propDescriptor)
			{
				this.designer = designer;
				this.propDescriptor = propDescriptor;
			}

			private IComponentChangeService ComponentChangeService
			{
				get { return (IComponentChangeService)this.GetService(typeof(IComponentChangeService)); }
			}

			#region IServiceProvider Members

			public object GetService(Type serviceType)
			{
				return this.designer.GetService(serviceType);
			}

			#endregion // IServiceProvider Members

			#region ITypeDescriptorContext Members

			IContainer ITypeDescriptorContext.Container
			{
				get { return this.designer.Component.Site.Container; }
			}

			public object Instance
			{
				get { return this.designer.Component; }
			}

			public PropertyDescriptor PropertyDescriptor
			{
				get { return this.propDescriptor; }
			}

			void ITypeDescriptorContext.OnComponentChanged()
			{
				if (ComponentChangeService != null)
					ComponentChangeService.OnComponentChanged(Instance, PropertyDescriptor, null, null);
			}

			/// <summary>
			/// Returns false on a cancelled checkout so the caller can abandon the edit. Any other
			/// checkout failure propagates.
			/// </summary>
			bool ITypeDescriptorContext.OnComponentChanging()
			{
				if (ComponentChangeService != null)
				{
					try
					{
						ComponentChangeService.OnComponentChanging(Instance, PropertyDescriptor);
					}
					catch (CheckoutException exc)
					{
						if (exc == CheckoutException.Canceled)
							return false;

						throw exc;
					}
				}

				return true;
			}

			#endregion // ITypeDesciptorContext
			
			#region Private Members

			private TaskPaneClientPanelDesigner designer;
			private PropertyDescriptor propDescriptor;

			#endregion // Private Members
		}

		#endregion // TypeDescriptorContextImpl inner class
	}

	#endregion // TaskPaneClientPanelDesigner
}
