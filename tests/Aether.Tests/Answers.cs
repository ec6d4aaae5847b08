using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace Aether.Tests
{
    /// <summary>
    /// While in use, a timer hands the dialog on top to the steps in turn: a step that takes it
    /// returns true and the next step waits for the next dialog. Once the steps are used up, or
    /// when a dialog waits 20 seconds for a step that does not take it, the dialog is noted in
    /// Unexpected and closed.
    /// </summary>
    public class Answers : IDisposable
    {
        readonly Queue<Func<Form, bool>> steps;
        readonly Timer ticker = new Timer { Interval = 100 };
        public readonly List<string> Unexpected = new List<string>();
        DateTime taken = DateTime.Now;

        public Answers(params Func<Form, bool>[] steps)
        {
            this.steps = new Queue<Func<Form, bool>>(steps);
            ticker.Tick += delegate
            {
                Form top = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal);
                if (top == null) return;
                if (this.steps.Count == 0 || DateTime.Now - taken > TimeSpan.FromSeconds(20))
                {
                    Unexpected.Add(top.Text);
                    top.Close();
                    taken = DateTime.Now;
                }
                else if (this.steps.Peek()(top))
                {
                    this.steps.Dequeue();
                    taken = DateTime.Now;
                }
            };
            ticker.Start();
        }

        public void Dispose()
        {
            ticker.Dispose();
        }

        public static T Field<T>(object owner, string name)
        {
            return (T)owner.GetType().GetField(name, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);
        }

        /// <summary>
        /// Clicks the button of that text, once the current event is done.
        /// </summary>
        public static void Press(Control owner, string text)
        {
            Button button = All(owner).OfType<Button>().First(b => b.Text == text);
            owner.BeginInvoke(new MethodInvoker(button.PerformClick));
        }

        public static IEnumerable<Control> All(Control owner)
        {
            foreach (Control c in owner.Controls)
            {
                yield return c;
                foreach (Control d in All(c)) yield return d;
            }
        }

        /// <summary>
        /// A message box or dialog of that caption: presses its button.
        /// </summary>
        public static Func<Form, bool> Click(string caption, string button)
        {
            return f => { if (f.Text != caption) return false; Press(f, button); return true; };
        }

        /// <summary>
        /// A file dialog: types the name and accepts, once the dialog has drawn the thumbnails of the
        /// images in its folder for two ticks (Mono's dialog hangs when closed while its thumbnail
        /// thread waits for the window).
        /// </summary>
        public static Func<Form, bool> Choose(string name)
        {
            int drawnTicks = 0;
            return f =>
            {
                ComboBox box = All(f).OfType<ComboBox>().FirstOrDefault(b => b.GetType() == typeof(ComboBox) && !b.Text.EndsWith(")"));
                if (box == null) return false;
                drawnTicks = ThumbnailsDrawn(f) ? drawnTicks + 1 : 0;
                if (drawnTicks < 2) return false;
                box.Text = name;
                f.BeginInvoke(new MethodInvoker(((Button)f.AcceptButton).PerformClick));
                return true;
            };
        }

        static bool ThumbnailsDrawn(Form dialog)
        {
            foreach (ListViewItem item in All(dialog).OfType<ListView>().SelectMany(v => v.Items.Cast<ListViewItem>()))
            {
                object entry = item.GetType().GetProperty("FSEntry", BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance).GetValue(item);
                Type type = entry.GetType();
                if ((bool)type.GetMethod("IsImageFile", BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance).Invoke(entry, null)
                    && type.GetProperty("Image", BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance).GetValue(entry) == null)
                    return false;
            }
            return true;
        }

        /// <summary>
        /// A window of type T, once act takes it.
        /// </summary>
        public static Func<Form, bool> On<T>(Func<T, bool> act) where T : Form
        {
            return f => f is T && act((T)f);
        }
    }
}
