/*
 * Drives the Main form of SkysTheLimitCS by invoking its private handlers through reflection and
 * reading its private fields, with the working directory switched to a new temp folder so path.ini
 * and the settings file it names are written there. Tests that need a game open a HaloGame first
 * and read or write its memory through At to see what the handlers patched. Answer must be armed
 * before calling a handler that opens a dialog, since the call blocks until the dialog closes. The
 * searchHalo timer is turned off so a search happens only when a test calls its tick handler.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace SkysTheLimitCS.Tests
{
    /// <summary>Drives the Main window's own handlers; path.ini and the settings file live in a temp folder.</summary>
    public class MainTests : IDisposable
    {
        /// <summary>
        /// The working directory is process-wide, so Dispose puts the original back before deleting
        /// the temp folder.
        /// </summary>
        readonly string home = Directory.GetCurrentDirectory();
        readonly string folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());

        public MainTests()
        {
            Directory.CreateDirectory(folder);
            Directory.SetCurrentDirectory(folder);
        }

        public void Dispose()
        {
            Directory.SetCurrentDirectory(home);
            Directory.Delete(folder, true);
        }

        static Main NewMain()
        {
            Main main = new Main();
            Get<System.Windows.Forms.Timer>(main, "searchHalo").Enabled = false;   // ticks come from the tests
            return main;
        }

        /// <summary>
        /// Reads a private instance field of the owner's runtime type; used on Main and on the
        /// settings form alike.
        /// </summary>
        static T Get<T>(object owner, string field)
        {
            return (T)owner.GetType().GetField(field, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(owner);
        }

        /// <summary>
        /// With no arguments it passes main and EventArgs.Empty, as an event handler expects;
        /// otherwise the arguments go as given, e.g. "Test:" and "error 0" for AddError.
        /// </summary>
        static void Call(Main main, string method, params object[] args)
        {
            typeof(Main).GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic)
                .Invoke(main, args.Length == 0 ? new object[] { main, EventArgs.Empty } : args);
        }

        static string Status(Main main)
        {
            return Get<ToolStripStatusLabel>(main, "labelstatus").Text;
        }

        /// <summary>The next dialogs that show (count of them) are handed to act (if any), then closed with result; returns their captions.</summary>
        static List<string> Answer(DialogResult result, int count = 1, Action<Form> act = null)
        {
            // The list is returned at once and fills as dialogs appear; the timer keeps running
            // after return and stops itself once count dialogs are seen.
            List<string> captions = new List<string>();
            System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer();
            timer.Interval = 50;
            timer.Tick += delegate
            {
                foreach (Form form in Application.OpenForms)
                    if (form.Modal && form.Visible && form.DialogResult == DialogResult.None)
                    {
                        // Only a modal, visible form whose DialogResult is still None is taken, so
                        // a form already answered but not yet closed is not counted twice; one
                        // form per tick.
                        captions.Add(form.Text);
                        if (captions.Count == count)
                            timer.Stop();
                        // act runs before the result is set, so it can still change the form's
                        // controls.
                        if (act != null)
                            act(form);
                        form.DialogResult = result;
                        return;
                    }
            };
            timer.Start();
            return captions;
        }

        static string Hex(string text)
        {
            // Gives uppercase two-digit pairs separated by spaces, the form At answers in.
            return BitConverter.ToString(System.Text.Encoding.ASCII.GetBytes(text)).Replace('-', ' ');
        }

        [Fact]
        public void Start_ReadsTheSettingsFileNamedInPathIni_ElseKeepsTheDefaults()
        {
            using (Main main = NewMain())
            {
                ListBox list = Get<ListBox>(main, "list_Set");
                // With no path.ini the defaults stay: 70 for field of view and F10 for reset, and
                // both missing files count as errors.
                Assert.Equal("Field of View - 70", list.Items[0]);
                Assert.Equal("   Reset\tF10", list.Items[1]);
                Assert.Equal(2, Get<int>(main, "Num_Errors"));   // no path.ini, no Strings.txt
            }
            File.WriteAllText("path.ini", "keys.txt\n");
            // Eleven lines in the order the settings test writes them: the seventh sets field of
            // view to 90, the eighth turns third person on, and 120 in the first is what choosing
            // F9 writes.
            File.WriteAllLines("keys.txt", new[] { "120", "116", "122", "119", "118", "117", "90", "1", "0", "0", "0" });
            using (Main main = NewMain())
            {
                ListBox list = Get<ListBox>(main, "list_Set");
                Assert.Equal("Field of View - 90", list.Items[0]);
                Assert.Equal("   Reset\tF9", list.Items[1]);
                Assert.Equal("Third Person - True", list.Items[3]);
                Assert.Equal(0, Get<int>(main, "Num_Errors"));
            }
        }

        [Fact]
        public void Search_PatchesTheGame_ThenFindsItPatched_AndReloads()
        {
            using (HaloGame game = new HaloGame())
            using (Main main = NewMain())
            {
                Call(main, "searchHalo_Tick");
                Assert.Equal("Success.", Status(main));
                // The hook code must match the CodeCaveHook field byte for byte, and the DLL name
                // and the failure message are compared as ASCII.
                Assert.Equal("00 04 40 00", game.At("4003F8 4"));
                Assert.Equal(BitConverter.ToString(Get<byte[]>(main, "CodeCaveHook")).Replace('-', ' '), game.At("400400 61"));
                Assert.Equal(Hex("STL.dll"), game.At("40043E 7"));
                Assert.Equal(Hex("Failed to Find 'STL.dll'."), game.At("400450 25"));
                Assert.Equal("FF 15 F8 03 40 00 90", game.At("4486CF 7"));

                // A second Main against the same game finds the patch already there.
                using (Main again = NewMain())
                {
                    Call(again, "searchHalo_Tick");
                    Assert.Equal("Halo Already Patched.", Status(again));
                    // A request with "=" writes bytes; clicking the status label must write 00
                    // back at that address.
                    game.At("4003FC = 01");
                    Call(again, "labelstatus_Click");
                    Assert.Equal("Reloaded.", Status(again));
                    Assert.Equal("00", game.At("4003FC 1"));
                }
            }
        }

        [Theory]
        [InlineData("00 00 01 00 70 02 0A 00", "Idle.", "Caution", 1)]                  // unsupported, answered No
        [InlineData("00 00 01 00 68 02 08 00", "Catastrophic Failure.", "Err", 2)]      // 1.08
        public void Search_RefusesOtherVersions(string version, string status, string caption, int boxes)
        {
            using (HaloGame game = new HaloGame())
            using (Main main = NewMain())
            {
                // Written before the search so the game reports this version.
                game.At("81D5A0 = " + version);
                // The unsupported version asks one Caution question and ends Idle; the other shows
                // two boxes, one captioned Err. Every box is answered No.
                List<string> captions = Answer(DialogResult.No, boxes);
                Call(main, "searchHalo_Tick");
                Assert.Equal(status, Status(main));
                Assert.Contains(caption, captions);
                // The hook site keeps its original bytes, so nothing was patched.
                Assert.Equal("B9 1A 00 00 00 F3 A5", game.At("4486CF 7"));
            }
        }

        [Fact]
        public void Devmode_PausesAndUnpausesTheGame()
        {
            using (HaloGame game = new HaloGame())
            using (Main main = NewMain())
            {
                CheckBox devmode = Get<CheckBox>(main, "checkBox1");
                game.At("651F70 = 01");
                devmode.Checked = true;
                Call(main, "checkBox1_CheckedChanged");
                // Checking the box writes 01 at 651F71.
                Assert.Equal("01", game.At("651F71 1"));
                // While devmode is on, the byte at 6BD17E follows the one at 651F70 through 01 and
                // then 00; Until waits because devmodeWork updates it in the background.
                Assert.True(Until(() => game.At("6BD17E 1") == "01"));
                game.At("651F70 = 00");
                Assert.True(Until(() => game.At("6BD17E 1") == "00"));

                devmode.Checked = false;
                Call(main, "checkBox1_CheckedChanged");
                // Unchecking the box lets devmodeWork finish.
                Assert.True(Until(() => !Get<BackgroundWorker>(main, "devmodeWork").IsBusy));
            }
        }

        static bool Until(Func<bool> done)
        {
            // Up to 50 checks 100 ms apart, about five seconds, running window messages between
            // them.
            for (int i = 0; i < 50 && !done(); i++)
            {
                Application.DoEvents();
                Thread.Sleep(100);
            }
            return done();
        }

        [Fact]
        public void Settings_WritesPathIniAndTheChosenValues_UnlessCancelled()
        {
            using (Main main = NewMain())
            {
                // Cancel writes nothing, not even path.ini.
                Answer(DialogResult.Cancel);
                Call(main, "but_set_Click");
                Assert.False(File.Exists("path.ini"));

                Answer(DialogResult.OK, 1, form =>
                {
                    // Chooses F9 for the first hot key, field of view 90, Tp on and the file name
                    // keys.txt, then clicks the accept button itself.
                    Get<ComboBox[]>(form, "HotKeys")[0].SelectedItem = KeyMap.F9;
                    Get<NumericUpDown>(form, "Fov").Value = 90;
                    Get<CheckBox>(form, "Tp").Checked = true;
                    Get<TextBox>(form, "Dir").Text = "keys.txt";
                    ((Button)form.AcceptButton).PerformClick();
                });
                Call(main, "but_set_Click");
                Assert.Equal("keys.txt", File.ReadAllText("path.ini").Trim());
                // The float lines are expected as ToString formats them in the current culture, so
                // the comparison follows that culture's decimal separator.
                Assert.Equal(new[] { "120", "116", "122", "119", "118", "117", "90", "1", 0.5f.ToString(), 0.1f.ToString(), 0.065f.ToString() },
                             File.ReadAllLines("keys.txt"));
                Assert.Equal("Field of View - 90", Get<ListBox>(main, "list_Set").Items[0]);
            }
        }

        [Fact]
        public void Help_ShowsTheHelpWindow()
        {
            using (Main main = NewMain())
            {
                Form shown = null;
                // act keeps the form so its type can be checked after it closes.
                Answer(DialogResult.OK, 1, form => shown = form);
                Call(main, "label4_Click");
                Assert.IsType<Help>(shown);
            }
        }

        [Fact]
        public void Errors_FiveAreHeld_TheSixthShowsThemAll()
        {
            using (Main main = NewMain())   // two errors already: no path.ini, no Strings.txt
            {
                main.Show();   // so that LabelErr's Visible tells
                List<string> captions = Answer(DialogResult.OK);
                // Three more errors raise the count from two to five: the label shows and no
                // dialog opens.
                for (int i = 0; i < 3; i++)
                    Call(main, "AddError", "Test:", "error " + i);
                Assert.True(Get<Label>(main, "LabelErr").Visible);
                Assert.Empty(captions);

                // The sixth error shows one box captioned Errors, then hides the label and resets
                // the count to zero.
                Call(main, "AddError", "Test:", "sixth");
                Assert.Equal(new[] { "Errors" }, captions);
                Assert.False(Get<Label>(main, "LabelErr").Visible);
                Assert.Equal(0, Get<int>(main, "Num_Errors"));
            }
        }
    }
}
