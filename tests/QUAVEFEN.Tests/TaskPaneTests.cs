/*
 * Exercises two QUAVEFEN controls without showing a form: the page history of a
 * TaskPaneClientPanel held in a TaskPane, and the tooltip a ToolTipListBox gives for the item
 * under the mouse.
 */
using System.Reflection;
using System.Windows.Forms;
using QUAVEFEN;
using QUAVEFEN.SandBar;
using Xunit;

public class TaskPaneTests
{
	[Fact]
	public void BackAndForwardWalkThePagesVisited()
	{
		TaskPane pane = new TaskPane();
		TaskPaneClientPanel panel = new TaskPaneClientPanel();
		pane.Controls.Add(panel);
		TaskPage a = new TaskPage(), b = new TaskPage(), c = new TaskPage();
		panel.TaskPages.Add(a);
		panel.TaskPages.Add(b);
		panel.TaskPages.Add(c);
		// Going back twice from c lands on a, so the first page added is where the history starts.
		panel.SelectedPage = b;
		panel.SelectedPage = c;

		panel.GoBackwardHistory();
		Assert.Same(b, panel.SelectedPage);
		panel.GoBackwardHistory();
		Assert.Same(a, panel.SelectedPage);
		// The pane's back and forward buttons follow the history.
		Assert.False(pane.Items[0].Enabled);
		Assert.True(pane.Items[1].Enabled);

		panel.GoForwardHistory();
		Assert.Same(b, panel.SelectedPage);
		// Visiting another page drops the pages ahead.
		panel.SelectedPage = a;
		Assert.Equal(0, panel.ForwardHistoryCount);
		Assert.False(pane.Items[1].Enabled);
		Assert.True(a.Visible && !b.Visible);
	}

	/// <summary>
	/// Calls the protected OnMouseMove directly and reads the private ToolTip field tp through
	/// reflection to see what tooltip was set.
	/// </summary>
	class PointedList : ToolTipListBox
	{
		public string ToolTipAt(int y)
		{
			// y picks the row: 2 falls in the first item and ItemHeight + 2 in the second.
			OnMouseMove(new MouseEventArgs(MouseButtons.None, 0, 5, y, 0));
			ToolTip tip = (ToolTip)typeof(ToolTipListBox).GetField("tp", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(this);
			return tip.GetToolTip(this);
		}
	}

	[Fact]
	public void ListShowsATooltipOnlyForAnItemWiderThanItself()
	{
		PointedList list = new PointedList();
		list.Width = 60;
		list.Items.Add("an item much wider than sixty pixels");
		list.Items.Add("ab");
		// Creates the handle before the mouse moves are simulated.
		list.CreateControl();
		Assert.Equal("an item much wider than sixty pixels", list.ToolTipAt(2));
		Assert.Equal("", list.ToolTipAt(list.ItemHeight + 2));
	}
}
